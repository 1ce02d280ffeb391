Imports System.Reflection
Imports ICSharpCode.SharpZipLib.Zip

' Backup Now! in each mode, incremental runs, masks, cancelling and the scheduled run.
Public Class BackupTests

    ' A source tree: src/a.txt, src/sub/b.doc, src/c.tmp, more/d.txt and the single file e.txt
    Private Shared Function Sources() As String()
        ' Three roots are returned: two folders and one plain file placed directly in Home, so a
        ' task can hold a single file as a source. c.tmp is there for the masks that drop *.tmp.
        Dim src = NewFolder("src"), more = NewFolder("more")
        Directory.CreateDirectory(Path.Combine(src, "sub"))
        File.WriteAllText(Path.Combine(src, "a.txt"), "alpha")
        File.WriteAllText(Path.Combine(src, "sub", "b.doc"), "beta")
        File.WriteAllText(Path.Combine(src, "c.tmp"), "temp")
        File.WriteAllText(Path.Combine(more, "d.txt"), "delta")
        File.WriteAllText(Path.Combine(Home, "e.txt"), "echo")
        Return {src, more, Path.Combine(Home, "e.txt")}
    End Function

    ' The copy of a source file in the store: store/Drive_/<path below the root>
    Private Shared Function Copy(ByVal Store As String, ByVal Source As String) As String
        ' Source is an absolute path that begins with a slash, so plain concatenation supplies the
        ' separator: store /h/store with source /h/src/a.txt gives /h/store/Drive_/h/src/a.txt.
        Return Store & "/Drive_" & Source
    End Function

    ''' <summary>
    ''' Waits up to WaitFor's default of 20 seconds for the backup worker to go idle, and fails the
    ''' test if it doesn't. The last DoEvents handles messages the finished run posted, so asserts
    ''' on progress bars and buttons see the final state.
    ''' </summary>
    Private Shared Sub BackupNow(ByVal frm As Drarevex.frmMainGUI)
        frm.btnBackup.PerformClick()
        Assert.True(WaitFor(Function() Not frm.threadBackup.IsBusy))
        Application.DoEvents()
    End Sub

    ' The files the last run of the log lists
    Private Shared Function LastRun() As String
        ' Every run starts its section with an h2 heading, so the text from the last one onward is
        ' the newest run. Substring throws if the log has no heading at all.
        Dim log As String = File.ReadAllText(LogFile())
        Return log.Substring(log.LastIndexOf("<h2>"))
    End Function

    <Fact>
    Public Sub CopyingMirrorsTheSourcesThenCopiesOnlyChanges()
        Dim frm = Start()
        Dim src = Sources()
        ' The store is not created here, and its name has a space, so the first run must create a
        ' missing folder.
        Dim store = Path.Combine(Home, "new store")
        ' Start runs first because it picks Home, and Sources needs Home to exist. Restart then
        ' makes a new form read these settings.
        File.WriteAllText(SettingsFile(), SettingsXml("Docs", store, "File copying", TaskXml("Docs", 1, "All (*.*)", src)))
        frm = Restart(frm)

        BackupNow(frm)
        Assert.Equal("alpha", File.ReadAllText(Copy(store, src(0) & "/a.txt")))
        Assert.Equal("beta", File.ReadAllText(Copy(store, src(0) & "/sub/b.doc")))
        Assert.Equal("delta", File.ReadAllText(Copy(store, src(1) & "/d.txt")))
        Assert.Equal("echo", File.ReadAllText(Copy(store, src(2))))
        ' The mask is all files, so c.tmp counts too: a.txt, b.doc, c.tmp, d.txt and e.txt make 5.
        Assert.Contains("5 item(s)", LastRun())
        Assert.Contains("<h4>Done!</h4>", LastRun())
        Assert.Equal(100, frm.progTotal.Value)

        File.WriteAllText(Path.Combine(src(1), "d.txt"), "delta 2")
        ' Pushing the write time a minute ahead makes the source plainly newer than the copy made
        ' moments before. The incremental run then copies d.txt alone, hence "1 item(s)".
        File.SetLastWriteTime(Path.Combine(src(1), "d.txt"), Date.Now.AddMinutes(1))
        BackupNow(frm)
        Assert.Equal("delta 2", File.ReadAllText(Copy(store, src(1) & "/d.txt")))
        Assert.Contains("1 item(s)", LastRun())
        Assert.Contains(Path.Combine(src(1), "d.txt"), LastRun())
        frm.Close()
    End Sub

    <Fact>
    Public Sub ZipTightWithPasswordAndNoLog()
        Dim frm = Start()
        Dim src = Sources()
        Dim store = NewFolder("store")
        ' With the mask *.txt, the files a.txt, d.txt and e.txt qualify, which is the 3 entries
        ' checked below.
        File.WriteAllText(SettingsFile(), SettingsXml("Docs", store, "Zip compression - tight", TaskXml("Docs", 1, "*.txt", src)))
        frm = Restart(frm)
        frm.tabGUI.SelectedTab = frm.Options
        ' The Options controls are laid out only once their tab is shown. In tight zip mode the
        ' password box is offered and incremental is greyed out.
        Application.DoEvents()
        Assert.True(frm.chkPassword.Visible)
        Assert.False(frm.chkIncremental.Enabled)
        frm.chkPassword.Checked = True
        frm.txtPassword.Text = "secret"
        frm.chkSaveLog.Checked = False
        ' Each change is saved at once. The file records that a password is set but never holds
        ' its text.
        Assert.DoesNotContain("secret", File.ReadAllText(SettingsFile()))
        Assert.Equal("True", Setting("drarevexbackup/settings/protected"))
        ' A fresh form reads the saved settings back, so the run below must recover the password
        ' that was stored.
        frm = Restart(frm)

        BackupNow(frm)
        ' The archive takes the task's name. Each entry keeps its source path, so a.txt is found
        ' by its src/a.txt suffix.
        Using zip As New ZipFile(Path.Combine(store, "Docs.zip"))
            zip.Password = "secret"
            Dim entries = zip.Cast(Of ZipEntry).ToList()
            Assert.Equal(3, entries.Count)
            Assert.True(entries.All(Function(entry) entry.IsCrypted))
            Dim a = entries.First(Function(entry) entry.Name.EndsWith("src/a.txt"))
            Using reader As New StreamReader(zip.GetInputStream(a))
                Assert.Equal("alpha", reader.ReadToEnd())
            End Using
        End Using
        ' With saving of the log switched off, no log file is written at all.
        Assert.False(File.Exists(LogFile()))
        frm.Close()
    End Sub

    <Fact>
    Public Sub MasksIncludeOrExcludeInAQueuedRun()
        Dim frm = Start()
        Dim src = Sources()
        ' f.bin matches none of the Docs patterns but survives the temporary-file exclusions.
        File.WriteAllText(Path.Combine(src(0), "f.bin"), "f")
        Dim store = NewFolder("store")
        File.WriteAllText(SettingsFile(), SettingsXml("Docs", store, "File copying",
            TaskXml("Docs", 1, "Documents (*.do?, *.rtf, *.xl?, *.txt, *.htm*, *.pdf)", src(0)),
            TaskXml("NoTemp", 1, "Exclude temporary files (-*.tmp, -*.bak, -*.log)", src(0))))
        frm = Restart(frm)

        frm.btnBackup.PerformClick()
        ' The first click starts Docs, the task saved as last. Selecting NoTemp and clicking again
        ' while Docs is busy puts NoTemp in the queue, to run after Docs.
        frm.barTasks.Items(1).Button.PerformClick()
        BackupNow(frm)
        Dim log As String = File.ReadAllText(LogFile())
        Dim docs As String = log.Substring(log.IndexOf("<h2>Docs</h2>"), log.IndexOf("<h2>NoTemp</h2>") - log.IndexOf("<h2>Docs</h2>"))
        ' Docs takes a.txt and sub/b.doc and leaves out c.tmp and f.bin, which makes 2.
        Assert.Contains("2 item(s)", docs)
        Assert.Contains("sub/b.doc", docs)
        Assert.DoesNotContain("f.bin", docs)
        Assert.Contains("f.bin", LastRun())
        Assert.True(File.Exists(Copy(store, src(0) & "/f.bin")))
        ' Both masks leave c.tmp out, so no copy of it may exist.
        Assert.False(File.Exists(Copy(store, src(0) & "/c.tmp")))
        frm.Close()
    End Sub

    <Fact>
    Public Sub CancelAnsweredNoGoesOnAndYesStops()
        Dim frm = Start()
        Dim src = NewFolder("src")
        For i = 1 To 6
            ' Six files of 20,000,001 bytes each, since the array bound is the highest index. The
            ' run lasts long enough to be cancelled part way.
            File.WriteAllBytes(Path.Combine(src, i & ".bin"), New Byte(20000000) {})
        Next
        Dim store = NewFolder("store")
        File.WriteAllText(SettingsFile(), SettingsXml("Big", store, "File copying", TaskXml("Big", 1, "*.*", src)))
        frm = Restart(frm)
        ' The cancel control is a picture with no PerformClick, so its protected OnClick is called
        ' through reflection.
        Dim cancel As MethodInfo = GetType(Control).GetMethod("OnClick", BindingFlags.NonPublic Or BindingFlags.Instance)

        Dim said = Answering(Sub()
                                 frm.btnBackup.PerformClick()
                                 cancel.Invoke(frm.picCancel, {EventArgs.Empty})
                                 ' While the confirmation is open, the cancel picture is disabled,
                                 ' so a second click can't stack another question.
                                 Assert.False(frm.picCancel.Enabled)
                                 WaitFor(Function() Not frm.threadBackup.IsBusy, 60)
                             End Sub, DialogResult.No)
        Assert.Equal({"Do you want to cancel the current backup?"}, said)
        Assert.Contains("<h4>Done!</h4>", LastRun())
        ' Answering No lets the run finish, so all six files arrive.
        Assert.Equal(6, Directory.GetFiles(store, "*.bin", SearchOption.AllDirectories).Length)
        Application.DoEvents()
        Assert.True(frm.picCancel.Enabled)

        ' The store is emptied so the second run has everything to copy again.
        Directory.Delete(store, True)
        said = Answering(Sub()
                             frm.btnBackup.PerformClick()
                             cancel.Invoke(frm.picCancel, {EventArgs.Empty})
                             WaitFor(Function() Not frm.threadBackup.IsBusy, 60)
                         End Sub, DialogResult.Yes)
        Assert.Equal(1, said.Count)
        Assert.Contains("Cancelled!", LastRun())
        ' After Yes, the store is either gone or lacks at least one of the six files.
        Assert.False(Directory.Exists(store) AndAlso Directory.GetFiles(store, "*.bin", SearchOption.AllDirectories).Length = 6)

        ' A zip run reports a file's progress once a percent, not once a 2 KB chunk: a flood of reports
        ' keeps the form's thread from taking the click on the cancel picture
        File.WriteAllText(SettingsFile(), SettingsXml("Big", NewFolder("store"), "Zip compression - tight", TaskXml("Big", 1, "1.bin", src)))
        frm = Restart(frm)
        Dim reports As Integer = 0
        ' Reports are counted on the watcher. Per-percent reporting gives about a hundred for the
        ' one file. One report per 2 KB chunk would give about 20,000,001 / 2048 ≈ 9,766.
        AddHandler frm.threadWatch.ProgressChanged, Sub() reports += 1
        BackupNow(frm)
        Assert.Contains("<h4>Done!</h4>", LastRun())
        Assert.InRange(reports, 1, 200)
        frm.Close()
    End Sub

    <Fact>
    Public Sub ScheduledTasksRunAtTheirTimeOneAfterTheOther()
        Dim frm = Start()
        Dim src = Sources()
        ' Text that zips slowly when tight, so Backup Now! outlasts the watcher's pass
        Dim big = NewFolder("big"), random As New Random()
        For i = 1 To 24
            ' Each file is a million random letters from a four-letter set.
            File.WriteAllText(Path.Combine(big, i & ".txt"), New String(Enumerable.Range(0, 1000000).Select(Function(n) "abcd"(random.Next(4))).ToArray()))
        Next
        ' Near the end of a minute, the test waits 11 seconds so the next-minute due time is not
        ' taken just before the minute turns.
        If Date.Now.Second > 50 Then Threading.Thread.Sleep(11000)
        Dim due As String = Date.Now.AddMinutes(1).ToShortTimeString()
        Dim store = NewFolder("store")
        ' Daily becomes scheduled, due at the next minute, on all seven days 0 to 6.
        Dim daily = TaskXml("Daily", 1, "*.txt", src(0)).Replace("<type>Manual</type>", "<type>Scheduled</type>").Replace("<next>12:00 PM</next>", "<next>" & due & "</next>").Replace("<days>*</days>", "<days>0;1;2;3;4;5;6;</days>")
        ' Hourly comes due at the next pass, when nothing runs, so the watcher starts it
        Dim hourly = daily.Replace("Daily", "Hourly").Replace("*.txt", "*.doc").Replace("<every>day(s)</every>", "<every>hour(s)</every>").Replace("<interval>1</interval>", "<interval>2</interval>").Replace(due, Date.Now.AddMinutes(2).ToShortTimeString())
        ' "Big" is saved as the last task, so Backup Now! runs it.
        File.WriteAllText(SettingsFile(), SettingsXml("Big", store, "Zip compression - tight", TaskXml("Big", 1, "*.*", big), daily, hourly))
        frm = Restart(frm)
        ' Backup Now! eight seconds before the watcher's pass ends, so the pass comes while it runs; the
        ' form's thread is busy as the pass ends, as it is when progress reports pile up
        WaitFor(Function() False, 52)
        frm.btnBackup.PerformClick()
        WaitFor(Function() False, 6)
        ' After 52 + 6 = 58 seconds, the form's thread sleeps until 62, across the pass end at 60.
        Threading.Thread.Sleep(4000)

        ' As under a debugger: a control touched from another thread than its form's throws
        Control.CheckForIllegalCrossThreadCalls = True
        ' The form is shown modally for up to 210 seconds, and a timer closes it once Hourly.zip
        ' exists and no backup runs.
        Dim done As Boolean = RunUntil(frm, Function() File.Exists(Path.Combine(store, "Hourly.zip")) AndAlso Not frm.threadBackup.IsBusy, 210)
        ' The cross-thread check is a process-wide static, so it is switched back before other
        ' tests run.
        Control.CheckForIllegalCrossThreadCalls = False
        Assert.True(done)
        Using zip As New ZipFile(Path.Combine(store, "Big.zip"))
            ' Big.zip must still be a whole archive with all 24 entries, though the scheduled
            ' tasks came due during its run.
            Assert.True(zip.TestArchive(True))
            Assert.Equal(24, zip.Count)
        End Using
        Dim log As String = File.ReadAllText(LogFile())
        Assert.Contains("<h4>Done!</h4>", log.Substring(log.IndexOf("<h2>Big</h2>"), log.IndexOf("<h2>Daily</h2>") - log.IndexOf("<h2>Big</h2>")))
        Assert.True(log.IndexOf("<h2>Daily</h2>") < log.IndexOf("<h2>Hourly</h2>"))
        Using zip As New ZipFile(Path.Combine(store, "Daily.zip"))
            ' src(0) holds a.txt, sub/b.doc and c.tmp. Daily's *.txt mask keeps only a.txt.
            Assert.Equal(New String() {"a.txt"}, zip.Cast(Of ZipEntry).Select(Function(entry) Path.GetFileName(entry.Name)).ToArray())
        End Using
        ' Once Hourly has run, its next time is two hours on, rounded to the hour.
        Assert.Equal(Date.Now.AddHours(2).ToString("h:00 tt"), Setting("drarevexbackup/tasks/task[@name='Hourly']/next"))
        frm.Close()
    End Sub

End Class
