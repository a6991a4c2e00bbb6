<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class SettingForm
    Inherits System.Windows.Forms.Form

    'フォームがコンポーネントの一覧をクリーンアップするために dispose をオーバーライドします。
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing AndAlso components IsNot Nothing Then
            components.Dispose()
        End If
        MyBase.Dispose(disposing)
    End Sub

    'Windows フォーム デザイナーで必要です。
    Private components As System.ComponentModel.IContainer

    '注意: 以下のプロシージャは Windows フォーム デザイナーで必要です。
    'Windows フォーム デザイナーを使用して変更できます。  
    'コード エディターを使って変更しないでください。
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(SettingForm))
        Me.GroupBox1 = New System.Windows.Forms.GroupBox()
        Me.LocGB = New System.Windows.Forms.GroupBox()
        Me.RightBottomRB = New System.Windows.Forms.RadioButton()
        Me.RightTopRB = New System.Windows.Forms.RadioButton()
        Me.LeftBottomRB = New System.Windows.Forms.RadioButton()
        Me.LeftTopRB = New System.Windows.Forms.RadioButton()
        Me.CenterRB = New System.Windows.Forms.RadioButton()
        Me.GroupBox2 = New System.Windows.Forms.GroupBox()
        Me.DisplaySizeLbl = New System.Windows.Forms.Label()
        Me.CoursewareHeightTooSmall = New System.Windows.Forms.Label()
        Me.CoursewareWidthTooSmall = New System.Windows.Forms.Label()
        Me.Label13 = New System.Windows.Forms.Label()
        Me.UserCoursewareHeight = New System.Windows.Forms.TextBox()
        Me.Label12 = New System.Windows.Forms.Label()
        Me.UserCoursewareWidth = New System.Windows.Forms.TextBox()
        Me.user_courseware_size = New System.Windows.Forms.RadioButton()
        Me.normal_courseware_size = New System.Windows.Forms.RadioButton()
        Me.max_courseware_size = New System.Windows.Forms.RadioButton()
        Me.goCoverBtnPB = New System.Windows.Forms.PictureBox()
        Me.GroupBox1.SuspendLayout()
        Me.LocGB.SuspendLayout()
        Me.GroupBox2.SuspendLayout()
        CType(Me.goCoverBtnPB, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'GroupBox1
        '
        Me.GroupBox1.Controls.Add(Me.LocGB)
        Me.GroupBox1.Controls.Add(Me.GroupBox2)
        Me.GroupBox1.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.GroupBox1.Location = New System.Drawing.Point(21, 23)
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.Size = New System.Drawing.Size(581, 289)
        Me.GroupBox1.TabIndex = 43
        Me.GroupBox1.TabStop = False
        Me.GroupBox1.Text = "学習画面のサイズと位置"
        '
        'LocGB
        '
        Me.LocGB.Controls.Add(Me.RightBottomRB)
        Me.LocGB.Controls.Add(Me.RightTopRB)
        Me.LocGB.Controls.Add(Me.LeftBottomRB)
        Me.LocGB.Controls.Add(Me.LeftTopRB)
        Me.LocGB.Controls.Add(Me.CenterRB)
        Me.LocGB.Location = New System.Drawing.Point(16, 192)
        Me.LocGB.Name = "LocGB"
        Me.LocGB.Size = New System.Drawing.Size(256, 80)
        Me.LocGB.TabIndex = 10
        Me.LocGB.TabStop = False
        Me.LocGB.Text = "位置"
        '
        'RightBottomRB
        '
        Me.RightBottomRB.Location = New System.Drawing.Point(176, 56)
        Me.RightBottomRB.Name = "RightBottomRB"
        Me.RightBottomRB.Size = New System.Drawing.Size(55, 16)
        Me.RightBottomRB.TabIndex = 4
        Me.RightBottomRB.Text = "右下"
        '
        'RightTopRB
        '
        Me.RightTopRB.Location = New System.Drawing.Point(177, 16)
        Me.RightTopRB.Name = "RightTopRB"
        Me.RightTopRB.Size = New System.Drawing.Size(55, 16)
        Me.RightTopRB.TabIndex = 3
        Me.RightTopRB.Text = "右上"
        '
        'LeftBottomRB
        '
        Me.LeftBottomRB.Location = New System.Drawing.Point(42, 56)
        Me.LeftBottomRB.Name = "LeftBottomRB"
        Me.LeftBottomRB.Size = New System.Drawing.Size(55, 16)
        Me.LeftBottomRB.TabIndex = 2
        Me.LeftBottomRB.Text = "左下"
        '
        'LeftTopRB
        '
        Me.LeftTopRB.Location = New System.Drawing.Point(43, 16)
        Me.LeftTopRB.Name = "LeftTopRB"
        Me.LeftTopRB.Size = New System.Drawing.Size(55, 16)
        Me.LeftTopRB.TabIndex = 1
        Me.LeftTopRB.Text = "左上"
        '
        'CenterRB
        '
        Me.CenterRB.Location = New System.Drawing.Point(104, 40)
        Me.CenterRB.Name = "CenterRB"
        Me.CenterRB.Size = New System.Drawing.Size(55, 16)
        Me.CenterRB.TabIndex = 0
        Me.CenterRB.Text = "中央"
        '
        'GroupBox2
        '
        Me.GroupBox2.Controls.Add(Me.DisplaySizeLbl)
        Me.GroupBox2.Controls.Add(Me.CoursewareHeightTooSmall)
        Me.GroupBox2.Controls.Add(Me.CoursewareWidthTooSmall)
        Me.GroupBox2.Controls.Add(Me.Label13)
        Me.GroupBox2.Controls.Add(Me.UserCoursewareHeight)
        Me.GroupBox2.Controls.Add(Me.Label12)
        Me.GroupBox2.Controls.Add(Me.UserCoursewareWidth)
        Me.GroupBox2.Controls.Add(Me.user_courseware_size)
        Me.GroupBox2.Controls.Add(Me.normal_courseware_size)
        Me.GroupBox2.Controls.Add(Me.max_courseware_size)
        Me.GroupBox2.Location = New System.Drawing.Point(16, 24)
        Me.GroupBox2.Name = "GroupBox2"
        Me.GroupBox2.Size = New System.Drawing.Size(552, 160)
        Me.GroupBox2.TabIndex = 9
        Me.GroupBox2.TabStop = False
        Me.GroupBox2.Text = "画面サイズ"
        '
        'DisplaySizeLbl
        '
        Me.DisplaySizeLbl.Location = New System.Drawing.Point(16, 36)
        Me.DisplaySizeLbl.Name = "DisplaySizeLbl"
        Me.DisplaySizeLbl.Size = New System.Drawing.Size(371, 19)
        Me.DisplaySizeLbl.TabIndex = 18
        Me.DisplaySizeLbl.Text = "現在お使いのディスプレイの解像度：幅○○ピクセル・高さ○○ピクセル"
        '
        'CoursewareHeightTooSmall
        '
        Me.CoursewareHeightTooSmall.ForeColor = System.Drawing.Color.Red
        Me.CoursewareHeightTooSmall.Location = New System.Drawing.Point(408, 104)
        Me.CoursewareHeightTooSmall.Name = "CoursewareHeightTooSmall"
        Me.CoursewareHeightTooSmall.Size = New System.Drawing.Size(95, 15)
        Me.CoursewareHeightTooSmall.TabIndex = 17
        Me.CoursewareHeightTooSmall.Text = "値が小さすぎます"
        '
        'CoursewareWidthTooSmall
        '
        Me.CoursewareWidthTooSmall.ForeColor = System.Drawing.Color.Red
        Me.CoursewareWidthTooSmall.Location = New System.Drawing.Point(256, 104)
        Me.CoursewareWidthTooSmall.Name = "CoursewareWidthTooSmall"
        Me.CoursewareWidthTooSmall.Size = New System.Drawing.Size(95, 15)
        Me.CoursewareWidthTooSmall.TabIndex = 16
        Me.CoursewareWidthTooSmall.Text = "値が小さすぎます"
        '
        'Label13
        '
        Me.Label13.Location = New System.Drawing.Point(376, 129)
        Me.Label13.Name = "Label13"
        Me.Label13.Size = New System.Drawing.Size(33, 21)
        Me.Label13.TabIndex = 15
        Me.Label13.Text = "高さ："
        Me.Label13.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'UserCoursewareHeight
        '
        Me.UserCoursewareHeight.Location = New System.Drawing.Point(408, 127)
        Me.UserCoursewareHeight.Name = "UserCoursewareHeight"
        Me.UserCoursewareHeight.Size = New System.Drawing.Size(60, 19)
        Me.UserCoursewareHeight.TabIndex = 14
        '
        'Label12
        '
        Me.Label12.Location = New System.Drawing.Point(225, 128)
        Me.Label12.Name = "Label12"
        Me.Label12.Size = New System.Drawing.Size(30, 21)
        Me.Label12.TabIndex = 13
        Me.Label12.Text = "幅："
        Me.Label12.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'UserCoursewareWidth
        '
        Me.UserCoursewareWidth.Location = New System.Drawing.Point(254, 126)
        Me.UserCoursewareWidth.Name = "UserCoursewareWidth"
        Me.UserCoursewareWidth.Size = New System.Drawing.Size(60, 19)
        Me.UserCoursewareWidth.TabIndex = 12
        '
        'user_courseware_size
        '
        Me.user_courseware_size.Location = New System.Drawing.Point(16, 125)
        Me.user_courseware_size.Name = "user_courseware_size"
        Me.user_courseware_size.Size = New System.Drawing.Size(202, 18)
        Me.user_courseware_size.TabIndex = 11
        Me.user_courseware_size.Text = "右のように画面サイズを指定する"
        '
        'normal_courseware_size
        '
        Me.normal_courseware_size.Location = New System.Drawing.Point(16, 64)
        Me.normal_courseware_size.Name = "normal_courseware_size"
        Me.normal_courseware_size.Size = New System.Drawing.Size(399, 18)
        Me.normal_courseware_size.TabIndex = 9
        Me.normal_courseware_size.Text = "画面サイズを幅1024ピクセル、高さ768ピクセルにする"
        '
        'max_courseware_size
        '
        Me.max_courseware_size.Location = New System.Drawing.Point(16, 96)
        Me.max_courseware_size.Name = "max_courseware_size"
        Me.max_courseware_size.Size = New System.Drawing.Size(198, 18)
        Me.max_courseware_size.TabIndex = 10
        Me.max_courseware_size.Text = "画面サイズをディスプレイ全体にする"
        '
        'goCoverBtnPB
        '
        Me.goCoverBtnPB.Image = CType(resources.GetObject("goCoverBtnPB.Image"), System.Drawing.Image)
        Me.goCoverBtnPB.Location = New System.Drawing.Point(498, 331)
        Me.goCoverBtnPB.Name = "goCoverBtnPB"
        Me.goCoverBtnPB.Size = New System.Drawing.Size(104, 26)
        Me.goCoverBtnPB.TabIndex = 134
        Me.goCoverBtnPB.TabStop = False
        '
        'SettingForm
        '
        Me.AutoScaleBaseSize = New System.Drawing.Size(5, 12)
        Me.BackColor = System.Drawing.Color.White
        Me.ClientSize = New System.Drawing.Size(620, 368)
        Me.ControlBox = False
        Me.Controls.Add(Me.goCoverBtnPB)
        Me.Controls.Add(Me.GroupBox1)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.Fixed3D
        Me.Name = "SettingForm"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.Manual
        Me.Text = "設定"
        Me.GroupBox1.ResumeLayout(False)
        Me.LocGB.ResumeLayout(False)
        Me.GroupBox2.ResumeLayout(False)
        Me.GroupBox2.PerformLayout()
        CType(Me.goCoverBtnPB, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents GroupBox1 As System.Windows.Forms.GroupBox
    Friend WithEvents GroupBox2 As System.Windows.Forms.GroupBox
    Friend WithEvents DisplaySizeLbl As System.Windows.Forms.Label
    Friend WithEvents CoursewareHeightTooSmall As System.Windows.Forms.Label
    Friend WithEvents CoursewareWidthTooSmall As System.Windows.Forms.Label
    Friend WithEvents Label13 As System.Windows.Forms.Label
    Friend WithEvents UserCoursewareHeight As System.Windows.Forms.TextBox
    Friend WithEvents Label12 As System.Windows.Forms.Label
    Friend WithEvents UserCoursewareWidth As System.Windows.Forms.TextBox
    Friend WithEvents user_courseware_size As System.Windows.Forms.RadioButton
    Friend WithEvents normal_courseware_size As System.Windows.Forms.RadioButton
    Friend WithEvents max_courseware_size As System.Windows.Forms.RadioButton
    Friend WithEvents RightBottomRB As System.Windows.Forms.RadioButton
    Friend WithEvents RightTopRB As System.Windows.Forms.RadioButton
    Friend WithEvents LeftBottomRB As System.Windows.Forms.RadioButton
    Friend WithEvents LeftTopRB As System.Windows.Forms.RadioButton
    Friend WithEvents CenterRB As System.Windows.Forms.RadioButton
    Friend WithEvents LocGB As System.Windows.Forms.GroupBox
    Friend WithEvents goCoverBtnPB As System.Windows.Forms.PictureBox
End Class
