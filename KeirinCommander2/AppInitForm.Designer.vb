<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class AppInitForm
    Inherits System.Windows.Forms.Form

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

    Private components As System.ComponentModel.IContainer

    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.LblMsg = New System.Windows.Forms.Label()
        Me.LblUserId = New System.Windows.Forms.Label()
        Me.TxtUserId = New System.Windows.Forms.TextBox()
        Me.LblSerial = New System.Windows.Forms.Label()
        Me.TxtSerial = New System.Windows.Forms.TextBox()
        Me.BtnAuth = New System.Windows.Forms.Button()
        Me.BtnEnd = New System.Windows.Forms.Button()
        Me.SuspendLayout()
        '
        'LblMsg
        '
        Me.LblMsg.Location = New System.Drawing.Point(12, 12)
        Me.LblMsg.Name = "LblMsg"
        Me.LblMsg.Size = New System.Drawing.Size(336, 40)
        Me.LblMsg.TabIndex = 6
        Me.LblMsg.Text = "起動しています・・・"
        '
        'LblUserId
        '
        Me.LblUserId.AutoSize = True
        Me.LblUserId.Location = New System.Drawing.Point(12, 62)
        Me.LblUserId.Name = "LblUserId"
        Me.LblUserId.TabIndex = 4
        Me.LblUserId.Text = "ユーザーID"
        '
        'TxtUserId
        '
        Me.TxtUserId.Location = New System.Drawing.Point(110, 58)
        Me.TxtUserId.Name = "TxtUserId"
        Me.TxtUserId.Size = New System.Drawing.Size(238, 23)
        Me.TxtUserId.TabIndex = 0
        '
        'LblSerial
        '
        Me.LblSerial.AutoSize = True
        Me.LblSerial.Location = New System.Drawing.Point(12, 94)
        Me.LblSerial.Name = "LblSerial"
        Me.LblSerial.TabIndex = 5
        Me.LblSerial.Text = "シリアルNo."
        '
        'TxtSerial
        '
        Me.TxtSerial.Location = New System.Drawing.Point(110, 90)
        Me.TxtSerial.Name = "TxtSerial"
        Me.TxtSerial.Size = New System.Drawing.Size(238, 23)
        Me.TxtSerial.TabIndex = 1
        Me.TxtSerial.UseSystemPasswordChar = True
        '
        'BtnAuth
        '
        Me.BtnAuth.Location = New System.Drawing.Point(182, 128)
        Me.BtnAuth.Name = "BtnAuth"
        Me.BtnAuth.Size = New System.Drawing.Size(80, 30)
        Me.BtnAuth.TabIndex = 2
        Me.BtnAuth.Text = "認証"
        Me.BtnAuth.UseVisualStyleBackColor = True
        '
        'BtnEnd
        '
        Me.BtnEnd.Location = New System.Drawing.Point(268, 128)
        Me.BtnEnd.Name = "BtnEnd"
        Me.BtnEnd.Size = New System.Drawing.Size(80, 30)
        Me.BtnEnd.TabIndex = 3
        Me.BtnEnd.Text = "終了"
        Me.BtnEnd.UseVisualStyleBackColor = True
        '
        'AppInitForm
        '
        Me.AcceptButton = Me.BtnAuth
        Me.ClientSize = New System.Drawing.Size(360, 170)
        Me.Controls.Add(Me.LblMsg)
        Me.Controls.Add(Me.LblUserId)
        Me.Controls.Add(Me.TxtUserId)
        Me.Controls.Add(Me.LblSerial)
        Me.Controls.Add(Me.TxtSerial)
        Me.Controls.Add(Me.BtnAuth)
        Me.Controls.Add(Me.BtnEnd)
        Me.Font = New System.Drawing.Font("游ゴシック", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "AppInitForm"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents LblMsg As System.Windows.Forms.Label
    Friend WithEvents LblUserId As System.Windows.Forms.Label
    Friend WithEvents TxtUserId As System.Windows.Forms.TextBox
    Friend WithEvents LblSerial As System.Windows.Forms.Label
    Friend WithEvents TxtSerial As System.Windows.Forms.TextBox
    Friend WithEvents BtnAuth As System.Windows.Forms.Button
    Friend WithEvents BtnEnd As System.Windows.Forms.Button
End Class
