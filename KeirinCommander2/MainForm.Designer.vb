<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class MainForm
	Inherits System.Windows.Forms.Form
#Region "Windows フォーム デザイナーで生成されたコード "
	<System.Diagnostics.DebuggerNonUserCode()> Protected Overloads Overrides Sub Dispose(ByVal Disposing As Boolean)
		If Disposing Then
			If Not components Is Nothing Then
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
	<System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
		Me.components = New System.ComponentModel.Container()
		Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(MainForm))
		Me.BtnClose = New System.Windows.Forms.Button()
		Me.BtnBangumihyo = New System.Windows.Forms.Button()
		Me.BtnKaisaibi = New System.Windows.Forms.Button()
		Me.Timer2 = New System.Windows.Forms.Timer(Me.components)
		Me.TreeViewKaijyo = New System.Windows.Forms.TreeView()
		Me.ImageList1 = New System.Windows.Forms.ImageList(Me.components)
		Me.ToolStrip1 = New System.Windows.Forms.ToolStrip()
		Me.ToolStripLabelTime = New System.Windows.Forms.ToolStripLabel()
		Me.ToolStripButtonDataBaseMaintenance = New System.Windows.Forms.ToolStripButton()
		Me.ToolStripSeparator2 = New System.Windows.Forms.ToolStripSeparator()
		Me.ToolStripButtonEnvSet = New System.Windows.Forms.ToolStripButton()
		Me.ToolStripButtonLoginSet = New System.Windows.Forms.ToolStripButton()
		Me.ToolStripSeparator3 = New System.Windows.Forms.ToolStripSeparator()
		Me.ToolStripButtonNyukin = New System.Windows.Forms.ToolStripButton()
		Me.ToolStripSeparator5 = New System.Windows.Forms.ToolStripSeparator()
		Me.ToolStripButtonSeisan = New System.Windows.Forms.ToolStripButton()
		Me.ToolStripSeparator6 = New System.Windows.Forms.ToolStripSeparator()
		Me.ToolStripButtonZandaka = New System.Windows.Forms.ToolStripButton()
		Me.ToolStripSeparator7 = New System.Windows.Forms.ToolStripSeparator()
		Me.ToolStripButtonKakoDaraTorikomi = New System.Windows.Forms.ToolStripButton()
		Me.ToolStripSeparator1 = New System.Windows.Forms.ToolStripSeparator()
		Me.ToolStripButtonKeirinJP = New System.Windows.Forms.ToolStripButton()
		Me.BtnIkkatsuShutoku = New System.Windows.Forms.Button()
		Me.Timer1 = New System.Windows.Forms.Timer(Me.components)
		Me.C1FlexGridProgram = New C1.Win.C1FlexGrid.C1FlexGrid()
		Me.ToolStrip1.SuspendLayout()
		CType(Me.C1FlexGridProgram, System.ComponentModel.ISupportInitialize).BeginInit()
		Me.SuspendLayout()
		'
		'BtnClose
		'
		Me.BtnClose.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
		Me.BtnClose.BackColor = System.Drawing.SystemColors.Control
		Me.BtnClose.Cursor = System.Windows.Forms.Cursors.Default
		Me.BtnClose.Font = New System.Drawing.Font("游ゴシック", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
		Me.BtnClose.ForeColor = System.Drawing.SystemColors.ControlText
		Me.BtnClose.Location = New System.Drawing.Point(1795, 944)
		Me.BtnClose.Name = "BtnClose"
		Me.BtnClose.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.BtnClose.Size = New System.Drawing.Size(80, 30)
		Me.BtnClose.TabIndex = 0
		Me.BtnClose.Text = "終了"
		Me.BtnClose.UseVisualStyleBackColor = True
		'
		'BtnBangumihyo
		'
		Me.BtnBangumihyo.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
		Me.BtnBangumihyo.BackColor = System.Drawing.SystemColors.Control
		Me.BtnBangumihyo.Font = New System.Drawing.Font("游ゴシック", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
		Me.BtnBangumihyo.Location = New System.Drawing.Point(10, 944)
		Me.BtnBangumihyo.Name = "BtnBangumihyo"
		Me.BtnBangumihyo.Size = New System.Drawing.Size(250, 30)
		Me.BtnBangumihyo.TabIndex = 0
		Me.BtnBangumihyo.Text = "番組表の再取得"
		Me.BtnBangumihyo.UseVisualStyleBackColor = True
		'
		'BtnKaisaibi
		'
		Me.BtnKaisaibi.BackColor = System.Drawing.SystemColors.Control
		Me.BtnKaisaibi.Font = New System.Drawing.Font("游ゴシック", 14.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
		Me.BtnKaisaibi.ForeColor = System.Drawing.Color.Black
		Me.BtnKaisaibi.Location = New System.Drawing.Point(10, 45)
		Me.BtnKaisaibi.Name = "BtnKaisaibi"
		Me.BtnKaisaibi.Size = New System.Drawing.Size(250, 35)
		Me.BtnKaisaibi.TabIndex = 0
		Me.BtnKaisaibi.Text = "YYYY年MM月DD日"
		Me.BtnKaisaibi.UseVisualStyleBackColor = True
		'
		'Timer2
		'
		Me.Timer2.Interval = 1000
		'
		'TreeViewKaijyo
		'
		Me.TreeViewKaijyo.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
		Me.TreeViewKaijyo.BackColor = System.Drawing.SystemColors.Window
		Me.TreeViewKaijyo.Font = New System.Drawing.Font("游ゴシック", 11.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
		Me.TreeViewKaijyo.Indent = 20
		Me.TreeViewKaijyo.ItemHeight = 25
		Me.TreeViewKaijyo.Location = New System.Drawing.Point(10, 87)
		Me.TreeViewKaijyo.Margin = New System.Windows.Forms.Padding(10, 3, 3, 3)
		Me.TreeViewKaijyo.Name = "TreeViewKaijyo"
		Me.TreeViewKaijyo.ShowRootLines = False
		Me.TreeViewKaijyo.Size = New System.Drawing.Size(250, 846)
		Me.TreeViewKaijyo.TabIndex = 0
		'
		'ImageList1
		'
		Me.ImageList1.ImageStream = CType(resources.GetObject("ImageList1.ImageStream"), System.Windows.Forms.ImageListStreamer)
		Me.ImageList1.TransparentColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(192, Byte), Integer), CType(CType(192, Byte), Integer))
		Me.ImageList1.Images.SetKeyName(0, "a.png")
		Me.ImageList1.Images.SetKeyName(1, "b.png")
		'
		'ToolStrip1
		'
		Me.ToolStrip1.BackColor = System.Drawing.SystemColors.Control
		Me.ToolStrip1.Font = New System.Drawing.Font("游ゴシック", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
		Me.ToolStrip1.GripStyle = System.Windows.Forms.ToolStripGripStyle.Hidden
		Me.ToolStrip1.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ToolStripLabelTime, Me.ToolStripButtonDataBaseMaintenance, Me.ToolStripSeparator2, Me.ToolStripButtonEnvSet, Me.ToolStripButtonLoginSet, Me.ToolStripSeparator3, Me.ToolStripButtonNyukin, Me.ToolStripSeparator5, Me.ToolStripButtonSeisan, Me.ToolStripSeparator6, Me.ToolStripButtonZandaka, Me.ToolStripSeparator7, Me.ToolStripButtonKakoDaraTorikomi, Me.ToolStripSeparator1, Me.ToolStripButtonKeirinJP})
		Me.ToolStrip1.Location = New System.Drawing.Point(0, 0)
		Me.ToolStrip1.Name = "ToolStrip1"
		Me.ToolStrip1.Padding = New System.Windows.Forms.Padding(0)
		Me.ToolStrip1.RenderMode = System.Windows.Forms.ToolStripRenderMode.Professional
		Me.ToolStrip1.Size = New System.Drawing.Size(1887, 33)
		Me.ToolStrip1.TabIndex = 0
		'
		'ToolStripLabelTime
		'
		Me.ToolStripLabelTime.AutoSize = False
		Me.ToolStripLabelTime.BackColor = System.Drawing.Color.Black
		Me.ToolStripLabelTime.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Text
		Me.ToolStripLabelTime.Font = New System.Drawing.Font("游ゴシック", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
		Me.ToolStripLabelTime.ForeColor = System.Drawing.Color.Black
		Me.ToolStripLabelTime.Margin = New System.Windows.Forms.Padding(0, 1, 0, 0)
		Me.ToolStripLabelTime.Name = "ToolStripLabelTime"
		Me.ToolStripLabelTime.Size = New System.Drawing.Size(110, 30)
		Me.ToolStripLabelTime.Text = "99:99:99"
		'
		'ToolStripButtonDataBaseMaintenance
		'
		Me.ToolStripButtonDataBaseMaintenance.Image = CType(resources.GetObject("ToolStripButtonDataBaseMaintenance.Image"), System.Drawing.Image)
		Me.ToolStripButtonDataBaseMaintenance.ImageTransparentColor = System.Drawing.Color.Magenta
		Me.ToolStripButtonDataBaseMaintenance.Name = "ToolStripButtonDataBaseMaintenance"
		Me.ToolStripButtonDataBaseMaintenance.Padding = New System.Windows.Forms.Padding(5)
		Me.ToolStripButtonDataBaseMaintenance.Size = New System.Drawing.Size(109, 30)
		Me.ToolStripButtonDataBaseMaintenance.Text = "データベース"
		'
		'ToolStripSeparator2
		'
		Me.ToolStripSeparator2.Name = "ToolStripSeparator2"
		Me.ToolStripSeparator2.Size = New System.Drawing.Size(6, 33)
		'
		'ToolStripButtonEnvSet
		'
		Me.ToolStripButtonEnvSet.Image = CType(resources.GetObject("ToolStripButtonEnvSet.Image"), System.Drawing.Image)
		Me.ToolStripButtonEnvSet.ImageTransparentColor = System.Drawing.Color.Magenta
		Me.ToolStripButtonEnvSet.Name = "ToolStripButtonEnvSet"
		Me.ToolStripButtonEnvSet.Padding = New System.Windows.Forms.Padding(5)
		Me.ToolStripButtonEnvSet.Size = New System.Drawing.Size(85, 30)
		Me.ToolStripButtonEnvSet.Text = "環境設定"
		'
		'ToolStripButtonLoginSet
		'
		Me.ToolStripButtonLoginSet.Image = CType(resources.GetObject("ToolStripButtonLoginSet.Image"), System.Drawing.Image)
		Me.ToolStripButtonLoginSet.ImageTransparentColor = System.Drawing.Color.Magenta
		Me.ToolStripButtonLoginSet.Name = "ToolStripButtonLoginSet"
		Me.ToolStripButtonLoginSet.Padding = New System.Windows.Forms.Padding(5)
		Me.ToolStripButtonLoginSet.Size = New System.Drawing.Size(108, 30)
		Me.ToolStripButtonLoginSet.Text = "ログイン設定"
		'
		'ToolStripSeparator3
		'
		Me.ToolStripSeparator3.Name = "ToolStripSeparator3"
		Me.ToolStripSeparator3.Size = New System.Drawing.Size(6, 33)
		'
		'ToolStripButtonNyukin
		'
		Me.ToolStripButtonNyukin.Image = CType(resources.GetObject("ToolStripButtonNyukin.Image"), System.Drawing.Image)
		Me.ToolStripButtonNyukin.ImageTransparentColor = System.Drawing.Color.Magenta
		Me.ToolStripButtonNyukin.Name = "ToolStripButtonNyukin"
		Me.ToolStripButtonNyukin.Padding = New System.Windows.Forms.Padding(5)
		Me.ToolStripButtonNyukin.Size = New System.Drawing.Size(85, 30)
		Me.ToolStripButtonNyukin.Text = "入金指示"
		'
		'ToolStripSeparator5
		'
		Me.ToolStripSeparator5.Name = "ToolStripSeparator5"
		Me.ToolStripSeparator5.Size = New System.Drawing.Size(6, 33)
		'
		'ToolStripButtonSeisan
		'
		Me.ToolStripButtonSeisan.Image = CType(resources.GetObject("ToolStripButtonSeisan.Image"), System.Drawing.Image)
		Me.ToolStripButtonSeisan.ImageTransparentColor = System.Drawing.Color.Magenta
		Me.ToolStripButtonSeisan.Name = "ToolStripButtonSeisan"
		Me.ToolStripButtonSeisan.Padding = New System.Windows.Forms.Padding(5)
		Me.ToolStripButtonSeisan.Size = New System.Drawing.Size(85, 30)
		Me.ToolStripButtonSeisan.Text = "精算指示"
		'
		'ToolStripSeparator6
		'
		Me.ToolStripSeparator6.Name = "ToolStripSeparator6"
		Me.ToolStripSeparator6.Size = New System.Drawing.Size(6, 33)
		'
		'ToolStripButtonZandaka
		'
		Me.ToolStripButtonZandaka.Image = CType(resources.GetObject("ToolStripButtonZandaka.Image"), System.Drawing.Image)
		Me.ToolStripButtonZandaka.ImageTransparentColor = System.Drawing.Color.Magenta
		Me.ToolStripButtonZandaka.Name = "ToolStripButtonZandaka"
		Me.ToolStripButtonZandaka.Padding = New System.Windows.Forms.Padding(5)
		Me.ToolStripButtonZandaka.Size = New System.Drawing.Size(85, 30)
		Me.ToolStripButtonZandaka.Text = "残高照会"
		'
		'ToolStripSeparator7
		'
		Me.ToolStripSeparator7.Name = "ToolStripSeparator7"
		Me.ToolStripSeparator7.Size = New System.Drawing.Size(6, 33)
		'
		'ToolStripButtonKakoDaraTorikomi
		'
		Me.ToolStripButtonKakoDaraTorikomi.Font = New System.Drawing.Font("游ゴシック", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
		Me.ToolStripButtonKakoDaraTorikomi.Image = CType(resources.GetObject("ToolStripButtonKakoDaraTorikomi.Image"), System.Drawing.Image)
		Me.ToolStripButtonKakoDaraTorikomi.ImageTransparentColor = System.Drawing.Color.Magenta
		Me.ToolStripButtonKakoDaraTorikomi.Name = "ToolStripButtonKakoDaraTorikomi"
		Me.ToolStripButtonKakoDaraTorikomi.Padding = New System.Windows.Forms.Padding(5)
		Me.ToolStripButtonKakoDaraTorikomi.Size = New System.Drawing.Size(121, 30)
		Me.ToolStripButtonKakoDaraTorikomi.Text = "過去データ取込"
		'
		'ToolStripSeparator1
		'
		Me.ToolStripSeparator1.Name = "ToolStripSeparator1"
		Me.ToolStripSeparator1.Size = New System.Drawing.Size(6, 33)
		'
		'ToolStripButtonKeirinJP
		'
		Me.ToolStripButtonKeirinJP.Font = New System.Drawing.Font("游ゴシック", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
		Me.ToolStripButtonKeirinJP.Image = CType(resources.GetObject("ToolStripButtonKeirinJP.Image"), System.Drawing.Image)
		Me.ToolStripButtonKeirinJP.ImageTransparentColor = System.Drawing.Color.Magenta
		Me.ToolStripButtonKeirinJP.Name = "ToolStripButtonKeirinJP"
		Me.ToolStripButtonKeirinJP.Padding = New System.Windows.Forms.Padding(5)
		Me.ToolStripButtonKeirinJP.Size = New System.Drawing.Size(93, 30)
		Me.ToolStripButtonKeirinJP.Text = "KEIRIN.JP"
		'
		'BtnIkkatsuShutoku
		'
		Me.BtnIkkatsuShutoku.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
		Me.BtnIkkatsuShutoku.BackColor = System.Drawing.SystemColors.Control
		Me.BtnIkkatsuShutoku.Font = New System.Drawing.Font("游ゴシック", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
		Me.BtnIkkatsuShutoku.Location = New System.Drawing.Point(1669, 944)
		Me.BtnIkkatsuShutoku.Name = "BtnIkkatsuShutoku"
		Me.BtnIkkatsuShutoku.Size = New System.Drawing.Size(120, 30)
		Me.BtnIkkatsuShutoku.TabIndex = 0
		Me.BtnIkkatsuShutoku.Text = "一括情報取得"
		Me.BtnIkkatsuShutoku.UseVisualStyleBackColor = True
		'
		'Timer1
		'
		Me.Timer1.Interval = 1000
		'
		'C1FlexGridProgram
		'
		Me.C1FlexGridProgram.AllowDragging = C1.Win.C1FlexGrid.AllowDraggingEnum.None
		Me.C1FlexGridProgram.AllowResizing = C1.Win.C1FlexGrid.AllowResizingEnum.None
		Me.C1FlexGridProgram.AllowSorting = C1.Win.C1FlexGrid.AllowSortingEnum.None
		Me.C1FlexGridProgram.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
		Me.C1FlexGridProgram.BackColor = System.Drawing.SystemColors.Control
		Me.C1FlexGridProgram.BorderStyle = C1.Win.C1FlexGrid.Util.BaseControls.BorderStyleEnum.FixedSingle
		Me.C1FlexGridProgram.ColumnInfo = "10,1,0,0,0,-1,Columns:"
		Me.C1FlexGridProgram.Font = New System.Drawing.Font("游ゴシック", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
		Me.C1FlexGridProgram.HighLight = C1.Win.C1FlexGrid.HighLightEnum.Never
		Me.C1FlexGridProgram.Location = New System.Drawing.Point(266, 41)
		Me.C1FlexGridProgram.Name = "C1FlexGridProgram"
		Me.C1FlexGridProgram.Size = New System.Drawing.Size(1609, 892)
		Me.C1FlexGridProgram.StyleInfo = resources.GetString("C1FlexGridProgram.StyleInfo")
		Me.C1FlexGridProgram.TabIndex = 0
		Me.C1FlexGridProgram.Tree.LineColor = System.Drawing.Color.Lime
		'
		'MainForm
		'
		Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.None
		Me.BackColor = System.Drawing.SystemColors.Control
		Me.ClientSize = New System.Drawing.Size(1887, 986)
		Me.Controls.Add(Me.C1FlexGridProgram)
		Me.Controls.Add(Me.BtnIkkatsuShutoku)
		Me.Controls.Add(Me.ToolStrip1)
		Me.Controls.Add(Me.TreeViewKaijyo)
		Me.Controls.Add(Me.BtnKaisaibi)
		Me.Controls.Add(Me.BtnBangumihyo)
		Me.Controls.Add(Me.BtnClose)
		Me.Cursor = System.Windows.Forms.Cursors.Default
		Me.DoubleBuffered = True
		Me.Font = New System.Drawing.Font("MS UI Gothic", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
		Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
		Me.MinimumSize = New System.Drawing.Size(1903, 1025)
		Me.Name = "MainForm"
		Me.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
		Me.ToolStrip1.ResumeLayout(False)
		Me.ToolStrip1.PerformLayout()
		CType(Me.C1FlexGridProgram, System.ComponentModel.ISupportInitialize).EndInit()
		Me.ResumeLayout(False)
		Me.PerformLayout()

	End Sub
	Friend WithEvents BtnClose As System.Windows.Forms.Button
	Friend WithEvents BtnBangumihyo As System.Windows.Forms.Button
	Friend WithEvents BtnKaisaibi As System.Windows.Forms.Button
	Friend WithEvents Timer2 As System.Windows.Forms.Timer
	Friend WithEvents TreeViewKaijyo As System.Windows.Forms.TreeView
    Public WithEvents ImageList1 As System.Windows.Forms.ImageList
	Friend WithEvents ToolStrip1 As System.Windows.Forms.ToolStrip
	Friend WithEvents ToolStripButtonDataBaseMaintenance As System.Windows.Forms.ToolStripButton
	Friend WithEvents ToolStripSeparator2 As System.Windows.Forms.ToolStripSeparator
	Friend WithEvents ToolStripButtonLoginSet As System.Windows.Forms.ToolStripButton
	Friend WithEvents ToolStripSeparator3 As System.Windows.Forms.ToolStripSeparator
	Friend WithEvents ToolStripButtonNyukin As System.Windows.Forms.ToolStripButton
	Friend WithEvents ToolStripSeparator5 As System.Windows.Forms.ToolStripSeparator
	Friend WithEvents ToolStripButtonSeisan As System.Windows.Forms.ToolStripButton
	Friend WithEvents ToolStripSeparator6 As System.Windows.Forms.ToolStripSeparator
	Friend WithEvents ToolStripButtonZandaka As System.Windows.Forms.ToolStripButton
	Friend WithEvents ToolStripSeparator7 As System.Windows.Forms.ToolStripSeparator
	Friend WithEvents BtnIkkatsuShutoku As System.Windows.Forms.Button
	Friend WithEvents ToolStripLabelTime As System.Windows.Forms.ToolStripLabel
	Friend WithEvents Timer1 As System.Windows.Forms.Timer
	Friend WithEvents ToolStripButtonKeirinJP As System.Windows.Forms.ToolStripButton
	Friend WithEvents ToolStripButtonKakoDaraTorikomi As System.Windows.Forms.ToolStripButton
	Friend WithEvents C1FlexGridProgram As C1.Win.C1FlexGrid.C1FlexGrid
	Friend WithEvents ToolStripSeparator1 As System.Windows.Forms.ToolStripSeparator
	Friend WithEvents ToolStripButtonEnvSet As System.Windows.Forms.ToolStripButton
#End Region

End Class
