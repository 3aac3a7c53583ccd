<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class IPATSetForm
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
	Friend WithEvents BtnClose As System.Windows.Forms.Button
	Friend WithEvents BtnSet As System.Windows.Forms.Button
	Friend WithEvents TxtP_ArsNo1 As System.Windows.Forms.TextBox
	Friend WithEvents TxTanshoNo1 As System.Windows.Forms.TextBox
	Friend WithEvents TxtKanyuNo1 As System.Windows.Forms.TextBox
	Friend WithEvents TxtNetId1 As System.Windows.Forms.TextBox
	Friend WithEvents LblP_ArsNo As System.Windows.Forms.Label
	Friend WithEvents LblAnshoNo As System.Windows.Forms.Label
	Friend WithEvents LblKanyuNo As System.Windows.Forms.Label
	Friend WithEvents LblNetId As System.Windows.Forms.Label
	Friend WithEvents RdoDsp1 As System.Windows.Forms.RadioButton
	Friend WithEvents RdoDsp2 As System.Windows.Forms.RadioButton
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
	Friend WithEvents TxtNetId2 As System.Windows.Forms.TextBox
	Friend WithEvents Label2 As System.Windows.Forms.Label
	Friend WithEvents TxtKanyuNo2 As System.Windows.Forms.TextBox
	Friend WithEvents TxtP_ArsNo2 As System.Windows.Forms.TextBox
	Friend WithEvents Label3 As System.Windows.Forms.Label
	Friend WithEvents TxTanshoNo2 As System.Windows.Forms.TextBox
	Friend WithEvents Label4 As System.Windows.Forms.Label
	Friend WithEvents GroupBox3 As System.Windows.Forms.GroupBox
	Friend WithEvents Label5 As System.Windows.Forms.Label
	Friend WithEvents TxtNetId3 As System.Windows.Forms.TextBox
	Friend WithEvents Label6 As System.Windows.Forms.Label
	Friend WithEvents TxtKanyuNo3 As System.Windows.Forms.TextBox
	Friend WithEvents TxtP_ArsNo3 As System.Windows.Forms.TextBox
	Friend WithEvents Label7 As System.Windows.Forms.Label
	Friend WithEvents TxTanshoNo3 As System.Windows.Forms.TextBox
	Friend WithEvents Label8 As System.Windows.Forms.Label
	Friend WithEvents GroupBox4 As System.Windows.Forms.GroupBox
	'メモ: 以下のプロシージャは Windows フォーム デザイナーで必要です。
	'Windows フォーム デザイナーを使用して変更できます。  
	'コード エディターを使って変更しないでください。
	<System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
		Me.TxtP_ArsNo1 = New System.Windows.Forms.TextBox()
		Me.TxTanshoNo1 = New System.Windows.Forms.TextBox()
		Me.TxtKanyuNo1 = New System.Windows.Forms.TextBox()
		Me.TxtNetId1 = New System.Windows.Forms.TextBox()
		Me.BtnClose = New System.Windows.Forms.Button()
		Me.BtnSet = New System.Windows.Forms.Button()
		Me.LblP_ArsNo = New System.Windows.Forms.Label()
		Me.LblAnshoNo = New System.Windows.Forms.Label()
		Me.LblKanyuNo = New System.Windows.Forms.Label()
		Me.LblNetId = New System.Windows.Forms.Label()
		Me.RdoDsp1 = New System.Windows.Forms.RadioButton()
		Me.RdoDsp2 = New System.Windows.Forms.RadioButton()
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
		Me.TxtNetId2 = New System.Windows.Forms.TextBox()
		Me.Label2 = New System.Windows.Forms.Label()
		Me.TxtKanyuNo2 = New System.Windows.Forms.TextBox()
		Me.TxtP_ArsNo2 = New System.Windows.Forms.TextBox()
		Me.Label3 = New System.Windows.Forms.Label()
		Me.TxTanshoNo2 = New System.Windows.Forms.TextBox()
		Me.Label4 = New System.Windows.Forms.Label()
		Me.GroupBox3 = New System.Windows.Forms.GroupBox()
		Me.Label5 = New System.Windows.Forms.Label()
		Me.TxtNetId3 = New System.Windows.Forms.TextBox()
		Me.Label6 = New System.Windows.Forms.Label()
		Me.TxtKanyuNo3 = New System.Windows.Forms.TextBox()
		Me.TxtP_ArsNo3 = New System.Windows.Forms.TextBox()
		Me.Label7 = New System.Windows.Forms.Label()
		Me.TxTanshoNo3 = New System.Windows.Forms.TextBox()
		Me.Label8 = New System.Windows.Forms.Label()
		Me.GroupBox4 = New System.Windows.Forms.GroupBox()
		Me.GroupBox1.SuspendLayout()
		Me.GroupBox2.SuspendLayout()
		Me.GroupBox3.SuspendLayout()
		Me.GroupBox4.SuspendLayout()
		Me.SuspendLayout()
		'
		'TxtP_ArsNo1
		'
		Me.TxtP_ArsNo1.AcceptsReturn = True
		Me.TxtP_ArsNo1.BackColor = System.Drawing.Color.White
		Me.TxtP_ArsNo1.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
		Me.TxtP_ArsNo1.Cursor = System.Windows.Forms.Cursors.IBeam
		Me.TxtP_ArsNo1.ForeColor = System.Drawing.SystemColors.WindowText
		Me.TxtP_ArsNo1.ImeMode = System.Windows.Forms.ImeMode.Disable
		Me.TxtP_ArsNo1.Location = New System.Drawing.Point(93, 127)
		Me.TxtP_ArsNo1.MaxLength = 0
		Me.TxtP_ArsNo1.Name = "TxtP_ArsNo1"
		Me.TxtP_ArsNo1.PasswordChar = Global.Microsoft.VisualBasic.ChrW(42)
		Me.TxtP_ArsNo1.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.TxtP_ArsNo1.Size = New System.Drawing.Size(150, 27)
		Me.TxtP_ArsNo1.TabIndex = 0
		'
		'TxTanshoNo1
		'
		Me.TxTanshoNo1.AcceptsReturn = True
		Me.TxTanshoNo1.BackColor = System.Drawing.Color.White
		Me.TxTanshoNo1.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
		Me.TxTanshoNo1.Cursor = System.Windows.Forms.Cursors.IBeam
		Me.TxTanshoNo1.ForeColor = System.Drawing.SystemColors.WindowText
		Me.TxTanshoNo1.ImeMode = System.Windows.Forms.ImeMode.Disable
		Me.TxTanshoNo1.Location = New System.Drawing.Point(93, 92)
		Me.TxTanshoNo1.MaxLength = 0
		Me.TxTanshoNo1.Name = "TxTanshoNo1"
		Me.TxTanshoNo1.PasswordChar = Global.Microsoft.VisualBasic.ChrW(42)
		Me.TxTanshoNo1.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.TxTanshoNo1.Size = New System.Drawing.Size(150, 27)
		Me.TxTanshoNo1.TabIndex = 0
		'
		'TxtKanyuNo1
		'
		Me.TxtKanyuNo1.AcceptsReturn = True
		Me.TxtKanyuNo1.BackColor = System.Drawing.Color.White
		Me.TxtKanyuNo1.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
		Me.TxtKanyuNo1.Cursor = System.Windows.Forms.Cursors.IBeam
		Me.TxtKanyuNo1.ForeColor = System.Drawing.SystemColors.WindowText
		Me.TxtKanyuNo1.ImeMode = System.Windows.Forms.ImeMode.Disable
		Me.TxtKanyuNo1.Location = New System.Drawing.Point(93, 57)
		Me.TxtKanyuNo1.MaxLength = 0
		Me.TxtKanyuNo1.Name = "TxtKanyuNo1"
		Me.TxtKanyuNo1.PasswordChar = Global.Microsoft.VisualBasic.ChrW(42)
		Me.TxtKanyuNo1.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.TxtKanyuNo1.Size = New System.Drawing.Size(150, 27)
		Me.TxtKanyuNo1.TabIndex = 0
		'
		'TxtNetId1
		'
		Me.TxtNetId1.AcceptsReturn = True
		Me.TxtNetId1.BackColor = System.Drawing.Color.White
		Me.TxtNetId1.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
		Me.TxtNetId1.Cursor = System.Windows.Forms.Cursors.IBeam
		Me.TxtNetId1.ForeColor = System.Drawing.SystemColors.WindowText
		Me.TxtNetId1.ImeMode = System.Windows.Forms.ImeMode.Disable
		Me.TxtNetId1.Location = New System.Drawing.Point(93, 22)
		Me.TxtNetId1.MaxLength = 0
		Me.TxtNetId1.Name = "TxtNetId1"
		Me.TxtNetId1.PasswordChar = Global.Microsoft.VisualBasic.ChrW(42)
		Me.TxtNetId1.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.TxtNetId1.Size = New System.Drawing.Size(150, 27)
		Me.TxtNetId1.TabIndex = 0
		'
		'BtnClose
		'
		Me.BtnClose.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
		Me.BtnClose.BackColor = System.Drawing.SystemColors.Control
		Me.BtnClose.Cursor = System.Windows.Forms.Cursors.Default
		Me.BtnClose.Font = New System.Drawing.Font("游ゴシック", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
		Me.BtnClose.ForeColor = System.Drawing.SystemColors.ControlText
		Me.BtnClose.Location = New System.Drawing.Point(452, 619)
		Me.BtnClose.Name = "BtnClose"
		Me.BtnClose.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.BtnClose.Size = New System.Drawing.Size(80, 30)
		Me.BtnClose.TabIndex = 0
		Me.BtnClose.Text = "閉じる"
		Me.BtnClose.UseVisualStyleBackColor = True
		'
		'BtnSet
		'
		Me.BtnSet.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
		Me.BtnSet.BackColor = System.Drawing.SystemColors.Control
		Me.BtnSet.Cursor = System.Windows.Forms.Cursors.Default
		Me.BtnSet.Font = New System.Drawing.Font("游ゴシック", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
		Me.BtnSet.ForeColor = System.Drawing.SystemColors.ControlText
		Me.BtnSet.Location = New System.Drawing.Point(366, 619)
		Me.BtnSet.Name = "BtnSet"
		Me.BtnSet.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.BtnSet.Size = New System.Drawing.Size(80, 30)
		Me.BtnSet.TabIndex = 0
		Me.BtnSet.Text = "設定"
		Me.BtnSet.UseVisualStyleBackColor = True
		'
		'LblP_ArsNo
		'
		Me.LblP_ArsNo.AutoSize = True
		Me.LblP_ArsNo.BackColor = System.Drawing.SystemColors.Control
		Me.LblP_ArsNo.Cursor = System.Windows.Forms.Cursors.Default
		Me.LblP_ArsNo.ForeColor = System.Drawing.Color.Black
		Me.LblP_ArsNo.Location = New System.Drawing.Point(20, 132)
		Me.LblP_ArsNo.Name = "LblP_ArsNo"
		Me.LblP_ArsNo.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.LblP_ArsNo.Size = New System.Drawing.Size(68, 16)
		Me.LblP_ArsNo.TabIndex = 0
		Me.LblP_ArsNo.Text = "P-ARS番号"
		Me.LblP_ArsNo.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
		'
		'LblAnshoNo
		'
		Me.LblAnshoNo.AutoSize = True
		Me.LblAnshoNo.BackColor = System.Drawing.SystemColors.Control
		Me.LblAnshoNo.Cursor = System.Windows.Forms.Cursors.Default
		Me.LblAnshoNo.ForeColor = System.Drawing.Color.Black
		Me.LblAnshoNo.Location = New System.Drawing.Point(20, 97)
		Me.LblAnshoNo.Name = "LblAnshoNo"
		Me.LblAnshoNo.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.LblAnshoNo.Size = New System.Drawing.Size(55, 16)
		Me.LblAnshoNo.TabIndex = 0
		Me.LblAnshoNo.Text = "暗証番号"
		Me.LblAnshoNo.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
		'
		'LblKanyuNo
		'
		Me.LblKanyuNo.AutoSize = True
		Me.LblKanyuNo.BackColor = System.Drawing.SystemColors.Control
		Me.LblKanyuNo.Cursor = System.Windows.Forms.Cursors.Default
		Me.LblKanyuNo.ForeColor = System.Drawing.Color.Black
		Me.LblKanyuNo.Location = New System.Drawing.Point(20, 62)
		Me.LblKanyuNo.Name = "LblKanyuNo"
		Me.LblKanyuNo.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.LblKanyuNo.Size = New System.Drawing.Size(67, 16)
		Me.LblKanyuNo.TabIndex = 0
		Me.LblKanyuNo.Text = "加入者番号"
		Me.LblKanyuNo.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
		'
		'LblNetId
		'
		Me.LblNetId.AutoSize = True
		Me.LblNetId.BackColor = System.Drawing.SystemColors.Control
		Me.LblNetId.Cursor = System.Windows.Forms.Cursors.Default
		Me.LblNetId.ForeColor = System.Drawing.Color.Black
		Me.LblNetId.Location = New System.Drawing.Point(20, 27)
		Me.LblNetId.Name = "LblNetId"
		Me.LblNetId.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.LblNetId.Size = New System.Drawing.Size(52, 16)
		Me.LblNetId.TabIndex = 0
		Me.LblNetId.Text = "INET-ID"
		Me.LblNetId.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
		'
		'RdoDsp1
		'
		Me.RdoDsp1.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
		Me.RdoDsp1.AutoSize = True
		Me.RdoDsp1.ForeColor = System.Drawing.Color.Black
		Me.RdoDsp1.Location = New System.Drawing.Point(21, 20)
		Me.RdoDsp1.Name = "RdoDsp1"
		Me.RdoDsp1.Size = New System.Drawing.Size(49, 20)
		Me.RdoDsp1.TabIndex = 0
		Me.RdoDsp1.Text = "表示"
		Me.RdoDsp1.UseVisualStyleBackColor = True
		'
		'RdoDsp2
		'
		Me.RdoDsp2.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
		Me.RdoDsp2.AutoSize = True
		Me.RdoDsp2.ForeColor = System.Drawing.Color.Black
		Me.RdoDsp2.Location = New System.Drawing.Point(74, 20)
		Me.RdoDsp2.Name = "RdoDsp2"
		Me.RdoDsp2.Size = New System.Drawing.Size(61, 20)
		Me.RdoDsp2.TabIndex = 0
		Me.RdoDsp2.Text = "非表示"
		Me.RdoDsp2.UseVisualStyleBackColor = True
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
		Me.TxtBiko3.Location = New System.Drawing.Point(82, 357)
		Me.TxtBiko3.MaxLength = 0
		Me.TxtBiko3.Name = "TxtBiko3"
		Me.TxtBiko3.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.TxtBiko3.Size = New System.Drawing.Size(134, 27)
		Me.TxtBiko3.TabIndex = 0
		'
		'Label11
		'
		Me.Label11.AutoSize = True
		Me.Label11.BackColor = System.Drawing.Color.Transparent
		Me.Label11.Cursor = System.Windows.Forms.Cursors.Default
		Me.Label11.Font = New System.Drawing.Font("游ゴシック", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
		Me.Label11.ForeColor = System.Drawing.SystemColors.ControlText
		Me.Label11.Location = New System.Drawing.Point(43, 361)
		Me.Label11.Name = "Label11"
		Me.Label11.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.Label11.Size = New System.Drawing.Size(31, 16)
		Me.Label11.TabIndex = 0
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
		Me.TxtBiko2.Location = New System.Drawing.Point(82, 205)
		Me.TxtBiko2.MaxLength = 0
		Me.TxtBiko2.Name = "TxtBiko2"
		Me.TxtBiko2.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.TxtBiko2.Size = New System.Drawing.Size(134, 27)
		Me.TxtBiko2.TabIndex = 0
		'
		'Label10
		'
		Me.Label10.AutoSize = True
		Me.Label10.BackColor = System.Drawing.Color.Transparent
		Me.Label10.Cursor = System.Windows.Forms.Cursors.Default
		Me.Label10.Font = New System.Drawing.Font("游ゴシック", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
		Me.Label10.ForeColor = System.Drawing.SystemColors.ControlText
		Me.Label10.Location = New System.Drawing.Point(43, 209)
		Me.Label10.Name = "Label10"
		Me.Label10.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.Label10.Size = New System.Drawing.Size(31, 16)
		Me.Label10.TabIndex = 0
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
		Me.TxtBiko1.Location = New System.Drawing.Point(82, 53)
		Me.TxtBiko1.MaxLength = 0
		Me.TxtBiko1.Name = "TxtBiko1"
		Me.TxtBiko1.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.TxtBiko1.Size = New System.Drawing.Size(134, 27)
		Me.TxtBiko1.TabIndex = 0
		'
		'Label9
		'
		Me.Label9.AutoSize = True
		Me.Label9.BackColor = System.Drawing.Color.Transparent
		Me.Label9.Cursor = System.Windows.Forms.Cursors.Default
		Me.Label9.Font = New System.Drawing.Font("游ゴシック", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
		Me.Label9.ForeColor = System.Drawing.SystemColors.ControlText
		Me.Label9.Location = New System.Drawing.Point(43, 57)
		Me.Label9.Name = "Label9"
		Me.Label9.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.Label9.Size = New System.Drawing.Size(31, 16)
		Me.Label9.TabIndex = 0
		Me.Label9.Text = "備考"
		Me.Label9.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
		'
		'RdoLoginInfo3
		'
		Me.RdoLoginInfo3.AutoSize = True
		Me.RdoLoginInfo3.Font = New System.Drawing.Font("游ゴシック", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
		Me.RdoLoginInfo3.Location = New System.Drawing.Point(26, 331)
		Me.RdoLoginInfo3.Name = "RdoLoginInfo3"
		Me.RdoLoginInfo3.Size = New System.Drawing.Size(108, 20)
		Me.RdoLoginInfo3.TabIndex = 0
		Me.RdoLoginInfo3.TabStop = True
		Me.RdoLoginInfo3.Text = "ログイン情報３"
		Me.RdoLoginInfo3.UseVisualStyleBackColor = True
		'
		'RdoLoginInfo2
		'
		Me.RdoLoginInfo2.AutoSize = True
		Me.RdoLoginInfo2.Font = New System.Drawing.Font("游ゴシック", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
		Me.RdoLoginInfo2.Location = New System.Drawing.Point(26, 179)
		Me.RdoLoginInfo2.Name = "RdoLoginInfo2"
		Me.RdoLoginInfo2.Size = New System.Drawing.Size(108, 20)
		Me.RdoLoginInfo2.TabIndex = 0
		Me.RdoLoginInfo2.TabStop = True
		Me.RdoLoginInfo2.Text = "ログイン情報２"
		Me.RdoLoginInfo2.UseVisualStyleBackColor = True
		'
		'RdoLoginInfo1
		'
		Me.RdoLoginInfo1.AutoSize = True
		Me.RdoLoginInfo1.Font = New System.Drawing.Font("游ゴシック", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
		Me.RdoLoginInfo1.Location = New System.Drawing.Point(26, 27)
		Me.RdoLoginInfo1.Name = "RdoLoginInfo1"
		Me.RdoLoginInfo1.Size = New System.Drawing.Size(108, 20)
		Me.RdoLoginInfo1.TabIndex = 0
		Me.RdoLoginInfo1.TabStop = True
		Me.RdoLoginInfo1.Text = "ログイン情報１"
		Me.RdoLoginInfo1.UseVisualStyleBackColor = True
		'
		'GroupBox1
		'
		Me.GroupBox1.Controls.Add(Me.LblNetId)
		Me.GroupBox1.Controls.Add(Me.TxtNetId1)
		Me.GroupBox1.Controls.Add(Me.LblKanyuNo)
		Me.GroupBox1.Controls.Add(Me.TxtKanyuNo1)
		Me.GroupBox1.Controls.Add(Me.TxtP_ArsNo1)
		Me.GroupBox1.Controls.Add(Me.LblAnshoNo)
		Me.GroupBox1.Controls.Add(Me.TxTanshoNo1)
		Me.GroupBox1.Controls.Add(Me.LblP_ArsNo)
		Me.GroupBox1.Enabled = False
		Me.GroupBox1.Font = New System.Drawing.Font("游ゴシック", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
		Me.GroupBox1.Location = New System.Drawing.Point(253, 27)
		Me.GroupBox1.Name = "GroupBox1"
		Me.GroupBox1.Size = New System.Drawing.Size(279, 165)
		Me.GroupBox1.TabIndex = 0
		Me.GroupBox1.TabStop = False
		Me.GroupBox1.Text = "ログイン情報１"
		'
		'GroupBox2
		'
		Me.GroupBox2.Controls.Add(Me.Label1)
		Me.GroupBox2.Controls.Add(Me.TxtNetId2)
		Me.GroupBox2.Controls.Add(Me.Label2)
		Me.GroupBox2.Controls.Add(Me.TxtKanyuNo2)
		Me.GroupBox2.Controls.Add(Me.TxtP_ArsNo2)
		Me.GroupBox2.Controls.Add(Me.Label3)
		Me.GroupBox2.Controls.Add(Me.TxTanshoNo2)
		Me.GroupBox2.Controls.Add(Me.Label4)
		Me.GroupBox2.Enabled = False
		Me.GroupBox2.Font = New System.Drawing.Font("游ゴシック", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
		Me.GroupBox2.Location = New System.Drawing.Point(253, 200)
		Me.GroupBox2.Name = "GroupBox2"
		Me.GroupBox2.Size = New System.Drawing.Size(279, 165)
		Me.GroupBox2.TabIndex = 0
		Me.GroupBox2.TabStop = False
		Me.GroupBox2.Text = "ログイン情報２"
		'
		'Label1
		'
		Me.Label1.AutoSize = True
		Me.Label1.BackColor = System.Drawing.SystemColors.Control
		Me.Label1.Cursor = System.Windows.Forms.Cursors.Default
		Me.Label1.ForeColor = System.Drawing.Color.Black
		Me.Label1.Location = New System.Drawing.Point(20, 27)
		Me.Label1.Name = "Label1"
		Me.Label1.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.Label1.Size = New System.Drawing.Size(52, 16)
		Me.Label1.TabIndex = 0
		Me.Label1.Text = "INET-ID"
		Me.Label1.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
		'
		'TxtNetId2
		'
		Me.TxtNetId2.AcceptsReturn = True
		Me.TxtNetId2.BackColor = System.Drawing.Color.White
		Me.TxtNetId2.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
		Me.TxtNetId2.Cursor = System.Windows.Forms.Cursors.IBeam
		Me.TxtNetId2.ForeColor = System.Drawing.SystemColors.WindowText
		Me.TxtNetId2.ImeMode = System.Windows.Forms.ImeMode.Disable
		Me.TxtNetId2.Location = New System.Drawing.Point(93, 22)
		Me.TxtNetId2.MaxLength = 0
		Me.TxtNetId2.Name = "TxtNetId2"
		Me.TxtNetId2.PasswordChar = Global.Microsoft.VisualBasic.ChrW(42)
		Me.TxtNetId2.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.TxtNetId2.Size = New System.Drawing.Size(150, 27)
		Me.TxtNetId2.TabIndex = 0
		'
		'Label2
		'
		Me.Label2.AutoSize = True
		Me.Label2.BackColor = System.Drawing.SystemColors.Control
		Me.Label2.Cursor = System.Windows.Forms.Cursors.Default
		Me.Label2.ForeColor = System.Drawing.Color.Black
		Me.Label2.Location = New System.Drawing.Point(20, 62)
		Me.Label2.Name = "Label2"
		Me.Label2.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.Label2.Size = New System.Drawing.Size(67, 16)
		Me.Label2.TabIndex = 0
		Me.Label2.Text = "加入者番号"
		Me.Label2.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
		'
		'TxtKanyuNo2
		'
		Me.TxtKanyuNo2.AcceptsReturn = True
		Me.TxtKanyuNo2.BackColor = System.Drawing.Color.White
		Me.TxtKanyuNo2.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
		Me.TxtKanyuNo2.Cursor = System.Windows.Forms.Cursors.IBeam
		Me.TxtKanyuNo2.ForeColor = System.Drawing.SystemColors.WindowText
		Me.TxtKanyuNo2.ImeMode = System.Windows.Forms.ImeMode.Disable
		Me.TxtKanyuNo2.Location = New System.Drawing.Point(93, 57)
		Me.TxtKanyuNo2.MaxLength = 0
		Me.TxtKanyuNo2.Name = "TxtKanyuNo2"
		Me.TxtKanyuNo2.PasswordChar = Global.Microsoft.VisualBasic.ChrW(42)
		Me.TxtKanyuNo2.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.TxtKanyuNo2.Size = New System.Drawing.Size(150, 27)
		Me.TxtKanyuNo2.TabIndex = 0
		'
		'TxtP_ArsNo2
		'
		Me.TxtP_ArsNo2.AcceptsReturn = True
		Me.TxtP_ArsNo2.BackColor = System.Drawing.Color.White
		Me.TxtP_ArsNo2.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
		Me.TxtP_ArsNo2.Cursor = System.Windows.Forms.Cursors.IBeam
		Me.TxtP_ArsNo2.ForeColor = System.Drawing.SystemColors.WindowText
		Me.TxtP_ArsNo2.ImeMode = System.Windows.Forms.ImeMode.Disable
		Me.TxtP_ArsNo2.Location = New System.Drawing.Point(93, 127)
		Me.TxtP_ArsNo2.MaxLength = 0
		Me.TxtP_ArsNo2.Name = "TxtP_ArsNo2"
		Me.TxtP_ArsNo2.PasswordChar = Global.Microsoft.VisualBasic.ChrW(42)
		Me.TxtP_ArsNo2.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.TxtP_ArsNo2.Size = New System.Drawing.Size(150, 27)
		Me.TxtP_ArsNo2.TabIndex = 0
		'
		'Label3
		'
		Me.Label3.AutoSize = True
		Me.Label3.BackColor = System.Drawing.SystemColors.Control
		Me.Label3.Cursor = System.Windows.Forms.Cursors.Default
		Me.Label3.ForeColor = System.Drawing.Color.Black
		Me.Label3.Location = New System.Drawing.Point(20, 97)
		Me.Label3.Name = "Label3"
		Me.Label3.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.Label3.Size = New System.Drawing.Size(55, 16)
		Me.Label3.TabIndex = 0
		Me.Label3.Text = "暗証番号"
		Me.Label3.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
		'
		'TxTanshoNo2
		'
		Me.TxTanshoNo2.AcceptsReturn = True
		Me.TxTanshoNo2.BackColor = System.Drawing.Color.White
		Me.TxTanshoNo2.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
		Me.TxTanshoNo2.Cursor = System.Windows.Forms.Cursors.IBeam
		Me.TxTanshoNo2.ForeColor = System.Drawing.SystemColors.WindowText
		Me.TxTanshoNo2.ImeMode = System.Windows.Forms.ImeMode.Disable
		Me.TxTanshoNo2.Location = New System.Drawing.Point(93, 92)
		Me.TxTanshoNo2.MaxLength = 0
		Me.TxTanshoNo2.Name = "TxTanshoNo2"
		Me.TxTanshoNo2.PasswordChar = Global.Microsoft.VisualBasic.ChrW(42)
		Me.TxTanshoNo2.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.TxTanshoNo2.Size = New System.Drawing.Size(150, 27)
		Me.TxTanshoNo2.TabIndex = 0
		'
		'Label4
		'
		Me.Label4.AutoSize = True
		Me.Label4.BackColor = System.Drawing.SystemColors.Control
		Me.Label4.Cursor = System.Windows.Forms.Cursors.Default
		Me.Label4.ForeColor = System.Drawing.Color.Black
		Me.Label4.Location = New System.Drawing.Point(20, 132)
		Me.Label4.Name = "Label4"
		Me.Label4.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.Label4.Size = New System.Drawing.Size(68, 16)
		Me.Label4.TabIndex = 0
		Me.Label4.Text = "P-ARS番号"
		Me.Label4.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
		'
		'GroupBox3
		'
		Me.GroupBox3.Controls.Add(Me.Label5)
		Me.GroupBox3.Controls.Add(Me.TxtNetId3)
		Me.GroupBox3.Controls.Add(Me.Label6)
		Me.GroupBox3.Controls.Add(Me.TxtKanyuNo3)
		Me.GroupBox3.Controls.Add(Me.TxtP_ArsNo3)
		Me.GroupBox3.Controls.Add(Me.Label7)
		Me.GroupBox3.Controls.Add(Me.TxTanshoNo3)
		Me.GroupBox3.Controls.Add(Me.Label8)
		Me.GroupBox3.Enabled = False
		Me.GroupBox3.Font = New System.Drawing.Font("游ゴシック", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
		Me.GroupBox3.Location = New System.Drawing.Point(253, 373)
		Me.GroupBox3.Name = "GroupBox3"
		Me.GroupBox3.Size = New System.Drawing.Size(279, 165)
		Me.GroupBox3.TabIndex = 0
		Me.GroupBox3.TabStop = False
		Me.GroupBox3.Text = "ログイン情報３"
		'
		'Label5
		'
		Me.Label5.AutoSize = True
		Me.Label5.BackColor = System.Drawing.SystemColors.Control
		Me.Label5.Cursor = System.Windows.Forms.Cursors.Default
		Me.Label5.ForeColor = System.Drawing.Color.Black
		Me.Label5.Location = New System.Drawing.Point(20, 27)
		Me.Label5.Name = "Label5"
		Me.Label5.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.Label5.Size = New System.Drawing.Size(52, 16)
		Me.Label5.TabIndex = 0
		Me.Label5.Text = "INET-ID"
		Me.Label5.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
		'
		'TxtNetId3
		'
		Me.TxtNetId3.AcceptsReturn = True
		Me.TxtNetId3.BackColor = System.Drawing.Color.White
		Me.TxtNetId3.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
		Me.TxtNetId3.Cursor = System.Windows.Forms.Cursors.IBeam
		Me.TxtNetId3.ForeColor = System.Drawing.SystemColors.WindowText
		Me.TxtNetId3.ImeMode = System.Windows.Forms.ImeMode.Disable
		Me.TxtNetId3.Location = New System.Drawing.Point(93, 22)
		Me.TxtNetId3.MaxLength = 0
		Me.TxtNetId3.Name = "TxtNetId3"
		Me.TxtNetId3.PasswordChar = Global.Microsoft.VisualBasic.ChrW(42)
		Me.TxtNetId3.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.TxtNetId3.Size = New System.Drawing.Size(150, 27)
		Me.TxtNetId3.TabIndex = 0
		'
		'Label6
		'
		Me.Label6.AutoSize = True
		Me.Label6.BackColor = System.Drawing.SystemColors.Control
		Me.Label6.Cursor = System.Windows.Forms.Cursors.Default
		Me.Label6.ForeColor = System.Drawing.Color.Black
		Me.Label6.Location = New System.Drawing.Point(20, 62)
		Me.Label6.Name = "Label6"
		Me.Label6.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.Label6.Size = New System.Drawing.Size(67, 16)
		Me.Label6.TabIndex = 0
		Me.Label6.Text = "加入者番号"
		Me.Label6.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
		'
		'TxtKanyuNo3
		'
		Me.TxtKanyuNo3.AcceptsReturn = True
		Me.TxtKanyuNo3.BackColor = System.Drawing.Color.White
		Me.TxtKanyuNo3.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
		Me.TxtKanyuNo3.Cursor = System.Windows.Forms.Cursors.IBeam
		Me.TxtKanyuNo3.ForeColor = System.Drawing.SystemColors.WindowText
		Me.TxtKanyuNo3.ImeMode = System.Windows.Forms.ImeMode.Disable
		Me.TxtKanyuNo3.Location = New System.Drawing.Point(93, 57)
		Me.TxtKanyuNo3.MaxLength = 0
		Me.TxtKanyuNo3.Name = "TxtKanyuNo3"
		Me.TxtKanyuNo3.PasswordChar = Global.Microsoft.VisualBasic.ChrW(42)
		Me.TxtKanyuNo3.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.TxtKanyuNo3.Size = New System.Drawing.Size(150, 27)
		Me.TxtKanyuNo3.TabIndex = 0
		'
		'TxtP_ArsNo3
		'
		Me.TxtP_ArsNo3.AcceptsReturn = True
		Me.TxtP_ArsNo3.BackColor = System.Drawing.Color.White
		Me.TxtP_ArsNo3.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
		Me.TxtP_ArsNo3.Cursor = System.Windows.Forms.Cursors.IBeam
		Me.TxtP_ArsNo3.ForeColor = System.Drawing.SystemColors.WindowText
		Me.TxtP_ArsNo3.ImeMode = System.Windows.Forms.ImeMode.Disable
		Me.TxtP_ArsNo3.Location = New System.Drawing.Point(93, 127)
		Me.TxtP_ArsNo3.MaxLength = 0
		Me.TxtP_ArsNo3.Name = "TxtP_ArsNo3"
		Me.TxtP_ArsNo3.PasswordChar = Global.Microsoft.VisualBasic.ChrW(42)
		Me.TxtP_ArsNo3.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.TxtP_ArsNo3.Size = New System.Drawing.Size(150, 27)
		Me.TxtP_ArsNo3.TabIndex = 0
		'
		'Label7
		'
		Me.Label7.AutoSize = True
		Me.Label7.BackColor = System.Drawing.SystemColors.Control
		Me.Label7.Cursor = System.Windows.Forms.Cursors.Default
		Me.Label7.ForeColor = System.Drawing.Color.Black
		Me.Label7.Location = New System.Drawing.Point(20, 97)
		Me.Label7.Name = "Label7"
		Me.Label7.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.Label7.Size = New System.Drawing.Size(55, 16)
		Me.Label7.TabIndex = 0
		Me.Label7.Text = "暗証番号"
		Me.Label7.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
		'
		'TxTanshoNo3
		'
		Me.TxTanshoNo3.AcceptsReturn = True
		Me.TxTanshoNo3.BackColor = System.Drawing.Color.White
		Me.TxTanshoNo3.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
		Me.TxTanshoNo3.Cursor = System.Windows.Forms.Cursors.IBeam
		Me.TxTanshoNo3.ForeColor = System.Drawing.SystemColors.WindowText
		Me.TxTanshoNo3.ImeMode = System.Windows.Forms.ImeMode.Disable
		Me.TxTanshoNo3.Location = New System.Drawing.Point(93, 92)
		Me.TxTanshoNo3.MaxLength = 0
		Me.TxTanshoNo3.Name = "TxTanshoNo3"
		Me.TxTanshoNo3.PasswordChar = Global.Microsoft.VisualBasic.ChrW(42)
		Me.TxTanshoNo3.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.TxTanshoNo3.Size = New System.Drawing.Size(150, 27)
		Me.TxTanshoNo3.TabIndex = 0
		'
		'Label8
		'
		Me.Label8.AutoSize = True
		Me.Label8.BackColor = System.Drawing.SystemColors.Control
		Me.Label8.Cursor = System.Windows.Forms.Cursors.Default
		Me.Label8.ForeColor = System.Drawing.Color.Black
		Me.Label8.Location = New System.Drawing.Point(20, 132)
		Me.Label8.Name = "Label8"
		Me.Label8.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.Label8.Size = New System.Drawing.Size(68, 16)
		Me.Label8.TabIndex = 0
		Me.Label8.Text = "P-ARS番号"
		Me.Label8.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
		'
		'GroupBox4
		'
		Me.GroupBox4.Controls.Add(Me.RdoDsp1)
		Me.GroupBox4.Controls.Add(Me.RdoDsp2)
		Me.GroupBox4.Font = New System.Drawing.Font("游ゴシック", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
		Me.GroupBox4.Location = New System.Drawing.Point(253, 546)
		Me.GroupBox4.Name = "GroupBox4"
		Me.GroupBox4.Size = New System.Drawing.Size(279, 51)
		Me.GroupBox4.TabIndex = 0
		Me.GroupBox4.TabStop = False
		'
		'IPATSetForm
		'
		Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.None
		Me.BackColor = System.Drawing.SystemColors.Control
		Me.ClientSize = New System.Drawing.Size(544, 661)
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
		Me.DoubleBuffered = True
		Me.Font = New System.Drawing.Font("游ゴシック", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
		Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
		Me.Location = New System.Drawing.Point(3, 29)
		Me.MaximizeBox = False
		Me.MinimizeBox = False
		Me.Name = "IPATSetForm"
		Me.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.ShowInTaskbar = False
		Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
		Me.Text = "IPAT情報設定"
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
