<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class DataBaseMaintenanceForm
    Inherits System.Windows.Forms.Form

    'フォームがコンポーネントの一覧をクリーンアップするために dispose をオーバーライドします。
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal Disposing As Boolean)
        If Disposing Then
            If Not (components Is Nothing) Then
                components.Dispose()
            End If
        End If
        MyBase.Dispose(Disposing)
    End Sub

    'Windows フォーム デザイナーで必要です。
    Private components As System.ComponentModel.IContainer

    'メモ: 以下のプロシージャは Windows フォーム デザイナーで必要です。
    'Windows フォーム デザイナーを使用して変更できます。  
    'コード エディターを使って変更しないでください。
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.BtnClose = New System.Windows.Forms.Button()
        Me.BtnDbRestruct = New System.Windows.Forms.Button()
        Me.lstvwDB = New System.Windows.Forms.ListView()
        Me.SuspendLayout()
        '
        'BtnClose
        '
        Me.BtnClose.BackColor = System.Drawing.SystemColors.Control
        Me.BtnClose.Cursor = System.Windows.Forms.Cursors.Default
        Me.BtnClose.Font = New System.Drawing.Font("游ゴシック", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.BtnClose.ForeColor = System.Drawing.SystemColors.ControlText
        Me.BtnClose.Location = New System.Drawing.Point(433, 354)
        Me.BtnClose.Name = "BtnClose"
        Me.BtnClose.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.BtnClose.Size = New System.Drawing.Size(80, 30)
        Me.BtnClose.TabIndex = 0
        Me.BtnClose.Text = "キャンセル"
        Me.BtnClose.UseVisualStyleBackColor = True
        '
        'BtnDbRestruct
        '
        Me.BtnDbRestruct.BackColor = System.Drawing.SystemColors.Control
        Me.BtnDbRestruct.Font = New System.Drawing.Font("游ゴシック", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.BtnDbRestruct.Location = New System.Drawing.Point(327, 354)
        Me.BtnDbRestruct.Name = "BtnDbRestruct"
        Me.BtnDbRestruct.Size = New System.Drawing.Size(100, 30)
        Me.BtnDbRestruct.TabIndex = 9
        Me.BtnDbRestruct.Text = "初期化実行"
        Me.BtnDbRestruct.UseVisualStyleBackColor = True
        '
        'lstvwDB
        '
        Me.lstvwDB.Activation = System.Windows.Forms.ItemActivation.OneClick
        Me.lstvwDB.Alignment = System.Windows.Forms.ListViewAlignment.[Default]
        Me.lstvwDB.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.lstvwDB.BackColor = System.Drawing.Color.White
        Me.lstvwDB.BackgroundImageTiled = True
        Me.lstvwDB.Font = New System.Drawing.Font("游ゴシック", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.lstvwDB.ForeColor = System.Drawing.Color.Black
        Me.lstvwDB.FullRowSelect = True
        Me.lstvwDB.HeaderStyle = System.Windows.Forms.ColumnHeaderStyle.Nonclickable
        Me.lstvwDB.HideSelection = False
        Me.lstvwDB.Location = New System.Drawing.Point(12, 12)
        Me.lstvwDB.MultiSelect = False
        Me.lstvwDB.Name = "lstvwDB"
        Me.lstvwDB.Size = New System.Drawing.Size(501, 336)
        Me.lstvwDB.TabIndex = 40
        Me.lstvwDB.UseCompatibleStateImageBehavior = False
        Me.lstvwDB.View = System.Windows.Forms.View.Details
        '
        'DataBaseMaintenanceForm
        '
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.None
        Me.BackColor = System.Drawing.SystemColors.Control
        Me.ClientSize = New System.Drawing.Size(525, 396)
        Me.Controls.Add(Me.lstvwDB)
        Me.Controls.Add(Me.BtnDbRestruct)
        Me.Controls.Add(Me.BtnClose)
        Me.Cursor = System.Windows.Forms.Cursors.Default
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.Location = New System.Drawing.Point(3, 29)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "DataBaseMaintenanceForm"
        Me.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "データベース"
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents BtnClose As System.Windows.Forms.Button
    Friend WithEvents BtnDbRestruct As System.Windows.Forms.Button
    Friend WithEvents lstvwDB As System.Windows.Forms.ListView
End Class
