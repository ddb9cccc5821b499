<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()>
Partial Class ShushiForm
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
        Me.LblRace = New System.Windows.Forms.Label()
        Me.C1FlexGridShushi = New C1.Win.C1FlexGrid.C1FlexGrid()
        Me.LblTotal = New System.Windows.Forms.Label()
        Me.BtnClose = New System.Windows.Forms.Button()
        CType(Me.C1FlexGridShushi, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'LblRace
        '
        Me.LblRace.AutoSize = True
        Me.LblRace.Font = New System.Drawing.Font("游ゴシック", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.LblRace.Location = New System.Drawing.Point(12, 12)
        Me.LblRace.Name = "LblRace"
        Me.LblRace.Size = New System.Drawing.Size(0, 16)
        Me.LblRace.TabIndex = 0
        '
        'C1FlexGridShushi
        '
        Me.C1FlexGridShushi.AllowDragging = C1.Win.C1FlexGrid.AllowDraggingEnum.None
        Me.C1FlexGridShushi.AllowResizing = C1.Win.C1FlexGrid.AllowResizingEnum.None
        Me.C1FlexGridShushi.AllowSorting = C1.Win.C1FlexGrid.AllowSortingEnum.None
        Me.C1FlexGridShushi.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.C1FlexGridShushi.BorderStyle = C1.Win.C1FlexGrid.Util.BaseControls.BorderStyleEnum.Light3D
        Me.C1FlexGridShushi.HighLight = C1.Win.C1FlexGrid.HighLightEnum.Never
        Me.C1FlexGridShushi.Location = New System.Drawing.Point(12, 38)
        Me.C1FlexGridShushi.Name = "C1FlexGridShushi"
        Me.C1FlexGridShushi.ScrollBars = System.Windows.Forms.ScrollBars.Vertical
        Me.C1FlexGridShushi.Size = New System.Drawing.Size(680, 420)
        Me.C1FlexGridShushi.TabIndex = 1
        '
        'LblTotal
        '
        Me.LblTotal.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.LblTotal.AutoSize = True
        Me.LblTotal.Font = New System.Drawing.Font("游ゴシック", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.LblTotal.Location = New System.Drawing.Point(12, 475)
        Me.LblTotal.Name = "LblTotal"
        Me.LblTotal.Size = New System.Drawing.Size(0, 16)
        Me.LblTotal.TabIndex = 2
        '
        'BtnClose
        '
        Me.BtnClose.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.BtnClose.Font = New System.Drawing.Font("游ゴシック", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.BtnClose.Location = New System.Drawing.Point(612, 468)
        Me.BtnClose.Name = "BtnClose"
        Me.BtnClose.Size = New System.Drawing.Size(80, 30)
        Me.BtnClose.TabIndex = 3
        Me.BtnClose.Text = "閉じる"
        Me.BtnClose.UseVisualStyleBackColor = True
        '
        'ShushiForm
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 12.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(704, 510)
        Me.Controls.Add(Me.BtnClose)
        Me.Controls.Add(Me.LblTotal)
        Me.Controls.Add(Me.C1FlexGridShushi)
        Me.Controls.Add(Me.LblRace)
        Me.MinimizeBox = False
        Me.Name = "ShushiForm"
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "収支表"
        CType(Me.C1FlexGridShushi, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub

    Friend WithEvents LblRace As System.Windows.Forms.Label
    Friend WithEvents C1FlexGridShushi As C1.Win.C1FlexGrid.C1FlexGrid
    Friend WithEvents LblTotal As System.Windows.Forms.Label
    Friend WithEvents BtnClose As System.Windows.Forms.Button
End Class
