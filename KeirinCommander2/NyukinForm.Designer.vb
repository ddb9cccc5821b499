<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class NyukinForm
    Inherits System.Windows.Forms.Form

    'フォームはコンポーネントの一覧をクリーンアップするために dispose をオーバーライドします。
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal Disposing As Boolean)
        If Disposing Then
            If Not components Is Nothing Then
                components.Dispose()
            End If
        End If
        MyBase.Dispose(Disposing)
    End Sub

#Region " Windows フォーム デザイナーで必要です。"
    Public WithEvents TxtNyukin As System.Windows.Forms.TextBox
    Public WithEvents RdoNyukinMailYes As System.Windows.Forms.RadioButton
    Public WithEvents RdoNyukinMailNo As System.Windows.Forms.RadioButton
    Friend WithEvents BtnClose As System.Windows.Forms.Button
    Public WithEvents BtnNyukin As System.Windows.Forms.Button
    Public WithEvents Label2 As System.Windows.Forms.Label
    Public WithEvents Label1 As System.Windows.Forms.Label

    Private components As System.ComponentModel.IContainer
    Public WithEvents Label3 As System.Windows.Forms.Label
    'メモ: 以下のプロシージャは Windows フォーム デザイナーで必要です。
    'Windows フォーム デザイナーを使用して変更できます。  
    'コード エディターを使って変更しないでください。
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.TxtNyukin = New System.Windows.Forms.TextBox()
        Me.RdoNyukinMailYes = New System.Windows.Forms.RadioButton()
        Me.RdoNyukinMailNo = New System.Windows.Forms.RadioButton()
        Me.BtnClose = New System.Windows.Forms.Button()
        Me.BtnNyukin = New System.Windows.Forms.Button()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.SuspendLayout()
        '
        'TxtNyukin
        '
        Me.TxtNyukin.AcceptsReturn = True
        Me.TxtNyukin.BackColor = System.Drawing.SystemColors.Window
        Me.TxtNyukin.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.TxtNyukin.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.TxtNyukin.Font = New System.Drawing.Font("游ゴシック", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.TxtNyukin.ForeColor = System.Drawing.SystemColors.WindowText
        Me.TxtNyukin.ImeMode = System.Windows.Forms.ImeMode.Off
        Me.TxtNyukin.Location = New System.Drawing.Point(73, 17)
        Me.TxtNyukin.MaxLength = 7
        Me.TxtNyukin.Name = "txtNyukin"
        Me.TxtNyukin.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.TxtNyukin.Size = New System.Drawing.Size(72, 27)
        Me.TxtNyukin.TabIndex = 7
        Me.TxtNyukin.Text = "1000"
        Me.TxtNyukin.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'RdoNyukinMailYes
        '
        Me.RdoNyukinMailYes.AutoSize = True
        Me.RdoNyukinMailYes.BackColor = System.Drawing.Color.Transparent
        Me.RdoNyukinMailYes.Checked = True
        Me.RdoNyukinMailYes.Cursor = System.Windows.Forms.Cursors.Default
        Me.RdoNyukinMailYes.Font = New System.Drawing.Font("游ゴシック", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.RdoNyukinMailYes.ForeColor = System.Drawing.Color.Black
        Me.RdoNyukinMailYes.Location = New System.Drawing.Point(97, 54)
        Me.RdoNyukinMailYes.Name = "RdoNyukinMailYes"
        Me.RdoNyukinMailYes.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.RdoNyukinMailYes.Size = New System.Drawing.Size(49, 20)
        Me.RdoNyukinMailYes.TabIndex = 5
        Me.RdoNyukinMailYes.TabStop = True
        Me.RdoNyukinMailYes.Text = "必要"
        Me.RdoNyukinMailYes.UseVisualStyleBackColor = False
        '
        'RdoNyukinMailNo
        '
        Me.RdoNyukinMailNo.AutoSize = True
        Me.RdoNyukinMailNo.BackColor = System.Drawing.Color.Transparent
        Me.RdoNyukinMailNo.Cursor = System.Windows.Forms.Cursors.Default
        Me.RdoNyukinMailNo.Font = New System.Drawing.Font("游ゴシック", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.RdoNyukinMailNo.ForeColor = System.Drawing.Color.Black
        Me.RdoNyukinMailNo.Location = New System.Drawing.Point(160, 54)
        Me.RdoNyukinMailNo.Name = "RdoNyukinMailNo"
        Me.RdoNyukinMailNo.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.RdoNyukinMailNo.Size = New System.Drawing.Size(61, 20)
        Me.RdoNyukinMailNo.TabIndex = 4
        Me.RdoNyukinMailNo.TabStop = True
        Me.RdoNyukinMailNo.Text = "不必要"
        Me.RdoNyukinMailNo.UseVisualStyleBackColor = False
        '
        'BtnClose
        '
        Me.BtnClose.BackColor = System.Drawing.SystemColors.Control
        Me.BtnClose.Cursor = System.Windows.Forms.Cursors.Default
        Me.BtnClose.Font = New System.Drawing.Font("游ゴシック", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.BtnClose.ForeColor = System.Drawing.SystemColors.ControlText
        Me.BtnClose.Location = New System.Drawing.Point(252, 126)
        Me.BtnClose.Name = "BtnClose"
        Me.BtnClose.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.BtnClose.Size = New System.Drawing.Size(80, 30)
        Me.BtnClose.TabIndex = 1
        Me.BtnClose.Text = "閉じる"
        Me.BtnClose.UseVisualStyleBackColor = True
        '
        'BtnNyukin
        '
        Me.BtnNyukin.BackColor = System.Drawing.SystemColors.Control
        Me.BtnNyukin.Cursor = System.Windows.Forms.Cursors.Default
        Me.BtnNyukin.Font = New System.Drawing.Font("游ゴシック", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.BtnNyukin.ForeColor = System.Drawing.SystemColors.ControlText
        Me.BtnNyukin.Location = New System.Drawing.Point(166, 126)
        Me.BtnNyukin.Name = "BtnNyukin"
        Me.BtnNyukin.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.BtnNyukin.Size = New System.Drawing.Size(80, 30)
        Me.BtnNyukin.TabIndex = 0
        Me.BtnNyukin.Text = "実行"
        Me.BtnNyukin.UseVisualStyleBackColor = True
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.BackColor = System.Drawing.Color.Transparent
        Me.Label2.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label2.Font = New System.Drawing.Font("游ゴシック", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.Label2.ForeColor = System.Drawing.Color.Black
        Me.Label2.Location = New System.Drawing.Point(24, 56)
        Me.Label2.Name = "Label2"
        Me.Label2.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label2.Size = New System.Drawing.Size(67, 16)
        Me.Label2.TabIndex = 6
        Me.Label2.Text = "メール通知"
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.BackColor = System.Drawing.Color.Transparent
        Me.Label1.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label1.Font = New System.Drawing.Font("游ゴシック", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.Label1.ForeColor = System.Drawing.Color.Black
        Me.Label1.Location = New System.Drawing.Point(24, 22)
        Me.Label1.Name = "Label1"
        Me.Label1.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label1.Size = New System.Drawing.Size(43, 16)
        Me.Label1.TabIndex = 2
        Me.Label1.Text = "入金額"
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.BackColor = System.Drawing.Color.Transparent
        Me.Label3.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label3.Font = New System.Drawing.Font("游ゴシック", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.Label3.ForeColor = System.Drawing.Color.Black
        Me.Label3.Location = New System.Drawing.Point(153, 22)
        Me.Label3.Name = "Label3"
        Me.Label3.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label3.Size = New System.Drawing.Size(19, 16)
        Me.Label3.TabIndex = 600
        Me.Label3.Text = "円"
        '
        'NyukinForm
        '
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.None
        Me.BackColor = System.Drawing.SystemColors.Control
        Me.ClientSize = New System.Drawing.Size(344, 172)
        Me.Controls.Add(Me.Label3)
        Me.Controls.Add(Me.TxtNyukin)
        Me.Controls.Add(Me.RdoNyukinMailYes)
        Me.Controls.Add(Me.RdoNyukinMailNo)
        Me.Controls.Add(Me.BtnClose)
        Me.Controls.Add(Me.BtnNyukin)
        Me.Controls.Add(Me.Label2)
        Me.Controls.Add(Me.Label1)
        Me.Cursor = System.Windows.Forms.Cursors.Default
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.Location = New System.Drawing.Point(3, 22)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "NyukinForm"
        Me.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "入金指示"
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub

#End Region
End Class
