''' <summary>
''' Shows one Flash lesson movie in a topmost window and reports the window's opening and closing to
''' a history URL with synchronous HTTP GET requests. The caller must set MovieName and
''' InsertHistoryURL before the form loads, because Load builds the movie address and the open
''' report from them. While it is open, the window registers itself in Module1's MovieShowing and
''' MovieShowingForm. The close button clears both and sends the close report before closing;
''' FormClosed does the same only for closes that skipped that button. The shrink, normal and grow
''' buttons resize the window and store the new size in Module1's MovieFormHeight and
''' MovieFormWidth, which the next Load reads.
''' </summary>
Public Class MovieForm
    Private MovieFileName As String
    Private InsertHistory As String
    Private LessonNo As String
    Private ItemNo As String
    Private fh As Integer
    Private fw As Integer

    ''' <summary>
    ''' Base name of the movie without extension, because Load appends ".swf" to it.
    ''' </summary>
    Public Property MovieName As String
        Get
            MovieName = MovieFileName
        End Get
        Set(value As String)
            MovieFileName = value
        End Set
    End Property

    ''' <summary>
    ''' Each report appends a parameter beginning with "&amp;" to this value, so it must already
    ''' carry a query string.
    ''' </summary>
    Public Property InsertHistoryURL As String
        Get
            InsertHistoryURL = InsertHistory
        End Get
        Set(value As String)
            InsertHistory = value
        End Set
    End Property

    Private Sub MovieForm_Load(sender As System.Object, e As System.EventArgs) Handles MyBase.Load
        ' Keeps the movie window above other windows, including this program's other forms.
        Me.TopMost = True
        ' Loads into layer 0. For example, a MovieName of "t1" loads "t1.swf" from the courseware
        ' site's movies folder.
        AxShockwaveFlash1.LoadMovie(0, "http://www.courseware.example/try_master_xl2003/movies/" + MovieFileName + ".swf")
        AxShockwaveFlash1.SetVariable("_quality", "BEST")
        AxShockwaveFlash1.Loop = False
        AxShockwaveFlash1.Play()
        ' Opens at the size last stored in Module1, not at the designer size.
        Me.Height = MovieFormHeight
        Me.Width = MovieFormWidth
        fh = Me.Height
        fw = Me.Width
        MovieShowing = True
        ' These shared flags are cleared in closeBtnPB_MouseUp, or in FormClosed for any other close.
        MovieShowingForm = Me
        '-- インサートとして履歴をとる
        Dim xmlhttp As New MSXML2.XMLHTTP30
        xmlhttp.open("GET", InsertHistory + "&movie_window=o", False)
        xmlhttp.send()
    End Sub

    ''' <summary>
    ''' MouseHover and MouseEnter both show the highlighted image, Leave restores the plain one and
    ''' Down shows the pressed one. Up returns to highlighted because the pointer is still over the
    ''' button. The other three buttons follow the same pattern.
    ''' </summary>
    Private Sub closeBtnPB_MouseHover(sender As System.Object, e As System.EventArgs) Handles closeBtnPB.MouseHover
        closeBtnPB.Image = My.Resources.closeBtnOver
    End Sub

    Private Sub closeBtnPB_MouseEnter(sender As System.Object, e As System.EventArgs) Handles closeBtnPB.MouseEnter
        closeBtnPB.Image = My.Resources.closeBtnOver
    End Sub

    Private Sub closeBtnPB_MouseLeave(sender As System.Object, e As System.EventArgs) Handles closeBtnPB.MouseLeave
        closeBtnPB.Image = My.Resources.closeBtn
    End Sub

    Private Sub closeBtnPB_MouseDown(sender As System.Object, e As System.Windows.Forms.MouseEventArgs) Handles closeBtnPB.MouseDown
        closeBtnPB.Image = My.Resources.closeBtnDown
    End Sub

    Private Sub closeBtnPB_MouseUp(sender As System.Object, e As System.Windows.Forms.MouseEventArgs) Handles closeBtnPB.MouseUp
        closeBtnPB.Image = My.Resources.closeBtnOver

        ' The flags are cleared before Close, so FormClosed finds that MovieShowingForm is no
        ' longer Me and does not send a second close report.
        MovieShowing = False
        MovieShowingForm = Nothing
        '-- インサートとして履歴をとる
        Dim xmlhttp As New MSXML2.XMLHTTP30
        ' This is also synchronous, so the window stays open until the "c" (close) report has been
        ' answered; a failed report does not keep it open.
        xmlhttp.open("GET", InsertHistory + "&movie_window=c", False)
        Try
            xmlhttp.send()
        Catch ex As Exception
        End Try

        Me.Close()
    End Sub

    Private Sub smallerBtnPB_MouseHover(sender As System.Object, e As System.EventArgs) Handles smallerBtnPB.MouseHover
        smallerBtnPB.Image = My.Resources.smallerBtnOver
    End Sub

    Private Sub smallerBtnPB_MouseEnter(sender As System.Object, e As System.EventArgs) Handles smallerBtnPB.MouseEnter
        smallerBtnPB.Image = My.Resources.smallerBtnOver
    End Sub

    Private Sub smallerBtnPB_MouseLeave(sender As System.Object, e As System.EventArgs) Handles smallerBtnPB.MouseLeave
        smallerBtnPB.Image = My.Resources.smallerBtn
    End Sub

    Private Sub smallerBtnPB_MouseDown(sender As System.Object, e As System.Windows.Forms.MouseEventArgs) Handles smallerBtnPB.MouseDown
        smallerBtnPB.Image = My.Resources.smallerBtnDown
    End Sub

    Private Sub smallerBtnPB_MouseUp(sender As System.Object, e As System.Windows.Forms.MouseEventArgs) Handles smallerBtnPB.MouseUp
        smallerBtnPB.Image = My.Resources.smallerBtnOver

        ' The check runs before shrinking, so one step can go below 400. For example, with a Flash
        ' control 300 high, a 410-high form becomes 350, and later clicks do nothing.
        If Me.Height < 400 Or Me.Width < 400 Then
            Exit Sub
        End If

        ' Each step removes 20% of the Flash control's size, not of the form's size. The Double
        ' result is rounded when assigned to the Integer property: with a 600-high control, a
        ' 692-high form becomes 572.
        Me.Height = Me.Height - (AxShockwaveFlash1.Height * 0.2)
        Me.Width = Me.Width - (AxShockwaveFlash1.Width * 0.2)

        ' Stored so that the next movie window opens at this size.
        MovieFormHeight = Me.Height
        MovieFormWidth = Me.Width
    End Sub

    Private Sub normalBtnPB_MouseHover(sender As System.Object, e As System.EventArgs) Handles normalBtnPB.MouseHover
        normalBtnPB.Image = My.Resources.normalBtnOver
    End Sub

    Private Sub normalBtnPB_MouseEnter(sender As System.Object, e As System.EventArgs) Handles normalBtnPB.MouseEnter
        normalBtnPB.Image = My.Resources.normalBtnOver
    End Sub

    Private Sub normalBtnPB_MouseLeave(sender As System.Object, e As System.EventArgs) Handles normalBtnPB.MouseLeave
        normalBtnPB.Image = My.Resources.normalBtn
    End Sub

    Private Sub normalBtnPB_MouseDown(sender As System.Object, e As System.Windows.Forms.MouseEventArgs) Handles normalBtnPB.MouseDown
        normalBtnPB.Image = My.Resources.normalBtnDown
    End Sub

    Private Sub normalBtnPB_MouseUp(sender As System.Object, e As System.Windows.Forms.MouseEventArgs) Handles normalBtnPB.MouseUp
        normalBtnPB.Image = My.Resources.normalBtnOver

        ' MovieFormHeight and MovieFormWidth are reset too, so the next window opens at this size.
        Me.Height = DefaultFormHeight
        Me.Width = DefaultFormWidth
        MovieFormHeight = Me.Height
        MovieFormWidth = Me.Width
    End Sub

    Private Sub largerBtnPB_MouseHover(sender As System.Object, e As System.EventArgs) Handles largerBtnPB.MouseHover
        largerBtnPB.Image = My.Resources.largerBtnOver
    End Sub

    Private Sub largerBtnPB_MouseEnter(sender As System.Object, e As System.EventArgs) Handles largerBtnPB.MouseEnter
        largerBtnPB.Image = My.Resources.largerBtnOver
    End Sub

    Private Sub largerBtnPB_MouseLeave(sender As System.Object, e As System.EventArgs) Handles largerBtnPB.MouseLeave
        largerBtnPB.Image = My.Resources.largerBtn
    End Sub

    Private Sub largerBtnPB_MouseDown(sender As System.Object, e As System.Windows.Forms.MouseEventArgs) Handles largerBtnPB.MouseDown
        largerBtnPB.Image = My.Resources.largerBtnDown
    End Sub

    Private Sub largerBtnPB_MouseUp(sender As System.Object, e As System.Windows.Forms.MouseEventArgs) Handles largerBtnPB.MouseUp
        largerBtnPB.Image = My.Resources.largerBtnOver

        ' There is no upper limit: each click adds 20% of the Flash control's current size, and
        ' the result is stored for the next window.
        Me.Height = Me.Height + (AxShockwaveFlash1.Height * 0.2)
        Me.Width = Me.Width + (AxShockwaveFlash1.Width * 0.2)

        MovieFormHeight = Me.Height
        MovieFormWidth = Me.Width
    End Sub

    ''' <summary>
    ''' Alt+F4 and the system's close skip the close button, so a window still flagged as showing
    ''' clears its flags and sends its close report here.
    ''' </summary>
    Private Sub MovieForm_FormClosed(sender As Object, e As System.Windows.Forms.FormClosedEventArgs) Handles Me.FormClosed
        If MovieShowingForm Is Me Then
            MovieShowing = False
            MovieShowingForm = Nothing
            ' Sends the same "c" report as the close button, and ignores a failure in the same
            ' way.
            Dim xmlhttp As New MSXML2.XMLHTTP30
            xmlhttp.open("GET", InsertHistory + "&movie_window=c", False)
            Try
                xmlhttp.send()
            Catch ex As Exception
            End Try
        End If
    End Sub
End Class
