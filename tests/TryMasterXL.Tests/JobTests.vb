<Assembly: CollectionBehavior(DisableTestParallelization:=True)>

''' <summary>One test a job of the courseware, run the way a user does.</summary>
Public Class JobTests

    <Fact>
    Public Sub StartSizesTheWindowFromTheSavedSettingsAndOpensTheLoginPage()
        ' Folder is the application-data folder the program reads because Courseware sets
        ' XDG_CONFIG_HOME to it. A "u" file with corner "1" must give a 1100x800 window at the
        ' work area's top-left.
        IO.Directory.CreateDirectory(IO.Path.Combine(Folder, "TryMasterXL"))
        IO.File.WriteAllLines(IO.Path.Combine(Folder, "TryMasterXL", "setting.txt"), {"u", "1100", "800", "1"})
        Dim form As MainForm = Open()
        Dim area As Drawing.Rectangle = Screen.PrimaryScreen.WorkingArea
        Assert.Equal(New Drawing.Rectangle(area.Left, area.Top, 1100, 800), form.Bounds)
        Assert.Equal("http://www.courseware.example/try_master_xl2003/login.php", form.WebBrowser1.Url.ToString())
        form.Close()
    End Sub

    <Fact>
    Public Sub OpeningALessonClosesItsWindowsQuitsExcelAndShowsTitleAndQuestion()
        Dim form As MainForm = Open(1)
        Click(form, "xlstart_btn")
        Click(form, "answer_btn")
        ' The object is kept before navigating because reopening the lesson is expected to clear
        ' xlApp. Its Visible turning false matches what Quit does in the Excel classes these tests
        ' use.
        Dim excel As Object = xlApp
        form.WebBrowser1.Navigate(LessonUrl & 1)
        Assert.False(AnswerShowing)
        Assert.Null(xlApp)
        Assert.False(excel.Visible)
        Assert.Equal("合計を求める", Element(form, "title").InnerText)
        Assert.Equal("セルB4に、B1からB3の合計を求める数式を入力してください。表示形式は桁区切りスタイルにします。", Element(form, "prob").InnerText)
        form.Close()
    End Sub

    <Fact>
    Public Sub StartingExcelBuildsTheWorkbookSplitsTheScreenAndTurnsTheButtonOff()
        Dim form As MainForm = Open(1)
        Click(form, "xlstart_btn")
        ' Values are compared as strings because the Excel classes used here keep them as they
        ' were set.
        Assert.Equal("1200", xlSheet.Range("B1").Value)
        Assert.Equal("#,##0", xlSheet.Range("B3").NumberFormat)
        Assert.True(xlApp.Visible)
        Dim shown As New List(Of String)
        For i As Integer = 1 To xlApp.CommandBars.Count
            If xlApp.CommandBars.Item(i).Visible Then shown.Add(xlApp.CommandBars.Item(i).NameLocal)
        Next
        Assert.Equal({"標準", "書式設定"}, shown)
        ' This checks the 4:6 split. At a courseware width of 1024 the window gets CInt(409.6) =
        ' 410 pixels, and Excel gets 1024 * 72 / 96 * 6 / 10 = 460.8, in points at 72 per 96
        ' pixels.
        Assert.Equal(CInt(CoursewareWidth * 4 / 10), form.Width)
        Assert.Equal(CoursewareWidth * 72 / 96 * 6 / 10, xlApp.Width)
        Assert.Equal("images/xlstart_btn_off.png", Element(form, "xlstart_btn").GetAttribute("src"))
        form.Close()
    End Sub

    <Fact>
    Public Sub GradingListsEachCheckAndSendsTheResult()
        Dim form As MainForm = Open(1)
        Click(form, "xlstart_btn")
        ' Grade compares strings exactly, so the formula and format set here must match the
        ' lesson's answers character for character.
        xlSheet.Range("B4").Formula = "=SUM(B1:B3)"
        xlSheet.Range("B4").NumberFormat = "#,##0"
        Click(form, "score_btn")
        Dim score As String = Element(form, "score").InnerHtml
        Assert.Contains("(1)<dt><dd>○ ", score)
        Assert.Contains("(3)<dt><dd>○ ", score)
        Assert.DoesNotContain("×", score)
        ' The history line is what insert_history received. "111" is expected when every check
        ' passes.
        Assert.Contains("lesson=1&answer=2&answers=111&answers_desc=11.0@!|@!|@!|", History())
        form.Close()
    End Sub

    <Fact>
    Public Sub HintShowsTheHintText()
        Dim form As MainForm = Open(1)
        Click(form, "hint_btn")
        Assert.Equal("SUM関数を使います。表示形式は[桁区切りスタイル]ボタンで設定します。", Element(form, "hint").InnerText)
        form.Close()
    End Sub

    <Fact>
    Public Sub AnswerWindowListsTheStepsReportsOpenAndCloseAndResizes()
        Dim form As MainForm = Open(1)
        Click(form, "answer_btn")
        Dim answer As AnswerForm = AnswerShowingForm
        Assert.Equal("合計の求め方<OL><li>セルB4を選択します。</li><li>[オートSUM]ボタンをクリックし、Enterキーを押します。</li><li>[桁区切りスタイル]ボタンをクリックします。</li></OL>", answer.WebBrowser1.DocumentText)
        ' EndsWith looks only at the newest history line: "o" when the window opens, "c" when it
        ' closes.
        Assert.EndsWith("lesson=1&text_window=o" & vbLf, History())
        Dim height As Integer = answer.Height
        ' Press calls OnMouseDown and OnMouseUp through reflection, so these buttons must act on
        ' the mouse rather than on Click.
        Press(answer.largerBtnPB)
        Assert.True(answer.Height > height)
        Assert.Equal(answer.Height, AnswerFormHeight)
        Press(answer.normalBtnPB)
        Assert.Equal(New Drawing.Size(832, 692), answer.Size)
        Press(answer.smallerBtnPB)
        Assert.True(answer.Height < 692)
        Press(answer.closeBtnPB)
        Assert.True(answer.IsDisposed)
        Assert.False(AnswerShowing)
        Assert.EndsWith("lesson=1&text_window=c" & vbLf, History())
        ' AnswerFormHeight and AnswerFormWidth are shared module fields that outlive this window.
        ' They are put back to the normal 832x692 for later tests in the same process.
        AnswerFormHeight = 692
        AnswerFormWidth = 832
        form.Close()
    End Sub

    <Fact>
    Public Sub MovieWindowLoadsTheUsersMovieReportsOpenAndCloseAndResizes()
        Dim form As MainForm = Open(1)
        Click(form, "movie_btn")
        Dim movie As MovieForm = MovieShowingForm
        Assert.Equal("http://www.courseware.example/try_master_xl2003/movies/wns/lesson1.swf", movie.AxShockwaveFlash1.Movie)
        ' LoadMovie sets Playing to false in the Flash control used here, so true means Play came
        ' after loading.
        Assert.True(movie.AxShockwaveFlash1.Playing)
        Assert.EndsWith("lesson=1&movie_window=o" & vbLf, History())
        Dim width As Integer = movie.Width
        Press(movie.largerBtnPB)
        Assert.True(movie.Width > width)
        Assert.Equal(movie.Width, MovieFormWidth)
        Press(movie.normalBtnPB)
        Assert.Equal(New Drawing.Size(832, 692), movie.Size)
        Press(movie.smallerBtnPB)
        Assert.True(movie.Width < 832)
        Press(movie.closeBtnPB)
        Assert.True(movie.IsDisposed)
        Assert.False(MovieShowing)
        Assert.EndsWith("lesson=1&movie_window=c" & vbLf, History())
        ' This restores the shared movie size that the presses above changed.
        MovieFormHeight = 692
        MovieFormWidth = 832
        form.Close()
    End Sub

    <Fact>
    Public Sub ResetQuitsExcelAndStartsItWithAFreshWorkbook()
        Dim form As MainForm = Open(1)
        Click(form, "xlstart_btn")
        Dim excel As Object = xlApp
        ' B4 gets a value that the fresh workbook must not carry over, while B1 must come back
        ' from the lesson's data.
        xlSheet.Range("B4").Value = "3500"
        Click(form, "reset_btn")
        Assert.False(excel.Visible)
        Assert.NotSame(excel, xlApp)
        Assert.Null(xlSheet.Range("B4").Value)
        Assert.Equal("1200", xlSheet.Range("B1").Value)
        form.Close()
    End Sub

    <Fact>
    Public Sub NarrowerAndWiderMoveTheSplitByATenth()
        Dim form As MainForm = Open(1)
        Click(form, "xlstart_btn")
        Click(form, "xl_larger_btn")
        ' Starting from 4:6, one xl_larger_btn click gives 5:5, and two xl_smaller_btn clicks then
        ' give 3:7. Excel's width is a Double in points, so it is compared to six decimals.
        Assert.Equal(CInt(CoursewareWidth * 0.5), form.Width)
        Assert.Equal(CoursewareWidth * 72 / 96 * 0.5, xlApp.Width, 6)
        Click(form, "xl_smaller_btn")
        Click(form, "xl_smaller_btn")
        Assert.Equal(CInt(CoursewareWidth * 0.3), form.Width)
        Assert.Equal(CoursewareWidth * 72 / 96 * 0.7, xlApp.Width, 6)
        form.Close()
    End Sub

    <Fact>
    Public Sub QuitQuitsExcelAndClosesTheCourseware()
        Dim form As MainForm = Open(1)
        Click(form, "xlstart_btn")
        Click(form, "movie_btn")
        Dim excel As Object = xlApp
        Dim movie As MovieForm = MovieShowingForm
        Click(form, "quit_btn")
        Assert.False(excel.Visible)
        ' MakeXLBook set SheetsInNewWorkbook to 1. Quitting is expected to restore 3, the starting
        ' value in the Excel classes used here.
        Assert.Equal(3, excel.SheetsInNewWorkbook)
        Assert.Null(xlApp)
        Assert.True(movie.IsDisposed)
        Assert.False(MovieShowing)
        Assert.True(form.IsDisposed)
    End Sub

    <Fact>
    Public Sub SettingsDialogSavesTheTypedSizeAndCornerAndTheWindowTakesThem()
        Dim form As MainForm = Open()
        ' The menu item is expected to block until the dialog closes, so a timer tick drives the
        ' dialog from inside its message loop.
        Dim timer As New Timer() With {.Interval = 50}
        Dim clickable As Boolean
        AddHandler timer.Tick,
            Sub()
                timer.Stop()
                Dim dialog As SettingForm = Application.OpenForms.OfType(Of SettingForm)().Single()
                ' This records whether goCover lies within the dialog's client area, where a user
                ' could click it.
                clickable = dialog.ClientRectangle.Contains(dialog.goCoverBtnPB.Bounds)
                dialog.user_courseware_size.Checked = True
                dialog.UserCoursewareWidth.Text = "800"
                ' A width of 800 must show the too-small warning before the accepted 1100 is
                ' typed.
                Assert.True(dialog.CoursewareWidthTooSmall.Visible)
                dialog.UserCoursewareWidth.Text = "1100"
                dialog.UserCoursewareHeight.Text = "800"
                dialog.RightBottomRB.Checked = True
                Press(dialog.goCoverBtnPB)
            End Sub
        timer.Start()
        form.SettingToolStripMenuItem.PerformClick()
        Assert.True(clickable, "goCover lies outside the dialog's client area")
        Dim area As Drawing.Rectangle = Screen.PrimaryScreen.WorkingArea
        ' Corner "4" is bottom-right: left = area.Right - 1100 and top = area.Bottom - 800. The
        ' file holds the four values in the order Initialization reads them.
        Assert.Equal(New Drawing.Rectangle(area.Right - 1100, area.Bottom - 800, 1100, 800), form.Bounds)
        Assert.Equal({"u", "1100", "800", "4"}, IO.File.ReadAllLines(IO.Path.Combine(Folder, "TryMasterXL", "setting.txt")))
        form.Close()
        ' Clearing the size type and rerunning Initialization shows the values come back from the
        ' saved file, not from leftover fields.
        CoursewareSizeType = Nothing
        Initialization()
        Assert.Equal("u", CoursewareSizeType)
        Assert.Equal(area.Right - 1100, CoursewareLeft)
    End Sub

End Class
