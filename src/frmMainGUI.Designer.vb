<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmMainGUI
    Inherits System.Windows.Forms.Form

    Public Sub New()
        InitializeComponent()
    End Sub

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing AndAlso components IsNot Nothing Then
            components.Dispose()
        End If
        MyBase.Dispose(disposing)
    End Sub

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    Friend WithEvents tabGUI As System.Windows.Forms.TabControl
    Friend WithEvents Tasks As System.Windows.Forms.TabPage
    Friend WithEvents Options As System.Windows.Forms.TabPage
    Friend WithEvents lblScheduling As System.Windows.Forms.Label
    Friend WithEvents cboMethod As System.Windows.Forms.ComboBox
    Friend WithEvents lblCopying As System.Windows.Forms.Label
    Friend WithEvents btnActivity As System.Windows.Forms.Button
    Friend WithEvents btnExplore As System.Windows.Forms.Button
    Friend WithEvents btnChange As System.Windows.Forms.Button
    Friend WithEvents txtStore As System.Windows.Forms.TextBox
    Friend WithEvents lblSpecify As System.Windows.Forms.Label
    Friend WithEvents About As System.Windows.Forms.TabPage
    Friend WithEvents lblVersion As System.Windows.Forms.Label
    Friend WithEvents barTasks As Drarevex.Listbar.Control.Listbar.ButtonListbar
    Friend WithEvents lvBGHolder As System.Windows.Forms.ListView
    Friend WithEvents lblCopyright As System.Windows.Forms.Label
    Friend WithEvents lnkWebAddress As System.Windows.Forms.LinkLabel
    Friend WithEvents lblInfo6 As System.Windows.Forms.Label
    Friend WithEvents lblInfo5 As System.Windows.Forms.Label
    Friend WithEvents lblInfo4 As System.Windows.Forms.Label
    Friend WithEvents lblInfo3 As System.Windows.Forms.Label
    Friend WithEvents lblInfo2 As System.Windows.Forms.Label
    Friend WithEvents lblInfo1 As System.Windows.Forms.Label
    Friend WithEvents btnActivate As System.Windows.Forms.Button
    Friend WithEvents lnkEmail As System.Windows.Forms.LinkLabel
    Friend WithEvents fldrStore As System.Windows.Forms.FolderBrowserDialog
    Friend WithEvents chkStart As System.Windows.Forms.CheckBox
    Friend WithEvents chkIncremental As System.Windows.Forms.CheckBox
    Friend WithEvents chkSaveLog As System.Windows.Forms.CheckBox
    Friend WithEvents btnAdd As System.Windows.Forms.Button
    Friend WithEvents btnRemove As System.Windows.Forms.Button
    Friend WithEvents btnEdit As System.Windows.Forms.Button
    Friend WithEvents lblTask As System.Windows.Forms.Label
    Friend WithEvents btnBackup As System.Windows.Forms.Button
    Friend WithEvents pnlMain As System.Windows.Forms.Panel
    Friend WithEvents picBG As System.Windows.Forms.PictureBox
    Friend WithEvents pnlTaskStep1 As System.Windows.Forms.Panel
    Friend WithEvents btnCancel As System.Windows.Forms.Button
    Friend WithEvents btnNext As System.Windows.Forms.Button
    Friend WithEvents lblTaskName As System.Windows.Forms.Label
    Friend WithEvents btnBack As System.Windows.Forms.Button
    Friend WithEvents lblWhat As System.Windows.Forms.Label
    Friend WithEvents cboAddTask As System.Windows.Forms.ComboBox
    Friend WithEvents txtNewTask As System.Windows.Forms.TextBox
    Friend WithEvents pnlTaskStep2 As System.Windows.Forms.Panel
    Friend WithEvents lblSpecifyFolderFiles As System.Windows.Forms.Label
    Friend WithEvents btnAddFolder As System.Windows.Forms.Button
    Friend WithEvents btnAddFiles As System.Windows.Forms.Button
    Friend WithEvents pnlTaskStep3 As System.Windows.Forms.Panel
    Friend WithEvents lblPlan As System.Windows.Forms.Label
    Friend WithEvents lstSources As System.Windows.Forms.ListBox
    Friend WithEvents btnRemoveSource As System.Windows.Forms.Button
    Friend WithEvents txtSource As System.Windows.Forms.TextBox
    Friend WithEvents lblApplyMasks As System.Windows.Forms.Label
    Friend WithEvents cboMasks As System.Windows.Forms.ComboBox
    Friend WithEvents fileBrowser As System.Windows.Forms.OpenFileDialog
    Friend WithEvents schedEvery As System.Windows.Forms.RadioButton
    Friend WithEvents schedManual As System.Windows.Forms.RadioButton
    Friend WithEvents lblMarkDays As System.Windows.Forms.Label
    Friend WithEvents cboWhen As System.Windows.Forms.ComboBox
    Friend WithEvents cboInterval As System.Windows.Forms.ComboBox
    Friend WithEvents cboDate As System.Windows.Forms.DateTimePicker
    Friend WithEvents lblAt As System.Windows.Forms.Label
    Friend WithEvents chkMonday As System.Windows.Forms.CheckBox
    Friend WithEvents chkTuesday As System.Windows.Forms.CheckBox
    Friend WithEvents chkWednesday As System.Windows.Forms.CheckBox
    Friend WithEvents chkThursday As System.Windows.Forms.CheckBox
    Friend WithEvents chkFriday As System.Windows.Forms.CheckBox
    Friend WithEvents chkSaturday As System.Windows.Forms.CheckBox
    Friend WithEvents chkSunday As System.Windows.Forms.CheckBox
    Friend WithEvents pnlTaskStep4 As System.Windows.Forms.Panel
    Friend WithEvents lblAttach As System.Windows.Forms.Label
    Friend WithEvents lvIcons As System.Windows.Forms.ListView
    Private WithEvents imgList As System.Windows.Forms.ImageList
    Friend WithEvents txtEditName As System.Windows.Forms.TextBox
    Friend WithEvents picIcon As System.Windows.Forms.PictureBox
    Friend WithEvents threadWatch As System.ComponentModel.BackgroundWorker
    Friend WithEvents threadBackup As System.ComponentModel.BackgroundWorker
    Friend WithEvents pnlBackup As System.Windows.Forms.Panel
    Friend WithEvents pnlProgress As System.Windows.Forms.Panel
    Friend WithEvents progTotal As System.Windows.Forms.ProgressBar
    Friend WithEvents progFile As System.Windows.Forms.ProgressBar
    Friend WithEvents chkPassword As System.Windows.Forms.CheckBox
    Friend WithEvents txtPassword As System.Windows.Forms.TextBox
    Friend WithEvents lblPassword As System.Windows.Forms.Label
    Friend WithEvents trayIcon As System.Windows.Forms.NotifyIcon
    Friend WithEvents menuTray As System.Windows.Forms.ContextMenuStrip
    Friend WithEvents OpenToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripMenuItem1 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents ExitToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents btnRemoveLicense As System.Windows.Forms.Button
    Friend WithEvents menuHelp As System.Windows.Forms.ContextMenuStrip
    Friend WithEvents HelpToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents menuLog As System.Windows.Forms.ContextMenuStrip
    Friend WithEvents ViewLogFileToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripMenuItem2 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents CleanLogFileToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents picCancel As System.Windows.Forms.PictureBox
    Dim i As Integer
    Dim TaskMode As String
    Dim NewTaskStep As Integer
    Dim XMLFile As New System.Xml.XmlDocument
    Dim XMLFileName As String = Environment.GetFolderPath(Environment.SpecialFolder.ApplicationData) & "\Belverix Backup\settings.xml"
    Dim LogFile As String = Environment.GetFolderPath(Environment.SpecialFolder.ApplicationData) & "\Belverix Backup\log.html"
    Dim chkDay() As System.Windows.Forms.CheckBox
    Dim Working As Boolean
    Dim CurrentTask As String
    Dim CurrentTime As String
    Dim ScheduledTasks As New System.Collections.ArrayList
    Dim ScheduledTimes As New System.Collections.ArrayList
    Dim MissedTasks As New System.Collections.ArrayList
    Dim BackupFiles As New System.Collections.ArrayList
    Dim FilePercent As Integer
    Dim TotalProgress As Integer
    Dim CurrentFile As String
    Dim CancelBackup As Boolean
End Class
