<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class KonyuKinChangeForm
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
        Me.LblYen3 = New System.Windows.Forms.Label()
        Me.BtnCancel = New System.Windows.Forms.Button()
        Me.BtnOK = New System.Windows.Forms.Button()
        Me.NumericUpDownKonyuKin = New System.Windows.Forms.NumericUpDown()
        CType(Me.NumericUpDownKonyuKin, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'LblYen3
        '
        Me.LblYen3.AutoSize = True
        Me.LblYen3.BackColor = System.Drawing.Color.Transparent
        Me.LblYen3.Cursor = System.Windows.Forms.Cursors.Default
        Me.LblYen3.Font = New System.Drawing.Font("游ゴシック", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.LblYen3.ForeColor = System.Drawing.Color.Black
        Me.LblYen3.Location = New System.Drawing.Point(135, 35)
        Me.LblYen3.Name = "LblYen3"
        Me.LblYen3.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.LblYen3.Size = New System.Drawing.Size(19, 16)
        Me.LblYen3.TabIndex = 1
        Me.LblYen3.Text = "円"
        '
        'BtnCancel
        '
        Me.BtnCancel.BackColor = System.Drawing.SystemColors.Control
        Me.BtnCancel.Cursor = System.Windows.Forms.Cursors.Default
        Me.BtnCancel.Font = New System.Drawing.Font("游ゴシック", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.BtnCancel.ForeColor = System.Drawing.SystemColors.ControlText
        Me.BtnCancel.Location = New System.Drawing.Point(150, 80)
        Me.BtnCancel.Name = "BtnCancel"
        Me.BtnCancel.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.BtnCancel.Size = New System.Drawing.Size(80, 30)
        Me.BtnCancel.TabIndex = 3
        Me.BtnCancel.Text = "キャンセル"
        Me.BtnCancel.UseVisualStyleBackColor = True
        '
        'BtnOK
        '
        Me.BtnOK.BackColor = System.Drawing.SystemColors.Control
        Me.BtnOK.Cursor = System.Windows.Forms.Cursors.Default
        Me.BtnOK.Font = New System.Drawing.Font("游ゴシック", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.BtnOK.ForeColor = System.Drawing.SystemColors.ControlText
        Me.BtnOK.Location = New System.Drawing.Point(64, 80)
        Me.BtnOK.Name = "BtnOK"
        Me.BtnOK.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.BtnOK.Size = New System.Drawing.Size(80, 30)
        Me.BtnOK.TabIndex = 2
        Me.BtnOK.Text = "OK"
        Me.BtnOK.UseVisualStyleBackColor = True
        '
        'NumericUpDownKonyuKin
        '
        Me.NumericUpDownKonyuKin.Font = New System.Drawing.Font("游ゴシック", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.NumericUpDownKonyuKin.Increment = New Decimal(New Integer() {100, 0, 0, 0})
        Me.NumericUpDownKonyuKin.Location = New System.Drawing.Point(29, 30)
        Me.NumericUpDownKonyuKin.Maximum = New Decimal(New Integer() {0, 0, 0, 0})
        Me.NumericUpDownKonyuKin.Name = "NumericUpDownKonyuKin"
        Me.NumericUpDownKonyuKin.Size = New System.Drawing.Size(100, 27)
        Me.NumericUpDownKonyuKin.TabIndex = 0
        Me.NumericUpDownKonyuKin.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'KonyuKinChangeForm
        '
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.None
        Me.ClientSize = New System.Drawing.Size(242, 122)
        Me.Controls.Add(Me.NumericUpDownKonyuKin)
        Me.Controls.Add(Me.BtnCancel)
        Me.Controls.Add(Me.BtnOK)
        Me.Controls.Add(Me.LblYen3)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "KonyuKinChangeForm"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "購入金額変更"
        CType(Me.NumericUpDownKonyuKin, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents LblYen3 As System.Windows.Forms.Label
    Friend WithEvents BtnCancel As System.Windows.Forms.Button
    Friend WithEvents BtnOK As System.Windows.Forms.Button
    Friend WithEvents NumericUpDownKonyuKin As System.Windows.Forms.NumericUpDown
End Class
