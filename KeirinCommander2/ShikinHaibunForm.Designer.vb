<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()>
Partial Class ShikinHaibunForm
    Inherits System.Windows.Forms.Form

    'フォームがコンポーネントの一覧をクリーンアップするために dispose をオーバーライドします。
    <System.Diagnostics.DebuggerNonUserCode()>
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
    <System.Diagnostics.DebuggerStepThrough()>
    Private Sub InitializeComponent()
        Me.RdoShikinHaibun1 = New System.Windows.Forms.RadioButton()
        Me.LblKin1 = New System.Windows.Forms.Label()
        Me.ComboBoxKin1 = New System.Windows.Forms.ComboBox()
        Me.RdoShikinHaibun2 = New System.Windows.Forms.RadioButton()
        Me.LblKin2Sonkin = New System.Windows.Forms.Label()
        Me.NumericUpDownKin2Sonkin = New System.Windows.Forms.NumericUpDown()
        Me.LblKin2 = New System.Windows.Forms.Label()
        Me.NumericUpDownKin2 = New System.Windows.Forms.NumericUpDown()
        Me.RdoShikinHaibun3 = New System.Windows.Forms.RadioButton()
        Me.LblKin3 = New System.Windows.Forms.Label()
        Me.NumericUpDownKin3 = New System.Windows.Forms.NumericUpDown()
        Me.BtnOK = New System.Windows.Forms.Button()
        Me.BtnCancel = New System.Windows.Forms.Button()
        CType(Me.NumericUpDownKin2Sonkin, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.NumericUpDownKin2, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.NumericUpDownKin3, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'RdoShikinHaibun1
        '
        Me.RdoShikinHaibun1.Font = New System.Drawing.Font("游ゴシック", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.RdoShikinHaibun1.Location = New System.Drawing.Point(12, 12)
        Me.RdoShikinHaibun1.Name = "RdoShikinHaibun1"
        Me.RdoShikinHaibun1.Size = New System.Drawing.Size(300, 20)
        Me.RdoShikinHaibun1.TabIndex = 0
        Me.RdoShikinHaibun1.Text = "1点あたり同額で購入する"
        '
        'LblKin1
        '
        Me.LblKin1.AutoSize = True
        Me.LblKin1.Font = New System.Drawing.Font("游ゴシック", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.LblKin1.Location = New System.Drawing.Point(40, 40)
        Me.LblKin1.Name = "LblKin1"
        Me.LblKin1.Size = New System.Drawing.Size(120, 16)
        Me.LblKin1.TabIndex = 1
        Me.LblKin1.Text = "1点あたりの金額"
        '
        'ComboBoxKin1
        '
        Me.ComboBoxKin1.Font = New System.Drawing.Font("游ゴシック", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.ComboBoxKin1.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.ComboBoxKin1.Location = New System.Drawing.Point(160, 37)
        Me.ComboBoxKin1.Name = "ComboBoxKin1"
        Me.ComboBoxKin1.Size = New System.Drawing.Size(140, 24)
        Me.ComboBoxKin1.TabIndex = 2
        '
        'RdoShikinHaibun2
        '
        Me.RdoShikinHaibun2.Font = New System.Drawing.Font("游ゴシック", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.RdoShikinHaibun2.Location = New System.Drawing.Point(12, 74)
        Me.RdoShikinHaibun2.Name = "RdoShikinHaibun2"
        Me.RdoShikinHaibun2.Size = New System.Drawing.Size(300, 20)
        Me.RdoShikinHaibun2.TabIndex = 3
        Me.RdoShikinHaibun2.Text = "的中時に目標利益が出るように購入する"
        '
        'LblKin2Sonkin
        '
        Me.LblKin2Sonkin.AutoSize = True
        Me.LblKin2Sonkin.Font = New System.Drawing.Font("游ゴシック", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.LblKin2Sonkin.Location = New System.Drawing.Point(40, 102)
        Me.LblKin2Sonkin.Name = "LblKin2Sonkin"
        Me.LblKin2Sonkin.Size = New System.Drawing.Size(120, 16)
        Me.LblKin2Sonkin.TabIndex = 4
        Me.LblKin2Sonkin.Text = "損金（取り戻す額）"
        '
        'NumericUpDownKin2Sonkin
        '
        Me.NumericUpDownKin2Sonkin.Font = New System.Drawing.Font("游ゴシック", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.NumericUpDownKin2Sonkin.Increment = New Decimal(New Integer() {100, 0, 0, 0})
        Me.NumericUpDownKin2Sonkin.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.NumericUpDownKin2Sonkin.ThousandsSeparator = True
        Me.NumericUpDownKin2Sonkin.Location = New System.Drawing.Point(160, 99)
        Me.NumericUpDownKin2Sonkin.Name = "NumericUpDownKin2Sonkin"
        Me.NumericUpDownKin2Sonkin.Size = New System.Drawing.Size(140, 24)
        Me.NumericUpDownKin2Sonkin.TabIndex = 5
        '
        'LblKin2
        '
        Me.LblKin2.AutoSize = True
        Me.LblKin2.Font = New System.Drawing.Font("游ゴシック", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.LblKin2.Location = New System.Drawing.Point(40, 132)
        Me.LblKin2.Name = "LblKin2"
        Me.LblKin2.Size = New System.Drawing.Size(120, 16)
        Me.LblKin2.TabIndex = 6
        Me.LblKin2.Text = "目標利益"
        '
        'NumericUpDownKin2
        '
        Me.NumericUpDownKin2.Font = New System.Drawing.Font("游ゴシック", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.NumericUpDownKin2.Increment = New Decimal(New Integer() {100, 0, 0, 0})
        Me.NumericUpDownKin2.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.NumericUpDownKin2.ThousandsSeparator = True
        Me.NumericUpDownKin2.Location = New System.Drawing.Point(160, 129)
        Me.NumericUpDownKin2.Name = "NumericUpDownKin2"
        Me.NumericUpDownKin2.Size = New System.Drawing.Size(140, 24)
        Me.NumericUpDownKin2.TabIndex = 7
        '
        'RdoShikinHaibun3
        '
        Me.RdoShikinHaibun3.Font = New System.Drawing.Font("游ゴシック", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.RdoShikinHaibun3.Location = New System.Drawing.Point(12, 166)
        Me.RdoShikinHaibun3.Name = "RdoShikinHaibun3"
        Me.RdoShikinHaibun3.Size = New System.Drawing.Size(300, 20)
        Me.RdoShikinHaibun3.TabIndex = 8
        Me.RdoShikinHaibun3.Text = "総額を払戻が均等になるように配分する"
        '
        'LblKin3
        '
        Me.LblKin3.AutoSize = True
        Me.LblKin3.Font = New System.Drawing.Font("游ゴシック", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.LblKin3.Location = New System.Drawing.Point(40, 194)
        Me.LblKin3.Name = "LblKin3"
        Me.LblKin3.Size = New System.Drawing.Size(120, 16)
        Me.LblKin3.TabIndex = 9
        Me.LblKin3.Text = "総額"
        '
        'NumericUpDownKin3
        '
        Me.NumericUpDownKin3.Font = New System.Drawing.Font("游ゴシック", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.NumericUpDownKin3.Increment = New Decimal(New Integer() {100, 0, 0, 0})
        Me.NumericUpDownKin3.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.NumericUpDownKin3.ThousandsSeparator = True
        Me.NumericUpDownKin3.Location = New System.Drawing.Point(160, 191)
        Me.NumericUpDownKin3.Name = "NumericUpDownKin3"
        Me.NumericUpDownKin3.Size = New System.Drawing.Size(140, 24)
        Me.NumericUpDownKin3.TabIndex = 10
        '
        'BtnOK
        '
        Me.BtnOK.Font = New System.Drawing.Font("游ゴシック", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.BtnOK.UseVisualStyleBackColor = True
        Me.BtnOK.Location = New System.Drawing.Point(134, 232)
        Me.BtnOK.Name = "BtnOK"
        Me.BtnOK.Size = New System.Drawing.Size(80, 30)
        Me.BtnOK.TabIndex = 11
        Me.BtnOK.Text = "OK"
        '
        'BtnCancel
        '
        Me.BtnCancel.Font = New System.Drawing.Font("游ゴシック", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.BtnCancel.UseVisualStyleBackColor = True
        Me.BtnCancel.Location = New System.Drawing.Point(220, 232)
        Me.BtnCancel.Name = "BtnCancel"
        Me.BtnCancel.Size = New System.Drawing.Size(80, 30)
        Me.BtnCancel.TabIndex = 12
        Me.BtnCancel.Text = "キャンセル"
        '
        'ShikinHaibunForm
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 12.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(314, 274)
        Me.Controls.Add(Me.BtnCancel)
        Me.Controls.Add(Me.BtnOK)
        Me.Controls.Add(Me.NumericUpDownKin3)
        Me.Controls.Add(Me.LblKin3)
        Me.Controls.Add(Me.RdoShikinHaibun3)
        Me.Controls.Add(Me.NumericUpDownKin2)
        Me.Controls.Add(Me.LblKin2)
        Me.Controls.Add(Me.NumericUpDownKin2Sonkin)
        Me.Controls.Add(Me.LblKin2Sonkin)
        Me.Controls.Add(Me.RdoShikinHaibun2)
        Me.Controls.Add(Me.ComboBoxKin1)
        Me.Controls.Add(Me.LblKin1)
        Me.Controls.Add(Me.RdoShikinHaibun1)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "ShikinHaibunForm"
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "資金配分"
        CType(Me.NumericUpDownKin2Sonkin, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.NumericUpDownKin2, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.NumericUpDownKin3, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub

    Friend WithEvents RdoShikinHaibun1 As System.Windows.Forms.RadioButton
    Friend WithEvents LblKin1 As System.Windows.Forms.Label
    Friend WithEvents ComboBoxKin1 As System.Windows.Forms.ComboBox
    Friend WithEvents RdoShikinHaibun2 As System.Windows.Forms.RadioButton
    Friend WithEvents LblKin2Sonkin As System.Windows.Forms.Label
    Friend WithEvents NumericUpDownKin2Sonkin As System.Windows.Forms.NumericUpDown
    Friend WithEvents LblKin2 As System.Windows.Forms.Label
    Friend WithEvents NumericUpDownKin2 As System.Windows.Forms.NumericUpDown
    Friend WithEvents RdoShikinHaibun3 As System.Windows.Forms.RadioButton
    Friend WithEvents LblKin3 As System.Windows.Forms.Label
    Friend WithEvents NumericUpDownKin3 As System.Windows.Forms.NumericUpDown
    Friend WithEvents BtnOK As System.Windows.Forms.Button
    Friend WithEvents BtnCancel As System.Windows.Forms.Button
End Class
