<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()>
Partial Class SelectRaceForm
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
        Me.LblKaijyo = New System.Windows.Forms.Label()
        Me.ComboBoxKaijyo = New System.Windows.Forms.ComboBox()
        Me.LblRace = New System.Windows.Forms.Label()
        Me.ListBoxRace = New System.Windows.Forms.ListBox()
        Me.BtnOK = New System.Windows.Forms.Button()
        Me.BtnCancel = New System.Windows.Forms.Button()
        Me.SuspendLayout()
        '
        'LblKaijyo
        '
        Me.LblKaijyo.AutoSize = True
        Me.LblKaijyo.Font = New System.Drawing.Font("游ゴシック", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.LblKaijyo.Location = New System.Drawing.Point(12, 15)
        Me.LblKaijyo.Name = "LblKaijyo"
        Me.LblKaijyo.Size = New System.Drawing.Size(44, 16)
        Me.LblKaijyo.TabIndex = 0
        Me.LblKaijyo.Text = "競輪場"
        '
        'ComboBoxKaijyo
        '
        Me.ComboBoxKaijyo.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.ComboBoxKaijyo.Font = New System.Drawing.Font("游ゴシック", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.ComboBoxKaijyo.Location = New System.Drawing.Point(70, 12)
        Me.ComboBoxKaijyo.Name = "ComboBoxKaijyo"
        Me.ComboBoxKaijyo.Size = New System.Drawing.Size(262, 24)
        Me.ComboBoxKaijyo.TabIndex = 1
        '
        'LblRace
        '
        Me.LblRace.AutoSize = True
        Me.LblRace.Font = New System.Drawing.Font("游ゴシック", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.LblRace.Location = New System.Drawing.Point(12, 48)
        Me.LblRace.Name = "LblRace"
        Me.LblRace.Size = New System.Drawing.Size(44, 16)
        Me.LblRace.TabIndex = 2
        Me.LblRace.Text = "レース"
        '
        'ListBoxRace
        '
        Me.ListBoxRace.Font = New System.Drawing.Font("游ゴシック", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.ListBoxRace.IntegralHeight = False
        Me.ListBoxRace.Location = New System.Drawing.Point(70, 48)
        Me.ListBoxRace.Name = "ListBoxRace"
        Me.ListBoxRace.Size = New System.Drawing.Size(262, 240)
        Me.ListBoxRace.TabIndex = 3
        '
        'BtnOK
        '
        Me.BtnOK.Font = New System.Drawing.Font("游ゴシック", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.BtnOK.Location = New System.Drawing.Point(166, 300)
        Me.BtnOK.Name = "BtnOK"
        Me.BtnOK.Size = New System.Drawing.Size(80, 30)
        Me.BtnOK.TabIndex = 4
        Me.BtnOK.Text = "OK"
        Me.BtnOK.UseVisualStyleBackColor = True
        '
        'BtnCancel
        '
        Me.BtnCancel.Font = New System.Drawing.Font("游ゴシック", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.BtnCancel.Location = New System.Drawing.Point(252, 300)
        Me.BtnCancel.Name = "BtnCancel"
        Me.BtnCancel.Size = New System.Drawing.Size(80, 30)
        Me.BtnCancel.TabIndex = 5
        Me.BtnCancel.Text = "キャンセル"
        Me.BtnCancel.UseVisualStyleBackColor = True
        '
        'SelectRaceForm
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 12.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(344, 342)
        Me.Controls.Add(Me.BtnCancel)
        Me.Controls.Add(Me.BtnOK)
        Me.Controls.Add(Me.ListBoxRace)
        Me.Controls.Add(Me.LblRace)
        Me.Controls.Add(Me.ComboBoxKaijyo)
        Me.Controls.Add(Me.LblKaijyo)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "SelectRaceForm"
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "レース選択"
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub

    Friend WithEvents LblKaijyo As System.Windows.Forms.Label
    Friend WithEvents ComboBoxKaijyo As System.Windows.Forms.ComboBox
    Friend WithEvents LblRace As System.Windows.Forms.Label
    Friend WithEvents ListBoxRace As System.Windows.Forms.ListBox
    Friend WithEvents BtnOK As System.Windows.Forms.Button
    Friend WithEvents BtnCancel As System.Windows.Forms.Button
End Class
