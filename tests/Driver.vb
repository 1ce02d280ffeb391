Imports System.Reflection

<Assembly: CollectionBehavior(DisableTestParallelization:=True)>

' Drives the program's main form as a person would: a settings home of its own for each test,
' the form created and shown, dialogs answered from the test.
Friend Module Driver

    Friend Home As String

    Friend Function SettingsFile() As String
        Return Path.Combine(Home, "Belverix Backup", "settings.xml")
    End Function

    Friend Function LogFile() As String
        Return Path.Combine(Home, "Belverix Backup", "log.html")
    End Function

    ' A new empty folder under the test's home
    Friend Function NewFolder(ByVal Name As String) As String
        Dim folder As String = Path.Combine(Home, Name)
        Directory.CreateDirectory(folder)
        Return folder
    End Function

    ' settings.xml as the program writes it, with the given tasks
    Friend Function SettingsXml(ByVal Last As String, ByVal Store As String, ByVal Mode As String, ByVal ParamArray Tasks() As String) As String
        Return "<?xml version=""1.0""?><drarevexbackup><tasks>" & String.Join("", Tasks) & "</tasks><settings><last>" & Last &
            "</last><store>" & Store & "</store><mode>" & Mode & "</mode><protected>False</protected><password /><incremental>True</incremental><log>True</log></settings></drarevexbackup>"
    End Function

    Friend Function TaskXml(ByVal Name As String, ByVal Img As Integer, ByVal Mask As String, ByVal ParamArray Sources() As String) As String
        Return "<task name=""" & Name & """><img>" & Img & "</img><mask>" & Mask & "</mask><type>Manual</type><interval>1</interval><every>day(s)</every><time>12:00 PM</time><days>*</days><next>12:00 PM</next>" &
            String.Join("", Sources.Select(Function(s) "<source>" & s & "</source>")) & "</task>"
    End Function

    ' Starts the main form the way the program does; Xml, when given, is the saved settings.xml
    Friend Function Start(Optional ByVal Xml As String = Nothing) As Drarevex.frmMainGUI
        Home = Path.Combine(Path.GetTempPath(), "drarevex-" & Guid.NewGuid().ToString("N"))
        Environment.SetEnvironmentVariable("XDG_CONFIG_HOME", Home)
        Environment.SetEnvironmentVariable("XDG_OPEN_LOG", Path.Combine(Home, "xdg-open.log"))
        If Xml IsNot Nothing Then
            Directory.CreateDirectory(Path.GetDirectoryName(SettingsFile()))
            File.WriteAllText(SettingsFile(), Xml)
        End If
        ' Each form's watcher keeps a pool thread asleep; enough threads start the next one at once
        Threading.ThreadPool.SetMinThreads(100, 100)
        ' The last test's messages are handled before the new form exists: a bar button that it removed
        ' can still be painted after its form's image list is gone, and Mono answers the exception by
        ' closing every open form
        Application.DoEvents()
        Dim frm As New Drarevex.frmMainGUI()
        frm.Show()
        Application.DoEvents()
        Return frm
    End Function

    ' One value of settings.xml as it is on disk
    Friend Function Setting(ByVal XPath As String) As String
        Dim doc As New XmlDocument()
        doc.Load(SettingsFile())
        Dim node As XmlNode = doc.SelectSingleNode(XPath)
        Return If(node Is Nothing, Nothing, node.InnerText)
    End Function

    ' Does Action, answering each dialog it opens with the next of Answers; returns the dialogs' messages
    Friend Function Answering(ByVal Action As Action, ByVal ParamArray Answers() As DialogResult) As List(Of String)
        Dim said As New List(Of String)
        Dim pending As New Queue(Of DialogResult)(Answers)
        Dim answered As New HashSet(Of Form)
        Dim tmr As New Timer With {.Interval = 100}
        AddHandler tmr.Tick, Sub()
                                 For Each frm As Form In Application.OpenForms.Cast(Of Form).ToArray()
                                     If frm.Modal AndAlso pending.Count > 0 AndAlso answered.Add(frm) Then
                                         Dim text As FieldInfo = frm.GetType().GetField("msgbox_text", BindingFlags.NonPublic Or BindingFlags.Instance)
                                         said.Add(If(text Is Nothing, frm.Text, CStr(text.GetValue(frm))))
                                         Dim answer As DialogResult = pending.Dequeue()
                                         If answer = DialogResult.OK AndAlso TypeOf frm.AcceptButton Is Button Then
                                             DirectCast(frm.AcceptButton, Button).PerformClick()
                                         Else
                                             frm.DialogResult = answer
                                         End If
                                     End If
                                 Next
                             End Sub
        tmr.Start()
        Try
            Action()
        Finally
            tmr.Stop()
            tmr.Dispose()
        End Try
        Return said
    End Function

    ' Lets the form work until Done holds, at most Seconds long
    Friend Function WaitFor(ByVal Done As Func(Of Boolean), Optional ByVal Seconds As Integer = 20) As Boolean
        Dim until As Date = Date.Now.AddSeconds(Seconds)
        While Not Done() AndAlso Date.Now < until
            Application.DoEvents()
            Threading.Thread.Sleep(20)
        End While
        Return Done()
    End Function

    ' Runs the form's own message loop, as the program does, until Done holds or Seconds have passed
    Friend Function RunUntil(ByVal frm As Form, ByVal Done As Func(Of Boolean), ByVal Seconds As Integer) As Boolean
        Dim until As Date = Date.Now.AddSeconds(Seconds)
        Dim tmr As New Timer With {.Interval = 200}
        AddHandler tmr.Tick, Sub() If Done() OrElse Date.Now > until Then frm.DialogResult = DialogResult.OK
        frm.Hide()
        tmr.Start()
        frm.ShowDialog()
        tmr.Dispose()
        Return Done()
    End Function

    ' Starts the program again on the same settings home
    Friend Function Restart(ByVal Old As Drarevex.frmMainGUI) As Drarevex.frmMainGUI
        Old.Close()
        Dim frm As New Drarevex.frmMainGUI()
        frm.Show()
        Application.DoEvents()
        Return frm
    End Function

    ' The pane in front on the Tasks tab
    Friend Function Pane(ByVal frm As Drarevex.frmMainGUI) As String
        Return frm.Tasks.Controls.Cast(Of Control).First(Function(c) c.Name.StartsWith("pnl")).Name
    End Function

    ' The scheduled tasks the watcher holds, each with the time it pairs with it: "A=3:30 PM,B=4:00 PM"
    Friend Function Schedule(ByVal frm As Drarevex.frmMainGUI) As String
        Dim tasks, times As Collections.ArrayList
        tasks = CType(GetType(Drarevex.frmMainGUI).GetField("ScheduledTasks", BindingFlags.NonPublic Or BindingFlags.Instance).GetValue(frm), Collections.ArrayList)
        times = CType(GetType(Drarevex.frmMainGUI).GetField("ScheduledTimes", BindingFlags.NonPublic Or BindingFlags.Instance).GetValue(frm), Collections.ArrayList)
        Return String.Join(",", Enumerable.Range(0, tasks.Count).Select(Function(i) tasks(i) & "=" & times(i)))
    End Function

    ' The names of the tasks in the bar
    Friend Function Bar(ByVal frm As Drarevex.frmMainGUI) As String
        Return String.Join(",", frm.barTasks.Items.Select(Function(item) item.Text))
    End Function

End Module
