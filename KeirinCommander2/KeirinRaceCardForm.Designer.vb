Partial Class KeirinRaceCardForm
    Inherits System.Windows.Forms.Form

    'メモ: 以下のプロシージャは Windows フォーム デザイナーで必要です。
    'Windows フォーム デザイナーを使用して変更できます。  
    'コード エディターを使って変更しないでください。
    <System.Diagnostics.DebuggerStepThrough()>
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(KeirinRaceCardForm))
        Me.Timer1 = New System.Windows.Forms.Timer(Me.components)
        Me.C1FlexGridType1OddsHyo = New C1.Win.C1FlexGrid.C1FlexGrid()
        Me.C1FlexGridKaimeHyo = New C1.Win.C1FlexGrid.C1FlexGrid()
        Me.Timer2 = New System.Windows.Forms.Timer(Me.components)
        Me.C1FlexGridKaimeHyoTotal = New C1.Win.C1FlexGrid.C1FlexGrid()
        Me.LblAlertMsg = New System.Windows.Forms.ToolStripStatusLabel()
        Me.ToolStripSplitButtonEnd = New System.Windows.Forms.ToolStripSplitButton()
        Me.C1FlexGridHaraimodoshi = New C1.Win.C1FlexGrid.C1FlexGrid()
        Me.BtnKaimeTenso = New System.Windows.Forms.Button()
        Me.BtnKaimeAdd = New System.Windows.Forms.Button()
        Me.BtnShikinhaibun = New System.Windows.Forms.Button()
        Me.BtnSaishin = New System.Windows.Forms.Button()
        Me.BtnShushi = New System.Windows.Forms.Button()
        Me.BtnTohyo = New System.Windows.Forms.Button()
        Me.BtnClose = New System.Windows.Forms.Button()
        Me.BtnLive = New System.Windows.Forms.Button()
        Me.BtnKaimeHyoClear = New System.Windows.Forms.Button()
        Me.BtnAllOn = New System.Windows.Forms.Button()
        Me.BtnAllOff = New System.Windows.Forms.Button()
        Me.BtnZandaka = New System.Windows.Forms.Button()
        Me.BtnSeisan = New System.Windows.Forms.Button()
        Me.BtnNyukin = New System.Windows.Forms.Button()
        Me.BtnLoginSet = New System.Windows.Forms.Button()
        Me.BtnOddsAdjustmentPercentage = New System.Windows.Forms.Button()
        Me.BtnNextRace = New System.Windows.Forms.Button()
        Me.BtnBeforeRace = New System.Windows.Forms.Button()
        Me.BtnIndex3Set = New System.Windows.Forms.Button()
        Me.BtnIndex1Set = New System.Windows.Forms.Button()
        Me.BtnIndex2Set = New System.Windows.Forms.Button()
        Me.ImageList1 = New System.Windows.Forms.ImageList(Me.components)
        Me.BtnRaceSelect = New System.Windows.Forms.Button()
        Me.LblTime = New System.Windows.Forms.Label()
        Me.C1FlexGridSelectOddsKachishiki = New C1.Win.C1FlexGrid.C1FlexGrid()
        Me.BtnDijest = New System.Windows.Forms.Button()
        Me.C1FlexGridRaceInfo1 = New C1.Win.C1FlexGrid.C1FlexGrid()
        Me.C1DockingTabPage2 = New C1.Win.C1Command.C1DockingTabPage()
        Me.C1FlexGridKishuRitsuBubseki3 = New C1.Win.C1FlexGrid.C1FlexGrid()
        Me.C1FlexGridKishuRitsuBubseki2 = New C1.Win.C1FlexGrid.C1FlexGrid()
        Me.C1FlexGridKishuRitsuBubseki1 = New C1.Win.C1FlexGrid.C1FlexGrid()
        Me.C1DockingTabPage1 = New C1.Win.C1Command.C1DockingTabPage()
        Me.C1FlexGridRaceCard1 = New C1.Win.C1FlexGrid.C1FlexGrid()
        Me.C1FlexGridRaceCard2 = New C1.Win.C1FlexGrid.C1FlexGrid()
        Me.C1DockingTab1 = New C1.Win.C1Command.C1DockingTab()
        Me.C1FlexGridYoso = New C1.Win.C1FlexGrid.C1FlexGrid()
        Me.C1FlexGridRaceInfo2 = New C1.Win.C1FlexGrid.C1FlexGrid()
        Me.C1FlexGridNarabiYoso = New C1.Win.C1FlexGrid.C1FlexGrid()
        Me.BtnLive2 = New System.Windows.Forms.Button()
        CType(Me.C1FlexGridType1OddsHyo, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.C1FlexGridKaimeHyo, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.C1FlexGridKaimeHyoTotal, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.C1FlexGridHaraimodoshi, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.C1FlexGridSelectOddsKachishiki, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.C1FlexGridRaceInfo1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.C1DockingTabPage2.SuspendLayout()
        CType(Me.C1FlexGridKishuRitsuBubseki3, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.C1FlexGridKishuRitsuBubseki2, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.C1FlexGridKishuRitsuBubseki1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.C1DockingTabPage1.SuspendLayout()
        CType(Me.C1FlexGridRaceCard1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.C1FlexGridRaceCard2, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.C1DockingTab1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.C1DockingTab1.SuspendLayout()
        CType(Me.C1FlexGridYoso, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.C1FlexGridRaceInfo2, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.C1FlexGridNarabiYoso, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'Timer1
        '
        Me.Timer1.Interval = 1000
        '
        'C1FlexGridType1OddsHyo
        '
        Me.C1FlexGridType1OddsHyo.AllowDragging = C1.Win.C1FlexGrid.AllowDraggingEnum.None
        Me.C1FlexGridType1OddsHyo.AllowResizing = C1.Win.C1FlexGrid.AllowResizingEnum.None
        Me.C1FlexGridType1OddsHyo.AllowSorting = C1.Win.C1FlexGrid.AllowSortingEnum.None
        Me.C1FlexGridType1OddsHyo.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.C1FlexGridType1OddsHyo.BorderStyle = CType(4, C1.Win.C1FlexGrid.Util.BaseControls.BorderStyleEnum)
        Me.C1FlexGridType1OddsHyo.ColumnInfo = "10,1,0,0,0,-1,Columns:"
        Me.C1FlexGridType1OddsHyo.Font = New System.Drawing.Font("ＭＳ ゴシック", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.C1FlexGridType1OddsHyo.HighLight = C1.Win.C1FlexGrid.HighLightEnum.Never
        Me.C1FlexGridType1OddsHyo.Location = New System.Drawing.Point(590, 557)
        Me.C1FlexGridType1OddsHyo.Name = "C1FlexGridType1OddsHyo"
        Me.C1FlexGridType1OddsHyo.ScrollBars = System.Windows.Forms.ScrollBars.None
        Me.C1FlexGridType1OddsHyo.Size = New System.Drawing.Size(289, 278)
        Me.C1FlexGridType1OddsHyo.StyleInfo = resources.GetString("C1FlexGridType1OddsHyo.StyleInfo")
        Me.C1FlexGridType1OddsHyo.TabIndex = 0
        '
        'C1FlexGridKaimeHyo
        '
        Me.C1FlexGridKaimeHyo.AllowDragging = C1.Win.C1FlexGrid.AllowDraggingEnum.None
        Me.C1FlexGridKaimeHyo.AllowResizing = C1.Win.C1FlexGrid.AllowResizingEnum.None
        Me.C1FlexGridKaimeHyo.AllowSorting = C1.Win.C1FlexGrid.AllowSortingEnum.None
        Me.C1FlexGridKaimeHyo.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.C1FlexGridKaimeHyo.BorderStyle = CType(4, C1.Win.C1FlexGrid.Util.BaseControls.BorderStyleEnum)
        Me.C1FlexGridKaimeHyo.ColumnInfo = "10,1,0,0,0,-1,Columns:"
        Me.C1FlexGridKaimeHyo.Font = New System.Drawing.Font("ＭＳ ゴシック", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.C1FlexGridKaimeHyo.HighLight = C1.Win.C1FlexGrid.HighLightEnum.Never
        Me.C1FlexGridKaimeHyo.Location = New System.Drawing.Point(1193, 557)
        Me.C1FlexGridKaimeHyo.Name = "C1FlexGridKaimeHyo"
        Me.C1FlexGridKaimeHyo.ScrollBars = System.Windows.Forms.ScrollBars.None
        Me.C1FlexGridKaimeHyo.Size = New System.Drawing.Size(289, 301)
        Me.C1FlexGridKaimeHyo.TabIndex = 0
        '
        'Timer2
        '
        Me.Timer2.Interval = 1000
        '
        'C1FlexGridKaimeHyoTotal
        '
        Me.C1FlexGridKaimeHyoTotal.AllowDragging = C1.Win.C1FlexGrid.AllowDraggingEnum.None
        Me.C1FlexGridKaimeHyoTotal.AllowResizing = C1.Win.C1FlexGrid.AllowResizingEnum.None
        Me.C1FlexGridKaimeHyoTotal.AllowSorting = C1.Win.C1FlexGrid.AllowSortingEnum.None
        Me.C1FlexGridKaimeHyoTotal.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.C1FlexGridKaimeHyoTotal.BorderStyle = CType(4, C1.Win.C1FlexGrid.Util.BaseControls.BorderStyleEnum)
        Me.C1FlexGridKaimeHyoTotal.ColumnInfo = "10,1,0,0,0,-1,Columns:"
        Me.C1FlexGridKaimeHyoTotal.Font = New System.Drawing.Font("ＭＳ ゴシック", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.C1FlexGridKaimeHyoTotal.HighLight = C1.Win.C1FlexGrid.HighLightEnum.Never
        Me.C1FlexGridKaimeHyoTotal.Location = New System.Drawing.Point(939, 748)
        Me.C1FlexGridKaimeHyoTotal.Margin = New System.Windows.Forms.Padding(0)
        Me.C1FlexGridKaimeHyoTotal.Name = "C1FlexGridKaimeHyoTotal"
        Me.C1FlexGridKaimeHyoTotal.ScrollBars = System.Windows.Forms.ScrollBars.None
        Me.C1FlexGridKaimeHyoTotal.Size = New System.Drawing.Size(218, 79)
        Me.C1FlexGridKaimeHyoTotal.TabIndex = 0
        '
        'LblAlertMsg
        '
        Me.LblAlertMsg.Font = New System.Drawing.Font("ＭＳ ゴシック", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.LblAlertMsg.Margin = New System.Windows.Forms.Padding(10)
        Me.LblAlertMsg.Name = "LblAlertMsg"
        Me.LblAlertMsg.Size = New System.Drawing.Size(175, 16)
        Me.LblAlertMsg.Text = "ToolStripStatusLabel1"
        '
        'ToolStripSplitButtonEnd
        '
        Me.ToolStripSplitButtonEnd.Alignment = System.Windows.Forms.ToolStripItemAlignment.Right
        Me.ToolStripSplitButtonEnd.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.ToolStripSplitButtonEnd.Name = "ToolStripSplitButtonEnd"
        Me.ToolStripSplitButtonEnd.Size = New System.Drawing.Size(67, 34)
        Me.ToolStripSplitButtonEnd.Text = "終了"
        '
        'C1FlexGridHaraimodoshi
        '
        Me.C1FlexGridHaraimodoshi.AllowDragging = C1.Win.C1FlexGrid.AllowDraggingEnum.None
        Me.C1FlexGridHaraimodoshi.AllowEditing = False
        Me.C1FlexGridHaraimodoshi.AllowSorting = C1.Win.C1FlexGrid.AllowSortingEnum.None
        Me.C1FlexGridHaraimodoshi.BorderStyle = CType(4, C1.Win.C1FlexGrid.Util.BaseControls.BorderStyleEnum)
        Me.C1FlexGridHaraimodoshi.ColumnInfo = "10,1,0,0,0,-1,Columns:"
        Me.C1FlexGridHaraimodoshi.FocusRect = C1.Win.C1FlexGrid.FocusRectEnum.None
        Me.C1FlexGridHaraimodoshi.HighLight = C1.Win.C1FlexGrid.HighLightEnum.Never
        Me.C1FlexGridHaraimodoshi.Language = C1.Util.Localization.Language.Japanese
        Me.C1FlexGridHaraimodoshi.Location = New System.Drawing.Point(10, 620)
        Me.C1FlexGridHaraimodoshi.Name = "C1FlexGridHaraimodoshi"
        Me.C1FlexGridHaraimodoshi.ScrollBars = System.Windows.Forms.ScrollBars.None
        Me.C1FlexGridHaraimodoshi.Size = New System.Drawing.Size(240, 150)
        Me.C1FlexGridHaraimodoshi.TabIndex = 0
        '
        'BtnKaimeTenso
        '
        Me.BtnKaimeTenso.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.BtnKaimeTenso.BackColor = System.Drawing.SystemColors.Control
        Me.BtnKaimeTenso.Font = New System.Drawing.Font("游ゴシック", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.BtnKaimeTenso.Location = New System.Drawing.Point(1129, 884)
        Me.BtnKaimeTenso.Name = "BtnKaimeTenso"
        Me.BtnKaimeTenso.Size = New System.Drawing.Size(100, 30)
        Me.BtnKaimeTenso.TabIndex = 0
        Me.BtnKaimeTenso.Text = "選択買目転送"
        Me.BtnKaimeTenso.UseVisualStyleBackColor = True
        '
        'BtnKaimeAdd
        '
        Me.BtnKaimeAdd.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.BtnKaimeAdd.BackColor = System.Drawing.SystemColors.Control
        Me.BtnKaimeAdd.Font = New System.Drawing.Font("游ゴシック", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.BtnKaimeAdd.Location = New System.Drawing.Point(1490, 867)
        Me.BtnKaimeAdd.Name = "BtnKaimeAdd"
        Me.BtnKaimeAdd.Size = New System.Drawing.Size(80, 30)
        Me.BtnKaimeAdd.TabIndex = 0
        Me.BtnKaimeAdd.Text = "買目追加"
        Me.BtnKaimeAdd.UseVisualStyleBackColor = True
        '
        'BtnShikinhaibun
        '
        Me.BtnShikinhaibun.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.BtnShikinhaibun.BackColor = System.Drawing.SystemColors.Control
        Me.BtnShikinhaibun.Font = New System.Drawing.Font("游ゴシック", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.BtnShikinhaibun.Location = New System.Drawing.Point(1576, 867)
        Me.BtnShikinhaibun.Name = "BtnShikinhaibun"
        Me.BtnShikinhaibun.Size = New System.Drawing.Size(100, 30)
        Me.BtnShikinhaibun.TabIndex = 0
        Me.BtnShikinhaibun.Text = "購入金再計算"
        Me.BtnShikinhaibun.UseVisualStyleBackColor = True
        '
        'BtnSaishin
        '
        Me.BtnSaishin.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.BtnSaishin.BackColor = System.Drawing.SystemColors.Control
        Me.BtnSaishin.Font = New System.Drawing.Font("游ゴシック", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.BtnSaishin.Location = New System.Drawing.Point(1669, 944)
        Me.BtnSaishin.Name = "BtnSaishin"
        Me.BtnSaishin.Size = New System.Drawing.Size(120, 30)
        Me.BtnSaishin.TabIndex = 0
        Me.BtnSaishin.Text = "最新情報取得"
        Me.BtnSaishin.UseVisualStyleBackColor = True
        '
        'BtnShushi
        '
        Me.BtnShushi.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.BtnShushi.BackColor = System.Drawing.SystemColors.Control
        Me.BtnShushi.Font = New System.Drawing.Font("游ゴシック", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.BtnShushi.Location = New System.Drawing.Point(1583, 944)
        Me.BtnShushi.Name = "BtnShushi"
        Me.BtnShushi.Size = New System.Drawing.Size(80, 30)
        Me.BtnShushi.TabIndex = 0
        Me.BtnShushi.Text = "収支表"
        Me.BtnShushi.UseVisualStyleBackColor = True
        '
        'BtnTohyo
        '
        Me.BtnTohyo.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.BtnTohyo.BackColor = System.Drawing.SystemColors.Control
        Me.BtnTohyo.Font = New System.Drawing.Font("游ゴシック", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.BtnTohyo.Location = New System.Drawing.Point(1682, 867)
        Me.BtnTohyo.Name = "BtnTohyo"
        Me.BtnTohyo.Size = New System.Drawing.Size(80, 30)
        Me.BtnTohyo.TabIndex = 0
        Me.BtnTohyo.Text = "車券購入"
        Me.BtnTohyo.UseVisualStyleBackColor = True
        '
        'BtnClose
        '
        Me.BtnClose.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.BtnClose.BackColor = System.Drawing.SystemColors.Control
        Me.BtnClose.Font = New System.Drawing.Font("游ゴシック", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.BtnClose.Location = New System.Drawing.Point(1795, 944)
        Me.BtnClose.Name = "BtnClose"
        Me.BtnClose.Size = New System.Drawing.Size(80, 30)
        Me.BtnClose.TabIndex = 0
        Me.BtnClose.Text = "閉じる"
        Me.BtnClose.UseVisualStyleBackColor = True
        '
        'BtnLive
        '
        Me.BtnLive.BackColor = System.Drawing.SystemColors.Control
        Me.BtnLive.Font = New System.Drawing.Font("游ゴシック", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.BtnLive.Location = New System.Drawing.Point(579, 5)
        Me.BtnLive.Name = "BtnLive"
        Me.BtnLive.Size = New System.Drawing.Size(100, 30)
        Me.BtnLive.TabIndex = 0
        Me.BtnLive.Text = "ライブ映像"
        Me.BtnLive.UseVisualStyleBackColor = True
        Me.BtnLive.Visible = False
        '
        'BtnKaimeHyoClear
        '
        Me.BtnKaimeHyoClear.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.BtnKaimeHyoClear.BackColor = System.Drawing.SystemColors.Control
        Me.BtnKaimeHyoClear.Font = New System.Drawing.Font("游ゴシック", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.BtnKaimeHyoClear.Location = New System.Drawing.Point(1354, 867)
        Me.BtnKaimeHyoClear.Name = "BtnKaimeHyoClear"
        Me.BtnKaimeHyoClear.Size = New System.Drawing.Size(130, 30)
        Me.BtnKaimeHyoClear.TabIndex = 0
        Me.BtnKaimeHyoClear.Text = "資金配分表クリア"
        Me.BtnKaimeHyoClear.UseVisualStyleBackColor = True
        '
        'BtnAllOn
        '
        Me.BtnAllOn.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.BtnAllOn.BackColor = System.Drawing.SystemColors.Control
        Me.BtnAllOn.Font = New System.Drawing.Font("游ゴシック", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.BtnAllOn.Location = New System.Drawing.Point(997, 884)
        Me.BtnAllOn.Name = "BtnAllOn"
        Me.BtnAllOn.Size = New System.Drawing.Size(60, 30)
        Me.BtnAllOn.TabIndex = 0
        Me.BtnAllOn.Text = "全ON"
        Me.BtnAllOn.UseVisualStyleBackColor = True
        '
        'BtnAllOff
        '
        Me.BtnAllOff.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.BtnAllOff.BackColor = System.Drawing.SystemColors.Control
        Me.BtnAllOff.Font = New System.Drawing.Font("游ゴシック", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.BtnAllOff.Location = New System.Drawing.Point(1063, 884)
        Me.BtnAllOff.Name = "BtnAllOff"
        Me.BtnAllOff.Size = New System.Drawing.Size(60, 30)
        Me.BtnAllOff.TabIndex = 0
        Me.BtnAllOff.Text = "全OFF"
        Me.BtnAllOff.UseVisualStyleBackColor = True
        '
        'BtnZandaka
        '
        Me.BtnZandaka.BackColor = System.Drawing.SystemColors.Control
        Me.BtnZandaka.Font = New System.Drawing.Font("游ゴシック", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.BtnZandaka.Location = New System.Drawing.Point(473, 5)
        Me.BtnZandaka.Name = "BtnZandaka"
        Me.BtnZandaka.Size = New System.Drawing.Size(100, 30)
        Me.BtnZandaka.TabIndex = 0
        Me.BtnZandaka.Text = "残高照会"
        Me.BtnZandaka.UseVisualStyleBackColor = True
        '
        'BtnSeisan
        '
        Me.BtnSeisan.BackColor = System.Drawing.SystemColors.Control
        Me.BtnSeisan.Font = New System.Drawing.Font("游ゴシック", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.BtnSeisan.Location = New System.Drawing.Point(365, 5)
        Me.BtnSeisan.Name = "BtnSeisan"
        Me.BtnSeisan.Size = New System.Drawing.Size(100, 30)
        Me.BtnSeisan.TabIndex = 0
        Me.BtnSeisan.Text = "精算指示"
        Me.BtnSeisan.UseVisualStyleBackColor = True
        '
        'BtnNyukin
        '
        Me.BtnNyukin.BackColor = System.Drawing.SystemColors.Control
        Me.BtnNyukin.Font = New System.Drawing.Font("游ゴシック", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.BtnNyukin.Location = New System.Drawing.Point(257, 5)
        Me.BtnNyukin.Name = "BtnNyukin"
        Me.BtnNyukin.Size = New System.Drawing.Size(100, 30)
        Me.BtnNyukin.TabIndex = 0
        Me.BtnNyukin.Text = "入金指示"
        Me.BtnNyukin.UseVisualStyleBackColor = True
        '
        'BtnLoginSet
        '
        Me.BtnLoginSet.BackColor = System.Drawing.SystemColors.Control
        Me.BtnLoginSet.Font = New System.Drawing.Font("游ゴシック", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.BtnLoginSet.Location = New System.Drawing.Point(5, 5)
        Me.BtnLoginSet.Name = "BtnLoginSet"
        Me.BtnLoginSet.Size = New System.Drawing.Size(120, 30)
        Me.BtnLoginSet.TabIndex = 0
        Me.BtnLoginSet.Text = "ログイン設定"
        Me.BtnLoginSet.UseVisualStyleBackColor = True
        '
        'BtnOddsAdjustmentPercentage
        '
        Me.BtnOddsAdjustmentPercentage.BackColor = System.Drawing.SystemColors.Control
        Me.BtnOddsAdjustmentPercentage.Cursor = System.Windows.Forms.Cursors.Default
        Me.BtnOddsAdjustmentPercentage.Font = New System.Drawing.Font("游ゴシック", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.BtnOddsAdjustmentPercentage.ForeColor = System.Drawing.SystemColors.ControlText
        Me.BtnOddsAdjustmentPercentage.Location = New System.Drawing.Point(131, 5)
        Me.BtnOddsAdjustmentPercentage.Name = "BtnOddsAdjustmentPercentage"
        Me.BtnOddsAdjustmentPercentage.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.BtnOddsAdjustmentPercentage.Size = New System.Drawing.Size(120, 30)
        Me.BtnOddsAdjustmentPercentage.TabIndex = 0
        Me.BtnOddsAdjustmentPercentage.Text = "調整オッズ設定"
        Me.BtnOddsAdjustmentPercentage.UseVisualStyleBackColor = True
        '
        'BtnNextRace
        '
        Me.BtnNextRace.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.BtnNextRace.BackColor = System.Drawing.SystemColors.Control
        Me.BtnNextRace.Cursor = System.Windows.Forms.Cursors.Default
        Me.BtnNextRace.Font = New System.Drawing.Font("游ゴシック", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.BtnNextRace.ForeColor = System.Drawing.SystemColors.ControlText
        Me.BtnNextRace.Location = New System.Drawing.Point(1569, 5)
        Me.BtnNextRace.Name = "BtnNextRace"
        Me.BtnNextRace.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.BtnNextRace.Size = New System.Drawing.Size(120, 30)
        Me.BtnNextRace.TabIndex = 0
        Me.BtnNextRace.Text = "次のレース↓"
        Me.BtnNextRace.UseVisualStyleBackColor = True
        '
        'BtnBeforeRace
        '
        Me.BtnBeforeRace.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.BtnBeforeRace.BackColor = System.Drawing.SystemColors.Control
        Me.BtnBeforeRace.Cursor = System.Windows.Forms.Cursors.Default
        Me.BtnBeforeRace.Font = New System.Drawing.Font("游ゴシック", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.BtnBeforeRace.ForeColor = System.Drawing.SystemColors.ControlText
        Me.BtnBeforeRace.Location = New System.Drawing.Point(1443, 5)
        Me.BtnBeforeRace.Name = "BtnBeforeRace"
        Me.BtnBeforeRace.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.BtnBeforeRace.Size = New System.Drawing.Size(120, 30)
        Me.BtnBeforeRace.TabIndex = 0
        Me.BtnBeforeRace.Text = "前のレース↑"
        Me.BtnBeforeRace.UseVisualStyleBackColor = True
        '
        'BtnIndex3Set
        '
        Me.BtnIndex3Set.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.BtnIndex3Set.BackColor = System.Drawing.SystemColors.Control
        Me.BtnIndex3Set.Font = New System.Drawing.Font("游ゴシック", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.BtnIndex3Set.Location = New System.Drawing.Point(1464, 944)
        Me.BtnIndex3Set.Name = "BtnIndex3Set"
        Me.BtnIndex3Set.Size = New System.Drawing.Size(90, 30)
        Me.BtnIndex3Set.TabIndex = 0
        Me.BtnIndex3Set.Text = "独自指数3"
        Me.BtnIndex3Set.UseVisualStyleBackColor = True
        Me.BtnIndex3Set.Visible = False
        '
        'BtnIndex1Set
        '
        Me.BtnIndex1Set.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.BtnIndex1Set.BackColor = System.Drawing.SystemColors.Control
        Me.BtnIndex1Set.Font = New System.Drawing.Font("游ゴシック", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.BtnIndex1Set.Location = New System.Drawing.Point(1272, 944)
        Me.BtnIndex1Set.Name = "BtnIndex1Set"
        Me.BtnIndex1Set.Size = New System.Drawing.Size(90, 30)
        Me.BtnIndex1Set.TabIndex = 0
        Me.BtnIndex1Set.Text = "独自指数1"
        Me.BtnIndex1Set.UseVisualStyleBackColor = True
        Me.BtnIndex1Set.Visible = False
        '
        'BtnIndex2Set
        '
        Me.BtnIndex2Set.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.BtnIndex2Set.BackColor = System.Drawing.SystemColors.Control
        Me.BtnIndex2Set.Font = New System.Drawing.Font("游ゴシック", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.BtnIndex2Set.Location = New System.Drawing.Point(1368, 944)
        Me.BtnIndex2Set.Name = "BtnIndex2Set"
        Me.BtnIndex2Set.Size = New System.Drawing.Size(90, 30)
        Me.BtnIndex2Set.TabIndex = 0
        Me.BtnIndex2Set.Text = "独自指数2"
        Me.BtnIndex2Set.UseVisualStyleBackColor = True
        Me.BtnIndex2Set.Visible = False
        '
        'ImageList1
        '
        Me.ImageList1.ImageStream = CType(resources.GetObject("ImageList1.ImageStream"), System.Windows.Forms.ImageListStreamer)
        Me.ImageList1.TransparentColor = System.Drawing.Color.Transparent
        Me.ImageList1.Images.SetKeyName(0, "2673_16.png")
        '
        'BtnRaceSelect
        '
        Me.BtnRaceSelect.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.BtnRaceSelect.BackColor = System.Drawing.SystemColors.Control
        Me.BtnRaceSelect.Cursor = System.Windows.Forms.Cursors.Default
        Me.BtnRaceSelect.Font = New System.Drawing.Font("游ゴシック", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.BtnRaceSelect.ForeColor = System.Drawing.SystemColors.ControlText
        Me.BtnRaceSelect.Location = New System.Drawing.Point(1317, 5)
        Me.BtnRaceSelect.Name = "BtnRaceSelect"
        Me.BtnRaceSelect.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.BtnRaceSelect.Size = New System.Drawing.Size(120, 30)
        Me.BtnRaceSelect.TabIndex = 0
        Me.BtnRaceSelect.Text = "レース選択"
        Me.BtnRaceSelect.UseVisualStyleBackColor = True
        '
        'LblTime
        '
        Me.LblTime.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.LblTime.BackColor = System.Drawing.Color.Black
        Me.LblTime.Font = New System.Drawing.Font("游ゴシック", 11.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.LblTime.ForeColor = System.Drawing.Color.Lime
        Me.LblTime.Location = New System.Drawing.Point(1695, 5)
        Me.LblTime.Name = "LblTime"
        Me.LblTime.Size = New System.Drawing.Size(180, 30)
        Me.LblTime.TabIndex = 0
        Me.LblTime.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'C1FlexGridSelectOddsKachishiki
        '
        Me.C1FlexGridSelectOddsKachishiki.AllowDragging = C1.Win.C1FlexGrid.AllowDraggingEnum.None
        Me.C1FlexGridSelectOddsKachishiki.AllowResizing = C1.Win.C1FlexGrid.AllowResizingEnum.None
        Me.C1FlexGridSelectOddsKachishiki.AllowSorting = C1.Win.C1FlexGrid.AllowSortingEnum.None
        Me.C1FlexGridSelectOddsKachishiki.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.C1FlexGridSelectOddsKachishiki.BorderStyle = CType(4, C1.Win.C1FlexGrid.Util.BaseControls.BorderStyleEnum)
        Me.C1FlexGridSelectOddsKachishiki.ColumnInfo = "10,1,0,0,0,-1,Columns:"
        Me.C1FlexGridSelectOddsKachishiki.DrawMode = C1.Win.C1FlexGrid.DrawModeEnum.OwnerDraw
        Me.C1FlexGridSelectOddsKachishiki.Font = New System.Drawing.Font("ＭＳ ゴシック", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.C1FlexGridSelectOddsKachishiki.HighLight = C1.Win.C1FlexGrid.HighLightEnum.Never
        Me.C1FlexGridSelectOddsKachishiki.Location = New System.Drawing.Point(504, 557)
        Me.C1FlexGridSelectOddsKachishiki.Name = "C1FlexGridSelectOddsKachishiki"
        Me.C1FlexGridSelectOddsKachishiki.ScrollBars = System.Windows.Forms.ScrollBars.None
        Me.C1FlexGridSelectOddsKachishiki.Size = New System.Drawing.Size(80, 278)
        Me.C1FlexGridSelectOddsKachishiki.StyleInfo = resources.GetString("C1FlexGridSelectOddsKachishiki.StyleInfo")
        Me.C1FlexGridSelectOddsKachishiki.TabIndex = 0
        '
        'BtnDijest
        '
        Me.BtnDijest.BackColor = System.Drawing.SystemColors.Control
        Me.BtnDijest.Font = New System.Drawing.Font("游ゴシック", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.BtnDijest.Location = New System.Drawing.Point(851, 5)
        Me.BtnDijest.Name = "BtnDijest"
        Me.BtnDijest.Size = New System.Drawing.Size(100, 30)
        Me.BtnDijest.TabIndex = 0
        Me.BtnDijest.Text = "ダイジェスト"
        Me.BtnDijest.UseVisualStyleBackColor = True
        '
        'C1FlexGridRaceInfo1
        '
        Me.C1FlexGridRaceInfo1.AllowResizing = C1.Win.C1FlexGrid.AllowResizingEnum.None
        Me.C1FlexGridRaceInfo1.AllowSorting = C1.Win.C1FlexGrid.AllowSortingEnum.None
        Me.C1FlexGridRaceInfo1.BorderStyle = CType(4, C1.Win.C1FlexGrid.Util.BaseControls.BorderStyleEnum)
        Me.C1FlexGridRaceInfo1.ColumnInfo = "10,1,0,0,0,-1,Columns:"
        Me.C1FlexGridRaceInfo1.DrawMode = C1.Win.C1FlexGrid.DrawModeEnum.OwnerDraw
        Me.C1FlexGridRaceInfo1.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.C1FlexGridRaceInfo1.HighLight = C1.Win.C1FlexGrid.HighLightEnum.Never
        Me.C1FlexGridRaceInfo1.Location = New System.Drawing.Point(10, 40)
        Me.C1FlexGridRaceInfo1.Name = "C1FlexGridRaceInfo1"
        Me.C1FlexGridRaceInfo1.ScrollBars = System.Windows.Forms.ScrollBars.None
        Me.C1FlexGridRaceInfo1.Size = New System.Drawing.Size(100, 28)
        Me.C1FlexGridRaceInfo1.TabIndex = 0
        '
        'C1DockingTabPage2
        '
        Me.C1DockingTabPage2.Controls.Add(Me.C1FlexGridKishuRitsuBubseki3)
        Me.C1DockingTabPage2.Controls.Add(Me.C1FlexGridKishuRitsuBubseki2)
        Me.C1DockingTabPage2.Controls.Add(Me.C1FlexGridKishuRitsuBubseki1)
        Me.C1DockingTabPage2.ImageIndex = 0
        Me.C1DockingTabPage2.Location = New System.Drawing.Point(1, 31)
        Me.C1DockingTabPage2.Name = "C1DockingTabPage2"
        Me.C1DockingTabPage2.Padding = New System.Windows.Forms.Padding(10)
        Me.C1DockingTabPage2.Size = New System.Drawing.Size(1873, 290)
        Me.C1DockingTabPage2.TabBackColor = System.Drawing.SystemColors.Control
        Me.C1DockingTabPage2.TabBackColorSelected = System.Drawing.SystemColors.Control
        Me.C1DockingTabPage2.TabForeColor = System.Drawing.Color.Black
        Me.C1DockingTabPage2.TabForeColorSelected = System.Drawing.Color.Red
        Me.C1DockingTabPage2.TabIndex = 1
        Me.C1DockingTabPage2.Text = "回収率最適化分析"
        '
        'C1FlexGridKishuRitsuBubseki3
        '
        Me.C1FlexGridKishuRitsuBubseki3.AllowEditing = False
        Me.C1FlexGridKishuRitsuBubseki3.AllowSorting = C1.Win.C1FlexGrid.AllowSortingEnum.None
        Me.C1FlexGridKishuRitsuBubseki3.BorderStyle = CType(4, C1.Win.C1FlexGrid.Util.BaseControls.BorderStyleEnum)
        Me.C1FlexGridKishuRitsuBubseki3.ColumnInfo = "10,1,0,0,0,-1,Columns:"
        Me.C1FlexGridKishuRitsuBubseki3.FocusRect = C1.Win.C1FlexGrid.FocusRectEnum.None
        Me.C1FlexGridKishuRitsuBubseki3.HighLight = C1.Win.C1FlexGrid.HighLightEnum.Never
        Me.C1FlexGridKishuRitsuBubseki3.Language = C1.Util.Localization.Language.Japanese
        Me.C1FlexGridKishuRitsuBubseki3.Location = New System.Drawing.Point(602, 33)
        Me.C1FlexGridKishuRitsuBubseki3.Name = "C1FlexGridKishuRitsuBubseki3"
        Me.C1FlexGridKishuRitsuBubseki3.ScrollBars = System.Windows.Forms.ScrollBars.None
        Me.C1FlexGridKishuRitsuBubseki3.Size = New System.Drawing.Size(240, 150)
        Me.C1FlexGridKishuRitsuBubseki3.TabIndex = 0
        '
        'C1FlexGridKishuRitsuBubseki2
        '
        Me.C1FlexGridKishuRitsuBubseki2.AllowEditing = False
        Me.C1FlexGridKishuRitsuBubseki2.AllowSorting = C1.Win.C1FlexGrid.AllowSortingEnum.None
        Me.C1FlexGridKishuRitsuBubseki2.BorderStyle = CType(4, C1.Win.C1FlexGrid.Util.BaseControls.BorderStyleEnum)
        Me.C1FlexGridKishuRitsuBubseki2.ColumnInfo = "10,1,0,0,0,-1,Columns:"
        Me.C1FlexGridKishuRitsuBubseki2.FocusRect = C1.Win.C1FlexGrid.FocusRectEnum.None
        Me.C1FlexGridKishuRitsuBubseki2.HighLight = C1.Win.C1FlexGrid.HighLightEnum.Never
        Me.C1FlexGridKishuRitsuBubseki2.Language = C1.Util.Localization.Language.Japanese
        Me.C1FlexGridKishuRitsuBubseki2.Location = New System.Drawing.Point(322, 33)
        Me.C1FlexGridKishuRitsuBubseki2.Name = "C1FlexGridKishuRitsuBubseki2"
        Me.C1FlexGridKishuRitsuBubseki2.ScrollBars = System.Windows.Forms.ScrollBars.None
        Me.C1FlexGridKishuRitsuBubseki2.Size = New System.Drawing.Size(240, 150)
        Me.C1FlexGridKishuRitsuBubseki2.TabIndex = 0
        '
        'C1FlexGridKishuRitsuBubseki1
        '
        Me.C1FlexGridKishuRitsuBubseki1.AllowEditing = False
        Me.C1FlexGridKishuRitsuBubseki1.AllowSorting = C1.Win.C1FlexGrid.AllowSortingEnum.None
        Me.C1FlexGridKishuRitsuBubseki1.BorderStyle = CType(4, C1.Win.C1FlexGrid.Util.BaseControls.BorderStyleEnum)
        Me.C1FlexGridKishuRitsuBubseki1.ColumnInfo = "10,1,0,0,0,-1,Columns:"
        Me.C1FlexGridKishuRitsuBubseki1.FocusRect = C1.Win.C1FlexGrid.FocusRectEnum.None
        Me.C1FlexGridKishuRitsuBubseki1.HighLight = C1.Win.C1FlexGrid.HighLightEnum.Never
        Me.C1FlexGridKishuRitsuBubseki1.Language = C1.Util.Localization.Language.Japanese
        Me.C1FlexGridKishuRitsuBubseki1.Location = New System.Drawing.Point(37, 33)
        Me.C1FlexGridKishuRitsuBubseki1.Name = "C1FlexGridKishuRitsuBubseki1"
        Me.C1FlexGridKishuRitsuBubseki1.ScrollBars = System.Windows.Forms.ScrollBars.None
        Me.C1FlexGridKishuRitsuBubseki1.Size = New System.Drawing.Size(240, 150)
        Me.C1FlexGridKishuRitsuBubseki1.TabIndex = 0
        '
        'C1DockingTabPage1
        '
        Me.C1DockingTabPage1.Controls.Add(Me.C1FlexGridRaceCard1)
        Me.C1DockingTabPage1.ImageIndex = 0
        Me.C1DockingTabPage1.Location = New System.Drawing.Point(1, 31)
        Me.C1DockingTabPage1.Margin = New System.Windows.Forms.Padding(0)
        Me.C1DockingTabPage1.Name = "C1DockingTabPage1"
        Me.C1DockingTabPage1.Size = New System.Drawing.Size(1873, 290)
        Me.C1DockingTabPage1.TabBackColor = System.Drawing.SystemColors.Control
        Me.C1DockingTabPage1.TabBackColorSelected = System.Drawing.SystemColors.Control
        Me.C1DockingTabPage1.TabForeColor = System.Drawing.Color.Black
        Me.C1DockingTabPage1.TabForeColorSelected = System.Drawing.Color.Red
        Me.C1DockingTabPage1.TabIndex = 0
        Me.C1DockingTabPage1.Text = "出走表"
        '
        'C1FlexGridRaceCard1
        '
        Me.C1FlexGridRaceCard1.AllowDragging = C1.Win.C1FlexGrid.AllowDraggingEnum.None
        Me.C1FlexGridRaceCard1.AllowResizing = C1.Win.C1FlexGrid.AllowResizingEnum.None
        Me.C1FlexGridRaceCard1.AllowSorting = C1.Win.C1FlexGrid.AllowSortingEnum.None
        Me.C1FlexGridRaceCard1.BackColor = System.Drawing.Color.LightGray
        Me.C1FlexGridRaceCard1.BorderStyle = CType(4, C1.Win.C1FlexGrid.Util.BaseControls.BorderStyleEnum)
        Me.C1FlexGridRaceCard1.ColumnInfo = "10,1,0,0,0,-1,Columns:"
        Me.C1FlexGridRaceCard1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.C1FlexGridRaceCard1.DrawMode = C1.Win.C1FlexGrid.DrawModeEnum.OwnerDraw
        Me.C1FlexGridRaceCard1.Font = New System.Drawing.Font("游ゴシック", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.C1FlexGridRaceCard1.HighLight = C1.Win.C1FlexGrid.HighLightEnum.Never
        Me.C1FlexGridRaceCard1.Location = New System.Drawing.Point(0, 0)
        Me.C1FlexGridRaceCard1.Name = "C1FlexGridRaceCard1"
        Me.C1FlexGridRaceCard1.ScrollBars = System.Windows.Forms.ScrollBars.None
        Me.C1FlexGridRaceCard1.Size = New System.Drawing.Size(1873, 290)
        Me.C1FlexGridRaceCard1.StyleInfo = resources.GetString("C1FlexGridRaceCard1.StyleInfo")
        Me.C1FlexGridRaceCard1.TabIndex = 0
        '
        'C1FlexGridRaceCard2
        '
        Me.C1FlexGridRaceCard2.AllowDragging = C1.Win.C1FlexGrid.AllowDraggingEnum.None
        Me.C1FlexGridRaceCard2.AllowResizing = C1.Win.C1FlexGrid.AllowResizingEnum.None
        Me.C1FlexGridRaceCard2.AllowSorting = C1.Win.C1FlexGrid.AllowSortingEnum.None
        Me.C1FlexGridRaceCard2.BackColor = System.Drawing.Color.LightGray
        Me.C1FlexGridRaceCard2.BorderStyle = CType(4, C1.Win.C1FlexGrid.Util.BaseControls.BorderStyleEnum)
        Me.C1FlexGridRaceCard2.ColumnInfo = "10,1,0,0,0,-1,Columns:"
        Me.C1FlexGridRaceCard2.DrawMode = C1.Win.C1FlexGrid.DrawModeEnum.OwnerDraw
        Me.C1FlexGridRaceCard2.Font = New System.Drawing.Font("游ゴシック", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.C1FlexGridRaceCard2.HighLight = C1.Win.C1FlexGrid.HighLightEnum.Never
        Me.C1FlexGridRaceCard2.Location = New System.Drawing.Point(12, 437)
        Me.C1FlexGridRaceCard2.Name = "C1FlexGridRaceCard2"
        Me.C1FlexGridRaceCard2.ScrollBars = System.Windows.Forms.ScrollBars.None
        Me.C1FlexGridRaceCard2.Size = New System.Drawing.Size(489, 67)
        Me.C1FlexGridRaceCard2.StyleInfo = resources.GetString("C1FlexGridRaceCard2.StyleInfo")
        Me.C1FlexGridRaceCard2.TabIndex = 0
        '
        'C1DockingTab1
        '
        Me.C1DockingTab1.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.C1DockingTab1.Controls.Add(Me.C1DockingTabPage1)
        Me.C1DockingTab1.Controls.Add(Me.C1DockingTabPage2)
        Me.C1DockingTab1.Font = New System.Drawing.Font("游ゴシック", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.C1DockingTab1.HotTrack = True
        Me.C1DockingTab1.ImageList = Me.ImageList1
        Me.C1DockingTab1.Indent = 10
        Me.C1DockingTab1.ItemSize = New System.Drawing.Size(0, 30)
        Me.C1DockingTab1.Location = New System.Drawing.Point(5, 106)
        Me.C1DockingTab1.Name = "C1DockingTab1"
        Me.C1DockingTab1.Padding = New System.Drawing.Point(5, 0)
        Me.C1DockingTab1.SelectedTabBold = True
        Me.C1DockingTab1.ShowTabList = True
        Me.C1DockingTab1.Size = New System.Drawing.Size(1875, 322)
        Me.C1DockingTab1.TabAreaSpacing = 0
        Me.C1DockingTab1.TabIndex = 0
        Me.C1DockingTab1.TabLook = C1.Win.C1Command.ButtonLookFlags.TextAndImage
        Me.C1DockingTab1.TabSizeMode = C1.Win.C1Command.TabSizeModeEnum.Fit
        Me.C1DockingTab1.TabsSpacing = 0
        Me.C1DockingTab1.TabStyle = CType(3, C1.Win.C1Command.TabStyleEnum)
        Me.C1DockingTab1.TabTextAlignment = System.Drawing.StringAlignment.Near
        Me.C1DockingTab1.TextDirection = C1.Win.C1Command.TabTextDirectionEnum.Horizontal
        Me.C1DockingTab1.VisualStyle = C1.Win.C1Command.VisualStyle.Custom
        Me.C1DockingTab1.VisualStyleBase = CType(12, C1.Win.C1Command.VisualStyle)
        '
        'C1FlexGridYoso
        '
        Me.C1FlexGridYoso.AllowDragging = C1.Win.C1FlexGrid.AllowDraggingEnum.None
        Me.C1FlexGridYoso.AllowEditing = False
        Me.C1FlexGridYoso.AllowSorting = C1.Win.C1FlexGrid.AllowSortingEnum.None
        Me.C1FlexGridYoso.BorderStyle = CType(4, C1.Win.C1FlexGrid.Util.BaseControls.BorderStyleEnum)
        Me.C1FlexGridYoso.ColumnInfo = "10,1,0,0,0,-1,Columns:"
        Me.C1FlexGridYoso.FocusRect = C1.Win.C1FlexGrid.FocusRectEnum.None
        Me.C1FlexGridYoso.HighLight = C1.Win.C1FlexGrid.HighLightEnum.Never
        Me.C1FlexGridYoso.Language = C1.Util.Localization.Language.Japanese
        Me.C1FlexGridYoso.Location = New System.Drawing.Point(438, 884)
        Me.C1FlexGridYoso.Name = "C1FlexGridYoso"
        Me.C1FlexGridYoso.ScrollBars = System.Windows.Forms.ScrollBars.None
        Me.C1FlexGridYoso.Size = New System.Drawing.Size(117, 90)
        Me.C1FlexGridYoso.TabIndex = 1
        '
        'C1FlexGridRaceInfo2
        '
        Me.C1FlexGridRaceInfo2.AllowResizing = C1.Win.C1FlexGrid.AllowResizingEnum.None
        Me.C1FlexGridRaceInfo2.AllowSorting = C1.Win.C1FlexGrid.AllowSortingEnum.None
        Me.C1FlexGridRaceInfo2.BorderStyle = CType(4, C1.Win.C1FlexGrid.Util.BaseControls.BorderStyleEnum)
        Me.C1FlexGridRaceInfo2.ColumnInfo = "10,1,0,0,0,-1,Columns:"
        Me.C1FlexGridRaceInfo2.DrawMode = C1.Win.C1FlexGrid.DrawModeEnum.OwnerDraw
        Me.C1FlexGridRaceInfo2.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.C1FlexGridRaceInfo2.HighLight = C1.Win.C1FlexGrid.HighLightEnum.Never
        Me.C1FlexGridRaceInfo2.Location = New System.Drawing.Point(10, 72)
        Me.C1FlexGridRaceInfo2.Name = "C1FlexGridRaceInfo2"
        Me.C1FlexGridRaceInfo2.ScrollBars = System.Windows.Forms.ScrollBars.None
        Me.C1FlexGridRaceInfo2.Size = New System.Drawing.Size(100, 28)
        Me.C1FlexGridRaceInfo2.TabIndex = 4
        '
        'C1FlexGridNarabiYoso
        '
        Me.C1FlexGridNarabiYoso.AllowResizing = C1.Win.C1FlexGrid.AllowResizingEnum.None
        Me.C1FlexGridNarabiYoso.AllowSorting = C1.Win.C1FlexGrid.AllowSortingEnum.None
        Me.C1FlexGridNarabiYoso.BackColor = System.Drawing.Color.Silver
        Me.C1FlexGridNarabiYoso.BorderStyle = CType(4, C1.Win.C1FlexGrid.Util.BaseControls.BorderStyleEnum)
        Me.C1FlexGridNarabiYoso.ColumnInfo = "10,1,0,0,0,-1,Columns:"
        Me.C1FlexGridNarabiYoso.DrawMode = C1.Win.C1FlexGrid.DrawModeEnum.OwnerDraw
        Me.C1FlexGridNarabiYoso.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.C1FlexGridNarabiYoso.HighLight = C1.Win.C1FlexGrid.HighLightEnum.Never
        Me.C1FlexGridNarabiYoso.Location = New System.Drawing.Point(116, 72)
        Me.C1FlexGridNarabiYoso.Name = "C1FlexGridNarabiYoso"
        Me.C1FlexGridNarabiYoso.ScrollBars = System.Windows.Forms.ScrollBars.None
        Me.C1FlexGridNarabiYoso.Size = New System.Drawing.Size(100, 28)
        Me.C1FlexGridNarabiYoso.StyleInfo = resources.GetString("C1FlexGridNarabiYoso.StyleInfo")
        Me.C1FlexGridNarabiYoso.TabIndex = 5
        '
        'BtnLive2
        '
        Me.BtnLive2.BackColor = System.Drawing.SystemColors.Control
        Me.BtnLive2.Font = New System.Drawing.Font("游ゴシック", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.BtnLive2.Location = New System.Drawing.Point(685, 5)
        Me.BtnLive2.Name = "BtnLive2"
        Me.BtnLive2.Size = New System.Drawing.Size(162, 30)
        Me.BtnLive2.TabIndex = 0
        Me.BtnLive2.Text = "ライブ映像(OddsPark)"
        Me.BtnLive2.UseVisualStyleBackColor = True
        '
        'KeirinRaceCardForm
        '
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.None
        Me.BackColor = System.Drawing.SystemColors.Control
        Me.ClientSize = New System.Drawing.Size(1887, 986)
        Me.Controls.Add(Me.BtnLive2)
        Me.Controls.Add(Me.C1FlexGridNarabiYoso)
        Me.Controls.Add(Me.C1FlexGridYoso)
        Me.Controls.Add(Me.C1FlexGridRaceInfo2)
        Me.Controls.Add(Me.C1FlexGridRaceCard2)
        Me.Controls.Add(Me.C1DockingTab1)
        Me.Controls.Add(Me.C1FlexGridHaraimodoshi)
        Me.Controls.Add(Me.BtnIndex3Set)
        Me.Controls.Add(Me.BtnIndex1Set)
        Me.Controls.Add(Me.BtnIndex2Set)
        Me.Controls.Add(Me.C1FlexGridRaceInfo1)
        Me.Controls.Add(Me.BtnDijest)
        Me.Controls.Add(Me.C1FlexGridSelectOddsKachishiki)
        Me.Controls.Add(Me.LblTime)
        Me.Controls.Add(Me.BtnRaceSelect)
        Me.Controls.Add(Me.BtnBeforeRace)
        Me.Controls.Add(Me.BtnNextRace)
        Me.Controls.Add(Me.BtnOddsAdjustmentPercentage)
        Me.Controls.Add(Me.BtnZandaka)
        Me.Controls.Add(Me.BtnSeisan)
        Me.Controls.Add(Me.BtnNyukin)
        Me.Controls.Add(Me.BtnLoginSet)
        Me.Controls.Add(Me.BtnKaimeTenso)
        Me.Controls.Add(Me.BtnAllOff)
        Me.Controls.Add(Me.BtnAllOn)
        Me.Controls.Add(Me.BtnKaimeHyoClear)
        Me.Controls.Add(Me.BtnLive)
        Me.Controls.Add(Me.BtnClose)
        Me.Controls.Add(Me.BtnTohyo)
        Me.Controls.Add(Me.BtnShushi)
        Me.Controls.Add(Me.BtnSaishin)
        Me.Controls.Add(Me.BtnShikinhaibun)
        Me.Controls.Add(Me.BtnKaimeAdd)
        Me.Controls.Add(Me.C1FlexGridKaimeHyoTotal)
        Me.Controls.Add(Me.C1FlexGridKaimeHyo)
        Me.Controls.Add(Me.C1FlexGridType1OddsHyo)
        Me.Cursor = System.Windows.Forms.Cursors.Default
        Me.DoubleBuffered = True
        Me.Font = New System.Drawing.Font("游ゴシック", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.Location = New System.Drawing.Point(3, 29)
        Me.MinimumSize = New System.Drawing.Size(1903, 1025)
        Me.Name = "KeirinRaceCardForm"
        Me.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        CType(Me.C1FlexGridType1OddsHyo, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.C1FlexGridKaimeHyo, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.C1FlexGridKaimeHyoTotal, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.C1FlexGridHaraimodoshi, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.C1FlexGridSelectOddsKachishiki, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.C1FlexGridRaceInfo1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.C1DockingTabPage2.ResumeLayout(False)
        CType(Me.C1FlexGridKishuRitsuBubseki3, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.C1FlexGridKishuRitsuBubseki2, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.C1FlexGridKishuRitsuBubseki1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.C1DockingTabPage1.ResumeLayout(False)
        CType(Me.C1FlexGridRaceCard1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.C1FlexGridRaceCard2, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.C1DockingTab1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.C1DockingTab1.ResumeLayout(False)
        CType(Me.C1FlexGridYoso, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.C1FlexGridRaceInfo2, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.C1FlexGridNarabiYoso, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub

End Class
