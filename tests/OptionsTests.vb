Imports System.Reflection

' Options, the activity log, About and the licence, the tray and Help.
Public Class OptionsTests

    ' What the shell was asked to open, in order
    Private Shared Function Opened(ByVal Count As Integer) As String()
        ' The shell's open requests are written to the file Driver named in XDG_OPEN_LOG. The
        ' write can trail the click, so this waits up to 10 seconds for Count lines.
        Dim opens As String = Path.Combine(Home, "xdg-open.log")
        WaitFor(Function() File.Exists(opens) AndAlso File.ReadAllLines(opens).Length >= Count, 10)
        Return File.ReadAllLines(opens)
    End Function

    <Fact>
    Public Sub ChangedStoreIsSavedAndExplored()
        Dim frm = Start()
        Dim store = NewFolder("my store")
        frm.tabGUI.SelectedTab = frm.Options
        frm.fldrStore.SelectedPath = store
        ' The folder dialog opens on the preset SelectedPath. Answering OK makes that path the
        ' store, which is saved and shown straight away.
        Answering(AddressOf frm.btnChange.PerformClick, DialogResult.OK)
        Assert.Equal(store, frm.txtStore.Text)
        Assert.Equal(store, Setting("drarevexbackup/settings/store"))
        frm.btnExplore.PerformClick()
        Assert.Equal({store}, Opened(1))
        frm = Restart(frm)
        Assert.Equal(store, frm.txtStore.Text)
        frm.Close()
    End Sub

    <Fact>
    Public Sub StartWithWindowsWritesAndRemovesTheRunValue()
        ' The key is opened before the form, and each GetValue reads its current value, so writes
        ' and deletes made by the form are seen.
        Dim run = Microsoft.Win32.Registry.CurrentUser.OpenSubKey("Software\Microsoft\Windows\CurrentVersion\Run")
        Dim frm = Start()
        frm.tabGUI.SelectedTab = frm.Options
        frm.chkStart.Checked = True
        ' The program's path is quoted in case it has spaces, and "-min" is added for a minimised
        ' start.
        Assert.Equal("""" & Application.ExecutablePath & """ -min", run.GetValue("Drarevex Backup"))
        frm = Restart(frm)
        Assert.True(frm.chkStart.Checked)
        frm.chkStart.Checked = False
        Assert.Null(run.GetValue("Drarevex Backup"))
        frm = Restart(frm)
        Assert.False(frm.chkStart.Checked)
        frm.Close()
    End Sub

    <Fact>
    Public Sub LogIsViewedAndCleaned()
        Dim frm = Start()
        frm.tabGUI.SelectedTab = frm.Options
        frm.btnActivity.PerformClick()
        Assert.True(frm.menuLog.Visible)
        frm.ViewLogFileToolStripMenuItem.PerformClick()
        ' A new home has no log yet. Viewing it writes one, with its stylesheet, before asking the
        ' shell to open it.
        Assert.Contains("#small", File.ReadAllText(LogFile()))
        Assert.EndsWith("log.html", Opened(1)(0))
        File.AppendAllText(LogFile(), "<h2>Docs</h2>")
        ' A fake run heading is appended, and cleaning must leave no run sections.
        frm.CleanLogFileToolStripMenuItem.PerformClick()
        Assert.DoesNotContain("<h2>", File.ReadAllText(LogFile()))
        frm.Close()
    End Sub

    <Fact>
    Public Sub AboutLinksAndActivationThatRefusesAKey()
        Dim frm = Start()
        frm.tabGUI.SelectedTab = frm.About
        Application.DoEvents()
        Assert.True(frm.btnActivate.Visible)
        Assert.False(frm.btnRemoveLicense.Visible)
        ' LinkLabel offers no public click, so its protected OnLinkClicked is invoked with the
        ' label's first link.
        Dim click As MethodInfo = GetType(LinkLabel).GetMethod("OnLinkClicked", BindingFlags.NonPublic Or BindingFlags.Instance)
        click.Invoke(frm.lnkWebAddress, {New LinkLabelLinkClickedEventArgs(frm.lnkWebAddress.Links(0))})
        Opened(1)
        click.Invoke(frm.lnkEmail, {New LinkLabelLinkClickedEventArgs(frm.lnkEmail.Links(0))})
        Assert.Equal({"http://www.backupvendor.example", "mailto:support@backupvendor.example?subject=BackItUP! Support"}, Opened(2))

        ' Activate opens a dialog, identified by its title, which is cancelled here.
        Assert.Equal({"Activate Drarevex Backup"}, Answering(AddressOf frm.btnActivate.PerformClick, DialogResult.Cancel))
        Using dlg As New Drarevex.frmActivate()
            dlg.Show()
            dlg.txtKey.Text = "1234-5678-9ABC"
            ' SerialShield.SS_Unlock returns False for every key, so the refusal message appears.
            ' The dialog's result stays None and it remains open for another try.
            Assert.Equal({"The license key is not valid."}, Answering(AddressOf dlg.btnActivate.PerformClick, DialogResult.OK))
            Assert.Equal(DialogResult.None, dlg.DialogResult)
        End Using
        ' With no licence taken, About still offers activation and no removal.
        Assert.True(frm.btnActivate.Visible)
        Assert.False(frm.btnRemoveLicense.Visible)
        frm.Close()
    End Sub

    <Fact>
    Public Sub TrayOpenRestoresTheWindow()
        Dim frm = Start()
        frm.WindowState = FormWindowState.Minimized
        Application.DoEvents()
        ' The tray menu's Open must restore a minimised window to Normal and leave it visible.
        frm.OpenToolStripMenuItem.PerformClick()
        Assert.Equal(FormWindowState.Normal, frm.WindowState)
        Assert.True(frm.Visible)
        frm.Close()
    End Sub

    <Fact>
    Public Sub HelpOpensTheWebAddress()
        Dim frm = Start()
        frm.HelpToolStripMenuItem.PerformClick()
        Assert.Equal({"http://www.backupvendor.example"}, Opened(1))
        frm.Close()
    End Sub

End Class
