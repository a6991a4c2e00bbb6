' Holds the program-wide state of the courseware as public module fields, and starts the program
' by running MainForm. Module1 is a module, so every form reads and writes one shared copy of
' these fields without qualifying them. A value one form sets, such as a movie window size or a
' loaded data array, is what the next form sees. The Excel interop fields hold the live
' application, workbook and sheet objects. The Showing flags and ShowingForm references record
' whether a movie or answer window is open and which instance it is; MovieForm sets and clears its
' own pair.
Imports Microsoft.Office.Interop
Imports System.Windows.Forms

Module Module1

    ' ----------------------------------------------------------------------------
    ' 変数・定数宣言等
    ' ----------------------------------------------------------------------------

    ' コース名及び教材名に関する定数
    Public CoursewareTitle As String = "ためしてわかるExcel 2003" 'テスト用
    Public CoursewareHeight As Integer = 736
    Public CoursewareWidth As Integer = 1024
    Public CoursewareTop As Integer = 0               ' 左上原点の x,y 座標
    Public CoursewareLeft As Integer = 0           ' 左上原点の x,y 座標
    Public CoursewareLocType As String = ""           ' 変数 CoursewareTop, CoursewareLeft のタイプを表す / 空白、"center", "mouse"
    Public CoursewareSizeType As String    ' CoursewareHeight, CoursewareWidthに関するコメント

    Public WindowTop As Integer
    Public WindowLeft As Integer

    ' Mofidied 2007/8/26 (Sun)
    ' DataFilesFolderPathはFolderの変数名として使用した名残
    ' 実際にはファイルのパス名を格納する変数である。しかも、教材ごとに異なっている。
    ' EXCEL2003教材(TryMasterXL)については、DataFilesFolderPathは、スタートアップフォルダのShortcutファイルのパス名に
    ' 依存する。したがって、コードのソース内部で決定づけられるものではない。
    Public DataFilesFolderPath As String

    Public Debug As Boolean = True
    Public tryMasterMOSExcelFolderName As String = "sekai1MOSExcel"
    '-- GetItemNames関連のpulic変数宣言
    Public ItemNames(30) As String
    Public NumItemNames As Integer

    '-- GetTaskStudyProgressData関連のpublic変数定義
    Public LinesOfTaskData(2000) As String
    Public TaskNum As Integer
    Public ItemNum As Integer
    Public NumLinesOfTaskData As Integer

    '-- GetTemplateData関連のpublic変数定義
    Public LinesOfTemplateData(2000) As String
    Public NumLinesOfTemplateData As Integer

    '-- GetTrialExamData関連のpublic変数定義
    Public LinesOfTrialExamData(2000) As String
    Public TrialExamNum As Integer
    Public TrialProbNum As Integer
    Public NumLinesOfTrialExamData As Integer

    '-- GetTaskProgressData関連のpublic変数定義
    Public TaskStudyProgressData(24) As String
    ''' <summary>
    ''' Starts False, so the progress data counts as not yet loaded until code sets this flag.
    ''' </summary>
    Public TaskStudyProgressDataLoaded As Boolean = False
    Public NumTaskStudyProgressData As Integer
    Public Const MaxNumTaskStudyProgressData As Integer = 24
    Public Const NumTasks As Integer = 24 ' 1コマの動画から次の動画に移る場合、フォームをload and show させるパターンに応用

    '-- GetTrialExamScoreData関連のpublic変数定義
    Public PreTestScoreDescription(10, 10) As String
    Public PreTestScore(10, 10) As Integer
    Public TrialExamScoreDescription(20, 4) As String
    Public TrialExamScore(20, 4) As Integer
    Public ExamScores(7) As Integer
    Public RandomTrialExamNum As Integer = 5

    Public displayPretestScoreBtnDisabled As Boolean
    Public proceedToTaskStudyBtnDisabled As Boolean
    Public displayLast20TrialExamScoreBtnDisabled As Boolean

    ' --- SettingDataに関する変数・定数宣言
    Public SettingData(10) As String
    Public NumSettingData As Integer

    ' --- GetRecentTaskInfoに関する変数・定数宣言
    Public RecentTaskNum As Integer
    Public RecentItemNum As Integer

    ' --- GetRecentTrialExamInfo に関する変数・定数宣言
    Public TaskStudyOrTrialExam As Boolean
    Public RecentTrialExamNum As Integer

    ' Excel Section

    Public ExcelHwnd As IntPtr
    Public xlApp As Excel.Application
    Public xlAppCaption As String
    Public xlBook As Excel.Workbook
    Public xlSheet As Excel.Worksheet
    ''' <summary>
    ''' Starts at -1, a value no real sheet count can take.
    ''' </summary>
    Public SheetsInNewWorkbook As Integer = -1

    ' MovieForm Section
    Public MovieShowing As Boolean = False
    ''' <summary>
    ''' Refers to the MovieForm that is open, or Nothing. MovieForm sets it in Load and clears it
    ''' when it closes. Its FormClosed handler checks this with Is Me, so only one close report is
    ''' sent.
    ''' </summary>
    Public MovieShowingForm As MovieForm
    Public Const DefaultFormHeight As Integer = 692
    Public Const DefaultFormWidth As Integer = 832
    ' 動画の大きさの初期値を設定するコード、トライマスター Main モジュールに記述 2007/8/12
    Public MovieFormHeight As Integer = DefaultFormHeight
    Public MovieFormWidth As Integer = DefaultFormWidth

    ' AnswerForm Section
    ' テンプレートの大きさ初期値を設定するコード、トライマスター Main モジュールに記述 2007/8/12
    Public AnswerShowing As Boolean = False
    ''' <summary>
    ''' The answer window starts at the same 692 by 832 default as the movie window.
    ''' </summary>
    Public AnswerFormHeight As Integer = DefaultFormHeight
    Public AnswerFormWidth As Integer = DefaultFormWidth

    Public AnswerShowingForm As AnswerForm

    ' Descriptions and Tips
    Public DescriptionShowing As Boolean = False
    Public TipsShowing As Boolean = False

    ' Description と Tips それぞれの Form のサイズ default との設定
    Public DescriptionWidth As Integer = 800
    Public DescriptionHeight As Integer = 600
    Public TipsWidth As Integer = 800
    Public TipsHeight As Integer = 600

    '============================================================================
    ' 04/06/2011 Added. 
    Public Encryption As Boolean = True
    '============================================================================

    ' ----------------------------------------------------------------------------
    ' 教材プログラム起動エントリーポイント
    ' ----------------------------------------------------------------------------
    Sub Main()
        ' Application.Run blocks until MainForm closes; when it returns, Main ends and the program
        ' exits.
        Application.Run(New MainForm())
    End Sub

    ''' <summary>
    ''' Holds 24 task titles, matching NumTasks; as an array literal it is indexed 0 to 23.
    ''' </summary>
    Public TaskName As String() = { _
        "セルコンテンツの入力と編集", _
        "特定セルコンテンツの選択", _
        "関連のある情報の検索、選択、および挿入", _
        "画像の挿入および配置とサイズの設定", _
        "[オートフィルタ]を使用したリストのフィルタ処理 ", _
        "データの並べ替え", _
        "数式の挿入と変更", _
        "統計関数、日付/時刻関数、財務関数、および論理関数の使用", _
        "ﾜｰｸｼｰﾄのﾃﾞｰﾀをもとにした図表とｸﾞﾗﾌの作成、変更、および配置", _
        "セル書式の設定と変更", _
        "スタイルの設定と変更", _
        "行と列の書式の変更", _
        "ワークシートの書式設定", _
        "コメントの挿入、表示、および編集", _
        "テンプレートを使用した新規ブックの作成", _
        "セルの挿入、削除、および移動", _
        "ハイパーリンクの作成と変更", _
        "ワークシートの整理", _
        "他のビューでのデータのプレビュー", _
        "ウィンドウレイアウトのカスタマイズ", _
        "ページ設定", _
        "データの印刷", _
        "フォルダを使用したブックの整理", _
        "適切な形式でデータを保存する操作" _
    }

End Module
