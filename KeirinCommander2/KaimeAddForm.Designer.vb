Partial Class KaimeAddForm
    Inherits System.Windows.Forms.Form
#Region "Windows フォーム デザイナーで生成されたコード "
	
	<System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
        Me.BtnClose = New System.Windows.Forms.Button()
        Me.BtnKaimeClear = New System.Windows.Forms.Button()
        Me.FraBox = New System.Windows.Forms.GroupBox()
        Me.BtnBoxTenkai3RT = New System.Windows.Forms.Button()
        Me.ChkBoxShaNo9 = New System.Windows.Forms.CheckBox()
        Me.ChkBoxShaNo8 = New System.Windows.Forms.CheckBox()
        Me.ChkBoxShaNo7 = New System.Windows.Forms.CheckBox()
        Me.BtnBoxTenkai2RT = New System.Windows.Forms.Button()
        Me.ChkBoxShaNo6 = New System.Windows.Forms.CheckBox()
        Me.ChkBoxShaNo5 = New System.Windows.Forms.CheckBox()
        Me.ChkBoxShaNo4 = New System.Windows.Forms.CheckBox()
        Me.ChkBoxShaNo3 = New System.Windows.Forms.CheckBox()
        Me.ChkBoxShaNo2 = New System.Windows.Forms.CheckBox()
        Me.ChkBoxShaNo1 = New System.Windows.Forms.CheckBox()
        Me.FraChakuJyunShiteiBox = New System.Windows.Forms.GroupBox()
        Me.BtnF1Tenkai3RF = New System.Windows.Forms.Button()
        Me.LblF1Chaku3 = New System.Windows.Forms.Label()
        Me.LblF1Chaku2 = New System.Windows.Forms.Label()
        Me.LblF1Chaku1 = New System.Windows.Forms.Label()
        Me.BtnF1Tenkai2RT = New System.Windows.Forms.Button()
        Me.ChkF1Chaku3ShaNo9 = New System.Windows.Forms.CheckBox()
        Me.ChkF1Chaku3ShaNo8 = New System.Windows.Forms.CheckBox()
        Me.ChkF1Chaku3ShaNo7 = New System.Windows.Forms.CheckBox()
        Me.ChkF1Chaku3ShaNo6 = New System.Windows.Forms.CheckBox()
        Me.ChkF1Chaku3ShaNo5 = New System.Windows.Forms.CheckBox()
        Me.ChkF1Chaku3ShaNo4 = New System.Windows.Forms.CheckBox()
        Me.ChkF1Chaku3ShaNo3 = New System.Windows.Forms.CheckBox()
        Me.ChkF1Chaku3ShaNo2 = New System.Windows.Forms.CheckBox()
        Me.ChkF1Chaku3ShaNo1 = New System.Windows.Forms.CheckBox()
        Me.ChkF1Chaku2ShaNo9 = New System.Windows.Forms.CheckBox()
        Me.ChkF1Chaku2ShaNo8 = New System.Windows.Forms.CheckBox()
        Me.ChkF1Chaku2ShaNo7 = New System.Windows.Forms.CheckBox()
        Me.ChkF1Chaku2ShaNo6 = New System.Windows.Forms.CheckBox()
        Me.ChkF1Chaku2ShaNo5 = New System.Windows.Forms.CheckBox()
        Me.ChkF1Chaku2ShaNo4 = New System.Windows.Forms.CheckBox()
        Me.ChkF1Chaku2ShaNo3 = New System.Windows.Forms.CheckBox()
        Me.ChkF1Chaku2ShaNo2 = New System.Windows.Forms.CheckBox()
        Me.ChkF1Chaku2ShaNo1 = New System.Windows.Forms.CheckBox()
        Me.BtnF1Tenkai3RT = New System.Windows.Forms.Button()
        Me.ChkF1Chaku1ShaNo9 = New System.Windows.Forms.CheckBox()
        Me.ChkF1Chaku1ShaNo8 = New System.Windows.Forms.CheckBox()
        Me.ChkF1Chaku1ShaNo7 = New System.Windows.Forms.CheckBox()
        Me.ChkF1Chaku1ShaNo6 = New System.Windows.Forms.CheckBox()
        Me.ChkF1Chaku1ShaNo5 = New System.Windows.Forms.CheckBox()
        Me.ChkF1Chaku1ShaNo4 = New System.Windows.Forms.CheckBox()
        Me.ChkF1Chaku1ShaNo3 = New System.Windows.Forms.CheckBox()
        Me.ChkF1Chaku1ShaNo2 = New System.Windows.Forms.CheckBox()
        Me.ChkF1Chaku1ShaNo1 = New System.Windows.Forms.CheckBox()
        Me.GroupBox1 = New System.Windows.Forms.GroupBox()
        Me.BtnF2Tenkai3RF = New System.Windows.Forms.Button()
        Me.LblF2Chaku2 = New System.Windows.Forms.Label()
        Me.LblF2Chaku1 = New System.Windows.Forms.Label()
        Me.ChkF2Chaku2ShaNo9 = New System.Windows.Forms.CheckBox()
        Me.ChkF2Chaku2ShaNo8 = New System.Windows.Forms.CheckBox()
        Me.ChkF2Chaku2ShaNo7 = New System.Windows.Forms.CheckBox()
        Me.ChkF2Chaku2ShaNo6 = New System.Windows.Forms.CheckBox()
        Me.ChkF2Chaku2ShaNo5 = New System.Windows.Forms.CheckBox()
        Me.ChkF2Chaku2ShaNo4 = New System.Windows.Forms.CheckBox()
        Me.ChkF2Chaku2ShaNo3 = New System.Windows.Forms.CheckBox()
        Me.ChkF2Chaku2ShaNo2 = New System.Windows.Forms.CheckBox()
        Me.ChkF2Chaku2ShaNo1 = New System.Windows.Forms.CheckBox()
        Me.ChkF2Chaku1ShaNo9 = New System.Windows.Forms.CheckBox()
        Me.ChkF2Chaku1ShaNo8 = New System.Windows.Forms.CheckBox()
        Me.ChkF2Chaku1ShaNo7 = New System.Windows.Forms.CheckBox()
        Me.ChkF2Chaku1ShaNo6 = New System.Windows.Forms.CheckBox()
        Me.ChkF2Chaku1ShaNo5 = New System.Windows.Forms.CheckBox()
        Me.ChkF2Chaku1ShaNo4 = New System.Windows.Forms.CheckBox()
        Me.ChkF2Chaku1ShaNo3 = New System.Windows.Forms.CheckBox()
        Me.ChkF2Chaku1ShaNo2 = New System.Windows.Forms.CheckBox()
        Me.ChkF2Chaku1ShaNo1 = New System.Windows.Forms.CheckBox()
        Me.CboNinkiKakeshiki = New System.Windows.Forms.ComboBox()
        Me.LblNinki3 = New System.Windows.Forms.Label()
        Me.LblNinki1 = New System.Windows.Forms.Label()
        Me.LblNinki2 = New System.Windows.Forms.Label()
        Me.CboOddsHaniKakeshiki = New System.Windows.Forms.ComboBox()
        Me.NumericUpDownNinkiNinkiF = New System.Windows.Forms.NumericUpDown()
        Me.NumericUpDownNinkiNinkiT = New System.Windows.Forms.NumericUpDown()
        Me.NumericUpDownOddsHaniOddsT = New System.Windows.Forms.NumericUpDown()
        Me.NumericUpDownOddsHaniOddsF = New System.Windows.Forms.NumericUpDown()
        Me.LblOddsHani3 = New System.Windows.Forms.Label()
        Me.LblOddsHani1 = New System.Windows.Forms.Label()
        Me.LblOddsHani2 = New System.Windows.Forms.Label()
        Me.CboOddsBorderKaimeKakeshiki = New System.Windows.Forms.ComboBox()
        Me.LblOddsBorder3 = New System.Windows.Forms.Label()
        Me.LblOddsBorder2 = New System.Windows.Forms.Label()
        Me.LblOddsBorder1 = New System.Windows.Forms.Label()
        Me.NumericUpDownOddsBorderTensu = New System.Windows.Forms.NumericUpDown()
        Me.NumericUpDownOddsBorderOdds = New System.Windows.Forms.NumericUpDown()
        Me.BtnNinkiTenkai = New System.Windows.Forms.Button()
        Me.BtnOddsHaniTenkai = New System.Windows.Forms.Button()
        Me.BtnOddsBorderTenkai = New System.Windows.Forms.Button()
        Me.FraNagashi1 = New System.Windows.Forms.GroupBox()
        Me.BtnNagashi1Tenkai3RT = New System.Windows.Forms.Button()
        Me.ChkNagashi1ShaNo9 = New System.Windows.Forms.CheckBox()
        Me.ChkNagashi1ShaNo8 = New System.Windows.Forms.CheckBox()
        Me.ChkNagashi1ShaNo7 = New System.Windows.Forms.CheckBox()
        Me.BtnNagashi1Tenkai2RT = New System.Windows.Forms.Button()
        Me.ChkNagashi1ShaNo6 = New System.Windows.Forms.CheckBox()
        Me.ChkNagashi1ShaNo5 = New System.Windows.Forms.CheckBox()
        Me.ChkNagashi1ShaNo4 = New System.Windows.Forms.CheckBox()
        Me.ChkNagashi1ShaNo3 = New System.Windows.Forms.CheckBox()
        Me.ChkNagashi1ShaNo2 = New System.Windows.Forms.CheckBox()
        Me.ChkNagashi1ShaNo1 = New System.Windows.Forms.CheckBox()
        Me.FraNagashi2 = New System.Windows.Forms.GroupBox()
        Me.BtnNagashi2Tenkai3RT = New System.Windows.Forms.Button()
        Me.ChkNagashi2ShaNo9 = New System.Windows.Forms.CheckBox()
        Me.ChkNagashi2ShaNo8 = New System.Windows.Forms.CheckBox()
        Me.ChkNagashi2ShaNo7 = New System.Windows.Forms.CheckBox()
        Me.BtnNagashi2Tenkai2RT = New System.Windows.Forms.Button()
        Me.ChkNagashi2ShaNo6 = New System.Windows.Forms.CheckBox()
        Me.ChkNagashi2ShaNo5 = New System.Windows.Forms.CheckBox()
        Me.ChkNagashi2ShaNo4 = New System.Windows.Forms.CheckBox()
        Me.ChkNagashi2ShaNo3 = New System.Windows.Forms.CheckBox()
        Me.ChkNagashi2ShaNo2 = New System.Windows.Forms.CheckBox()
        Me.ChkNagashi2ShaNo1 = New System.Windows.Forms.CheckBox()
        Me.FraBox.SuspendLayout()
        Me.FraChakuJyunShiteiBox.SuspendLayout()
        Me.GroupBox1.SuspendLayout()
        CType(Me.NumericUpDownNinkiNinkiF, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.NumericUpDownNinkiNinkiT, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.NumericUpDownOddsHaniOddsT, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.NumericUpDownOddsHaniOddsF, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.NumericUpDownOddsBorderTensu, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.NumericUpDownOddsBorderOdds, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.FraNagashi1.SuspendLayout()
        Me.FraNagashi2.SuspendLayout()
        Me.SuspendLayout()
        '
        'BtnClose
        '
        Me.BtnClose.BackColor = System.Drawing.SystemColors.Control
        Me.BtnClose.Cursor = System.Windows.Forms.Cursors.Default
        Me.BtnClose.ForeColor = System.Drawing.SystemColors.ControlText
        Me.BtnClose.Location = New System.Drawing.Point(818, 581)
        Me.BtnClose.Margin = New System.Windows.Forms.Padding(2)
        Me.BtnClose.Name = "BtnClose"
        Me.BtnClose.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.BtnClose.Size = New System.Drawing.Size(90, 30)
        Me.BtnClose.TabIndex = 0
        Me.BtnClose.Text = "閉じる"
        Me.BtnClose.UseVisualStyleBackColor = True
        '
        'BtnKaimeClear
        '
        Me.BtnKaimeClear.BackColor = System.Drawing.SystemColors.Control
        Me.BtnKaimeClear.Cursor = System.Windows.Forms.Cursors.Default
        Me.BtnKaimeClear.Font = New System.Drawing.Font("游ゴシック", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.BtnKaimeClear.ForeColor = System.Drawing.SystemColors.ControlText
        Me.BtnKaimeClear.Location = New System.Drawing.Point(693, 581)
        Me.BtnKaimeClear.Name = "BtnKaimeClear"
        Me.BtnKaimeClear.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.BtnKaimeClear.Size = New System.Drawing.Size(120, 30)
        Me.BtnKaimeClear.TabIndex = 112
        Me.BtnKaimeClear.Text = "資金配分表クリア"
        Me.BtnKaimeClear.UseVisualStyleBackColor = True
        '
        'FraBox
        '
        Me.FraBox.BackColor = System.Drawing.Color.Transparent
        Me.FraBox.Controls.Add(Me.BtnBoxTenkai3RT)
        Me.FraBox.Controls.Add(Me.ChkBoxShaNo9)
        Me.FraBox.Controls.Add(Me.ChkBoxShaNo8)
        Me.FraBox.Controls.Add(Me.ChkBoxShaNo7)
        Me.FraBox.Controls.Add(Me.BtnBoxTenkai2RT)
        Me.FraBox.Controls.Add(Me.ChkBoxShaNo6)
        Me.FraBox.Controls.Add(Me.ChkBoxShaNo5)
        Me.FraBox.Controls.Add(Me.ChkBoxShaNo4)
        Me.FraBox.Controls.Add(Me.ChkBoxShaNo3)
        Me.FraBox.Controls.Add(Me.ChkBoxShaNo2)
        Me.FraBox.Controls.Add(Me.ChkBoxShaNo1)
        Me.FraBox.Font = New System.Drawing.Font("游ゴシック", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.FraBox.ForeColor = System.Drawing.SystemColors.ControlText
        Me.FraBox.Location = New System.Drawing.Point(560, 12)
        Me.FraBox.Name = "FraBox"
        Me.FraBox.Padding = New System.Windows.Forms.Padding(0)
        Me.FraBox.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.FraBox.Size = New System.Drawing.Size(110, 431)
        Me.FraBox.TabIndex = 55
        Me.FraBox.TabStop = False
        Me.FraBox.Text = "ＢＯＸ展開"
        '
        'BtnBoxTenkai3RT
        '
        Me.BtnBoxTenkai3RT.BackColor = System.Drawing.SystemColors.Control
        Me.BtnBoxTenkai3RT.Cursor = System.Windows.Forms.Cursors.Default
        Me.BtnBoxTenkai3RT.Font = New System.Drawing.Font("游ゴシック", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.BtnBoxTenkai3RT.ForeColor = System.Drawing.SystemColors.ControlText
        Me.BtnBoxTenkai3RT.Location = New System.Drawing.Point(12, 385)
        Me.BtnBoxTenkai3RT.Name = "BtnBoxTenkai3RT"
        Me.BtnBoxTenkai3RT.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.BtnBoxTenkai3RT.Size = New System.Drawing.Size(90, 30)
        Me.BtnBoxTenkai3RT.TabIndex = 66
        Me.BtnBoxTenkai3RT.Text = "３連単展開"
        Me.BtnBoxTenkai3RT.UseVisualStyleBackColor = True
        '
        'ChkBoxShaNo9
        '
        Me.ChkBoxShaNo9.AutoSize = True
        Me.ChkBoxShaNo9.BackColor = System.Drawing.SystemColors.Control
        Me.ChkBoxShaNo9.Cursor = System.Windows.Forms.Cursors.Default
        Me.ChkBoxShaNo9.Font = New System.Drawing.Font("游ゴシック", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.ChkBoxShaNo9.ForeColor = System.Drawing.SystemColors.WindowText
        Me.ChkBoxShaNo9.Location = New System.Drawing.Point(12, 288)
        Me.ChkBoxShaNo9.Margin = New System.Windows.Forms.Padding(0)
        Me.ChkBoxShaNo9.Name = "ChkBoxShaNo9"
        Me.ChkBoxShaNo9.Padding = New System.Windows.Forms.Padding(5)
        Me.ChkBoxShaNo9.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.ChkBoxShaNo9.Size = New System.Drawing.Size(25, 24)
        Me.ChkBoxShaNo9.TabIndex = 64
        Me.ChkBoxShaNo9.TabStop = False
        Me.ChkBoxShaNo9.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.ChkBoxShaNo9.UseVisualStyleBackColor = False
        '
        'ChkBoxShaNo8
        '
        Me.ChkBoxShaNo8.AutoSize = True
        Me.ChkBoxShaNo8.BackColor = System.Drawing.SystemColors.Control
        Me.ChkBoxShaNo8.Cursor = System.Windows.Forms.Cursors.Default
        Me.ChkBoxShaNo8.Font = New System.Drawing.Font("游ゴシック", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.ChkBoxShaNo8.ForeColor = System.Drawing.SystemColors.WindowText
        Me.ChkBoxShaNo8.Location = New System.Drawing.Point(12, 256)
        Me.ChkBoxShaNo8.Margin = New System.Windows.Forms.Padding(0)
        Me.ChkBoxShaNo8.Name = "ChkBoxShaNo8"
        Me.ChkBoxShaNo8.Padding = New System.Windows.Forms.Padding(5)
        Me.ChkBoxShaNo8.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.ChkBoxShaNo8.Size = New System.Drawing.Size(25, 24)
        Me.ChkBoxShaNo8.TabIndex = 63
        Me.ChkBoxShaNo8.TabStop = False
        Me.ChkBoxShaNo8.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.ChkBoxShaNo8.UseVisualStyleBackColor = False
        '
        'ChkBoxShaNo7
        '
        Me.ChkBoxShaNo7.AutoSize = True
        Me.ChkBoxShaNo7.BackColor = System.Drawing.SystemColors.Control
        Me.ChkBoxShaNo7.Cursor = System.Windows.Forms.Cursors.Default
        Me.ChkBoxShaNo7.Font = New System.Drawing.Font("游ゴシック", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.ChkBoxShaNo7.ForeColor = System.Drawing.SystemColors.WindowText
        Me.ChkBoxShaNo7.Location = New System.Drawing.Point(12, 224)
        Me.ChkBoxShaNo7.Margin = New System.Windows.Forms.Padding(0)
        Me.ChkBoxShaNo7.Name = "ChkBoxShaNo7"
        Me.ChkBoxShaNo7.Padding = New System.Windows.Forms.Padding(5)
        Me.ChkBoxShaNo7.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.ChkBoxShaNo7.Size = New System.Drawing.Size(25, 24)
        Me.ChkBoxShaNo7.TabIndex = 62
        Me.ChkBoxShaNo7.TabStop = False
        Me.ChkBoxShaNo7.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.ChkBoxShaNo7.UseVisualStyleBackColor = False
        '
        'BtnBoxTenkai2RT
        '
        Me.BtnBoxTenkai2RT.BackColor = System.Drawing.SystemColors.Control
        Me.BtnBoxTenkai2RT.Cursor = System.Windows.Forms.Cursors.Default
        Me.BtnBoxTenkai2RT.Font = New System.Drawing.Font("游ゴシック", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.BtnBoxTenkai2RT.ForeColor = System.Drawing.SystemColors.ControlText
        Me.BtnBoxTenkai2RT.Location = New System.Drawing.Point(12, 349)
        Me.BtnBoxTenkai2RT.Name = "BtnBoxTenkai2RT"
        Me.BtnBoxTenkai2RT.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.BtnBoxTenkai2RT.Size = New System.Drawing.Size(90, 30)
        Me.BtnBoxTenkai2RT.TabIndex = 65
        Me.BtnBoxTenkai2RT.Text = "２車単展開"
        Me.BtnBoxTenkai2RT.UseVisualStyleBackColor = True
        '
        'ChkBoxShaNo6
        '
        Me.ChkBoxShaNo6.AutoSize = True
        Me.ChkBoxShaNo6.BackColor = System.Drawing.SystemColors.Control
        Me.ChkBoxShaNo6.Cursor = System.Windows.Forms.Cursors.Default
        Me.ChkBoxShaNo6.Font = New System.Drawing.Font("游ゴシック", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.ChkBoxShaNo6.ForeColor = System.Drawing.SystemColors.WindowText
        Me.ChkBoxShaNo6.Location = New System.Drawing.Point(12, 192)
        Me.ChkBoxShaNo6.Margin = New System.Windows.Forms.Padding(0)
        Me.ChkBoxShaNo6.Name = "ChkBoxShaNo6"
        Me.ChkBoxShaNo6.Padding = New System.Windows.Forms.Padding(5)
        Me.ChkBoxShaNo6.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.ChkBoxShaNo6.Size = New System.Drawing.Size(25, 24)
        Me.ChkBoxShaNo6.TabIndex = 61
        Me.ChkBoxShaNo6.TabStop = False
        Me.ChkBoxShaNo6.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.ChkBoxShaNo6.UseVisualStyleBackColor = False
        '
        'ChkBoxShaNo5
        '
        Me.ChkBoxShaNo5.AutoSize = True
        Me.ChkBoxShaNo5.BackColor = System.Drawing.SystemColors.Control
        Me.ChkBoxShaNo5.Cursor = System.Windows.Forms.Cursors.Default
        Me.ChkBoxShaNo5.Font = New System.Drawing.Font("游ゴシック", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.ChkBoxShaNo5.ForeColor = System.Drawing.SystemColors.WindowText
        Me.ChkBoxShaNo5.Location = New System.Drawing.Point(12, 160)
        Me.ChkBoxShaNo5.Margin = New System.Windows.Forms.Padding(0)
        Me.ChkBoxShaNo5.Name = "ChkBoxShaNo5"
        Me.ChkBoxShaNo5.Padding = New System.Windows.Forms.Padding(5)
        Me.ChkBoxShaNo5.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.ChkBoxShaNo5.Size = New System.Drawing.Size(25, 24)
        Me.ChkBoxShaNo5.TabIndex = 60
        Me.ChkBoxShaNo5.TabStop = False
        Me.ChkBoxShaNo5.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.ChkBoxShaNo5.UseVisualStyleBackColor = False
        '
        'ChkBoxShaNo4
        '
        Me.ChkBoxShaNo4.AutoSize = True
        Me.ChkBoxShaNo4.BackColor = System.Drawing.SystemColors.Control
        Me.ChkBoxShaNo4.Cursor = System.Windows.Forms.Cursors.Default
        Me.ChkBoxShaNo4.Font = New System.Drawing.Font("游ゴシック", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.ChkBoxShaNo4.ForeColor = System.Drawing.SystemColors.WindowText
        Me.ChkBoxShaNo4.Location = New System.Drawing.Point(12, 128)
        Me.ChkBoxShaNo4.Margin = New System.Windows.Forms.Padding(0)
        Me.ChkBoxShaNo4.Name = "ChkBoxShaNo4"
        Me.ChkBoxShaNo4.Padding = New System.Windows.Forms.Padding(5)
        Me.ChkBoxShaNo4.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.ChkBoxShaNo4.Size = New System.Drawing.Size(25, 24)
        Me.ChkBoxShaNo4.TabIndex = 59
        Me.ChkBoxShaNo4.TabStop = False
        Me.ChkBoxShaNo4.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.ChkBoxShaNo4.UseVisualStyleBackColor = False
        '
        'ChkBoxShaNo3
        '
        Me.ChkBoxShaNo3.AutoSize = True
        Me.ChkBoxShaNo3.BackColor = System.Drawing.SystemColors.Control
        Me.ChkBoxShaNo3.Cursor = System.Windows.Forms.Cursors.Default
        Me.ChkBoxShaNo3.Font = New System.Drawing.Font("游ゴシック", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.ChkBoxShaNo3.ForeColor = System.Drawing.SystemColors.WindowText
        Me.ChkBoxShaNo3.Location = New System.Drawing.Point(12, 96)
        Me.ChkBoxShaNo3.Margin = New System.Windows.Forms.Padding(0)
        Me.ChkBoxShaNo3.Name = "ChkBoxShaNo3"
        Me.ChkBoxShaNo3.Padding = New System.Windows.Forms.Padding(5)
        Me.ChkBoxShaNo3.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.ChkBoxShaNo3.Size = New System.Drawing.Size(25, 24)
        Me.ChkBoxShaNo3.TabIndex = 58
        Me.ChkBoxShaNo3.TabStop = False
        Me.ChkBoxShaNo3.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.ChkBoxShaNo3.UseVisualStyleBackColor = False
        '
        'ChkBoxShaNo2
        '
        Me.ChkBoxShaNo2.AutoSize = True
        Me.ChkBoxShaNo2.BackColor = System.Drawing.SystemColors.Control
        Me.ChkBoxShaNo2.Cursor = System.Windows.Forms.Cursors.Default
        Me.ChkBoxShaNo2.Font = New System.Drawing.Font("游ゴシック", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.ChkBoxShaNo2.ForeColor = System.Drawing.SystemColors.WindowText
        Me.ChkBoxShaNo2.Location = New System.Drawing.Point(12, 64)
        Me.ChkBoxShaNo2.Margin = New System.Windows.Forms.Padding(0)
        Me.ChkBoxShaNo2.Name = "ChkBoxShaNo2"
        Me.ChkBoxShaNo2.Padding = New System.Windows.Forms.Padding(5)
        Me.ChkBoxShaNo2.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.ChkBoxShaNo2.Size = New System.Drawing.Size(25, 24)
        Me.ChkBoxShaNo2.TabIndex = 57
        Me.ChkBoxShaNo2.TabStop = False
        Me.ChkBoxShaNo2.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.ChkBoxShaNo2.UseVisualStyleBackColor = False
        '
        'ChkBoxShaNo1
        '
        Me.ChkBoxShaNo1.AutoSize = True
        Me.ChkBoxShaNo1.BackColor = System.Drawing.SystemColors.Control
        Me.ChkBoxShaNo1.Cursor = System.Windows.Forms.Cursors.Default
        Me.ChkBoxShaNo1.Font = New System.Drawing.Font("游ゴシック", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.ChkBoxShaNo1.ForeColor = System.Drawing.SystemColors.WindowText
        Me.ChkBoxShaNo1.Location = New System.Drawing.Point(12, 32)
        Me.ChkBoxShaNo1.Margin = New System.Windows.Forms.Padding(0)
        Me.ChkBoxShaNo1.Name = "ChkBoxShaNo1"
        Me.ChkBoxShaNo1.Padding = New System.Windows.Forms.Padding(5)
        Me.ChkBoxShaNo1.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.ChkBoxShaNo1.Size = New System.Drawing.Size(25, 24)
        Me.ChkBoxShaNo1.TabIndex = 56
        Me.ChkBoxShaNo1.TabStop = False
        Me.ChkBoxShaNo1.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.ChkBoxShaNo1.UseVisualStyleBackColor = False
        '
        'FraChakuJyunShiteiBox
        '
        Me.FraChakuJyunShiteiBox.BackColor = System.Drawing.Color.Transparent
        Me.FraChakuJyunShiteiBox.Controls.Add(Me.BtnF1Tenkai3RF)
        Me.FraChakuJyunShiteiBox.Controls.Add(Me.LblF1Chaku3)
        Me.FraChakuJyunShiteiBox.Controls.Add(Me.LblF1Chaku2)
        Me.FraChakuJyunShiteiBox.Controls.Add(Me.LblF1Chaku1)
        Me.FraChakuJyunShiteiBox.Controls.Add(Me.BtnF1Tenkai2RT)
        Me.FraChakuJyunShiteiBox.Controls.Add(Me.ChkF1Chaku3ShaNo9)
        Me.FraChakuJyunShiteiBox.Controls.Add(Me.ChkF1Chaku3ShaNo8)
        Me.FraChakuJyunShiteiBox.Controls.Add(Me.ChkF1Chaku3ShaNo7)
        Me.FraChakuJyunShiteiBox.Controls.Add(Me.ChkF1Chaku3ShaNo6)
        Me.FraChakuJyunShiteiBox.Controls.Add(Me.ChkF1Chaku3ShaNo5)
        Me.FraChakuJyunShiteiBox.Controls.Add(Me.ChkF1Chaku3ShaNo4)
        Me.FraChakuJyunShiteiBox.Controls.Add(Me.ChkF1Chaku3ShaNo3)
        Me.FraChakuJyunShiteiBox.Controls.Add(Me.ChkF1Chaku3ShaNo2)
        Me.FraChakuJyunShiteiBox.Controls.Add(Me.ChkF1Chaku3ShaNo1)
        Me.FraChakuJyunShiteiBox.Controls.Add(Me.ChkF1Chaku2ShaNo9)
        Me.FraChakuJyunShiteiBox.Controls.Add(Me.ChkF1Chaku2ShaNo8)
        Me.FraChakuJyunShiteiBox.Controls.Add(Me.ChkF1Chaku2ShaNo7)
        Me.FraChakuJyunShiteiBox.Controls.Add(Me.ChkF1Chaku2ShaNo6)
        Me.FraChakuJyunShiteiBox.Controls.Add(Me.ChkF1Chaku2ShaNo5)
        Me.FraChakuJyunShiteiBox.Controls.Add(Me.ChkF1Chaku2ShaNo4)
        Me.FraChakuJyunShiteiBox.Controls.Add(Me.ChkF1Chaku2ShaNo3)
        Me.FraChakuJyunShiteiBox.Controls.Add(Me.ChkF1Chaku2ShaNo2)
        Me.FraChakuJyunShiteiBox.Controls.Add(Me.ChkF1Chaku2ShaNo1)
        Me.FraChakuJyunShiteiBox.Controls.Add(Me.BtnF1Tenkai3RT)
        Me.FraChakuJyunShiteiBox.Controls.Add(Me.ChkF1Chaku1ShaNo9)
        Me.FraChakuJyunShiteiBox.Controls.Add(Me.ChkF1Chaku1ShaNo8)
        Me.FraChakuJyunShiteiBox.Controls.Add(Me.ChkF1Chaku1ShaNo7)
        Me.FraChakuJyunShiteiBox.Controls.Add(Me.ChkF1Chaku1ShaNo6)
        Me.FraChakuJyunShiteiBox.Controls.Add(Me.ChkF1Chaku1ShaNo5)
        Me.FraChakuJyunShiteiBox.Controls.Add(Me.ChkF1Chaku1ShaNo4)
        Me.FraChakuJyunShiteiBox.Controls.Add(Me.ChkF1Chaku1ShaNo3)
        Me.FraChakuJyunShiteiBox.Controls.Add(Me.ChkF1Chaku1ShaNo2)
        Me.FraChakuJyunShiteiBox.Controls.Add(Me.ChkF1Chaku1ShaNo1)
        Me.FraChakuJyunShiteiBox.Font = New System.Drawing.Font("游ゴシック", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.FraChakuJyunShiteiBox.ForeColor = System.Drawing.SystemColors.ControlText
        Me.FraChakuJyunShiteiBox.Location = New System.Drawing.Point(12, 12)
        Me.FraChakuJyunShiteiBox.Name = "FraChakuJyunShiteiBox"
        Me.FraChakuJyunShiteiBox.Padding = New System.Windows.Forms.Padding(0)
        Me.FraChakuJyunShiteiBox.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.FraChakuJyunShiteiBox.Size = New System.Drawing.Size(316, 431)
        Me.FraChakuJyunShiteiBox.TabIndex = 1
        Me.FraChakuJyunShiteiBox.TabStop = False
        Me.FraChakuJyunShiteiBox.Text = "フォーメーション１"
        '
        'BtnF1Tenkai3RF
        '
        Me.BtnF1Tenkai3RF.BackColor = System.Drawing.SystemColors.Control
        Me.BtnF1Tenkai3RF.Cursor = System.Windows.Forms.Cursors.Default
        Me.BtnF1Tenkai3RF.Font = New System.Drawing.Font("游ゴシック", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.BtnF1Tenkai3RF.ForeColor = System.Drawing.SystemColors.ControlText
        Me.BtnF1Tenkai3RF.Location = New System.Drawing.Point(209, 381)
        Me.BtnF1Tenkai3RF.Name = "BtnF1Tenkai3RF"
        Me.BtnF1Tenkai3RF.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.BtnF1Tenkai3RF.Size = New System.Drawing.Size(90, 30)
        Me.BtnF1Tenkai3RF.TabIndex = 32
        Me.BtnF1Tenkai3RF.Text = "３連複展開"
        Me.BtnF1Tenkai3RF.UseVisualStyleBackColor = True
        '
        'LblF1Chaku3
        '
        Me.LblF1Chaku3.BackColor = System.Drawing.Color.Transparent
        Me.LblF1Chaku3.Font = New System.Drawing.Font("MS UI Gothic", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.LblF1Chaku3.Location = New System.Drawing.Point(206, 32)
        Me.LblF1Chaku3.Margin = New System.Windows.Forms.Padding(3)
        Me.LblF1Chaku3.Name = "LblF1Chaku3"
        Me.LblF1Chaku3.Size = New System.Drawing.Size(90, 25)
        Me.LblF1Chaku3.TabIndex = 2
        Me.LblF1Chaku3.Text = "３着（相手）"
        Me.LblF1Chaku3.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'LblF1Chaku2
        '
        Me.LblF1Chaku2.BackColor = System.Drawing.Color.Transparent
        Me.LblF1Chaku2.Font = New System.Drawing.Font("MS UI Gothic", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.LblF1Chaku2.Location = New System.Drawing.Point(110, 32)
        Me.LblF1Chaku2.Margin = New System.Windows.Forms.Padding(3)
        Me.LblF1Chaku2.Name = "LblF1Chaku2"
        Me.LblF1Chaku2.Size = New System.Drawing.Size(90, 25)
        Me.LblF1Chaku2.TabIndex = 1
        Me.LblF1Chaku2.Text = "２着（相手）"
        Me.LblF1Chaku2.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'LblF1Chaku1
        '
        Me.LblF1Chaku1.BackColor = System.Drawing.Color.Transparent
        Me.LblF1Chaku1.Font = New System.Drawing.Font("MS UI Gothic", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.LblF1Chaku1.Location = New System.Drawing.Point(14, 32)
        Me.LblF1Chaku1.Margin = New System.Windows.Forms.Padding(3)
        Me.LblF1Chaku1.Name = "LblF1Chaku1"
        Me.LblF1Chaku1.Size = New System.Drawing.Size(90, 25)
        Me.LblF1Chaku1.TabIndex = 0
        Me.LblF1Chaku1.Text = "１着（軸）"
        Me.LblF1Chaku1.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'BtnF1Tenkai2RT
        '
        Me.BtnF1Tenkai2RT.BackColor = System.Drawing.SystemColors.Control
        Me.BtnF1Tenkai2RT.Cursor = System.Windows.Forms.Cursors.Default
        Me.BtnF1Tenkai2RT.Font = New System.Drawing.Font("游ゴシック", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.BtnF1Tenkai2RT.ForeColor = System.Drawing.SystemColors.ControlText
        Me.BtnF1Tenkai2RT.Location = New System.Drawing.Point(17, 381)
        Me.BtnF1Tenkai2RT.Name = "BtnF1Tenkai2RT"
        Me.BtnF1Tenkai2RT.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.BtnF1Tenkai2RT.Size = New System.Drawing.Size(90, 30)
        Me.BtnF1Tenkai2RT.TabIndex = 30
        Me.BtnF1Tenkai2RT.Text = "２車単展開"
        Me.BtnF1Tenkai2RT.UseVisualStyleBackColor = True
        '
        'ChkF1Chaku3ShaNo9
        '
        Me.ChkF1Chaku3ShaNo9.AutoSize = True
        Me.ChkF1Chaku3ShaNo9.BackColor = System.Drawing.SystemColors.Control
        Me.ChkF1Chaku3ShaNo9.Cursor = System.Windows.Forms.Cursors.Default
        Me.ChkF1Chaku3ShaNo9.Font = New System.Drawing.Font("游ゴシック", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.ChkF1Chaku3ShaNo9.ForeColor = System.Drawing.SystemColors.WindowText
        Me.ChkF1Chaku3ShaNo9.Location = New System.Drawing.Point(209, 320)
        Me.ChkF1Chaku3ShaNo9.Margin = New System.Windows.Forms.Padding(0)
        Me.ChkF1Chaku3ShaNo9.Name = "ChkF1Chaku3ShaNo9"
        Me.ChkF1Chaku3ShaNo9.Padding = New System.Windows.Forms.Padding(5)
        Me.ChkF1Chaku3ShaNo9.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.ChkF1Chaku3ShaNo9.Size = New System.Drawing.Size(25, 24)
        Me.ChkF1Chaku3ShaNo9.TabIndex = 29
        Me.ChkF1Chaku3ShaNo9.TabStop = False
        Me.ChkF1Chaku3ShaNo9.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.ChkF1Chaku3ShaNo9.UseVisualStyleBackColor = False
        '
        'ChkF1Chaku3ShaNo8
        '
        Me.ChkF1Chaku3ShaNo8.AutoSize = True
        Me.ChkF1Chaku3ShaNo8.BackColor = System.Drawing.SystemColors.Control
        Me.ChkF1Chaku3ShaNo8.Cursor = System.Windows.Forms.Cursors.Default
        Me.ChkF1Chaku3ShaNo8.Font = New System.Drawing.Font("游ゴシック", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.ChkF1Chaku3ShaNo8.ForeColor = System.Drawing.SystemColors.WindowText
        Me.ChkF1Chaku3ShaNo8.Location = New System.Drawing.Point(209, 288)
        Me.ChkF1Chaku3ShaNo8.Margin = New System.Windows.Forms.Padding(0)
        Me.ChkF1Chaku3ShaNo8.Name = "ChkF1Chaku3ShaNo8"
        Me.ChkF1Chaku3ShaNo8.Padding = New System.Windows.Forms.Padding(5)
        Me.ChkF1Chaku3ShaNo8.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.ChkF1Chaku3ShaNo8.Size = New System.Drawing.Size(25, 24)
        Me.ChkF1Chaku3ShaNo8.TabIndex = 26
        Me.ChkF1Chaku3ShaNo8.TabStop = False
        Me.ChkF1Chaku3ShaNo8.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.ChkF1Chaku3ShaNo8.UseVisualStyleBackColor = False
        '
        'ChkF1Chaku3ShaNo7
        '
        Me.ChkF1Chaku3ShaNo7.AutoSize = True
        Me.ChkF1Chaku3ShaNo7.BackColor = System.Drawing.SystemColors.Control
        Me.ChkF1Chaku3ShaNo7.Cursor = System.Windows.Forms.Cursors.Default
        Me.ChkF1Chaku3ShaNo7.Font = New System.Drawing.Font("游ゴシック", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.ChkF1Chaku3ShaNo7.ForeColor = System.Drawing.SystemColors.WindowText
        Me.ChkF1Chaku3ShaNo7.Location = New System.Drawing.Point(209, 256)
        Me.ChkF1Chaku3ShaNo7.Margin = New System.Windows.Forms.Padding(0)
        Me.ChkF1Chaku3ShaNo7.Name = "ChkF1Chaku3ShaNo7"
        Me.ChkF1Chaku3ShaNo7.Padding = New System.Windows.Forms.Padding(5)
        Me.ChkF1Chaku3ShaNo7.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.ChkF1Chaku3ShaNo7.Size = New System.Drawing.Size(25, 24)
        Me.ChkF1Chaku3ShaNo7.TabIndex = 23
        Me.ChkF1Chaku3ShaNo7.TabStop = False
        Me.ChkF1Chaku3ShaNo7.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.ChkF1Chaku3ShaNo7.UseVisualStyleBackColor = False
        '
        'ChkF1Chaku3ShaNo6
        '
        Me.ChkF1Chaku3ShaNo6.AutoSize = True
        Me.ChkF1Chaku3ShaNo6.BackColor = System.Drawing.SystemColors.Control
        Me.ChkF1Chaku3ShaNo6.Cursor = System.Windows.Forms.Cursors.Default
        Me.ChkF1Chaku3ShaNo6.Font = New System.Drawing.Font("游ゴシック", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.ChkF1Chaku3ShaNo6.ForeColor = System.Drawing.SystemColors.WindowText
        Me.ChkF1Chaku3ShaNo6.Location = New System.Drawing.Point(209, 224)
        Me.ChkF1Chaku3ShaNo6.Margin = New System.Windows.Forms.Padding(0)
        Me.ChkF1Chaku3ShaNo6.Name = "ChkF1Chaku3ShaNo6"
        Me.ChkF1Chaku3ShaNo6.Padding = New System.Windows.Forms.Padding(5)
        Me.ChkF1Chaku3ShaNo6.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.ChkF1Chaku3ShaNo6.Size = New System.Drawing.Size(25, 24)
        Me.ChkF1Chaku3ShaNo6.TabIndex = 20
        Me.ChkF1Chaku3ShaNo6.TabStop = False
        Me.ChkF1Chaku3ShaNo6.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.ChkF1Chaku3ShaNo6.UseVisualStyleBackColor = False
        '
        'ChkF1Chaku3ShaNo5
        '
        Me.ChkF1Chaku3ShaNo5.AutoSize = True
        Me.ChkF1Chaku3ShaNo5.BackColor = System.Drawing.SystemColors.Control
        Me.ChkF1Chaku3ShaNo5.Cursor = System.Windows.Forms.Cursors.Default
        Me.ChkF1Chaku3ShaNo5.Font = New System.Drawing.Font("游ゴシック", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.ChkF1Chaku3ShaNo5.ForeColor = System.Drawing.SystemColors.WindowText
        Me.ChkF1Chaku3ShaNo5.Location = New System.Drawing.Point(209, 192)
        Me.ChkF1Chaku3ShaNo5.Margin = New System.Windows.Forms.Padding(0)
        Me.ChkF1Chaku3ShaNo5.Name = "ChkF1Chaku3ShaNo5"
        Me.ChkF1Chaku3ShaNo5.Padding = New System.Windows.Forms.Padding(5)
        Me.ChkF1Chaku3ShaNo5.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.ChkF1Chaku3ShaNo5.Size = New System.Drawing.Size(25, 24)
        Me.ChkF1Chaku3ShaNo5.TabIndex = 17
        Me.ChkF1Chaku3ShaNo5.TabStop = False
        Me.ChkF1Chaku3ShaNo5.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.ChkF1Chaku3ShaNo5.UseVisualStyleBackColor = False
        '
        'ChkF1Chaku3ShaNo4
        '
        Me.ChkF1Chaku3ShaNo4.AutoSize = True
        Me.ChkF1Chaku3ShaNo4.BackColor = System.Drawing.SystemColors.Control
        Me.ChkF1Chaku3ShaNo4.Cursor = System.Windows.Forms.Cursors.Default
        Me.ChkF1Chaku3ShaNo4.Font = New System.Drawing.Font("游ゴシック", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.ChkF1Chaku3ShaNo4.ForeColor = System.Drawing.SystemColors.WindowText
        Me.ChkF1Chaku3ShaNo4.Location = New System.Drawing.Point(209, 160)
        Me.ChkF1Chaku3ShaNo4.Margin = New System.Windows.Forms.Padding(0)
        Me.ChkF1Chaku3ShaNo4.Name = "ChkF1Chaku3ShaNo4"
        Me.ChkF1Chaku3ShaNo4.Padding = New System.Windows.Forms.Padding(5)
        Me.ChkF1Chaku3ShaNo4.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.ChkF1Chaku3ShaNo4.Size = New System.Drawing.Size(25, 24)
        Me.ChkF1Chaku3ShaNo4.TabIndex = 14
        Me.ChkF1Chaku3ShaNo4.TabStop = False
        Me.ChkF1Chaku3ShaNo4.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.ChkF1Chaku3ShaNo4.UseVisualStyleBackColor = False
        '
        'ChkF1Chaku3ShaNo3
        '
        Me.ChkF1Chaku3ShaNo3.AutoSize = True
        Me.ChkF1Chaku3ShaNo3.BackColor = System.Drawing.SystemColors.Control
        Me.ChkF1Chaku3ShaNo3.Cursor = System.Windows.Forms.Cursors.Default
        Me.ChkF1Chaku3ShaNo3.Font = New System.Drawing.Font("游ゴシック", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.ChkF1Chaku3ShaNo3.ForeColor = System.Drawing.SystemColors.WindowText
        Me.ChkF1Chaku3ShaNo3.Location = New System.Drawing.Point(209, 128)
        Me.ChkF1Chaku3ShaNo3.Margin = New System.Windows.Forms.Padding(0)
        Me.ChkF1Chaku3ShaNo3.Name = "ChkF1Chaku3ShaNo3"
        Me.ChkF1Chaku3ShaNo3.Padding = New System.Windows.Forms.Padding(5)
        Me.ChkF1Chaku3ShaNo3.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.ChkF1Chaku3ShaNo3.Size = New System.Drawing.Size(25, 24)
        Me.ChkF1Chaku3ShaNo3.TabIndex = 11
        Me.ChkF1Chaku3ShaNo3.TabStop = False
        Me.ChkF1Chaku3ShaNo3.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.ChkF1Chaku3ShaNo3.UseVisualStyleBackColor = False
        '
        'ChkF1Chaku3ShaNo2
        '
        Me.ChkF1Chaku3ShaNo2.AutoSize = True
        Me.ChkF1Chaku3ShaNo2.BackColor = System.Drawing.SystemColors.Control
        Me.ChkF1Chaku3ShaNo2.Cursor = System.Windows.Forms.Cursors.Default
        Me.ChkF1Chaku3ShaNo2.Font = New System.Drawing.Font("游ゴシック", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.ChkF1Chaku3ShaNo2.ForeColor = System.Drawing.SystemColors.WindowText
        Me.ChkF1Chaku3ShaNo2.Location = New System.Drawing.Point(209, 96)
        Me.ChkF1Chaku3ShaNo2.Margin = New System.Windows.Forms.Padding(0)
        Me.ChkF1Chaku3ShaNo2.Name = "ChkF1Chaku3ShaNo2"
        Me.ChkF1Chaku3ShaNo2.Padding = New System.Windows.Forms.Padding(5)
        Me.ChkF1Chaku3ShaNo2.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.ChkF1Chaku3ShaNo2.Size = New System.Drawing.Size(25, 24)
        Me.ChkF1Chaku3ShaNo2.TabIndex = 8
        Me.ChkF1Chaku3ShaNo2.TabStop = False
        Me.ChkF1Chaku3ShaNo2.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.ChkF1Chaku3ShaNo2.UseVisualStyleBackColor = False
        '
        'ChkF1Chaku3ShaNo1
        '
        Me.ChkF1Chaku3ShaNo1.AutoSize = True
        Me.ChkF1Chaku3ShaNo1.BackColor = System.Drawing.SystemColors.Control
        Me.ChkF1Chaku3ShaNo1.Cursor = System.Windows.Forms.Cursors.Default
        Me.ChkF1Chaku3ShaNo1.Font = New System.Drawing.Font("游ゴシック", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.ChkF1Chaku3ShaNo1.ForeColor = System.Drawing.SystemColors.WindowText
        Me.ChkF1Chaku3ShaNo1.Location = New System.Drawing.Point(209, 64)
        Me.ChkF1Chaku3ShaNo1.Margin = New System.Windows.Forms.Padding(0)
        Me.ChkF1Chaku3ShaNo1.Name = "ChkF1Chaku3ShaNo1"
        Me.ChkF1Chaku3ShaNo1.Padding = New System.Windows.Forms.Padding(5)
        Me.ChkF1Chaku3ShaNo1.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.ChkF1Chaku3ShaNo1.Size = New System.Drawing.Size(25, 24)
        Me.ChkF1Chaku3ShaNo1.TabIndex = 5
        Me.ChkF1Chaku3ShaNo1.TabStop = False
        Me.ChkF1Chaku3ShaNo1.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.ChkF1Chaku3ShaNo1.UseVisualStyleBackColor = False
        '
        'ChkF1Chaku2ShaNo9
        '
        Me.ChkF1Chaku2ShaNo9.AutoSize = True
        Me.ChkF1Chaku2ShaNo9.BackColor = System.Drawing.SystemColors.Control
        Me.ChkF1Chaku2ShaNo9.Cursor = System.Windows.Forms.Cursors.Default
        Me.ChkF1Chaku2ShaNo9.Font = New System.Drawing.Font("游ゴシック", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.ChkF1Chaku2ShaNo9.ForeColor = System.Drawing.SystemColors.WindowText
        Me.ChkF1Chaku2ShaNo9.Location = New System.Drawing.Point(113, 320)
        Me.ChkF1Chaku2ShaNo9.Margin = New System.Windows.Forms.Padding(0)
        Me.ChkF1Chaku2ShaNo9.Name = "ChkF1Chaku2ShaNo9"
        Me.ChkF1Chaku2ShaNo9.Padding = New System.Windows.Forms.Padding(5)
        Me.ChkF1Chaku2ShaNo9.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.ChkF1Chaku2ShaNo9.Size = New System.Drawing.Size(25, 24)
        Me.ChkF1Chaku2ShaNo9.TabIndex = 28
        Me.ChkF1Chaku2ShaNo9.TabStop = False
        Me.ChkF1Chaku2ShaNo9.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.ChkF1Chaku2ShaNo9.UseVisualStyleBackColor = False
        '
        'ChkF1Chaku2ShaNo8
        '
        Me.ChkF1Chaku2ShaNo8.AutoSize = True
        Me.ChkF1Chaku2ShaNo8.BackColor = System.Drawing.SystemColors.Control
        Me.ChkF1Chaku2ShaNo8.Cursor = System.Windows.Forms.Cursors.Default
        Me.ChkF1Chaku2ShaNo8.Font = New System.Drawing.Font("游ゴシック", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.ChkF1Chaku2ShaNo8.ForeColor = System.Drawing.SystemColors.WindowText
        Me.ChkF1Chaku2ShaNo8.Location = New System.Drawing.Point(113, 288)
        Me.ChkF1Chaku2ShaNo8.Margin = New System.Windows.Forms.Padding(0)
        Me.ChkF1Chaku2ShaNo8.Name = "ChkF1Chaku2ShaNo8"
        Me.ChkF1Chaku2ShaNo8.Padding = New System.Windows.Forms.Padding(5)
        Me.ChkF1Chaku2ShaNo8.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.ChkF1Chaku2ShaNo8.Size = New System.Drawing.Size(25, 24)
        Me.ChkF1Chaku2ShaNo8.TabIndex = 25
        Me.ChkF1Chaku2ShaNo8.TabStop = False
        Me.ChkF1Chaku2ShaNo8.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.ChkF1Chaku2ShaNo8.UseVisualStyleBackColor = False
        '
        'ChkF1Chaku2ShaNo7
        '
        Me.ChkF1Chaku2ShaNo7.AutoSize = True
        Me.ChkF1Chaku2ShaNo7.BackColor = System.Drawing.SystemColors.Control
        Me.ChkF1Chaku2ShaNo7.Cursor = System.Windows.Forms.Cursors.Default
        Me.ChkF1Chaku2ShaNo7.Font = New System.Drawing.Font("游ゴシック", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.ChkF1Chaku2ShaNo7.ForeColor = System.Drawing.SystemColors.WindowText
        Me.ChkF1Chaku2ShaNo7.Location = New System.Drawing.Point(113, 256)
        Me.ChkF1Chaku2ShaNo7.Margin = New System.Windows.Forms.Padding(0)
        Me.ChkF1Chaku2ShaNo7.Name = "ChkF1Chaku2ShaNo7"
        Me.ChkF1Chaku2ShaNo7.Padding = New System.Windows.Forms.Padding(5)
        Me.ChkF1Chaku2ShaNo7.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.ChkF1Chaku2ShaNo7.Size = New System.Drawing.Size(25, 24)
        Me.ChkF1Chaku2ShaNo7.TabIndex = 22
        Me.ChkF1Chaku2ShaNo7.TabStop = False
        Me.ChkF1Chaku2ShaNo7.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.ChkF1Chaku2ShaNo7.UseVisualStyleBackColor = False
        '
        'ChkF1Chaku2ShaNo6
        '
        Me.ChkF1Chaku2ShaNo6.AutoSize = True
        Me.ChkF1Chaku2ShaNo6.BackColor = System.Drawing.SystemColors.Control
        Me.ChkF1Chaku2ShaNo6.Cursor = System.Windows.Forms.Cursors.Default
        Me.ChkF1Chaku2ShaNo6.Font = New System.Drawing.Font("游ゴシック", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.ChkF1Chaku2ShaNo6.ForeColor = System.Drawing.SystemColors.WindowText
        Me.ChkF1Chaku2ShaNo6.Location = New System.Drawing.Point(113, 224)
        Me.ChkF1Chaku2ShaNo6.Margin = New System.Windows.Forms.Padding(0)
        Me.ChkF1Chaku2ShaNo6.Name = "ChkF1Chaku2ShaNo6"
        Me.ChkF1Chaku2ShaNo6.Padding = New System.Windows.Forms.Padding(5)
        Me.ChkF1Chaku2ShaNo6.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.ChkF1Chaku2ShaNo6.Size = New System.Drawing.Size(25, 24)
        Me.ChkF1Chaku2ShaNo6.TabIndex = 19
        Me.ChkF1Chaku2ShaNo6.TabStop = False
        Me.ChkF1Chaku2ShaNo6.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.ChkF1Chaku2ShaNo6.UseVisualStyleBackColor = False
        '
        'ChkF1Chaku2ShaNo5
        '
        Me.ChkF1Chaku2ShaNo5.AutoSize = True
        Me.ChkF1Chaku2ShaNo5.BackColor = System.Drawing.SystemColors.Control
        Me.ChkF1Chaku2ShaNo5.Cursor = System.Windows.Forms.Cursors.Default
        Me.ChkF1Chaku2ShaNo5.Font = New System.Drawing.Font("游ゴシック", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.ChkF1Chaku2ShaNo5.ForeColor = System.Drawing.SystemColors.WindowText
        Me.ChkF1Chaku2ShaNo5.Location = New System.Drawing.Point(113, 192)
        Me.ChkF1Chaku2ShaNo5.Margin = New System.Windows.Forms.Padding(0)
        Me.ChkF1Chaku2ShaNo5.Name = "ChkF1Chaku2ShaNo5"
        Me.ChkF1Chaku2ShaNo5.Padding = New System.Windows.Forms.Padding(5)
        Me.ChkF1Chaku2ShaNo5.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.ChkF1Chaku2ShaNo5.Size = New System.Drawing.Size(25, 24)
        Me.ChkF1Chaku2ShaNo5.TabIndex = 16
        Me.ChkF1Chaku2ShaNo5.TabStop = False
        Me.ChkF1Chaku2ShaNo5.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.ChkF1Chaku2ShaNo5.UseVisualStyleBackColor = False
        '
        'ChkF1Chaku2ShaNo4
        '
        Me.ChkF1Chaku2ShaNo4.AutoSize = True
        Me.ChkF1Chaku2ShaNo4.BackColor = System.Drawing.SystemColors.Control
        Me.ChkF1Chaku2ShaNo4.Cursor = System.Windows.Forms.Cursors.Default
        Me.ChkF1Chaku2ShaNo4.Font = New System.Drawing.Font("游ゴシック", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.ChkF1Chaku2ShaNo4.ForeColor = System.Drawing.SystemColors.WindowText
        Me.ChkF1Chaku2ShaNo4.Location = New System.Drawing.Point(113, 160)
        Me.ChkF1Chaku2ShaNo4.Margin = New System.Windows.Forms.Padding(0)
        Me.ChkF1Chaku2ShaNo4.Name = "ChkF1Chaku2ShaNo4"
        Me.ChkF1Chaku2ShaNo4.Padding = New System.Windows.Forms.Padding(5)
        Me.ChkF1Chaku2ShaNo4.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.ChkF1Chaku2ShaNo4.Size = New System.Drawing.Size(25, 24)
        Me.ChkF1Chaku2ShaNo4.TabIndex = 13
        Me.ChkF1Chaku2ShaNo4.TabStop = False
        Me.ChkF1Chaku2ShaNo4.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.ChkF1Chaku2ShaNo4.UseVisualStyleBackColor = False
        '
        'ChkF1Chaku2ShaNo3
        '
        Me.ChkF1Chaku2ShaNo3.AutoSize = True
        Me.ChkF1Chaku2ShaNo3.BackColor = System.Drawing.SystemColors.Control
        Me.ChkF1Chaku2ShaNo3.Cursor = System.Windows.Forms.Cursors.Default
        Me.ChkF1Chaku2ShaNo3.Font = New System.Drawing.Font("游ゴシック", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.ChkF1Chaku2ShaNo3.ForeColor = System.Drawing.SystemColors.WindowText
        Me.ChkF1Chaku2ShaNo3.Location = New System.Drawing.Point(113, 128)
        Me.ChkF1Chaku2ShaNo3.Margin = New System.Windows.Forms.Padding(0)
        Me.ChkF1Chaku2ShaNo3.Name = "ChkF1Chaku2ShaNo3"
        Me.ChkF1Chaku2ShaNo3.Padding = New System.Windows.Forms.Padding(5)
        Me.ChkF1Chaku2ShaNo3.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.ChkF1Chaku2ShaNo3.Size = New System.Drawing.Size(25, 24)
        Me.ChkF1Chaku2ShaNo3.TabIndex = 10
        Me.ChkF1Chaku2ShaNo3.TabStop = False
        Me.ChkF1Chaku2ShaNo3.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.ChkF1Chaku2ShaNo3.UseVisualStyleBackColor = False
        '
        'ChkF1Chaku2ShaNo2
        '
        Me.ChkF1Chaku2ShaNo2.AutoSize = True
        Me.ChkF1Chaku2ShaNo2.BackColor = System.Drawing.SystemColors.Control
        Me.ChkF1Chaku2ShaNo2.Cursor = System.Windows.Forms.Cursors.Default
        Me.ChkF1Chaku2ShaNo2.Font = New System.Drawing.Font("游ゴシック", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.ChkF1Chaku2ShaNo2.ForeColor = System.Drawing.SystemColors.WindowText
        Me.ChkF1Chaku2ShaNo2.Location = New System.Drawing.Point(113, 96)
        Me.ChkF1Chaku2ShaNo2.Margin = New System.Windows.Forms.Padding(0)
        Me.ChkF1Chaku2ShaNo2.Name = "ChkF1Chaku2ShaNo2"
        Me.ChkF1Chaku2ShaNo2.Padding = New System.Windows.Forms.Padding(5)
        Me.ChkF1Chaku2ShaNo2.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.ChkF1Chaku2ShaNo2.Size = New System.Drawing.Size(25, 24)
        Me.ChkF1Chaku2ShaNo2.TabIndex = 7
        Me.ChkF1Chaku2ShaNo2.TabStop = False
        Me.ChkF1Chaku2ShaNo2.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.ChkF1Chaku2ShaNo2.UseVisualStyleBackColor = False
        '
        'ChkF1Chaku2ShaNo1
        '
        Me.ChkF1Chaku2ShaNo1.AutoSize = True
        Me.ChkF1Chaku2ShaNo1.BackColor = System.Drawing.SystemColors.Control
        Me.ChkF1Chaku2ShaNo1.Cursor = System.Windows.Forms.Cursors.Default
        Me.ChkF1Chaku2ShaNo1.Font = New System.Drawing.Font("游ゴシック", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.ChkF1Chaku2ShaNo1.ForeColor = System.Drawing.SystemColors.WindowText
        Me.ChkF1Chaku2ShaNo1.Location = New System.Drawing.Point(113, 64)
        Me.ChkF1Chaku2ShaNo1.Margin = New System.Windows.Forms.Padding(0)
        Me.ChkF1Chaku2ShaNo1.Name = "ChkF1Chaku2ShaNo1"
        Me.ChkF1Chaku2ShaNo1.Padding = New System.Windows.Forms.Padding(5)
        Me.ChkF1Chaku2ShaNo1.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.ChkF1Chaku2ShaNo1.Size = New System.Drawing.Size(25, 24)
        Me.ChkF1Chaku2ShaNo1.TabIndex = 4
        Me.ChkF1Chaku2ShaNo1.TabStop = False
        Me.ChkF1Chaku2ShaNo1.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.ChkF1Chaku2ShaNo1.UseVisualStyleBackColor = False
        '
        'BtnF1Tenkai3RT
        '
        Me.BtnF1Tenkai3RT.BackColor = System.Drawing.SystemColors.Control
        Me.BtnF1Tenkai3RT.Cursor = System.Windows.Forms.Cursors.Default
        Me.BtnF1Tenkai3RT.Font = New System.Drawing.Font("游ゴシック", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.BtnF1Tenkai3RT.ForeColor = System.Drawing.SystemColors.ControlText
        Me.BtnF1Tenkai3RT.Location = New System.Drawing.Point(113, 381)
        Me.BtnF1Tenkai3RT.Name = "BtnF1Tenkai3RT"
        Me.BtnF1Tenkai3RT.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.BtnF1Tenkai3RT.Size = New System.Drawing.Size(90, 30)
        Me.BtnF1Tenkai3RT.TabIndex = 31
        Me.BtnF1Tenkai3RT.Text = "３連単展開"
        Me.BtnF1Tenkai3RT.UseVisualStyleBackColor = True
        '
        'ChkF1Chaku1ShaNo9
        '
        Me.ChkF1Chaku1ShaNo9.AutoSize = True
        Me.ChkF1Chaku1ShaNo9.BackColor = System.Drawing.SystemColors.Control
        Me.ChkF1Chaku1ShaNo9.Cursor = System.Windows.Forms.Cursors.Default
        Me.ChkF1Chaku1ShaNo9.Font = New System.Drawing.Font("游ゴシック", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.ChkF1Chaku1ShaNo9.ForeColor = System.Drawing.SystemColors.WindowText
        Me.ChkF1Chaku1ShaNo9.Location = New System.Drawing.Point(17, 316)
        Me.ChkF1Chaku1ShaNo9.Margin = New System.Windows.Forms.Padding(0)
        Me.ChkF1Chaku1ShaNo9.Name = "ChkF1Chaku1ShaNo9"
        Me.ChkF1Chaku1ShaNo9.Padding = New System.Windows.Forms.Padding(5)
        Me.ChkF1Chaku1ShaNo9.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.ChkF1Chaku1ShaNo9.Size = New System.Drawing.Size(25, 24)
        Me.ChkF1Chaku1ShaNo9.TabIndex = 27
        Me.ChkF1Chaku1ShaNo9.TabStop = False
        Me.ChkF1Chaku1ShaNo9.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.ChkF1Chaku1ShaNo9.UseVisualStyleBackColor = False
        '
        'ChkF1Chaku1ShaNo8
        '
        Me.ChkF1Chaku1ShaNo8.AutoSize = True
        Me.ChkF1Chaku1ShaNo8.BackColor = System.Drawing.SystemColors.Control
        Me.ChkF1Chaku1ShaNo8.Cursor = System.Windows.Forms.Cursors.Default
        Me.ChkF1Chaku1ShaNo8.Font = New System.Drawing.Font("游ゴシック", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.ChkF1Chaku1ShaNo8.ForeColor = System.Drawing.SystemColors.WindowText
        Me.ChkF1Chaku1ShaNo8.Location = New System.Drawing.Point(17, 284)
        Me.ChkF1Chaku1ShaNo8.Margin = New System.Windows.Forms.Padding(0)
        Me.ChkF1Chaku1ShaNo8.Name = "ChkF1Chaku1ShaNo8"
        Me.ChkF1Chaku1ShaNo8.Padding = New System.Windows.Forms.Padding(5)
        Me.ChkF1Chaku1ShaNo8.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.ChkF1Chaku1ShaNo8.Size = New System.Drawing.Size(25, 24)
        Me.ChkF1Chaku1ShaNo8.TabIndex = 24
        Me.ChkF1Chaku1ShaNo8.TabStop = False
        Me.ChkF1Chaku1ShaNo8.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.ChkF1Chaku1ShaNo8.UseVisualStyleBackColor = False
        '
        'ChkF1Chaku1ShaNo7
        '
        Me.ChkF1Chaku1ShaNo7.AutoSize = True
        Me.ChkF1Chaku1ShaNo7.BackColor = System.Drawing.SystemColors.Control
        Me.ChkF1Chaku1ShaNo7.Cursor = System.Windows.Forms.Cursors.Default
        Me.ChkF1Chaku1ShaNo7.Font = New System.Drawing.Font("游ゴシック", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.ChkF1Chaku1ShaNo7.ForeColor = System.Drawing.SystemColors.WindowText
        Me.ChkF1Chaku1ShaNo7.Location = New System.Drawing.Point(17, 252)
        Me.ChkF1Chaku1ShaNo7.Margin = New System.Windows.Forms.Padding(0)
        Me.ChkF1Chaku1ShaNo7.Name = "ChkF1Chaku1ShaNo7"
        Me.ChkF1Chaku1ShaNo7.Padding = New System.Windows.Forms.Padding(5)
        Me.ChkF1Chaku1ShaNo7.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.ChkF1Chaku1ShaNo7.Size = New System.Drawing.Size(25, 24)
        Me.ChkF1Chaku1ShaNo7.TabIndex = 21
        Me.ChkF1Chaku1ShaNo7.TabStop = False
        Me.ChkF1Chaku1ShaNo7.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.ChkF1Chaku1ShaNo7.UseVisualStyleBackColor = False
        '
        'ChkF1Chaku1ShaNo6
        '
        Me.ChkF1Chaku1ShaNo6.AutoSize = True
        Me.ChkF1Chaku1ShaNo6.BackColor = System.Drawing.SystemColors.Control
        Me.ChkF1Chaku1ShaNo6.Cursor = System.Windows.Forms.Cursors.Default
        Me.ChkF1Chaku1ShaNo6.Font = New System.Drawing.Font("游ゴシック", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.ChkF1Chaku1ShaNo6.ForeColor = System.Drawing.SystemColors.WindowText
        Me.ChkF1Chaku1ShaNo6.Location = New System.Drawing.Point(17, 220)
        Me.ChkF1Chaku1ShaNo6.Margin = New System.Windows.Forms.Padding(0)
        Me.ChkF1Chaku1ShaNo6.Name = "ChkF1Chaku1ShaNo6"
        Me.ChkF1Chaku1ShaNo6.Padding = New System.Windows.Forms.Padding(5)
        Me.ChkF1Chaku1ShaNo6.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.ChkF1Chaku1ShaNo6.Size = New System.Drawing.Size(25, 24)
        Me.ChkF1Chaku1ShaNo6.TabIndex = 18
        Me.ChkF1Chaku1ShaNo6.TabStop = False
        Me.ChkF1Chaku1ShaNo6.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.ChkF1Chaku1ShaNo6.UseVisualStyleBackColor = False
        '
        'ChkF1Chaku1ShaNo5
        '
        Me.ChkF1Chaku1ShaNo5.AutoSize = True
        Me.ChkF1Chaku1ShaNo5.BackColor = System.Drawing.SystemColors.Control
        Me.ChkF1Chaku1ShaNo5.Cursor = System.Windows.Forms.Cursors.Default
        Me.ChkF1Chaku1ShaNo5.Font = New System.Drawing.Font("游ゴシック", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.ChkF1Chaku1ShaNo5.ForeColor = System.Drawing.SystemColors.WindowText
        Me.ChkF1Chaku1ShaNo5.Location = New System.Drawing.Point(17, 188)
        Me.ChkF1Chaku1ShaNo5.Margin = New System.Windows.Forms.Padding(0)
        Me.ChkF1Chaku1ShaNo5.Name = "ChkF1Chaku1ShaNo5"
        Me.ChkF1Chaku1ShaNo5.Padding = New System.Windows.Forms.Padding(5)
        Me.ChkF1Chaku1ShaNo5.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.ChkF1Chaku1ShaNo5.Size = New System.Drawing.Size(25, 24)
        Me.ChkF1Chaku1ShaNo5.TabIndex = 15
        Me.ChkF1Chaku1ShaNo5.TabStop = False
        Me.ChkF1Chaku1ShaNo5.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.ChkF1Chaku1ShaNo5.UseVisualStyleBackColor = False
        '
        'ChkF1Chaku1ShaNo4
        '
        Me.ChkF1Chaku1ShaNo4.AutoSize = True
        Me.ChkF1Chaku1ShaNo4.BackColor = System.Drawing.SystemColors.Control
        Me.ChkF1Chaku1ShaNo4.Cursor = System.Windows.Forms.Cursors.Default
        Me.ChkF1Chaku1ShaNo4.Font = New System.Drawing.Font("游ゴシック", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.ChkF1Chaku1ShaNo4.ForeColor = System.Drawing.SystemColors.WindowText
        Me.ChkF1Chaku1ShaNo4.Location = New System.Drawing.Point(17, 156)
        Me.ChkF1Chaku1ShaNo4.Margin = New System.Windows.Forms.Padding(0)
        Me.ChkF1Chaku1ShaNo4.Name = "ChkF1Chaku1ShaNo4"
        Me.ChkF1Chaku1ShaNo4.Padding = New System.Windows.Forms.Padding(5)
        Me.ChkF1Chaku1ShaNo4.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.ChkF1Chaku1ShaNo4.Size = New System.Drawing.Size(25, 24)
        Me.ChkF1Chaku1ShaNo4.TabIndex = 12
        Me.ChkF1Chaku1ShaNo4.TabStop = False
        Me.ChkF1Chaku1ShaNo4.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.ChkF1Chaku1ShaNo4.UseVisualStyleBackColor = False
        '
        'ChkF1Chaku1ShaNo3
        '
        Me.ChkF1Chaku1ShaNo3.AutoSize = True
        Me.ChkF1Chaku1ShaNo3.BackColor = System.Drawing.SystemColors.Control
        Me.ChkF1Chaku1ShaNo3.Cursor = System.Windows.Forms.Cursors.Default
        Me.ChkF1Chaku1ShaNo3.Font = New System.Drawing.Font("游ゴシック", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.ChkF1Chaku1ShaNo3.ForeColor = System.Drawing.SystemColors.WindowText
        Me.ChkF1Chaku1ShaNo3.Location = New System.Drawing.Point(17, 124)
        Me.ChkF1Chaku1ShaNo3.Margin = New System.Windows.Forms.Padding(0)
        Me.ChkF1Chaku1ShaNo3.Name = "ChkF1Chaku1ShaNo3"
        Me.ChkF1Chaku1ShaNo3.Padding = New System.Windows.Forms.Padding(5)
        Me.ChkF1Chaku1ShaNo3.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.ChkF1Chaku1ShaNo3.Size = New System.Drawing.Size(25, 24)
        Me.ChkF1Chaku1ShaNo3.TabIndex = 9
        Me.ChkF1Chaku1ShaNo3.TabStop = False
        Me.ChkF1Chaku1ShaNo3.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.ChkF1Chaku1ShaNo3.UseVisualStyleBackColor = False
        '
        'ChkF1Chaku1ShaNo2
        '
        Me.ChkF1Chaku1ShaNo2.AutoSize = True
        Me.ChkF1Chaku1ShaNo2.BackColor = System.Drawing.SystemColors.Control
        Me.ChkF1Chaku1ShaNo2.Cursor = System.Windows.Forms.Cursors.Default
        Me.ChkF1Chaku1ShaNo2.Font = New System.Drawing.Font("游ゴシック", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.ChkF1Chaku1ShaNo2.ForeColor = System.Drawing.SystemColors.WindowText
        Me.ChkF1Chaku1ShaNo2.Location = New System.Drawing.Point(17, 92)
        Me.ChkF1Chaku1ShaNo2.Margin = New System.Windows.Forms.Padding(0)
        Me.ChkF1Chaku1ShaNo2.Name = "ChkF1Chaku1ShaNo2"
        Me.ChkF1Chaku1ShaNo2.Padding = New System.Windows.Forms.Padding(5)
        Me.ChkF1Chaku1ShaNo2.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.ChkF1Chaku1ShaNo2.Size = New System.Drawing.Size(25, 24)
        Me.ChkF1Chaku1ShaNo2.TabIndex = 6
        Me.ChkF1Chaku1ShaNo2.TabStop = False
        Me.ChkF1Chaku1ShaNo2.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.ChkF1Chaku1ShaNo2.UseVisualStyleBackColor = False
        '
        'ChkF1Chaku1ShaNo1
        '
        Me.ChkF1Chaku1ShaNo1.AutoSize = True
        Me.ChkF1Chaku1ShaNo1.BackColor = System.Drawing.SystemColors.Control
        Me.ChkF1Chaku1ShaNo1.Cursor = System.Windows.Forms.Cursors.Default
        Me.ChkF1Chaku1ShaNo1.Font = New System.Drawing.Font("游ゴシック", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.ChkF1Chaku1ShaNo1.ForeColor = System.Drawing.SystemColors.WindowText
        Me.ChkF1Chaku1ShaNo1.Location = New System.Drawing.Point(17, 60)
        Me.ChkF1Chaku1ShaNo1.Margin = New System.Windows.Forms.Padding(0)
        Me.ChkF1Chaku1ShaNo1.Name = "ChkF1Chaku1ShaNo1"
        Me.ChkF1Chaku1ShaNo1.Padding = New System.Windows.Forms.Padding(5)
        Me.ChkF1Chaku1ShaNo1.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.ChkF1Chaku1ShaNo1.Size = New System.Drawing.Size(25, 24)
        Me.ChkF1Chaku1ShaNo1.TabIndex = 3
        Me.ChkF1Chaku1ShaNo1.TabStop = False
        Me.ChkF1Chaku1ShaNo1.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.ChkF1Chaku1ShaNo1.UseVisualStyleBackColor = False
        '
        'GroupBox1
        '
        Me.GroupBox1.BackColor = System.Drawing.Color.Transparent
        Me.GroupBox1.Controls.Add(Me.BtnF2Tenkai3RF)
        Me.GroupBox1.Controls.Add(Me.LblF2Chaku2)
        Me.GroupBox1.Controls.Add(Me.LblF2Chaku1)
        Me.GroupBox1.Controls.Add(Me.ChkF2Chaku2ShaNo9)
        Me.GroupBox1.Controls.Add(Me.ChkF2Chaku2ShaNo8)
        Me.GroupBox1.Controls.Add(Me.ChkF2Chaku2ShaNo7)
        Me.GroupBox1.Controls.Add(Me.ChkF2Chaku2ShaNo6)
        Me.GroupBox1.Controls.Add(Me.ChkF2Chaku2ShaNo5)
        Me.GroupBox1.Controls.Add(Me.ChkF2Chaku2ShaNo4)
        Me.GroupBox1.Controls.Add(Me.ChkF2Chaku2ShaNo3)
        Me.GroupBox1.Controls.Add(Me.ChkF2Chaku2ShaNo2)
        Me.GroupBox1.Controls.Add(Me.ChkF2Chaku2ShaNo1)
        Me.GroupBox1.Controls.Add(Me.ChkF2Chaku1ShaNo9)
        Me.GroupBox1.Controls.Add(Me.ChkF2Chaku1ShaNo8)
        Me.GroupBox1.Controls.Add(Me.ChkF2Chaku1ShaNo7)
        Me.GroupBox1.Controls.Add(Me.ChkF2Chaku1ShaNo6)
        Me.GroupBox1.Controls.Add(Me.ChkF2Chaku1ShaNo5)
        Me.GroupBox1.Controls.Add(Me.ChkF2Chaku1ShaNo4)
        Me.GroupBox1.Controls.Add(Me.ChkF2Chaku1ShaNo3)
        Me.GroupBox1.Controls.Add(Me.ChkF2Chaku1ShaNo2)
        Me.GroupBox1.Controls.Add(Me.ChkF2Chaku1ShaNo1)
        Me.GroupBox1.Font = New System.Drawing.Font("游ゴシック", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.GroupBox1.ForeColor = System.Drawing.SystemColors.ControlText
        Me.GroupBox1.Location = New System.Drawing.Point(334, 12)
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.Padding = New System.Windows.Forms.Padding(0)
        Me.GroupBox1.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.GroupBox1.Size = New System.Drawing.Size(220, 431)
        Me.GroupBox1.TabIndex = 33
        Me.GroupBox1.TabStop = False
        Me.GroupBox1.Text = "フォーメーション２"
        '
        'BtnF2Tenkai3RF
        '
        Me.BtnF2Tenkai3RF.BackColor = System.Drawing.SystemColors.Control
        Me.BtnF2Tenkai3RF.Cursor = System.Windows.Forms.Cursors.Default
        Me.BtnF2Tenkai3RF.Font = New System.Drawing.Font("游ゴシック", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.BtnF2Tenkai3RF.ForeColor = System.Drawing.SystemColors.ControlText
        Me.BtnF2Tenkai3RF.Location = New System.Drawing.Point(14, 381)
        Me.BtnF2Tenkai3RF.Name = "BtnF2Tenkai3RF"
        Me.BtnF2Tenkai3RF.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.BtnF2Tenkai3RF.Size = New System.Drawing.Size(90, 30)
        Me.BtnF2Tenkai3RF.TabIndex = 54
        Me.BtnF2Tenkai3RF.Text = "３連複展開"
        Me.BtnF2Tenkai3RF.UseVisualStyleBackColor = True
        '
        'LblF2Chaku2
        '
        Me.LblF2Chaku2.BackColor = System.Drawing.Color.Transparent
        Me.LblF2Chaku2.Font = New System.Drawing.Font("MS UI Gothic", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.LblF2Chaku2.Location = New System.Drawing.Point(110, 32)
        Me.LblF2Chaku2.Margin = New System.Windows.Forms.Padding(3)
        Me.LblF2Chaku2.Name = "LblF2Chaku2"
        Me.LblF2Chaku2.Size = New System.Drawing.Size(90, 25)
        Me.LblF2Chaku2.TabIndex = 35
        Me.LblF2Chaku2.Text = "相手"
        Me.LblF2Chaku2.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'LblF2Chaku1
        '
        Me.LblF2Chaku1.BackColor = System.Drawing.Color.Transparent
        Me.LblF2Chaku1.Font = New System.Drawing.Font("MS UI Gothic", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.LblF2Chaku1.Location = New System.Drawing.Point(14, 32)
        Me.LblF2Chaku1.Margin = New System.Windows.Forms.Padding(3)
        Me.LblF2Chaku1.Name = "LblF2Chaku1"
        Me.LblF2Chaku1.Size = New System.Drawing.Size(90, 25)
        Me.LblF2Chaku1.TabIndex = 34
        Me.LblF2Chaku1.Text = "軸"
        Me.LblF2Chaku1.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'ChkF2Chaku2ShaNo9
        '
        Me.ChkF2Chaku2ShaNo9.AutoSize = True
        Me.ChkF2Chaku2ShaNo9.BackColor = System.Drawing.SystemColors.Control
        Me.ChkF2Chaku2ShaNo9.Cursor = System.Windows.Forms.Cursors.Default
        Me.ChkF2Chaku2ShaNo9.Font = New System.Drawing.Font("游ゴシック", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.ChkF2Chaku2ShaNo9.ForeColor = System.Drawing.SystemColors.WindowText
        Me.ChkF2Chaku2ShaNo9.Location = New System.Drawing.Point(113, 320)
        Me.ChkF2Chaku2ShaNo9.Margin = New System.Windows.Forms.Padding(0)
        Me.ChkF2Chaku2ShaNo9.Name = "ChkF2Chaku2ShaNo9"
        Me.ChkF2Chaku2ShaNo9.Padding = New System.Windows.Forms.Padding(5)
        Me.ChkF2Chaku2ShaNo9.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.ChkF2Chaku2ShaNo9.Size = New System.Drawing.Size(25, 24)
        Me.ChkF2Chaku2ShaNo9.TabIndex = 53
        Me.ChkF2Chaku2ShaNo9.TabStop = False
        Me.ChkF2Chaku2ShaNo9.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.ChkF2Chaku2ShaNo9.UseVisualStyleBackColor = False
        '
        'ChkF2Chaku2ShaNo8
        '
        Me.ChkF2Chaku2ShaNo8.AutoSize = True
        Me.ChkF2Chaku2ShaNo8.BackColor = System.Drawing.SystemColors.Control
        Me.ChkF2Chaku2ShaNo8.Cursor = System.Windows.Forms.Cursors.Default
        Me.ChkF2Chaku2ShaNo8.Font = New System.Drawing.Font("游ゴシック", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.ChkF2Chaku2ShaNo8.ForeColor = System.Drawing.SystemColors.WindowText
        Me.ChkF2Chaku2ShaNo8.Location = New System.Drawing.Point(113, 288)
        Me.ChkF2Chaku2ShaNo8.Margin = New System.Windows.Forms.Padding(0)
        Me.ChkF2Chaku2ShaNo8.Name = "ChkF2Chaku2ShaNo8"
        Me.ChkF2Chaku2ShaNo8.Padding = New System.Windows.Forms.Padding(5)
        Me.ChkF2Chaku2ShaNo8.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.ChkF2Chaku2ShaNo8.Size = New System.Drawing.Size(25, 24)
        Me.ChkF2Chaku2ShaNo8.TabIndex = 51
        Me.ChkF2Chaku2ShaNo8.TabStop = False
        Me.ChkF2Chaku2ShaNo8.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.ChkF2Chaku2ShaNo8.UseVisualStyleBackColor = False
        '
        'ChkF2Chaku2ShaNo7
        '
        Me.ChkF2Chaku2ShaNo7.AutoSize = True
        Me.ChkF2Chaku2ShaNo7.BackColor = System.Drawing.SystemColors.Control
        Me.ChkF2Chaku2ShaNo7.Cursor = System.Windows.Forms.Cursors.Default
        Me.ChkF2Chaku2ShaNo7.Font = New System.Drawing.Font("游ゴシック", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.ChkF2Chaku2ShaNo7.ForeColor = System.Drawing.SystemColors.WindowText
        Me.ChkF2Chaku2ShaNo7.Location = New System.Drawing.Point(113, 256)
        Me.ChkF2Chaku2ShaNo7.Margin = New System.Windows.Forms.Padding(0)
        Me.ChkF2Chaku2ShaNo7.Name = "ChkF2Chaku2ShaNo7"
        Me.ChkF2Chaku2ShaNo7.Padding = New System.Windows.Forms.Padding(5)
        Me.ChkF2Chaku2ShaNo7.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.ChkF2Chaku2ShaNo7.Size = New System.Drawing.Size(25, 24)
        Me.ChkF2Chaku2ShaNo7.TabIndex = 49
        Me.ChkF2Chaku2ShaNo7.TabStop = False
        Me.ChkF2Chaku2ShaNo7.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.ChkF2Chaku2ShaNo7.UseVisualStyleBackColor = False
        '
        'ChkF2Chaku2ShaNo6
        '
        Me.ChkF2Chaku2ShaNo6.AutoSize = True
        Me.ChkF2Chaku2ShaNo6.BackColor = System.Drawing.SystemColors.Control
        Me.ChkF2Chaku2ShaNo6.Cursor = System.Windows.Forms.Cursors.Default
        Me.ChkF2Chaku2ShaNo6.Font = New System.Drawing.Font("游ゴシック", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.ChkF2Chaku2ShaNo6.ForeColor = System.Drawing.SystemColors.WindowText
        Me.ChkF2Chaku2ShaNo6.Location = New System.Drawing.Point(113, 224)
        Me.ChkF2Chaku2ShaNo6.Margin = New System.Windows.Forms.Padding(0)
        Me.ChkF2Chaku2ShaNo6.Name = "ChkF2Chaku2ShaNo6"
        Me.ChkF2Chaku2ShaNo6.Padding = New System.Windows.Forms.Padding(5)
        Me.ChkF2Chaku2ShaNo6.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.ChkF2Chaku2ShaNo6.Size = New System.Drawing.Size(25, 24)
        Me.ChkF2Chaku2ShaNo6.TabIndex = 47
        Me.ChkF2Chaku2ShaNo6.TabStop = False
        Me.ChkF2Chaku2ShaNo6.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.ChkF2Chaku2ShaNo6.UseVisualStyleBackColor = False
        '
        'ChkF2Chaku2ShaNo5
        '
        Me.ChkF2Chaku2ShaNo5.AutoSize = True
        Me.ChkF2Chaku2ShaNo5.BackColor = System.Drawing.SystemColors.Control
        Me.ChkF2Chaku2ShaNo5.Cursor = System.Windows.Forms.Cursors.Default
        Me.ChkF2Chaku2ShaNo5.Font = New System.Drawing.Font("游ゴシック", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.ChkF2Chaku2ShaNo5.ForeColor = System.Drawing.SystemColors.WindowText
        Me.ChkF2Chaku2ShaNo5.Location = New System.Drawing.Point(113, 192)
        Me.ChkF2Chaku2ShaNo5.Margin = New System.Windows.Forms.Padding(0)
        Me.ChkF2Chaku2ShaNo5.Name = "ChkF2Chaku2ShaNo5"
        Me.ChkF2Chaku2ShaNo5.Padding = New System.Windows.Forms.Padding(5)
        Me.ChkF2Chaku2ShaNo5.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.ChkF2Chaku2ShaNo5.Size = New System.Drawing.Size(25, 24)
        Me.ChkF2Chaku2ShaNo5.TabIndex = 45
        Me.ChkF2Chaku2ShaNo5.TabStop = False
        Me.ChkF2Chaku2ShaNo5.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.ChkF2Chaku2ShaNo5.UseVisualStyleBackColor = False
        '
        'ChkF2Chaku2ShaNo4
        '
        Me.ChkF2Chaku2ShaNo4.AutoSize = True
        Me.ChkF2Chaku2ShaNo4.BackColor = System.Drawing.SystemColors.Control
        Me.ChkF2Chaku2ShaNo4.Cursor = System.Windows.Forms.Cursors.Default
        Me.ChkF2Chaku2ShaNo4.Font = New System.Drawing.Font("游ゴシック", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.ChkF2Chaku2ShaNo4.ForeColor = System.Drawing.SystemColors.WindowText
        Me.ChkF2Chaku2ShaNo4.Location = New System.Drawing.Point(113, 160)
        Me.ChkF2Chaku2ShaNo4.Margin = New System.Windows.Forms.Padding(0)
        Me.ChkF2Chaku2ShaNo4.Name = "ChkF2Chaku2ShaNo4"
        Me.ChkF2Chaku2ShaNo4.Padding = New System.Windows.Forms.Padding(5)
        Me.ChkF2Chaku2ShaNo4.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.ChkF2Chaku2ShaNo4.Size = New System.Drawing.Size(25, 24)
        Me.ChkF2Chaku2ShaNo4.TabIndex = 43
        Me.ChkF2Chaku2ShaNo4.TabStop = False
        Me.ChkF2Chaku2ShaNo4.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.ChkF2Chaku2ShaNo4.UseVisualStyleBackColor = False
        '
        'ChkF2Chaku2ShaNo3
        '
        Me.ChkF2Chaku2ShaNo3.AutoSize = True
        Me.ChkF2Chaku2ShaNo3.BackColor = System.Drawing.SystemColors.Control
        Me.ChkF2Chaku2ShaNo3.Cursor = System.Windows.Forms.Cursors.Default
        Me.ChkF2Chaku2ShaNo3.Font = New System.Drawing.Font("游ゴシック", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.ChkF2Chaku2ShaNo3.ForeColor = System.Drawing.SystemColors.WindowText
        Me.ChkF2Chaku2ShaNo3.Location = New System.Drawing.Point(113, 128)
        Me.ChkF2Chaku2ShaNo3.Margin = New System.Windows.Forms.Padding(0)
        Me.ChkF2Chaku2ShaNo3.Name = "ChkF2Chaku2ShaNo3"
        Me.ChkF2Chaku2ShaNo3.Padding = New System.Windows.Forms.Padding(5)
        Me.ChkF2Chaku2ShaNo3.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.ChkF2Chaku2ShaNo3.Size = New System.Drawing.Size(25, 24)
        Me.ChkF2Chaku2ShaNo3.TabIndex = 41
        Me.ChkF2Chaku2ShaNo3.TabStop = False
        Me.ChkF2Chaku2ShaNo3.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.ChkF2Chaku2ShaNo3.UseVisualStyleBackColor = False
        '
        'ChkF2Chaku2ShaNo2
        '
        Me.ChkF2Chaku2ShaNo2.AutoSize = True
        Me.ChkF2Chaku2ShaNo2.BackColor = System.Drawing.SystemColors.Control
        Me.ChkF2Chaku2ShaNo2.Cursor = System.Windows.Forms.Cursors.Default
        Me.ChkF2Chaku2ShaNo2.Font = New System.Drawing.Font("游ゴシック", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.ChkF2Chaku2ShaNo2.ForeColor = System.Drawing.SystemColors.WindowText
        Me.ChkF2Chaku2ShaNo2.Location = New System.Drawing.Point(113, 96)
        Me.ChkF2Chaku2ShaNo2.Margin = New System.Windows.Forms.Padding(0)
        Me.ChkF2Chaku2ShaNo2.Name = "ChkF2Chaku2ShaNo2"
        Me.ChkF2Chaku2ShaNo2.Padding = New System.Windows.Forms.Padding(5)
        Me.ChkF2Chaku2ShaNo2.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.ChkF2Chaku2ShaNo2.Size = New System.Drawing.Size(25, 24)
        Me.ChkF2Chaku2ShaNo2.TabIndex = 39
        Me.ChkF2Chaku2ShaNo2.TabStop = False
        Me.ChkF2Chaku2ShaNo2.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.ChkF2Chaku2ShaNo2.UseVisualStyleBackColor = False
        '
        'ChkF2Chaku2ShaNo1
        '
        Me.ChkF2Chaku2ShaNo1.AutoSize = True
        Me.ChkF2Chaku2ShaNo1.BackColor = System.Drawing.SystemColors.Control
        Me.ChkF2Chaku2ShaNo1.Cursor = System.Windows.Forms.Cursors.Default
        Me.ChkF2Chaku2ShaNo1.Font = New System.Drawing.Font("游ゴシック", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.ChkF2Chaku2ShaNo1.ForeColor = System.Drawing.SystemColors.WindowText
        Me.ChkF2Chaku2ShaNo1.Location = New System.Drawing.Point(113, 64)
        Me.ChkF2Chaku2ShaNo1.Margin = New System.Windows.Forms.Padding(0)
        Me.ChkF2Chaku2ShaNo1.Name = "ChkF2Chaku2ShaNo1"
        Me.ChkF2Chaku2ShaNo1.Padding = New System.Windows.Forms.Padding(5)
        Me.ChkF2Chaku2ShaNo1.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.ChkF2Chaku2ShaNo1.Size = New System.Drawing.Size(25, 24)
        Me.ChkF2Chaku2ShaNo1.TabIndex = 37
        Me.ChkF2Chaku2ShaNo1.TabStop = False
        Me.ChkF2Chaku2ShaNo1.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.ChkF2Chaku2ShaNo1.UseVisualStyleBackColor = False
        '
        'ChkF2Chaku1ShaNo9
        '
        Me.ChkF2Chaku1ShaNo9.AutoSize = True
        Me.ChkF2Chaku1ShaNo9.BackColor = System.Drawing.SystemColors.Control
        Me.ChkF2Chaku1ShaNo9.Cursor = System.Windows.Forms.Cursors.Default
        Me.ChkF2Chaku1ShaNo9.Font = New System.Drawing.Font("游ゴシック", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.ChkF2Chaku1ShaNo9.ForeColor = System.Drawing.SystemColors.WindowText
        Me.ChkF2Chaku1ShaNo9.Location = New System.Drawing.Point(14, 320)
        Me.ChkF2Chaku1ShaNo9.Margin = New System.Windows.Forms.Padding(0)
        Me.ChkF2Chaku1ShaNo9.Name = "ChkF2Chaku1ShaNo9"
        Me.ChkF2Chaku1ShaNo9.Padding = New System.Windows.Forms.Padding(5)
        Me.ChkF2Chaku1ShaNo9.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.ChkF2Chaku1ShaNo9.Size = New System.Drawing.Size(25, 24)
        Me.ChkF2Chaku1ShaNo9.TabIndex = 52
        Me.ChkF2Chaku1ShaNo9.TabStop = False
        Me.ChkF2Chaku1ShaNo9.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.ChkF2Chaku1ShaNo9.UseVisualStyleBackColor = False
        '
        'ChkF2Chaku1ShaNo8
        '
        Me.ChkF2Chaku1ShaNo8.AutoSize = True
        Me.ChkF2Chaku1ShaNo8.BackColor = System.Drawing.SystemColors.Control
        Me.ChkF2Chaku1ShaNo8.Cursor = System.Windows.Forms.Cursors.Default
        Me.ChkF2Chaku1ShaNo8.Font = New System.Drawing.Font("游ゴシック", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.ChkF2Chaku1ShaNo8.ForeColor = System.Drawing.SystemColors.WindowText
        Me.ChkF2Chaku1ShaNo8.Location = New System.Drawing.Point(14, 288)
        Me.ChkF2Chaku1ShaNo8.Margin = New System.Windows.Forms.Padding(0)
        Me.ChkF2Chaku1ShaNo8.Name = "ChkF2Chaku1ShaNo8"
        Me.ChkF2Chaku1ShaNo8.Padding = New System.Windows.Forms.Padding(5)
        Me.ChkF2Chaku1ShaNo8.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.ChkF2Chaku1ShaNo8.Size = New System.Drawing.Size(25, 24)
        Me.ChkF2Chaku1ShaNo8.TabIndex = 50
        Me.ChkF2Chaku1ShaNo8.TabStop = False
        Me.ChkF2Chaku1ShaNo8.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.ChkF2Chaku1ShaNo8.UseVisualStyleBackColor = False
        '
        'ChkF2Chaku1ShaNo7
        '
        Me.ChkF2Chaku1ShaNo7.AutoSize = True
        Me.ChkF2Chaku1ShaNo7.BackColor = System.Drawing.SystemColors.Control
        Me.ChkF2Chaku1ShaNo7.Cursor = System.Windows.Forms.Cursors.Default
        Me.ChkF2Chaku1ShaNo7.Font = New System.Drawing.Font("游ゴシック", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.ChkF2Chaku1ShaNo7.ForeColor = System.Drawing.SystemColors.WindowText
        Me.ChkF2Chaku1ShaNo7.Location = New System.Drawing.Point(14, 256)
        Me.ChkF2Chaku1ShaNo7.Margin = New System.Windows.Forms.Padding(0)
        Me.ChkF2Chaku1ShaNo7.Name = "ChkF2Chaku1ShaNo7"
        Me.ChkF2Chaku1ShaNo7.Padding = New System.Windows.Forms.Padding(5)
        Me.ChkF2Chaku1ShaNo7.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.ChkF2Chaku1ShaNo7.Size = New System.Drawing.Size(25, 24)
        Me.ChkF2Chaku1ShaNo7.TabIndex = 48
        Me.ChkF2Chaku1ShaNo7.TabStop = False
        Me.ChkF2Chaku1ShaNo7.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.ChkF2Chaku1ShaNo7.UseVisualStyleBackColor = False
        '
        'ChkF2Chaku1ShaNo6
        '
        Me.ChkF2Chaku1ShaNo6.AutoSize = True
        Me.ChkF2Chaku1ShaNo6.BackColor = System.Drawing.SystemColors.Control
        Me.ChkF2Chaku1ShaNo6.Cursor = System.Windows.Forms.Cursors.Default
        Me.ChkF2Chaku1ShaNo6.Font = New System.Drawing.Font("游ゴシック", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.ChkF2Chaku1ShaNo6.ForeColor = System.Drawing.SystemColors.WindowText
        Me.ChkF2Chaku1ShaNo6.Location = New System.Drawing.Point(14, 224)
        Me.ChkF2Chaku1ShaNo6.Margin = New System.Windows.Forms.Padding(0)
        Me.ChkF2Chaku1ShaNo6.Name = "ChkF2Chaku1ShaNo6"
        Me.ChkF2Chaku1ShaNo6.Padding = New System.Windows.Forms.Padding(5)
        Me.ChkF2Chaku1ShaNo6.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.ChkF2Chaku1ShaNo6.Size = New System.Drawing.Size(25, 24)
        Me.ChkF2Chaku1ShaNo6.TabIndex = 46
        Me.ChkF2Chaku1ShaNo6.TabStop = False
        Me.ChkF2Chaku1ShaNo6.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.ChkF2Chaku1ShaNo6.UseVisualStyleBackColor = False
        '
        'ChkF2Chaku1ShaNo5
        '
        Me.ChkF2Chaku1ShaNo5.AutoSize = True
        Me.ChkF2Chaku1ShaNo5.BackColor = System.Drawing.SystemColors.Control
        Me.ChkF2Chaku1ShaNo5.Cursor = System.Windows.Forms.Cursors.Default
        Me.ChkF2Chaku1ShaNo5.Font = New System.Drawing.Font("游ゴシック", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.ChkF2Chaku1ShaNo5.ForeColor = System.Drawing.SystemColors.WindowText
        Me.ChkF2Chaku1ShaNo5.Location = New System.Drawing.Point(14, 192)
        Me.ChkF2Chaku1ShaNo5.Margin = New System.Windows.Forms.Padding(0)
        Me.ChkF2Chaku1ShaNo5.Name = "ChkF2Chaku1ShaNo5"
        Me.ChkF2Chaku1ShaNo5.Padding = New System.Windows.Forms.Padding(5)
        Me.ChkF2Chaku1ShaNo5.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.ChkF2Chaku1ShaNo5.Size = New System.Drawing.Size(25, 24)
        Me.ChkF2Chaku1ShaNo5.TabIndex = 44
        Me.ChkF2Chaku1ShaNo5.TabStop = False
        Me.ChkF2Chaku1ShaNo5.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.ChkF2Chaku1ShaNo5.UseVisualStyleBackColor = False
        '
        'ChkF2Chaku1ShaNo4
        '
        Me.ChkF2Chaku1ShaNo4.AutoSize = True
        Me.ChkF2Chaku1ShaNo4.BackColor = System.Drawing.SystemColors.Control
        Me.ChkF2Chaku1ShaNo4.Cursor = System.Windows.Forms.Cursors.Default
        Me.ChkF2Chaku1ShaNo4.Font = New System.Drawing.Font("游ゴシック", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.ChkF2Chaku1ShaNo4.ForeColor = System.Drawing.SystemColors.WindowText
        Me.ChkF2Chaku1ShaNo4.Location = New System.Drawing.Point(14, 160)
        Me.ChkF2Chaku1ShaNo4.Margin = New System.Windows.Forms.Padding(0)
        Me.ChkF2Chaku1ShaNo4.Name = "ChkF2Chaku1ShaNo4"
        Me.ChkF2Chaku1ShaNo4.Padding = New System.Windows.Forms.Padding(5)
        Me.ChkF2Chaku1ShaNo4.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.ChkF2Chaku1ShaNo4.Size = New System.Drawing.Size(25, 24)
        Me.ChkF2Chaku1ShaNo4.TabIndex = 42
        Me.ChkF2Chaku1ShaNo4.TabStop = False
        Me.ChkF2Chaku1ShaNo4.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.ChkF2Chaku1ShaNo4.UseVisualStyleBackColor = False
        '
        'ChkF2Chaku1ShaNo3
        '
        Me.ChkF2Chaku1ShaNo3.AutoSize = True
        Me.ChkF2Chaku1ShaNo3.BackColor = System.Drawing.SystemColors.Control
        Me.ChkF2Chaku1ShaNo3.Cursor = System.Windows.Forms.Cursors.Default
        Me.ChkF2Chaku1ShaNo3.Font = New System.Drawing.Font("游ゴシック", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.ChkF2Chaku1ShaNo3.ForeColor = System.Drawing.SystemColors.WindowText
        Me.ChkF2Chaku1ShaNo3.Location = New System.Drawing.Point(14, 128)
        Me.ChkF2Chaku1ShaNo3.Margin = New System.Windows.Forms.Padding(0)
        Me.ChkF2Chaku1ShaNo3.Name = "ChkF2Chaku1ShaNo3"
        Me.ChkF2Chaku1ShaNo3.Padding = New System.Windows.Forms.Padding(5)
        Me.ChkF2Chaku1ShaNo3.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.ChkF2Chaku1ShaNo3.Size = New System.Drawing.Size(25, 24)
        Me.ChkF2Chaku1ShaNo3.TabIndex = 40
        Me.ChkF2Chaku1ShaNo3.TabStop = False
        Me.ChkF2Chaku1ShaNo3.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.ChkF2Chaku1ShaNo3.UseVisualStyleBackColor = False
        '
        'ChkF2Chaku1ShaNo2
        '
        Me.ChkF2Chaku1ShaNo2.AutoSize = True
        Me.ChkF2Chaku1ShaNo2.BackColor = System.Drawing.SystemColors.Control
        Me.ChkF2Chaku1ShaNo2.Cursor = System.Windows.Forms.Cursors.Default
        Me.ChkF2Chaku1ShaNo2.Font = New System.Drawing.Font("游ゴシック", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.ChkF2Chaku1ShaNo2.ForeColor = System.Drawing.SystemColors.WindowText
        Me.ChkF2Chaku1ShaNo2.Location = New System.Drawing.Point(14, 96)
        Me.ChkF2Chaku1ShaNo2.Margin = New System.Windows.Forms.Padding(0)
        Me.ChkF2Chaku1ShaNo2.Name = "ChkF2Chaku1ShaNo2"
        Me.ChkF2Chaku1ShaNo2.Padding = New System.Windows.Forms.Padding(5)
        Me.ChkF2Chaku1ShaNo2.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.ChkF2Chaku1ShaNo2.Size = New System.Drawing.Size(25, 24)
        Me.ChkF2Chaku1ShaNo2.TabIndex = 38
        Me.ChkF2Chaku1ShaNo2.TabStop = False
        Me.ChkF2Chaku1ShaNo2.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.ChkF2Chaku1ShaNo2.UseVisualStyleBackColor = False
        '
        'ChkF2Chaku1ShaNo1
        '
        Me.ChkF2Chaku1ShaNo1.AutoSize = True
        Me.ChkF2Chaku1ShaNo1.BackColor = System.Drawing.SystemColors.Control
        Me.ChkF2Chaku1ShaNo1.Cursor = System.Windows.Forms.Cursors.Default
        Me.ChkF2Chaku1ShaNo1.Font = New System.Drawing.Font("游ゴシック", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.ChkF2Chaku1ShaNo1.ForeColor = System.Drawing.SystemColors.WindowText
        Me.ChkF2Chaku1ShaNo1.Location = New System.Drawing.Point(14, 64)
        Me.ChkF2Chaku1ShaNo1.Margin = New System.Windows.Forms.Padding(0)
        Me.ChkF2Chaku1ShaNo1.Name = "ChkF2Chaku1ShaNo1"
        Me.ChkF2Chaku1ShaNo1.Padding = New System.Windows.Forms.Padding(5)
        Me.ChkF2Chaku1ShaNo1.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.ChkF2Chaku1ShaNo1.Size = New System.Drawing.Size(25, 24)
        Me.ChkF2Chaku1ShaNo1.TabIndex = 36
        Me.ChkF2Chaku1ShaNo1.TabStop = False
        Me.ChkF2Chaku1ShaNo1.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.ChkF2Chaku1ShaNo1.UseVisualStyleBackColor = False
        '
        'CboNinkiKakeshiki
        '
        Me.CboNinkiKakeshiki.BackColor = System.Drawing.SystemColors.Window
        Me.CboNinkiKakeshiki.Cursor = System.Windows.Forms.Cursors.Default
        Me.CboNinkiKakeshiki.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.CboNinkiKakeshiki.ForeColor = System.Drawing.Color.Black
        Me.CboNinkiKakeshiki.Location = New System.Drawing.Point(29, 475)
        Me.CboNinkiKakeshiki.Name = "cboNinkiKakeshiki"
        Me.CboNinkiKakeshiki.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.CboNinkiKakeshiki.Size = New System.Drawing.Size(70, 24)
        Me.CboNinkiKakeshiki.TabIndex = 91
        '
        'LblNinki3
        '
        Me.LblNinki3.AutoSize = True
        Me.LblNinki3.BackColor = System.Drawing.Color.Transparent
        Me.LblNinki3.Cursor = System.Windows.Forms.Cursors.Default
        Me.LblNinki3.ForeColor = System.Drawing.Color.Black
        Me.LblNinki3.Location = New System.Drawing.Point(341, 479)
        Me.LblNinki3.Name = "LblNinki3"
        Me.LblNinki3.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.LblNinki3.Size = New System.Drawing.Size(43, 16)
        Me.LblNinki3.TabIndex = 96
        Me.LblNinki3.Text = "番人気"
        Me.LblNinki3.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'LblNinki1
        '
        Me.LblNinki1.AutoSize = True
        Me.LblNinki1.BackColor = System.Drawing.Color.Transparent
        Me.LblNinki1.Cursor = System.Windows.Forms.Cursors.Default
        Me.LblNinki1.ForeColor = System.Drawing.Color.Black
        Me.LblNinki1.Location = New System.Drawing.Point(107, 479)
        Me.LblNinki1.Name = "LblNinki1"
        Me.LblNinki1.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.LblNinki1.Size = New System.Drawing.Size(55, 16)
        Me.LblNinki1.TabIndex = 92
        Me.LblNinki1.Text = "人気範囲"
        Me.LblNinki1.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'LblNinki2
        '
        Me.LblNinki2.AutoSize = True
        Me.LblNinki2.BackColor = System.Drawing.Color.Transparent
        Me.LblNinki2.Cursor = System.Windows.Forms.Cursors.Default
        Me.LblNinki2.ForeColor = System.Drawing.Color.Black
        Me.LblNinki2.Location = New System.Drawing.Point(242, 479)
        Me.LblNinki2.Name = "LblNinki2"
        Me.LblNinki2.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.LblNinki2.Size = New System.Drawing.Size(19, 16)
        Me.LblNinki2.TabIndex = 94
        Me.LblNinki2.Text = "～"
        Me.LblNinki2.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'CboOddsHaniKakeshiki
        '
        Me.CboOddsHaniKakeshiki.BackColor = System.Drawing.SystemColors.Window
        Me.CboOddsHaniKakeshiki.Cursor = System.Windows.Forms.Cursors.Default
        Me.CboOddsHaniKakeshiki.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.CboOddsHaniKakeshiki.ForeColor = System.Drawing.Color.Black
        Me.CboOddsHaniKakeshiki.Location = New System.Drawing.Point(29, 511)
        Me.CboOddsHaniKakeshiki.Name = "cboOddsHaniKakeshiki"
        Me.CboOddsHaniKakeshiki.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.CboOddsHaniKakeshiki.Size = New System.Drawing.Size(70, 24)
        Me.CboOddsHaniKakeshiki.TabIndex = 98
        '
        'NumericUpDownNinkiNinkiF
        '
        Me.NumericUpDownNinkiNinkiF.Location = New System.Drawing.Point(168, 476)
        Me.NumericUpDownNinkiNinkiF.Maximum = New Decimal(New Integer() {999, 0, 0, 0})
        Me.NumericUpDownNinkiNinkiF.Name = "NumericUpDownNinkiNinkiF"
        Me.NumericUpDownNinkiNinkiF.Size = New System.Drawing.Size(66, 27)
        Me.NumericUpDownNinkiNinkiF.TabIndex = 93
        Me.NumericUpDownNinkiNinkiF.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'NumericUpDownNinkiNinkiT
        '
        Me.NumericUpDownNinkiNinkiT.Location = New System.Drawing.Point(267, 476)
        Me.NumericUpDownNinkiNinkiT.Maximum = New Decimal(New Integer() {999, 0, 0, 0})
        Me.NumericUpDownNinkiNinkiT.Name = "NumericUpDownNinkiNinkiT"
        Me.NumericUpDownNinkiNinkiT.Size = New System.Drawing.Size(66, 27)
        Me.NumericUpDownNinkiNinkiT.TabIndex = 95
        Me.NumericUpDownNinkiNinkiT.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'NumericUpDownOddsHaniOddsT
        '
        Me.NumericUpDownOddsHaniOddsT.DecimalPlaces = 1
        Me.NumericUpDownOddsHaniOddsT.Location = New System.Drawing.Point(267, 512)
        Me.NumericUpDownOddsHaniOddsT.Maximum = New Decimal(New Integer() {9999, 0, 0, 0})
        Me.NumericUpDownOddsHaniOddsT.Name = "NumericUpDownOddsHaniOddsT"
        Me.NumericUpDownOddsHaniOddsT.Size = New System.Drawing.Size(66, 27)
        Me.NumericUpDownOddsHaniOddsT.TabIndex = 102
        Me.NumericUpDownOddsHaniOddsT.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'NumericUpDownOddsHaniOddsF
        '
        Me.NumericUpDownOddsHaniOddsF.DecimalPlaces = 1
        Me.NumericUpDownOddsHaniOddsF.Location = New System.Drawing.Point(168, 512)
        Me.NumericUpDownOddsHaniOddsF.Maximum = New Decimal(New Integer() {99999, 0, 0, 65536})
        Me.NumericUpDownOddsHaniOddsF.Name = "NumericUpDownOddsHaniOddsF"
        Me.NumericUpDownOddsHaniOddsF.Size = New System.Drawing.Size(66, 27)
        Me.NumericUpDownOddsHaniOddsF.TabIndex = 100
        Me.NumericUpDownOddsHaniOddsF.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'LblOddsHani3
        '
        Me.LblOddsHani3.AutoSize = True
        Me.LblOddsHani3.BackColor = System.Drawing.Color.Transparent
        Me.LblOddsHani3.Cursor = System.Windows.Forms.Cursors.Default
        Me.LblOddsHani3.ForeColor = System.Drawing.Color.Black
        Me.LblOddsHani3.Location = New System.Drawing.Point(341, 515)
        Me.LblOddsHani3.Name = "LblOddsHani3"
        Me.LblOddsHani3.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.LblOddsHani3.Size = New System.Drawing.Size(19, 16)
        Me.LblOddsHani3.TabIndex = 103
        Me.LblOddsHani3.Text = "倍"
        Me.LblOddsHani3.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'LblOddsHani1
        '
        Me.LblOddsHani1.AutoSize = True
        Me.LblOddsHani1.BackColor = System.Drawing.Color.Transparent
        Me.LblOddsHani1.Cursor = System.Windows.Forms.Cursors.Default
        Me.LblOddsHani1.ForeColor = System.Drawing.Color.Black
        Me.LblOddsHani1.Location = New System.Drawing.Point(107, 515)
        Me.LblOddsHani1.Name = "LblOddsHani1"
        Me.LblOddsHani1.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.LblOddsHani1.Size = New System.Drawing.Size(55, 16)
        Me.LblOddsHani1.TabIndex = 99
        Me.LblOddsHani1.Text = "ｵｯｽﾞ範囲"
        Me.LblOddsHani1.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'LblOddsHani2
        '
        Me.LblOddsHani2.AutoSize = True
        Me.LblOddsHani2.BackColor = System.Drawing.Color.Transparent
        Me.LblOddsHani2.Cursor = System.Windows.Forms.Cursors.Default
        Me.LblOddsHani2.ForeColor = System.Drawing.Color.Black
        Me.LblOddsHani2.Location = New System.Drawing.Point(242, 515)
        Me.LblOddsHani2.Name = "LblOddsHani2"
        Me.LblOddsHani2.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.LblOddsHani2.Size = New System.Drawing.Size(19, 16)
        Me.LblOddsHani2.TabIndex = 101
        Me.LblOddsHani2.Text = "～"
        Me.LblOddsHani2.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'CboOddsBorderKaimeKakeshiki
        '
        Me.CboOddsBorderKaimeKakeshiki.BackColor = System.Drawing.SystemColors.Window
        Me.CboOddsBorderKaimeKakeshiki.Cursor = System.Windows.Forms.Cursors.Default
        Me.CboOddsBorderKaimeKakeshiki.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.CboOddsBorderKaimeKakeshiki.ForeColor = System.Drawing.Color.Black
        Me.CboOddsBorderKaimeKakeshiki.Location = New System.Drawing.Point(29, 547)
        Me.CboOddsBorderKaimeKakeshiki.Name = "cboOddsBorderKaimeKakeshiki"
        Me.CboOddsBorderKaimeKakeshiki.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.CboOddsBorderKaimeKakeshiki.Size = New System.Drawing.Size(70, 24)
        Me.CboOddsBorderKaimeKakeshiki.TabIndex = 105
        '
        'LblOddsBorder3
        '
        Me.LblOddsBorder3.AutoSize = True
        Me.LblOddsBorder3.BackColor = System.Drawing.Color.Transparent
        Me.LblOddsBorder3.Cursor = System.Windows.Forms.Cursors.Default
        Me.LblOddsBorder3.ForeColor = System.Drawing.Color.Black
        Me.LblOddsBorder3.Location = New System.Drawing.Point(365, 551)
        Me.LblOddsBorder3.Name = "LblOddsBorder3"
        Me.LblOddsBorder3.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.LblOddsBorder3.Size = New System.Drawing.Size(19, 16)
        Me.LblOddsBorder3.TabIndex = 110
        Me.LblOddsBorder3.Text = "点"
        '
        'LblOddsBorder2
        '
        Me.LblOddsBorder2.AutoSize = True
        Me.LblOddsBorder2.BackColor = System.Drawing.Color.Transparent
        Me.LblOddsBorder2.Cursor = System.Windows.Forms.Cursors.Default
        Me.LblOddsBorder2.ForeColor = System.Drawing.Color.Black
        Me.LblOddsBorder2.Location = New System.Drawing.Point(242, 551)
        Me.LblOddsBorder2.Name = "LblOddsBorder2"
        Me.LblOddsBorder2.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.LblOddsBorder2.Size = New System.Drawing.Size(43, 16)
        Me.LblOddsBorder2.TabIndex = 108
        Me.LblOddsBorder2.Text = "倍から"
        '
        'LblOddsBorder1
        '
        Me.LblOddsBorder1.AutoSize = True
        Me.LblOddsBorder1.BackColor = System.Drawing.Color.Transparent
        Me.LblOddsBorder1.Cursor = System.Windows.Forms.Cursors.Default
        Me.LblOddsBorder1.ForeColor = System.Drawing.Color.Black
        Me.LblOddsBorder1.Location = New System.Drawing.Point(107, 551)
        Me.LblOddsBorder1.Name = "LblOddsBorder1"
        Me.LblOddsBorder1.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.LblOddsBorder1.Size = New System.Drawing.Size(55, 16)
        Me.LblOddsBorder1.TabIndex = 106
        Me.LblOddsBorder1.Text = "オッズが"
        Me.LblOddsBorder1.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'NumericUpDownOddsBorderTensu
        '
        Me.NumericUpDownOddsBorderTensu.Location = New System.Drawing.Point(291, 548)
        Me.NumericUpDownOddsBorderTensu.Maximum = New Decimal(New Integer() {999, 0, 0, 0})
        Me.NumericUpDownOddsBorderTensu.Name = "NumericUpDownOddsBorderTensu"
        Me.NumericUpDownOddsBorderTensu.Size = New System.Drawing.Size(66, 27)
        Me.NumericUpDownOddsBorderTensu.TabIndex = 109
        Me.NumericUpDownOddsBorderTensu.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'NumericUpDownOddsBorderOdds
        '
        Me.NumericUpDownOddsBorderOdds.DecimalPlaces = 1
        Me.NumericUpDownOddsBorderOdds.Location = New System.Drawing.Point(168, 548)
        Me.NumericUpDownOddsBorderOdds.Maximum = New Decimal(New Integer() {99999, 0, 0, 65536})
        Me.NumericUpDownOddsBorderOdds.Name = "NumericUpDownOddsBorderOdds"
        Me.NumericUpDownOddsBorderOdds.Size = New System.Drawing.Size(66, 27)
        Me.NumericUpDownOddsBorderOdds.TabIndex = 107
        Me.NumericUpDownOddsBorderOdds.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'BtnNinkiTenkai
        '
        Me.BtnNinkiTenkai.BackColor = System.Drawing.SystemColors.Control
        Me.BtnNinkiTenkai.Cursor = System.Windows.Forms.Cursors.Default
        Me.BtnNinkiTenkai.Font = New System.Drawing.Font("游ゴシック", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.BtnNinkiTenkai.ForeColor = System.Drawing.SystemColors.ControlText
        Me.BtnNinkiTenkai.Location = New System.Drawing.Point(400, 470)
        Me.BtnNinkiTenkai.Name = "BtnNinkiTenkai"
        Me.BtnNinkiTenkai.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.BtnNinkiTenkai.Size = New System.Drawing.Size(60, 30)
        Me.BtnNinkiTenkai.TabIndex = 97
        Me.BtnNinkiTenkai.Text = "展開"
        Me.BtnNinkiTenkai.UseVisualStyleBackColor = True
        '
        'BtnOddsHaniTenkai
        '
        Me.BtnOddsHaniTenkai.BackColor = System.Drawing.SystemColors.Control
        Me.BtnOddsHaniTenkai.Cursor = System.Windows.Forms.Cursors.Default
        Me.BtnOddsHaniTenkai.Font = New System.Drawing.Font("游ゴシック", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.BtnOddsHaniTenkai.ForeColor = System.Drawing.SystemColors.ControlText
        Me.BtnOddsHaniTenkai.Location = New System.Drawing.Point(400, 506)
        Me.BtnOddsHaniTenkai.Name = "BtnOddsHaniTenkai"
        Me.BtnOddsHaniTenkai.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.BtnOddsHaniTenkai.Size = New System.Drawing.Size(60, 30)
        Me.BtnOddsHaniTenkai.TabIndex = 104
        Me.BtnOddsHaniTenkai.Text = "展開"
        Me.BtnOddsHaniTenkai.UseVisualStyleBackColor = True
        '
        'BtnOddsBorderTenkai
        '
        Me.BtnOddsBorderTenkai.BackColor = System.Drawing.SystemColors.Control
        Me.BtnOddsBorderTenkai.Cursor = System.Windows.Forms.Cursors.Default
        Me.BtnOddsBorderTenkai.Font = New System.Drawing.Font("游ゴシック", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.BtnOddsBorderTenkai.ForeColor = System.Drawing.SystemColors.ControlText
        Me.BtnOddsBorderTenkai.Location = New System.Drawing.Point(400, 542)
        Me.BtnOddsBorderTenkai.Name = "BtnOddsBorderTenkai"
        Me.BtnOddsBorderTenkai.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.BtnOddsBorderTenkai.Size = New System.Drawing.Size(60, 30)
        Me.BtnOddsBorderTenkai.TabIndex = 111
        Me.BtnOddsBorderTenkai.Text = "展開"
        Me.BtnOddsBorderTenkai.UseVisualStyleBackColor = True
        '
        'FraNagashi1
        '
        Me.FraNagashi1.BackColor = System.Drawing.Color.Transparent
        Me.FraNagashi1.Controls.Add(Me.BtnNagashi1Tenkai3RT)
        Me.FraNagashi1.Controls.Add(Me.ChkNagashi1ShaNo9)
        Me.FraNagashi1.Controls.Add(Me.ChkNagashi1ShaNo8)
        Me.FraNagashi1.Controls.Add(Me.ChkNagashi1ShaNo7)
        Me.FraNagashi1.Controls.Add(Me.BtnNagashi1Tenkai2RT)
        Me.FraNagashi1.Controls.Add(Me.ChkNagashi1ShaNo6)
        Me.FraNagashi1.Controls.Add(Me.ChkNagashi1ShaNo5)
        Me.FraNagashi1.Controls.Add(Me.ChkNagashi1ShaNo4)
        Me.FraNagashi1.Controls.Add(Me.ChkNagashi1ShaNo3)
        Me.FraNagashi1.Controls.Add(Me.ChkNagashi1ShaNo2)
        Me.FraNagashi1.Controls.Add(Me.ChkNagashi1ShaNo1)
        Me.FraNagashi1.Font = New System.Drawing.Font("游ゴシック", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.FraNagashi1.ForeColor = System.Drawing.SystemColors.ControlText
        Me.FraNagashi1.Location = New System.Drawing.Point(678, 12)
        Me.FraNagashi1.Name = "FraNagashi1"
        Me.FraNagashi1.Padding = New System.Windows.Forms.Padding(0)
        Me.FraNagashi1.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.FraNagashi1.Size = New System.Drawing.Size(110, 431)
        Me.FraNagashi1.TabIndex = 67
        Me.FraNagashi1.TabStop = False
        Me.FraNagashi1.Text = "１着流し"
        '
        'BtnNagashi1Tenkai3RT
        '
        Me.BtnNagashi1Tenkai3RT.BackColor = System.Drawing.SystemColors.Control
        Me.BtnNagashi1Tenkai3RT.Cursor = System.Windows.Forms.Cursors.Default
        Me.BtnNagashi1Tenkai3RT.Font = New System.Drawing.Font("游ゴシック", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.BtnNagashi1Tenkai3RT.ForeColor = System.Drawing.SystemColors.ControlText
        Me.BtnNagashi1Tenkai3RT.Location = New System.Drawing.Point(12, 385)
        Me.BtnNagashi1Tenkai3RT.Name = "BtnNagashi1Tenkai3RT"
        Me.BtnNagashi1Tenkai3RT.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.BtnNagashi1Tenkai3RT.Size = New System.Drawing.Size(90, 30)
        Me.BtnNagashi1Tenkai3RT.TabIndex = 78
        Me.BtnNagashi1Tenkai3RT.Text = "３連単展開"
        Me.BtnNagashi1Tenkai3RT.UseVisualStyleBackColor = True
        '
        'ChkNagashi1ShaNo9
        '
        Me.ChkNagashi1ShaNo9.AutoSize = True
        Me.ChkNagashi1ShaNo9.BackColor = System.Drawing.SystemColors.Control
        Me.ChkNagashi1ShaNo9.Cursor = System.Windows.Forms.Cursors.Default
        Me.ChkNagashi1ShaNo9.Font = New System.Drawing.Font("游ゴシック", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.ChkNagashi1ShaNo9.ForeColor = System.Drawing.SystemColors.WindowText
        Me.ChkNagashi1ShaNo9.Location = New System.Drawing.Point(12, 288)
        Me.ChkNagashi1ShaNo9.Margin = New System.Windows.Forms.Padding(0)
        Me.ChkNagashi1ShaNo9.Name = "ChkNagashi1ShaNo9"
        Me.ChkNagashi1ShaNo9.Padding = New System.Windows.Forms.Padding(5)
        Me.ChkNagashi1ShaNo9.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.ChkNagashi1ShaNo9.Size = New System.Drawing.Size(25, 24)
        Me.ChkNagashi1ShaNo9.TabIndex = 76
        Me.ChkNagashi1ShaNo9.TabStop = False
        Me.ChkNagashi1ShaNo9.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.ChkNagashi1ShaNo9.UseVisualStyleBackColor = False
        '
        'ChkNagashi1ShaNo8
        '
        Me.ChkNagashi1ShaNo8.AutoSize = True
        Me.ChkNagashi1ShaNo8.BackColor = System.Drawing.SystemColors.Control
        Me.ChkNagashi1ShaNo8.Cursor = System.Windows.Forms.Cursors.Default
        Me.ChkNagashi1ShaNo8.Font = New System.Drawing.Font("游ゴシック", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.ChkNagashi1ShaNo8.ForeColor = System.Drawing.SystemColors.WindowText
        Me.ChkNagashi1ShaNo8.Location = New System.Drawing.Point(12, 256)
        Me.ChkNagashi1ShaNo8.Margin = New System.Windows.Forms.Padding(0)
        Me.ChkNagashi1ShaNo8.Name = "ChkNagashi1ShaNo8"
        Me.ChkNagashi1ShaNo8.Padding = New System.Windows.Forms.Padding(5)
        Me.ChkNagashi1ShaNo8.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.ChkNagashi1ShaNo8.Size = New System.Drawing.Size(25, 24)
        Me.ChkNagashi1ShaNo8.TabIndex = 75
        Me.ChkNagashi1ShaNo8.TabStop = False
        Me.ChkNagashi1ShaNo8.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.ChkNagashi1ShaNo8.UseVisualStyleBackColor = False
        '
        'ChkNagashi1ShaNo7
        '
        Me.ChkNagashi1ShaNo7.AutoSize = True
        Me.ChkNagashi1ShaNo7.BackColor = System.Drawing.SystemColors.Control
        Me.ChkNagashi1ShaNo7.Cursor = System.Windows.Forms.Cursors.Default
        Me.ChkNagashi1ShaNo7.Font = New System.Drawing.Font("游ゴシック", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.ChkNagashi1ShaNo7.ForeColor = System.Drawing.SystemColors.WindowText
        Me.ChkNagashi1ShaNo7.Location = New System.Drawing.Point(12, 224)
        Me.ChkNagashi1ShaNo7.Margin = New System.Windows.Forms.Padding(0)
        Me.ChkNagashi1ShaNo7.Name = "ChkNagashi1ShaNo7"
        Me.ChkNagashi1ShaNo7.Padding = New System.Windows.Forms.Padding(5)
        Me.ChkNagashi1ShaNo7.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.ChkNagashi1ShaNo7.Size = New System.Drawing.Size(25, 24)
        Me.ChkNagashi1ShaNo7.TabIndex = 74
        Me.ChkNagashi1ShaNo7.TabStop = False
        Me.ChkNagashi1ShaNo7.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.ChkNagashi1ShaNo7.UseVisualStyleBackColor = False
        '
        'BtnNagashi1Tenkai2RT
        '
        Me.BtnNagashi1Tenkai2RT.BackColor = System.Drawing.SystemColors.Control
        Me.BtnNagashi1Tenkai2RT.Cursor = System.Windows.Forms.Cursors.Default
        Me.BtnNagashi1Tenkai2RT.Font = New System.Drawing.Font("游ゴシック", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.BtnNagashi1Tenkai2RT.ForeColor = System.Drawing.SystemColors.ControlText
        Me.BtnNagashi1Tenkai2RT.Location = New System.Drawing.Point(12, 349)
        Me.BtnNagashi1Tenkai2RT.Name = "BtnNagashi1Tenkai2RT"
        Me.BtnNagashi1Tenkai2RT.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.BtnNagashi1Tenkai2RT.Size = New System.Drawing.Size(90, 30)
        Me.BtnNagashi1Tenkai2RT.TabIndex = 77
        Me.BtnNagashi1Tenkai2RT.Text = "２車単展開"
        Me.BtnNagashi1Tenkai2RT.UseVisualStyleBackColor = True
        '
        'ChkNagashi1ShaNo6
        '
        Me.ChkNagashi1ShaNo6.AutoSize = True
        Me.ChkNagashi1ShaNo6.BackColor = System.Drawing.SystemColors.Control
        Me.ChkNagashi1ShaNo6.Cursor = System.Windows.Forms.Cursors.Default
        Me.ChkNagashi1ShaNo6.Font = New System.Drawing.Font("游ゴシック", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.ChkNagashi1ShaNo6.ForeColor = System.Drawing.SystemColors.WindowText
        Me.ChkNagashi1ShaNo6.Location = New System.Drawing.Point(12, 192)
        Me.ChkNagashi1ShaNo6.Margin = New System.Windows.Forms.Padding(0)
        Me.ChkNagashi1ShaNo6.Name = "ChkNagashi1ShaNo6"
        Me.ChkNagashi1ShaNo6.Padding = New System.Windows.Forms.Padding(5)
        Me.ChkNagashi1ShaNo6.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.ChkNagashi1ShaNo6.Size = New System.Drawing.Size(25, 24)
        Me.ChkNagashi1ShaNo6.TabIndex = 73
        Me.ChkNagashi1ShaNo6.TabStop = False
        Me.ChkNagashi1ShaNo6.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.ChkNagashi1ShaNo6.UseVisualStyleBackColor = False
        '
        'ChkNagashi1ShaNo5
        '
        Me.ChkNagashi1ShaNo5.AutoSize = True
        Me.ChkNagashi1ShaNo5.BackColor = System.Drawing.SystemColors.Control
        Me.ChkNagashi1ShaNo5.Cursor = System.Windows.Forms.Cursors.Default
        Me.ChkNagashi1ShaNo5.Font = New System.Drawing.Font("游ゴシック", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.ChkNagashi1ShaNo5.ForeColor = System.Drawing.SystemColors.WindowText
        Me.ChkNagashi1ShaNo5.Location = New System.Drawing.Point(12, 160)
        Me.ChkNagashi1ShaNo5.Margin = New System.Windows.Forms.Padding(0)
        Me.ChkNagashi1ShaNo5.Name = "ChkNagashi1ShaNo5"
        Me.ChkNagashi1ShaNo5.Padding = New System.Windows.Forms.Padding(5)
        Me.ChkNagashi1ShaNo5.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.ChkNagashi1ShaNo5.Size = New System.Drawing.Size(25, 24)
        Me.ChkNagashi1ShaNo5.TabIndex = 72
        Me.ChkNagashi1ShaNo5.TabStop = False
        Me.ChkNagashi1ShaNo5.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.ChkNagashi1ShaNo5.UseVisualStyleBackColor = False
        '
        'ChkNagashi1ShaNo4
        '
        Me.ChkNagashi1ShaNo4.AutoSize = True
        Me.ChkNagashi1ShaNo4.BackColor = System.Drawing.SystemColors.Control
        Me.ChkNagashi1ShaNo4.Cursor = System.Windows.Forms.Cursors.Default
        Me.ChkNagashi1ShaNo4.Font = New System.Drawing.Font("游ゴシック", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.ChkNagashi1ShaNo4.ForeColor = System.Drawing.SystemColors.WindowText
        Me.ChkNagashi1ShaNo4.Location = New System.Drawing.Point(12, 128)
        Me.ChkNagashi1ShaNo4.Margin = New System.Windows.Forms.Padding(0)
        Me.ChkNagashi1ShaNo4.Name = "ChkNagashi1ShaNo4"
        Me.ChkNagashi1ShaNo4.Padding = New System.Windows.Forms.Padding(5)
        Me.ChkNagashi1ShaNo4.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.ChkNagashi1ShaNo4.Size = New System.Drawing.Size(25, 24)
        Me.ChkNagashi1ShaNo4.TabIndex = 71
        Me.ChkNagashi1ShaNo4.TabStop = False
        Me.ChkNagashi1ShaNo4.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.ChkNagashi1ShaNo4.UseVisualStyleBackColor = False
        '
        'ChkNagashi1ShaNo3
        '
        Me.ChkNagashi1ShaNo3.AutoSize = True
        Me.ChkNagashi1ShaNo3.BackColor = System.Drawing.SystemColors.Control
        Me.ChkNagashi1ShaNo3.Cursor = System.Windows.Forms.Cursors.Default
        Me.ChkNagashi1ShaNo3.Font = New System.Drawing.Font("游ゴシック", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.ChkNagashi1ShaNo3.ForeColor = System.Drawing.SystemColors.WindowText
        Me.ChkNagashi1ShaNo3.Location = New System.Drawing.Point(12, 96)
        Me.ChkNagashi1ShaNo3.Margin = New System.Windows.Forms.Padding(0)
        Me.ChkNagashi1ShaNo3.Name = "ChkNagashi1ShaNo3"
        Me.ChkNagashi1ShaNo3.Padding = New System.Windows.Forms.Padding(5)
        Me.ChkNagashi1ShaNo3.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.ChkNagashi1ShaNo3.Size = New System.Drawing.Size(25, 24)
        Me.ChkNagashi1ShaNo3.TabIndex = 70
        Me.ChkNagashi1ShaNo3.TabStop = False
        Me.ChkNagashi1ShaNo3.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.ChkNagashi1ShaNo3.UseVisualStyleBackColor = False
        '
        'ChkNagashi1ShaNo2
        '
        Me.ChkNagashi1ShaNo2.AutoSize = True
        Me.ChkNagashi1ShaNo2.BackColor = System.Drawing.SystemColors.Control
        Me.ChkNagashi1ShaNo2.Cursor = System.Windows.Forms.Cursors.Default
        Me.ChkNagashi1ShaNo2.Font = New System.Drawing.Font("游ゴシック", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.ChkNagashi1ShaNo2.ForeColor = System.Drawing.SystemColors.WindowText
        Me.ChkNagashi1ShaNo2.Location = New System.Drawing.Point(12, 64)
        Me.ChkNagashi1ShaNo2.Margin = New System.Windows.Forms.Padding(0)
        Me.ChkNagashi1ShaNo2.Name = "ChkNagashi1ShaNo2"
        Me.ChkNagashi1ShaNo2.Padding = New System.Windows.Forms.Padding(5)
        Me.ChkNagashi1ShaNo2.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.ChkNagashi1ShaNo2.Size = New System.Drawing.Size(25, 24)
        Me.ChkNagashi1ShaNo2.TabIndex = 69
        Me.ChkNagashi1ShaNo2.TabStop = False
        Me.ChkNagashi1ShaNo2.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.ChkNagashi1ShaNo2.UseVisualStyleBackColor = False
        '
        'ChkNagashi1ShaNo1
        '
        Me.ChkNagashi1ShaNo1.AutoSize = True
        Me.ChkNagashi1ShaNo1.BackColor = System.Drawing.SystemColors.Control
        Me.ChkNagashi1ShaNo1.Cursor = System.Windows.Forms.Cursors.Default
        Me.ChkNagashi1ShaNo1.Font = New System.Drawing.Font("游ゴシック", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.ChkNagashi1ShaNo1.ForeColor = System.Drawing.SystemColors.WindowText
        Me.ChkNagashi1ShaNo1.Location = New System.Drawing.Point(12, 32)
        Me.ChkNagashi1ShaNo1.Margin = New System.Windows.Forms.Padding(0)
        Me.ChkNagashi1ShaNo1.Name = "ChkNagashi1ShaNo1"
        Me.ChkNagashi1ShaNo1.Padding = New System.Windows.Forms.Padding(5)
        Me.ChkNagashi1ShaNo1.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.ChkNagashi1ShaNo1.Size = New System.Drawing.Size(25, 24)
        Me.ChkNagashi1ShaNo1.TabIndex = 68
        Me.ChkNagashi1ShaNo1.TabStop = False
        Me.ChkNagashi1ShaNo1.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.ChkNagashi1ShaNo1.UseVisualStyleBackColor = False
        '
        'FraNagashi2
        '
        Me.FraNagashi2.BackColor = System.Drawing.Color.Transparent
        Me.FraNagashi2.Controls.Add(Me.BtnNagashi2Tenkai3RT)
        Me.FraNagashi2.Controls.Add(Me.ChkNagashi2ShaNo9)
        Me.FraNagashi2.Controls.Add(Me.ChkNagashi2ShaNo8)
        Me.FraNagashi2.Controls.Add(Me.ChkNagashi2ShaNo7)
        Me.FraNagashi2.Controls.Add(Me.BtnNagashi2Tenkai2RT)
        Me.FraNagashi2.Controls.Add(Me.ChkNagashi2ShaNo6)
        Me.FraNagashi2.Controls.Add(Me.ChkNagashi2ShaNo5)
        Me.FraNagashi2.Controls.Add(Me.ChkNagashi2ShaNo4)
        Me.FraNagashi2.Controls.Add(Me.ChkNagashi2ShaNo3)
        Me.FraNagashi2.Controls.Add(Me.ChkNagashi2ShaNo2)
        Me.FraNagashi2.Controls.Add(Me.ChkNagashi2ShaNo1)
        Me.FraNagashi2.Font = New System.Drawing.Font("游ゴシック", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.FraNagashi2.ForeColor = System.Drawing.SystemColors.ControlText
        Me.FraNagashi2.Location = New System.Drawing.Point(794, 12)
        Me.FraNagashi2.Name = "FraNagashi2"
        Me.FraNagashi2.Padding = New System.Windows.Forms.Padding(0)
        Me.FraNagashi2.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.FraNagashi2.Size = New System.Drawing.Size(110, 431)
        Me.FraNagashi2.TabIndex = 79
        Me.FraNagashi2.TabStop = False
        Me.FraNagashi2.Text = "２着流し"
        '
        'BtnNagashi2Tenkai3RT
        '
        Me.BtnNagashi2Tenkai3RT.BackColor = System.Drawing.SystemColors.Control
        Me.BtnNagashi2Tenkai3RT.Cursor = System.Windows.Forms.Cursors.Default
        Me.BtnNagashi2Tenkai3RT.Font = New System.Drawing.Font("游ゴシック", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.BtnNagashi2Tenkai3RT.ForeColor = System.Drawing.SystemColors.ControlText
        Me.BtnNagashi2Tenkai3RT.Location = New System.Drawing.Point(12, 385)
        Me.BtnNagashi2Tenkai3RT.Name = "BtnNagashi2Tenkai3RT"
        Me.BtnNagashi2Tenkai3RT.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.BtnNagashi2Tenkai3RT.Size = New System.Drawing.Size(90, 30)
        Me.BtnNagashi2Tenkai3RT.TabIndex = 90
        Me.BtnNagashi2Tenkai3RT.Text = "３連単展開"
        Me.BtnNagashi2Tenkai3RT.UseVisualStyleBackColor = True
        '
        'ChkNagashi2ShaNo9
        '
        Me.ChkNagashi2ShaNo9.AutoSize = True
        Me.ChkNagashi2ShaNo9.BackColor = System.Drawing.SystemColors.Control
        Me.ChkNagashi2ShaNo9.Cursor = System.Windows.Forms.Cursors.Default
        Me.ChkNagashi2ShaNo9.Font = New System.Drawing.Font("游ゴシック", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.ChkNagashi2ShaNo9.ForeColor = System.Drawing.SystemColors.WindowText
        Me.ChkNagashi2ShaNo9.Location = New System.Drawing.Point(12, 288)
        Me.ChkNagashi2ShaNo9.Margin = New System.Windows.Forms.Padding(0)
        Me.ChkNagashi2ShaNo9.Name = "ChkNagashi2ShaNo9"
        Me.ChkNagashi2ShaNo9.Padding = New System.Windows.Forms.Padding(5)
        Me.ChkNagashi2ShaNo9.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.ChkNagashi2ShaNo9.Size = New System.Drawing.Size(25, 24)
        Me.ChkNagashi2ShaNo9.TabIndex = 88
        Me.ChkNagashi2ShaNo9.TabStop = False
        Me.ChkNagashi2ShaNo9.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.ChkNagashi2ShaNo9.UseVisualStyleBackColor = False
        '
        'ChkNagashi2ShaNo8
        '
        Me.ChkNagashi2ShaNo8.AutoSize = True
        Me.ChkNagashi2ShaNo8.BackColor = System.Drawing.SystemColors.Control
        Me.ChkNagashi2ShaNo8.Cursor = System.Windows.Forms.Cursors.Default
        Me.ChkNagashi2ShaNo8.Font = New System.Drawing.Font("游ゴシック", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.ChkNagashi2ShaNo8.ForeColor = System.Drawing.SystemColors.WindowText
        Me.ChkNagashi2ShaNo8.Location = New System.Drawing.Point(12, 256)
        Me.ChkNagashi2ShaNo8.Margin = New System.Windows.Forms.Padding(0)
        Me.ChkNagashi2ShaNo8.Name = "ChkNagashi2ShaNo8"
        Me.ChkNagashi2ShaNo8.Padding = New System.Windows.Forms.Padding(5)
        Me.ChkNagashi2ShaNo8.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.ChkNagashi2ShaNo8.Size = New System.Drawing.Size(25, 24)
        Me.ChkNagashi2ShaNo8.TabIndex = 87
        Me.ChkNagashi2ShaNo8.TabStop = False
        Me.ChkNagashi2ShaNo8.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.ChkNagashi2ShaNo8.UseVisualStyleBackColor = False
        '
        'ChkNagashi2ShaNo7
        '
        Me.ChkNagashi2ShaNo7.AutoSize = True
        Me.ChkNagashi2ShaNo7.BackColor = System.Drawing.SystemColors.Control
        Me.ChkNagashi2ShaNo7.Cursor = System.Windows.Forms.Cursors.Default
        Me.ChkNagashi2ShaNo7.Font = New System.Drawing.Font("游ゴシック", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.ChkNagashi2ShaNo7.ForeColor = System.Drawing.SystemColors.WindowText
        Me.ChkNagashi2ShaNo7.Location = New System.Drawing.Point(12, 224)
        Me.ChkNagashi2ShaNo7.Margin = New System.Windows.Forms.Padding(0)
        Me.ChkNagashi2ShaNo7.Name = "ChkNagashi2ShaNo7"
        Me.ChkNagashi2ShaNo7.Padding = New System.Windows.Forms.Padding(5)
        Me.ChkNagashi2ShaNo7.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.ChkNagashi2ShaNo7.Size = New System.Drawing.Size(25, 24)
        Me.ChkNagashi2ShaNo7.TabIndex = 86
        Me.ChkNagashi2ShaNo7.TabStop = False
        Me.ChkNagashi2ShaNo7.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.ChkNagashi2ShaNo7.UseVisualStyleBackColor = False
        '
        'BtnNagashi2Tenkai2RT
        '
        Me.BtnNagashi2Tenkai2RT.BackColor = System.Drawing.SystemColors.Control
        Me.BtnNagashi2Tenkai2RT.Cursor = System.Windows.Forms.Cursors.Default
        Me.BtnNagashi2Tenkai2RT.Font = New System.Drawing.Font("游ゴシック", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.BtnNagashi2Tenkai2RT.ForeColor = System.Drawing.SystemColors.ControlText
        Me.BtnNagashi2Tenkai2RT.Location = New System.Drawing.Point(12, 349)
        Me.BtnNagashi2Tenkai2RT.Name = "BtnNagashi2Tenkai2RT"
        Me.BtnNagashi2Tenkai2RT.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.BtnNagashi2Tenkai2RT.Size = New System.Drawing.Size(90, 30)
        Me.BtnNagashi2Tenkai2RT.TabIndex = 89
        Me.BtnNagashi2Tenkai2RT.Text = "２車単展開"
        Me.BtnNagashi2Tenkai2RT.UseVisualStyleBackColor = True
        '
        'ChkNagashi2ShaNo6
        '
        Me.ChkNagashi2ShaNo6.AutoSize = True
        Me.ChkNagashi2ShaNo6.BackColor = System.Drawing.SystemColors.Control
        Me.ChkNagashi2ShaNo6.Cursor = System.Windows.Forms.Cursors.Default
        Me.ChkNagashi2ShaNo6.Font = New System.Drawing.Font("游ゴシック", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.ChkNagashi2ShaNo6.ForeColor = System.Drawing.SystemColors.WindowText
        Me.ChkNagashi2ShaNo6.Location = New System.Drawing.Point(12, 192)
        Me.ChkNagashi2ShaNo6.Margin = New System.Windows.Forms.Padding(0)
        Me.ChkNagashi2ShaNo6.Name = "ChkNagashi2ShaNo6"
        Me.ChkNagashi2ShaNo6.Padding = New System.Windows.Forms.Padding(5)
        Me.ChkNagashi2ShaNo6.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.ChkNagashi2ShaNo6.Size = New System.Drawing.Size(25, 24)
        Me.ChkNagashi2ShaNo6.TabIndex = 85
        Me.ChkNagashi2ShaNo6.TabStop = False
        Me.ChkNagashi2ShaNo6.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.ChkNagashi2ShaNo6.UseVisualStyleBackColor = False
        '
        'ChkNagashi2ShaNo5
        '
        Me.ChkNagashi2ShaNo5.AutoSize = True
        Me.ChkNagashi2ShaNo5.BackColor = System.Drawing.SystemColors.Control
        Me.ChkNagashi2ShaNo5.Cursor = System.Windows.Forms.Cursors.Default
        Me.ChkNagashi2ShaNo5.Font = New System.Drawing.Font("游ゴシック", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.ChkNagashi2ShaNo5.ForeColor = System.Drawing.SystemColors.WindowText
        Me.ChkNagashi2ShaNo5.Location = New System.Drawing.Point(12, 160)
        Me.ChkNagashi2ShaNo5.Margin = New System.Windows.Forms.Padding(0)
        Me.ChkNagashi2ShaNo5.Name = "ChkNagashi2ShaNo5"
        Me.ChkNagashi2ShaNo5.Padding = New System.Windows.Forms.Padding(5)
        Me.ChkNagashi2ShaNo5.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.ChkNagashi2ShaNo5.Size = New System.Drawing.Size(25, 24)
        Me.ChkNagashi2ShaNo5.TabIndex = 84
        Me.ChkNagashi2ShaNo5.TabStop = False
        Me.ChkNagashi2ShaNo5.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.ChkNagashi2ShaNo5.UseVisualStyleBackColor = False
        '
        'ChkNagashi2ShaNo4
        '
        Me.ChkNagashi2ShaNo4.AutoSize = True
        Me.ChkNagashi2ShaNo4.BackColor = System.Drawing.SystemColors.Control
        Me.ChkNagashi2ShaNo4.Cursor = System.Windows.Forms.Cursors.Default
        Me.ChkNagashi2ShaNo4.Font = New System.Drawing.Font("游ゴシック", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.ChkNagashi2ShaNo4.ForeColor = System.Drawing.SystemColors.WindowText
        Me.ChkNagashi2ShaNo4.Location = New System.Drawing.Point(12, 128)
        Me.ChkNagashi2ShaNo4.Margin = New System.Windows.Forms.Padding(0)
        Me.ChkNagashi2ShaNo4.Name = "ChkNagashi2ShaNo4"
        Me.ChkNagashi2ShaNo4.Padding = New System.Windows.Forms.Padding(5)
        Me.ChkNagashi2ShaNo4.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.ChkNagashi2ShaNo4.Size = New System.Drawing.Size(25, 24)
        Me.ChkNagashi2ShaNo4.TabIndex = 83
        Me.ChkNagashi2ShaNo4.TabStop = False
        Me.ChkNagashi2ShaNo4.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.ChkNagashi2ShaNo4.UseVisualStyleBackColor = False
        '
        'ChkNagashi2ShaNo3
        '
        Me.ChkNagashi2ShaNo3.AutoSize = True
        Me.ChkNagashi2ShaNo3.BackColor = System.Drawing.SystemColors.Control
        Me.ChkNagashi2ShaNo3.Cursor = System.Windows.Forms.Cursors.Default
        Me.ChkNagashi2ShaNo3.Font = New System.Drawing.Font("游ゴシック", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.ChkNagashi2ShaNo3.ForeColor = System.Drawing.SystemColors.WindowText
        Me.ChkNagashi2ShaNo3.Location = New System.Drawing.Point(12, 96)
        Me.ChkNagashi2ShaNo3.Margin = New System.Windows.Forms.Padding(0)
        Me.ChkNagashi2ShaNo3.Name = "ChkNagashi2ShaNo3"
        Me.ChkNagashi2ShaNo3.Padding = New System.Windows.Forms.Padding(5)
        Me.ChkNagashi2ShaNo3.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.ChkNagashi2ShaNo3.Size = New System.Drawing.Size(25, 24)
        Me.ChkNagashi2ShaNo3.TabIndex = 82
        Me.ChkNagashi2ShaNo3.TabStop = False
        Me.ChkNagashi2ShaNo3.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.ChkNagashi2ShaNo3.UseVisualStyleBackColor = False
        '
        'ChkNagashi2ShaNo2
        '
        Me.ChkNagashi2ShaNo2.AutoSize = True
        Me.ChkNagashi2ShaNo2.BackColor = System.Drawing.SystemColors.Control
        Me.ChkNagashi2ShaNo2.Cursor = System.Windows.Forms.Cursors.Default
        Me.ChkNagashi2ShaNo2.Font = New System.Drawing.Font("游ゴシック", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.ChkNagashi2ShaNo2.ForeColor = System.Drawing.SystemColors.WindowText
        Me.ChkNagashi2ShaNo2.Location = New System.Drawing.Point(12, 64)
        Me.ChkNagashi2ShaNo2.Margin = New System.Windows.Forms.Padding(0)
        Me.ChkNagashi2ShaNo2.Name = "ChkNagashi2ShaNo2"
        Me.ChkNagashi2ShaNo2.Padding = New System.Windows.Forms.Padding(5)
        Me.ChkNagashi2ShaNo2.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.ChkNagashi2ShaNo2.Size = New System.Drawing.Size(25, 24)
        Me.ChkNagashi2ShaNo2.TabIndex = 81
        Me.ChkNagashi2ShaNo2.TabStop = False
        Me.ChkNagashi2ShaNo2.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.ChkNagashi2ShaNo2.UseVisualStyleBackColor = False
        '
        'ChkNagashi2ShaNo1
        '
        Me.ChkNagashi2ShaNo1.AutoSize = True
        Me.ChkNagashi2ShaNo1.BackColor = System.Drawing.SystemColors.Control
        Me.ChkNagashi2ShaNo1.Cursor = System.Windows.Forms.Cursors.Default
        Me.ChkNagashi2ShaNo1.Font = New System.Drawing.Font("游ゴシック", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.ChkNagashi2ShaNo1.ForeColor = System.Drawing.SystemColors.WindowText
        Me.ChkNagashi2ShaNo1.Location = New System.Drawing.Point(12, 32)
        Me.ChkNagashi2ShaNo1.Margin = New System.Windows.Forms.Padding(0)
        Me.ChkNagashi2ShaNo1.Name = "ChkNagashi2ShaNo1"
        Me.ChkNagashi2ShaNo1.Padding = New System.Windows.Forms.Padding(5)
        Me.ChkNagashi2ShaNo1.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.ChkNagashi2ShaNo1.Size = New System.Drawing.Size(25, 24)
        Me.ChkNagashi2ShaNo1.TabIndex = 80
        Me.ChkNagashi2ShaNo1.TabStop = False
        Me.ChkNagashi2ShaNo1.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.ChkNagashi2ShaNo1.UseVisualStyleBackColor = False
        '
        'KaimeAddForm
        '
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.None
        Me.BackColor = System.Drawing.SystemColors.Control
        Me.BackgroundImageLayout = System.Windows.Forms.ImageLayout.None
        Me.ClientSize = New System.Drawing.Size(919, 622)
        Me.Controls.Add(Me.FraNagashi2)
        Me.Controls.Add(Me.FraNagashi1)
        Me.Controls.Add(Me.BtnOddsBorderTenkai)
        Me.Controls.Add(Me.BtnOddsHaniTenkai)
        Me.Controls.Add(Me.BtnNinkiTenkai)
        Me.Controls.Add(Me.NumericUpDownOddsBorderTensu)
        Me.Controls.Add(Me.NumericUpDownOddsBorderOdds)
        Me.Controls.Add(Me.CboOddsBorderKaimeKakeshiki)
        Me.Controls.Add(Me.LblOddsBorder3)
        Me.Controls.Add(Me.LblOddsBorder2)
        Me.Controls.Add(Me.LblOddsBorder1)
        Me.Controls.Add(Me.NumericUpDownOddsHaniOddsT)
        Me.Controls.Add(Me.NumericUpDownOddsHaniOddsF)
        Me.Controls.Add(Me.LblOddsHani3)
        Me.Controls.Add(Me.LblOddsHani1)
        Me.Controls.Add(Me.LblOddsHani2)
        Me.Controls.Add(Me.NumericUpDownNinkiNinkiT)
        Me.Controls.Add(Me.NumericUpDownNinkiNinkiF)
        Me.Controls.Add(Me.CboOddsHaniKakeshiki)
        Me.Controls.Add(Me.CboNinkiKakeshiki)
        Me.Controls.Add(Me.LblNinki3)
        Me.Controls.Add(Me.LblNinki1)
        Me.Controls.Add(Me.LblNinki2)
        Me.Controls.Add(Me.GroupBox1)
        Me.Controls.Add(Me.FraChakuJyunShiteiBox)
        Me.Controls.Add(Me.FraBox)
        Me.Controls.Add(Me.BtnKaimeClear)
        Me.Controls.Add(Me.BtnClose)
        Me.Cursor = System.Windows.Forms.Cursors.Default
        Me.DoubleBuffered = True
        Me.Font = New System.Drawing.Font("游ゴシック", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.Location = New System.Drawing.Point(3, 29)
        Me.Margin = New System.Windows.Forms.Padding(2)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "KaimeAddForm"
        Me.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.ShowInTaskbar = False
        Me.SizeGripStyle = System.Windows.Forms.SizeGripStyle.Hide
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "買目条件指定"
        Me.FraBox.ResumeLayout(False)
        Me.FraBox.PerformLayout()
        Me.FraChakuJyunShiteiBox.ResumeLayout(False)
        Me.FraChakuJyunShiteiBox.PerformLayout()
        Me.GroupBox1.ResumeLayout(False)
        Me.GroupBox1.PerformLayout()
        CType(Me.NumericUpDownNinkiNinkiF, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.NumericUpDownNinkiNinkiT, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.NumericUpDownOddsHaniOddsT, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.NumericUpDownOddsHaniOddsF, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.NumericUpDownOddsBorderTensu, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.NumericUpDownOddsBorderOdds, System.ComponentModel.ISupportInitialize).EndInit()
        Me.FraNagashi1.ResumeLayout(False)
        Me.FraNagashi1.PerformLayout()
        Me.FraNagashi2.ResumeLayout(False)
        Me.FraNagashi2.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
#End Region
End Class
