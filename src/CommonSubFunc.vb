''' <summary>
''' Procedures shared by the forms: the courseware's size and position, building and grading the
''' lesson's workbook, and quitting. The state lives in Module1's fields.
''' </summary>
Module CommonSubFunc

    ' 設定ファイル：1行目から順に サイズの種類, 幅, 高さ, 位置の種類
    Private ReadOnly Property SettingFilePath() As String
        Get
            ' The settings file sits in a TryMasterXL folder under the user's application-data
            ' folder, one value per line in the order given above.
            Return IO.Path.Combine(Environment.GetFolderPath(Environment.SpecialFolder.ApplicationData), "TryMasterXL", "setting.txt")
        End Get
    End Property

    ' ----------------------------------------------------------------------------
    ' 起動時に設定ファイルを読み、学習画面のサイズと位置を決める
    ' ----------------------------------------------------------------------------
    Public Sub Initialization()
        ' Defaults: size "n", centred at "0". Any entry the file does not supply keeps these
        ' values, and width and height stay empty.
        SettingData(0) = "n"
        SettingData(1) = ""
        SettingData(2) = ""
        SettingData(3) = "0"
        NumSettingData = 0
        If IO.File.Exists(SettingFilePath) Then
            For Each line As String In IO.File.ReadAllLines(SettingFilePath)
                ' At most eleven lines are copied, into indices 0 to 10. Only the first four are
                ' used below.
                If NumSettingData > 10 Then Exit For
                SettingData(NumSettingData) = line
                NumSettingData = NumSettingData + 1
            Next
        End If
        ApplyCoursewareSize(SettingData(0), SettingData(1), SettingData(2), SettingData(3))
    End Sub

    ' ----------------------------------------------------------------------------
    ' サイズの種類 "n"：1024x768, "m"：ディスプレイ全体, "u"：指定の幅と高さ
    ' 位置の種類 "0"：中央, "1"：左上, "2"：右上, "3"：左下, "4"：右下
    ' ----------------------------------------------------------------------------
    Public Sub SetCoursewareSize(ByVal sizeType As String, ByVal width As String, ByVal height As String, ByVal locType As String)
        ApplyCoursewareSize(sizeType, width, height, locType)
        ' File.WriteAllLines fails when the folder is missing, so the folder is created first. The
        ' window values were already applied above, so they change even if saving then fails.
        IO.Directory.CreateDirectory(IO.Path.GetDirectoryName(SettingFilePath))
        IO.File.WriteAllLines(SettingFilePath, New String() {sizeType, width, height, locType})
    End Sub

    Private Sub ApplyCoursewareSize(ByVal sizeType As String, ByVal width As String, ByVal height As String, ByVal locType As String)
        Dim area As System.Drawing.Rectangle = Screen.PrimaryScreen.WorkingArea
        CoursewareSizeType = sizeType
        CoursewareLocType = locType
        If sizeType = "m" Then
            CoursewareWidth = area.Width
            CoursewareHeight = area.Height
        ElseIf sizeType = "u" Then
            ' Val reads a leading number: "1100" gives 1100, and text that starts with no digit
            ' gives 0.
            CoursewareWidth = Val(width)
            CoursewareHeight = Val(height)
        Else
            CoursewareWidth = 1024
            CoursewareHeight = 768
        End If

        If locType = "1" Or locType = "3" Then
            CoursewareLeft = area.Left
        ElseIf locType = "2" Or locType = "4" Then
            CoursewareLeft = area.Right - CoursewareWidth
        Else
            ' Any position not listed, not only "0", centres with integer division. A 1024-wide
            ' window on a 1920-wide area at 0 gets left (1920-1024)\2 = 448. Position "4" with
            ' width 1100 would give 1920-1100 = 820.
            CoursewareLeft = area.Left + (area.Width - CoursewareWidth) \ 2
        End If
        If locType = "1" Or locType = "2" Then
            CoursewareTop = area.Top
        ElseIf locType = "3" Or locType = "4" Then
            CoursewareTop = area.Bottom - CoursewareHeight
        Else
            CoursewareTop = area.Top + (area.Height - CoursewareHeight) \ 2
        End If
    End Sub

    ' 画面を描きながら ms ミリ秒待つ
    Public Sub Wait(ByVal ms As Integer)
        Dim endTime As DateTime = DateTime.Now.AddMilliseconds(ms)
        Do While DateTime.Now < endTime
            ' DoEvents keeps the forms painting and lets other event handlers run during the wait.
            ' The short sleep keeps the loop from spinning the CPU.
            Application.DoEvents()
            System.Threading.Thread.Sleep(10)
        Loop
    End Sub

    ' ----------------------------------------------------------------------------
    ' 問題のブックを作る。1行が1セル：「セル|値」または「セル|値|表示形式」、"=" で始まる値は数式
    ' ----------------------------------------------------------------------------
    Public Sub MakeXLBook(ByVal lineCount As Integer, ByVal arrLine() As String)
        ' This is set before Add so the new workbook gets one sheet. The setting stays on the
        ' Excel application afterwards.
        xlApp.SheetsInNewWorkbook = 1
        xlBook = xlApp.Workbooks.Add()
        xlSheet = xlBook.Worksheets(1)
        For i As Integer = 0 To lineCount - 1
            ' This strips a trailing Cr left when lines are split on line feeds, and skips lines
            ' whose cell part is blank. "B3|1500|#,##0" puts 1500 in B3 with the format #,##0.
            Dim item() As String = arrLine(i).TrimEnd(ControlChars.Cr).Split("|"c)
            If item(0).Trim() <> "" Then
                If item(1).StartsWith("=") Then
                    xlSheet.Range(item(0)).Formula = item(1)
                Else
                    xlSheet.Range(item(0)).Value = item(1)
                End If
                If item.Length >= 3 Then xlSheet.Range(item(0)).NumberFormat = item(2)
            End If
        Next i
        xlApp.Visible = True
    End Sub

    ' ----------------------------------------------------------------------------
    ' 採点。1行が1つのチェック：「セル|value/formula/format|正解|メッセージ」
    ' ErrorCnt は最後のチェックの番号（0 から）を返す
    ' ----------------------------------------------------------------------------
    Public Sub Grade(ByVal lineCount As Integer, ByVal arrLine() As String, ByRef ErrorCnt As Integer, ByVal ans() As Boolean, ByVal ErrorMsgs() As String)
        ' The count starts at -1 so the first check gets index 0. It ends as the number of checks
        ' minus one, or -1 if there are none. ans and ErrorMsgs need a slot for each nonblank
        ' line.
        ErrorCnt = -1
        For i As Integer = 0 To lineCount - 1
            Dim item() As String = arrLine(i).TrimEnd(ControlChars.Cr).Split("|"c)
            If item(0).Trim() <> "" Then
                Dim cell As Excel.Range = xlSheet.Range(item(0))
                Dim actual As String
                ' The second field picks what is read, and any other word reads the value. A check
                ' passes only on an exact string match with the third field.
                If item(1) = "formula" Then
                    actual = CStr(cell.Formula)
                ElseIf item(1) = "format" Then
                    actual = cell.NumberFormat
                Else
                    ' An empty cell gives Nothing, which VB's = treats as equal to an empty
                    ' answer.
                    actual = CStr(cell.Value)
                End If
                ErrorCnt = ErrorCnt + 1
                ans(ErrorCnt) = (actual = item(2))
                ErrorMsgs(ErrorCnt) = item(3)
            End If
        Next i
    End Sub

    ' ----------------------------------------------------------------------------
    ' 教材の終了：開いている動画・解説の画面を閉じ、Excel への参照を放す
    ' ----------------------------------------------------------------------------
    Public Sub QuitCourseWare()
        ' Only windows whose flags say they are open are closed. Flags and references are then
        ' reset, so later code finds no open window.
        If MovieShowing Then MovieShowingForm.Close()
        If AnswerShowing Then AnswerShowingForm.Close()
        MovieShowing = False
        AnswerShowing = False
        MovieShowingForm = Nothing
        AnswerShowingForm = Nothing
        ' Setting these to Nothing only drops the module's references; nothing here calls Quit on
        ' Excel.
        xlApp = Nothing
        xlBook = Nothing
        xlSheet = Nothing
    End Sub

End Module
