Option Explicit On

Imports System.IO
Imports System.Xml

Partial Public Class frmMainGUI
    Inherits System.Windows.Forms.Form

#Region "Add Task"

    '- NEW TASK CREATION ----------------------------------------------------------------
    '-----------------------------------------------------------------------------------
    ' Function: AddNewTask
    '   Creates and adds a new backup task to the file
    '-----------------------------------------------------------------------------------
    '-----------------------------------------------------------------------------------
    Private Sub AddNewTask()
        Dim i As Integer
        Dim node As XmlElement
        Dim days As String

        ' create the XML tasks
        node = XMLFile.CreateElement("task")
        ' lblTaskName always starts with the space added by the wizard handlers, so Substring(1)
        ' gives the bare task name.
        node.SetAttribute("name", lblTaskName.Text.Substring(1))
        node.AppendChild(XMLFile.CreateElement("img"))
        ' ChildNodes indexes follow the append order, so each element must be appended right
        ' before its index is written.
        node.ChildNodes(0).InnerText = picIcon.Tag.ToString
        node.AppendChild(XMLFile.CreateElement("mask"))
        node.ChildNodes(1).InnerText = cboMasks.Text
        node.AppendChild(XMLFile.CreateElement("type"))
        If schedManual.Checked = True Then
            node.ChildNodes(2).InnerText = "Manual"
        Else
            node.ChildNodes(2).InnerText = "Scheduled"
        End If
        node.AppendChild(XMLFile.CreateElement("interval"))
        node.ChildNodes(3).InnerText = cboInterval.Text
        node.AppendChild(XMLFile.CreateElement("every"))
        node.ChildNodes(4).InnerText = cboWhen.Text
        node.AppendChild(XMLFile.CreateElement("time"))
        node.ChildNodes(5).InnerText = cboDate.Text
        node.AppendChild(XMLFile.CreateElement("days"))
        ' determine which days are selected
        days = vbNullString
        For i = 0 To 6
            ' Checked boxes are stored as their indexes, each with a trailing semicolon. For
            ' example boxes 0, 2 and 4 give "0;2;4;". The semicolon lets the edit pane test each
            ' index with Contains.
            If chkDay(i).Checked = True Then days = days & CStr(i) & ";"
        Next i

        ' When no box is checked, "*" is stored. The edit pane treats "*" by leaving all boxes
        ' checked.
        If Len(days) > 0 Then
            node.ChildNodes(6).InnerText = days
        Else
            node.ChildNodes(6).InnerText = "*"
        End If

        node.AppendChild(XMLFile.CreateElement("next"))

        ' if it's manual, then enter the current date
        If schedManual.Checked = True Then
            ' A manual task's "next" holds the cboDate text as entered.
            node.ChildNodes(7).InnerText = cboDate.Text

            ' if it's scheduled, get the schedule time and round it off
        Else
            ' if it's to run every few days, include the current date
            If cboWhen.Text = "day(s)" Then
                node.ChildNodes(7).InnerText = cboDate.Text
            Else
                ' Schedules not counted in days store the rounded time from RoundTime as the next
                ' run.
                node.ChildNodes(7).InnerText = RoundTime()
            End If
        End If

        ' add the task node to the file
        XMLFile.DocumentElement("tasks").AppendChild(node)

        ' create all the sources and add them to the file
        For i = 0 To lstSources.Items.Count - 1
            node.AppendChild(XMLFile.CreateElement("source"))
            ' Sources follow the eight fixed children img, mask, type, interval, every, time, days
            ' and next, so the first source is child 8. Adding or reordering fixed children shifts
            ' this offset.
            node.ChildNodes(8 + i).InnerText = lstSources.Items(i).ToString
        Next i
        ' The file is saved once, after all sources are in place.
        XMLFile.Save(XMLFileName)

        ' if the task is a sheduled task, add it to the watcher
        If schedEvery.Checked = True Then
            ' ScheduledTasks and ScheduledTimes are parallel lists. A name and its time must be
            ' added together so they share an index.
            ScheduledTasks.Add(lblTaskName.Text.Substring(1))
            If cboWhen.Text = "day(s)" Then
                ' This time matches the value written to the "next" element above.
                ScheduledTimes.Add(cboDate.Text)
            Else
                ScheduledTimes.Add(RoundTime())
            End If
        End If

        ' add new task button item
        barTasks.Items.Add(New Listbar.Control.Listbar.ButtonListbarItem(lblTaskName.Text.Substring(1), lvIcons.SelectedItems(0).Index))
        barTasks.Items(barTasks.Items.Count - 1).Selected = True

        ' turn the listbar back on
        barTasks.Enabled = True
        pnlMain.BringToFront()

        ' revert btnNext to normal state
        btnNext.Text = "Next >"
        cboAddTask.Text = vbNullString
        cboMasks.Text = "All (*.*)"
        ' Resetting the step to 0 makes the next wizard run begin at step 1.
        NewTaskStep = 0
        picIcon.Tag = Nothing

        lstSources.Items.Clear()
        txtSource.Clear()

        schedManual.Checked = True
        cboDate.Text = "12:00 PM"
        ' All day boxes are checked again because the edit pane only ever unchecks boxes and never
        ' checks them.
        For Each chkMe As CheckBox In chkDay
            chkMe.Checked = True
        Next
    End Sub

#End Region

#Region "Edit tasks"

    '- EDIT TASKS -----------------------------------------------------------------------
    '-----------------------------------------------------------------------------------
    ' Function: EditTask
    '   Edits an existing task
    '-----------------------------------------------------------------------------------
    '-----------------------------------------------------------------------------------
    Private Sub EditTask()
        Dim i As Integer

        ' The old schedule entry is dropped under the old name before the rename below. A new
        ' entry is added again further down under the new name.
        If XMLFile.SelectSingleNode("drarevexbackup/tasks/task[@name=" & XPathText(barTasks.SelectedItem.Text) & "]/type/text()").Value = "Scheduled" Then
            ' The match index found in ScheduledTasks is also used for ScheduledTimes, since the
            ' two lists are kept in step. Only the first matching name is taken out.
            For i = 0 To ScheduledTasks.Count - 1
                If ScheduledTasks(i).ToString = barTasks.SelectedItem.Text Then
                    ScheduledTasks.Remove(ScheduledTasks(i))
                    ScheduledTimes.RemoveAt(i)
                    Exit For
                End If
            Next i
        End If

        ' get the task and edit the data
        Dim tasknode As XmlElement
        tasknode = XMLFile.SelectSingleNode("drarevexbackup/tasks/task[@name=" & XPathText(barTasks.SelectedItem.Text) & "]")
        ' The XML name must change before the tab text on the next line, because every later
        ' lookup in this method finds the task by the tab text.
        tasknode.SetAttribute("name", txtEditName.Text)  ' the new name
        barTasks.SelectedItem.Text = txtEditName.Text    ' change the tab name
        barTasks.SelectedItem.IconIndex = CInt(picIcon.Tag)  ' change the icon
        XMLFile.SelectSingleNode("drarevexbackup/tasks/task[@name=" & XPathText(barTasks.SelectedItem.Text) & "]/img/text()").Value = picIcon.Tag.ToString  ' change the number to update the icons
        If schedManual.Checked = True Then
            XMLFile.SelectSingleNode("drarevexbackup/tasks/task[@name=" & XPathText(barTasks.SelectedItem.Text) & "]/type/text()").Value = "Manual"
        Else
            XMLFile.SelectSingleNode("drarevexbackup/tasks/task[@name=" & XPathText(barTasks.SelectedItem.Text) & "]/type/text()").Value = "Scheduled"
        End If
        XMLFile.SelectSingleNode("drarevexbackup/tasks/task[@name=" & XPathText(barTasks.SelectedItem.Text) & "]/interval/text()").Value = cboInterval.Text
        XMLFile.SelectSingleNode("drarevexbackup/tasks/task[@name=" & XPathText(barTasks.SelectedItem.Text) & "]/every/text()").Value = cboWhen.Text
        XMLFile.SelectSingleNode("drarevexbackup/tasks/task[@name=" & XPathText(barTasks.SelectedItem.Text) & "]/time/text()").Value = cboDate.Text
        ' determine which days are selected
        Dim days As String = vbNullString
        For i = 0 To 6
            If chkDay(i).Checked = True Then days = days & CStr(i) & ";"
        Next i

        If Len(days) > 0 Then
            XMLFile.SelectSingleNode("drarevexbackup/tasks/task[@name=" & XPathText(barTasks.SelectedItem.Text) & "]/days/text()").Value = days
        Else
            XMLFile.SelectSingleNode("drarevexbackup/tasks/task[@name=" & XPathText(barTasks.SelectedItem.Text) & "]/days/text()").Value = "*"
        End If
        XMLFile.SelectSingleNode("drarevexbackup/tasks/task[@name=" & XPathText(barTasks.SelectedItem.Text) & "]/mask/text()").Value = cboMasks.Text

        ' if it's scheduled, get the schedule time and round it off
        ' if it's to run every few days, include the current date
        If cboWhen.Text = "day(s)" Then
            ' For "day(s)" the cboDate text is stored as the next run, whether the task is manual
            ' or scheduled.
            XMLFile.SelectSingleNode("drarevexbackup/tasks/task[@name=" & XPathText(barTasks.SelectedItem.Text) & "]/next/text()").Value = cboDate.Text
        Else
            XMLFile.SelectSingleNode("drarevexbackup/tasks/task[@name=" & XPathText(barTasks.SelectedItem.Text) & "]/next/text()").Value = RoundTime()
        End If

        ' add the task to the scheduled tasks if necessary
        If schedEvery.Checked = True Then
            If cboWhen.Text = "day(s)" Then
                ScheduledTasks.Add(barTasks.SelectedItem.Text)
                ScheduledTimes.Add(cboDate.Text)
            Else
                ScheduledTasks.Add(barTasks.SelectedItem.Text)
                ScheduledTimes.Add(RoundTime())
            End If
        End If

        ' get the task node and remove all sources
        tasknode = XMLFile.SelectSingleNode("drarevexbackup/tasks/task[@name=" & XPathText(barTasks.SelectedItem.Text) & "]")
        Dim sourcelist As XmlNodeList = tasknode.GetElementsByTagName("source")

        ' GetElementsByTagName returns a live list that shrinks as sources are removed, so removal
        ' runs from the end. A forward loop would skip every other source.
        For i = sourcelist.Count - 1 To 0 Step -1
            tasknode.RemoveChild(sourcelist.Item(i))
        Next i
        ' Appending a node that is already in the document moves it, so the edited task ends up
        ' last among the tasks.
        XMLFile.DocumentElement("tasks").AppendChild(tasknode)

        ' create all the sources and add them to the file
        For i = 0 To lstSources.Items.Count - 1
            tasknode.AppendChild(XMLFile.CreateElement("source"))
            ' Same offset as in AddNewTask. Only sources were removed above, so the eight fixed
            ' children remain and the first new source is child 8.
            tasknode.ChildNodes(8 + i).InnerText = lstSources.Items(i).ToString
        Next i

        ' set the last task to the edited task
        XMLFile.SelectSingleNode("drarevexbackup/settings/last/text()").Value = barTasks.SelectedItem.Text

        XMLFile.Save(XMLFileName)

        ' turn the listbar back on
        barTasks.Enabled = True
        pnlMain.BringToFront()

        ' revert btnNext to normal state
        btnNext.Text = "Next >"
        cboAddTask.Text = vbNullString
        cboMasks.Text = "All (*.*)"
        NewTaskStep = 0
        picIcon.Tag = Nothing

        lstSources.Items.Clear()
        txtSource.Clear()

        schedManual.Checked = True
        cboDate.Text = "12:00 PM"
        For Each chkMe As CheckBox In chkDay
            chkMe.Checked = True
        Next
    End Sub

#End Region

#Region "Remove Task"

    '- REMOVE TASK FUNCTION ------------------------------------------------------------
    '-----------------------------------------------------------------------------------
    ' Function: RemoveTask
    '   Removes a task by name from the listbar.
    '-----------------------------------------------------------------------------------
    '-----------------------------------------------------------------------------------
    Private Sub RemoveTask(ByVal TaskName As String)
        Dim i As Integer

        ' The type is looked up by the selected tab, not by TaskName. btnRemove_Click always
        ' passes the selected tab's name, so both refer to the same task.
        If XMLFile.SelectSingleNode("drarevexbackup/tasks/task[@name=" & XPathText(barTasks.SelectedItem.Text) & "]/type/text()").Value = "Scheduled" Then
            'remove the scheduled time
            For i = 0 To ScheduledTasks.Count - 1
                If ScheduledTasks(i).ToString = TaskName Then
                    ScheduledTasks.Remove(ScheduledTasks(i))
                    ScheduledTimes.RemoveAt(i)
                    Exit For
                End If
            Next i
        End If

        'fetch the XML and remove the task
        Dim child As XmlNode
        child = XMLFile.SelectSingleNode("drarevexbackup/tasks/task[@name=" & XPathText(TaskName) & "]")
        ' The schedule entry is cleared above first because the type lookup there needs the task
        ' node to still exist.
        child.ParentNode.RemoveChild(child)
        ' "*" marks that no task was last selected.
        XMLFile.SelectSingleNode("drarevexbackup/settings/last/text()").Value = "*"
        XMLFile.Save(XMLFileName)
    End Sub
#End Region

#Region "Task buttons"

    '-----------------------------------------------------------------------------------
    ' Event: barTasks_SelectionChanged
    '   When a button is pressed, save the task name in the XML settings. Also set
    '   the label on the control panel view.
    '-----------------------------------------------------------------------------------
    '-----------------------------------------------------------------------------------
    Private Sub barTasks_SelectionChanged(ByVal sender As Object, ByVal e As Drarevex.Listbar.Control.Listbar.SelectionChangedEventArgs) Handles barTasks.SelectionChanged
        ' Every selection change writes and saves the file, so the last selected task is kept on
        ' disk.
        XMLFile.SelectSingleNode("drarevexbackup/settings/last/text()").Value = e.Item.Text
        lblTask.Text = " " & e.Item.Text
        XMLFile.Save(XMLFileName)
    End Sub

#End Region

#Region "Control Buttons"

    '-----------------------------------------------------------------------------------
    ' Event: cboMethod_SelectedIndexChanged
    '   When the selected index of the Mode combobox is changed, update the settings
    '   file.  If is 'Compressed', enable compression settings and disable
    '   incremental backups.
    '-----------------------------------------------------------------------------------
    '-----------------------------------------------------------------------------------
    Private Sub cboMethod_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles cboMethod.SelectedIndexChanged
        ' The mode is saved as soon as it changes. No separate apply step exists.
        XMLFile.SelectSingleNode("drarevexbackup/settings/mode/text()").Value = cboMethod.Text
        ' Zip modes show the password option and disable incremental backups. Any other mode
        ' reverses both.
        If cboMethod.Text.Contains("Zip") = True Then
            chkPassword.Visible = True
            chkIncremental.Enabled = False
        Else
            chkPassword.Visible = False
            chkIncremental.Enabled = True
        End If
        XMLFile.Save(XMLFileName)
    End Sub

    '-----------------------------------------------------------------------------------
    ' Event: chkIncremental_CheckedChanged
    '   When the selected index of the Incremental checkbox is changed, update the
    '   settings file.
    '-----------------------------------------------------------------------------------
    '-----------------------------------------------------------------------------------
    Private Sub chkIncremental_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles chkIncremental.CheckedChanged
        XMLFile.SelectSingleNode("drarevexbackup/settings/incremental/text()").Value = CStr(chkIncremental.Checked)
        XMLFile.Save(XMLFileName)
    End Sub

    '-----------------------------------------------------------------------------------
    ' Event: chkSaveLog_CheckedChanged
    '   When the selected index of the SaveLog checkbox is changed, update the setting
    '   file.
    '-----------------------------------------------------------------------------------
    '-----------------------------------------------------------------------------------
    Private Sub chkSaveLog_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles chkSaveLog.CheckedChanged
        XMLFile.SelectSingleNode("drarevexbackup/settings/log/text()").Value = CStr(chkSaveLog.Checked)
        XMLFile.Save(XMLFileName)
    End Sub

    '-----------------------------------------------------------------------------------
    ' Event: chkPassword_CheckedChanged
    '   When the Password checkbox is changed, update the settings file.  The password
    '   can only be typed while it is checked.
    '-----------------------------------------------------------------------------------
    '-----------------------------------------------------------------------------------
    Private Sub chkPassword_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles chkPassword.CheckedChanged
        XMLFile.SelectSingleNode("drarevexbackup/settings/protected/text()").Value = CStr(chkPassword.Checked)
        txtPassword.Enabled = chkPassword.Checked
        XMLFile.Save(XMLFileName)
    End Sub

    '-----------------------------------------------------------------------------------
    ' Event: chkPassword_VisibleChanged
    '   The password textbox shows with the Password checkbox.
    '-----------------------------------------------------------------------------------
    '-----------------------------------------------------------------------------------
    Private Sub chkPassword_VisibleChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles chkPassword.VisibleChanged
        txtPassword.Visible = chkPassword.Visible
    End Sub

    '-----------------------------------------------------------------------------------
    ' Event: txtPassword_VisibleChanged
    '   The password label shows with the password textbox.
    '-----------------------------------------------------------------------------------
    '-----------------------------------------------------------------------------------
    Private Sub txtPassword_VisibleChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtPassword.VisibleChanged
        lblPassword.Visible = txtPassword.Visible
    End Sub

    '-----------------------------------------------------------------------------------
    ' Event: txtPassword_TextChanged
    '   When the password is changed, update the settings file.
    '-----------------------------------------------------------------------------------
    '-----------------------------------------------------------------------------------
    Private Sub txtPassword_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtPassword.TextChanged
        ' A new file's password element is empty and has no text node, so InnerText is set. The
        ' password is kept encrypted for this user (DPAPI), not as plain text.
        XMLFile.SelectSingleNode("drarevexbackup/settings/password").InnerText = Convert.ToBase64String(Security.Cryptography.ProtectedData.Protect(System.Text.Encoding.UTF8.GetBytes(txtPassword.Text), Nothing, Security.Cryptography.DataProtectionScope.CurrentUser))
        XMLFile.Save(XMLFileName)
    End Sub

    '-----------------------------------------------------------------------------------
    ' Event: btnRemove_Click
    '   Remove the backup task by the name of the currently selected button
    '-----------------------------------------------------------------------------------
    '-----------------------------------------------------------------------------------
    Private Sub btnRemove_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnRemove.Click
        Dim i As Integer

        If MessageBox.Show("Do you want to remove the selected task?", "Remove task?", MessageBoxButtons.YesNo) = Windows.Forms.DialogResult.Yes Then
            For i = 0 To barTasks.Items.Count - 1
                If barTasks.Items(i).Text = barTasks.SelectedItem.Text Then
                    ' RemoveTask reads barTasks.SelectedItem, so it must run before the button is
                    ' removed from the bar.
                    RemoveTask(barTasks.SelectedItem.Text)
                    barTasks.Items.RemoveAt(i)

                    If i > 0 Then
                        barTasks.Items(i - 1).Selected = True
                    Else
                        If barTasks.Items.Count > 0 Then
                            barTasks.Items(0).Selected = True
                        Else
                            ' This text must match the string tested in lblTask_TextChanged
                            ' exactly, leading space included, or the edit, remove and backup
                            ' buttons stay visible.
                            lblTask.Text = " No task selected"
                        End If
                    End If
                    Exit For
                End If
            Next i
        End If
    End Sub

    '-----------------------------------------------------------------------------------
    ' Event: btnAdd_Click
    '   Add ups a new task.
    '-----------------------------------------------------------------------------------
    '-----------------------------------------------------------------------------------
    Private Sub btnAdd_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnAdd.Click
        'check for # of backups in trial mode
        If barTasks.Items.Count = 3 AndAlso Global.Drarevex.SerialShield.SS_IsUnlocked = False Then
            ' Trial copies with three tasks get the activation dialog instead. The wizard is not
            ' opened, whatever the dialog returns.
            MessageBox.Show("Only three (3) backups are allowed in trial mode.", "Drarevex Backup", MessageBoxButtons.OK, MessageBoxIcon.Warning)
            frmActivate.ShowDialog()
            Exit Sub
        End If

        ' TaskMode selects the NEW or EDIT branch in btnNext_Click.
        TaskMode = "NEW"
        ' Clearing Tag makes the icon check in the last step fail until an icon is picked.
        picIcon.Tag = Nothing
        picIcon.Image = Nothing

        ' turn the listbar off
        barTasks.Enabled = False

        cboAddTask.Visible = True
        txtEditName.Visible = False

        ' fast forward to the first pane
        pnlTaskStep1.BringToFront()

        ' do defaults so the drop downs aren't blank
        cboInterval.Text = "1"
        cboWhen.Text = "day(s)"
    End Sub

    '-----------------------------------------------------------------------------------
    ' Event: btnEdit_Click
    '   Edit a task's basic settings
    '-----------------------------------------------------------------------------------
    '-----------------------------------------------------------------------------------
    Private Sub btnEdit_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnEdit.Click
        TaskMode = "EDIT"

        ' turn the listbar off
        barTasks.Enabled = False

        cboAddTask.Visible = False
        txtEditName.Visible = True
        txtEditName.Text = barTasks.SelectedItem.Text

        ' show the icon
        lvIcons.Items(CInt(XMLFile.SelectSingleNode("drarevexbackup/tasks/task[@name=" & XPathText(barTasks.SelectedItem.Text) & "]/img").InnerText)).Selected = True
        ' Tag is set to the stored string so the icon check in step 4 passes without picking the
        ' icon again. EditTask converts it back with CInt.
        picIcon.Tag = XMLFile.SelectSingleNode("drarevexbackup/tasks/task[@name=" & XPathText(barTasks.SelectedItem.Text) & "]/img").InnerText

        ' fast forward to the first pane
        pnlTaskStep1.BringToFront()
        txtEditName.Select()
    End Sub

    '-----------------------------------------------------------------------------------
    ' Event: lblTask_TextChanged
    '   Show the edit and remove buttons.
    '-----------------------------------------------------------------------------------
    '-----------------------------------------------------------------------------------
    Private Sub lblTask_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles lblTask.TextChanged
        ' Compared with the exact text set in btnRemove_Click. Any other text, including an empty
        ' one, shows the buttons.
        If lblTask.Text <> " No task selected" Then
            btnEdit.Visible = True
            btnRemove.Visible = True
            btnBackup.Visible = True
        Else
            btnEdit.Visible = False
            btnRemove.Visible = False
            btnBackup.Visible = False
        End If

    End Sub

    '-----------------------------------------------------------------------------------
    ' Event: btnRemove_VisibleChanged
    '   The remove button shows whether a task is selected; the edit and backup
    '   buttons follow it.
    '-----------------------------------------------------------------------------------
    '-----------------------------------------------------------------------------------
    Private Sub btnRemove_VisibleChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnRemove.VisibleChanged
        Dim visibility As Boolean = btnRemove.Visible

        btnEdit.Visible = visibility
        btnBackup.Visible = visibility
    End Sub

    '-----------------------------------------------------------------------------------
    ' Event: btnBackup_Click
    '   Back up the selected task now, the way the watcher starts a scheduled one.  If
    '   a backup is already running, the task is queued and runs after it.
    '-----------------------------------------------------------------------------------
    '-----------------------------------------------------------------------------------
    Private Sub btnBackup_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnBackup.Click
        If Working = False Then
            Working = True
            CurrentTask = barTasks.SelectedItem.Text
            progFile.Value = 0
            progTotal.Value = 0
            threadBackup.RunWorkerAsync()
        Else
            MissedTasks.Add(barTasks.SelectedItem.Text)
        End If
    End Sub
#End Region

#Region "New Backup Task Wizard"

    '- TASK CREATION EVENTS -------------------------------------------------------------
    '-----------------------------------------------------------------------------------
    ' Event: cboAddTask_SelectedIndexChanged
    '   If 'other' is selected, display the textbox to add other tasks
    '-----------------------------------------------------------------------------------
    '-----------------------------------------------------------------------------------
    Private Sub cboAddTask_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles cboAddTask.SelectedIndexChanged
        ' Sources are cleared when the task type changes, so preset folders from an earlier choice
        ' are not kept.
        lstSources.Items.Clear()

        If cboAddTask.Text = "Other..." Then
            txtNewTask.Visible = True
            ' The leading space is part of the label format that callers strip with Substring(1).
            lblTaskName.Text = " " & txtNewTask.Text
            txtNewTask.Select()
        Else
            txtNewTask.Visible = False
            lblTaskName.Text = " " & cboAddTask.Text
        End If
    End Sub

    '-----------------------------------------------------------------------------------
    ' Event: txtNewTask_TextChanged
    '   Link the two textboxes for color and text
    '-----------------------------------------------------------------------------------
    '-----------------------------------------------------------------------------------
    Private Sub txtNewTask_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtNewTask.TextChanged
        lblTaskName.Text = " " & txtNewTask.Text
    End Sub

    '-----------------------------------------------------------------------------------
    ' Event: btnNext_Click
    '   The main button.  Depending on the current step, move ahead.  If in the final
    '   step, add the new task.
    '-----------------------------------------------------------------------------------
    '-----------------------------------------------------------------------------------
    Private Sub btnNext_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnNext.Click
        Dim i As Integer

        If TaskMode = "NEW" Then
            ' if in CREATE mode, do this stuff
            If cboAddTask.Text.Length > 1 Then
                ' Length > 1 because the label holds a leading space. A label of just " " means no
                ' name was typed.
                If lblTaskName.Text.Length > 1 Then
                    ' check through all tabs to see if the name is already in use
                    For i = 0 To barTasks.Items.Count - 1
                        ' The duplicate check runs on every Next press and is case-sensitive, so
                        ' "Docs" and "docs" count as different names.
                        If lblTaskName.Text.Substring(1) = barTasks.Items(i).Text Then
                            MessageBox.Show("That task name is already in use.", "Error", MessageBoxButtons.OK, MessageBoxIcon.Information)
                            Exit Sub
                        End If
                    Next

                    ' The step is advanced before the Select. Every failed check below steps it
                    ' back, so the same pane is validated again on the next press.
                    NewTaskStep = NewTaskStep + 1
                    Select Case NewTaskStep

                        ' they just selected the type of task to create
                        Case 1
                            btnBack.Enabled = True

                            ' If it's a custom task then load the custom task settings, otherwise add in the
                            ' default directories
                            If txtNewTask.Visible = True Then
                                pnlTaskStep2.BringToFront()
                            Else
                                ' go to the next step and default the sources
                                Select Case cboAddTask.Text

                                    Case "My Documents"
                                        lstSources.Items.Add(Environment.GetFolderPath(Environment.SpecialFolder.MyDocuments))

                                    Case "My pictures, videos, and music"
                                        lstSources.Items.Add(Environment.GetFolderPath(Environment.SpecialFolder.MyDocuments) & "\My Pictures")
                                        lstSources.Items.Add(Environment.GetFolderPath(Environment.SpecialFolder.MyDocuments) & "\My Music")
                                        lstSources.Items.Add(Environment.GetFolderPath(Environment.SpecialFolder.MyDocuments) & "\My Videos")
                                        lstSources.Items.Add(Directory.GetParent(Environment.GetFolderPath(Environment.SpecialFolder.CommonApplicationData)).ToString & "\Documents\My Pictures")
                                        lstSources.Items.Add(Directory.GetParent(Environment.GetFolderPath(Environment.SpecialFolder.CommonApplicationData)).ToString & "\Documents\My Music")
                                        lstSources.Items.Add(Directory.GetParent(Environment.GetFolderPath(Environment.SpecialFolder.CommonApplicationData)).ToString & "\Documents\My Videos")

                                    Case "Windows desktop settings"
                                        lstSources.Items.Add(Environment.GetFolderPath(Environment.SpecialFolder.Desktop))
                                        lstSources.Items.Add(Directory.GetParent(Environment.GetFolderPath(Environment.SpecialFolder.Desktop)).ToString & "\Favorites")
                                        lstSources.Items.Add(Directory.GetParent(Environment.GetFolderPath(Environment.SpecialFolder.Desktop)).ToString & "\Recent")
                                        lstSources.Items.Add(Directory.GetParent(Environment.GetFolderPath(Environment.SpecialFolder.Desktop)).ToString & "\SendTo")
                                        lstSources.Items.Add(Directory.GetParent(Environment.GetFolderPath(Environment.SpecialFolder.Desktop)).ToString & "\Start Menu")
                                        lstSources.Items.Add(Directory.GetParent(Environment.GetFolderPath(Environment.SpecialFolder.CommonApplicationData)).ToString & "\Desktop")
                                        lstSources.Items.Add(Directory.GetParent(Environment.GetFolderPath(Environment.SpecialFolder.CommonApplicationData)).ToString & "\Favorites")
                                        lstSources.Items.Add(Directory.GetParent(Environment.GetFolderPath(Environment.SpecialFolder.CommonApplicationData)).ToString & "\Start Menu")

                                    Case "Outlook folder and settings"
                                        lstSources.Items.Add(Environment.GetFolderPath(Environment.SpecialFolder.ApplicationData) & "\Microsoft\Outlook")
                                        lstSources.Items.Add(Environment.GetFolderPath(Environment.SpecialFolder.LocalApplicationData) & "\Microsoft\Outlook")

                                    Case "My e-mail contacts and messages"
                                        lstSources.Items.Add(Environment.GetFolderPath(Environment.SpecialFolder.ApplicationData) & "\Microsoft\Address Book")
                                        lstSources.Items.Add(Environment.GetFolderPath(Environment.SpecialFolder.LocalApplicationData) & "\Identities")

                                End Select

                                pnlTaskStep3.BringToFront()
                                ' Preset tasks skip the sources pane. This second increment leaves
                                ' the step at 2, so the next press goes to step 3 and the source
                                ' and mask checks in case 2 never run for presets.
                                NewTaskStep = NewTaskStep + 1
                            End If

                            ' they just selected the sources for their task
                            ' step 2 requires there to be at least one source
                        Case 2
                            If lstSources.Items.Count > 0 Then
                                ' If any mask is an exclude mask, all of them must be. For example
                                ' "-*.tmp,-*.bak" passes, while "*.doc,-*.tmp" is rejected.
                                If cboMasks.Text.Contains("-*") = True Then
                                    ' every mask must be an exclude mask
                                    Dim masks() As String = cboMasks.Text.Split(",".ToCharArray())
                                    For Each mask As String In masks
                                        ' Checking stops at the first empty piece, so anything
                                        ' after a doubled comma is not examined.
                                        If mask.Length = 0 Then Exit For
                                        If mask.Contains("-*") = False Then
                                            MessageBox.Show("You can not combine an exclude mask (-*.*) with an include mask (*.*).  Check your mask settings.", "Drarevex Backup", MessageBoxButtons.OK, MessageBoxIcon.Error)
                                            NewTaskStep = NewTaskStep - 1
                                            Exit Sub
                                        End If
                                    Next
                                End If
                                pnlTaskStep3.BringToFront()
                            Else
                                MessageBox.Show("There are no sources added.", "Error", MessageBoxButtons.OK, MessageBoxIcon.Information)
                                NewTaskStep = NewTaskStep - 1
                            End If

                        Case 3
                            pnlTaskStep4.BringToFront()
                            btnNext.Text = "Finish!"

                        Case 4
                            ' they just selected the schedule and icon
                            If picIcon.Tag Is Nothing Then
                                MessageBox.Show("You must select an icon image for the task.", "Error", MessageBoxButtons.OK, MessageBoxIcon.Information)
                                NewTaskStep = NewTaskStep - 1
                            Else
                                AddNewTask()
                            End If
                    End Select
                Else
                    MessageBox.Show("You must specify a valid task name.", "Error", MessageBoxButtons.OK, MessageBoxIcon.Information)
                End If
            Else
                MessageBox.Show("You must select a new task to create.", "Error", MessageBoxButtons.OK, MessageBoxIcon.Information)
            End If

        Else
            ' if in EDIT mode, do this stuff
            NewTaskStep = NewTaskStep + 1
            Select Case NewTaskStep

                Case 1
                    ' check through all tabs to see if the name is already in use
                    For i = 0 To barTasks.Items.Count - 1
                        If lblTaskName.Text.Substring(1) = barTasks.Items(i).Text Then
                            ' The selected task may keep its own name. Only another tab with the
                            ' same name blocks the rename.
                            If barTasks.Items(i).Selected = False Then
                                MessageBox.Show("That task name is already in use.", "Error", MessageBoxButtons.OK, MessageBoxIcon.Information)
                                Exit Sub
                            End If
                        End If
                    Next

                    ' if there are no sources in the list, load them from the file
                    If lstSources.Items.Count = 0 Then
                        Dim docnode As XmlElement
                        docnode = XMLFile.SelectSingleNode("drarevexbackup/tasks/task[@name=" & XPathText(barTasks.SelectedItem.Text) & "]")
                        Dim sourcelist As XmlNodeList = docnode.GetElementsByTagName("source")

                        ' add all the sources from the file to the list
                        For Each sourcenode As XmlElement In sourcelist
                            lstSources.Items.Add(sourcenode.InnerText)
                        Next
                        ' Selecting the first source assumes the stored task has at least one
                        ' source element.
                        lstSources.SelectedItem = lstSources.Items(0)

                        ' load the masks
                        cboMasks.Text = XMLFile.SelectSingleNode("drarevexbackup/tasks/task[@name=" & XPathText(barTasks.SelectedItem.Text) & "]/mask").InnerText
                    End If

                    ' they just selected the task to edit
                    btnBack.Enabled = True
                    pnlTaskStep2.BringToFront()
                Case 2
                    ' the sources must pass the same checks as a new task's
                    If lstSources.Items.Count = 0 Then
                        MessageBox.Show("There are no sources added.", "Error", MessageBoxButtons.OK, MessageBoxIcon.Information)
                        NewTaskStep = NewTaskStep - 1
                        Exit Sub
                    End If
                    For Each mask As String In cboMasks.Text.Split(",".ToCharArray())
                        If mask.Length = 0 Then Exit For
                        If cboMasks.Text.Contains("-*") AndAlso mask.Contains("-*") = False Then
                            MessageBox.Show("You can not combine an exclude mask (-*.*) with an include mask (*.*).  Check your mask settings.", "Drarevex Backup", MessageBoxButtons.OK, MessageBoxIcon.Error)
                            NewTaskStep = NewTaskStep - 1
                            Exit Sub
                        End If
                    Next

                    ' load in the data
                    If XMLFile.SelectSingleNode("drarevexbackup/tasks/task[@name=" & XPathText(barTasks.SelectedItem.Text) & "]/type").InnerText = "Scheduled" Then
                        schedEvery.Checked = True
                    Else
                        schedManual.Checked = True
                    End If

                    Dim days As String = XMLFile.SelectSingleNode("drarevexbackup/tasks/task[@name=" & XPathText(barTasks.SelectedItem.Text) & "]/days").InnerText

                    cboInterval.Text = XMLFile.SelectSingleNode("drarevexbackup/tasks/task[@name=" & XPathText(barTasks.SelectedItem.Text) & "]/interval").InnerText
                    cboWhen.Text = XMLFile.SelectSingleNode("drarevexbackup/tasks/task[@name=" & XPathText(barTasks.SelectedItem.Text) & "]/every").InnerText
                    cboDate.Text = XMLFile.SelectSingleNode("drarevexbackup/tasks/task[@name=" & XPathText(barTasks.SelectedItem.Text) & "]/time").InnerText

                    ' if the days are just everyday, don't check all the boxes
                    If days <> "*" Then
                        For i = 0 To 6
                            If days.Contains(CStr(i) & ";") = False Then
                                chkDay(i).Checked = False
                            End If
                        Next i
                    End If

                    ' they just selected the schedule and icon
                    pnlTaskStep3.BringToFront()
                Case 3
                    pnlTaskStep4.BringToFront()
                    btnNext.Text = "Finish!"
                Case 4
                    ' they just selected the icon
                    If picIcon.Tag Is Nothing Then
                        MessageBox.Show("You must select an icon image for the task.", "Error", MessageBoxButtons.OK, MessageBoxIcon.Information)
                        NewTaskStep = NewTaskStep - 1
                    Else
                        EditTask()
                    End If
            End Select
        End If
    End Sub

    '-----------------------------------------------------------------------------------
    ' Event: btnCancel_Click
    '   Cancel out of creating/editing a task
    '-----------------------------------------------------------------------------------
    '-----------------------------------------------------------------------------------
    Private Sub btnCancel_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnCancel.Click
        ' Mirrors the reset at the end of AddNewTask and EditTask, and also clears the icon image.
        pnlMain.BringToFront()
        cboAddTask.Text = vbNullString
        btnNext.Text = "Next >"
        NewTaskStep = 0
        picIcon.Tag = Nothing
        picIcon.Image = Nothing

        lstSources.Items.Clear()
        txtSource.Clear()

        schedManual.Checked = True
        cboDate.Text = "12:00 PM"
        For Each chkMe As CheckBox In chkDay
            chkMe.Checked = True
        Next

        barTasks.Enabled = True
    End Sub

#End Region

#Region "Sources List"

    '-----------------------------------------------------------------------------------
    ' Event: btnRemoveSource_Click
    '   Remove a source from the list.  If the list is blank then the source textbox
    '   turns off until files or folders are added.  If the last item in the list is
    '   selected, then upon removal the prior one is selected.
    '-----------------------------------------------------------------------------------
    '-----------------------------------------------------------------------------------
    Private Sub btnRemoveSource_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnRemoveSource.Click
        ' if there is more than one entry in the list...
        If lstSources.Items.Count > 1 Then
            ' if it isn't the last item, just remove it...
            If lstSources.SelectedIndex < lstSources.Items.Count - 1 Then
                ' Keeping the same index selects the item that moved up into the removed slot. For
                ' example, removing index 1 of four selects the former index 2.
                Dim index As Integer = lstSources.SelectedIndex
                lstSources.Items.Remove(lstSources.SelectedItem)
                lstSources.SelectedIndex = index
            Else
                ' but if it IS the last item, then select the previous one
                Dim index As Integer = lstSources.SelectedIndex
                lstSources.Items.Remove(lstSources.SelectedItem)
                ' When the last item is removed, the new last item is selected instead. For
                ' example, removing index 3 of four selects index 2.
                lstSources.SelectedIndex = index - 1
            End If
        Else
            ' if there is only a single item left, just remove it
            lstSources.Items.Remove(lstSources.SelectedItem)
        End If
    End Sub

    '-----------------------------------------------------------------------------------
    ' Event: lstSources_SelectedValueChanged
    '   When an item in the list is selected, copy the name into the text textbox.
    '   if not item is selected clear the textbox.
    '-----------------------------------------------------------------------------------
    '-----------------------------------------------------------------------------------
    Private Sub lstSources_SelectedValueChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles lstSources.SelectedValueChanged
        If lstSources.SelectedIndex >= 0 Then
            txtSource.Text = lstSources.SelectedItem.ToString
        Else
            txtSource.Text = vbNullString
        End If
    End Sub

    '-----------------------------------------------------------------------------------
    ' Event: txtSource_TextChanged
    '   If text is in the textbox, then set the visibility to true.
    '-----------------------------------------------------------------------------------
    '-----------------------------------------------------------------------------------
    Private Sub txtSource_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtSource.TextChanged
        ' Empty text hides the box, and txtSource_VisibleChanged then hides the mask controls and
        ' the remove button with it.
        If txtSource.Text.Length > 0 Then
            txtSource.Visible = True
        Else
            txtSource.Visible = False
        End If
    End Sub

    '-----------------------------------------------------------------------------------
    ' Event: btnAddFolder_Click
    '   Add a folder to the source list.
    '-----------------------------------------------------------------------------------
    '-----------------------------------------------------------------------------------
    Private Sub btnAddFolder_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnAddFolder.Click
        If fldrStore.ShowDialog = Windows.Forms.DialogResult.OK Then
            ' if the item is already in the list don't add it
            If lstSources.Items.Contains(fldrStore.SelectedPath) = False Then
                lstSources.Items.Add(fldrStore.SelectedPath)
                lstSources.SelectedIndex = lstSources.Items.Count - 1
            End If
        End If
    End Sub

    '-----------------------------------------------------------------------------------
    ' Event: txtSource_VisibleChanged
    '   Just like the text boxes for creating a task, changing the visibility of the
    '   sources textbox will set the visibility of additional items.
    '-----------------------------------------------------------------------------------
    '-----------------------------------------------------------------------------------
    Private Sub txtSource_VisibleChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtSource.VisibleChanged
        Dim visibility As Boolean = txtSource.Visible

        lblApplyMasks.Visible = visibility
        cboMasks.Visible = visibility
        btnRemoveSource.Visible = visibility
    End Sub

    '-----------------------------------------------------------------------------------
    ' Event: btnAddFiles_Click
    '   Add files to the source list. If item is already in the list, then don't add it
    '-----------------------------------------------------------------------------------
    '-----------------------------------------------------------------------------------
    Private Sub btnAddFiles_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnAddFiles.Click
        If fileBrowser.ShowDialog = Windows.Forms.DialogResult.OK Then
            For Each filename As String In fileBrowser.FileNames
                ' if the item is already in the list don't add it.
                If lstSources.Items.Contains(filename) = False Then
                    lstSources.Items.Add(filename)
                    ' Selecting each new entry fills txtSource, which makes the mask controls
                    ' visible.
                    lstSources.SelectedIndex = lstSources.Items.Count - 1
                End If
            Next
        End If
    End Sub

#End Region

#Region "Schedule Item"

    '-----------------------------------------------------------------------------------
    ' Event: schedEvery_CheckedChanged
    '   When the radio button for scheduling is changed then set the visibility of the
    '   other items in the array.
    '-----------------------------------------------------------------------------------
    '-----------------------------------------------------------------------------------
    Private Sub schedEvery_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles schedEvery.CheckedChanged
        ' Manual scheduling only disables or hides these controls. Their values are still written
        ' to the file.
        Dim visibility As Boolean = schedEvery.Checked

        cboInterval.Enabled = visibility
        cboWhen.Enabled = visibility
        cboDate.Enabled = visibility
        lblMarkDays.Visible = visibility

        ' just run through the array and set it all.
        For Each chkMe As CheckBox In chkDay
            chkMe.Visible = visibility
        Next
    End Sub

#End Region

End Class
