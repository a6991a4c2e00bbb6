<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class WaitWhileLoadingExcel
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

    'メモ: 以下のプロシージャは Windows フォーム デザイナーで必要です。
    'Windows フォーム デザイナーを使用して変更できます。  
    'コード エディターを使って変更しないでください。
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.MessageLbl = New System.Windows.Forms.Label()
        Me.SuspendLayout()
        '
        'MessageLbl
        '
        Me.MessageLbl.Dock = System.Windows.Forms.DockStyle.Fill
        Me.MessageLbl.Name = "MessageLbl"
        Me.MessageLbl.TabIndex = 0
        Me.MessageLbl.Text = "Excelを起動しています。しばらくお待ちください。"
        Me.MessageLbl.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'WaitWhileLoadingExcel
        '
        Me.BackColor = System.Drawing.Color.White
        Me.ClientSize = New System.Drawing.Size(360, 80)
        Me.Controls.Add(Me.MessageLbl)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.None
        Me.Name = "WaitWhileLoadingExcel"
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.Manual
        Me.Text = "WaitWhileLoadingExcel"
        Me.TopMost = True
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents MessageLbl As System.Windows.Forms.Label
End Class
