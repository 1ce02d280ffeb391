Partial Class frmMainGUI
    Inherits System.Windows.Forms.Form

    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmMainGUI))
        Me.tabGUI = New System.Windows.Forms.TabControl()
        Me.Tasks = New System.Windows.Forms.TabPage()
        Me.barTasks = New Drarevex.Listbar.Control.Listbar.ButtonListbar()
        Me.lvBGHolder = New System.Windows.Forms.ListView()
        Me.pnlMain = New System.Windows.Forms.Panel()
        Me.menuHelp = New System.Windows.Forms.ContextMenuStrip(Me.components)
        Me.HelpToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.btnAdd = New System.Windows.Forms.Button()
        Me.picBG = New System.Windows.Forms.PictureBox()
        Me.btnEdit = New System.Windows.Forms.Button()
        Me.btnRemove = New System.Windows.Forms.Button()
        Me.pnlBackup = New System.Windows.Forms.Panel()
        Me.btnBackup = New System.Windows.Forms.Button()
        Me.lblTask = New System.Windows.Forms.Label()
        Me.pnlProgress = New System.Windows.Forms.Panel()
        Me.picCancel = New System.Windows.Forms.PictureBox()
        Me.progTotal = New System.Windows.Forms.ProgressBar()
        Me.progFile = New System.Windows.Forms.ProgressBar()
        Me.pnlTaskStep1 = New System.Windows.Forms.Panel()
        Me.txtNewTask = New System.Windows.Forms.TextBox()
        Me.cboAddTask = New System.Windows.Forms.ComboBox()
        Me.lblWhat = New System.Windows.Forms.Label()
        Me.btnCancel = New System.Windows.Forms.Button()
        Me.btnNext = New System.Windows.Forms.Button()
        Me.lblTaskName = New System.Windows.Forms.Label()
        Me.btnBack = New System.Windows.Forms.Button()
        Me.txtEditName = New System.Windows.Forms.TextBox()
        Me.pnlTaskStep2 = New System.Windows.Forms.Panel()
        Me.cboMasks = New System.Windows.Forms.ComboBox()
        Me.lblApplyMasks = New System.Windows.Forms.Label()
        Me.txtSource = New System.Windows.Forms.TextBox()
        Me.lstSources = New System.Windows.Forms.ListBox()
        Me.btnRemoveSource = New System.Windows.Forms.Button()
        Me.btnAddFolder = New System.Windows.Forms.Button()
        Me.btnAddFiles = New System.Windows.Forms.Button()
        Me.lblSpecifyFolderFiles = New System.Windows.Forms.Label()
        Me.pnlTaskStep3 = New System.Windows.Forms.Panel()
        Me.cboDate = New System.Windows.Forms.DateTimePicker()
        Me.lblAt = New System.Windows.Forms.Label()
        Me.cboWhen = New System.Windows.Forms.ComboBox()
        Me.cboInterval = New System.Windows.Forms.ComboBox()
        Me.schedEvery = New System.Windows.Forms.RadioButton()
        Me.schedManual = New System.Windows.Forms.RadioButton()
        Me.lblPlan = New System.Windows.Forms.Label()
        Me.chkMonday = New System.Windows.Forms.CheckBox()
        Me.chkSunday = New System.Windows.Forms.CheckBox()
        Me.chkTuesday = New System.Windows.Forms.CheckBox()
        Me.chkSaturday = New System.Windows.Forms.CheckBox()
        Me.chkWednesday = New System.Windows.Forms.CheckBox()
        Me.chkFriday = New System.Windows.Forms.CheckBox()
        Me.chkThursday = New System.Windows.Forms.CheckBox()
        Me.lblMarkDays = New System.Windows.Forms.Label()
        Me.pnlTaskStep4 = New System.Windows.Forms.Panel()
        Me.picIcon = New System.Windows.Forms.PictureBox()
        Me.lvIcons = New System.Windows.Forms.ListView()
        Me.imgList = New System.Windows.Forms.ImageList(Me.components)
        Me.lblAttach = New System.Windows.Forms.Label()
        Me.Options = New System.Windows.Forms.TabPage()
        Me.lblPassword = New System.Windows.Forms.Label()
        Me.chkPassword = New System.Windows.Forms.CheckBox()
        Me.txtPassword = New System.Windows.Forms.TextBox()
        Me.chkStart = New System.Windows.Forms.CheckBox()
        Me.chkIncremental = New System.Windows.Forms.CheckBox()
        Me.chkSaveLog = New System.Windows.Forms.CheckBox()
        Me.lblScheduling = New System.Windows.Forms.Label()
        Me.cboMethod = New System.Windows.Forms.ComboBox()
        Me.lblCopying = New System.Windows.Forms.Label()
        Me.btnActivity = New System.Windows.Forms.Button()
        Me.menuLog = New System.Windows.Forms.ContextMenuStrip(Me.components)
        Me.ViewLogFileToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripMenuItem2 = New System.Windows.Forms.ToolStripSeparator()
        Me.CleanLogFileToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.btnExplore = New System.Windows.Forms.Button()
        Me.btnChange = New System.Windows.Forms.Button()
        Me.txtStore = New System.Windows.Forms.TextBox()
        Me.lblSpecify = New System.Windows.Forms.Label()
        Me.About = New System.Windows.Forms.TabPage()
        Me.lnkEmail = New System.Windows.Forms.LinkLabel()
        Me.lnkWebAddress = New System.Windows.Forms.LinkLabel()
        Me.lblInfo6 = New System.Windows.Forms.Label()
        Me.lblInfo5 = New System.Windows.Forms.Label()
        Me.lblInfo4 = New System.Windows.Forms.Label()
        Me.lblInfo3 = New System.Windows.Forms.Label()
        Me.lblInfo2 = New System.Windows.Forms.Label()
        Me.lblInfo1 = New System.Windows.Forms.Label()
        Me.btnActivate = New System.Windows.Forms.Button()
        Me.lblCopyright = New System.Windows.Forms.Label()
        Me.lblVersion = New System.Windows.Forms.Label()
        Me.btnRemoveLicense = New System.Windows.Forms.Button()
        Me.menuTray = New System.Windows.Forms.ContextMenuStrip(Me.components)
        Me.OpenToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripMenuItem1 = New System.Windows.Forms.ToolStripSeparator()
        Me.ExitToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.fldrStore = New System.Windows.Forms.FolderBrowserDialog()
        Me.fileBrowser = New System.Windows.Forms.OpenFileDialog()
        Me.threadWatch = New System.ComponentModel.BackgroundWorker()
        Me.threadBackup = New System.ComponentModel.BackgroundWorker()
        Me.trayIcon = New System.Windows.Forms.NotifyIcon(Me.components)
        Me.tabGUI.SuspendLayout()
        Me.Tasks.SuspendLayout()
        Me.pnlMain.SuspendLayout()
        Me.menuHelp.SuspendLayout()
        CType(Me.picBG, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.pnlBackup.SuspendLayout()
        Me.pnlProgress.SuspendLayout()
        CType(Me.picCancel, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.pnlTaskStep1.SuspendLayout()
        Me.pnlTaskStep2.SuspendLayout()
        Me.pnlTaskStep3.SuspendLayout()
        Me.pnlTaskStep4.SuspendLayout()
        CType(Me.picIcon, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.Options.SuspendLayout()
        Me.menuLog.SuspendLayout()
        Me.About.SuspendLayout()
        Me.menuTray.SuspendLayout()
        Me.SuspendLayout()
        '
        'tabGUI
        '
        Me.tabGUI.Controls.Add(Me.Tasks)
        Me.tabGUI.Controls.Add(Me.Options)
        Me.tabGUI.Controls.Add(Me.About)
        Me.tabGUI.Location = New System.Drawing.Point(11, 11)
        Me.tabGUI.Name = "tabGUI"
        Me.tabGUI.SelectedIndex = 0
        Me.tabGUI.Size = New System.Drawing.Size(572, 332)
        Me.tabGUI.TabIndex = 1
        '
        'Tasks
        '
        Me.Tasks.BackColor = System.Drawing.SystemColors.Control
        Me.Tasks.Controls.Add(Me.barTasks)
        Me.Tasks.Controls.Add(Me.lvBGHolder)
        Me.Tasks.Controls.Add(Me.pnlMain)
        Me.Tasks.Controls.Add(Me.pnlTaskStep1)
        Me.Tasks.Controls.Add(Me.pnlTaskStep2)
        Me.Tasks.Controls.Add(Me.pnlTaskStep3)
        Me.Tasks.Controls.Add(Me.pnlTaskStep4)
        Me.Tasks.Location = New System.Drawing.Point(4, 22)
        Me.Tasks.Name = "Tasks"
        Me.Tasks.Padding = New System.Windows.Forms.Padding(3)
        Me.Tasks.Size = New System.Drawing.Size(564, 306)
        Me.Tasks.TabIndex = 0
        Me.Tasks.Text = "Tasks"
        '
        'barTasks
        '
        Me.barTasks.AutoScroll = True
        Me.barTasks.BackColor = System.Drawing.SystemColors.ControlDark
        Me.barTasks.ButtonWidth = 96
        Me.barTasks.ImageList = Nothing
        Me.barTasks.Location = New System.Drawing.Point(7, 7)
        Me.barTasks.Name = "barTasks"
        Me.barTasks.Size = New System.Drawing.Size(113, 292)
        Me.barTasks.TabIndex = 1
        Me.barTasks.ToolTip = Nothing
        '
        'lvBGHolder
        '
        Me.lvBGHolder.Location = New System.Drawing.Point(6, 6)
        Me.lvBGHolder.Name = "lvBGHolder"
        Me.lvBGHolder.Size = New System.Drawing.Size(115, 294)
        Me.lvBGHolder.TabIndex = 3
        Me.lvBGHolder.UseCompatibleStateImageBehavior = False
        '
        'pnlMain
        '
        Me.pnlMain.ContextMenuStrip = Me.menuHelp
        Me.pnlMain.Controls.Add(Me.btnAdd)
        Me.pnlMain.Controls.Add(Me.picBG)
        Me.pnlMain.Controls.Add(Me.btnEdit)
        Me.pnlMain.Controls.Add(Me.btnRemove)
        Me.pnlMain.Controls.Add(Me.pnlBackup)
        Me.pnlMain.Controls.Add(Me.pnlProgress)
        Me.pnlMain.Location = New System.Drawing.Point(126, 7)
        Me.pnlMain.Name = "pnlMain"
        Me.pnlMain.Size = New System.Drawing.Size(432, 292)
        Me.pnlMain.TabIndex = 10
        '
        'menuHelp
        '
        Me.menuHelp.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.HelpToolStripMenuItem})
        Me.menuHelp.Name = "menuHelp"
        Me.menuHelp.ShowImageMargin = False
        Me.menuHelp.Size = New System.Drawing.Size(82, 26)
        '
        'HelpToolStripMenuItem
        '
        Me.HelpToolStripMenuItem.Name = "HelpToolStripMenuItem"
        Me.HelpToolStripMenuItem.Size = New System.Drawing.Size(81, 22)
        Me.HelpToolStripMenuItem.Text = "Help"
        '
        'btnAdd
        '
        Me.btnAdd.Location = New System.Drawing.Point(358, 3)
        Me.btnAdd.Name = "btnAdd"
        Me.btnAdd.Size = New System.Drawing.Size(74, 23)
        Me.btnAdd.TabIndex = 1
        Me.btnAdd.Text = "Add"
        Me.btnAdd.UseVisualStyleBackColor = True
        '
        'picBG
        '
        Me.picBG.ContextMenuStrip = Me.menuHelp
        Me.picBG.Image = CType(resources.GetObject("picBG.Image"), System.Drawing.Image)
        Me.picBG.Location = New System.Drawing.Point(97, 8)
        Me.picBG.Name = "picBG"
        Me.picBG.Size = New System.Drawing.Size(238, 228)
        Me.picBG.TabIndex = 7
        Me.picBG.TabStop = False
        '
        'btnEdit
        '
        Me.btnEdit.Location = New System.Drawing.Point(358, 32)
        Me.btnEdit.Name = "btnEdit"
        Me.btnEdit.Size = New System.Drawing.Size(74, 23)
        Me.btnEdit.TabIndex = 2
        Me.btnEdit.Text = "Edit"
        Me.btnEdit.UseVisualStyleBackColor = True
        Me.btnEdit.Visible = False
        '
        'btnRemove
        '
        Me.btnRemove.Location = New System.Drawing.Point(358, 61)
        Me.btnRemove.Name = "btnRemove"
        Me.btnRemove.Size = New System.Drawing.Size(74, 23)
        Me.btnRemove.TabIndex = 3
        Me.btnRemove.Text = "Remove"
        Me.btnRemove.UseVisualStyleBackColor = True
        Me.btnRemove.Visible = False
        '
        'pnlBackup
        '
        Me.pnlBackup.ContextMenuStrip = Me.menuHelp
        Me.pnlBackup.Controls.Add(Me.btnBackup)
        Me.pnlBackup.Controls.Add(Me.lblTask)
        Me.pnlBackup.Location = New System.Drawing.Point(0, 244)
        Me.pnlBackup.Name = "pnlBackup"
        Me.pnlBackup.Size = New System.Drawing.Size(432, 48)
        Me.pnlBackup.TabIndex = 9
        '
        'btnBackup
        '
        Me.btnBackup.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnBackup.Location = New System.Drawing.Point(339, 22)
        Me.btnBackup.Name = "btnBackup"
        Me.btnBackup.Size = New System.Drawing.Size(92, 23)
        Me.btnBackup.TabIndex = 4
        Me.btnBackup.Text = "Backup Now!"
        Me.btnBackup.UseVisualStyleBackColor = True
        Me.btnBackup.Visible = False
        '
        'lblTask
        '
        Me.lblTask.BackColor = System.Drawing.SystemColors.ControlDark
        Me.lblTask.ContextMenuStrip = Me.menuHelp
        Me.lblTask.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblTask.ForeColor = System.Drawing.SystemColors.ControlLightLight
        Me.lblTask.Location = New System.Drawing.Point(2, 0)
        Me.lblTask.Name = "lblTask"
        Me.lblTask.Size = New System.Drawing.Size(430, 15)
        Me.lblTask.TabIndex = 8
        Me.lblTask.Text = " No task selected"
        '
        'pnlProgress
        '
        Me.pnlProgress.ContextMenuStrip = Me.menuHelp
        Me.pnlProgress.Controls.Add(Me.picCancel)
        Me.pnlProgress.Controls.Add(Me.progTotal)
        Me.pnlProgress.Controls.Add(Me.progFile)
        Me.pnlProgress.Location = New System.Drawing.Point(0, 244)
        Me.pnlProgress.Name = "pnlProgress"
        Me.pnlProgress.Size = New System.Drawing.Size(432, 48)
        Me.pnlProgress.TabIndex = 10
        '
        'picCancel
        '
        Me.picCancel.Image = My.Resources.Resources.Up
        Me.picCancel.Location = New System.Drawing.Point(403, 2)
        Me.picCancel.Name = "picCancel"
        Me.picCancel.Size = New System.Drawing.Size(29, 29)
        Me.picCancel.TabIndex = 2
        Me.picCancel.TabStop = False
        '
        'progTotal
        '
        Me.progTotal.Location = New System.Drawing.Point(0, 32)
        Me.progTotal.Name = "progTotal"
        Me.progTotal.Size = New System.Drawing.Size(432, 16)
        Me.progTotal.TabIndex = 1
        '
        'progFile
        '
        Me.progFile.Location = New System.Drawing.Point(0, 10)
        Me.progFile.Name = "progFile"
        Me.progFile.Size = New System.Drawing.Size(394, 16)
        Me.progFile.TabIndex = 0
        '
        'pnlTaskStep1
        '
        Me.pnlTaskStep1.ContextMenuStrip = Me.menuHelp
        Me.pnlTaskStep1.Controls.Add(Me.txtNewTask)
        Me.pnlTaskStep1.Controls.Add(Me.cboAddTask)
        Me.pnlTaskStep1.Controls.Add(Me.lblWhat)
        Me.pnlTaskStep1.Controls.Add(Me.btnCancel)
        Me.pnlTaskStep1.Controls.Add(Me.btnNext)
        Me.pnlTaskStep1.Controls.Add(Me.lblTaskName)
        Me.pnlTaskStep1.Controls.Add(Me.btnBack)
        Me.pnlTaskStep1.Controls.Add(Me.txtEditName)
        Me.pnlTaskStep1.Location = New System.Drawing.Point(126, 7)
        Me.pnlTaskStep1.Name = "pnlTaskStep1"
        Me.pnlTaskStep1.Size = New System.Drawing.Size(432, 292)
        Me.pnlTaskStep1.TabIndex = 11
        '
        'txtNewTask
        '
        Me.txtNewTask.Location = New System.Drawing.Point(6, 52)
        Me.txtNewTask.Name = "txtNewTask"
        Me.txtNewTask.Size = New System.Drawing.Size(194, 21)
        Me.txtNewTask.TabIndex = 14
        Me.txtNewTask.Text = "New task"
        Me.txtNewTask.Visible = False
        '
        'cboAddTask
        '
        Me.cboAddTask.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboAddTask.FormattingEnabled = True
        Me.cboAddTask.Items.AddRange(New Object() {"Other...", "Windows desktop settings", "My Documents", "My pictures, videos, and music", "Outlook folder and settings", "My e-mail contacts and messages"})
        Me.cboAddTask.Location = New System.Drawing.Point(5, 23)
        Me.cboAddTask.Name = "cboAddTask"
        Me.cboAddTask.Size = New System.Drawing.Size(196, 21)
        Me.cboAddTask.TabIndex = 13
        '
        'lblWhat
        '
        Me.lblWhat.BackColor = System.Drawing.SystemColors.ControlDark
        Me.lblWhat.ContextMenuStrip = Me.menuHelp
        Me.lblWhat.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblWhat.ForeColor = System.Drawing.SystemColors.ControlLightLight
        Me.lblWhat.Location = New System.Drawing.Point(1, -1)
        Me.lblWhat.Name = "lblWhat"
        Me.lblWhat.Size = New System.Drawing.Size(430, 15)
        Me.lblWhat.TabIndex = 12
        Me.lblWhat.Text = " What to back up?"
        '
        'btnCancel
        '
        Me.btnCancel.Location = New System.Drawing.Point(165, 262)
        Me.btnCancel.Name = "btnCancel"
        Me.btnCancel.Size = New System.Drawing.Size(74, 23)
        Me.btnCancel.TabIndex = 11
        Me.btnCancel.Text = "Cancel"
        Me.btnCancel.UseVisualStyleBackColor = True
        '
        'btnNext
        '
        Me.btnNext.Location = New System.Drawing.Point(85, 262)
        Me.btnNext.Name = "btnNext"
        Me.btnNext.Size = New System.Drawing.Size(74, 23)
        Me.btnNext.TabIndex = 10
        Me.btnNext.Text = "Next >"
        Me.btnNext.UseVisualStyleBackColor = True
        '
        'lblTaskName
        '
        Me.lblTaskName.BackColor = System.Drawing.SystemColors.ControlDark
        Me.lblTaskName.ContextMenuStrip = Me.menuHelp
        Me.lblTaskName.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblTaskName.ForeColor = System.Drawing.SystemColors.ControlLightLight
        Me.lblTaskName.Location = New System.Drawing.Point(1, 239)
        Me.lblTaskName.Name = "lblTaskName"
        Me.lblTaskName.Size = New System.Drawing.Size(430, 15)
        Me.lblTaskName.TabIndex = 9
        '
        'btnBack
        '
        Me.btnBack.Enabled = False
        Me.btnBack.Location = New System.Drawing.Point(5, 262)
        Me.btnBack.Name = "btnBack"
        Me.btnBack.Size = New System.Drawing.Size(74, 23)
        Me.btnBack.TabIndex = 5
        Me.btnBack.Text = "< Back"
        Me.btnBack.UseVisualStyleBackColor = True
        '
        'txtEditName
        '
        Me.txtEditName.Location = New System.Drawing.Point(7, 23)
        Me.txtEditName.Name = "txtEditName"
        Me.txtEditName.Size = New System.Drawing.Size(194, 21)
        Me.txtEditName.TabIndex = 15
        Me.txtEditName.Visible = False
        '
        'pnlTaskStep2
        '
        Me.pnlTaskStep2.ContextMenuStrip = Me.menuHelp
        Me.pnlTaskStep2.Controls.Add(Me.cboMasks)
        Me.pnlTaskStep2.Controls.Add(Me.lblApplyMasks)
        Me.pnlTaskStep2.Controls.Add(Me.txtSource)
        Me.pnlTaskStep2.Controls.Add(Me.lstSources)
        Me.pnlTaskStep2.Controls.Add(Me.btnRemoveSource)
        Me.pnlTaskStep2.Controls.Add(Me.btnAddFolder)
        Me.pnlTaskStep2.Controls.Add(Me.btnAddFiles)
        Me.pnlTaskStep2.Controls.Add(Me.lblSpecifyFolderFiles)
        Me.pnlTaskStep2.Location = New System.Drawing.Point(126, 7)
        Me.pnlTaskStep2.Name = "pnlTaskStep2"
        Me.pnlTaskStep2.Size = New System.Drawing.Size(432, 236)
        Me.pnlTaskStep2.TabIndex = 12
        '
        'cboMasks
        '
        Me.cboMasks.BackColor = System.Drawing.SystemColors.Control
        Me.cboMasks.FormattingEnabled = True
        Me.cboMasks.Items.AddRange(New Object() {"All (*.*)", "Documents (*.do?, *.rtf, *.xl?, *.txt, *.htm*, *.pdf)", "Pictures (*.jpg, *.bmp, *.gif, *.tif, *.png, *.wmf)", "Exclude temporary files (-*.tmp, -*.bak, -*.log)"})
        Me.cboMasks.Location = New System.Drawing.Point(6, 183)
        Me.cboMasks.Name = "cboMasks"
        Me.cboMasks.Size = New System.Drawing.Size(423, 21)
        Me.cboMasks.TabIndex = 20
        Me.cboMasks.Text = "All (*.*)"
        '
        'lblApplyMasks
        '
        Me.lblApplyMasks.BackColor = System.Drawing.SystemColors.ControlDark
        Me.lblApplyMasks.ContextMenuStrip = Me.menuHelp
        Me.lblApplyMasks.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblApplyMasks.ForeColor = System.Drawing.SystemColors.ControlLightLight
        Me.lblApplyMasks.Location = New System.Drawing.Point(1, 160)
        Me.lblApplyMasks.Name = "lblApplyMasks"
        Me.lblApplyMasks.Size = New System.Drawing.Size(430, 15)
        Me.lblApplyMasks.TabIndex = 19
        Me.lblApplyMasks.Text = " Apply masks to files"
        '
        'txtSource
        '
        Me.txtSource.BackColor = System.Drawing.SystemColors.Control
        Me.txtSource.Location = New System.Drawing.Point(6, 125)
        Me.txtSource.Name = "txtSource"
        Me.txtSource.Size = New System.Drawing.Size(423, 21)
        Me.txtSource.TabIndex = 18
        Me.txtSource.Visible = False
        '
        'lstSources
        '
        Me.lstSources.BackColor = System.Drawing.SystemColors.Control
        Me.lstSources.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.lstSources.FormattingEnabled = True
        Me.lstSources.Location = New System.Drawing.Point(6, 21)
        Me.lstSources.Name = "lstSources"
        Me.lstSources.Size = New System.Drawing.Size(343, 91)
        Me.lstSources.TabIndex = 17
        '
        'btnRemoveSource
        '
        Me.btnRemoveSource.Location = New System.Drawing.Point(355, 79)
        Me.btnRemoveSource.Name = "btnRemoveSource"
        Me.btnRemoveSource.Size = New System.Drawing.Size(74, 23)
        Me.btnRemoveSource.TabIndex = 16
        Me.btnRemoveSource.Text = "Remove"
        Me.btnRemoveSource.UseVisualStyleBackColor = True
        Me.btnRemoveSource.Visible = False
        '
        'btnAddFolder
        '
        Me.btnAddFolder.Location = New System.Drawing.Point(355, 21)
        Me.btnAddFolder.Name = "btnAddFolder"
        Me.btnAddFolder.Size = New System.Drawing.Size(74, 23)
        Me.btnAddFolder.TabIndex = 15
        Me.btnAddFolder.Text = "Add folder"
        Me.btnAddFolder.UseVisualStyleBackColor = True
        '
        'btnAddFiles
        '
        Me.btnAddFiles.Location = New System.Drawing.Point(355, 50)
        Me.btnAddFiles.Name = "btnAddFiles"
        Me.btnAddFiles.Size = New System.Drawing.Size(74, 23)
        Me.btnAddFiles.TabIndex = 14
        Me.btnAddFiles.Text = "Add files"
        Me.btnAddFiles.UseVisualStyleBackColor = True
        '
        'lblSpecifyFolderFiles
        '
        Me.lblSpecifyFolderFiles.BackColor = System.Drawing.SystemColors.ControlDark
        Me.lblSpecifyFolderFiles.ContextMenuStrip = Me.menuHelp
        Me.lblSpecifyFolderFiles.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblSpecifyFolderFiles.ForeColor = System.Drawing.SystemColors.ControlLightLight
        Me.lblSpecifyFolderFiles.Location = New System.Drawing.Point(2, 0)
        Me.lblSpecifyFolderFiles.Name = "lblSpecifyFolderFiles"
        Me.lblSpecifyFolderFiles.Size = New System.Drawing.Size(430, 15)
        Me.lblSpecifyFolderFiles.TabIndex = 13
        Me.lblSpecifyFolderFiles.Text = " Specify folders and files to back up"
        '
        'pnlTaskStep3
        '
        Me.pnlTaskStep3.ContextMenuStrip = Me.menuHelp
        Me.pnlTaskStep3.Controls.Add(Me.cboDate)
        Me.pnlTaskStep3.Controls.Add(Me.lblAt)
        Me.pnlTaskStep3.Controls.Add(Me.cboWhen)
        Me.pnlTaskStep3.Controls.Add(Me.cboInterval)
        Me.pnlTaskStep3.Controls.Add(Me.schedEvery)
        Me.pnlTaskStep3.Controls.Add(Me.schedManual)
        Me.pnlTaskStep3.Controls.Add(Me.lblPlan)
        Me.pnlTaskStep3.Controls.Add(Me.chkMonday)
        Me.pnlTaskStep3.Controls.Add(Me.chkSunday)
        Me.pnlTaskStep3.Controls.Add(Me.chkTuesday)
        Me.pnlTaskStep3.Controls.Add(Me.chkSaturday)
        Me.pnlTaskStep3.Controls.Add(Me.chkWednesday)
        Me.pnlTaskStep3.Controls.Add(Me.chkFriday)
        Me.pnlTaskStep3.Controls.Add(Me.chkThursday)
        Me.pnlTaskStep3.Controls.Add(Me.lblMarkDays)
        Me.pnlTaskStep3.Location = New System.Drawing.Point(126, 7)
        Me.pnlTaskStep3.Name = "pnlTaskStep3"
        Me.pnlTaskStep3.Size = New System.Drawing.Size(432, 236)
        Me.pnlTaskStep3.TabIndex = 13
        '
        'cboDate
        '
        Me.cboDate.CustomFormat = "h:mm tt"
        Me.cboDate.Enabled = False
        Me.cboDate.Format = System.Windows.Forms.DateTimePickerFormat.Custom
        Me.cboDate.Location = New System.Drawing.Point(230, 46)
        Me.cboDate.Name = "cboDate"
        Me.cboDate.ShowUpDown = True
        Me.cboDate.Size = New System.Drawing.Size(79, 21)
        Me.cboDate.TabIndex = 21
        Me.cboDate.Value = New Date(1978, 5, 26, 12, 0, 0, 0)
        '
        'lblAt
        '
        Me.lblAt.AutoSize = True
        Me.lblAt.Location = New System.Drawing.Point(207, 50)
        Me.lblAt.Name = "lblAt"
        Me.lblAt.Size = New System.Drawing.Size(17, 13)
        Me.lblAt.TabIndex = 20
        Me.lblAt.Text = "at"
        '
        'cboWhen
        '
        Me.cboWhen.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboWhen.Enabled = False
        Me.cboWhen.FormattingEnabled = True
        Me.cboWhen.Items.AddRange(New Object() {"day(s)", "hour(s)"})
        Me.cboWhen.Location = New System.Drawing.Point(134, 46)
        Me.cboWhen.Name = "cboWhen"
        Me.cboWhen.Size = New System.Drawing.Size(67, 21)
        Me.cboWhen.TabIndex = 19
        '
        'cboInterval
        '
        Me.cboInterval.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboInterval.Enabled = False
        Me.cboInterval.FormattingEnabled = True
        Me.cboInterval.Items.AddRange(New Object() {"1", "2", "3", "4", "5", "6", "7", "8", "9", "10", "11", "12", "13", "14", "15", "16", "17", "18", "19", "20", "21", "22", "23"})
        Me.cboInterval.Location = New System.Drawing.Point(75, 46)
        Me.cboInterval.Name = "cboInterval"
        Me.cboInterval.Size = New System.Drawing.Size(51, 21)
        Me.cboInterval.TabIndex = 18
        '
        'schedEvery
        '
        Me.schedEvery.AutoSize = True
        Me.schedEvery.Location = New System.Drawing.Point(6, 50)
        Me.schedEvery.Name = "schedEvery"
        Me.schedEvery.Size = New System.Drawing.Size(53, 17)
        Me.schedEvery.TabIndex = 15
        Me.schedEvery.Text = "Every"
        Me.schedEvery.UseVisualStyleBackColor = True
        '
        'schedManual
        '
        Me.schedManual.AutoSize = True
        Me.schedManual.Checked = True
        Me.schedManual.Location = New System.Drawing.Point(6, 27)
        Me.schedManual.Name = "schedManual"
        Me.schedManual.Size = New System.Drawing.Size(67, 17)
        Me.schedManual.TabIndex = 14
        Me.schedManual.TabStop = True
        Me.schedManual.Text = "Manually"
        Me.schedManual.UseVisualStyleBackColor = True
        '
        'lblPlan
        '
        Me.lblPlan.BackColor = System.Drawing.SystemColors.ControlDark
        Me.lblPlan.ContextMenuStrip = Me.menuHelp
        Me.lblPlan.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblPlan.ForeColor = System.Drawing.SystemColors.ControlLightLight
        Me.lblPlan.Location = New System.Drawing.Point(2, 0)
        Me.lblPlan.Name = "lblPlan"
        Me.lblPlan.Size = New System.Drawing.Size(430, 15)
        Me.lblPlan.TabIndex = 13
        Me.lblPlan.Text = " Plan out backup schedule"
        '
        'chkMonday
        '
        Me.chkMonday.AutoSize = True
        Me.chkMonday.Checked = True
        Me.chkMonday.CheckState = System.Windows.Forms.CheckState.Checked
        Me.chkMonday.Location = New System.Drawing.Point(6, 121)
        Me.chkMonday.Name = "chkMonday"
        Me.chkMonday.Size = New System.Drawing.Size(64, 17)
        Me.chkMonday.TabIndex = 22
        Me.chkMonday.Tag = ""
        Me.chkMonday.Text = "Monday"
        Me.chkMonday.UseVisualStyleBackColor = True
        Me.chkMonday.Visible = False
        '
        'chkSunday
        '
        Me.chkSunday.AutoSize = True
        Me.chkSunday.Checked = True
        Me.chkSunday.CheckState = System.Windows.Forms.CheckState.Checked
        Me.chkSunday.Location = New System.Drawing.Point(111, 144)
        Me.chkSunday.Name = "chkSunday"
        Me.chkSunday.Size = New System.Drawing.Size(62, 17)
        Me.chkSunday.TabIndex = 23
        Me.chkSunday.Tag = ""
        Me.chkSunday.Text = "Sunday"
        Me.chkSunday.UseVisualStyleBackColor = True
        Me.chkSunday.Visible = False
        '
        'chkTuesday
        '
        Me.chkTuesday.AutoSize = True
        Me.chkTuesday.Checked = True
        Me.chkTuesday.CheckState = System.Windows.Forms.CheckState.Checked
        Me.chkTuesday.Location = New System.Drawing.Point(6, 144)
        Me.chkTuesday.Name = "chkTuesday"
        Me.chkTuesday.Size = New System.Drawing.Size(67, 17)
        Me.chkTuesday.TabIndex = 28
        Me.chkTuesday.Tag = ""
        Me.chkTuesday.Text = "Tuesday"
        Me.chkTuesday.UseVisualStyleBackColor = True
        Me.chkTuesday.Visible = False
        '
        'chkSaturday
        '
        Me.chkSaturday.AutoSize = True
        Me.chkSaturday.Checked = True
        Me.chkSaturday.CheckState = System.Windows.Forms.CheckState.Checked
        Me.chkSaturday.Location = New System.Drawing.Point(111, 121)
        Me.chkSaturday.Name = "chkSaturday"
        Me.chkSaturday.Size = New System.Drawing.Size(70, 17)
        Me.chkSaturday.TabIndex = 24
        Me.chkSaturday.Tag = ""
        Me.chkSaturday.Text = "Saturday"
        Me.chkSaturday.UseVisualStyleBackColor = True
        Me.chkSaturday.Visible = False
        '
        'chkWednesday
        '
        Me.chkWednesday.AutoSize = True
        Me.chkWednesday.Checked = True
        Me.chkWednesday.CheckState = System.Windows.Forms.CheckState.Checked
        Me.chkWednesday.Location = New System.Drawing.Point(6, 167)
        Me.chkWednesday.Name = "chkWednesday"
        Me.chkWednesday.Size = New System.Drawing.Size(83, 17)
        Me.chkWednesday.TabIndex = 27
        Me.chkWednesday.Tag = ""
        Me.chkWednesday.Text = "Wednesday"
        Me.chkWednesday.UseVisualStyleBackColor = True
        Me.chkWednesday.Visible = False
        '
        'chkFriday
        '
        Me.chkFriday.AutoSize = True
        Me.chkFriday.Checked = True
        Me.chkFriday.CheckState = System.Windows.Forms.CheckState.Checked
        Me.chkFriday.Location = New System.Drawing.Point(4, 213)
        Me.chkFriday.Name = "chkFriday"
        Me.chkFriday.Size = New System.Drawing.Size(56, 17)
        Me.chkFriday.TabIndex = 25
        Me.chkFriday.Tag = ""
        Me.chkFriday.Text = "Friday"
        Me.chkFriday.UseVisualStyleBackColor = True
        Me.chkFriday.Visible = False
        '
        'chkThursday
        '
        Me.chkThursday.AutoSize = True
        Me.chkThursday.Checked = True
        Me.chkThursday.CheckState = System.Windows.Forms.CheckState.Checked
        Me.chkThursday.Location = New System.Drawing.Point(6, 190)
        Me.chkThursday.Name = "chkThursday"
        Me.chkThursday.Size = New System.Drawing.Size(71, 17)
        Me.chkThursday.TabIndex = 26
        Me.chkThursday.Tag = ""
        Me.chkThursday.Text = "Thursday"
        Me.chkThursday.UseVisualStyleBackColor = True
        Me.chkThursday.Visible = False
        '
        'lblMarkDays
        '
        Me.lblMarkDays.BackColor = System.Drawing.SystemColors.ControlDark
        Me.lblMarkDays.ContextMenuStrip = Me.menuHelp
        Me.lblMarkDays.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblMarkDays.ForeColor = System.Drawing.SystemColors.ControlLightLight
        Me.lblMarkDays.Location = New System.Drawing.Point(1, 101)
        Me.lblMarkDays.Name = "lblMarkDays"
        Me.lblMarkDays.Size = New System.Drawing.Size(430, 15)
        Me.lblMarkDays.TabIndex = 16
        Me.lblMarkDays.Text = " Mark up active weekdays"
        Me.lblMarkDays.Visible = False
        '
        'pnlTaskStep4
        '
        Me.pnlTaskStep4.ContextMenuStrip = Me.menuHelp
        Me.pnlTaskStep4.Controls.Add(Me.picIcon)
        Me.pnlTaskStep4.Controls.Add(Me.lvIcons)
        Me.pnlTaskStep4.Controls.Add(Me.lblAttach)
        Me.pnlTaskStep4.Location = New System.Drawing.Point(126, 7)
        Me.pnlTaskStep4.Name = "pnlTaskStep4"
        Me.pnlTaskStep4.Size = New System.Drawing.Size(432, 236)
        Me.pnlTaskStep4.TabIndex = 14
        '
        'picIcon
        '
        Me.picIcon.Location = New System.Drawing.Point(175, 17)
        Me.picIcon.Name = "picIcon"
        Me.picIcon.Size = New System.Drawing.Size(64, 64)
        Me.picIcon.TabIndex = 18
        Me.picIcon.TabStop = False
        '
        'lvIcons
        '
        Me.lvIcons.BackColor = System.Drawing.SystemColors.Control
        Me.lvIcons.LargeImageList = Me.imgList
        Me.lvIcons.Location = New System.Drawing.Point(11, 90)
        Me.lvIcons.Name = "lvIcons"
        Me.lvIcons.Size = New System.Drawing.Size(413, 140)
        Me.lvIcons.TabIndex = 17
        Me.lvIcons.UseCompatibleStateImageBehavior = False
        '
        'imgList
        '
        Me.imgList.ImageStream = CType(resources.GetObject("imgList.ImageStream"), System.Windows.Forms.ImageListStreamer)
        Me.imgList.TransparentColor = System.Drawing.Color.Transparent
        Me.imgList.Images.SetKeyName(0, "Settings")
        Me.imgList.Images.SetKeyName(1, "Documents")
        Me.imgList.Images.SetKeyName(2, "Favorites")
        Me.imgList.Images.SetKeyName(3, "Folders")
        Me.imgList.Images.SetKeyName(4, "Mail")
        Me.imgList.Images.SetKeyName(5, "Movies")
        Me.imgList.Images.SetKeyName(6, "Music")
        Me.imgList.Images.SetKeyName(7, "Photos")
        Me.imgList.Images.SetKeyName(8, "Private")
        '
        'lblAttach
        '
        Me.lblAttach.BackColor = System.Drawing.SystemColors.ControlDark
        Me.lblAttach.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblAttach.ForeColor = System.Drawing.SystemColors.ControlLightLight
        Me.lblAttach.Location = New System.Drawing.Point(2, 0)
        Me.lblAttach.Name = "lblAttach"
        Me.lblAttach.Size = New System.Drawing.Size(430, 15)
        Me.lblAttach.TabIndex = 13
        Me.lblAttach.Text = " Attach icon and finalize"
        '
        'Options
        '
        Me.Options.BackColor = System.Drawing.SystemColors.Control
        Me.Options.ContextMenuStrip = Me.menuHelp
        Me.Options.Controls.Add(Me.lblPassword)
        Me.Options.Controls.Add(Me.chkPassword)
        Me.Options.Controls.Add(Me.txtPassword)
        Me.Options.Controls.Add(Me.chkStart)
        Me.Options.Controls.Add(Me.chkIncremental)
        Me.Options.Controls.Add(Me.chkSaveLog)
        Me.Options.Controls.Add(Me.lblScheduling)
        Me.Options.Controls.Add(Me.cboMethod)
        Me.Options.Controls.Add(Me.lblCopying)
        Me.Options.Controls.Add(Me.btnActivity)
        Me.Options.Controls.Add(Me.btnExplore)
        Me.Options.Controls.Add(Me.btnChange)
        Me.Options.Controls.Add(Me.txtStore)
        Me.Options.Controls.Add(Me.lblSpecify)
        Me.Options.Location = New System.Drawing.Point(4, 22)
        Me.Options.Name = "Options"
        Me.Options.Padding = New System.Windows.Forms.Padding(3)
        Me.Options.Size = New System.Drawing.Size(564, 306)
        Me.Options.TabIndex = 1
        Me.Options.Text = "Options"
        '
        'lblPassword
        '
        Me.lblPassword.AutoSize = True
        Me.lblPassword.Location = New System.Drawing.Point(6, 168)
        Me.lblPassword.Name = "lblPassword"
        Me.lblPassword.Size = New System.Drawing.Size(53, 13)
        Me.lblPassword.TabIndex = 11
        Me.lblPassword.Text = "Password"
        Me.lblPassword.Visible = False
        '
        'chkPassword
        '
        Me.chkPassword.AutoSize = True
        Me.chkPassword.Location = New System.Drawing.Point(9, 142)
        Me.chkPassword.Name = "chkPassword"
        Me.chkPassword.Size = New System.Drawing.Size(148, 17)
        Me.chkPassword.TabIndex = 10
        Me.chkPassword.Text = "Password protect zip files"
        Me.chkPassword.UseVisualStyleBackColor = True
        '
        'txtPassword
        '
        Me.txtPassword.Enabled = False
        Me.txtPassword.Location = New System.Drawing.Point(65, 165)
        Me.txtPassword.Name = "txtPassword"
        Me.txtPassword.Size = New System.Drawing.Size(131, 21)
        Me.txtPassword.TabIndex = 9
        Me.txtPassword.Visible = False
        '
        'chkStart
        '
        Me.chkStart.AutoSize = True
        Me.chkStart.Location = New System.Drawing.Point(9, 247)
        Me.chkStart.Name = "chkStart"
        Me.chkStart.Size = New System.Drawing.Size(119, 17)
        Me.chkStart.TabIndex = 7
        Me.chkStart.Text = "Start with Windows"
        Me.chkStart.UseVisualStyleBackColor = True
        '
        'chkIncremental
        '
        Me.chkIncremental.AutoSize = True
        Me.chkIncremental.Location = New System.Drawing.Point(9, 224)
        Me.chkIncremental.Name = "chkIncremental"
        Me.chkIncremental.Size = New System.Drawing.Size(120, 17)
        Me.chkIncremental.TabIndex = 6
        Me.chkIncremental.Text = "Incremental backup"
        Me.chkIncremental.UseVisualStyleBackColor = True
        '
        'chkSaveLog
        '
        Me.chkSaveLog.AutoSize = True
        Me.chkSaveLog.Location = New System.Drawing.Point(9, 270)
        Me.chkSaveLog.Name = "chkSaveLog"
        Me.chkSaveLog.Size = New System.Drawing.Size(84, 17)
        Me.chkSaveLog.TabIndex = 8
        Me.chkSaveLog.Text = "Save log file"
        Me.chkSaveLog.UseVisualStyleBackColor = True
        '
        'lblScheduling
        '
        Me.lblScheduling.BackColor = System.Drawing.SystemColors.ControlDark
        Me.lblScheduling.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblScheduling.ForeColor = System.Drawing.SystemColors.ControlLightLight
        Me.lblScheduling.Location = New System.Drawing.Point(6, 197)
        Me.lblScheduling.Name = "lblScheduling"
        Me.lblScheduling.Size = New System.Drawing.Size(552, 15)
        Me.lblScheduling.TabIndex = 7
        Me.lblScheduling.Text = " Extra settings"
        '
        'cboMethod
        '
        Me.cboMethod.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboMethod.FormattingEnabled = True
        Me.cboMethod.Items.AddRange(New Object() {"File copying", "Zip compression - fast", "Zip compression - optimal", "Zip compression - tight"})
        Me.cboMethod.Location = New System.Drawing.Point(9, 114)
        Me.cboMethod.Name = "cboMethod"
        Me.cboMethod.Size = New System.Drawing.Size(187, 21)
        Me.cboMethod.TabIndex = 5
        '
        'lblCopying
        '
        Me.lblCopying.BackColor = System.Drawing.SystemColors.ControlDark
        Me.lblCopying.ContextMenuStrip = Me.menuHelp
        Me.lblCopying.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblCopying.ForeColor = System.Drawing.SystemColors.ControlLightLight
        Me.lblCopying.Location = New System.Drawing.Point(6, 87)
        Me.lblCopying.Name = "lblCopying"
        Me.lblCopying.Size = New System.Drawing.Size(552, 15)
        Me.lblCopying.TabIndex = 5
        Me.lblCopying.Text = " Specify the copying mode"
        '
        'btnActivity
        '
        Me.btnActivity.ContextMenuStrip = Me.menuLog
        Me.btnActivity.Location = New System.Drawing.Point(479, 40)
        Me.btnActivity.Name = "btnActivity"
        Me.btnActivity.Size = New System.Drawing.Size(75, 23)
        Me.btnActivity.TabIndex = 4
        Me.btnActivity.Text = "Activity"
        Me.btnActivity.UseVisualStyleBackColor = True
        '
        'menuLog
        '
        Me.menuLog.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ViewLogFileToolStripMenuItem, Me.ToolStripMenuItem2, Me.CleanLogFileToolStripMenuItem})
        Me.menuLog.Name = "menuLog"
        Me.menuLog.ShowImageMargin = False
        Me.menuLog.Size = New System.Drawing.Size(122, 54)
        '
        'ViewLogFileToolStripMenuItem
        '
        Me.ViewLogFileToolStripMenuItem.Name = "ViewLogFileToolStripMenuItem"
        Me.ViewLogFileToolStripMenuItem.Size = New System.Drawing.Size(121, 22)
        Me.ViewLogFileToolStripMenuItem.Text = "View log file"
        '
        'ToolStripMenuItem2
        '
        Me.ToolStripMenuItem2.Name = "ToolStripMenuItem2"
        Me.ToolStripMenuItem2.Size = New System.Drawing.Size(118, 6)
        '
        'CleanLogFileToolStripMenuItem
        '
        Me.CleanLogFileToolStripMenuItem.Name = "CleanLogFileToolStripMenuItem"
        Me.CleanLogFileToolStripMenuItem.Size = New System.Drawing.Size(121, 22)
        Me.CleanLogFileToolStripMenuItem.Text = "Clean log file"
        '
        'btnExplore
        '
        Me.btnExplore.Location = New System.Drawing.Point(398, 40)
        Me.btnExplore.Name = "btnExplore"
        Me.btnExplore.Size = New System.Drawing.Size(75, 23)
        Me.btnExplore.TabIndex = 3
        Me.btnExplore.Text = "Explore"
        Me.btnExplore.UseVisualStyleBackColor = True
        '
        'btnChange
        '
        Me.btnChange.Location = New System.Drawing.Point(316, 40)
        Me.btnChange.Name = "btnChange"
        Me.btnChange.Size = New System.Drawing.Size(75, 23)
        Me.btnChange.TabIndex = 2
        Me.btnChange.Text = "Change"
        Me.btnChange.UseVisualStyleBackColor = True
        '
        'txtStore
        '
        Me.txtStore.BackColor = System.Drawing.SystemColors.Window
        Me.txtStore.Location = New System.Drawing.Point(9, 40)
        Me.txtStore.Name = "txtStore"
        Me.txtStore.ReadOnly = True
        Me.txtStore.Size = New System.Drawing.Size(299, 21)
        Me.txtStore.TabIndex = 1
        Me.txtStore.TabStop = False
        '
        'lblSpecify
        '
        Me.lblSpecify.BackColor = System.Drawing.SystemColors.ControlDark
        Me.lblSpecify.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblSpecify.ForeColor = System.Drawing.SystemColors.ControlLightLight
        Me.lblSpecify.Location = New System.Drawing.Point(6, 12)
        Me.lblSpecify.Name = "lblSpecify"
        Me.lblSpecify.Size = New System.Drawing.Size(552, 15)
        Me.lblSpecify.TabIndex = 0
        Me.lblSpecify.Text = " Specify the location of backup store"
        '
        'About
        '
        Me.About.BackColor = System.Drawing.SystemColors.Control
        Me.About.ContextMenuStrip = Me.menuHelp
        Me.About.Controls.Add(Me.lnkEmail)
        Me.About.Controls.Add(Me.lnkWebAddress)
        Me.About.Controls.Add(Me.lblInfo6)
        Me.About.Controls.Add(Me.lblInfo5)
        Me.About.Controls.Add(Me.lblInfo4)
        Me.About.Controls.Add(Me.lblInfo3)
        Me.About.Controls.Add(Me.lblInfo2)
        Me.About.Controls.Add(Me.lblInfo1)
        Me.About.Controls.Add(Me.btnActivate)
        Me.About.Controls.Add(Me.lblCopyright)
        Me.About.Controls.Add(Me.lblVersion)
        Me.About.Controls.Add(Me.btnRemoveLicense)
        Me.About.Location = New System.Drawing.Point(4, 22)
        Me.About.Name = "About"
        Me.About.Size = New System.Drawing.Size(564, 306)
        Me.About.TabIndex = 2
        Me.About.Text = "About"
        '
        'lnkEmail
        '
        Me.lnkEmail.AutoSize = True
        Me.lnkEmail.Location = New System.Drawing.Point(403, 239)
        Me.lnkEmail.Name = "lnkEmail"
        Me.lnkEmail.Size = New System.Drawing.Size(155, 13)
        Me.lnkEmail.TabIndex = 2
        Me.lnkEmail.TabStop = True
        Me.lnkEmail.Text = "support@backupvendor.example"
        '
        'lnkWebAddress
        '
        Me.lnkWebAddress.AutoSize = True
        Me.lnkWebAddress.Location = New System.Drawing.Point(390, 262)
        Me.lnkWebAddress.Name = "lnkWebAddress"
        Me.lnkWebAddress.Size = New System.Drawing.Size(168, 13)
        Me.lnkWebAddress.TabIndex = 3
        Me.lnkWebAddress.TabStop = True
        Me.lnkWebAddress.Text = "http://www.backupvendor.example"
        '
        'lblInfo6
        '
        Me.lblInfo6.AutoSize = True
        Me.lblInfo6.Location = New System.Drawing.Point(162, 223)
        Me.lblInfo6.Name = "lblInfo6"
        Me.lblInfo6.Size = New System.Drawing.Size(117, 52)
        Me.lblInfo6.TabIndex = 11
        Me.lblInfo6.Text = "Ergonomical and easy " & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "to use. Small and " & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "fast. Takes just a little " & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "of system resources."
        '
        'lblInfo5
        '
        Me.lblInfo5.AutoSize = True
        Me.lblInfo5.Location = New System.Drawing.Point(162, 168)
        Me.lblInfo5.Name = "lblInfo5"
        Me.lblInfo5.Size = New System.Drawing.Size(115, 39)
        Me.lblInfo5.TabIndex = 10
        Me.lblInfo5.Text = "Supports both manual " & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "and fully automated, " & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "scheduled backups."
        '
        'lblInfo4
        '
        Me.lblInfo4.AutoSize = True
        Me.lblInfo4.Location = New System.Drawing.Point(162, 73)
        Me.lblInfo4.Name = "lblInfo4"
        Me.lblInfo4.Size = New System.Drawing.Size(116, 78)
        Me.lblInfo4.TabIndex = 9
        Me.lblInfo4.Text = "Includes a single-click, " & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "patented solution to " & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "automatically analyze " & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "and recognize the " & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "most valuable data on " & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "your computer."
        '
        'lblInfo3
        '
        Me.lblInfo3.AutoSize = True
        Me.lblInfo3.Location = New System.Drawing.Point(6, 223)
        Me.lblInfo3.Name = "lblInfo3"
        Me.lblInfo3.Size = New System.Drawing.Size(89, 52)
        Me.lblInfo3.TabIndex = 8
        Me.lblInfo3.Text = "Designed to be " & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "suitable for both " & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "beginners and " & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "advanced users."
        '
        'lblInfo2
        '
        Me.lblInfo2.AutoSize = True
        Me.lblInfo2.Location = New System.Drawing.Point(6, 155)
        Me.lblInfo2.Name = "lblInfo2"
        Me.lblInfo2.Size = New System.Drawing.Size(107, 52)
        Me.lblInfo2.TabIndex = 7
        Me.lblInfo2.Text = "Safely protects you " & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "from accidental " & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "deletes, overwrites, " & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "and viruses."
        '
        'lblInfo1
        '
        Me.lblInfo1.AutoSize = True
        Me.lblInfo1.Location = New System.Drawing.Point(6, 73)
        Me.lblInfo1.Name = "lblInfo1"
        Me.lblInfo1.Size = New System.Drawing.Size(102, 65)
        Me.lblInfo1.TabIndex = 6
        Me.lblInfo1.Text = "Look no further!" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "The easiest and " & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "fastest way to back" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "up your documents" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "and folders."
        '
        'btnActivate
        '
        Me.btnActivate.Location = New System.Drawing.Point(483, 73)
        Me.btnActivate.Name = "btnActivate"
        Me.btnActivate.Size = New System.Drawing.Size(75, 23)
        Me.btnActivate.TabIndex = 1
        Me.btnActivate.Text = "Activate"
        Me.btnActivate.UseVisualStyleBackColor = True
        '
        'lblCopyright
        '
        Me.lblCopyright.BackColor = System.Drawing.SystemColors.ControlDark
        Me.lblCopyright.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblCopyright.ForeColor = System.Drawing.SystemColors.ControlLightLight
        Me.lblCopyright.Location = New System.Drawing.Point(6, 43)
        Me.lblCopyright.Name = "lblCopyright"
        Me.lblCopyright.Size = New System.Drawing.Size(552, 15)
        Me.lblCopyright.TabIndex = 2
        Me.lblCopyright.Text = " Copyright ©  2006 Drarevex Software"
        '
        'lblVersion
        '
        Me.lblVersion.BackColor = System.Drawing.SystemColors.ControlDark
        Me.lblVersion.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblVersion.ForeColor = System.Drawing.SystemColors.ControlLightLight
        Me.lblVersion.Location = New System.Drawing.Point(6, 12)
        Me.lblVersion.Name = "lblVersion"
        Me.lblVersion.Size = New System.Drawing.Size(552, 15)
        Me.lblVersion.TabIndex = 1
        Me.lblVersion.Text = "Drarevex Backup 1.01"
        '
        'btnRemoveLicense
        '
        Me.btnRemoveLicense.Location = New System.Drawing.Point(443, 73)
        Me.btnRemoveLicense.Name = "btnRemoveLicense"
        Me.btnRemoveLicense.Size = New System.Drawing.Size(115, 23)
        Me.btnRemoveLicense.TabIndex = 12
        Me.btnRemoveLicense.Text = "Remove License"
        Me.btnRemoveLicense.UseVisualStyleBackColor = True
        Me.btnRemoveLicense.Visible = False
        '
        'menuTray
        '
        Me.menuTray.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.OpenToolStripMenuItem, Me.ToolStripMenuItem1, Me.ExitToolStripMenuItem})
        Me.menuTray.Name = "menuTray"
        Me.menuTray.ShowImageMargin = False
        Me.menuTray.Size = New System.Drawing.Size(87, 54)
        '
        'OpenToolStripMenuItem
        '
        Me.OpenToolStripMenuItem.Name = "OpenToolStripMenuItem"
        Me.OpenToolStripMenuItem.Size = New System.Drawing.Size(86, 22)
        Me.OpenToolStripMenuItem.Text = "Open"
        '
        'ToolStripMenuItem1
        '
        Me.ToolStripMenuItem1.Name = "ToolStripMenuItem1"
        Me.ToolStripMenuItem1.Size = New System.Drawing.Size(83, 6)
        '
        'ExitToolStripMenuItem
        '
        Me.ExitToolStripMenuItem.Name = "ExitToolStripMenuItem"
        Me.ExitToolStripMenuItem.Size = New System.Drawing.Size(86, 22)
        Me.ExitToolStripMenuItem.Text = "Exit"
        '
        'fldrStore
        '
        Me.fldrStore.RootFolder = System.Environment.SpecialFolder.MyComputer
        '
        'fileBrowser
        '
        Me.fileBrowser.Filter = "All (*.*)|*.*"
        Me.fileBrowser.Multiselect = True
        Me.fileBrowser.RestoreDirectory = True
        Me.fileBrowser.Title = "Browse for file(s)"
        '
        'threadWatch
        '
        Me.threadWatch.WorkerReportsProgress = True
        '
        'threadBackup
        '
        Me.threadBackup.WorkerSupportsCancellation = True
        '
        'trayIcon
        '
        Me.trayIcon.ContextMenuStrip = Me.menuTray
        Me.trayIcon.Text = "Drarevex Backup"
        Me.trayIcon.Visible = True
        '
        'frmMainGUI
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(590, 350)
        Me.Controls.Add(Me.tabGUI)
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.Name = "frmMainGUI"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Drarevex Backup"
        Me.tabGUI.ResumeLayout(False)
        Me.Tasks.ResumeLayout(False)
        Me.pnlMain.ResumeLayout(False)
        Me.menuHelp.ResumeLayout(False)
        CType(Me.picBG, System.ComponentModel.ISupportInitialize).EndInit()
        Me.pnlBackup.ResumeLayout(False)
        Me.pnlProgress.ResumeLayout(False)
        CType(Me.picCancel, System.ComponentModel.ISupportInitialize).EndInit()
        Me.pnlTaskStep1.ResumeLayout(False)
        Me.pnlTaskStep1.PerformLayout()
        Me.pnlTaskStep2.ResumeLayout(False)
        Me.pnlTaskStep2.PerformLayout()
        Me.pnlTaskStep3.ResumeLayout(False)
        Me.pnlTaskStep3.PerformLayout()
        Me.pnlTaskStep4.ResumeLayout(False)
        CType(Me.picIcon, System.ComponentModel.ISupportInitialize).EndInit()
        Me.Options.ResumeLayout(False)
        Me.Options.PerformLayout()
        Me.menuLog.ResumeLayout(False)
        Me.About.ResumeLayout(False)
        Me.About.PerformLayout()
        Me.menuTray.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub

End Class
