' Part of the main form that runs the backup schedule and does the backups, plus a few handlers
' for the new-task wizard and icon picker. threadWatch wakes each minute and compares the clock
' with ScheduledTimes. When a task is due and no backup is running, it sets Working and
' CurrentTask and starts threadBackup. A task that comes due while a backup runs is queued in
' MissedTasks instead. threadBackup collects the task's source files into BackupFiles, then either
' copies them into a Drive_ folder tree or writes one zip, appending to an HTML log. Its
' completion handler clears BackupFiles and starts the next queued task, or else clears Working.
' Both workers share the FilePercent, TotalProgress and CurrentFile fields, and progress is always
' shown through threadWatch.ReportProgress.
Imports Drarevex.Listbar
Imports System.IO
Imports System.Threading
Imports ICSharpCode.SharpZipLib.Zip
Imports ICSharpCode.SharpZipLib.Core
Imports System.Security.Cryptography

Partial Public Class frmMainGUI
    Inherits System.Windows.Forms.Form

#Region "New Task"
    ' When an item is selected in the 'When' combobox
    '   if it is 'day(s)', show the hour combobox
    Private Sub cboWhen_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cboWhen.SelectedIndexChanged

        ' The label and hour picker are shown only when the text is exactly "day(s)"; every other
        ' choice hides them.
        If cboWhen.Text = "day(s)" Then
            lblAt.Visible = True
            cboDate.Visible = True
        Else
            lblAt.Visible = False
            cboDate.Visible = False
        End If

    End Sub

    ' When an icon is clicked, show the selected icon
    Private Sub lvIcons_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles lvIcons.Click
        ' Clicking empty space in the list leaves nothing selected, so the guard returns before
        ' any item index is read.
        If lvIcons.SelectedItems.Count = 0 Then : Exit Sub : End If
        ' The image is taken by the item's position, so the list view items and imgList must be in
        ' the same order.
        picIcon.Image = imgList.Images(lvIcons.SelectedItems(0).Index)
        ' The chosen index is kept as text in Tag, beside the image it picked.
        picIcon.Tag = lvIcons.SelectedItems(0).Index.ToString
    End Sub

    ' Changes the current panel to the previous one
    Private Sub btnBack_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnBack.Click

        ' NewTaskStep holds the number of the panel Back should show. For example, a value of 3
        ' brings pnlTaskStep3 forward and then drops to 2 at the end of this handler.
        Select Case NewTaskStep
            Case 1
                btnBack.Enabled = False
                pnlTaskStep1.BringToFront()
            Case 2
                If txtNewTask.Visible = True Then
                    pnlTaskStep2.BringToFront()
                Else
                    ' With txtNewTask hidden, the second panel is skipped. The count drops here
                    ' and again below, landing on the first panel, where Back is off.
                    btnBack.Enabled = False
                    pnlTaskStep1.BringToFront()
                    NewTaskStep -= 1
                End If
            Case 3
                ' Stepping back from the last panel also resets Next's caption to its usual text.
                pnlTaskStep3.BringToFront()
                btnNext.Text = "Next >"
        End Select

        ' Runs for every case, so each click moves the step count down by one. Case 2 with the
        ' name box hidden moves it down twice.
        NewTaskStep -= 1

    End Sub

    ' When an task name is changed when editing a task,
    '   change the displayed task name
    Private Sub txtEditName_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtEditName.TextChanged
        ' The leading space pads the caption away from the label's left edge.
        lblTaskName.Text = " " & txtEditName.Text
    End Sub

    ' Rounds the current time up to the next hour
    ' Return value: Time, String
    Private Function RoundTime() As String

        ' Example: at 2:37 PM one hour is added to give 3:37, and then 37 minutes are taken off to
        ' give 3:00 PM. At exactly 2:00 PM the time is returned unchanged.
        Dim dtmCurrent As DateTime = Now

        If dtmCurrent.Minute > 0 Then
            dtmCurrent = dtmCurrent.AddHours(1)
            dtmCurrent = dtmCurrent.AddMinutes(-dtmCurrent.Minute)
        End If

        ' Seconds are not cleared, but the "h:mm tt" format leaves them out of the text.
        Return dtmCurrent.ToString("h:mm tt")
    End Function

    ' Gets the next occurance of a time, based on the interval
    ' Parameters
    '   Interval        -   Time interval, Integer
    ' Return value: Time, String
    Private Function NextTime(ByVal Interval As Integer) As String

        Dim dtmCurrent As DateTime = Now

        ' Example: at 2:37 PM with Interval 3 this gives 5:00 PM, and at 2:00 PM it gives 5:00 PM.
        dtmCurrent = dtmCurrent.AddHours(Interval)
        dtmCurrent = dtmCurrent.AddMinutes(-dtmCurrent.Minute)

        Return dtmCurrent.ToString("h:mm tt")
    End Function

#End Region

#Region "Icons"
    ' When an icon is selected, show the selected icon
    Private Sub lvIcons_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles lvIcons.SelectedIndexChanged
        If lvIcons.SelectedItems.Count = 0 Then : Exit Sub : End If
        picIcon.Image = imgList.Images(lvIcons.SelectedItems(0).Index)
        picIcon.Tag = lvIcons.SelectedItems(0).Index.ToString
    End Sub
#End Region

#Region "Tasks"
    ' Watches the clock and runs any scheduled tasks
    Private Sub threadWatch_DoWork(ByVal sender As System.Object, ByVal e As System.ComponentModel.DoWorkEventArgs) Handles threadWatch.DoWork

        ' Each pass sleeps one minute; the worker loops here and never completes, so the backup can
        ' report its progress through it at any time. Matching is plain string equality, so
        ' ScheduledTimes entries must be in the same text form ToShortTimeString gives on this machine.
        Do
            ' The sleep comes first, so the first check happens one minute after the worker
            ' starts.
            Thread.Sleep(TimeSpan.FromMinutes(1))
            CurrentTime = DateTime.Now.ToShortTimeString

            ' Contains is a quick test. The loop below then finds every index with this time,
            ' because more than one task can share a time. ScheduledTimes and ScheduledTasks are
            ' parallel lists indexed by I.
            If ScheduledTimes.Contains(CurrentTime) Then

                For I As Integer = 0 To ScheduledTimes.Count - 1

                    If ScheduledTimes(I).ToString = CurrentTime Then

                        ' Working is True while a backup runs. In that case the due task goes to
                        ' MissedTasks instead of starting.
                        If Working = False Then

                            ' DayOfWeek as an Integer runs from 0 for Sunday to 6 for Saturday.
                            ' The task's days text is searched for that digit, so a stored "135"
                            ' matches Monday, Wednesday and Friday.
                            Dim Today As Integer = DateTime.Now.DayOfWeek
                            If XMLFile.SelectSingleNode("drarevexbackup/tasks/task[@name=" & XPathText(ScheduledTasks(I).ToString) & "]/days/text()").Value.Contains(Today.ToString) Then

                                ' Working is set before the backup starts. Any other task due in
                                ' this same pass then takes the Else branch and is queued.
                                Working = True
                                CurrentTask = ScheduledTasks(I).ToString

                                ' Only hourly tasks move their next time forward. The new time is
                                ' saved to the XML file and copied into ScheduledTimes(I) so the
                                ' entry can match again later. Other tasks keep their time and
                                ' match again the next day.
                                If XMLFile.SelectSingleNode("drarevexbackup/tasks/task[@name=" & XPathText(ScheduledTasks(I).ToString) & "]/every/text()").Value = "hour(s)" Then

                                    XMLFile.SelectSingleNode("drarevexbackup/tasks/task[@name=" & XPathText(ScheduledTasks(I).ToString) & "]/next/text()").Value = NextTime(CType(XMLFile.SelectSingleNode("drarevexbackup/tasks/task[@name=" & XPathText(ScheduledTasks(I).ToString) & "]/interval/text()").Value, Integer))
                                    XMLFile.Save(XMLFileName)

                                    ScheduledTimes(I) = XMLFile.SelectSingleNode("drarevexbackup/tasks/task[@name=" & XPathText(ScheduledTasks(I).ToString) & "]/next/text()").Value

                                End If 'EVERY

                                ' Started on the form's thread, which owns the progress bars and runs
                                ' the backup's completion.
                                Me.Invoke(New MethodInvoker(Sub()
                                                                ' Both bars are reset before the worker starts, so a
                                                                ' new run does not show the last run's numbers.
                                                                progFile.Value = 0
                                                                progTotal.Value = 0
                                                                threadBackup.RunWorkerAsync()
                                                            End Sub))
                            End If 'DAY

                        Else

                            ' This uses the same day test as above. A task due on another day is
                            ' neither run nor queued.
                            Dim Today As Integer = DateTime.Now.DayOfWeek
                            If XMLFile.SelectSingleNode("drarevexbackup/tasks/task[@name=" & XPathText(ScheduledTasks(I).ToString) & "]/days/text()").Value.Contains(Today.ToString) Then
                                ' Queued names are taken in order by
                                ' threadBackup_RunWorkerCompleted once the current backup ends.
                                MissedTasks.Add(ScheduledTasks(I).ToString)

                                ' The hourly time moves forward here too, so a queued hourly task
                                ' keeps its place in the schedule.
                                If XMLFile.SelectSingleNode("drarevexbackup/tasks/task[@name=" & XPathText(ScheduledTasks(I).ToString) & "]/every/text()").Value = "hour(s)" Then
                                    XMLFile.SelectSingleNode("drarevexbackup/tasks/task[@name=" & XPathText(ScheduledTasks(I).ToString) & "]/next/text()").Value = NextTime(CType(XMLFile.SelectSingleNode("drarevexbackup/tasks/task[@name=" & XPathText(ScheduledTasks(I).ToString) & "]/interval/text()").Value, Integer))
                                    XMLFile.Save(XMLFileName)

                                    ScheduledTimes(I) = XMLFile.SelectSingleNode("drarevexbackup/tasks/task[@name=" & XPathText(ScheduledTasks(I).ToString) & "]/next/text()").Value
                                End If ' EVERY
                            End If
                        End If ' WORKING

                    End If 'SCHEDULE

                Next I

            End If 'SCHEDULE
        Loop

    End Sub

    ''' <summary>
    ''' Both workers report through threadWatch, and ReportProgress's argument is not used here. The
    ''' values come from the shared FilePercent, TotalProgress and CurrentFile fields, and this
    ''' handler runs on the form's thread.
    ''' </summary>
    Private Sub threadWatch_ProgressChanged(ByVal sender As System.Object, ByVal e As System.ComponentModel.ProgressChangedEventArgs) Handles threadWatch.ProgressChanged
        If Working Then
            ' The title is rewritten only when it does not already contain the current file name,
            ' which avoids setting it on every chunk.
            If Me.Text.Contains(CurrentFile) = False Then Me.Text = "Drarevex Backup - " & CurrentFile
            pnlProgress.BringToFront()
            progFile.Value = FilePercent
            progTotal.Value = TotalProgress
        Else
            ' Once Working is False, the next report switches back to the backup panel and the
            ' plain title.
            pnlBackup.BringToFront()
            Me.Text = "Drarevex Backup"
        End If
    End Sub

    Private Sub threadWatch_RunWorkerCompleted(ByVal sender As System.Object, ByVal e As System.ComponentModel.RunWorkerCompletedEventArgs) Handles threadWatch.RunWorkerCompleted
        ' DoWork loops on its own and ends only when a pass fails; it is then started again.
        threadWatch.RunWorkerAsync()
    End Sub
#End Region

#Region "Backup"
    ' Backup files
    Private Sub threadBackup_DoWork(ByVal sender As System.Object, ByVal e As System.ComponentModel.DoWorkEventArgs) Handles threadBackup.DoWork

        ' The form's options are read once here, on the form's thread that owns the controls.
        Dim Incremental, IncrementalEnabled, SaveLog, PasswordProtect As Boolean
        ' Both strings start as Nothing and are filled by the Invoke below before any of their
        ' uses.
        Dim Destination As String = Nothing, Password As String = Nothing
        Me.Invoke(New MethodInvoker(Sub()
                                        Incremental = chkIncremental.Checked
                                        IncrementalEnabled = chkIncremental.Enabled
                                        SaveLog = chkSaveLog.Checked
                                        PasswordProtect = chkPassword.Checked
                                        Destination = txtStore.Text
                                        Password = txtPassword.Text
                                    End Sub))
        ' Mask is a comma-separated list of search patterns, optionally wrapped in a description
        ' with the patterns in parentheses. Example: "Documents (*.doc, *.txt)" becomes
        ' "*.doc,*.txt" below.
        Dim Mask As String = XMLFile.SelectSingleNode("drarevexbackup/tasks/task[@name=" & XPathText(CurrentTask) & "]/mask/text()").Value
        Dim xmlTask As System.Xml.XmlElement
        Dim xmlSource As System.Xml.XmlNodeList
        Dim maskTo As Integer
        Dim maskFrom As Integer
        Dim Files As New ArrayList
        Dim drive As String
        Dim maskItem As String
        Dim exclusion As String

        ' GetElementsByTagName finds every source element under the task at any depth, in document
        ' order.
        xmlTask = XMLFile.SelectSingleNode("drarevexbackup/tasks/task[@name=" & XPathText(CurrentTask) & "]")
        xmlSource = xmlTask.GetElementsByTagName("source")

        'Scan the array of source(s) and if the source is a directory, get the files and put them into an array
        'else add the file that's specified to the array
        For I = 0 To xmlSource.Count - 1

            ' Each source may be a folder or a single file. A path that is neither is skipped
            ' without notice.
            If Directory.Exists(xmlSource.Item(I).InnerText) = True Then
                'If mask is '.docx (.doc)', copy the file once using '.doc'

                'Mask
                If Mask.Contains("(") = True Then
                    maskFrom = Mask.IndexOf("(") + 1
                    maskTo = Mask.IndexOf(")")
                    ' Mask is overwritten by its own inner part. Later folder sources see the
                    ' reduced text, which has no "(" and so passes through unchanged.
                    Mask = Mask.Substring(maskFrom, maskTo - maskFrom).Replace(" ", "")
                End If

                ' A "-*" item marks an exclusion list. Every file is gathered first, and then each
                ' item, with "-*" turned back into "*", finds files to remove. Example:
                ' "-*.tmp,-*.bak" keeps everything except .tmp and .bak files.
                If Mask.Contains("-*") Then

                    Files.AddRange(Directory.GetFiles(xmlSource.Item(I).InnerText, "*.*", SearchOption.AllDirectories))

                    For Each exclusion In Mask.Split(",".ToCharArray)
                        ' An empty item ends the list, so items after ",," or a trailing comma are
                        ' not used.
                        If exclusion.Length = 0 Then : Exit For : End If
                        For Each removeFile As String In Directory.GetFiles(xmlSource.Item(I).InnerText, exclusion.Replace("-*", "*"), SearchOption.AllDirectories)
                            ' ArrayList.Remove drops only the first equal entry. Paths match
                            ' because both lists come from GetFiles on the same folder.
                            Files.Remove(removeFile)
                        Next removeFile
                    Next exclusion

                Else

                    ' Directory.GetFiles treats a pattern with a three-letter extension such as
                    ' "*.doc" as also matching longer extensions like .docx. Overlapping items can
                    ' therefore add the same path twice; the Contains checks below keep one.
                    For Each maskItem In Mask.Split(",".ToCharArray)
                        If maskItem.Length = 0 Then : Exit For : End If
                        Files.AddRange(Directory.GetFiles(xmlSource.Item(I).InnerText, maskItem, SearchOption.AllDirectories))
                    Next maskItem

                End If

                ' Files is not cleared between sources, so this loop also revisits earlier
                ' sources' files. Each path still enters BackupFiles only once.
                For Each copyFile As String In Files

                    ' Only when incremental is both enabled and checked is the copy compared with
                    ' the source; otherwise every found file is taken.
                    If IncrementalEnabled = True Then
                        If Incremental = True Then
                            ' The drive letter becomes a folder and the whole path below the
                            ' root is appended. Example: "D:\Docs\a.txt" with "E:\Backup" maps to
                            ' "E:\Backup\Drive_D\Docs\a.txt"; where the root is "/", "/src/a.txt"
                            ' maps to "E:\Backup\Drive_/src/a.txt".
                            drive = Path.GetPathRoot(copyFile).Substring(0, 1)
                            ' A file is taken when its copy is missing or the source was written
                            ' more than a second later than the copy. This relies on the copy's
                            ' write time being set to the source's after each copy, which a file
                            ' system may round.
                            If File.Exists(Destination & "\Drive_" & drive & copyFile.Substring(Path.GetPathRoot(copyFile).TrimEnd("\"c).Length)) = False OrElse File.GetLastWriteTime(copyFile) > File.GetLastWriteTime(Destination & "\Drive_" & drive & copyFile.Substring(Path.GetPathRoot(copyFile).TrimEnd("\"c).Length)).AddSeconds(1) Then
                                If BackupFiles.Contains(copyFile) = False Then : BackupFiles.Add(copyFile) : End If
                            End If
                        Else
                            If BackupFiles.Contains(copyFile) = False Then : BackupFiles.Add(copyFile) : End If
                        End If
                    Else
                        If BackupFiles.Contains(copyFile) = False Then : BackupFiles.Add(copyFile) : End If
                    End If

                Next copyFile

            ElseIf File.Exists(xmlSource.Item(I).InnerText) = True Then
                ' A single-file source follows the same incremental rule as a folder's files.
                Dim singleFile As String = xmlSource.Item(I).InnerText
                'isn't checking if file has changed, only adds it if it's newer or doesn't exist

                If IncrementalEnabled = True Then
                    If Incremental = True Then
                        drive = Path.GetPathRoot(singleFile).Substring(0, 1)
                        If File.Exists(Destination & "\Drive_" & drive & singleFile.Substring(Path.GetPathRoot(singleFile).TrimEnd("\"c).Length)) = False OrElse File.GetLastWriteTime(singleFile) > File.GetLastWriteTime(Destination & "\Drive_" & drive & singleFile.Substring(Path.GetPathRoot(singleFile).TrimEnd("\"c).Length)).AddSeconds(1) Then
                            If BackupFiles.Contains(singleFile) = False Then : BackupFiles.Add(singleFile) : End If
                        End If
                    Else
                        If BackupFiles.Contains(singleFile) = False Then : BackupFiles.Add(singleFile) : End If
                    End If
                Else
                    If BackupFiles.Contains(singleFile) = False Then : BackupFiles.Add(singleFile) : End If
                End If

            End If

        Next I

        ' The sort puts files in path order, so they are copied, zipped and logged folder by
        ' folder.
        BackupFiles.Sort()

        'Backup each file 
        'and create a text file detailing which files were added and which files have been updated
        'check the backup type
        '   - generate log files
        Dim Mode As String = XMLFile.SelectSingleNode("drarevexbackup/settings/mode/text()").Value

        If Mode = "File copying" Then

            ' The log head is written only when the file is missing, and each run appends to it.
            ' When logging is off, the writer goes to Stream.Null so the same writes run without
            ' output.
            If SaveLog AndAlso File.Exists(LogFile) = False Then : CreateLogFile() : End If
            Using SWLog As StreamWriter = If(SaveLog, New StreamWriter(LogFile, True), New StreamWriter(Stream.Null))
                SWLog.Write("<h2>" & CurrentTask & "</h2>")
                SWLog.Write("<p>" & Date.Now.ToLongDateString & ", " & Date.Now.ToLongTimeString & "<br>")
                SWLog.Write(BackupFiles.Count.ToString & " item(s)")
                SWLog.Write("<h4>Added</h4>")
                SWLog.Write("<p id = small>")

                For I = 0 To BackupFiles.Count - 1

                    ' Both CancellationPending and CancelBackup must be set before the prompt is
                    ' shown. Answering No clears CancelBackup, so no prompt appears again until
                    ' Cancel is clicked again, even though CancellationPending stays set.
                    If threadBackup.CancellationPending AndAlso CancelBackup AndAlso MessageBox.Show("Do you want to cancel the current backup?", "Drarevex Backup", MessageBoxButtons.YesNo, MessageBoxIcon.Question) = Windows.Forms.DialogResult.Yes Then
                        CancelBackup = False
                        SWLog.Write("<h4>Cancelled! [Backed up " & I.ToString & " files]</h4>" & "<p>" & Date.Now.ToLongDateString & ", " & Date.Now.ToLongTimeString & "<br>")
                        SWLog.Write("<p id = small>")
                        SWLog.Write(Destination)
                        SWLog.Close()
                        FilePercent = 0
                        ' e.Cancel reaches threadBackup_RunWorkerCompleted as a cancelled result.
                        ' That handler still runs and still starts any queued task.
                        e.Cancel = True
                        Exit Sub
                    Else
                        CancelBackup = False
                    End If

                    ' The copy's path is built the same way as in the incremental check, so the
                    ' next run compares against this same file.
                    drive = Path.GetPathRoot(BackupFiles.Item(I).ToString).Substring(0, 1)
                    FilePercent = 0
                    CurrentFile = Path.GetFileName(BackupFiles.Item(I).ToString)
                    ' This report shows the new file name with its bar at zero before any bytes
                    ' are copied.
                    Me.threadWatch.ReportProgress(1)
                    BackupFile(BackupFiles.Item(I).ToString, Destination & "\Drive_" & drive & BackupFiles.Item(I).ToString.Substring(Path.GetPathRoot(BackupFiles.Item(I).ToString).TrimEnd("\"c).Length))
                    ' The copy gets the source's write time. The incremental test on later runs
                    ' relies on this to skip unchanged files.
                    File.SetLastWriteTime(Destination & "\Drive_" & drive & BackupFiles.Item(I).ToString.Substring(Path.GetPathRoot(BackupFiles.Item(I).ToString).TrimEnd("\"c).Length), File.GetLastWriteTime(BackupFiles.Item(I).ToString))
                    ' Example: after the 3rd of 7 files, 3 * 100 \ 7 gives 42 percent.
                    TotalProgress = (I + 1) * 100 \ BackupFiles.Count
                    SWLog.Write(BackupFiles.Item(I).ToString & "<br>")

                Next I

                SWLog.Write("<h4>Done!</h4>" & "<p>" & Date.Now.ToLongDateString & ", " & Date.Now.ToLongTimeString & "<br>")
                SWLog.Write("<p id = small>")
                SWLog.Write(Destination)
                SWLog.Close()
            End Using

        ElseIf Mode = "Zip compression - fast" Then

            'FileOutput
            Dim SaveTo As String = Destination & "\" & CurrentTask & ".zip"
            ' The zip is named after the task, and File.Create replaces any earlier zip of the
            ' same name on each run.
            Using ZOutStream As ZipOutputStream = New ZipOutputStream(File.Create(SaveTo))

                'Compress
                Dim FilesAdded As Integer = 0

                ' SharpZipLib's deflate levels run from 0 to 9; higher levels are slower and give
                ' smaller output. This branch uses 3, and the other zip modes use 6 and 9.
                ZOutStream.SetLevel(3)

                If PasswordProtect Then
                    ' Once Password is set, the library encrypts each entry written after it.
                    ZOutStream.Password = Password
                End If

                If SaveLog AndAlso File.Exists(LogFile) = False Then : CreateLogFile() : End If
                Using SWLog As StreamWriter = If(SaveLog, New StreamWriter(LogFile, True), New StreamWriter(Stream.Null))
                    SWLog.Write("<h2>" & CurrentTask & "</h2>")
                    SWLog.Write("<p>" & Date.Now.ToLongDateString & ", " & Date.Now.ToLongTimeString & "<br>")
                    SWLog.Write(BackupFiles.Count.ToString & " item(s)")
                    SWLog.Write("<h4>Added</h4>")
                    SWLog.Write("<p id = small>")

                    For Each SourceFile As String In BackupFiles

                        If threadBackup.CancellationPending AndAlso CancelBackup AndAlso MessageBox.Show("Do you want to cancel the current backup?", "Drarevex Backup", MessageBoxButtons.YesNo, MessageBoxIcon.Question) = Windows.Forms.DialogResult.Yes Then
                            CancelBackup = False
                            SWLog.Write("<h4>Cancelled! [Backed up " & FilesAdded.ToString & " files]</h4>" & "<p>" & Date.Now.ToLongDateString & ", " & Date.Now.ToLongTimeString & "<br>")
                            SWLog.Write("<p id = small>")
                            SWLog.Write(SaveTo)

                            SWLog.Close()

                            ' Finish writes the zip's central directory, so the files added before
                            ' the cancel can still be read from it.
                            ZOutStream.Finish()
                            ZOutStream.Close()

                            FilePercent = 0
                            e.Cancel = True
                            Exit Sub
                        Else
                            CancelBackup = False
                        End If

                        CurrentFile = Path.GetFileName(SourceFile)
                        Me.threadWatch.ReportProgress(1)

                        Using FStream As FileStream = IO.File.OpenRead(SourceFile)

                            ' A VB array bound is the last index, so this buffer holds 2049 bytes.
                            Dim CBuffer(2048) As Byte
                            Dim BytesRead As Integer

                            ' The first chunk is read before the entry is created, so the While
                            ' test also covers the first write.
                            BytesRead = FStream.Read(CBuffer, 0, CBuffer.Length)

                            ' The drive letter becomes a folder, as in file copying: "D:\Docs\a.txt" is entered
                            ' as "Drive_D\Docs\a.txt".
                            Dim CEntry As ZipEntry = New ZipEntry("Drive_" & Path.GetPathRoot(SourceFile).Substring(0, 1) & SourceFile.Substring(Path.GetPathRoot(SourceFile).TrimEnd("\"c).Length))
                            ' The entry is stamped with the time of the backup, not the source
                            ' file's write time.
                            CEntry.DateTime = Date.Now
                            ZOutStream.PutNextEntry(CEntry)

                            While BytesRead > 0

                                ZOutStream.Write(CBuffer, 0, BytesRead)
                                ' An empty file never enters this loop because its first read returns 0, so
                                ' Length is never 0 here. Example: 1024 of 4096 bytes gives 25.
                                ' Reported only when the percent moves: a report per chunk floods the form's thread, which then takes no clicks.
                                If FilePercent <> FStream.Position * 100 \ FStream.Length Then
                                    FilePercent = CInt(FStream.Position * 100 \ FStream.Length)
                                    Me.threadWatch.ReportProgress(1)
                                End If

                                BytesRead = FStream.Read(CBuffer, 0, CBuffer.Length)

                            End While

                            FStream.Close()
                        End Using

                        'progress
                        FilesAdded += 1
                        ' FilesAdded counts only finished files, so it matches the number written
                        ' to the log.
                        TotalProgress = FilesAdded * 100 \ BackupFiles.Count

                        SWLog.Write(SourceFile & "<br>")

                    Next

                    SWLog.Write("<h4>Done!</h4>" & "<p>" & Date.Now.ToLongDateString & ", " & Date.Now.ToLongTimeString & "<br>")
                    SWLog.Write("<p id = small>")
                    SWLog.Write(SaveTo)

                    SWLog.Close()
                End Using

                ' Finish writes the central directory before the stream is closed. Without it the
                ' zip has no index of its entries.
                ZOutStream.Finish()
                ZOutStream.Close()
            End Using
            ' This last report runs while Working is still True, so the bars stay on screen until
            ' the completion handler clears Working.
            Me.threadWatch.ReportProgress(1)

        ElseIf Mode = "Zip compression - optimal" Then

            'FileOutput
            Dim SaveTo As String = Destination & "\" & CurrentTask & ".zip"
            ' This branch follows the same steps as the fast mode; only the compression level
            ' differs.
            Using ZOutStream As ZipOutputStream = New ZipOutputStream(File.Create(SaveTo))

                'Compress
                Dim FilesAdded As Integer = 0

                ' Level 6 sits between the fast (3) and tight (9) settings.
                ZOutStream.SetLevel(6)

                If PasswordProtect Then
                    ZOutStream.Password = Password
                End If
                If SaveLog AndAlso File.Exists(LogFile) = False Then : CreateLogFile() : End If
                Using SWLog As StreamWriter = If(SaveLog, New StreamWriter(LogFile, True), New StreamWriter(Stream.Null))
                    SWLog.Write("<h2>" & CurrentTask & "</h2>")
                    SWLog.Write("<p>" & Date.Now.ToLongDateString & ", " & Date.Now.ToLongTimeString & "<br>")
                    SWLog.Write(BackupFiles.Count.ToString & " item(s)")
                    SWLog.Write("<h4>Added</h4>")
                    SWLog.Write("<p id = small>")

                    For Each SourceFile As String In BackupFiles

                        If threadBackup.CancellationPending AndAlso CancelBackup AndAlso MessageBox.Show("Do you want to cancel the current backup?", "Drarevex Backup", MessageBoxButtons.YesNo, MessageBoxIcon.Question) = Windows.Forms.DialogResult.Yes Then
                            CancelBackup = False
                            SWLog.Write("<h4>Cancelled! [Backed up " & FilesAdded.ToString & " files]</h4>" & "<p>" & Date.Now.ToLongDateString & ", " & Date.Now.ToLongTimeString & "<br>")
                            SWLog.Write("<p id = small>")
                            SWLog.Write(SaveTo)
                            SWLog.Close()
                            ZOutStream.Finish()
                            ZOutStream.Close()
                            FilePercent = 0
                            e.Cancel = True
                            Exit Sub
                        Else
                            CancelBackup = False
                        End If

                        CurrentFile = Path.GetFileName(SourceFile)
                        Me.threadWatch.ReportProgress(1)

                        Using FStream As FileStream = IO.File.OpenRead(SourceFile)
                            Dim CBuffer(2048) As Byte
                            Dim BytesRead As Integer

                            BytesRead = FStream.Read(CBuffer, 0, CBuffer.Length)
                            Dim CEntry As ZipEntry = New ZipEntry("Drive_" & Path.GetPathRoot(SourceFile).Substring(0, 1) & SourceFile.Substring(Path.GetPathRoot(SourceFile).TrimEnd("\"c).Length))
                            CEntry.DateTime = Date.Now
                            ZOutStream.PutNextEntry(CEntry)

                            While BytesRead > 0
                                ZOutStream.Write(CBuffer, 0, BytesRead)

                                If FilePercent <> FStream.Position * 100 \ FStream.Length Then
                                    FilePercent = CInt(FStream.Position * 100 \ FStream.Length)
                                    Me.threadWatch.ReportProgress(1)
                                End If

                                BytesRead = FStream.Read(CBuffer, 0, CBuffer.Length)
                            End While

                            FStream.Close()
                        End Using

                        'progress
                        FilesAdded += 1
                        TotalProgress = FilesAdded * 100 \ BackupFiles.Count

                        SWLog.Write(SourceFile & "<br>")

                    Next

                    SWLog.Write("<h4>Done!</h4>" & "<p>" & Date.Now.ToLongDateString & ", " & Date.Now.ToLongTimeString & "<br>")
                    SWLog.Write("<p id = small>")
                    SWLog.Write(SaveTo)
                    SWLog.Close()
                End Using

                ZOutStream.Finish()
                ZOutStream.Close()
            End Using
            Me.threadWatch.ReportProgress(1)

        ElseIf Mode = "Zip compression - tight" Then

            'FileOutput
            Dim SaveTo As String = Destination & "\" & CurrentTask & ".zip"
            ' This branch follows the same steps as the fast mode, but at level 9, the slowest
            ' setting with the smallest output.
            Using ZOutStream As ZipOutputStream = New ZipOutputStream(File.Create(SaveTo))

                'Compress
                Dim FilesAdded As Integer = 0

                ZOutStream.SetLevel(9)

                If PasswordProtect Then
                    ZOutStream.Password = Password
                End If

                If SaveLog AndAlso File.Exists(LogFile) = False Then : CreateLogFile() : End If
                Using SWLog As StreamWriter = If(SaveLog, New StreamWriter(LogFile, True), New StreamWriter(Stream.Null))
                    SWLog.Write("<h2>" & CurrentTask & "</h2>")
                    SWLog.Write("<p>" & Date.Now.ToLongDateString & ", " & Date.Now.ToLongTimeString & "<br>")
                    SWLog.Write(BackupFiles.Count.ToString & " item(s)")
                    SWLog.Write("<h4>Added</h4>")
                    SWLog.Write("<p id = small>")

                    For Each SourceFile As String In BackupFiles

                        If threadBackup.CancellationPending AndAlso CancelBackup AndAlso MessageBox.Show("Do you want to cancel the current backup?", "Drarevex Backup", MessageBoxButtons.YesNo, MessageBoxIcon.Question) = Windows.Forms.DialogResult.Yes Then
                            CancelBackup = False
                            SWLog.Write("<h4>Cancelled! [Backed up " & FilesAdded.ToString & " files]</h4>" & "<p>" & Date.Now.ToLongDateString & ", " & Date.Now.ToLongTimeString & "<br>")
                            SWLog.Write("<p id = small>")
                            SWLog.Write(SaveTo)
                            SWLog.Close()
                            ZOutStream.Finish()
                            ZOutStream.Close()
                            FilePercent = 0
                            e.Cancel = True
                            Exit Sub
                        Else
                            CancelBackup = False
                        End If

                        CurrentFile = Path.GetFileName(SourceFile)
                        Me.threadWatch.ReportProgress(1)

                        Using FStream As FileStream = IO.File.OpenRead(SourceFile)
                            Dim CBuffer(2048) As Byte
                            Dim BytesRead As Integer

                            BytesRead = FStream.Read(CBuffer, 0, CBuffer.Length)
                            Dim CEntry As ZipEntry = New ZipEntry("Drive_" & Path.GetPathRoot(SourceFile).Substring(0, 1) & SourceFile.Substring(Path.GetPathRoot(SourceFile).TrimEnd("\"c).Length))
                            CEntry.DateTime = Date.Now
                            ZOutStream.PutNextEntry(CEntry)

                            While BytesRead > 0
                                ZOutStream.Write(CBuffer, 0, BytesRead)

                                If FilePercent <> FStream.Position * 100 \ FStream.Length Then
                                    FilePercent = CInt(FStream.Position * 100 \ FStream.Length)
                                    Me.threadWatch.ReportProgress(1)
                                End If

                                BytesRead = FStream.Read(CBuffer, 0, CBuffer.Length)
                            End While

                            FStream.Close()
                        End Using

                        'progress
                        FilesAdded += 1
                        TotalProgress = FilesAdded * 100 \ BackupFiles.Count

                        SWLog.Write(SourceFile & "<br>")

                    Next

                    SWLog.Write("<h4>Done!</h4>" & "<p>" & Date.Now.ToLongDateString & ", " & Date.Now.ToLongTimeString & "<br>")
                    SWLog.Write("<p id = small>")
                    SWLog.Write(SaveTo)
                    SWLog.Close()
                End Using

                ZOutStream.Finish()
                ZOutStream.Close()
            End Using
            Me.threadWatch.ReportProgress(1)

        End If

    End Sub

    ' Copy a file to another location
    ' Parameters
    '   OriginalFile        -   The file to copy, String
    '   NewFile             -   The filename of the new file, String
    Public Sub BackupFile(ByVal OriginalFile As String, ByVal NewFile As String)

        ' Called only from threadBackup's file-copy mode. It reports each chunk through
        ' threadWatch so the file bar moves during large copies.
        Using FromStream As New FileStream(OriginalFile, FileMode.Open, FileAccess.Read)

            ' CreateDirectory builds every missing folder in the chain, so a new Drive_ tree is
            ' made in one call.
            If Directory.Exists(Directory.GetParent(NewFile).ToString) = False Then : Directory.CreateDirectory(Directory.GetParent(NewFile).ToString) : End If
            ' FileMode.Create replaces any older copy at the same path.
            Using ToStream As New FileStream(NewFile, FileMode.Create)

                ' The upper bound is 8388607, so the buffer holds 8388608 bytes (8 MiB) and is
                ' read in chunks of that size.
                Dim CBuffer(8388607) As Byte
                Dim BytesRead As Integer

                BytesRead = FromStream.Read(CBuffer, 0, CBuffer.Length)

                While BytesRead > 0
                    ToStream.Write(CBuffer, 0, BytesRead)

                    ' An empty file never enters the loop, so Length is never 0 here. Example: a
                    ' 20 MiB file reports 40, 80 and then 100.
                    FilePercent = CInt(FromStream.Position * 100 \ FromStream.Length)
                    Me.threadWatch.ReportProgress(1)

                    BytesRead = FromStream.Read(CBuffer, 0, CBuffer.Length)
                End While

                ToStream.Close()

            End Using

            FromStream.Close()

            ' A final report after both streams close shows the finished file.
            Me.threadWatch.ReportProgress(1)

        End Using

    End Sub

    ' Creates a new, empty log file with the head and style that the entries need
    Private Sub CreateLogFile()
        ' The log's folder is created first, because WriteAllText does not create missing folders.
        If Directory.Exists(Directory.GetParent(LogFile).ToString) = False Then : Directory.CreateDirectory(Directory.GetParent(LogFile).ToString) : End If
        File.WriteAllText(LogFile, "<html><head><title>Drarevex Backup - Activity log</title>" & _
            "<style>body {font-family: Tahoma, sans-serif; font-size: 10pt} #small {font-size: 8pt; color: gray}</style></head><body>")
    End Sub

    ' Asks the running backup to stop after the current file
    Private Sub picCancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles picCancel.Click
        ' The icon stays off until threadBackup_RunWorkerCompleted turns it back on, which blocks
        ' repeated clicks.
        picCancel.Enabled = False
        CancelBackup = True
        ' CancelAsync only sets CancellationPending; the backup loop checks it, along with
        ' CancelBackup, before each file.
        threadBackup.CancelAsync()
    End Sub

    Private Sub threadBackup_RunWorkerCompleted(ByVal sender As System.Object, ByVal e As System.ComponentModel.RunWorkerCompletedEventArgs) Handles threadBackup.RunWorkerCompleted

        picCancel.Image = My.Resources.Up 'from backup panel
        picCancel.Enabled = True 'from backup panel
        ' DoWork adds to BackupFiles without clearing it, so it must be emptied here before the
        ' next task runs.
        BackupFiles.Clear()

        'check if any other schedules have been missed
        '   -backup if this is so, using the relevent information

        If MissedTasks.Count > 0 Then 'missed another schedule

            ' Queued tasks run one at a time in the order they were queued, and Working stays True
            ' between them.
            FilePercent = 0
            TotalProgress = 0
            threadWatch.ReportProgress(1)
            CurrentTask = MissedTasks.Item(0).ToString()
            ' Remove with the item itself drops the first equal name, which is the one just taken.
            MissedTasks.Remove(MissedTasks.Item(0))
            threadBackup.RunWorkerAsync()

        Else

            ' Clearing Working lets threadWatch start the next due task. The report that follows
            ' switches back to the backup panel.
            CurrentTask = Nothing
            Working = False
            threadWatch.ReportProgress(1)
            FilePercent = 0
            TotalProgress = 0

        End If

    End Sub
#End Region

End Class
