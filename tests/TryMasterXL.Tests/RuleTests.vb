''' <summary>The rules, branches and error paths that the jobs rest on.</summary>
Public Class RuleTests

    ''' <summary>
    ''' Each row gives a size type, width and height text, a location index from 0 to 4, and the
    ''' expected size. Index 0 is the centre, 1 top-left, 2 top-right, 3 bottom-left and 4
    ''' bottom-right, as the two arrays below lay out. A width of -1 means the whole working area.
    ''' </summary>
    <Theory>
    <InlineData("n", "", "", "0", 1024, 768)>
    <InlineData("m", "", "", "1", -1, -1)>
    <InlineData("u", "1100", "800", "2", 1100, 800)>
    <InlineData("n", "", "", "3", 1024, 768)>
    <InlineData("u", "1100", "800", "4", 1100, 800)>
    Public Sub EachSizeAndPositionIsSavedAndReadBack(sizeType As String, width As String, height As String, locType As String, w As Integer, h As Integer)
        ' Deleting the settings file means every case starts from no file, and the read back then
        ' sees only the four lines written here.
        IO.File.Delete(IO.Path.Combine(Folder, "TryMasterXL", "setting.txt"))
        Dim area As Drawing.Rectangle = Screen.PrimaryScreen.WorkingArea
        ' The colon keeps both assignments inside the If, so the -1 row takes the working area's
        ' width and height.
        If w < 0 Then w = area.Width : h = area.Height
        ' For a 1920x1040 working area at 0,0 with a 1024x768 window, the centre is left
        ' (1920-1024)\2=448 and top (1040-768)\2=136; integer division drops any odd pixel.
        Dim left As Integer() = {area.Left + (area.Width - w) \ 2, area.Left, area.Right - w, area.Left, area.Right - w}
        Dim top As Integer() = {area.Top + (area.Height - h) \ 2, area.Top, area.Top, area.Bottom - h, area.Bottom - h}
        SetCoursewareSize(sizeType, width, height, locType)
        ' The file holds the four values one per line, in argument order.
        Assert.Equal({sizeType, width, height, locType}, IO.File.ReadAllLines(IO.Path.Combine(Folder, "TryMasterXL", "setting.txt")))
        ' Clearing the globals forces Initialization to reload them from the file rather than keep
        ' the values set above.
        CoursewareSizeType = Nothing
        CoursewareWidth = 0
        CoursewareTop = 0
        Initialization()
        Assert.Equal({sizeType, locType}, {CoursewareSizeType, CoursewareLocType})
        ' CInt(locType) picks the same index in both arrays.
        Assert.Equal(New Drawing.Rectangle(left(CInt(locType)), top(CInt(locType)), w, h),
                     New Drawing.Rectangle(CoursewareLeft, CoursewareTop, CoursewareWidth, CoursewareHeight))
    End Sub

    <Fact>
    Public Sub WithoutSettingsTheWindowIs1024x768InTheCentre()
        IO.File.Delete(IO.Path.Combine(Folder, "TryMasterXL", "setting.txt"))
        Initialization()
        Dim area As Drawing.Rectangle = Screen.PrimaryScreen.WorkingArea
        ' With no file, Initialization falls back to size "n" and location "0", a centred 1024x768
        ' window.
        Assert.Equal({"n", "0"}, {CoursewareSizeType, CoursewareLocType})
        Assert.Equal(New Drawing.Rectangle(area.Left + (area.Width - 1024) \ 2, area.Top + (area.Height - 768) \ 2, 1024, 768),
                     New Drawing.Rectangle(CoursewareLeft, CoursewareTop, CoursewareWidth, CoursewareHeight))
    End Sub

    <Fact>
    Public Sub MakeXLBookReadsValuesFormatsAndFormulasAndSkipsBlankLines()
        ' MakeXLBook works on the global xlApp, so an application must be assigned first.
        xlApp = New Excel.Application()
        ' Entries are pipe-separated cell, value and optional format. The trailing vbCr is
        ' dropped, the empty entry is skipped, and a leading "=" is written as a formula.
        MakeXLBook(4, {"A1|りんご" & vbCr, "B1|1200|#,##0", "", "B2|=SUM(B1:B1)"})
        Assert.Equal(1, xlBook.Worksheets.Count)
        Assert.Equal("りんご", xlSheet.Range("A1").Value)
        Assert.Equal("General", xlSheet.Range("A1").NumberFormat)
        Assert.Equal({"1200", "#,##0"}, {xlSheet.Range("B1").Value, xlSheet.Range("B1").NumberFormat})
        Assert.Equal("=SUM(B1:B1)", xlSheet.Range("B2").Formula)
        Assert.True(xlApp.Visible)
        xlApp = Nothing
    End Sub

    <Fact>
    Public Sub OlderScriptFormGivesTitleQuestionAndWorkbook()
        Dim form As MainForm = Open(2)
        Assert.Equal("文字の入力", Element(form, "title").InnerText)
        Assert.Equal("セルA1に「売上」と入力してください。", Element(form, "prob").InnerText)
        ' Starting Excel builds the lesson's workbook, whose A2 holds 100.
        Click(form, "xlstart_btn")
        Assert.Equal("100", xlSheet.Range("A2").Value)
        form.Close()
    End Sub

    <Fact>
    Public Sub GradingWithoutExcelAsksToStartIt()
        Dim form As MainForm = Open(1)
        ' The history snapshot lets the test prove that grading without Excel adds no entry.
        Dim before As String = History()
        Click(form, "score_btn")
        Assert.Equal("まずExcelを起動してください。", Element(form, "score").InnerText)
        Assert.Equal(before, History())
        form.Close()
    End Sub

    <Fact>
    Public Sub GradingOneCheckGivesItWithoutANumber()
        Dim form As MainForm = Open(2)
        Click(form, "xlstart_btn")
        xlSheet.Range("A1").Value = "売上"
        Click(form, "score_btn")
        ' With a single check, the result carries no "(n)" label, only the mark.
        Assert.Equal("<dl><dt style='float:left'><dt><dd>○ </dd></dl>", Element(form, "score").InnerHtml)
        ' Each check's field in answers_desc ends with "@!|", and a passing check's field is
        ' empty.
        Assert.EndsWith("lesson=2&answer=2&answers=1&answers_desc=11.0@!|" & vbLf, History())
        form.Close()
    End Sub

    <Fact>
    Public Sub GradingSeveralChecksMarksTheFailingOneAndSendsItsMessage()
        Dim form As MainForm = Open(1)
        Click(form, "xlstart_btn")
        ' B4 gets the formula but no number format, so only the format check fails.
        xlSheet.Range("B4").Formula = "=SUM(B1:B3)"
        Click(form, "score_btn")
        Assert.Contains("(2)<dt><dd>× セルB4の表示形式が違います。</dd>", Element(form, "score").InnerHtml)
        ' answers holds one digit per check, 1 for pass and 0 for fail. The failing second check's
        ' message fills its field.
        Assert.EndsWith("lesson=1&answer=1&answers=101&answers_desc=11.0@!|@!|セルB4の表示形式が違います。@!|" & vbLf, History())
        form.Close()
    End Sub

    <Fact>
    Public Sub AnOffStartButtonDoesNothing()
        Dim form As MainForm = Open(1)
        Click(form, "xlstart_btn")
        ' Keeping the reference shows that a second click on the now-off button starts no new
        ' Excel.
        Dim excel As Excel.Application = xlApp
        Click(form, "xlstart_btn")
        Assert.Same(excel, xlApp)
        form.Close()
    End Sub

    <Fact>
    Public Sub TheSplitStopsAtTwoOrEightTenthsAndTurnsTheButtonOff()
        Dim form As MainForm = Open(1)
        Click(form, "xlstart_btn")
        ' Two steps down are allowed; the third click is refused and the width stays the same. Six
        ' larger clicks then bring the form to 0.8 of CoursewareWidth, which turns larger off and
        ' smaller back on.
        For i As Integer = 1 To 2
            Assert.Equal("images/xl_smaller_btn.png", Element(form, "xl_smaller_btn").GetAttribute("src"))
            Click(form, "xl_smaller_btn")
        Next
        Assert.Equal("images/xl_smaller_btn_off.png", Element(form, "xl_smaller_btn").GetAttribute("src"))
        Dim width As Integer = form.Width
        Click(form, "xl_smaller_btn")
        Assert.Equal(width, form.Width)
        For i As Integer = 1 To 6
            Click(form, "xl_larger_btn")
        Next
        Assert.Equal(CInt(CoursewareWidth * 0.8), form.Width)
        Assert.Equal("images/xl_larger_btn_off.png", Element(form, "xl_larger_btn").GetAttribute("src"))
        Assert.Equal("images/xl_smaller_btn.png", Element(form, "xl_smaller_btn").GetAttribute("src"))
        form.Close()
    End Sub

    <Fact>
    Public Sub SmallerStopsOnceASideIsBelow400()
        Dim form As MainForm = Open(1)
        Click(form, "answer_btn")
        Click(form, "movie_btn")
        For Each window As Form In New Form() {AnswerShowingForm, MovieShowingForm}
            Dim button As Control = window.Controls("smallerBtnPB")
            ' Presses continue until either side drops below 400; after that, a further press
            ' leaves the size unchanged.
            Do While window.Height >= 400 And window.Width >= 400
                Press(button)
            Loop
            Dim size As Drawing.Size = window.Size
            Press(button)
            Assert.Equal(size, window.Size)
            Press(window.Controls("closeBtnPB"))
        Next
        ' Restoring the shared sizes changed by the presses lets later tests open these windows at
        ' 832x692 again.
        AnswerFormHeight = 692
        AnswerFormWidth = 832
        MovieFormHeight = 692
        MovieFormWidth = 832
        form.Close()
    End Sub

    <Fact>
    Public Sub AWindowClosedWithoutItsButtonOrWhileTheHistoryFailsClosesAndClearsItsFlag()
        Dim form As MainForm = Open(1)
        ' Alt+F4 and the window manager's close button reach the window as Close.
        Click(form, "answer_btn")
        ' Calling Close directly, rather than pressing the close button, must still clear the flag
        ' and log "c".
        AnswerShowingForm.Close()
        Assert.False(AnswerShowing)
        Assert.EndsWith("lesson=1&text_window=c" & vbLf, History())
        Click(form, "movie_btn")
        MovieShowingForm.Close()
        Assert.False(MovieShowing)
        Assert.EndsWith("lesson=1&movie_window=c" & vbLf, History())
        Click(form, "answer_btn")
        Click(form, "movie_btn")
        ' Typing as Object lets late binding reach InsertHistoryURL.
        For Each window As Object In New Form() {AnswerShowingForm, MovieShowingForm}
            ' Pointing at a missing page makes the history write fail, yet the window must still
            ' be disposed.
            window.InsertHistoryURL = "http://www.courseware.example/try_master_xl2003/missing.php?lesson=1"
            Press(window.Controls("closeBtnPB"))
            Assert.True(window.IsDisposed)
        Next
        Assert.False(AnswerShowing Or MovieShowing)
        form.Close()
    End Sub

    <Fact>
    Public Sub StartExcelDispositionRunsAgainstTheExcelStandIn()
        Dim form As MainForm = Open()
        Dim excel As Excel.Application = Nothing
        ' excel starts as Nothing, so the method must assign it before its Top can be read.
        form.StartExcelDisposition(excel, Nothing)
        Assert.Equal(CDbl(CoursewareTop), excel.Top)
        Assert.Equal(CInt(CoursewareWidth / 3), form.Width)
        form.Close()
    End Sub

End Class
