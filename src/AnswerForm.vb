''' <summary>
''' Explanation window. Its size is kept in AnswerFormHeight and AnswerFormWidth, so the next window
''' reopens at the last size set with larger, normal or smaller.
''' </summary>
Public Class AnswerForm
    Dim fh, fw As Integer
    Dim MovieFileName As String
    Dim InsertHistory As String

    Public Property MovieName() As String
        Get
            Return MovieFileName
        End Get
        Set(ByVal value As String)
            MovieFileName = value
        End Set
    End Property

    Public Property InsertHistoryURL() As String
        Get
            Return InsertHistory
        End Get
        Set(ByVal value As String)
            InsertHistory = value
        End Set
    End Property

    Private Sub AnswerForm_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Me.TopMost = True
        Me.Height = AnswerFormHeight
        Me.Width = AnswerFormWidth
        fh = Me.Height
        fw = Me.Width
        AnswerShowing = True
        AnswerShowingForm = Me
        ' 解説の開始情報を送る
        Dim xmlhttp As New MSXML2.XMLHTTP30
        ' The URL gets "&text_window=o" appended, so InsertHistoryURL must already hold a query
        ' string. False makes send block the UI thread until the server replies, and a failed
        ' request raises out of Load.
        xmlhttp.open("GET", InsertHistory & "&text_window=o", False)
        xmlhttp.send()
    End Sub

    ' closeボタン()
    Private Sub closeBtnPB_MouseHover(ByVal sender As Object, ByVal e As System.EventArgs) Handles closeBtnPB.MouseHover
        closeBtnPB.Image = My.Resources.closeBtnOver
    End Sub
    Private Sub closeBtnPB_MouseEnter(ByVal sender As Object, ByVal e As System.EventArgs) Handles closeBtnPB.MouseEnter
        closeBtnPB.Image = My.Resources.closeBtnOver
    End Sub
    Private Sub closeBtnPB_MouseLeave(ByVal sender As Object, ByVal e As System.EventArgs) Handles closeBtnPB.MouseLeave
        closeBtnPB.Image = My.Resources.closeBtn
    End Sub
    Private Sub closeBtnPB_MouseDown(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles closeBtnPB.MouseDown
        closeBtnPB.Image = My.Resources.closeBtnDown
    End Sub
    Private Sub closeBtnPB_MouseUp(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles closeBtnPB.MouseUp
        closeBtnPB.Image = My.Resources.closeBtnOver
        ' The form has no control box, so this handler is the usual place where the open-window
        ' flags are cleared; FormClosed clears them for any other close.
        AnswerShowing = False
        AnswerShowingForm = Nothing
        ' 解説の終了情報を送る
        Dim xmlhttp As New MSXML2.XMLHTTP30
        ' "c" marks the close. It is sent before Close and blocks the same way as the request on
        ' load; a failed report does not keep the window open.
        xmlhttp.open("GET", InsertHistory & "&text_window=c", False)
        Try
            xmlhttp.send()
        Catch ex As Exception
        End Try

        Me.Close()
    End Sub

    ' smallerボタン
    Private Sub smallerBtnPB_MouseHover(ByVal sender As Object, ByVal e As System.EventArgs) Handles smallerBtnPB.MouseHover
        smallerBtnPB.Image = My.Resources.smallerBtnOver
    End Sub
    Private Sub smallerBtnPB_MouseEnter(ByVal sender As Object, ByVal e As System.EventArgs) Handles smallerBtnPB.MouseEnter
        smallerBtnPB.Image = My.Resources.smallerBtnOver
    End Sub
    Private Sub smallerBtnPB_MouseLeave(ByVal sender As Object, ByVal e As System.EventArgs) Handles smallerBtnPB.MouseLeave
        smallerBtnPB.Image = My.Resources.smallerBtn
    End Sub
    Private Sub smallerBtnPB_MouseDown(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles smallerBtnPB.MouseDown
        smallerBtnPB.Image = My.Resources.smallerBtnDown
    End Sub
    ''' <summary>
    ''' Actions run on MouseUp, which the control also receives when the button is released outside
    ''' it, since it captured the mouse on MouseDown.
    ''' </summary>
    Private Sub smallerBtnPB_MouseUp(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles smallerBtnPB.MouseUp
        smallerBtnPB.Image = My.Resources.smallerBtnOver
        ' The check runs before shrinking, so a side just above 400 can end up below it after one
        ' step.
        If Me.Height < 400 Or Me.Width < 400 Then
            Exit Sub
        End If
        ' The step is 20% of the browser, not the form. A browser height of 614 gives a step of
        ' 123 (122.8 rounded when assigned to the Integer property).
        Me.Height = Me.Height - (WebBrowser1.Height * 0.2)
        Me.Width = Me.Width - (WebBrowser1.Width * 0.2)
        AnswerFormHeight = Me.Height
        AnswerFormWidth = Me.Width
    End Sub

    ' normalボタン
    Private Sub normalBtnPB_MouseHover(ByVal sender As Object, ByVal e As System.EventArgs) Handles normalBtnPB.MouseHover
        normalBtnPB.Image = My.Resources.normalBtnOver
    End Sub
    Private Sub normalBtnPB_MouseEnter(ByVal sender As Object, ByVal e As System.EventArgs) Handles normalBtnPB.MouseEnter
        normalBtnPB.Image = My.Resources.normalBtnOver
    End Sub
    Private Sub normalBtnPB_MouseLeave(ByVal sender As Object, ByVal e As System.EventArgs) Handles normalBtnPB.MouseLeave
        normalBtnPB.Image = My.Resources.normalBtn
    End Sub
    Private Sub normalBtnPB_MouseDown(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles normalBtnPB.MouseDown
        normalBtnPB.Image = My.Resources.normalBtnDown
    End Sub
    Private Sub normalBtnPB_MouseUp(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles normalBtnPB.MouseUp
        normalBtnPB.Image = My.Resources.normalBtnOver
        ' This resets to the designer size and stores it, so a later window opens at that size too.
        Me.Height = DefaultFormHeight
        Me.Width = DefaultFormWidth
        AnswerFormHeight = Me.Height
        AnswerFormWidth = Me.Width
    End Sub

    ' largerボタン
    Private Sub largerBtnPB_MouseHover(ByVal sender As Object, ByVal e As System.EventArgs) Handles largerBtnPB.MouseHover
        largerBtnPB.Image = My.Resources.largerBtnOver
    End Sub
    Private Sub largerBtnPB_MouseEnter(ByVal sender As Object, ByVal e As System.EventArgs) Handles largerBtnPB.MouseEnter
        largerBtnPB.Image = My.Resources.largerBtnOver
    End Sub
    Private Sub largerBtnPB_MouseLeave(ByVal sender As Object, ByVal e As System.EventArgs) Handles largerBtnPB.MouseLeave
        largerBtnPB.Image = My.Resources.largerBtn
    End Sub
    Private Sub largerBtnPB_MouseDown(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles largerBtnPB.MouseDown
        largerBtnPB.Image = My.Resources.largerBtnDown
    End Sub
    Private Sub largerBtnPB_MouseUp(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles largerBtnPB.MouseUp
        largerBtnPB.Image = My.Resources.largerBtnOver
        ' There is no upper limit. Each click adds 20% of the browser size, which itself grows
        ' with the form.
        Me.Height = Me.Height + (WebBrowser1.Height * 0.2)
        Me.Width = Me.Width + (WebBrowser1.Width * 0.2)
        AnswerFormHeight = Me.Height
        AnswerFormWidth = Me.Width

    End Sub

    ''' <summary>
    ''' Alt+F4 and the system's close skip the close button, so a window still flagged as showing
    ''' clears its flags and sends its close report here.
    ''' </summary>
    Private Sub AnswerForm_FormClosed(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosedEventArgs) Handles Me.FormClosed
        If AnswerShowingForm Is Me Then
            AnswerShowing = False
            AnswerShowingForm = Nothing
            Dim xmlhttp As New MSXML2.XMLHTTP30
            xmlhttp.open("GET", InsertHistory & "&text_window=c", False)
            Try
                xmlhttp.send()
            Catch ex As Exception
            End Try
        End If
    End Sub
End Class
