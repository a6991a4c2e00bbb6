''' <summary>
''' Runs the program as Sub Main joins it, against the stand-ins: the engine stand-in
''' (MONO_BROWSER_ENGINE=webkit) and the courseware server stand-in on a free port of 127.0.0.1,
''' reached through the proxy, its history file and the settings in a temporary folder.
''' </summary>
Public Module Courseware
    Public ReadOnly Folder As String = IO.Directory.CreateDirectory(IO.Path.Combine(IO.Path.GetTempPath(), "TryMasterXL.Tests." & Process.GetCurrentProcess().Id)).FullName
    Public ReadOnly HistoryFile As String = IO.Path.Combine(Folder, "history.txt")
    Public Const LessonUrl As String = "http://www.courseware.example/try_master_xl2003/lesson_page.php?lesson="

    Sub New()
        Environment.SetEnvironmentVariable("MONO_BROWSER_ENGINE", "webkit")
        Environment.SetEnvironmentVariable("XDG_CONFIG_HOME", Folder)
        Dim probe As New Net.Sockets.TcpListener(Net.IPAddress.Loopback, 0)
        probe.Start()
        Dim port As Integer = CType(probe.LocalEndpoint, Net.IPEndPoint).Port
        probe.Stop()
        CoursewareServer.Server.Start(port, HistoryFile)
        Net.WebRequest.DefaultWebProxy = New Net.WebProxy("127.0.0.1", port)
    End Sub

    ''' <summary>Shows a new main window, as Sub Main does, and opens lesson n from it (0: stays on the login page).</summary>
    Public Function Open(Optional lesson As Integer = 0) As TryMasterXL.MainForm
        Dim form As New TryMasterXL.MainForm()
        form.Show()
        Pump()
        If lesson > 0 Then form.WebBrowser1.Navigate(LessonUrl & lesson)
        Return form
    End Function

    Public Function Element(form As TryMasterXL.MainForm, id As String) As HtmlElement
        Return form.WebBrowser1.Document.GetElementById(id)
    End Function

    ''' <summary>Clicks a button of the lesson page.</summary>
    Public Sub Click(form As TryMasterXL.MainForm, id As String)
        Element(form, id).RaiseEvent("onclick")
        Pump()
    End Sub

    ''' <summary>Presses and releases the mouse on a window button.</summary>
    Public Sub Press(button As Control)
        Dim e As New MouseEventArgs(MouseButtons.Left, 1, 1, 1, 0)
        For Each name As String In {"OnMouseDown", "OnMouseUp"}
            GetType(Control).GetMethod(name, Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).Invoke(button, {e})
        Next
        Pump()
    End Sub

    Public Function History() As String
        Return If(IO.File.Exists(HistoryFile), IO.File.ReadAllText(HistoryFile), "")
    End Function

    Public Sub Pump()
        For i As Integer = 1 To 5
            Application.DoEvents()
        Next
    End Sub
End Module
