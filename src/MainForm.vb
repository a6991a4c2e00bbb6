Imports MSXML2
Imports Microsoft.Office.Interop
Imports Microsoft.Office.Core

''' <summary>
''' Hosts the lesson web page and drives a late-bound Excel instance beside it. Page buttons start,
''' reset, grade and resize Excel, and show hints, answers and movies, all using the scripts pulled
''' out of the page source.
''' </summary>
Public Class MainForm
    ''' <summary>
    ''' Raw text of the combined script block, with the Excel number formats already swapped for
    ''' placeholder words; empty when the page uses separate marker blocks instead.
    ''' </summary>
    Public Scripts As String = ""
    Public MakeBookScript As String = ""
    Public ScoreScript As String = ""
    Public QuestionScript As String = ""
    Public AnswerScript As String = ""
    Public HintScript As String = ""
    Public Title As String = ""
    Public MovieScript As String = ""
    Public AnswerScriptWTitle As String = ""
    Public AnswerScriptWOTitle As String = ""
    ''' <summary>
    ''' Set from the 'u' record; ShowMovie uses it to choose the movie folder prefix.
    ''' </summary>
    Public UserType As String = ""

    ''' <summary>
    ''' Initialization runs first because it supplies the Courseware* rectangle applied on the next
    ''' lines.
    ''' </summary>
    Private Sub MainForm_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Call CommonSubFunc.Initialization()
        Me.Top = CoursewareTop
        Me.Left = CoursewareLeft
        Me.Width = CoursewareWidth
        Me.Height = CoursewareHeight
    End Sub

    ''' <summary>
    ''' Navigation starts only once the form is visible; every finished page load then arrives in
    ''' DocumentCompleted.
    ''' </summary>
    Private Sub MainForm_Shown(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Shown

        WebBrowser1.Navigate("http://www.courseware.example/try_master_xl2003/login.php")

    End Sub


    ''' <summary>
    ''' Runs on every page load, so each lesson page starts clean: leftover movie and answer windows
    ''' and the previous Excel are closed. The new document's buttons are then wired, its scripts
    ''' decoded, and its title and problem filled in.
    ''' </summary>
    Private Sub WebBrowser1_DocumentCompleted(ByVal sender As Object, ByVal e As System.Windows.Forms.WebBrowserDocumentCompletedEventArgs) Handles WebBrowser1.DocumentCompleted

        If MovieShowing Then
            MovieShowingForm.Close()
            MovieShowing = False
            MovieShowingForm = Nothing
        End If
        If AnswerShowing Then
            AnswerShowingForm.Close()
            AnswerShowing = False
            AnswerShowingForm = Nothing
        End If
        ' StartExcel narrowed the form to 40% of the courseware width, so the full rectangle is
        ' restored here. The shared reference is cleared here because QuitExcel only clears its
        ' own parameter.
        If xlApp IsNot Nothing Then
            QuitExcel(xlApp)

            Me.Top = CoursewareTop
            Me.Left = CoursewareLeft
            Me.Width = CoursewareWidth
            Me.Height = CoursewareHeight

            xlApp = Nothing
        End If

        ' Each load brings a new document, so handlers are attached again every time. A button the
        ' page lacks is simply skipped, which lets a page offer only some of these actions.
        Dim button_obj = WebBrowser1.Document.GetElementById("xlstart_btn")
        If button_obj IsNot Nothing Then button_obj.AttachEventHandler("onclick", AddressOf StartExcel_By_Btn)
        button_obj = WebBrowser1.Document.GetElementById("score_btn")
        If button_obj IsNot Nothing Then button_obj.AttachEventHandler("onclick", AddressOf GradeExcel)
        button_obj = WebBrowser1.Document.GetElementById("hint_btn")
        If button_obj IsNot Nothing Then button_obj.AttachEventHandler("onclick", AddressOf Hint)
        button_obj = WebBrowser1.Document.GetElementById("answer_btn")
        If button_obj IsNot Nothing Then button_obj.AttachEventHandler("onclick", AddressOf Answer)
        button_obj = WebBrowser1.Document.GetElementById("quit_btn")
        If button_obj IsNot Nothing Then button_obj.AttachEventHandler("onclick", AddressOf Quit)
        button_obj = WebBrowser1.Document.GetElementById("movie_btn")
        If button_obj IsNot Nothing Then button_obj.AttachEventHandler("onclick", AddressOf ShowMovie)
        button_obj = WebBrowser1.Document.GetElementById("reset_btn")
        If button_obj IsNot Nothing Then button_obj.AttachEventHandler("onclick", AddressOf Restart_Excel)
        button_obj = WebBrowser1.Document.GetElementById("xl_smaller_btn")
        If button_obj IsNot Nothing Then button_obj.AttachEventHandler("onclick", AddressOf XL_Smaller)
        button_obj = WebBrowser1.Document.GetElementById("xl_larger_btn")
        If button_obj IsNot Nothing Then button_obj.AttachEventHandler("onclick", AddressOf XL_Larger)

        ' Must run before the two fills below, because it is what sets Title and QuestionScript.
        Call DecodeScript()

        Dim div_obj = WebBrowser1.Document.GetElementById("title")
        If div_obj IsNot Nothing Then div_obj.InnerText = Title

        div_obj = WebBrowser1.Document.GetElementById("prob")
        If div_obj IsNot Nothing Then div_obj.InnerText = QuestionScript

    End Sub

    ''' <summary>
    ''' Reads scripts embedded in the page source in one of two layouts. Either one block between
    ''' "::TRY&amp;MASTERXL::" markers holds '#'-separated records tagged by their first character,
    ''' or each script has its own marker pair. Fields other than the two answer scripts are not
    ''' reset, so a tag missing from a page keeps the previous page's value.
    ''' </summary>
    Private Sub DecodeScript()


        ' Cleared first so Answer never shows the previous lesson's answer when this page has
        ' none.
        AnswerScriptWOTitle = ""
        AnswerScriptWTitle = ""

        Scripts = ExtractScript("::TRY&MASTERXL::")

        ' '#' is the record separator, but Excel number formats contain it too. These formats are
        ' hidden behind placeholder words before the split and put back afterwards. For example,
        ' "#,##0" survives as one piece instead of being cut into "", ",", "" and "0".
        Scripts = Scripts.Replace("#,###", "try_master_xl_thousandsep")
        Scripts = Scripts.Replace("#,##0", "try_master_xl_zero_thousandsep")
        Scripts = Scripts.Replace("0.###", "try_master_xl_zero_point_oneoneone")
        Scripts = Scripts.Replace("#.0", "try_master_xl_point_zero")


        If Scripts.Length > 0 Then
            ' A record looks like a one-character tag followed by its text. 'n' skips two leading
            ' characters and every other tag skips three. Tags are case-sensitive: 'd' is the
            ' answer without a title and 'D' the answer with one.
            Dim lines() As String = Scripts.Split(New Char() {"#"c})
            Dim i As Integer
            For i = 0 To lines.Length - 1
                ' Empty records, from "##" or a leading '#', are ignored.
                If lines(i).Length >= 1 Then
                    If lines(i).Substring(0, 1).Equals("q") Then
                        QuestionScript = lines(i).Substring(3)
                    ElseIf lines(i).Substring(0, 1).Equals("n") Then
                        Title = lines(i).Substring(2)
                    ElseIf lines(i).Substring(0, 1).Equals("c") Then
                        ScoreScript = lines(i).Substring(3)
                    ElseIf lines(i).Substring(0, 1).Equals("m") Then
                        MakeBookScript = lines(i).Substring(3)
                    ElseIf lines(i).Substring(0, 1).Equals("h") Then
                        HintScript = lines(i).Substring(3)
                    ElseIf lines(i).Substring(0, 1).Equals("v") Then
                        MovieScript = lines(i).Substring(3)
                    ElseIf lines(i).Substring(0, 1).Equals("d") Then
                        AnswerScriptWOTitle = lines(i).Substring(3)
                    ElseIf lines(i).Substring(0, 1).Equals("D") Then
                        AnswerScriptWTitle = lines(i).Substring(3)
                    ElseIf lines(i).Substring(0, 1).Equals("u") Then
                        UserType = lines(i).Substring(3)
                    End If
                End If
            Next i

            ' Only the book-building and grading scripts get the real formats back, since those
            ' are the two passed on to Excel code.
            MakeBookScript = MakeBookScript.Replace("try_master_xl_thousandsep", "#,###")
            MakeBookScript = MakeBookScript.Replace("try_master_xl_zero_thousandsep", "#,##0")
            MakeBookScript = MakeBookScript.Replace("try_master_xl_zero_point_oneoneone", "0.###")
            MakeBookScript = MakeBookScript.Replace("try_master_xl_point_zero", "#.0")

            ScoreScript = ScoreScript.Replace("try_master_xl_thousandsep", "#,###")
            ScoreScript = ScoreScript.Replace("try_master_xl_zero_thousandsep", "#,##0")
            ScoreScript = ScoreScript.Replace("try_master_xl_zero_point_oneoneone", "0.###")
            ScoreScript = ScoreScript.Replace("try_master_xl_point_zero", "#.0")

        Else
            ' Separate-marker layout. AnswerScript is filled only in this branch.
            MakeBookScript = ExtractScript("::TRY&MASTERXL MAKEBOOK::")

            ScoreScript = ExtractScript("::TRY&MASTERXL SCORE::")

            QuestionScript = ExtractScript("::TRY&MASTERXL QUESTION::")

            AnswerScript = ExtractScript("::TRY&MASTERXL ANSWER::")

            Title = ExtractScript("::TRY&MASTERXL TITLE::")
        End If

    End Sub


    ''' <summary>
    ''' Returns the text between the first and last occurrence of Marker in the current page source,
    ''' with LF and CR stripped from both ends. A missing marker gives end = -1, and a single
    ''' occurrence gives start past end; either way the result is "". Example: "M" &amp; vbCrLf
    ''' &amp; "abc" &amp; vbCrLf &amp; "M" yields "abc".
    ''' </summary>
    Private Function ExtractScript(ByVal Marker As String) As String

        Dim ScriptString As String = ""

        Dim documentText As String = Me.WebBrowser1.DocumentText
        Dim start As Integer = documentText.IndexOf(Marker) + Marker.Length
        Dim [end] As Integer = documentText.LastIndexOf(Marker)
        Dim trimChars(2) As Char
        trimChars(0) = ControlChars.Lf
        trimChars(1) = ControlChars.Cr
        If start >= 0 And [end] >= 0 And start < [end] Then
            ScriptString = documentText.Substring(start, [end] - start).Trim(trimChars)
        End If

        Return ScriptString

    End Function

    ''' <summary>
    ''' Excel is closed before the courseware teardown and before this form closes.
    ''' </summary>
    Private Sub Quit()

        QuitExcel(xlApp)
        Call QuitCourseWare()
        Me.Close()

    End Sub

    ''' <summary>
    ''' Takes an untyped parameter, so every call on it is late-bound. Clearing it at the end
    ''' affects only this copy; callers that must forget the shared instance clear it themselves.
    ''' </summary>
    Public Sub QuitExcel(ByVal xlApp)
        Try
            If xlApp IsNot Nothing Then
                xlApp.SheetsInNewWorkbook = 3
                ' Turn off alerts prior to quitting.
                xlApp.DisplayAlerts = False
                ' Quit Excel.
                xlApp.Quit()
                ' Restore alerts after quitting.
                xlApp.DisplayAlerts = True
            End If
        Catch ex As Exception
            Try
            Catch exx As Exception
                MsgBox("ダイアログボックスが開いているようなので、Excelを終了できません。", MsgBoxStyle.Exclamation, "")
            End Try
            ' Second attempt at the same shutdown sequence. Any error here is swallowed, so a
            ' failed quit never propagates to the caller.
            Try
                If xlApp IsNot Nothing Then
                    xlApp.SheetsInNewWorkbook = 3
                    ' Turn off alerts prior to quitting.
                    xlApp.DisplayAlerts = False
                    ' Quit Excel.
                    xlApp.Quit()
                    ' Restore alerts after quitting.
                    xlApp.DisplayAlerts = True
                End If
            Catch exxx As Exception
            End Try
        End Try

        xlApp = Nothing

    End Sub

    ''' <summary>
    ''' StartExcel replaces the shared reference, so the reset leaves one fresh Excel with a newly
    ''' built workbook.
    ''' </summary>
    Private Sub Restart_Excel()

        Call QuitExcel(xlApp)
        Call StartExcel()

    End Sub

    ''' <summary>
    ''' The page shows a disabled start button by its image name. StartExcel sets the "btn_off.png"
    ''' image itself, so a second click on the same page is ignored and Reset is the only way to
    ''' restart.
    ''' </summary>
    Private Sub StartExcel_By_Btn()
        Dim src As String

        Dim button_obj = WebBrowser1.Document.GetElementById("xlstart_btn")
        src = button_obj.GetAttribute("src")

        If src.IndexOf("btn_off.png") > 0 Then
            Return
        End If
        Call StartExcel()
    End Sub

    ''' <summary>
    ''' Shows a wait form and creates Excel through COM, ending the program if that fails. It then
    ''' places Excel in the right 60% of the courseware area, trims its toolbars, builds the
    ''' exercise workbook from MakeBookScript, and disables the start button.
    ''' </summary>
    Private Sub StartExcel()

        Dim greeting_form As New WaitWhileLoadingExcel
        ' Centres the wait form over the courseware rectangle.
        greeting_form.Top = Me.Top + (CoursewareHeight - greeting_form.Height) / 2
        greeting_form.Left = Me.Left + (CoursewareWidth - greeting_form.Width) / 2
        greeting_form.Show()

        ' Pauses after showing the wait form, before the blocking Excel start.
        Call Wait(200)

        Try
            ' On failure the message is shown and End stops the whole application.
            xlApp = CreateObject("Excel.Application")
        Catch ex As Exception
            MsgBox("Excelが起動できません。" & vbCrLf _
                   & "Excelがインストールされていないか、あるいは、Excelの登録情報が正しくありません。" & vbCrLf _
                   & "Excelがインストールされていないときは、Excel 2003あるいはOffice 2003をインストールしてください。" & vbCrLf _
                   & "Excelがインストールされているときは、再インストールすると改善される場合があります。" & vbCrLf & vbCrLf _
                   & "コースウェアを終了します。", MsgBoxStyle.Critical, "エラー：Excelが起動できません")
            End
        End Try
        If xlApp Is Nothing Then
            MsgBox("Dev Error: Cannot get CreateObject of Excel.Application)")
            MsgBox("Excelが起動できません。" & vbCrLf _
                   & "Excelがインストールされていないか、あるいは、Excelの登録情報が正しくありません。" & vbCrLf _
                   & "Excelがインストールされていないときは、Excel 2003あるいはOffice 2003をインストールしてください。" & vbCrLf _
                   & "Excelがインストールされているときは、再インストールすると改善される場合があります。" & vbCrLf & vbCrLf _
                   & "コースウェアを終了します。", MsgBoxStyle.Critical, "Excelが起動できません")
            End
        End If

        ' A version below 11 only triggers a warning; start-up continues.
        If xlApp.Version < 11 Then
            MsgBox("古いバージョンのExcelがインストールされています。" & vbCrLf _
                   & "本コースウェアはExcel 2003用の問題集です。Excelのバージョンが古いと、問題が解けなかったり、正しく採点できません。" & vbCrLf _
                   & "コースウェアを終了して、Excel 2003あるいはOffice 2003をインストールしてください。", MsgBoxStyle.Exclamation, "Excelのバージョンが異なります")
        End If

        ' Excel positions are in points and the form's are in pixels, so 72/96 converts at 96 DPI.
        ' Example: a width of 1000 px gives Excel a left offset of 1000*0.75*0.4 = 300 pt and a
        ' width of 450 pt, next to a 400 px form.
        xlApp.WindowState = Excel.XlWindowState.xlNormal
        xlApp.Top = CoursewareTop * 72 / 96
        xlApp.Left = CoursewareLeft * 72 / 96 + CoursewareWidth * 72 / 96 * 4 / 10
        xlApp.Width = CoursewareWidth * 72 / 96 * 6 / 10
        xlApp.Height = CoursewareHeight * 72 / 96

        Dim i As Integer
        ' CommandBars is 1-based. Only enabled, unprotected bars are changed: the two bars with
        ' the listed local names are shown and every other one is hidden.
        For i = 1 To xlApp.CommandBars.Count
            If xlApp.CommandBars.Item(i).Enabled And xlApp.CommandBars.Item(i).Protection = MsoBarProtection.msoBarNoProtection Then
                If xlApp.CommandBars.Item(i).NameLocal <> "標準" And xlApp.CommandBars.Item(i).NameLocal <> "書式設定" Then
                    xlApp.CommandBars.Item(i).Visible = False
                Else
                    xlApp.CommandBars.Item(i).Visible = True
                End If
            End If
        Next

        Dim arrLine() As String
        Dim lineCount As Integer

        ' arrLine配列に1行ずつ分割して格納する
        arrLine = Me.MakeBookScript.Split(New Char() {ControlChars.Lf})
        lineCount = arrLine.Length

        ' The form takes the left 40% so it sits beside Excel's 60%.
        Me.Top = CoursewareTop
        Me.Left = CoursewareLeft
        Me.Width = CoursewareWidth * 4 / 10
        Me.Height = CoursewareHeight

        Call MakeXLBook(lineCount, arrLine)

        ' The layout is applied again after the workbook is built, so Excel ends in the same 40/60
        ' arrangement.
        xlApp.WindowState = Excel.XlWindowState.xlNormal
        xlApp.Top = CoursewareTop * 72 / 96
        xlApp.Left = CoursewareLeft * 72 / 96 + CoursewareWidth * 72 / 96 * 4 / 10
        xlApp.Width = CoursewareWidth * 72 / 96 * 6 / 10
        xlApp.Height = CoursewareHeight * 72 / 96

        ' The page's own resize script receives the form width less 20 px.
        WebBrowser1.Document.InvokeScript("resize", New Object() {Me.Width - 20})

        greeting_form.Hide()

        ' Normal, hover and pressed images all become the off image, which StartExcel_By_Btn
        ' checks for.
        Dim button_obj As HtmlElement = WebBrowser1.Document.GetElementById("xlstart_btn")
        Dim src As String = button_obj.GetAttribute("src")
        Dim newsrc As String
        newsrc = src.Replace("btn.png", "btn_off.png")
        newsrc = newsrc.Replace("btn_over.png", "btn_off.png")
        newsrc = newsrc.Replace("btn_down.png", "btn_off.png")
        button_obj.SetAttribute("src", newsrc)

    End Sub

    ''' <summary>
    ''' The current split is the form's pixel width over the form plus Excel's width converted back
    ''' to pixels, rounded to one decimal. Example: 400 px and 450 pt (600 px) give 0.4. This step
    ''' then gives 0.3: a 300 px form and Excel 525 pt wide. Excel must already be running.
    ''' </summary>
    Private Sub XL_Smaller()
        Dim src As String
        Dim newsrc As String

        Dim ratio As Double = Math.Round(Me.Width / (Me.Width + xlApp.Width * 96 / 72), 1)
        ' The check uses the ratio before stepping, so 0.2 is the narrowest form this allows.
        If ratio < 0.3 Then Return
        ratio = ratio - 0.1

        Me.Top = CoursewareTop
        Me.Width = CoursewareWidth * ratio
        xlApp.Left = CoursewareLeft * 72 / 96 + CoursewareWidth * 72 / 96 * ratio
        xlApp.Width = CoursewareWidth * 72 / 96 * (1 - ratio)

        WebBrowser1.Document.InvokeScript("resize", New Object() {Me.Width - 20})

        ' Reaching 0.2 turns the shrink button off.
        If (ratio < 0.3) Then
            Dim button_obj As HtmlElement = WebBrowser1.Document.GetElementById("xl_smaller_btn")
            src = button_obj.GetAttribute("src")
            newsrc = src.Replace("btn.png", "btn_off.png")
            newsrc = newsrc.Replace("btn_over.png", "btn_off.png")
            newsrc = newsrc.Replace("btn_down.png", "btn_off.png")
            button_obj.SetAttribute("src", newsrc)
        End If

        ' After shrinking there is always room to grow, so the enlarge button is turned back on.
        Dim button_obj2 As HtmlElement = WebBrowser1.Document.GetElementById("xl_larger_btn")
        src = button_obj2.GetAttribute("src")
        newsrc = src.Replace("btn_off.png", "btn.png")
        button_obj2.SetAttribute("src", newsrc)

    End Sub

    ''' <summary>
    ''' Mirror of XL_Smaller: the check before stepping makes 0.8 the widest form, and reaching it
    ''' turns the enlarge button off.
    ''' </summary>
    Private Sub XL_Larger()
        Dim src As String
        Dim newsrc As String

        Dim ratio As Double = Math.Round(Me.Width / (Me.Width + xlApp.Width * 96 / 72), 1)
        If ratio > 0.7 Then Return
        ratio = ratio + 0.1

        Me.Top = CoursewareTop
        Me.Width = CoursewareWidth * ratio
        xlApp.Left = CoursewareLeft * 72 / 96 + CoursewareWidth * 72 / 96 * ratio
        xlApp.Width = CoursewareWidth * 72 / 96 * (1 - ratio)

        WebBrowser1.Document.InvokeScript("resize", New Object() {Me.Width - 20})

        If (ratio > 0.7) Then
            Dim button_obj As HtmlElement = WebBrowser1.Document.GetElementById("xl_larger_btn")
            src = button_obj.GetAttribute("src")
            newsrc = src.Replace("btn.png", "btn_off.png")
            newsrc = newsrc.Replace("btn_over.png", "btn_off.png")
            newsrc = newsrc.Replace("btn_down.png", "btn_off.png")
            button_obj.SetAttribute("src", newsrc)
        End If

        Dim button_obj2 As HtmlElement = WebBrowser1.Document.GetElementById("xl_smaller_btn")
        src = button_obj2.GetAttribute("src")
        newsrc = src.Replace("btn_off.png", "btn.png")
        button_obj2.SetAttribute("src", newsrc)

    End Sub

    ''' <summary>
    ''' Creates Excel into the caller's variable with the same failure handling and version warning
    ''' as StartExcel. It then puts the form in the lower third on the left, a third as wide. xlBook
    ''' is not touched here.
    ''' </summary>
    Public Sub StartExcelDisposition(ByRef xlApp As Excel.Application, ByRef xlBook As Object)

        Try
            xlApp = CreateObject("Excel.Application")
        Catch ex As Exception
            MsgBox("Excelが起動できません。" & vbCrLf _
                   & "Excelがインストールされていないか、あるいは、Excelの登録情報が正しくありません。" & vbCrLf _
                   & "Excelがインストールされていないときは、Excel 2003あるいはOffice 2003をインストールしてください。" & vbCrLf _
                   & "Excelがインストールされているときは、再インストールすると改善される場合があります。" & vbCrLf & vbCrLf _
                   & "コースウェアを終了します。", MsgBoxStyle.Critical, "エラー：Excelが起動できません")
            End
        End Try
        If xlApp Is Nothing Then
            MsgBox("Dev Error: Cannot get CreateObject of Excel.Application)")
            MsgBox("Excelが起動できません。" & vbCrLf _
                   & "Excelがインストールされていないか、あるいは、Excelの登録情報が正しくありません。" & vbCrLf _
                   & "Excelがインストールされていないときは、Excel 2003あるいはOffice 2003をインストールしてください。" & vbCrLf _
                   & "Excelがインストールされているときは、再インストールすると改善される場合があります。" & vbCrLf & vbCrLf _
                   & "コースウェアを終了します。", MsgBoxStyle.Critical, "Excelが起動できません")
            End
        End If

        If xlApp.Version < 11 Then
            MsgBox("古いバージョンのExcelがインストールされています。" & vbCrLf _
                   & "本コースウェアはExcel 2003用の問題集です。Excelのバージョンが古いと、問題が解けなかったり、正しく採点できません。" & vbCrLf _
                   & "コースウェアを終了して、Excel 2003あるいはOffice 2003をインストールしてください。", MsgBoxStyle.Exclamation, "Excelのバージョンが異なります")
        End If

        xlApp.Top = CoursewareTop

        ' Example: a courseware height of 900 puts the form's top 598 px below CoursewareTop.
        Me.Top = CoursewareTop + CInt(CoursewareHeight * 2 / 3) - 2
        Me.Left = CoursewareLeft
        Me.Width = CoursewareWidth * 1 / 3
        Me.Height = CoursewareHeight

    End Sub


    ''' <summary>
    ''' Grades the learner's workbook with the script and reports the result twice: as an HTML list
    ''' in the page's "score" element and as a synchronous request to the history URL. correct stays
    ''' "2" only if every item passes; any failure makes it "1".
    ''' </summary>
    Private Sub GradeExcel()

        Dim ans(10) As Boolean
        Dim ErrorCnt As Integer, ErrorMsgs(10) As String
        Dim ScoreMessage As String = ""
        Dim correct As String = "2"
        Dim correct_details As String = ""
        Dim error_msg As String = ""

        Dim arrLine() As String
        Dim lineCount As Integer

        ' arrLine配列に1行ずつ分割して格納する
        arrLine = Me.ScoreScript.Split(New Char() {ControlChars.Lf})
        lineCount = arrLine.Length

        ' Without Excel there is nothing to grade, so only a prompt to start Excel is shown and
        ' nothing is sent.
        If xlApp Is Nothing Then

            Dim score_form = WebBrowser1.Document.GetElementById("score")
            If score_form IsNot Nothing Then score_form.InnerHtml = "まずExcelを起動してください。"

        Else


            ' ErrorCnt, ans and ErrorMsgs as filled by Grade drive everything below. Items
            ' 0..ErrorCnt are reported, so the 11-slot arrays hold at most 11 items.
            Call Grade(lineCount, arrLine, ErrorCnt, ans, ErrorMsgs)

            ' With a single item the result is unnumbered; with more, each line is numbered from
            ' (1).
            If ErrorCnt < 1 Then
                If ans(0) Then
                    ScoreMessage = "<dl><dt style='float:left'><dt><dd>○ </dd>"
                    error_msg = ""
                    correct_details = correct_details & "1"
                Else

                    ScoreMessage = "<dl><dt style='float:left'><dt><dd>× " & ErrorMsgs(0) & "</dd>"

                    correct = "1"
                    error_msg = ErrorMsgs(0)
                    correct_details = correct_details & "0"
                End If
            Else
                If ans(0) Then
                    ScoreMessage = "<dl><dt style='float:left'>(1)<dt><dd>○ </dd>"
                    error_msg = ""
                    correct_details = correct_details & "1"
                Else

                    ScoreMessage = "<dl><dt style='float:left'>(1)<dt><dd>× " & ErrorMsgs(0) & "</dd>"
                    correct = "1"
                    error_msg = ErrorMsgs(0)
                    correct_details = correct_details & "0"
                End If
            End If
            ' correct_details gains one digit per item, and error_msg one "@!|" separator per item
            ' after the first. Example: item 1 passes and item 2 fails with "X", giving
            ' correct_details "10" and error_msg "@!|X".
            For i As Integer = 1 To ErrorCnt
                If ans(i) Then
                    ScoreMessage = ScoreMessage & "<dt style='float:left'>(" & i + 1 & ")<dt><dd>○ </dd>"
                    error_msg = error_msg & "@!|"
                    correct_details = correct_details & "1"
                Else
                    ScoreMessage = ScoreMessage & "<dt style='float:left'>(" & i + 1 & ")<dt><dd>× " & ErrorMsgs(i) & "</dd>"
                    correct = "1"
                    error_msg = error_msg & "@!|" & ErrorMsgs(i)
                    correct_details = correct_details & "0"
                End If
            Next
            ScoreMessage = ScoreMessage & "</dl>"

            Dim score_form = WebBrowser1.Document.GetElementById("score")
            If score_form IsNot Nothing Then score_form.InnerHtml = ScoreMessage


            ' The history address is the current page URL with "lesson_page" replaced. The
            ' parameters are appended with '&', so the page URL must already carry a query string.
            Dim insert_history_URL As String = WebBrowser1.Url.ToString.Replace("lesson_page", "insert_history")
            Dim xmlhttp As New MSXML2.XMLHTTP30

            Dim xlVersion As String = xlApp.Version
            ' The Excel version leads answers_desc and the whole value is percent-escaped. The
            ' False argument makes the request synchronous, so the form waits for the server's
            ' reply.
            xmlhttp.open("GET", insert_history_URL & "&answer=" & correct & "&answers=" & correct_details & "&answers_desc=" & Uri.EscapeDataString(xlVersion & "@!|" & error_msg), False)

            xmlhttp.send()     ' 解析実行
        End If

    End Sub

    ''' <summary>
    ''' Builds an ordered HTML list from the answer script, dropping blank lines, and shows it in
    ''' AnswerForm. The titled script is built second, so it wins when both exist. If neither
    ''' exists, the answer window gets an empty document.
    ''' </summary>
    Private Sub Answer()

        Dim arrLine() As String
        Dim i As Integer

        Dim showAnswerScript As String = ""

        If AnswerScriptWOTitle <> "" Then
            arrLine = AnswerScriptWOTitle.Split(New Char() {ControlChars.Lf})

            showAnswerScript = "<OL>"
            For i = 0 To arrLine.Length - 1
                If arrLine(i).Trim <> "" Then
                    showAnswerScript = showAnswerScript + "<li>" & arrLine(i).Trim & "</li>"
                End If
            Next i
            showAnswerScript = showAnswerScript + "</OL>"
        End If

        If AnswerScriptWTitle <> "" Then
            arrLine = AnswerScriptWTitle.Split(New Char() {ControlChars.Lf})

            ' In the titled form, the first line is the heading placed before the list.
            showAnswerScript = arrLine(0).Trim + "<OL>"
            For i = 1 To arrLine.Length - 1
                If arrLine(i).Trim <> "" Then
                    showAnswerScript = showAnswerScript + "<li>" & arrLine(i).Trim & "</li>"
                End If
            Next i
            showAnswerScript = showAnswerScript + "</OL>"
        End If

        AnswerForm.WebBrowser1.DocumentText = showAnswerScript

        ' The answer window gets the same history address GradeExcel uses.
        AnswerForm.InsertHistoryURL = WebBrowser1.Url.ToString.Replace("lesson_page", "insert_history")

        AnswerForm.Show()

    End Sub

    ''' <summary>
    ''' Values "1" and "2" share a prefix. Any other UserType, including empty, leaves the movie
    ''' name unprefixed.
    ''' </summary>
    Private Sub ShowMovie()

        Dim userDir As String = ""


        If UserType = "1" Then
            userDir = "wnsc/"
        End If
        If UserType = "2" Then
            userDir = "wnsc/"
        End If
        If UserType = "3" Then
            userDir = "wns/"
        End If
        If UserType = "4" Then
            userDir = "wsc/"
        End If


        MovieForm.MovieName = userDir & MovieScript
        MovieForm.InsertHistoryURL = WebBrowser1.Url.ToString.Replace("lesson_page", "insert_history")

        MovieForm.Show()

    End Sub

    Private Sub Hint()

        Dim hint_form As HtmlElement = WebBrowser1.Document.GetElementById("hint")
        ' The hint is inserted as HTML, not plain text.
        If hint_form IsNot Nothing Then hint_form.InnerHtml = HintScript

    End Sub

    Private Sub SettingToolStripMenuItem_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles SettingToolStripMenuItem.Click

        Dim setting_form As New SettingForm
        ' Centres the dialog on the form, taking it to be 630 by 400 pixels.
        setting_form.Top = Me.Top + (Me.Height - 400) / 2
        setting_form.Left = Me.Left + (Me.Width - 630) / 2
        setting_form.ShowDialog()


        ' After the modal dialog returns, the form is reset to the full stored rectangle, undoing
        ' any 40/60 split. Excel's window is not moved.
        Me.Width = CoursewareWidth
        Me.Height = CoursewareHeight
        Me.Left = CoursewareLeft
        Me.Top = CoursewareTop

    End Sub

    ''' <summary>
    ''' After confirmation this runs the same Quit as the page's quit button.
    ''' </summary>
    Private Sub 終了ToolStripMenuItem_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles 終了ToolStripMenuItem.Click
        If MessageBox.Show("ためしてわかるExcel 2003 を終了してもよろしいですか？", "ためしてわかるExcel 2003　終了確認", MessageBoxButtons.YesNo, MessageBoxIcon.Question) = DialogResult.Yes Then
            'CourseWareのウィンドウを閉じる
            Call Quit()
        End If
    End Sub

End Class
