Partial Class frmMainGUI
    Inherits System.Windows.Forms.Form

    Private WithEvents imgList As System.Windows.Forms.ImageList
End Class
