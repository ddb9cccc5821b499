<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class ShussoRirekiForm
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
        Me.BtnClose = New System.Windows.Forms.Button()
        Me.C1FlexGridShussoHyo = New C1.Win.C1FlexGrid.C1FlexGrid()
        CType(Me.C1FlexGridShussoHyo, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'BtnClose
        '
        Me.BtnClose.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.BtnClose.Font = New System.Drawing.Font("游ゴシック", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.BtnClose.Location = New System.Drawing.Point(832, 819)
        Me.BtnClose.Name = "BtnClose"
        Me.BtnClose.Size = New System.Drawing.Size(80, 30)
        Me.BtnClose.TabIndex = 0
        Me.BtnClose.Text = "閉じる"
        Me.BtnClose.UseVisualStyleBackColor = True
        '
        'C1FlexGridShussoHyo
        '
        Me.C1FlexGridShussoHyo.AllowDragging = C1.Win.C1FlexGrid.AllowDraggingEnum.None
        Me.C1FlexGridShussoHyo.AllowResizing = C1.Win.C1FlexGrid.AllowResizingEnum.None
        Me.C1FlexGridShussoHyo.AllowSorting = C1.Win.C1FlexGrid.AllowSortingEnum.None
        Me.C1FlexGridShussoHyo.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.C1FlexGridShussoHyo.BorderStyle = C1.Win.C1FlexGrid.Util.BaseControls.BorderStyleEnum.Light3D
        Me.C1FlexGridShussoHyo.ColumnInfo = "10,1,0,0,0,-1,Columns:"
        Me.C1FlexGridShussoHyo.HighLight = C1.Win.C1FlexGrid.HighLightEnum.Never
        Me.C1FlexGridShussoHyo.Location = New System.Drawing.Point(12, 12)
        Me.C1FlexGridShussoHyo.Name = "C1FlexGridShussoHyo"
        Me.C1FlexGridShussoHyo.ScrollBars = System.Windows.Forms.ScrollBars.Vertical
        Me.C1FlexGridShussoHyo.Size = New System.Drawing.Size(900, 786)
        Me.C1FlexGridShussoHyo.TabIndex = 0
        '
        'ShussoRirekiForm
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 12.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(924, 861)
        Me.Controls.Add(Me.BtnClose)
        Me.Controls.Add(Me.C1FlexGridShussoHyo)
        Me.Name = "ShussoRirekiForm"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "出走履歴"
        CType(Me.C1FlexGridShussoHyo, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents BtnClose As Button
    Friend WithEvents C1FlexGridShussoHyo As C1.Win.C1FlexGrid.C1FlexGrid
End Class
