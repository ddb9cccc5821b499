<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class LoginSetForm
	Inherits System.Windows.Forms.Form
#Region "Windows フォーム デザイナーで生成されたコード "
	<System.Diagnostics.DebuggerNonUserCode()> Protected Overrides Sub Dispose(ByVal Disposing As Boolean)
        If Disposing Then
            If Not components Is Nothing Then
                components.Dispose()
            End If
        End If
        MyBase.Dispose(Disposing)
    End Sub
	'Windows フォーム デザイナーで必要です。
	Private components As System.ComponentModel.IContainer
	Friend WithEvents BtnClose As System.Windows.Forms.Button
	Friend WithEvents BtnSet As System.Windows.Forms.Button
	Friend WithEvents TxtAnsyoNo1 As System.Windows.Forms.TextBox
	Friend WithEvents TxtPassword1 As System.Windows.Forms.TextBox
	Friend WithEvents TxtLoginId1 As System.Windows.Forms.TextBox
	Friend WithEvents LblAnsyoNo As System.Windows.Forms.Label
	Friend WithEvents LblPassword As System.Windows.Forms.Label
	Friend WithEvents LblLoginId As System.Windows.Forms.Label
	Friend WithEvents RdoDsp2 As System.Windows.Forms.RadioButton
	Friend WithEvents RdoDsp1 As System.Windows.Forms.RadioButton
	Friend WithEvents TxtBiko3 As System.Windows.Forms.TextBox
	Friend WithEvents Label11 As System.Windows.Forms.Label
	Friend WithEvents TxtBiko2 As System.Windows.Forms.TextBox
	Friend WithEvents Label10 As System.Windows.Forms.Label
	Friend WithEvents TxtBiko1 As System.Windows.Forms.TextBox
	Friend WithEvents Label9 As System.Windows.Forms.Label
	Friend WithEvents RdoLoginInfo3 As System.Windows.Forms.RadioButton
	Friend WithEvents RdoLoginInfo2 As System.Windows.Forms.RadioButton
	Friend WithEvents RdoLoginInfo1 As System.Windows.Forms.RadioButton
	Friend WithEvents GroupBox1 As System.Windows.Forms.GroupBox
	Friend WithEvents GroupBox2 As System.Windows.Forms.GroupBox
	Friend WithEvents Label1 As System.Windows.Forms.Label
	Friend WithEvents Label2 As System.Windows.Forms.Label
	Friend WithEvents Label3 As System.Windows.Forms.Label
	Friend WithEvents TxtLoginId2 As System.Windows.Forms.TextBox
	Friend WithEvents TxtPassword2 As System.Windows.Forms.TextBox
	Friend WithEvents TxtAnsyoNo2 As System.Windows.Forms.TextBox
	Friend WithEvents GroupBox3 As System.Windows.Forms.GroupBox
	Friend WithEvents Label4 As System.Windows.Forms.Label
	Friend WithEvents Label5 As System.Windows.Forms.Label
	Friend WithEvents Label6 As System.Windows.Forms.Label
	Friend WithEvents TxtLoginId3 As System.Windows.Forms.TextBox
	Friend WithEvents TxtPassword3 As System.Windows.Forms.TextBox
	Friend WithEvents TxtAnsyoNo3 As System.Windows.Forms.TextBox
	Friend WithEvents GroupBox4 As System.Windows.Forms.GroupBox

	<System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
		Me.TxtAnsyoNo1 = New System.Windows.Forms.TextBox()
		Me.TxtPassword1 = New System.Windows.Forms.TextBox()
		Me.TxtLoginId1 = New System.Windows.Forms.TextBox()
		Me.BtnClose = New System.Windows.Forms.Button()
		Me.BtnSet = New System.Windows.Forms.Button()
		Me.LblAnsyoNo = New System.Windows.Forms.Label()
		Me.LblPassword = New System.Windows.Forms.Label()
		Me.LblLoginId = New System.Windows.Forms.Label()
		Me.RdoDsp2 = New System.Windows.Forms.RadioButton()
		Me.RdoDsp1 = New System.Windows.Forms.RadioButton()
		Me.TxtBiko3 = New System.Windows.Forms.TextBox()
		Me.Label11 = New System.Windows.Forms.Label()
		Me.TxtBiko2 = New System.Windows.Forms.TextBox()
		Me.Label10 = New System.Windows.Forms.Label()
		Me.TxtBiko1 = New System.Windows.Forms.TextBox()
		Me.Label9 = New System.Windows.Forms.Label()
		Me.RdoLoginInfo3 = New System.Windows.Forms.RadioButton()
		Me.RdoLoginInfo2 = New System.Windows.Forms.RadioButton()
		Me.RdoLoginInfo1 = New System.Windows.Forms.RadioButton()
		Me.GroupBox1 = New System.Windows.Forms.GroupBox()
		Me.GroupBox2 = New System.Windows.Forms.GroupBox()
		Me.Label1 = New System.Windows.Forms.Label()
		Me.Label2 = New System.Windows.Forms.Label()
		Me.Label3 = New System.Windows.Forms.Label()
		Me.TxtLoginId2 = New System.Windows.Forms.TextBox()
		Me.TxtPassword2 = New System.Windows.Forms.TextBox()
		Me.TxtAnsyoNo2 = New System.Windows.Forms.TextBox()
		Me.GroupBox3 = New System.Windows.Forms.GroupBox()
		Me.Label4 = New System.Windows.Forms.Label()
		Me.Label5 = New System.Windows.Forms.Label()
		Me.Label6 = New System.Windows.Forms.Label()
		Me.TxtLoginId3 = New System.Windows.Forms.TextBox()
		Me.TxtPassword3 = New System.Windows.Forms.TextBox()
		Me.TxtAnsyoNo3 = New System.Windows.Forms.TextBox()
		Me.GroupBox4 = New System.Windows.Forms.GroupBox()
		Me.GroupBox1.SuspendLayout()
		Me.GroupBox2.SuspendLayout()
		Me.GroupBox3.SuspendLayout()
		Me.GroupBox4.SuspendLayout()
		Me.SuspendLayout()
		'
		'TxtAnsyoNo1
		'
		Me.TxtAnsyoNo1.AcceptsReturn = True
		Me.TxtAnsyoNo1.BackColor = System.Drawing.Color.White
		Me.TxtAnsyoNo1.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
		Me.TxtAnsyoNo1.Cursor = System.Windows.Forms.Cursors.IBeam
		Me.TxtAnsyoNo1.ForeColor = System.Drawing.Color.Black
		Me.TxtAnsyoNo1.ImeMode = System.Windows.Forms.ImeMode.Disable
		Me.TxtAnsyoNo1.Location = New System.Drawing.Point(200, 101)
		Me.TxtAnsyoNo1.MaxLength = 0
		Me.TxtAnsyoNo1.Name = "txtAnsyoNo1"
		Me.TxtAnsyoNo1.PasswordChar = Global.Microsoft.VisualBasic.ChrW(42)
		Me.TxtAnsyoNo1.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.TxtAnsyoNo1.Size = New System.Drawing.Size(150, 27)
		Me.TxtAnsyoNo1.TabIndex = 2
		'
		'TxtPassword1
		'
		Me.TxtPassword1.AcceptsReturn = True
		Me.TxtPassword1.BackColor = System.Drawing.Color.White
		Me.TxtPassword1.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
		Me.TxtPassword1.Cursor = System.Windows.Forms.Cursors.IBeam
		Me.TxtPassword1.ForeColor = System.Drawing.Color.Black
		Me.TxtPassword1.ImeMode = System.Windows.Forms.ImeMode.Disable
		Me.TxtPassword1.Location = New System.Drawing.Point(200, 66)
		Me.TxtPassword1.MaxLength = 0
		Me.TxtPassword1.Name = "txtPassword1"
		Me.TxtPassword1.PasswordChar = Global.Microsoft.VisualBasic.ChrW(42)
		Me.TxtPassword1.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.TxtPassword1.Size = New System.Drawing.Size(150, 27)
		Me.TxtPassword1.TabIndex = 1
		'
		'TxtLoginId1
		'
		Me.TxtLoginId1.AcceptsReturn = True
		Me.TxtLoginId1.BackColor = System.Drawing.Color.White
		Me.TxtLoginId1.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
		Me.TxtLoginId1.Cursor = System.Windows.Forms.Cursors.IBeam
		Me.TxtLoginId1.ForeColor = System.Drawing.Color.Black
		Me.TxtLoginId1.ImeMode = System.Windows.Forms.ImeMode.Disable
		Me.TxtLoginId1.Location = New System.Drawing.Point(200, 31)
		Me.TxtLoginId1.MaxLength = 0
		Me.TxtLoginId1.Name = "txtLoginId1"
		Me.TxtLoginId1.PasswordChar = Global.Microsoft.VisualBasic.ChrW(42)
		Me.TxtLoginId1.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.TxtLoginId1.Size = New System.Drawing.Size(150, 27)
		Me.TxtLoginId1.TabIndex = 0
		'
		'BtnClose
		'
		Me.BtnClose.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
		Me.BtnClose.BackColor = System.Drawing.SystemColors.Control
		Me.BtnClose.Cursor = System.Windows.Forms.Cursors.Default
		Me.BtnClose.Font = New System.Drawing.Font("游ゴシック", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
		Me.BtnClose.ForeColor = System.Drawing.Color.Black
		Me.BtnClose.Location = New System.Drawing.Point(548, 530)
		Me.BtnClose.Name = "BtnClose"
		Me.BtnClose.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.BtnClose.Size = New System.Drawing.Size(80, 30)
		Me.BtnClose.TabIndex = 5
		Me.BtnClose.Text = "閉じる"
		Me.BtnClose.UseVisualStyleBackColor = True
		'
		'BtnSet
		'
		Me.BtnSet.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
		Me.BtnSet.BackColor = System.Drawing.SystemColors.Control
		Me.BtnSet.Cursor = System.Windows.Forms.Cursors.Default
		Me.BtnSet.Font = New System.Drawing.Font("游ゴシック", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
		Me.BtnSet.ForeColor = System.Drawing.Color.Black
		Me.BtnSet.Location = New System.Drawing.Point(462, 530)
		Me.BtnSet.Name = "BtnSet"
		Me.BtnSet.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.BtnSet.Size = New System.Drawing.Size(80, 30)
		Me.BtnSet.TabIndex = 4
		Me.BtnSet.Text = "設定"
		Me.BtnSet.UseVisualStyleBackColor = True
		'
		'LblAnsyoNo
		'
		Me.LblAnsyoNo.AutoSize = True
		Me.LblAnsyoNo.BackColor = System.Drawing.Color.Transparent
		Me.LblAnsyoNo.Cursor = System.Windows.Forms.Cursors.Default
		Me.LblAnsyoNo.ForeColor = System.Drawing.Color.Black
		Me.LblAnsyoNo.Location = New System.Drawing.Point(19, 105)
		Me.LblAnsyoNo.Name = "LblAnsyoNo"
		Me.LblAnsyoNo.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.LblAnsyoNo.Size = New System.Drawing.Size(103, 16)
		Me.LblAnsyoNo.TabIndex = 8
		Me.LblAnsyoNo.Text = "電話投票暗証番号"
		Me.LblAnsyoNo.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
		'
		'LblPassword
		'
		Me.LblPassword.AutoSize = True
		Me.LblPassword.BackColor = System.Drawing.Color.Transparent
		Me.LblPassword.Cursor = System.Windows.Forms.Cursors.Default
		Me.LblPassword.ForeColor = System.Drawing.Color.Black
		Me.LblPassword.Location = New System.Drawing.Point(19, 69)
		Me.LblPassword.Name = "LblPassword"
		Me.LblPassword.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.LblPassword.Size = New System.Drawing.Size(175, 16)
		Me.LblPassword.TabIndex = 7
		Me.LblPassword.Text = "インターネット投票パスワード"
		Me.LblPassword.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
		'
		'LblLoginId
		'
		Me.LblLoginId.AutoSize = True
		Me.LblLoginId.BackColor = System.Drawing.Color.Transparent
		Me.LblLoginId.Cursor = System.Windows.Forms.Cursors.Default
		Me.LblLoginId.ForeColor = System.Drawing.Color.Black
		Me.LblLoginId.Location = New System.Drawing.Point(19, 33)
		Me.LblLoginId.Name = "LblLoginId"
		Me.LblLoginId.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.LblLoginId.Size = New System.Drawing.Size(152, 16)
		Me.LblLoginId.TabIndex = 6
		Me.LblLoginId.Text = "インターネット投票認証ID"
		Me.LblLoginId.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
		'
		'RdoDsp2
		'
		Me.RdoDsp2.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
		Me.RdoDsp2.AutoSize = True
		Me.RdoDsp2.BackColor = System.Drawing.Color.Transparent
		Me.RdoDsp2.ForeColor = System.Drawing.Color.Black
		Me.RdoDsp2.Location = New System.Drawing.Point(95, 20)
		Me.RdoDsp2.Name = "RdoDsp2"
		Me.RdoDsp2.Size = New System.Drawing.Size(61, 20)
		Me.RdoDsp2.TabIndex = 13
		Me.RdoDsp2.Text = "非表示"
		Me.RdoDsp2.UseVisualStyleBackColor = False
		'
		'RdoDsp1
		'
		Me.RdoDsp1.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
		Me.RdoDsp1.AutoSize = True
		Me.RdoDsp1.BackColor = System.Drawing.Color.Transparent
		Me.RdoDsp1.ForeColor = System.Drawing.Color.Black
		Me.RdoDsp1.Location = New System.Drawing.Point(35, 20)
		Me.RdoDsp1.Name = "RdoDsp1"
		Me.RdoDsp1.Size = New System.Drawing.Size(49, 20)
		Me.RdoDsp1.TabIndex = 12
		Me.RdoDsp1.Text = "表示"
		Me.RdoDsp1.UseVisualStyleBackColor = False
		'
		'TxtBiko3
		'
		Me.TxtBiko3.AcceptsReturn = True
		Me.TxtBiko3.BackColor = System.Drawing.SystemColors.Window
		Me.TxtBiko3.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
		Me.TxtBiko3.Cursor = System.Windows.Forms.Cursors.IBeam
		Me.TxtBiko3.Enabled = False
		Me.TxtBiko3.Font = New System.Drawing.Font("游ゴシック", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
		Me.TxtBiko3.ForeColor = System.Drawing.SystemColors.WindowText
		Me.TxtBiko3.ImeMode = System.Windows.Forms.ImeMode.NoControl
		Me.TxtBiko3.Location = New System.Drawing.Point(64, 342)
		Me.TxtBiko3.MaxLength = 0
		Me.TxtBiko3.Name = "txtBiko3"
		Me.TxtBiko3.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.TxtBiko3.Size = New System.Drawing.Size(150, 27)
		Me.TxtBiko3.TabIndex = 166
		'
		'Label11
		'
		Me.Label11.AutoSize = True
		Me.Label11.BackColor = System.Drawing.Color.Transparent
		Me.Label11.Cursor = System.Windows.Forms.Cursors.Default
		Me.Label11.Font = New System.Drawing.Font("游ゴシック", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
		Me.Label11.ForeColor = System.Drawing.SystemColors.ControlText
		Me.Label11.Location = New System.Drawing.Point(29, 346)
		Me.Label11.Name = "Label11"
		Me.Label11.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.Label11.Size = New System.Drawing.Size(31, 16)
		Me.Label11.TabIndex = 167
		Me.Label11.Text = "備考"
		Me.Label11.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
		'
		'TxtBiko2
		'
		Me.TxtBiko2.AcceptsReturn = True
		Me.TxtBiko2.BackColor = System.Drawing.SystemColors.Window
		Me.TxtBiko2.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
		Me.TxtBiko2.Cursor = System.Windows.Forms.Cursors.IBeam
		Me.TxtBiko2.Enabled = False
		Me.TxtBiko2.Font = New System.Drawing.Font("游ゴシック", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
		Me.TxtBiko2.ForeColor = System.Drawing.SystemColors.WindowText
		Me.TxtBiko2.ImeMode = System.Windows.Forms.ImeMode.NoControl
		Me.TxtBiko2.Location = New System.Drawing.Point(64, 190)
		Me.TxtBiko2.MaxLength = 0
		Me.TxtBiko2.Name = "txtBiko2"
		Me.TxtBiko2.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.TxtBiko2.Size = New System.Drawing.Size(150, 27)
		Me.TxtBiko2.TabIndex = 164
		'
		'Label10
		'
		Me.Label10.AutoSize = True
		Me.Label10.BackColor = System.Drawing.Color.Transparent
		Me.Label10.Cursor = System.Windows.Forms.Cursors.Default
		Me.Label10.Font = New System.Drawing.Font("游ゴシック", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
		Me.Label10.ForeColor = System.Drawing.SystemColors.ControlText
		Me.Label10.Location = New System.Drawing.Point(29, 194)
		Me.Label10.Name = "Label10"
		Me.Label10.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.Label10.Size = New System.Drawing.Size(31, 16)
		Me.Label10.TabIndex = 165
		Me.Label10.Text = "備考"
		Me.Label10.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
		'
		'TxtBiko1
		'
		Me.TxtBiko1.AcceptsReturn = True
		Me.TxtBiko1.BackColor = System.Drawing.SystemColors.Window
		Me.TxtBiko1.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
		Me.TxtBiko1.Cursor = System.Windows.Forms.Cursors.IBeam
		Me.TxtBiko1.Enabled = False
		Me.TxtBiko1.Font = New System.Drawing.Font("游ゴシック", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
		Me.TxtBiko1.ForeColor = System.Drawing.SystemColors.WindowText
		Me.TxtBiko1.ImeMode = System.Windows.Forms.ImeMode.NoControl
		Me.TxtBiko1.Location = New System.Drawing.Point(64, 38)
		Me.TxtBiko1.MaxLength = 0
		Me.TxtBiko1.Name = "txtBiko1"
		Me.TxtBiko1.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.TxtBiko1.Size = New System.Drawing.Size(150, 27)
		Me.TxtBiko1.TabIndex = 159
		'
		'Label9
		'
		Me.Label9.AutoSize = True
		Me.Label9.BackColor = System.Drawing.Color.Transparent
		Me.Label9.Cursor = System.Windows.Forms.Cursors.Default
		Me.Label9.Font = New System.Drawing.Font("游ゴシック", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
		Me.Label9.ForeColor = System.Drawing.SystemColors.ControlText
		Me.Label9.Location = New System.Drawing.Point(29, 42)
		Me.Label9.Name = "Label9"
		Me.Label9.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.Label9.Size = New System.Drawing.Size(31, 16)
		Me.Label9.TabIndex = 160
		Me.Label9.Text = "備考"
		Me.Label9.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
		'
		'RdoLoginInfo3
		'
		Me.RdoLoginInfo3.AutoSize = True
		Me.RdoLoginInfo3.Font = New System.Drawing.Font("游ゴシック", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
		Me.RdoLoginInfo3.Location = New System.Drawing.Point(12, 316)
		Me.RdoLoginInfo3.Name = "RdoLoginInfo3"
		Me.RdoLoginInfo3.Size = New System.Drawing.Size(108, 20)
		Me.RdoLoginInfo3.TabIndex = 163
		Me.RdoLoginInfo3.TabStop = True
		Me.RdoLoginInfo3.Text = "ログイン情報３"
		Me.RdoLoginInfo3.UseVisualStyleBackColor = True
		'
		'RdoLoginInfo2
		'
		Me.RdoLoginInfo2.AutoSize = True
		Me.RdoLoginInfo2.Font = New System.Drawing.Font("游ゴシック", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
		Me.RdoLoginInfo2.Location = New System.Drawing.Point(12, 164)
		Me.RdoLoginInfo2.Name = "RdoLoginInfo2"
		Me.RdoLoginInfo2.Size = New System.Drawing.Size(108, 20)
		Me.RdoLoginInfo2.TabIndex = 162
		Me.RdoLoginInfo2.TabStop = True
		Me.RdoLoginInfo2.Text = "ログイン情報２"
		Me.RdoLoginInfo2.UseVisualStyleBackColor = True
		'
		'RdoLoginInfo1
		'
		Me.RdoLoginInfo1.AutoSize = True
		Me.RdoLoginInfo1.Font = New System.Drawing.Font("游ゴシック", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
		Me.RdoLoginInfo1.Location = New System.Drawing.Point(12, 12)
		Me.RdoLoginInfo1.Name = "RdoLoginInfo1"
		Me.RdoLoginInfo1.Size = New System.Drawing.Size(108, 20)
		Me.RdoLoginInfo1.TabIndex = 161
		Me.RdoLoginInfo1.TabStop = True
		Me.RdoLoginInfo1.Text = "ログイン情報１"
		Me.RdoLoginInfo1.UseVisualStyleBackColor = True
		'
		'GroupBox1
		'
		Me.GroupBox1.Controls.Add(Me.LblLoginId)
		Me.GroupBox1.Controls.Add(Me.LblPassword)
		Me.GroupBox1.Controls.Add(Me.LblAnsyoNo)
		Me.GroupBox1.Controls.Add(Me.TxtLoginId1)
		Me.GroupBox1.Controls.Add(Me.TxtPassword1)
		Me.GroupBox1.Controls.Add(Me.TxtAnsyoNo1)
		Me.GroupBox1.Enabled = False
		Me.GroupBox1.Font = New System.Drawing.Font("游ゴシック", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
		Me.GroupBox1.Location = New System.Drawing.Point(250, 12)
		Me.GroupBox1.Name = "GroupBox1"
		Me.GroupBox1.Size = New System.Drawing.Size(378, 146)
		Me.GroupBox1.TabIndex = 168
		Me.GroupBox1.TabStop = False
		Me.GroupBox1.Text = "ログイン情報１"
		'
		'GroupBox2
		'
		Me.GroupBox2.Controls.Add(Me.Label1)
		Me.GroupBox2.Controls.Add(Me.Label2)
		Me.GroupBox2.Controls.Add(Me.Label3)
		Me.GroupBox2.Controls.Add(Me.TxtLoginId2)
		Me.GroupBox2.Controls.Add(Me.TxtPassword2)
		Me.GroupBox2.Controls.Add(Me.TxtAnsyoNo2)
		Me.GroupBox2.Enabled = False
		Me.GroupBox2.Font = New System.Drawing.Font("游ゴシック", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
		Me.GroupBox2.Location = New System.Drawing.Point(250, 164)
		Me.GroupBox2.Name = "GroupBox2"
		Me.GroupBox2.Size = New System.Drawing.Size(378, 146)
		Me.GroupBox2.TabIndex = 169
		Me.GroupBox2.TabStop = False
		Me.GroupBox2.Text = "ログイン情報２"
		'
		'Label1
		'
		Me.Label1.AutoSize = True
		Me.Label1.BackColor = System.Drawing.Color.Transparent
		Me.Label1.Cursor = System.Windows.Forms.Cursors.Default
		Me.Label1.ForeColor = System.Drawing.Color.Black
		Me.Label1.Location = New System.Drawing.Point(19, 33)
		Me.Label1.Name = "Label1"
		Me.Label1.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.Label1.Size = New System.Drawing.Size(152, 16)
		Me.Label1.TabIndex = 6
		Me.Label1.Text = "インターネット投票認証ID"
		Me.Label1.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
		'
		'Label2
		'
		Me.Label2.AutoSize = True
		Me.Label2.BackColor = System.Drawing.Color.Transparent
		Me.Label2.Cursor = System.Windows.Forms.Cursors.Default
		Me.Label2.ForeColor = System.Drawing.Color.Black
		Me.Label2.Location = New System.Drawing.Point(19, 69)
		Me.Label2.Name = "Label2"
		Me.Label2.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.Label2.Size = New System.Drawing.Size(175, 16)
		Me.Label2.TabIndex = 7
		Me.Label2.Text = "インターネット投票パスワード"
		Me.Label2.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
		'
		'Label3
		'
		Me.Label3.AutoSize = True
		Me.Label3.BackColor = System.Drawing.Color.Transparent
		Me.Label3.Cursor = System.Windows.Forms.Cursors.Default
		Me.Label3.ForeColor = System.Drawing.Color.Black
		Me.Label3.Location = New System.Drawing.Point(19, 105)
		Me.Label3.Name = "Label3"
		Me.Label3.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.Label3.Size = New System.Drawing.Size(103, 16)
		Me.Label3.TabIndex = 8
		Me.Label3.Text = "電話投票暗証番号"
		Me.Label3.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
		'
		'TxtLoginId2
		'
		Me.TxtLoginId2.AcceptsReturn = True
		Me.TxtLoginId2.BackColor = System.Drawing.Color.White
		Me.TxtLoginId2.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
		Me.TxtLoginId2.Cursor = System.Windows.Forms.Cursors.IBeam
		Me.TxtLoginId2.ForeColor = System.Drawing.Color.Black
		Me.TxtLoginId2.ImeMode = System.Windows.Forms.ImeMode.Disable
		Me.TxtLoginId2.Location = New System.Drawing.Point(200, 30)
		Me.TxtLoginId2.MaxLength = 0
		Me.TxtLoginId2.Name = "txtLoginId2"
		Me.TxtLoginId2.PasswordChar = Global.Microsoft.VisualBasic.ChrW(42)
		Me.TxtLoginId2.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.TxtLoginId2.Size = New System.Drawing.Size(150, 27)
		Me.TxtLoginId2.TabIndex = 0
		'
		'TxtPassword2
		'
		Me.TxtPassword2.AcceptsReturn = True
		Me.TxtPassword2.BackColor = System.Drawing.Color.White
		Me.TxtPassword2.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
		Me.TxtPassword2.Cursor = System.Windows.Forms.Cursors.IBeam
		Me.TxtPassword2.ForeColor = System.Drawing.Color.Black
		Me.TxtPassword2.ImeMode = System.Windows.Forms.ImeMode.Disable
		Me.TxtPassword2.Location = New System.Drawing.Point(200, 65)
		Me.TxtPassword2.MaxLength = 0
		Me.TxtPassword2.Name = "txtPassword2"
		Me.TxtPassword2.PasswordChar = Global.Microsoft.VisualBasic.ChrW(42)
		Me.TxtPassword2.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.TxtPassword2.Size = New System.Drawing.Size(150, 27)
		Me.TxtPassword2.TabIndex = 1
		'
		'TxtAnsyoNo2
		'
		Me.TxtAnsyoNo2.AcceptsReturn = True
		Me.TxtAnsyoNo2.BackColor = System.Drawing.Color.White
		Me.TxtAnsyoNo2.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
		Me.TxtAnsyoNo2.Cursor = System.Windows.Forms.Cursors.IBeam
		Me.TxtAnsyoNo2.ForeColor = System.Drawing.Color.Black
		Me.TxtAnsyoNo2.ImeMode = System.Windows.Forms.ImeMode.Disable
		Me.TxtAnsyoNo2.Location = New System.Drawing.Point(200, 100)
		Me.TxtAnsyoNo2.MaxLength = 0
		Me.TxtAnsyoNo2.Name = "txtAnsyoNo2"
		Me.TxtAnsyoNo2.PasswordChar = Global.Microsoft.VisualBasic.ChrW(42)
		Me.TxtAnsyoNo2.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.TxtAnsyoNo2.Size = New System.Drawing.Size(150, 27)
		Me.TxtAnsyoNo2.TabIndex = 2
		'
		'GroupBox3
		'
		Me.GroupBox3.Controls.Add(Me.Label4)
		Me.GroupBox3.Controls.Add(Me.Label5)
		Me.GroupBox3.Controls.Add(Me.Label6)
		Me.GroupBox3.Controls.Add(Me.TxtLoginId3)
		Me.GroupBox3.Controls.Add(Me.TxtPassword3)
		Me.GroupBox3.Controls.Add(Me.TxtAnsyoNo3)
		Me.GroupBox3.Enabled = False
		Me.GroupBox3.Font = New System.Drawing.Font("游ゴシック", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
		Me.GroupBox3.Location = New System.Drawing.Point(250, 316)
		Me.GroupBox3.Name = "GroupBox3"
		Me.GroupBox3.Size = New System.Drawing.Size(378, 146)
		Me.GroupBox3.TabIndex = 170
		Me.GroupBox3.TabStop = False
		Me.GroupBox3.Text = "ログイン情報３"
		'
		'Label4
		'
		Me.Label4.AutoSize = True
		Me.Label4.BackColor = System.Drawing.Color.Transparent
		Me.Label4.Cursor = System.Windows.Forms.Cursors.Default
		Me.Label4.ForeColor = System.Drawing.Color.Black
		Me.Label4.Location = New System.Drawing.Point(19, 33)
		Me.Label4.Name = "Label4"
		Me.Label4.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.Label4.Size = New System.Drawing.Size(152, 16)
		Me.Label4.TabIndex = 6
		Me.Label4.Text = "インターネット投票認証ID"
		Me.Label4.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
		'
		'Label5
		'
		Me.Label5.AutoSize = True
		Me.Label5.BackColor = System.Drawing.Color.Transparent
		Me.Label5.Cursor = System.Windows.Forms.Cursors.Default
		Me.Label5.ForeColor = System.Drawing.Color.Black
		Me.Label5.Location = New System.Drawing.Point(19, 69)
		Me.Label5.Name = "Label5"
		Me.Label5.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.Label5.Size = New System.Drawing.Size(175, 16)
		Me.Label5.TabIndex = 7
		Me.Label5.Text = "インターネット投票パスワード"
		Me.Label5.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
		'
		'Label6
		'
		Me.Label6.AutoSize = True
		Me.Label6.BackColor = System.Drawing.Color.Transparent
		Me.Label6.Cursor = System.Windows.Forms.Cursors.Default
		Me.Label6.ForeColor = System.Drawing.Color.Black
		Me.Label6.Location = New System.Drawing.Point(19, 105)
		Me.Label6.Name = "Label6"
		Me.Label6.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.Label6.Size = New System.Drawing.Size(103, 16)
		Me.Label6.TabIndex = 8
		Me.Label6.Text = "電話投票暗証番号"
		Me.Label6.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
		'
		'TxtLoginId3
		'
		Me.TxtLoginId3.AcceptsReturn = True
		Me.TxtLoginId3.BackColor = System.Drawing.Color.White
		Me.TxtLoginId3.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
		Me.TxtLoginId3.Cursor = System.Windows.Forms.Cursors.IBeam
		Me.TxtLoginId3.ForeColor = System.Drawing.Color.Black
		Me.TxtLoginId3.ImeMode = System.Windows.Forms.ImeMode.Disable
		Me.TxtLoginId3.Location = New System.Drawing.Point(200, 31)
		Me.TxtLoginId3.MaxLength = 0
		Me.TxtLoginId3.Name = "txtLoginId3"
		Me.TxtLoginId3.PasswordChar = Global.Microsoft.VisualBasic.ChrW(42)
		Me.TxtLoginId3.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.TxtLoginId3.Size = New System.Drawing.Size(150, 27)
		Me.TxtLoginId3.TabIndex = 0
		'
		'TxtPassword3
		'
		Me.TxtPassword3.AcceptsReturn = True
		Me.TxtPassword3.BackColor = System.Drawing.Color.White
		Me.TxtPassword3.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
		Me.TxtPassword3.Cursor = System.Windows.Forms.Cursors.IBeam
		Me.TxtPassword3.ForeColor = System.Drawing.Color.Black
		Me.TxtPassword3.ImeMode = System.Windows.Forms.ImeMode.Disable
		Me.TxtPassword3.Location = New System.Drawing.Point(200, 66)
		Me.TxtPassword3.MaxLength = 0
		Me.TxtPassword3.Name = "txtPassword3"
		Me.TxtPassword3.PasswordChar = Global.Microsoft.VisualBasic.ChrW(42)
		Me.TxtPassword3.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.TxtPassword3.Size = New System.Drawing.Size(150, 27)
		Me.TxtPassword3.TabIndex = 1
		'
		'TxtAnsyoNo3
		'
		Me.TxtAnsyoNo3.AcceptsReturn = True
		Me.TxtAnsyoNo3.BackColor = System.Drawing.Color.White
		Me.TxtAnsyoNo3.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
		Me.TxtAnsyoNo3.Cursor = System.Windows.Forms.Cursors.IBeam
		Me.TxtAnsyoNo3.ForeColor = System.Drawing.Color.Black
		Me.TxtAnsyoNo3.ImeMode = System.Windows.Forms.ImeMode.Disable
		Me.TxtAnsyoNo3.Location = New System.Drawing.Point(200, 101)
		Me.TxtAnsyoNo3.MaxLength = 0
		Me.TxtAnsyoNo3.Name = "txtAnsyoNo3"
		Me.TxtAnsyoNo3.PasswordChar = Global.Microsoft.VisualBasic.ChrW(42)
		Me.TxtAnsyoNo3.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.TxtAnsyoNo3.Size = New System.Drawing.Size(150, 27)
		Me.TxtAnsyoNo3.TabIndex = 2
		'
		'GroupBox4
		'
		Me.GroupBox4.Controls.Add(Me.RdoDsp1)
		Me.GroupBox4.Controls.Add(Me.RdoDsp2)
		Me.GroupBox4.Font = New System.Drawing.Font("游ゴシック", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
		Me.GroupBox4.Location = New System.Drawing.Point(250, 473)
		Me.GroupBox4.Name = "GroupBox4"
		Me.GroupBox4.Size = New System.Drawing.Size(378, 51)
		Me.GroupBox4.TabIndex = 171
		Me.GroupBox4.TabStop = False
		'
		'LoginSetForm
		'
		Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.None
		Me.BackColor = System.Drawing.SystemColors.Control
		Me.ClientSize = New System.Drawing.Size(640, 572)
		Me.Controls.Add(Me.GroupBox4)
		Me.Controls.Add(Me.GroupBox3)
		Me.Controls.Add(Me.GroupBox2)
		Me.Controls.Add(Me.GroupBox1)
		Me.Controls.Add(Me.TxtBiko3)
		Me.Controls.Add(Me.Label11)
		Me.Controls.Add(Me.TxtBiko2)
		Me.Controls.Add(Me.Label10)
		Me.Controls.Add(Me.TxtBiko1)
		Me.Controls.Add(Me.Label9)
		Me.Controls.Add(Me.RdoLoginInfo3)
		Me.Controls.Add(Me.RdoLoginInfo2)
		Me.Controls.Add(Me.RdoLoginInfo1)
		Me.Controls.Add(Me.BtnClose)
		Me.Controls.Add(Me.BtnSet)
		Me.Cursor = System.Windows.Forms.Cursors.Default
		Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
		Me.Location = New System.Drawing.Point(3, 29)
		Me.MaximizeBox = False
		Me.MinimizeBox = False
		Me.Name = "LoginSetForm"
		Me.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.ShowInTaskbar = False
		Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
		Me.Text = "ログイン情報設定"
		Me.GroupBox1.ResumeLayout(False)
		Me.GroupBox1.PerformLayout()
		Me.GroupBox2.ResumeLayout(False)
		Me.GroupBox2.PerformLayout()
		Me.GroupBox3.ResumeLayout(False)
		Me.GroupBox3.PerformLayout()
		Me.GroupBox4.ResumeLayout(False)
		Me.GroupBox4.PerformLayout()
		Me.ResumeLayout(False)
		Me.PerformLayout()

	End Sub
#End Region
End Class
