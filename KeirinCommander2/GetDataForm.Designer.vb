<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class GetDataForm
    Inherits System.Windows.Forms.Form

    'フォームがコンポーネントの一覧をクリーンアップするために dispose をオーバーライドします。
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        Try
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            MyBase.Dispose(disposing)
        End Try
    End Sub

    'Windows フォーム デザイナーで必要です。
    Private components As System.ComponentModel.IContainer

    'メモ: 以下のプロシージャは Windows フォーム デザイナーで必要です。
    'Windows フォーム デザイナーを使用して変更できます。  
    'コード エディターを使って変更しないでください。
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.ProgressBar1 = New System.Windows.Forms.ProgressBar()
        Me.LblMsg1 = New System.Windows.Forms.Label()
        Me.LblMsg2 = New System.Windows.Forms.Label()
        Me.SuspendLayout()
        '
        'ProgressBar1
        '
        Me.ProgressBar1.Location = New System.Drawing.Point(8, 66)
        Me.ProgressBar1.Name = "ProgressBar1"
        Me.ProgressBar1.Size = New System.Drawing.Size(370, 40)
        Me.ProgressBar1.Style = System.Windows.Forms.ProgressBarStyle.Continuous
        Me.ProgressBar1.TabIndex = 0
        '
        'LblMsg1
        '
        Me.LblMsg1.BackColor = System.Drawing.Color.Transparent
        Me.LblMsg1.Cursor = System.Windows.Forms.Cursors.Default
        Me.LblMsg1.Font = New System.Drawing.Font("游ゴシック", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.LblMsg1.ForeColor = System.Drawing.Color.Black
        Me.LblMsg1.Location = New System.Drawing.Point(8, 33)
        Me.LblMsg1.Name = "LblMsg1"
        Me.LblMsg1.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.LblMsg1.Size = New System.Drawing.Size(370, 30)
        Me.LblMsg1.TabIndex = 0
        Me.LblMsg1.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'LblMsg2
        '
        Me.LblMsg2.BackColor = System.Drawing.Color.Transparent
        Me.LblMsg2.Cursor = System.Windows.Forms.Cursors.Default
        Me.LblMsg2.Font = New System.Drawing.Font("游ゴシック", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.LblMsg2.ForeColor = System.Drawing.Color.Black
        Me.LblMsg2.Location = New System.Drawing.Point(8, 109)
        Me.LblMsg2.Name = "LblMsg2"
        Me.LblMsg2.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.LblMsg2.Size = New System.Drawing.Size(370, 30)
        Me.LblMsg2.TabIndex = 1
        Me.LblMsg2.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'GetDataForm
        '
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.None
        Me.BackColor = System.Drawing.SystemColors.Control
        Me.BackgroundImageLayout = System.Windows.Forms.ImageLayout.None
        Me.ClientSize = New System.Drawing.Size(382, 160)
        Me.ControlBox = False
        Me.Controls.Add(Me.LblMsg2)
        Me.Controls.Add(Me.ProgressBar1)
        Me.Controls.Add(Me.LblMsg1)
        Me.DoubleBuffered = True
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.MaximizeBox = False
        Me.Name = "GetDataForm"
        Me.ShowIcon = False
        Me.ShowInTaskbar = False
        Me.SizeGripStyle = System.Windows.Forms.SizeGripStyle.Hide
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "GetDataForm"
        Me.ResumeLayout(False)

    End Sub

    Friend WithEvents ProgressBar1 As System.Windows.Forms.ProgressBar
    Friend WithEvents LblMsg1 As Label
    Friend WithEvents LblMsg2 As Label
End Class
