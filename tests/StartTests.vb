' The program starts, creates or loads settings.xml and lists the saved tasks.
Public Class StartTests

    <Fact>
    Public Sub FirstStartWritesDefaults()
        Dim frm = Start()
        ' "*" is the saved value for "no last task".
        Assert.Equal("*", Setting("drarevexbackup/settings/last"))
        Assert.Equal("File copying", Setting("drarevexbackup/settings/mode"))
        Assert.Equal("True", Setting("drarevexbackup/settings/log"))
        Assert.Equal(New String() {"Tasks", "Options", "About"}, frm.tabGUI.TabPages.Cast(Of TabPage).Select(Function(p) p.Text).ToArray())
        ' The label text carries a leading space, as in " Mail" below.
        Assert.Equal(" No task selected", frm.lblTask.Text)
        Assert.False(frm.btnRemove.Visible)
        Assert.True(frm.trayIcon.Visible)
        frm.Close()
    End Sub

    <Fact>
    Public Sub SavedTasksAreListedAndTheLastSelected()
        Dim store = Path.Combine(Path.GetTempPath(), "elsewhere")
        ' The password is given as plain text, as an older file might hold it.
        Dim frm = Start(SettingsXml("Mail", store, "Zip compression - fast", TaskXml("Docs", 1, "*.*", "/a"), TaskXml("Mail", 4, "*.*", "/b")).Replace("<password />", "<password>plain-old</password>"))
        Assert.Equal("Docs,Mail", Bar(frm))
        Assert.Equal({1, 4}, frm.barTasks.Items.Select(Function(item) item.IconIndex).ToArray())
        Assert.Equal("Mail", frm.barTasks.SelectedItem.Text)
        Assert.Equal(" Mail", frm.lblTask.Text)
        Assert.True(frm.btnEdit.Visible AndAlso frm.btnRemove.Visible AndAlso frm.btnBackup.Visible)
        Assert.Equal(store, frm.txtStore.Text)
        Assert.Equal("Zip compression - fast", frm.cboMethod.Text)
        Assert.Equal("plain-old", frm.txtPassword.Text)
        ' The start rewrites settings.xml, and the plain password is no longer in it.
        Assert.DoesNotContain("plain-old", File.ReadAllText(SettingsFile()))
        frm.Close()
    End Sub

    <Fact>
    Public Sub UnreadableSettingsAreKeptAndSaid()
        ' A scheduled task and a log value of "maybe" make the file unreadable to the program.
        Dim xml = SettingsXml("*", "/s", "File copying", TaskXml("A", 0, "*.*", "/a").Replace("Manual", "Scheduled")).Replace("<log>True</log>", "<log>maybe</log>")
        Dim frm As Drarevex.frmMainGUI = Nothing
        ' The message box appears while the form is being built, so Start itself runs inside
        ' Answering.
        Dim said = Answering(Sub() frm = Start(xml), DialogResult.OK)
        Assert.Contains("settings.xml.bak", Assert.Single(said))
        Assert.Contains("<task name=""A"">", File.ReadAllText(SettingsFile() & ".bak"))
        Assert.Contains("<log>maybe</log>", File.ReadAllText(SettingsFile() & ".bak"))
        Assert.Equal("", Bar(frm))
        Assert.Equal("", Schedule(frm))
        ' The bad file is kept as settings.xml.bak, and fresh defaults with log True replace it.
        Assert.Equal("True", Setting("drarevexbackup/settings/log"))
        frm.Close()
    End Sub

    <Fact>
    Public Sub TrialListsAtMostThreeTasks()
        ' SerialShield.SS_IsUnlocked returns False, so only the first three of the four tasks are
        ' listed.
        Dim frm = Start(SettingsXml("*", "/s", "File copying", TaskXml("A", 0, "*.*", "/a"), TaskXml("B", 0, "*.*", "/b"), TaskXml("C", 0, "*.*", "/c"), TaskXml("D", 0, "*.*", "/d")))
        Assert.Equal("A,B,C", Bar(frm))
        frm.Close()
    End Sub

End Class
