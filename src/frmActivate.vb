Public Class frmActivate

    '-----------------------------------------------------------------------------------
    ' Event: btnActivate_Click
    '   Hand the key to the licence component; close when it unlocks, else say so.
    '-----------------------------------------------------------------------------------
    Private Sub btnActivate_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnActivate.Click
        If Global.Drarevex.SerialShield.SS_Unlock(txtKey.Text) Then
            Me.DialogResult = Windows.Forms.DialogResult.OK
        Else
            MessageBox.Show("The license key is not valid.", "Drarevex Backup", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End If
    End Sub

End Class
