<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class SeisanForm
    Inherits System.Windows.Forms.Form

    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal Disposing As Boolean)
        If Disposing Then
            If Not components Is Nothing Then
                components.Dispose()
            End If
        End If
        MyBase.Dispose(Disposing)
    End Sub

    Public WithEvents RdoSeisanMailYes As System.Windows.Forms.RadioButton
    Public WithEvents RdoSeisanMailNo As System.Windows.Forms.RadioButton
    Friend WithEvents BtnClose As System.Windows.Forms.Button
    Public WithEvents BtnSeisan As System.Windows.Forms.Button
    Public WithEvents Label1 As System.Windows.Forms.Label
    Private components As System.ComponentModel.IContainer

    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.RdoSeisanMailYes = New System.Windows.Forms.RadioButton()
        Me.RdoSeisanMailNo = New System.Windows.Forms.RadioButton()
        Me.BtnClose = New System.Windows.Forms.Button()
        Me.BtnSeisan = New System.Windows.Forms.Button()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.SuspendLayout()
        '
        'RdoSeisanMailYes
        '
        Me.RdoSeisanMailYes.AutoSize = True
        Me.RdoSeisanMailYes.Checked = True
        Me.RdoSeisanMailYes.Location = New System.Drawing.Point(97, 20)
        Me.RdoSeisanMailYes.Name = "RdoSeisanMailYes"
        Me.RdoSeisanMailYes.TabIndex = 3
        Me.RdoSeisanMailYes.TabStop = True
        Me.RdoSeisanMailYes.Text = "必要"
        '
        'RdoSeisanMailNo
        '
        Me.RdoSeisanMailNo.AutoSize = True
        Me.RdoSeisanMailNo.Location = New System.Drawing.Point(160, 20)
        Me.RdoSeisanMailNo.Name = "RdoSeisanMailNo"
        Me.RdoSeisanMailNo.TabIndex = 2
        Me.RdoSeisanMailNo.Text = "不必要"
        '
        'BtnClose
        '
        Me.BtnClose.Location = New System.Drawing.Point(252, 60)
        Me.BtnClose.Name = "BtnClose"
        Me.BtnClose.Size = New System.Drawing.Size(80, 30)
        Me.BtnClose.TabIndex = 1
        Me.BtnClose.Text = "閉じる"
        Me.BtnClose.UseVisualStyleBackColor = True
        '
        'BtnSeisan
        '
        Me.BtnSeisan.Location = New System.Drawing.Point(166, 60)
        Me.BtnSeisan.Name = "BtnSeisan"
        Me.BtnSeisan.Size = New System.Drawing.Size(80, 30)
        Me.BtnSeisan.TabIndex = 0
        Me.BtnSeisan.Text = "実行"
        Me.BtnSeisan.UseVisualStyleBackColor = True
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Location = New System.Drawing.Point(24, 22)
        Me.Label1.Name = "Label1"
        Me.Label1.TabIndex = 4
        Me.Label1.Text = "メール通知"
        '
        'SeisanForm
        '
        Me.ClientSize = New System.Drawing.Size(344, 104)
        Me.Controls.Add(Me.RdoSeisanMailYes)
        Me.Controls.Add(Me.RdoSeisanMailNo)
        Me.Controls.Add(Me.BtnClose)
        Me.Controls.Add(Me.BtnSeisan)
        Me.Controls.Add(Me.Label1)
        Me.Font = New System.Drawing.Font("游ゴシック", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "SeisanForm"
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "精算指示"
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
End Class
