<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()>
Partial Class OddsAdjustmentForm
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
        Me.Label1 = New System.Windows.Forms.Label()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.LblOdds1AdjustmentPercentage2 = New System.Windows.Forms.Label()
        Me.LblOdds1AdjustmentPercentage1 = New System.Windows.Forms.Label()
        Me.NumericUpDownOdds1AdjustmentPercentage = New System.Windows.Forms.NumericUpDown()
        Me.LblOdds2AdjustmentPercentage2 = New System.Windows.Forms.Label()
        Me.LblOdds2AdjustmentPercentage1 = New System.Windows.Forms.Label()
        Me.NumericUpDownOdds2AdjustmentPercentage = New System.Windows.Forms.NumericUpDown()
        Me.LblOdds4AdjustmentPercentage2 = New System.Windows.Forms.Label()
        Me.LblOdds4AdjustmentPercentage1 = New System.Windows.Forms.Label()
        Me.NumericUpDownOdds4AdjustmentPercentage = New System.Windows.Forms.NumericUpDown()
        Me.LblOdds3AdjustmentPercentage2 = New System.Windows.Forms.Label()
        Me.LblOdds3AdjustmentPercentage1 = New System.Windows.Forms.Label()
        Me.NumericUpDownOdds3AdjustmentPercentage = New System.Windows.Forms.NumericUpDown()
        Me.LblOdds7AdjustmentPercentage2 = New System.Windows.Forms.Label()
        Me.LblOdds7AdjustmentPercentage1 = New System.Windows.Forms.Label()
        Me.NumericUpDownOdds7AdjustmentPercentage = New System.Windows.Forms.NumericUpDown()
        Me.LblOdds6AdjustmentPercentage2 = New System.Windows.Forms.Label()
        Me.LblOdds6AdjustmentPercentage1 = New System.Windows.Forms.Label()
        Me.NumericUpDownOdds6AdjustmentPercentage = New System.Windows.Forms.NumericUpDown()
        Me.LblOdds5AdjustmentPercentage2 = New System.Windows.Forms.Label()
        Me.LblOdds5AdjustmentPercentage1 = New System.Windows.Forms.Label()
        Me.NumericUpDownOdds5AdjustmentPercentage = New System.Windows.Forms.NumericUpDown()
        Me.BtnCancel = New System.Windows.Forms.Button()
        Me.BtnOK = New System.Windows.Forms.Button()
        CType(Me.NumericUpDownOdds1AdjustmentPercentage, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.NumericUpDownOdds2AdjustmentPercentage, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.NumericUpDownOdds4AdjustmentPercentage, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.NumericUpDownOdds3AdjustmentPercentage, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.NumericUpDownOdds7AdjustmentPercentage, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.NumericUpDownOdds6AdjustmentPercentage, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.NumericUpDownOdds5AdjustmentPercentage, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Font = New System.Drawing.Font("游ゴシック", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.Label1.ForeColor = System.Drawing.Color.Red
        Me.Label1.Location = New System.Drawing.Point(17, 269)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(283, 16)
        Me.Label1.TabIndex = 22
        Me.Label1.Text = "計算オッズはこの調整比率を掛けた値になります。"
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Font = New System.Drawing.Font("游ゴシック", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.Label2.ForeColor = System.Drawing.Color.Red
        Me.Label2.Location = New System.Drawing.Point(17, 293)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(302, 16)
        Me.Label2.TabIndex = 23
        Me.Label2.Text = "オッズが下がるとする場合は100%以下の値を設定し、"
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.Font = New System.Drawing.Font("游ゴシック", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.Label3.ForeColor = System.Drawing.Color.Red
        Me.Label3.Location = New System.Drawing.Point(17, 314)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(326, 16)
        Me.Label3.TabIndex = 24
        Me.Label3.Text = "オッズが上がるとする場合は100%以上の値を設定します。"
        '
        'LblOdds1AdjustmentPercentage2
        '
        Me.LblOdds1AdjustmentPercentage2.AutoSize = True
        Me.LblOdds1AdjustmentPercentage2.Font = New System.Drawing.Font("游ゴシック", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.LblOdds1AdjustmentPercentage2.Location = New System.Drawing.Point(136, 20)
        Me.LblOdds1AdjustmentPercentage2.Name = "LblOdds1AdjustmentPercentage2"
        Me.LblOdds1AdjustmentPercentage2.Size = New System.Drawing.Size(19, 16)
        Me.LblOdds1AdjustmentPercentage2.TabIndex = 3
        Me.LblOdds1AdjustmentPercentage2.Text = "％"
        '
        'LblOdds1AdjustmentPercentage1
        '
        Me.LblOdds1AdjustmentPercentage1.AutoSize = True
        Me.LblOdds1AdjustmentPercentage1.Font = New System.Drawing.Font("游ゴシック", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.LblOdds1AdjustmentPercentage1.Location = New System.Drawing.Point(17, 20)
        Me.LblOdds1AdjustmentPercentage1.Name = "LblOdds1AdjustmentPercentage1"
        Me.LblOdds1AdjustmentPercentage1.Size = New System.Drawing.Size(43, 16)
        Me.LblOdds1AdjustmentPercentage1.TabIndex = 1
        Me.LblOdds1AdjustmentPercentage1.Text = "２枠複"
        '
        'NumericUpDownOdds1AdjustmentPercentage
        '
        Me.NumericUpDownOdds1AdjustmentPercentage.Font = New System.Drawing.Font("游ゴシック", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.NumericUpDownOdds1AdjustmentPercentage.Location = New System.Drawing.Point(68, 15)
        Me.NumericUpDownOdds1AdjustmentPercentage.Maximum = New Decimal(New Integer() {999, 0, 0, 0})
        Me.NumericUpDownOdds1AdjustmentPercentage.Name = "NumericUpDownOdds1AdjustmentPercentage"
        Me.NumericUpDownOdds1AdjustmentPercentage.Size = New System.Drawing.Size(60, 27)
        Me.NumericUpDownOdds1AdjustmentPercentage.TabIndex = 2
        Me.NumericUpDownOdds1AdjustmentPercentage.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'LblOdds2AdjustmentPercentage2
        '
        Me.LblOdds2AdjustmentPercentage2.AutoSize = True
        Me.LblOdds2AdjustmentPercentage2.Font = New System.Drawing.Font("游ゴシック", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.LblOdds2AdjustmentPercentage2.Location = New System.Drawing.Point(136, 55)
        Me.LblOdds2AdjustmentPercentage2.Name = "LblOdds2AdjustmentPercentage2"
        Me.LblOdds2AdjustmentPercentage2.Size = New System.Drawing.Size(19, 16)
        Me.LblOdds2AdjustmentPercentage2.TabIndex = 6
        Me.LblOdds2AdjustmentPercentage2.Text = "％"
        '
        'LblOdds2AdjustmentPercentage1
        '
        Me.LblOdds2AdjustmentPercentage1.AutoSize = True
        Me.LblOdds2AdjustmentPercentage1.Font = New System.Drawing.Font("游ゴシック", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.LblOdds2AdjustmentPercentage1.Location = New System.Drawing.Point(17, 55)
        Me.LblOdds2AdjustmentPercentage1.Name = "LblOdds2AdjustmentPercentage1"
        Me.LblOdds2AdjustmentPercentage1.Size = New System.Drawing.Size(43, 16)
        Me.LblOdds2AdjustmentPercentage1.TabIndex = 4
        Me.LblOdds2AdjustmentPercentage1.Text = "２車単"
        '
        'NumericUpDownOdds2AdjustmentPercentage
        '
        Me.NumericUpDownOdds2AdjustmentPercentage.Font = New System.Drawing.Font("游ゴシック", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.NumericUpDownOdds2AdjustmentPercentage.Location = New System.Drawing.Point(68, 50)
        Me.NumericUpDownOdds2AdjustmentPercentage.Maximum = New Decimal(New Integer() {999, 0, 0, 0})
        Me.NumericUpDownOdds2AdjustmentPercentage.Name = "NumericUpDownOdds2AdjustmentPercentage"
        Me.NumericUpDownOdds2AdjustmentPercentage.Size = New System.Drawing.Size(60, 27)
        Me.NumericUpDownOdds2AdjustmentPercentage.TabIndex = 5
        Me.NumericUpDownOdds2AdjustmentPercentage.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'LblOdds4AdjustmentPercentage2
        '
        Me.LblOdds4AdjustmentPercentage2.AutoSize = True
        Me.LblOdds4AdjustmentPercentage2.Font = New System.Drawing.Font("游ゴシック", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.LblOdds4AdjustmentPercentage2.Location = New System.Drawing.Point(136, 125)
        Me.LblOdds4AdjustmentPercentage2.Name = "LblOdds4AdjustmentPercentage2"
        Me.LblOdds4AdjustmentPercentage2.Size = New System.Drawing.Size(19, 16)
        Me.LblOdds4AdjustmentPercentage2.TabIndex = 12
        Me.LblOdds4AdjustmentPercentage2.Text = "％"
        '
        'LblOdds4AdjustmentPercentage1
        '
        Me.LblOdds4AdjustmentPercentage1.AutoSize = True
        Me.LblOdds4AdjustmentPercentage1.Font = New System.Drawing.Font("游ゴシック", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.LblOdds4AdjustmentPercentage1.Location = New System.Drawing.Point(17, 125)
        Me.LblOdds4AdjustmentPercentage1.Name = "LblOdds4AdjustmentPercentage1"
        Me.LblOdds4AdjustmentPercentage1.Size = New System.Drawing.Size(43, 16)
        Me.LblOdds4AdjustmentPercentage1.TabIndex = 10
        Me.LblOdds4AdjustmentPercentage1.Text = "２車複"
        '
        'NumericUpDownOdds4AdjustmentPercentage
        '
        Me.NumericUpDownOdds4AdjustmentPercentage.Font = New System.Drawing.Font("游ゴシック", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.NumericUpDownOdds4AdjustmentPercentage.Location = New System.Drawing.Point(68, 120)
        Me.NumericUpDownOdds4AdjustmentPercentage.Maximum = New Decimal(New Integer() {999, 0, 0, 0})
        Me.NumericUpDownOdds4AdjustmentPercentage.Name = "NumericUpDownOdds4AdjustmentPercentage"
        Me.NumericUpDownOdds4AdjustmentPercentage.Size = New System.Drawing.Size(60, 27)
        Me.NumericUpDownOdds4AdjustmentPercentage.TabIndex = 11
        Me.NumericUpDownOdds4AdjustmentPercentage.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'LblOdds3AdjustmentPercentage2
        '
        Me.LblOdds3AdjustmentPercentage2.AutoSize = True
        Me.LblOdds3AdjustmentPercentage2.Font = New System.Drawing.Font("游ゴシック", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.LblOdds3AdjustmentPercentage2.Location = New System.Drawing.Point(136, 90)
        Me.LblOdds3AdjustmentPercentage2.Name = "LblOdds3AdjustmentPercentage2"
        Me.LblOdds3AdjustmentPercentage2.Size = New System.Drawing.Size(19, 16)
        Me.LblOdds3AdjustmentPercentage2.TabIndex = 9
        Me.LblOdds3AdjustmentPercentage2.Text = "％"
        '
        'LblOdds3AdjustmentPercentage1
        '
        Me.LblOdds3AdjustmentPercentage1.AutoSize = True
        Me.LblOdds3AdjustmentPercentage1.Font = New System.Drawing.Font("游ゴシック", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.LblOdds3AdjustmentPercentage1.Location = New System.Drawing.Point(17, 90)
        Me.LblOdds3AdjustmentPercentage1.Name = "LblOdds3AdjustmentPercentage1"
        Me.LblOdds3AdjustmentPercentage1.Size = New System.Drawing.Size(43, 16)
        Me.LblOdds3AdjustmentPercentage1.TabIndex = 7
        Me.LblOdds3AdjustmentPercentage1.Text = "２枠単"
        '
        'NumericUpDownOdds3AdjustmentPercentage
        '
        Me.NumericUpDownOdds3AdjustmentPercentage.Font = New System.Drawing.Font("游ゴシック", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.NumericUpDownOdds3AdjustmentPercentage.Location = New System.Drawing.Point(68, 85)
        Me.NumericUpDownOdds3AdjustmentPercentage.Maximum = New Decimal(New Integer() {999, 0, 0, 0})
        Me.NumericUpDownOdds3AdjustmentPercentage.Name = "NumericUpDownOdds3AdjustmentPercentage"
        Me.NumericUpDownOdds3AdjustmentPercentage.Size = New System.Drawing.Size(60, 27)
        Me.NumericUpDownOdds3AdjustmentPercentage.TabIndex = 8
        Me.NumericUpDownOdds3AdjustmentPercentage.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'LblOdds7AdjustmentPercentage2
        '
        Me.LblOdds7AdjustmentPercentage2.AutoSize = True
        Me.LblOdds7AdjustmentPercentage2.Font = New System.Drawing.Font("游ゴシック", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.LblOdds7AdjustmentPercentage2.Location = New System.Drawing.Point(136, 230)
        Me.LblOdds7AdjustmentPercentage2.Name = "LblOdds7AdjustmentPercentage2"
        Me.LblOdds7AdjustmentPercentage2.Size = New System.Drawing.Size(19, 16)
        Me.LblOdds7AdjustmentPercentage2.TabIndex = 21
        Me.LblOdds7AdjustmentPercentage2.Text = "％"
        '
        'LblOdds7AdjustmentPercentage1
        '
        Me.LblOdds7AdjustmentPercentage1.AutoSize = True
        Me.LblOdds7AdjustmentPercentage1.Font = New System.Drawing.Font("游ゴシック", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.LblOdds7AdjustmentPercentage1.Location = New System.Drawing.Point(17, 230)
        Me.LblOdds7AdjustmentPercentage1.Name = "LblOdds7AdjustmentPercentage1"
        Me.LblOdds7AdjustmentPercentage1.Size = New System.Drawing.Size(43, 16)
        Me.LblOdds7AdjustmentPercentage1.TabIndex = 19
        Me.LblOdds7AdjustmentPercentage1.Text = "３連複"
        '
        'NumericUpDownOdds7AdjustmentPercentage
        '
        Me.NumericUpDownOdds7AdjustmentPercentage.Font = New System.Drawing.Font("游ゴシック", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.NumericUpDownOdds7AdjustmentPercentage.Location = New System.Drawing.Point(68, 225)
        Me.NumericUpDownOdds7AdjustmentPercentage.Maximum = New Decimal(New Integer() {999, 0, 0, 0})
        Me.NumericUpDownOdds7AdjustmentPercentage.Name = "NumericUpDownOdds7AdjustmentPercentage"
        Me.NumericUpDownOdds7AdjustmentPercentage.Size = New System.Drawing.Size(60, 27)
        Me.NumericUpDownOdds7AdjustmentPercentage.TabIndex = 20
        Me.NumericUpDownOdds7AdjustmentPercentage.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'LblOdds6AdjustmentPercentage2
        '
        Me.LblOdds6AdjustmentPercentage2.AutoSize = True
        Me.LblOdds6AdjustmentPercentage2.Font = New System.Drawing.Font("游ゴシック", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.LblOdds6AdjustmentPercentage2.Location = New System.Drawing.Point(136, 195)
        Me.LblOdds6AdjustmentPercentage2.Name = "LblOdds6AdjustmentPercentage2"
        Me.LblOdds6AdjustmentPercentage2.Size = New System.Drawing.Size(19, 16)
        Me.LblOdds6AdjustmentPercentage2.TabIndex = 18
        Me.LblOdds6AdjustmentPercentage2.Text = "％"
        '
        'LblOdds6AdjustmentPercentage1
        '
        Me.LblOdds6AdjustmentPercentage1.AutoSize = True
        Me.LblOdds6AdjustmentPercentage1.Font = New System.Drawing.Font("游ゴシック", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.LblOdds6AdjustmentPercentage1.Location = New System.Drawing.Point(17, 195)
        Me.LblOdds6AdjustmentPercentage1.Name = "LblOdds6AdjustmentPercentage1"
        Me.LblOdds6AdjustmentPercentage1.Size = New System.Drawing.Size(43, 16)
        Me.LblOdds6AdjustmentPercentage1.TabIndex = 16
        Me.LblOdds6AdjustmentPercentage1.Text = "３連単"
        '
        'NumericUpDownOdds6AdjustmentPercentage
        '
        Me.NumericUpDownOdds6AdjustmentPercentage.Font = New System.Drawing.Font("游ゴシック", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.NumericUpDownOdds6AdjustmentPercentage.Location = New System.Drawing.Point(68, 190)
        Me.NumericUpDownOdds6AdjustmentPercentage.Maximum = New Decimal(New Integer() {999, 0, 0, 0})
        Me.NumericUpDownOdds6AdjustmentPercentage.Name = "NumericUpDownOdds6AdjustmentPercentage"
        Me.NumericUpDownOdds6AdjustmentPercentage.Size = New System.Drawing.Size(60, 27)
        Me.NumericUpDownOdds6AdjustmentPercentage.TabIndex = 17
        Me.NumericUpDownOdds6AdjustmentPercentage.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'LblOdds5AdjustmentPercentage2
        '
        Me.LblOdds5AdjustmentPercentage2.AutoSize = True
        Me.LblOdds5AdjustmentPercentage2.Font = New System.Drawing.Font("游ゴシック", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.LblOdds5AdjustmentPercentage2.Location = New System.Drawing.Point(136, 160)
        Me.LblOdds5AdjustmentPercentage2.Name = "LblOdds5AdjustmentPercentage2"
        Me.LblOdds5AdjustmentPercentage2.Size = New System.Drawing.Size(19, 16)
        Me.LblOdds5AdjustmentPercentage2.TabIndex = 15
        Me.LblOdds5AdjustmentPercentage2.Text = "％"
        '
        'LblOdds5AdjustmentPercentage1
        '
        Me.LblOdds5AdjustmentPercentage1.AutoSize = True
        Me.LblOdds5AdjustmentPercentage1.Font = New System.Drawing.Font("游ゴシック", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.LblOdds5AdjustmentPercentage1.Location = New System.Drawing.Point(17, 160)
        Me.LblOdds5AdjustmentPercentage1.Name = "LblOdds5AdjustmentPercentage1"
        Me.LblOdds5AdjustmentPercentage1.Size = New System.Drawing.Size(43, 16)
        Me.LblOdds5AdjustmentPercentage1.TabIndex = 13
        Me.LblOdds5AdjustmentPercentage1.Text = "ワイド"
        '
        'NumericUpDownOdds5AdjustmentPercentage
        '
        Me.NumericUpDownOdds5AdjustmentPercentage.Font = New System.Drawing.Font("游ゴシック", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.NumericUpDownOdds5AdjustmentPercentage.Location = New System.Drawing.Point(68, 155)
        Me.NumericUpDownOdds5AdjustmentPercentage.Maximum = New Decimal(New Integer() {999, 0, 0, 0})
        Me.NumericUpDownOdds5AdjustmentPercentage.Name = "NumericUpDownOdds5AdjustmentPercentage"
        Me.NumericUpDownOdds5AdjustmentPercentage.Size = New System.Drawing.Size(60, 27)
        Me.NumericUpDownOdds5AdjustmentPercentage.TabIndex = 14
        Me.NumericUpDownOdds5AdjustmentPercentage.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'BtnCancel
        '
        Me.BtnCancel.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.BtnCancel.BackColor = System.Drawing.SystemColors.Control
        Me.BtnCancel.Cursor = System.Windows.Forms.Cursors.Default
        Me.BtnCancel.Font = New System.Drawing.Font("游ゴシック", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.BtnCancel.ForeColor = System.Drawing.SystemColors.ControlText
        Me.BtnCancel.Location = New System.Drawing.Point(252, 349)
        Me.BtnCancel.Name = "BtnCancel"
        Me.BtnCancel.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.BtnCancel.Size = New System.Drawing.Size(80, 30)
        Me.BtnCancel.TabIndex = 26
        Me.BtnCancel.Text = "キャンセル"
        Me.BtnCancel.UseVisualStyleBackColor = True
        '
        'BtnOK
        '
        Me.BtnOK.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.BtnOK.BackColor = System.Drawing.SystemColors.Control
        Me.BtnOK.Cursor = System.Windows.Forms.Cursors.Default
        Me.BtnOK.Font = New System.Drawing.Font("游ゴシック", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.BtnOK.ForeColor = System.Drawing.SystemColors.ControlText
        Me.BtnOK.Location = New System.Drawing.Point(166, 349)
        Me.BtnOK.Name = "BtnOK"
        Me.BtnOK.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.BtnOK.Size = New System.Drawing.Size(80, 30)
        Me.BtnOK.TabIndex = 25
        Me.BtnOK.Text = "OK"
        Me.BtnOK.UseVisualStyleBackColor = True
        '
        'OddsAdjustmentForm
        '
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.None
        Me.ClientSize = New System.Drawing.Size(344, 391)
        Me.Controls.Add(Me.BtnCancel)
        Me.Controls.Add(Me.BtnOK)
        Me.Controls.Add(Me.LblOdds7AdjustmentPercentage2)
        Me.Controls.Add(Me.LblOdds7AdjustmentPercentage1)
        Me.Controls.Add(Me.NumericUpDownOdds7AdjustmentPercentage)
        Me.Controls.Add(Me.LblOdds6AdjustmentPercentage2)
        Me.Controls.Add(Me.LblOdds6AdjustmentPercentage1)
        Me.Controls.Add(Me.NumericUpDownOdds6AdjustmentPercentage)
        Me.Controls.Add(Me.LblOdds5AdjustmentPercentage2)
        Me.Controls.Add(Me.LblOdds5AdjustmentPercentage1)
        Me.Controls.Add(Me.NumericUpDownOdds5AdjustmentPercentage)
        Me.Controls.Add(Me.LblOdds4AdjustmentPercentage2)
        Me.Controls.Add(Me.LblOdds4AdjustmentPercentage1)
        Me.Controls.Add(Me.NumericUpDownOdds4AdjustmentPercentage)
        Me.Controls.Add(Me.LblOdds3AdjustmentPercentage2)
        Me.Controls.Add(Me.LblOdds3AdjustmentPercentage1)
        Me.Controls.Add(Me.NumericUpDownOdds3AdjustmentPercentage)
        Me.Controls.Add(Me.LblOdds2AdjustmentPercentage2)
        Me.Controls.Add(Me.LblOdds2AdjustmentPercentage1)
        Me.Controls.Add(Me.NumericUpDownOdds2AdjustmentPercentage)
        Me.Controls.Add(Me.LblOdds1AdjustmentPercentage2)
        Me.Controls.Add(Me.LblOdds1AdjustmentPercentage1)
        Me.Controls.Add(Me.NumericUpDownOdds1AdjustmentPercentage)
        Me.Controls.Add(Me.Label3)
        Me.Controls.Add(Me.Label2)
        Me.Controls.Add(Me.Label1)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "OddsAdjustmentForm"
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "調整オッズ設定"
        CType(Me.NumericUpDownOdds1AdjustmentPercentage, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.NumericUpDownOdds2AdjustmentPercentage, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.NumericUpDownOdds4AdjustmentPercentage, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.NumericUpDownOdds3AdjustmentPercentage, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.NumericUpDownOdds7AdjustmentPercentage, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.NumericUpDownOdds6AdjustmentPercentage, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.NumericUpDownOdds5AdjustmentPercentage, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub

    Friend WithEvents Label1 As Label
    Friend WithEvents Label2 As Label
    Friend WithEvents Label3 As Label
    Friend WithEvents LblOdds1AdjustmentPercentage2 As Label
    Friend WithEvents LblOdds1AdjustmentPercentage1 As Label
    Friend WithEvents NumericUpDownOdds1AdjustmentPercentage As NumericUpDown
    Friend WithEvents LblOdds2AdjustmentPercentage2 As Label
    Friend WithEvents LblOdds2AdjustmentPercentage1 As Label
    Friend WithEvents NumericUpDownOdds2AdjustmentPercentage As NumericUpDown
    Friend WithEvents LblOdds4AdjustmentPercentage2 As Label
    Friend WithEvents LblOdds4AdjustmentPercentage1 As Label
    Friend WithEvents NumericUpDownOdds4AdjustmentPercentage As NumericUpDown
    Friend WithEvents LblOdds3AdjustmentPercentage2 As Label
    Friend WithEvents LblOdds3AdjustmentPercentage1 As Label
    Friend WithEvents NumericUpDownOdds3AdjustmentPercentage As NumericUpDown
    Friend WithEvents LblOdds7AdjustmentPercentage2 As Label
    Friend WithEvents LblOdds7AdjustmentPercentage1 As Label
    Friend WithEvents NumericUpDownOdds7AdjustmentPercentage As NumericUpDown
    Friend WithEvents LblOdds6AdjustmentPercentage2 As Label
    Friend WithEvents LblOdds6AdjustmentPercentage1 As Label
    Friend WithEvents NumericUpDownOdds6AdjustmentPercentage As NumericUpDown
    Friend WithEvents LblOdds5AdjustmentPercentage2 As Label
    Friend WithEvents LblOdds5AdjustmentPercentage1 As Label
    Friend WithEvents NumericUpDownOdds5AdjustmentPercentage As NumericUpDown
    Friend WithEvents BtnCancel As Button
    Friend WithEvents BtnOK As Button
End Class
