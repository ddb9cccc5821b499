<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class ZandakaForm
#Region "Windows フォーム デザイナーで生成されたコード "
	<System.Diagnostics.DebuggerNonUserCode()> Protected Overloads Overrides Sub Dispose(ByVal Disposing As Boolean)
		If Disposing Then
            If Not components Is Nothing Then
                components.Dispose()
            End If
		End If
		MyBase.Dispose(Disposing)
	End Sub
	Private components As System.ComponentModel.IContainer
	Public WithEvents BtnClear As System.Windows.Forms.Button
	Public WithEvents BtnClose As System.Windows.Forms.Button
	Public WithEvents BtnRefresh As System.Windows.Forms.Button
    <System.Diagnostics.DebuggerStepThrough()>
    Private Sub InitializeComponent()
        Me.BtnClear = New System.Windows.Forms.Button()
        Me.BtnClose = New System.Windows.Forms.Button()
        Me.BtnRefresh = New System.Windows.Forms.Button()
        Me.FlexGridZandaka = New C1.Win.C1FlexGrid.C1FlexGrid()
        CType(Me.FlexGridZandaka, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'BtnClear
        '
        Me.BtnClear.BackColor = System.Drawing.SystemColors.Control
        Me.BtnClear.Cursor = System.Windows.Forms.Cursors.Default
        Me.BtnClear.Font = New System.Drawing.Font("游ゴシック", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.BtnClear.ForeColor = System.Drawing.Color.Black
        Me.BtnClear.Location = New System.Drawing.Point(166, 126)
        Me.BtnClear.Name = "BtnClear"
        Me.BtnClear.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.BtnClear.Size = New System.Drawing.Size(80, 30)
        Me.BtnClear.TabIndex = 10
        Me.BtnClear.TabStop = False
        Me.BtnClear.Text = "クリア"
        Me.BtnClear.UseVisualStyleBackColor = True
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
        Me.BtnClose.TabStop = False
        Me.BtnClose.Text = "閉じる"
        Me.BtnClose.UseVisualStyleBackColor = True
        '
        'BtnRefresh
        '
        Me.BtnRefresh.BackColor = System.Drawing.SystemColors.Control
        Me.BtnRefresh.Cursor = System.Windows.Forms.Cursors.Default
        Me.BtnRefresh.Font = New System.Drawing.Font("游ゴシック", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.BtnRefresh.ForeColor = System.Drawing.SystemColors.ControlText
        Me.BtnRefresh.Location = New System.Drawing.Point(80, 126)
        Me.BtnRefresh.Name = "BtnRefresh"
        Me.BtnRefresh.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.BtnRefresh.Size = New System.Drawing.Size(80, 30)
        Me.BtnRefresh.TabIndex = 0
        Me.BtnRefresh.TabStop = False
        Me.BtnRefresh.Text = "最新情報"
        Me.BtnRefresh.UseVisualStyleBackColor = True
        '
        'FlexGridZandaka
        '
        Me.FlexGridZandaka.AllowDragging = C1.Win.C1FlexGrid.AllowDraggingEnum.None
        Me.FlexGridZandaka.AllowSorting = C1.Win.C1FlexGrid.AllowSortingEnum.None
        Me.FlexGridZandaka.ColumnInfo = "10,1,0,0,0,-1,Columns:"
        Me.FlexGridZandaka.HighLight = C1.Win.C1FlexGrid.HighLightEnum.Never
        Me.FlexGridZandaka.Location = New System.Drawing.Point(12, 12)
        Me.FlexGridZandaka.Name = "FlexGridZandaka"
        Me.FlexGridZandaka.ScrollBars = System.Windows.Forms.ScrollBars.Vertical
        Me.FlexGridZandaka.ScrollOptions = C1.Win.C1FlexGrid.ScrollFlags.DelayedScroll
        Me.FlexGridZandaka.Size = New System.Drawing.Size(207, 101)
        Me.FlexGridZandaka.TabIndex = 11
        '
        'ZandakaForm
        '
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.None
        Me.BackColor = System.Drawing.SystemColors.Control
        Me.ClientSize = New System.Drawing.Size(344, 172)
        Me.Controls.Add(Me.FlexGridZandaka)
        Me.Controls.Add(Me.BtnClear)
        Me.Controls.Add(Me.BtnClose)
        Me.Controls.Add(Me.BtnRefresh)
        Me.Cursor = System.Windows.Forms.Cursors.Default
        Me.Font = New System.Drawing.Font("MS UI Gothic", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.Location = New System.Drawing.Point(3, 21)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "ZandakaForm"
        Me.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "残高照会"
        CType(Me.FlexGridZandaka, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents FlexGridZandaka As C1.Win.C1FlexGrid.C1FlexGrid
#End Region
End Class
