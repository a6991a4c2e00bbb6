' Stand-in for the courseware's web server (www.courseware.example), which this machine cannot reach.
' It listens on 127.0.0.1; with http_proxy pointed at it, System.Net sends it the courseware's
' requests. Usage: CoursewareServer.exe PORT HISTORY_FILE

Public Module Server

    ''' <summary>
    ''' Start runs a background accept loop on the loopback port, answering one connection at a
    ''' time; Answer reads the request line, skips headers, then returns a page file, a lesson file
    ''' spliced into a template, or appends the decoded query to the history file, giving 404
    ''' otherwise.
    ''' </summary>
    Private ReadOnly Pages As String = Path.Combine(Path.GetDirectoryName(GetType(Server).Assembly.Location), "pages")

    Sub Main(args As String())
        Start(CInt(args(0)), args(1))
        Console.WriteLine("courseware server on 127.0.0.1:" & args(0))
        Threading.Thread.Sleep(Threading.Timeout.Infinite)
    End Sub

    ''' <summary>Starts answering on 127.0.0.1:port in the background; insert_history appends its query to historyFile.</summary>
    Public Function Start(port As Integer, historyFile As String) As TcpListener
        Dim listener As New TcpListener(IPAddress.Loopback, port)
        listener.Start()
        Dim loopThread As New Threading.Thread(
            Sub()
                Try
                    Do
                        Using client As TcpClient = listener.AcceptTcpClient()
                            Answer(client.GetStream(), historyFile)
                        End Using
                    Loop
                Catch ex As SocketException
                    ' The listener was stopped.
                End Try
            End Sub)
        loopThread.IsBackground = True
        loopThread.Start()
        Return listener
    End Function

    ''' <summary>Reads one request (its line and headers) and answers it.</summary>
    Private Sub Answer(stream As NetworkStream, historyFile As String)
        Dim reader As New StreamReader(stream, Encoding.ASCII)
        Dim target As String = reader.ReadLine().Split(" "c)(1)
        Do While reader.ReadLine() <> ""
        Loop
        Dim url As New Uri(New Uri("http://www.courseware.example/"), target)
        Dim status As String = "200 OK"
        Dim body As String
        Select Case url.AbsolutePath
            Case "/try_master_xl2003/login.php"
                body = File.ReadAllText(Path.Combine(Pages, "login.html"))
            Case "/try_master_xl2003/lesson_page.php"
                Dim lessonFile As String = Path.Combine(Pages, "lesson" & Val(Regex.Match(url.Query, "lesson=(\d+)").Groups(1).Value) & ".txt")
                If File.Exists(lessonFile) Then
                    body = File.ReadAllText(Path.Combine(Pages, "lesson_page.html")).Replace("{script}", File.ReadAllText(lessonFile))
                Else
                    status = "404 Not Found"
                    body = status
                End If
            Case "/try_master_xl2003/insert_history.php"
                SyncLock Pages
                    File.AppendAllText(historyFile, Uri.UnescapeDataString(url.Query.TrimStart("?"c)) & vbLf)
                End SyncLock
                body = "OK"
            Case Else
                status = "404 Not Found"
                body = status
        End Select
        Dim bytes As Byte() = Encoding.UTF8.GetBytes(body)
        Dim head As Byte() = Encoding.ASCII.GetBytes("HTTP/1.1 " & status & vbCrLf & "Content-Type: text/html; charset=utf-8" & vbCrLf &
                                                     "Content-Length: " & bytes.Length & vbCrLf & "Connection: close" & vbCrLf & vbCrLf)
        stream.Write(head, 0, head.Length)
        stream.Write(bytes, 0, bytes.Length)
    End Sub

End Module
