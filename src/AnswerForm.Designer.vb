<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class AnswerForm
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

    Friend WithEvents ColorDialog1 As System.Windows.Forms.ColorDialog
    Friend WithEvents largerBtnPB As System.Windows.Forms.PictureBox
    Friend WithEvents normalBtnPB As System.Windows.Forms.PictureBox
    Friend WithEvents smallerBtnPB As System.Windows.Forms.PictureBox
    Friend WithEvents WebBrowser1 As System.Windows.Forms.WebBrowser
    Friend WithEvents closeBtnPB As System.Windows.Forms.PictureBox
    'メモ: 以下のプロシージャは Windows フォーム デザイナーで必要です。
    'Windows フォーム デザイナーを使用して変更できます。  
    'コード エディターを使って変更しないでください。
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(AnswerForm))
        Me.ColorDialog1 = New System.Windows.Forms.ColorDialog()
        Me.closeBtnPB = New System.Windows.Forms.PictureBox()
        Me.smallerBtnPB = New System.Windows.Forms.PictureBox()
        Me.normalBtnPB = New System.Windows.Forms.PictureBox()
        Me.largerBtnPB = New System.Windows.Forms.PictureBox()
        Me.WebBrowser1 = New System.Windows.Forms.WebBrowser()
        CType(Me.closeBtnPB, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.smallerBtnPB, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.normalBtnPB, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.largerBtnPB, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'closeBtnPB
        '
        Me.closeBtnPB.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.closeBtnPB.Image = My.Resources.Resources.closeBtn
        Me.closeBtnPB.InitialImage = CType(resources.GetObject("closeBtnPB.InitialImage"), System.Drawing.Image)
        Me.closeBtnPB.Location = New System.Drawing.Point(720, 5)
        Me.closeBtnPB.Name = "closeBtnPB"
        Me.closeBtnPB.Size = New System.Drawing.Size(80, 26)
        Me.closeBtnPB.TabIndex = 8
        Me.closeBtnPB.TabStop = False
        '
        'smallerBtnPB
        '
        Me.smallerBtnPB.Anchor = System.Windows.Forms.AnchorStyles.Top
        Me.smallerBtnPB.Image = My.Resources.Resources.smallerBtn
        Me.smallerBtnPB.InitialImage = CType(resources.GetObject("smallerBtnPB.InitialImage"), System.Drawing.Image)
        Me.smallerBtnPB.Location = New System.Drawing.Point(433, 5)
        Me.smallerBtnPB.Name = "smallerBtnPB"
        Me.smallerBtnPB.Size = New System.Drawing.Size(29, 26)
        Me.smallerBtnPB.TabIndex = 7
        Me.smallerBtnPB.TabStop = False
        '
        'normalBtnPB
        '
        Me.normalBtnPB.Anchor = System.Windows.Forms.AnchorStyles.Top
        Me.normalBtnPB.Image = My.Resources.Resources.normalBtn
        Me.normalBtnPB.InitialImage = My.Resources.Resources.normalBtn
        Me.normalBtnPB.Location = New System.Drawing.Point(383, 5)
        Me.normalBtnPB.Name = "normalBtnPB"
        Me.normalBtnPB.Size = New System.Drawing.Size(42, 26)
        Me.normalBtnPB.TabIndex = 6
        Me.normalBtnPB.TabStop = False
        '
        'largerBtnPB
        '
        Me.largerBtnPB.Anchor = System.Windows.Forms.AnchorStyles.Top
        Me.largerBtnPB.Image = My.Resources.Resources.largerBtn
        Me.largerBtnPB.InitialImage = CType(resources.GetObject("largerBtnPB.InitialImage"), System.Drawing.Image)
        Me.largerBtnPB.Location = New System.Drawing.Point(340, 5)
        Me.largerBtnPB.Name = "largerBtnPB"
        Me.largerBtnPB.Size = New System.Drawing.Size(29, 26)
        Me.largerBtnPB.TabIndex = 5
        Me.largerBtnPB.TabStop = False
        '
        'WebBrowser1
        '
        Me.WebBrowser1.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.WebBrowser1.Location = New System.Drawing.Point(0, 37)
        Me.WebBrowser1.MinimumSize = New System.Drawing.Size(20, 20)
        Me.WebBrowser1.Name = "WebBrowser1"
        Me.WebBrowser1.Size = New System.Drawing.Size(814, 614)
        Me.WebBrowser1.TabIndex = 9
        '
        'AnswerForm
        '
        Me.AutoScaleBaseSize = New System.Drawing.Size(5, 12)
        Me.BackColor = System.Drawing.Color.White
        Me.ClientSize = New System.Drawing.Size(816, 654)
        Me.ControlBox = False
        Me.Controls.Add(Me.WebBrowser1)
        Me.Controls.Add(Me.closeBtnPB)
        Me.Controls.Add(Me.smallerBtnPB)
        Me.Controls.Add(Me.normalBtnPB)
        Me.Controls.Add(Me.largerBtnPB)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "AnswerForm"
        Me.Text = "解説"
        Me.TopMost = True
        CType(Me.closeBtnPB, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.smallerBtnPB, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.normalBtnPB, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.largerBtnPB, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub

End Class
