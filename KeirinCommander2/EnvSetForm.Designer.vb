<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class EnvSetForm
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
        Me.ChkTimeAlertSound2 = New System.Windows.Forms.CheckBox()
        Me.ChkTimeAlertSound1 = New System.Windows.Forms.CheckBox()
        Me.BtnOK = New System.Windows.Forms.Button()
        Me.BtnCancel = New System.Windows.Forms.Button()
        Me.SuspendLayout()
        '
        'ChkTimeAlertSound2
        '
        Me.ChkTimeAlertSound2.AutoSize = True
        Me.ChkTimeAlertSound2.Location = New System.Drawing.Point(20, 18)
        Me.ChkTimeAlertSound2.Name = "ChkTimeAlertSound2"
        Me.ChkTimeAlertSound2.TabIndex = 0
        Me.ChkTimeAlertSound2.Text = "締切2分前に音で知らせる"
        Me.ChkTimeAlertSound2.UseVisualStyleBackColor = True
        '
        'ChkTimeAlertSound1
        '
        Me.ChkTimeAlertSound1.AutoSize = True
        Me.ChkTimeAlertSound1.Location = New System.Drawing.Point(20, 46)
        Me.ChkTimeAlertSound1.Name = "ChkTimeAlertSound1"
        Me.ChkTimeAlertSound1.TabIndex = 1
        Me.ChkTimeAlertSound1.Text = "締切1分前に音で知らせる"
        Me.ChkTimeAlertSound1.UseVisualStyleBackColor = True
        '
        'BtnOK
        '
        Me.BtnOK.Location = New System.Drawing.Point(108, 84)
        Me.BtnOK.Name = "BtnOK"
        Me.BtnOK.Size = New System.Drawing.Size(80, 30)
        Me.BtnOK.TabIndex = 2
        Me.BtnOK.Text = "OK"
        Me.BtnOK.UseVisualStyleBackColor = True
        '
        'BtnCancel
        '
        Me.BtnCancel.Location = New System.Drawing.Point(194, 84)
        Me.BtnCancel.Name = "BtnCancel"
        Me.BtnCancel.Size = New System.Drawing.Size(80, 30)
        Me.BtnCancel.TabIndex = 3
        Me.BtnCancel.Text = "キャンセル"
        Me.BtnCancel.UseVisualStyleBackColor = True
        '
        'EnvSetForm
        '
        Me.AcceptButton = Me.BtnOK
        Me.CancelButton = Me.BtnCancel
        Me.ClientSize = New System.Drawing.Size(286, 126)
        Me.Controls.Add(Me.ChkTimeAlertSound2)
        Me.Controls.Add(Me.ChkTimeAlertSound1)
        Me.Controls.Add(Me.BtnOK)
        Me.Controls.Add(Me.BtnCancel)
        Me.Font = New System.Drawing.Font("游ゴシック", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "EnvSetForm"
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "環境設定"
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents ChkTimeAlertSound2 As System.Windows.Forms.CheckBox
    Friend WithEvents ChkTimeAlertSound1 As System.Windows.Forms.CheckBox
    Friend WithEvents BtnOK As System.Windows.Forms.Button
    Friend WithEvents BtnCancel As System.Windows.Forms.Button
End Class
