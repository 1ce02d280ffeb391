' The task wizard, editing, removing and selecting tasks, and the trial limit.
Public Class TaskTests

    ''' <summary>
    ''' The wizard's folder button reuses the store folder dialog. The preset path is what OK
    ''' returns.
    ''' </summary>
    Private Shared Sub AddFolder(ByVal frm As Drarevex.frmMainGUI, ByVal Folder As String)
        frm.fldrStore.SelectedPath = Folder
        Answering(AddressOf frm.btnAddFolder.PerformClick, DialogResult.OK)
    End Sub

    Private Shared Sub PickIcon(ByVal frm As Drarevex.frmMainGUI, ByVal Index As Integer)
        ' Clearing first leaves exactly one icon selected, the one the wizard stores.
        frm.lvIcons.SelectedItems.Clear()
        frm.lvIcons.Items(Index).Selected = True
    End Sub

    ''' <summary>
    ''' The name is placed in single quotes, so names holding an apostrophe need their own XPath, as
    ''' in the quotes test.
    ''' </summary>
    Private Shared Function Task(ByVal Name As String, ByVal Element As String) As String
        Return Setting("drarevexbackup/tasks/task[@name='" & Name & "']/" & Element)
    End Function

    Private Shared Function Sources(ByVal Name As String) As String
        Dim doc As New XmlDocument()
        doc.Load(SettingsFile())
        ' A task's sources are joined with "|" in document order, so asserts can check order as
        ' well as content.
        Return String.Join("|", doc.SelectNodes("drarevexbackup/tasks/task[@name='" & Name & "']/source").Cast(Of XmlNode).Select(Function(n) n.InnerText))
    End Function

    <Fact>
    Public Sub AddCustomScheduledTask()
        Dim frm = Start()
        Dim docs = NewFolder("docs"), pics = NewFolder("pics"), notes = Path.Combine(Home, "notes.txt")
        File.WriteAllText(notes, "n")
        frm.btnAdd.PerformClick()
        ' "Other..." takes the task's name from the free-text box.
        frm.cboAddTask.Text = "Other..."
        frm.txtNewTask.Text = "Papers"
        frm.btnNext.PerformClick()
        AddFolder(frm, docs)
        AddFolder(frm, pics)
        frm.fileBrowser.FileName = notes
        Answering(AddressOf frm.btnAddFiles.PerformClick, DialogResult.OK)
        frm.cboMasks.Text = "*.txt,*.doc"
        frm.btnNext.PerformClick()
        frm.schedEvery.Checked = True
        frm.cboInterval.Text = "2"
        frm.cboDate.Text = "3:30 PM"
        frm.chkMonday.Checked = False
        ' Days are stored as 0 for Sunday through 6 for Saturday. Unticking Monday (1) and Friday
        ' (5) leaves "0;2;3;4;6;".
        frm.chkFriday.Checked = False
        frm.btnNext.PerformClick()
        PickIcon(frm, 3)
        frm.btnNext.PerformClick()

        Assert.Equal("pnlMain", Pane(frm))
        Assert.Equal("3", Task("Papers", "img"))
        Assert.Equal("*.txt,*.doc", Task("Papers", "mask"))
        Assert.Equal("Scheduled", Task("Papers", "type"))
        Assert.Equal("2", Task("Papers", "interval"))
        Assert.Equal("day(s)", Task("Papers", "every"))
        Assert.Equal("3:30 PM", Task("Papers", "time"))
        Assert.Equal("0;2;3;4;6;", Task("Papers", "days"))
        ' An every-2-days schedule at 3:30 PM is next due at that same time.
        Assert.Equal("3:30 PM", Task("Papers", "next"))
        Assert.Equal(docs & "|" & pics & "|" & notes, Sources("Papers"))
        Assert.Equal("Papers", frm.barTasks.SelectedItem.Text)
        Assert.Equal(3, frm.barTasks.SelectedItem.IconIndex)
        Assert.Equal("Papers", Setting("drarevexbackup/settings/last"))
        frm.Close()
    End Sub

    <Fact>
    Public Sub AddPresetHourlyTask()
        Dim frm = Start()
        frm.btnAdd.PerformClick()
        ' A preset brings its own source, so Next skips the sources step and lands on the schedule
        ' step.
        frm.cboAddTask.Text = "My Documents"
        frm.btnNext.PerformClick()
        Assert.Equal("pnlTaskStep3", Pane(frm))
        frm.schedEvery.Checked = True
        frm.cboWhen.Text = "hour(s)"
        frm.btnNext.PerformClick()
        PickIcon(frm, 1)
        frm.btnNext.PerformClick()

        Assert.Equal(Environment.GetFolderPath(Environment.SpecialFolder.MyDocuments), Sources("My Documents"))
        Assert.Equal("hour(s)", Task("My Documents", "every"))
        ' An hourly task is next due on the hour after now. Only the minutes and the AM/PM of that
        ' hour are checked.
        Assert.EndsWith(":00 " & Date.Now.AddHours(1).ToString("tt"), Task("My Documents", "next"))
        Assert.Equal("My Documents", Bar(frm))
        frm.Close()
    End Sub

    <Fact>
    Public Sub WizardBackAndCancel()
        Dim frm = Start()
        frm.btnAdd.PerformClick()
        frm.cboAddTask.Text = "Other..."
        frm.txtNewTask.Text = "Papers"
        frm.btnNext.PerformClick()
        frm.btnBack.PerformClick()
        Assert.Equal("pnlTaskStep1", Pane(frm))
        ' Back is disabled on the first step, since there is nothing before it.
        Assert.False(frm.btnBack.Enabled)
        frm.btnNext.PerformClick()
        AddFolder(frm, NewFolder("docs"))
        frm.btnNext.PerformClick()
        frm.schedEvery.Checked = True
        frm.btnNext.PerformClick()
        ' The last step turns Next into "Finish!". Going back restores "Next >".
        Assert.Equal("Finish!", frm.btnNext.Text)
        frm.btnBack.PerformClick()
        Assert.Equal("pnlTaskStep3", Pane(frm))
        Assert.Equal("Next >", frm.btnNext.Text)
        frm.btnBack.PerformClick()
        Assert.Equal("pnlTaskStep2", Pane(frm))

        frm.btnCancel.PerformClick()
        ' Cancel returns to the main pane and resets the wizard's fields, its manual schedule and
        ' its ticked days, and it adds no task.
        Assert.Equal("pnlMain", Pane(frm))
        Assert.Equal("", frm.cboAddTask.Text)
        Assert.Equal(0, frm.lstSources.Items.Count)
        Assert.True(frm.schedManual.Checked)
        Assert.True(frm.chkSunday.Checked AndAlso frm.chkSaturday.Checked)
        Assert.True(frm.barTasks.Enabled)
        Assert.Equal(0, frm.barTasks.Items.Count)
        frm.btnAdd.PerformClick()
        frm.cboAddTask.Text = "Other..."
        frm.btnNext.PerformClick()
        Assert.Equal("pnlTaskStep2", Pane(frm))
        frm.Close()
    End Sub

    <Fact>
    Public Sub WizardChecksStayOnTheirStep()
        Dim frm = Start(SettingsXml("*", "/s", "File copying", TaskXml("Docs", 1, "*.*", "/a")))
        frm.btnAdd.PerformClick()
        ' Each check shows its message and keeps the wizard on its step.
        Assert.Equal({"You must select a new task to create."}, Answering(AddressOf frm.btnNext.PerformClick, DialogResult.OK))
        frm.cboAddTask.Text = "Other..."
        frm.txtNewTask.Text = ""
        Assert.Equal({"You must specify a valid task name."}, Answering(AddressOf frm.btnNext.PerformClick, DialogResult.OK))
        frm.txtNewTask.Text = "Docs"
        Assert.Equal({"That task name is already in use."}, Answering(AddressOf frm.btnNext.PerformClick, DialogResult.OK))
        Assert.Equal("pnlTaskStep1", Pane(frm))

        frm.txtNewTask.Text = "Papers"
        frm.btnNext.PerformClick()
        Assert.Equal({"There are no sources added."}, Answering(AddressOf frm.btnNext.PerformClick, DialogResult.OK))
        AddFolder(frm, NewFolder("docs"))
        frm.cboMasks.Text = "-*.tmp,*.doc"
        ' Mixing an exclude mask with an include mask is refused.
        Assert.Equal({"You can not combine an exclude mask (-*.*) with an include mask (*.*).  Check your mask settings."}, Answering(AddressOf frm.btnNext.PerformClick, DialogResult.OK))
        Assert.Equal("pnlTaskStep2", Pane(frm))

        ' A mask made only of exclusions passes.
        frm.cboMasks.Text = "-*.tmp,-*.bak"
        frm.btnNext.PerformClick()
        frm.btnNext.PerformClick()
        Assert.Equal({"You must select an icon image for the task."}, Answering(AddressOf frm.btnNext.PerformClick, DialogResult.OK))
        Assert.Equal("pnlTaskStep4", Pane(frm))
        ' Stopped at the icon step, the wizard has added nothing.
        Assert.Equal("Docs", Bar(frm))
        frm.Close()
    End Sub

    <Fact>
    Public Sub EditTaskChangesFileAndBar()
        Dim a = Path.Combine(Path.GetTempPath(), "a")
        Dim frm = Start(SettingsXml("Docs", "/s", "File copying", TaskXml("Docs", 1, "*.*", a), TaskXml("Mail", 4, "*.*", "/m")))
        Dim b = NewFolder("b")
        frm.btnEdit.PerformClick()
        frm.txtEditName.Text = "Papers"
        frm.btnNext.PerformClick()
        ' The edit wizard shows the task's first source in the source box.
        Assert.Equal(a, frm.txtSource.Text)
        AddFolder(frm, b)
        frm.cboMasks.Text = "*.txt"
        frm.btnNext.PerformClick()
        frm.schedEvery.Checked = True
        frm.cboInterval.Text = "3"
        frm.cboWhen.Text = "hour(s)"
        frm.btnNext.PerformClick()
        PickIcon(frm, 5)
        frm.btnNext.PerformClick()

        ' Renaming replaces the task under its new name. No element is left under the old one.
        Assert.Null(Task("Docs", "img"))
        Assert.Equal("5", Task("Papers", "img"))
        Assert.Equal("*.txt", Task("Papers", "mask"))
        Assert.Equal("Scheduled", Task("Papers", "type"))
        Assert.Equal("3", Task("Papers", "interval"))
        Assert.Equal("hour(s)", Task("Papers", "every"))
        Assert.Equal(a & "|" & b, Sources("Papers"))
        Assert.Equal("Papers,Mail", Bar(frm))
        Assert.Equal(5, frm.barTasks.Items(0).IconIndex)

        frm = Restart(frm)
        ' The live bar kept the renamed task in its place, but settings.xml now stores it after
        ' Mail. A fresh start therefore lists it last and still selects it as the last task.
        Assert.Equal("Mail,Papers", Bar(frm))
        Assert.Equal("Papers", frm.barTasks.SelectedItem.Text)
        frm.Close()
    End Sub

    <Fact>
    Public Sub NamesWithQuotesAreListedEditedBackedUpAndRemoved()
        Dim frm = Start()
        Dim docs = NewFolder("docs"), store = NewFolder("store")
        File.WriteAllText(Path.Combine(docs, "a.txt"), "alpha")
        File.WriteAllText(SettingsFile(), SettingsXml("Mum's files", store, "File copying", TaskXml("Mum's files", 2, "*.*", docs), TaskXml("Docs", 1, "*.*", docs)))
        frm = Restart(frm)
        Assert.Equal("Mum's files,Docs", Bar(frm))
        Assert.Equal("Mum's files", frm.barTasks.SelectedItem.Text)

        frm.btnEdit.PerformClick()
        ' The new name holds an apostrophe and double quotes.
        frm.txtEditName.Text = "Mum's ""best"""
        frm.btnNext.PerformClick()
        Assert.Equal(docs, frm.txtSource.Text)
        frm.btnNext.PerformClick()
        frm.btnNext.PerformClick()
        frm.btnNext.PerformClick()
        Assert.Equal("pnlMain", Pane(frm))
        ' The name holds both quote kinds, so the XPath builds it with concat.
        Assert.Equal("2", Setting("drarevexbackup/tasks/task[@name=concat('Mum', ""'"", 's ""best""')]/img"))

        frm.btnBackup.PerformClick()
        Assert.True(WaitFor(Function() Not frm.threadBackup.IsBusy))
        ' A backup of the renamed task still mirrors its source under Drive_.
        Assert.Equal("alpha", File.ReadAllText(store & "/Drive_" & docs & "/a.txt"))

        Answering(AddressOf frm.btnRemove.PerformClick, DialogResult.Yes)
        Assert.Equal("Docs", Bar(frm))
        Assert.Equal("Docs", Setting("drarevexbackup/tasks/task/@name"))
        frm.Close()
    End Sub

    <Fact>
    Public Sub EditChecksSourcesAndKeepsTheOtherScheduledTimes()
        Dim frm = Start()
        Dim docs = NewFolder("docs")
        ' Replacing "12:00 PM" sets both the task's time and its next time.
        Dim at = Function(Name As String, Time As String) TaskXml(Name, 1, "*.*", docs).Replace("Manual", "Scheduled").Replace("12:00 PM", Time)
        File.WriteAllText(SettingsFile(), SettingsXml("C", "/s", "File copying", at("A", "3:30 PM"), at("B", "4:00 PM"), at("C", "3:30 PM")))
        frm = Restart(frm)
        ' A and C share 3:30 PM, so each scheduled time stays paired with its task.
        Assert.Equal("A=3:30 PM,B=4:00 PM,C=3:30 PM", Schedule(frm))

        frm.btnEdit.PerformClick()
        frm.btnNext.PerformClick()
        ' With its only source removed, the task can't pass step 2.
        frm.btnRemoveSource.PerformClick()
        Assert.Equal({"There are no sources added."}, Answering(AddressOf frm.btnNext.PerformClick, DialogResult.OK))
        AddFolder(frm, docs)
        frm.cboMasks.Text = "-*.tmp,*.doc"
        Assert.Equal({"You can not combine an exclude mask (-*.*) with an include mask (*.*).  Check your mask settings."}, Answering(AddressOf frm.btnNext.PerformClick, DialogResult.OK))
        Assert.Equal("pnlTaskStep2", Pane(frm))
        frm.cboMasks.Text = "*.*"
        frm.btnNext.PerformClick()
        frm.btnNext.PerformClick()
        frm.btnNext.PerformClick()
        ' Editing C without changing its schedule leaves all three pairs as they were.
        Assert.Equal("A=3:30 PM,B=4:00 PM,C=3:30 PM", Schedule(frm))

        Answering(AddressOf frm.btnRemove.PerformClick, DialogResult.Yes)
        ' Removing C drops only C's pair, though A has the same time.
        Assert.Equal("A=3:30 PM,B=4:00 PM", Schedule(frm))
        frm.Close()
    End Sub

    <Fact>
    Public Sub RemoveSelectsNeighbourThenNone()
        Dim frm = Start(SettingsXml("B", "/s", "File copying", TaskXml("A", 0, "*.*", "/a"), TaskXml("B", 1, "*.*", "/b"), TaskXml("C", 2, "*.*", "/c")))
        ' Answering No keeps the task.
        Answering(AddressOf frm.btnRemove.PerformClick, DialogResult.No)
        Assert.Equal("A,B,C", Bar(frm))
        Answering(AddressOf frm.btnRemove.PerformClick, DialogResult.Yes)
        Assert.Equal("A,C", Bar(frm))
        ' Removing the middle task B selects A, and A is saved as last.
        Assert.Equal("A", frm.barTasks.SelectedItem.Text)
        Assert.Null(Setting("drarevexbackup/tasks/task[@name='B']"))
        Assert.Equal("A", Setting("drarevexbackup/settings/last"))
        Answering(AddressOf frm.btnRemove.PerformClick, DialogResult.Yes)
        ' Removing A, now first, selects C.
        Assert.Equal("C", frm.barTasks.SelectedItem.Text)
        Answering(AddressOf frm.btnRemove.PerformClick, DialogResult.Yes)
        Assert.Equal("", Bar(frm))
        Assert.Equal(" No task selected", frm.lblTask.Text)
        Assert.False(frm.btnEdit.Visible OrElse frm.btnRemove.Visible OrElse frm.btnBackup.Visible)
        Assert.Equal("*", Setting("drarevexbackup/settings/last"))
        ' With the last task removed, the tasks element stays in place but is empty.
        Assert.Equal(0, Setting("drarevexbackup/tasks").Length)
        frm.Close()
    End Sub

    <Fact>
    Public Sub ClickingATaskSelectsIt()
        Dim frm = Start(SettingsXml("*", "/s", "File copying", TaskXml("A", 0, "*.*", "/a"), TaskXml("B", 1, "*.*", "/b")))
        ' A saved last of "*" leaves nothing selected at start.
        Assert.Null(frm.barTasks.SelectedItem)
        frm.barTasks.Items(1).Button.PerformClick()
        Assert.Equal(" B", frm.lblTask.Text)
        Assert.True(frm.btnBackup.Visible)
        Assert.Equal("B", Setting("drarevexbackup/settings/last"))
        frm.barTasks.Items(0).Button.PerformClick()
        ' Selecting A clears B's selection, and the click also saves A as last.
        Assert.False(frm.barTasks.Items(1).Selected)
        Assert.Equal("A", Setting("drarevexbackup/settings/last"))
        frm.Close()
    End Sub

    <Fact>
    Public Sub TrialWithThreeTasksOpensActivationNotWizard()
        Dim frm = Start(SettingsXml("*", "/s", "File copying", TaskXml("A", 0, "*.*", "/a"), TaskXml("B", 1, "*.*", "/b"), TaskXml("C", 2, "*.*", "/c")))
        ' In trial mode a fourth task is refused with a message. The activation dialog follows,
        ' and cancelling it leaves the wizard closed and the bar usable.
        Dim said = Answering(AddressOf frm.btnAdd.PerformClick, DialogResult.OK, DialogResult.Cancel)
        Assert.Equal({"Only three (3) backups are allowed in trial mode.", "Activate Drarevex Backup"}, said)
        Assert.NotEqual("pnlTaskStep1", Pane(frm))
        Assert.True(frm.barTasks.Enabled)
        frm.Close()
    End Sub

End Class
