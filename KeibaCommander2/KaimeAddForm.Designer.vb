Partial Friend Class KaimeAddForm
    Inherits System.Windows.Forms.Form
#Region "Windows フォーム デザイナで生成されたコード "

    'メモ: 以下のプロシージャは Windows フォーム デザイナで必要です。
    'Windows フォーム デザイナを使用して変更できます。  
    'コード エディタを使って変更しないでください。
    <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
        Me.BtnClose = New System.Windows.Forms.Button
        Me.BtnKaimeClear = New System.Windows.Forms.Button
        Me.FraBox = New System.Windows.Forms.GroupBox
        Me.ChklBoxUmaban18 = New System.Windows.Forms.CheckBox
        Me.ChklBoxUmaban17 = New System.Windows.Forms.CheckBox
        Me.ChklBoxUmaban16 = New System.Windows.Forms.CheckBox
        Me.ChklBoxUmaban15 = New System.Windows.Forms.CheckBox
        Me.ChklBoxUmaban14 = New System.Windows.Forms.CheckBox
        Me.ChklBoxUmaban13 = New System.Windows.Forms.CheckBox
        Me.ChklBoxUmaban12 = New System.Windows.Forms.CheckBox
        Me.ChklBoxUmaban11 = New System.Windows.Forms.CheckBox
        Me.ChklBoxUmaban10 = New System.Windows.Forms.CheckBox
        Me.BtnBoxTenkai3RT = New System.Windows.Forms.Button
        Me.ChklBoxUmaban9 = New System.Windows.Forms.CheckBox
        Me.ChklBoxUmaban8 = New System.Windows.Forms.CheckBox
        Me.ChklBoxUmaban7 = New System.Windows.Forms.CheckBox
        Me.BtnBoxTenkai2RT = New System.Windows.Forms.Button
        Me.ChklBoxUmaban6 = New System.Windows.Forms.CheckBox
        Me.ChklBoxUmaban5 = New System.Windows.Forms.CheckBox
        Me.ChklBoxUmaban4 = New System.Windows.Forms.CheckBox
        Me.ChklBoxUmaban3 = New System.Windows.Forms.CheckBox
        Me.ChklBoxUmaban2 = New System.Windows.Forms.CheckBox
        Me.ChklBoxUmaban1 = New System.Windows.Forms.CheckBox
        Me.FraChakuJyunShiteiBox = New System.Windows.Forms.GroupBox
        Me.ChkF1Chaku3Umaban18 = New System.Windows.Forms.CheckBox
        Me.ChkF1Chaku3Umaban17 = New System.Windows.Forms.CheckBox
        Me.ChkF1Chaku3Umaban16 = New System.Windows.Forms.CheckBox
        Me.ChkF1Chaku3Umaban15 = New System.Windows.Forms.CheckBox
        Me.ChkF1Chaku3Umaban14 = New System.Windows.Forms.CheckBox
        Me.ChkF1Chaku3Umaban13 = New System.Windows.Forms.CheckBox
        Me.ChkF1Chaku3Umaban12 = New System.Windows.Forms.CheckBox
        Me.ChkF1Chaku3Umaban11 = New System.Windows.Forms.CheckBox
        Me.ChkF1Chaku3Umaban10 = New System.Windows.Forms.CheckBox
        Me.ChkF1Chaku2Umaban18 = New System.Windows.Forms.CheckBox
        Me.ChkF1Chaku2Umaban17 = New System.Windows.Forms.CheckBox
        Me.ChkF1Chaku2Umaban16 = New System.Windows.Forms.CheckBox
        Me.ChkF1Chaku2Umaban15 = New System.Windows.Forms.CheckBox
        Me.ChkF1Chaku2Umaban14 = New System.Windows.Forms.CheckBox
        Me.ChkF1Chaku2Umaban13 = New System.Windows.Forms.CheckBox
        Me.ChkF1Chaku2Umaban12 = New System.Windows.Forms.CheckBox
        Me.ChkF1Chaku2Umaban11 = New System.Windows.Forms.CheckBox
        Me.ChkF1Chaku2Umaban10 = New System.Windows.Forms.CheckBox
        Me.ChkF1Chaku1Umaban18 = New System.Windows.Forms.CheckBox
        Me.ChkF1Chaku1Umaban17 = New System.Windows.Forms.CheckBox
        Me.ChkF1Chaku1Umaban16 = New System.Windows.Forms.CheckBox
        Me.ChkF1Chaku1Umaban15 = New System.Windows.Forms.CheckBox
        Me.ChkF1Chaku1Umaban14 = New System.Windows.Forms.CheckBox
        Me.ChkF1Chaku1Umaban13 = New System.Windows.Forms.CheckBox
        Me.ChkF1Chaku1Umaban12 = New System.Windows.Forms.CheckBox
        Me.ChkF1Chaku1Umaban11 = New System.Windows.Forms.CheckBox
        Me.ChkF1Chaku1Umaban10 = New System.Windows.Forms.CheckBox
        Me.BtnF1Tenkai3RF = New System.Windows.Forms.Button
        Me.LblF1Chaku3 = New System.Windows.Forms.Label
        Me.LblF1Chaku2 = New System.Windows.Forms.Label
        Me.LblF1Chaku1 = New System.Windows.Forms.Label
        Me.BtnF1Tenkai2RT = New System.Windows.Forms.Button
        Me.ChkF1Chaku3Umaban9 = New System.Windows.Forms.CheckBox
        Me.ChkF1Chaku3Umaban8 = New System.Windows.Forms.CheckBox
        Me.ChkF1Chaku3Umaban7 = New System.Windows.Forms.CheckBox
        Me.ChkF1Chaku3Umaban6 = New System.Windows.Forms.CheckBox
        Me.ChkF1Chaku3Umaban5 = New System.Windows.Forms.CheckBox
        Me.ChkF1Chaku3Umaban4 = New System.Windows.Forms.CheckBox
        Me.ChkF1Chaku3Umaban3 = New System.Windows.Forms.CheckBox
        Me.ChkF1Chaku3Umaban2 = New System.Windows.Forms.CheckBox
        Me.ChkF1Chaku3Umaban1 = New System.Windows.Forms.CheckBox
        Me.ChkF1Chaku2Umaban9 = New System.Windows.Forms.CheckBox
        Me.ChkF1Chaku2Umaban8 = New System.Windows.Forms.CheckBox
        Me.ChkF1Chaku2Umaban7 = New System.Windows.Forms.CheckBox
        Me.ChkF1Chaku2Umaban6 = New System.Windows.Forms.CheckBox
        Me.ChkF1Chaku2Umaban5 = New System.Windows.Forms.CheckBox
        Me.ChkF1Chaku2Umaban4 = New System.Windows.Forms.CheckBox
        Me.ChkF1Chaku2Umaban3 = New System.Windows.Forms.CheckBox
        Me.ChkF1Chaku2Umaban2 = New System.Windows.Forms.CheckBox
        Me.ChkF1Chaku2Umaban1 = New System.Windows.Forms.CheckBox
        Me.BtnF1Tenkai3RT = New System.Windows.Forms.Button
        Me.ChkF1Chaku1Umaban9 = New System.Windows.Forms.CheckBox
        Me.ChkF1Chaku1Umaban8 = New System.Windows.Forms.CheckBox
        Me.ChkF1Chaku1Umaban7 = New System.Windows.Forms.CheckBox
        Me.ChkF1Chaku1Umaban6 = New System.Windows.Forms.CheckBox
        Me.ChkF1Chaku1Umaban5 = New System.Windows.Forms.CheckBox
        Me.ChkF1Chaku1Umaban4 = New System.Windows.Forms.CheckBox
        Me.ChkF1Chaku1Umaban3 = New System.Windows.Forms.CheckBox
        Me.ChkF1Chaku1Umaban2 = New System.Windows.Forms.CheckBox
        Me.ChkF1Chaku1Umaban1 = New System.Windows.Forms.CheckBox
        Me.GroupBox1 = New System.Windows.Forms.GroupBox
        Me.ChkF2Chaku2Umaban18 = New System.Windows.Forms.CheckBox
        Me.ChkF2Chaku2Umaban17 = New System.Windows.Forms.CheckBox
        Me.ChkF2Chaku2Umaban16 = New System.Windows.Forms.CheckBox
        Me.ChkF2Chaku2Umaban15 = New System.Windows.Forms.CheckBox
        Me.ChkF2Chaku2Umaban14 = New System.Windows.Forms.CheckBox
        Me.ChkF2Chaku2Umaban13 = New System.Windows.Forms.CheckBox
        Me.ChkF2Chaku2Umaban12 = New System.Windows.Forms.CheckBox
        Me.ChkF2Chaku2Umaban11 = New System.Windows.Forms.CheckBox
        Me.ChkF2Chaku2Umaban10 = New System.Windows.Forms.CheckBox
        Me.ChkF2Chaku1Umaban18 = New System.Windows.Forms.CheckBox
        Me.ChkF2Chaku1Umaban17 = New System.Windows.Forms.CheckBox
        Me.ChkF2Chaku1Umaban16 = New System.Windows.Forms.CheckBox
        Me.ChkF2Chaku1Umaban15 = New System.Windows.Forms.CheckBox
        Me.ChkF2Chaku1Umaban14 = New System.Windows.Forms.CheckBox
        Me.ChkF2Chaku1Umaban13 = New System.Windows.Forms.CheckBox
        Me.ChkF2Chaku1Umaban12 = New System.Windows.Forms.CheckBox
        Me.ChkF2Chaku1Umaban11 = New System.Windows.Forms.CheckBox
        Me.ChkF2Chaku1Umaban10 = New System.Windows.Forms.CheckBox
        Me.BtnF2Tenkai3RF = New System.Windows.Forms.Button
        Me.LblF2Chaku2 = New System.Windows.Forms.Label
        Me.LblF2Chaku1 = New System.Windows.Forms.Label
        Me.ChkF2Chaku2Umaban9 = New System.Windows.Forms.CheckBox
        Me.ChkF2Chaku2Umaban8 = New System.Windows.Forms.CheckBox
        Me.ChkF2Chaku2Umaban7 = New System.Windows.Forms.CheckBox
        Me.ChkF2Chaku2Umaban6 = New System.Windows.Forms.CheckBox
        Me.ChkF2Chaku2Umaban5 = New System.Windows.Forms.CheckBox
        Me.ChkF2Chaku2Umaban4 = New System.Windows.Forms.CheckBox
        Me.ChkF2Chaku2Umaban3 = New System.Windows.Forms.CheckBox
        Me.ChkF2Chaku2Umaban2 = New System.Windows.Forms.CheckBox
        Me.ChkF2Chaku2Umaban1 = New System.Windows.Forms.CheckBox
        Me.ChkF2Chaku1Umaban9 = New System.Windows.Forms.CheckBox
        Me.ChkF2Chaku1Umaban8 = New System.Windows.Forms.CheckBox
        Me.ChkF2Chaku1Umaban7 = New System.Windows.Forms.CheckBox
        Me.ChkF2Chaku1Umaban6 = New System.Windows.Forms.CheckBox
        Me.ChkF2Chaku1Umaban5 = New System.Windows.Forms.CheckBox
        Me.ChkF2Chaku1Umaban4 = New System.Windows.Forms.CheckBox
        Me.ChkF2Chaku1Umaban3 = New System.Windows.Forms.CheckBox
        Me.ChkF2Chaku1Umaban2 = New System.Windows.Forms.CheckBox
        Me.ChkF2Chaku1Umaban1 = New System.Windows.Forms.CheckBox
        Me.CboNinkiKakeshiki = New System.Windows.Forms.ComboBox
        Me.LblNinki3 = New System.Windows.Forms.Label
        Me.LblNinki1 = New System.Windows.Forms.Label
        Me.LblNinki2 = New System.Windows.Forms.Label
        Me.CboOddsHaniKakeshiki = New System.Windows.Forms.ComboBox
        Me.NumericUpDownNinkiNinkiF = New System.Windows.Forms.NumericUpDown
        Me.NumericUpDownNinkiNinkiT = New System.Windows.Forms.NumericUpDown
        Me.NumericUpDownOddsHaniOddsT = New System.Windows.Forms.NumericUpDown
        Me.NumericUpDownOddsHaniOddsF = New System.Windows.Forms.NumericUpDown
        Me.LblOddsHani3 = New System.Windows.Forms.Label
        Me.LblOddsHani1 = New System.Windows.Forms.Label
        Me.LblOddsHani2 = New System.Windows.Forms.Label
        Me.CboOddsBorderKaimeKakeshiki = New System.Windows.Forms.ComboBox
        Me.LblOddsBorder3 = New System.Windows.Forms.Label
        Me.LblOddsBorder2 = New System.Windows.Forms.Label
        Me.LblOddsBorder1 = New System.Windows.Forms.Label
        Me.NumericUpDownOddsBorderTensu = New System.Windows.Forms.NumericUpDown
        Me.NumericUpDownOddsBorderOdds = New System.Windows.Forms.NumericUpDown
        Me.BtnNinkiTenkai = New System.Windows.Forms.Button
        Me.BtnOddsHaniTenkai = New System.Windows.Forms.Button
        Me.BtnOddsBorderTenkai = New System.Windows.Forms.Button
        Me.FraNagashi1 = New System.Windows.Forms.GroupBox
        Me.ChkNagashi1Umaban18 = New System.Windows.Forms.CheckBox
        Me.ChkNagashi1Umaban17 = New System.Windows.Forms.CheckBox
        Me.ChkNagashi1Umaban16 = New System.Windows.Forms.CheckBox
        Me.ChkNagashi1Umaban15 = New System.Windows.Forms.CheckBox
        Me.ChkNagashi1Umaban14 = New System.Windows.Forms.CheckBox
        Me.ChkNagashi1Umaban13 = New System.Windows.Forms.CheckBox
        Me.ChkNagashi1Umaban12 = New System.Windows.Forms.CheckBox
        Me.ChkNagashi1Umaban11 = New System.Windows.Forms.CheckBox
        Me.ChkNagashi1Umaban10 = New System.Windows.Forms.CheckBox
        Me.BtnNagashi1Tenkai3RT = New System.Windows.Forms.Button
        Me.ChkNagashi1Umaban9 = New System.Windows.Forms.CheckBox
        Me.ChkNagashi1Umaban8 = New System.Windows.Forms.CheckBox
        Me.ChkNagashi1Umaban7 = New System.Windows.Forms.CheckBox
        Me.BtnNagashi1Tenkai2RT = New System.Windows.Forms.Button
        Me.ChkNagashi1Umaban6 = New System.Windows.Forms.CheckBox
        Me.ChkNagashi1Umaban5 = New System.Windows.Forms.CheckBox
        Me.ChkNagashi1Umaban4 = New System.Windows.Forms.CheckBox
        Me.ChkNagashi1Umaban3 = New System.Windows.Forms.CheckBox
        Me.ChkNagashi1Umaban2 = New System.Windows.Forms.CheckBox
        Me.ChkNagashi1Umaban1 = New System.Windows.Forms.CheckBox
        Me.FraNagashi2 = New System.Windows.Forms.GroupBox
        Me.ChkNagashi2Umaban18 = New System.Windows.Forms.CheckBox
        Me.ChkNagashi2Umaban17 = New System.Windows.Forms.CheckBox
        Me.ChkNagashi2Umaban16 = New System.Windows.Forms.CheckBox
        Me.ChkNagashi2Umaban15 = New System.Windows.Forms.CheckBox
        Me.ChkNagashi2Umaban14 = New System.Windows.Forms.CheckBox
        Me.ChkNagashi2Umaban13 = New System.Windows.Forms.CheckBox
        Me.ChkNagashi2Umaban12 = New System.Windows.Forms.CheckBox
        Me.ChkNagashi2Umaban11 = New System.Windows.Forms.CheckBox
        Me.ChkNagashi2Umaban10 = New System.Windows.Forms.CheckBox
        Me.BtnNagashi2Tenkai3RT = New System.Windows.Forms.Button
        Me.ChkNagashi2Umaban9 = New System.Windows.Forms.CheckBox
        Me.ChkNagashi2Umaban8 = New System.Windows.Forms.CheckBox
        Me.ChkNagashi2Umaban7 = New System.Windows.Forms.CheckBox
        Me.BtnNagashi2Tenkai2RT = New System.Windows.Forms.Button
        Me.ChkNagashi2Umaban6 = New System.Windows.Forms.CheckBox
        Me.ChkNagashi2Umaban5 = New System.Windows.Forms.CheckBox
        Me.ChkNagashi2Umaban4 = New System.Windows.Forms.CheckBox
        Me.ChkNagashi2Umaban3 = New System.Windows.Forms.CheckBox
        Me.ChkNagashi2Umaban2 = New System.Windows.Forms.CheckBox
        Me.ChkNagashi2Umaban1 = New System.Windows.Forms.CheckBox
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
        Me.BtnClose.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.BtnClose.BackColor = System.Drawing.SystemColors.Control
        Me.BtnClose.Cursor = System.Windows.Forms.Cursors.Default
        Me.BtnClose.ForeColor = System.Drawing.SystemColors.ControlText
        Me.BtnClose.Location = New System.Drawing.Point(1116, 581)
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
        Me.BtnKaimeClear.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.BtnKaimeClear.BackColor = System.Drawing.SystemColors.Control
        Me.BtnKaimeClear.Cursor = System.Windows.Forms.Cursors.Default
        Me.BtnKaimeClear.Font = New System.Drawing.Font("游ゴシック", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.BtnKaimeClear.ForeColor = System.Drawing.SystemColors.ControlText
        Me.BtnKaimeClear.Location = New System.Drawing.Point(991, 581)
        Me.BtnKaimeClear.Name = "BtnKaimeClear"
        Me.BtnKaimeClear.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.BtnKaimeClear.Size = New System.Drawing.Size(120, 30)
        Me.BtnKaimeClear.TabIndex = 0
        Me.BtnKaimeClear.Text = "資金配分表クリア"
        Me.BtnKaimeClear.UseVisualStyleBackColor = True
        '
        'FraBox
        '
        Me.FraBox.BackColor = System.Drawing.Color.Transparent
        Me.FraBox.Controls.Add(Me.ChklBoxUmaban18)
        Me.FraBox.Controls.Add(Me.ChklBoxUmaban17)
        Me.FraBox.Controls.Add(Me.ChklBoxUmaban16)
        Me.FraBox.Controls.Add(Me.ChklBoxUmaban15)
        Me.FraBox.Controls.Add(Me.ChklBoxUmaban14)
        Me.FraBox.Controls.Add(Me.ChklBoxUmaban13)
        Me.FraBox.Controls.Add(Me.ChklBoxUmaban12)
        Me.FraBox.Controls.Add(Me.ChklBoxUmaban11)
        Me.FraBox.Controls.Add(Me.ChklBoxUmaban10)
        Me.FraBox.Controls.Add(Me.BtnBoxTenkai3RT)
        Me.FraBox.Controls.Add(Me.ChklBoxUmaban9)
        Me.FraBox.Controls.Add(Me.ChklBoxUmaban8)
        Me.FraBox.Controls.Add(Me.ChklBoxUmaban7)
        Me.FraBox.Controls.Add(Me.BtnBoxTenkai2RT)
        Me.FraBox.Controls.Add(Me.ChklBoxUmaban6)
        Me.FraBox.Controls.Add(Me.ChklBoxUmaban5)
        Me.FraBox.Controls.Add(Me.ChklBoxUmaban4)
        Me.FraBox.Controls.Add(Me.ChklBoxUmaban3)
        Me.FraBox.Controls.Add(Me.ChklBoxUmaban2)
        Me.FraBox.Controls.Add(Me.ChklBoxUmaban1)
        Me.FraBox.Font = New System.Drawing.Font("游ゴシック", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.FraBox.ForeColor = System.Drawing.SystemColors.ControlText
        Me.FraBox.Location = New System.Drawing.Point(716, 12)
        Me.FraBox.Name = "FraBox"
        Me.FraBox.Padding = New System.Windows.Forms.Padding(0)
        Me.FraBox.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.FraBox.Size = New System.Drawing.Size(155, 430)
        Me.FraBox.TabIndex = 0
        Me.FraBox.TabStop = False
        Me.FraBox.Text = "ＢＯＸ展開"
        '
        'ChklBoxUmaban18
        '
        Me.ChklBoxUmaban18.AutoSize = True
        Me.ChklBoxUmaban18.BackColor = System.Drawing.SystemColors.Control
        Me.ChklBoxUmaban18.Cursor = System.Windows.Forms.Cursors.Default
        Me.ChklBoxUmaban18.Font = New System.Drawing.Font("游ゴシック", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.ChklBoxUmaban18.ForeColor = System.Drawing.SystemColors.WindowText
        Me.ChklBoxUmaban18.Location = New System.Drawing.Point(77, 288)
        Me.ChklBoxUmaban18.Margin = New System.Windows.Forms.Padding(0)
        Me.ChklBoxUmaban18.Name = "ChklBoxUmaban18"
        Me.ChklBoxUmaban18.Padding = New System.Windows.Forms.Padding(5)
        Me.ChklBoxUmaban18.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.ChklBoxUmaban18.Size = New System.Drawing.Size(25, 24)
        Me.ChklBoxUmaban18.TabIndex = 1
        Me.ChklBoxUmaban18.TabStop = False
        Me.ChklBoxUmaban18.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.ChklBoxUmaban18.UseVisualStyleBackColor = False
        '
        'ChklBoxUmaban17
        '
        Me.ChklBoxUmaban17.AutoSize = True
        Me.ChklBoxUmaban17.BackColor = System.Drawing.SystemColors.Control
        Me.ChklBoxUmaban17.Cursor = System.Windows.Forms.Cursors.Default
        Me.ChklBoxUmaban17.Font = New System.Drawing.Font("游ゴシック", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.ChklBoxUmaban17.ForeColor = System.Drawing.SystemColors.WindowText
        Me.ChklBoxUmaban17.Location = New System.Drawing.Point(77, 256)
        Me.ChklBoxUmaban17.Margin = New System.Windows.Forms.Padding(0)
        Me.ChklBoxUmaban17.Name = "ChklBoxUmaban17"
        Me.ChklBoxUmaban17.Padding = New System.Windows.Forms.Padding(5)
        Me.ChklBoxUmaban17.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.ChklBoxUmaban17.Size = New System.Drawing.Size(25, 24)
        Me.ChklBoxUmaban17.TabIndex = 2
        Me.ChklBoxUmaban17.TabStop = False
        Me.ChklBoxUmaban17.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.ChklBoxUmaban17.UseVisualStyleBackColor = False
        '
        'ChklBoxUmaban16
        '
        Me.ChklBoxUmaban16.AutoSize = True
        Me.ChklBoxUmaban16.BackColor = System.Drawing.SystemColors.Control
        Me.ChklBoxUmaban16.Cursor = System.Windows.Forms.Cursors.Default
        Me.ChklBoxUmaban16.Font = New System.Drawing.Font("游ゴシック", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.ChklBoxUmaban16.ForeColor = System.Drawing.SystemColors.WindowText
        Me.ChklBoxUmaban16.Location = New System.Drawing.Point(77, 224)
        Me.ChklBoxUmaban16.Margin = New System.Windows.Forms.Padding(0)
        Me.ChklBoxUmaban16.Name = "ChklBoxUmaban16"
        Me.ChklBoxUmaban16.Padding = New System.Windows.Forms.Padding(5)
        Me.ChklBoxUmaban16.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.ChklBoxUmaban16.Size = New System.Drawing.Size(25, 24)
        Me.ChklBoxUmaban16.TabIndex = 3
        Me.ChklBoxUmaban16.TabStop = False
        Me.ChklBoxUmaban16.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.ChklBoxUmaban16.UseVisualStyleBackColor = False
        '
        'ChklBoxUmaban15
        '
        Me.ChklBoxUmaban15.AutoSize = True
        Me.ChklBoxUmaban15.BackColor = System.Drawing.SystemColors.Control
        Me.ChklBoxUmaban15.Cursor = System.Windows.Forms.Cursors.Default
        Me.ChklBoxUmaban15.Font = New System.Drawing.Font("游ゴシック", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.ChklBoxUmaban15.ForeColor = System.Drawing.SystemColors.WindowText
        Me.ChklBoxUmaban15.Location = New System.Drawing.Point(77, 192)
        Me.ChklBoxUmaban15.Margin = New System.Windows.Forms.Padding(0)
        Me.ChklBoxUmaban15.Name = "ChklBoxUmaban15"
        Me.ChklBoxUmaban15.Padding = New System.Windows.Forms.Padding(5)
        Me.ChklBoxUmaban15.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.ChklBoxUmaban15.Size = New System.Drawing.Size(25, 24)
        Me.ChklBoxUmaban15.TabIndex = 4
        Me.ChklBoxUmaban15.TabStop = False
        Me.ChklBoxUmaban15.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.ChklBoxUmaban15.UseVisualStyleBackColor = False
        '
        'ChklBoxUmaban14
        '
        Me.ChklBoxUmaban14.AutoSize = True
        Me.ChklBoxUmaban14.BackColor = System.Drawing.SystemColors.Control
        Me.ChklBoxUmaban14.Cursor = System.Windows.Forms.Cursors.Default
        Me.ChklBoxUmaban14.Font = New System.Drawing.Font("游ゴシック", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.ChklBoxUmaban14.ForeColor = System.Drawing.SystemColors.WindowText
        Me.ChklBoxUmaban14.Location = New System.Drawing.Point(77, 160)
        Me.ChklBoxUmaban14.Margin = New System.Windows.Forms.Padding(0)
        Me.ChklBoxUmaban14.Name = "ChklBoxUmaban14"
        Me.ChklBoxUmaban14.Padding = New System.Windows.Forms.Padding(5)
        Me.ChklBoxUmaban14.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.ChklBoxUmaban14.Size = New System.Drawing.Size(25, 24)
        Me.ChklBoxUmaban14.TabIndex = 5
        Me.ChklBoxUmaban14.TabStop = False
        Me.ChklBoxUmaban14.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.ChklBoxUmaban14.UseVisualStyleBackColor = False
        '
        'ChklBoxUmaban13
        '
        Me.ChklBoxUmaban13.AutoSize = True
        Me.ChklBoxUmaban13.BackColor = System.Drawing.SystemColors.Control
        Me.ChklBoxUmaban13.Cursor = System.Windows.Forms.Cursors.Default
        Me.ChklBoxUmaban13.Font = New System.Drawing.Font("游ゴシック", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.ChklBoxUmaban13.ForeColor = System.Drawing.SystemColors.WindowText
        Me.ChklBoxUmaban13.Location = New System.Drawing.Point(77, 128)
        Me.ChklBoxUmaban13.Margin = New System.Windows.Forms.Padding(0)
        Me.ChklBoxUmaban13.Name = "ChklBoxUmaban13"
        Me.ChklBoxUmaban13.Padding = New System.Windows.Forms.Padding(5)
        Me.ChklBoxUmaban13.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.ChklBoxUmaban13.Size = New System.Drawing.Size(25, 24)
        Me.ChklBoxUmaban13.TabIndex = 6
        Me.ChklBoxUmaban13.TabStop = False
        Me.ChklBoxUmaban13.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.ChklBoxUmaban13.UseVisualStyleBackColor = False
        '
        'ChklBoxUmaban12
        '
        Me.ChklBoxUmaban12.AutoSize = True
        Me.ChklBoxUmaban12.BackColor = System.Drawing.SystemColors.Control
        Me.ChklBoxUmaban12.Cursor = System.Windows.Forms.Cursors.Default
        Me.ChklBoxUmaban12.Font = New System.Drawing.Font("游ゴシック", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.ChklBoxUmaban12.ForeColor = System.Drawing.SystemColors.WindowText
        Me.ChklBoxUmaban12.Location = New System.Drawing.Point(77, 96)
        Me.ChklBoxUmaban12.Margin = New System.Windows.Forms.Padding(0)
        Me.ChklBoxUmaban12.Name = "ChklBoxUmaban12"
        Me.ChklBoxUmaban12.Padding = New System.Windows.Forms.Padding(5)
        Me.ChklBoxUmaban12.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.ChklBoxUmaban12.Size = New System.Drawing.Size(25, 24)
        Me.ChklBoxUmaban12.TabIndex = 7
        Me.ChklBoxUmaban12.TabStop = False
        Me.ChklBoxUmaban12.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.ChklBoxUmaban12.UseVisualStyleBackColor = False
        '
        'ChklBoxUmaban11
        '
        Me.ChklBoxUmaban11.AutoSize = True
        Me.ChklBoxUmaban11.BackColor = System.Drawing.SystemColors.Control
        Me.ChklBoxUmaban11.Cursor = System.Windows.Forms.Cursors.Default
        Me.ChklBoxUmaban11.Font = New System.Drawing.Font("游ゴシック", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.ChklBoxUmaban11.ForeColor = System.Drawing.SystemColors.WindowText
        Me.ChklBoxUmaban11.Location = New System.Drawing.Point(77, 64)
        Me.ChklBoxUmaban11.Margin = New System.Windows.Forms.Padding(0)
        Me.ChklBoxUmaban11.Name = "ChklBoxUmaban11"
        Me.ChklBoxUmaban11.Padding = New System.Windows.Forms.Padding(5)
        Me.ChklBoxUmaban11.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.ChklBoxUmaban11.Size = New System.Drawing.Size(25, 24)
        Me.ChklBoxUmaban11.TabIndex = 8
        Me.ChklBoxUmaban11.TabStop = False
        Me.ChklBoxUmaban11.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.ChklBoxUmaban11.UseVisualStyleBackColor = False
        '
        'ChklBoxUmaban10
        '
        Me.ChklBoxUmaban10.AutoSize = True
        Me.ChklBoxUmaban10.BackColor = System.Drawing.SystemColors.Control
        Me.ChklBoxUmaban10.Cursor = System.Windows.Forms.Cursors.Default
        Me.ChklBoxUmaban10.Font = New System.Drawing.Font("游ゴシック", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.ChklBoxUmaban10.ForeColor = System.Drawing.SystemColors.WindowText
        Me.ChklBoxUmaban10.Location = New System.Drawing.Point(77, 32)
        Me.ChklBoxUmaban10.Margin = New System.Windows.Forms.Padding(0)
        Me.ChklBoxUmaban10.Name = "ChklBoxUmaban10"
        Me.ChklBoxUmaban10.Padding = New System.Windows.Forms.Padding(5)
        Me.ChklBoxUmaban10.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.ChklBoxUmaban10.Size = New System.Drawing.Size(25, 24)
        Me.ChklBoxUmaban10.TabIndex = 9
        Me.ChklBoxUmaban10.TabStop = False
        Me.ChklBoxUmaban10.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.ChklBoxUmaban10.UseVisualStyleBackColor = False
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
        Me.BtnBoxTenkai3RT.TabIndex = 0
        Me.BtnBoxTenkai3RT.Text = "３連単展開"
        Me.BtnBoxTenkai3RT.UseVisualStyleBackColor = True
        '
        'ChklBoxUmaban9
        '
        Me.ChklBoxUmaban9.AutoSize = True
        Me.ChklBoxUmaban9.BackColor = System.Drawing.SystemColors.Control
        Me.ChklBoxUmaban9.Cursor = System.Windows.Forms.Cursors.Default
        Me.ChklBoxUmaban9.Font = New System.Drawing.Font("游ゴシック", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.ChklBoxUmaban9.ForeColor = System.Drawing.SystemColors.WindowText
        Me.ChklBoxUmaban9.Location = New System.Drawing.Point(12, 288)
        Me.ChklBoxUmaban9.Margin = New System.Windows.Forms.Padding(0)
        Me.ChklBoxUmaban9.Name = "ChklBoxUmaban9"
        Me.ChklBoxUmaban9.Padding = New System.Windows.Forms.Padding(5)
        Me.ChklBoxUmaban9.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.ChklBoxUmaban9.Size = New System.Drawing.Size(25, 24)
        Me.ChklBoxUmaban9.TabIndex = 0
        Me.ChklBoxUmaban9.TabStop = False
        Me.ChklBoxUmaban9.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.ChklBoxUmaban9.UseVisualStyleBackColor = False
        '
        'ChklBoxUmaban8
        '
        Me.ChklBoxUmaban8.AutoSize = True
        Me.ChklBoxUmaban8.BackColor = System.Drawing.SystemColors.Control
        Me.ChklBoxUmaban8.Cursor = System.Windows.Forms.Cursors.Default
        Me.ChklBoxUmaban8.Font = New System.Drawing.Font("游ゴシック", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.ChklBoxUmaban8.ForeColor = System.Drawing.SystemColors.WindowText
        Me.ChklBoxUmaban8.Location = New System.Drawing.Point(12, 256)
        Me.ChklBoxUmaban8.Margin = New System.Windows.Forms.Padding(0)
        Me.ChklBoxUmaban8.Name = "ChklBoxUmaban8"
        Me.ChklBoxUmaban8.Padding = New System.Windows.Forms.Padding(5)
        Me.ChklBoxUmaban8.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.ChklBoxUmaban8.Size = New System.Drawing.Size(25, 24)
        Me.ChklBoxUmaban8.TabIndex = 0
        Me.ChklBoxUmaban8.TabStop = False
        Me.ChklBoxUmaban8.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.ChklBoxUmaban8.UseVisualStyleBackColor = False
        '
        'ChklBoxUmaban7
        '
        Me.ChklBoxUmaban7.AutoSize = True
        Me.ChklBoxUmaban7.BackColor = System.Drawing.SystemColors.Control
        Me.ChklBoxUmaban7.Cursor = System.Windows.Forms.Cursors.Default
        Me.ChklBoxUmaban7.Font = New System.Drawing.Font("游ゴシック", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.ChklBoxUmaban7.ForeColor = System.Drawing.SystemColors.WindowText
        Me.ChklBoxUmaban7.Location = New System.Drawing.Point(12, 224)
        Me.ChklBoxUmaban7.Margin = New System.Windows.Forms.Padding(0)
        Me.ChklBoxUmaban7.Name = "ChklBoxUmaban7"
        Me.ChklBoxUmaban7.Padding = New System.Windows.Forms.Padding(5)
        Me.ChklBoxUmaban7.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.ChklBoxUmaban7.Size = New System.Drawing.Size(25, 24)
        Me.ChklBoxUmaban7.TabIndex = 0
        Me.ChklBoxUmaban7.TabStop = False
        Me.ChklBoxUmaban7.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.ChklBoxUmaban7.UseVisualStyleBackColor = False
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
        Me.BtnBoxTenkai2RT.TabIndex = 0
        Me.BtnBoxTenkai2RT.Text = "馬単展開"
        Me.BtnBoxTenkai2RT.UseVisualStyleBackColor = True
        '
        'ChklBoxUmaban6
        '
        Me.ChklBoxUmaban6.AutoSize = True
        Me.ChklBoxUmaban6.BackColor = System.Drawing.SystemColors.Control
        Me.ChklBoxUmaban6.Cursor = System.Windows.Forms.Cursors.Default
        Me.ChklBoxUmaban6.Font = New System.Drawing.Font("游ゴシック", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.ChklBoxUmaban6.ForeColor = System.Drawing.SystemColors.WindowText
        Me.ChklBoxUmaban6.Location = New System.Drawing.Point(12, 192)
        Me.ChklBoxUmaban6.Margin = New System.Windows.Forms.Padding(0)
        Me.ChklBoxUmaban6.Name = "ChklBoxUmaban6"
        Me.ChklBoxUmaban6.Padding = New System.Windows.Forms.Padding(5)
        Me.ChklBoxUmaban6.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.ChklBoxUmaban6.Size = New System.Drawing.Size(25, 24)
        Me.ChklBoxUmaban6.TabIndex = 0
        Me.ChklBoxUmaban6.TabStop = False
        Me.ChklBoxUmaban6.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.ChklBoxUmaban6.UseVisualStyleBackColor = False
        '
        'ChklBoxUmaban5
        '
        Me.ChklBoxUmaban5.AutoSize = True
        Me.ChklBoxUmaban5.BackColor = System.Drawing.SystemColors.Control
        Me.ChklBoxUmaban5.Cursor = System.Windows.Forms.Cursors.Default
        Me.ChklBoxUmaban5.Font = New System.Drawing.Font("游ゴシック", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.ChklBoxUmaban5.ForeColor = System.Drawing.SystemColors.WindowText
        Me.ChklBoxUmaban5.Location = New System.Drawing.Point(12, 160)
        Me.ChklBoxUmaban5.Margin = New System.Windows.Forms.Padding(0)
        Me.ChklBoxUmaban5.Name = "ChklBoxUmaban5"
        Me.ChklBoxUmaban5.Padding = New System.Windows.Forms.Padding(5)
        Me.ChklBoxUmaban5.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.ChklBoxUmaban5.Size = New System.Drawing.Size(25, 24)
        Me.ChklBoxUmaban5.TabIndex = 0
        Me.ChklBoxUmaban5.TabStop = False
        Me.ChklBoxUmaban5.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.ChklBoxUmaban5.UseVisualStyleBackColor = False
        '
        'ChklBoxUmaban4
        '
        Me.ChklBoxUmaban4.AutoSize = True
        Me.ChklBoxUmaban4.BackColor = System.Drawing.SystemColors.Control
        Me.ChklBoxUmaban4.Cursor = System.Windows.Forms.Cursors.Default
        Me.ChklBoxUmaban4.Font = New System.Drawing.Font("游ゴシック", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.ChklBoxUmaban4.ForeColor = System.Drawing.SystemColors.WindowText
        Me.ChklBoxUmaban4.Location = New System.Drawing.Point(12, 128)
        Me.ChklBoxUmaban4.Margin = New System.Windows.Forms.Padding(0)
        Me.ChklBoxUmaban4.Name = "ChklBoxUmaban4"
        Me.ChklBoxUmaban4.Padding = New System.Windows.Forms.Padding(5)
        Me.ChklBoxUmaban4.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.ChklBoxUmaban4.Size = New System.Drawing.Size(25, 24)
        Me.ChklBoxUmaban4.TabIndex = 0
        Me.ChklBoxUmaban4.TabStop = False
        Me.ChklBoxUmaban4.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.ChklBoxUmaban4.UseVisualStyleBackColor = False
        '
        'ChklBoxUmaban3
        '
        Me.ChklBoxUmaban3.AutoSize = True
        Me.ChklBoxUmaban3.BackColor = System.Drawing.SystemColors.Control
        Me.ChklBoxUmaban3.Cursor = System.Windows.Forms.Cursors.Default
        Me.ChklBoxUmaban3.Font = New System.Drawing.Font("游ゴシック", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.ChklBoxUmaban3.ForeColor = System.Drawing.SystemColors.WindowText
        Me.ChklBoxUmaban3.Location = New System.Drawing.Point(12, 96)
        Me.ChklBoxUmaban3.Margin = New System.Windows.Forms.Padding(0)
        Me.ChklBoxUmaban3.Name = "ChklBoxUmaban3"
        Me.ChklBoxUmaban3.Padding = New System.Windows.Forms.Padding(5)
        Me.ChklBoxUmaban3.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.ChklBoxUmaban3.Size = New System.Drawing.Size(25, 24)
        Me.ChklBoxUmaban3.TabIndex = 0
        Me.ChklBoxUmaban3.TabStop = False
        Me.ChklBoxUmaban3.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.ChklBoxUmaban3.UseVisualStyleBackColor = False
        '
        'ChklBoxUmaban2
        '
        Me.ChklBoxUmaban2.AutoSize = True
        Me.ChklBoxUmaban2.BackColor = System.Drawing.SystemColors.Control
        Me.ChklBoxUmaban2.Cursor = System.Windows.Forms.Cursors.Default
        Me.ChklBoxUmaban2.Font = New System.Drawing.Font("游ゴシック", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.ChklBoxUmaban2.ForeColor = System.Drawing.SystemColors.WindowText
        Me.ChklBoxUmaban2.Location = New System.Drawing.Point(12, 64)
        Me.ChklBoxUmaban2.Margin = New System.Windows.Forms.Padding(0)
        Me.ChklBoxUmaban2.Name = "ChklBoxUmaban2"
        Me.ChklBoxUmaban2.Padding = New System.Windows.Forms.Padding(5)
        Me.ChklBoxUmaban2.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.ChklBoxUmaban2.Size = New System.Drawing.Size(25, 24)
        Me.ChklBoxUmaban2.TabIndex = 0
        Me.ChklBoxUmaban2.TabStop = False
        Me.ChklBoxUmaban2.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.ChklBoxUmaban2.UseVisualStyleBackColor = False
        '
        'ChklBoxUmaban1
        '
        Me.ChklBoxUmaban1.AutoSize = True
        Me.ChklBoxUmaban1.BackColor = System.Drawing.SystemColors.Control
        Me.ChklBoxUmaban1.Cursor = System.Windows.Forms.Cursors.Default
        Me.ChklBoxUmaban1.Font = New System.Drawing.Font("游ゴシック", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.ChklBoxUmaban1.ForeColor = System.Drawing.SystemColors.WindowText
        Me.ChklBoxUmaban1.Location = New System.Drawing.Point(12, 32)
        Me.ChklBoxUmaban1.Margin = New System.Windows.Forms.Padding(0)
        Me.ChklBoxUmaban1.Name = "ChklBoxUmaban1"
        Me.ChklBoxUmaban1.Padding = New System.Windows.Forms.Padding(5)
        Me.ChklBoxUmaban1.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.ChklBoxUmaban1.Size = New System.Drawing.Size(25, 24)
        Me.ChklBoxUmaban1.TabIndex = 0
        Me.ChklBoxUmaban1.TabStop = False
        Me.ChklBoxUmaban1.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.ChklBoxUmaban1.UseVisualStyleBackColor = False
        '
        'FraChakuJyunShiteiBox
        '
        Me.FraChakuJyunShiteiBox.BackColor = System.Drawing.Color.Transparent
        Me.FraChakuJyunShiteiBox.Controls.Add(Me.ChkF1Chaku3Umaban18)
        Me.FraChakuJyunShiteiBox.Controls.Add(Me.ChkF1Chaku3Umaban17)
        Me.FraChakuJyunShiteiBox.Controls.Add(Me.ChkF1Chaku3Umaban16)
        Me.FraChakuJyunShiteiBox.Controls.Add(Me.ChkF1Chaku3Umaban15)
        Me.FraChakuJyunShiteiBox.Controls.Add(Me.ChkF1Chaku3Umaban14)
        Me.FraChakuJyunShiteiBox.Controls.Add(Me.ChkF1Chaku3Umaban13)
        Me.FraChakuJyunShiteiBox.Controls.Add(Me.ChkF1Chaku3Umaban12)
        Me.FraChakuJyunShiteiBox.Controls.Add(Me.ChkF1Chaku3Umaban11)
        Me.FraChakuJyunShiteiBox.Controls.Add(Me.ChkF1Chaku3Umaban10)
        Me.FraChakuJyunShiteiBox.Controls.Add(Me.ChkF1Chaku2Umaban18)
        Me.FraChakuJyunShiteiBox.Controls.Add(Me.ChkF1Chaku2Umaban17)
        Me.FraChakuJyunShiteiBox.Controls.Add(Me.ChkF1Chaku2Umaban16)
        Me.FraChakuJyunShiteiBox.Controls.Add(Me.ChkF1Chaku2Umaban15)
        Me.FraChakuJyunShiteiBox.Controls.Add(Me.ChkF1Chaku2Umaban14)
        Me.FraChakuJyunShiteiBox.Controls.Add(Me.ChkF1Chaku2Umaban13)
        Me.FraChakuJyunShiteiBox.Controls.Add(Me.ChkF1Chaku2Umaban12)
        Me.FraChakuJyunShiteiBox.Controls.Add(Me.ChkF1Chaku2Umaban11)
        Me.FraChakuJyunShiteiBox.Controls.Add(Me.ChkF1Chaku2Umaban10)
        Me.FraChakuJyunShiteiBox.Controls.Add(Me.ChkF1Chaku1Umaban18)
        Me.FraChakuJyunShiteiBox.Controls.Add(Me.ChkF1Chaku1Umaban17)
        Me.FraChakuJyunShiteiBox.Controls.Add(Me.ChkF1Chaku1Umaban16)
        Me.FraChakuJyunShiteiBox.Controls.Add(Me.ChkF1Chaku1Umaban15)
        Me.FraChakuJyunShiteiBox.Controls.Add(Me.ChkF1Chaku1Umaban14)
        Me.FraChakuJyunShiteiBox.Controls.Add(Me.ChkF1Chaku1Umaban13)
        Me.FraChakuJyunShiteiBox.Controls.Add(Me.ChkF1Chaku1Umaban12)
        Me.FraChakuJyunShiteiBox.Controls.Add(Me.ChkF1Chaku1Umaban11)
        Me.FraChakuJyunShiteiBox.Controls.Add(Me.ChkF1Chaku1Umaban10)
        Me.FraChakuJyunShiteiBox.Controls.Add(Me.BtnF1Tenkai3RF)
        Me.FraChakuJyunShiteiBox.Controls.Add(Me.LblF1Chaku3)
        Me.FraChakuJyunShiteiBox.Controls.Add(Me.LblF1Chaku2)
        Me.FraChakuJyunShiteiBox.Controls.Add(Me.LblF1Chaku1)
        Me.FraChakuJyunShiteiBox.Controls.Add(Me.BtnF1Tenkai2RT)
        Me.FraChakuJyunShiteiBox.Controls.Add(Me.ChkF1Chaku3Umaban9)
        Me.FraChakuJyunShiteiBox.Controls.Add(Me.ChkF1Chaku3Umaban8)
        Me.FraChakuJyunShiteiBox.Controls.Add(Me.ChkF1Chaku3Umaban7)
        Me.FraChakuJyunShiteiBox.Controls.Add(Me.ChkF1Chaku3Umaban6)
        Me.FraChakuJyunShiteiBox.Controls.Add(Me.ChkF1Chaku3Umaban5)
        Me.FraChakuJyunShiteiBox.Controls.Add(Me.ChkF1Chaku3Umaban4)
        Me.FraChakuJyunShiteiBox.Controls.Add(Me.ChkF1Chaku3Umaban3)
        Me.FraChakuJyunShiteiBox.Controls.Add(Me.ChkF1Chaku3Umaban2)
        Me.FraChakuJyunShiteiBox.Controls.Add(Me.ChkF1Chaku3Umaban1)
        Me.FraChakuJyunShiteiBox.Controls.Add(Me.ChkF1Chaku2Umaban9)
        Me.FraChakuJyunShiteiBox.Controls.Add(Me.ChkF1Chaku2Umaban8)
        Me.FraChakuJyunShiteiBox.Controls.Add(Me.ChkF1Chaku2Umaban7)
        Me.FraChakuJyunShiteiBox.Controls.Add(Me.ChkF1Chaku2Umaban6)
        Me.FraChakuJyunShiteiBox.Controls.Add(Me.ChkF1Chaku2Umaban5)
        Me.FraChakuJyunShiteiBox.Controls.Add(Me.ChkF1Chaku2Umaban4)
        Me.FraChakuJyunShiteiBox.Controls.Add(Me.ChkF1Chaku2Umaban3)
        Me.FraChakuJyunShiteiBox.Controls.Add(Me.ChkF1Chaku2Umaban2)
        Me.FraChakuJyunShiteiBox.Controls.Add(Me.ChkF1Chaku2Umaban1)
        Me.FraChakuJyunShiteiBox.Controls.Add(Me.BtnF1Tenkai3RT)
        Me.FraChakuJyunShiteiBox.Controls.Add(Me.ChkF1Chaku1Umaban9)
        Me.FraChakuJyunShiteiBox.Controls.Add(Me.ChkF1Chaku1Umaban8)
        Me.FraChakuJyunShiteiBox.Controls.Add(Me.ChkF1Chaku1Umaban7)
        Me.FraChakuJyunShiteiBox.Controls.Add(Me.ChkF1Chaku1Umaban6)
        Me.FraChakuJyunShiteiBox.Controls.Add(Me.ChkF1Chaku1Umaban5)
        Me.FraChakuJyunShiteiBox.Controls.Add(Me.ChkF1Chaku1Umaban4)
        Me.FraChakuJyunShiteiBox.Controls.Add(Me.ChkF1Chaku1Umaban3)
        Me.FraChakuJyunShiteiBox.Controls.Add(Me.ChkF1Chaku1Umaban2)
        Me.FraChakuJyunShiteiBox.Controls.Add(Me.ChkF1Chaku1Umaban1)
        Me.FraChakuJyunShiteiBox.Font = New System.Drawing.Font("游ゴシック", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.FraChakuJyunShiteiBox.ForeColor = System.Drawing.SystemColors.ControlText
        Me.FraChakuJyunShiteiBox.Location = New System.Drawing.Point(12, 12)
        Me.FraChakuJyunShiteiBox.Name = "FraChakuJyunShiteiBox"
        Me.FraChakuJyunShiteiBox.Padding = New System.Windows.Forms.Padding(0)
        Me.FraChakuJyunShiteiBox.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.FraChakuJyunShiteiBox.Size = New System.Drawing.Size(408, 431)
        Me.FraChakuJyunShiteiBox.TabIndex = 0
        Me.FraChakuJyunShiteiBox.TabStop = False
        Me.FraChakuJyunShiteiBox.Text = "フォーメーション１"
        '
        'ChkF1Chaku3Umaban18
        '
        Me.ChkF1Chaku3Umaban18.AutoSize = True
        Me.ChkF1Chaku3Umaban18.BackColor = System.Drawing.SystemColors.Control
        Me.ChkF1Chaku3Umaban18.Cursor = System.Windows.Forms.Cursors.Default
        Me.ChkF1Chaku3Umaban18.Font = New System.Drawing.Font("游ゴシック", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.ChkF1Chaku3Umaban18.ForeColor = System.Drawing.SystemColors.WindowText
        Me.ChkF1Chaku3Umaban18.Location = New System.Drawing.Point(342, 317)
        Me.ChkF1Chaku3Umaban18.Margin = New System.Windows.Forms.Padding(0)
        Me.ChkF1Chaku3Umaban18.Name = "ChkF1Chaku3Umaban18"
        Me.ChkF1Chaku3Umaban18.Padding = New System.Windows.Forms.Padding(5)
        Me.ChkF1Chaku3Umaban18.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.ChkF1Chaku3Umaban18.Size = New System.Drawing.Size(25, 24)
        Me.ChkF1Chaku3Umaban18.TabIndex = 19
        Me.ChkF1Chaku3Umaban18.TabStop = False
        Me.ChkF1Chaku3Umaban18.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.ChkF1Chaku3Umaban18.UseVisualStyleBackColor = False
        '
        'ChkF1Chaku3Umaban17
        '
        Me.ChkF1Chaku3Umaban17.AutoSize = True
        Me.ChkF1Chaku3Umaban17.BackColor = System.Drawing.SystemColors.Control
        Me.ChkF1Chaku3Umaban17.Cursor = System.Windows.Forms.Cursors.Default
        Me.ChkF1Chaku3Umaban17.Font = New System.Drawing.Font("游ゴシック", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.ChkF1Chaku3Umaban17.ForeColor = System.Drawing.SystemColors.WindowText
        Me.ChkF1Chaku3Umaban17.Location = New System.Drawing.Point(342, 285)
        Me.ChkF1Chaku3Umaban17.Margin = New System.Windows.Forms.Padding(0)
        Me.ChkF1Chaku3Umaban17.Name = "ChkF1Chaku3Umaban17"
        Me.ChkF1Chaku3Umaban17.Padding = New System.Windows.Forms.Padding(5)
        Me.ChkF1Chaku3Umaban17.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.ChkF1Chaku3Umaban17.Size = New System.Drawing.Size(25, 24)
        Me.ChkF1Chaku3Umaban17.TabIndex = 20
        Me.ChkF1Chaku3Umaban17.TabStop = False
        Me.ChkF1Chaku3Umaban17.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.ChkF1Chaku3Umaban17.UseVisualStyleBackColor = False
        '
        'ChkF1Chaku3Umaban16
        '
        Me.ChkF1Chaku3Umaban16.AutoSize = True
        Me.ChkF1Chaku3Umaban16.BackColor = System.Drawing.SystemColors.Control
        Me.ChkF1Chaku3Umaban16.Cursor = System.Windows.Forms.Cursors.Default
        Me.ChkF1Chaku3Umaban16.Font = New System.Drawing.Font("游ゴシック", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.ChkF1Chaku3Umaban16.ForeColor = System.Drawing.SystemColors.WindowText
        Me.ChkF1Chaku3Umaban16.Location = New System.Drawing.Point(342, 253)
        Me.ChkF1Chaku3Umaban16.Margin = New System.Windows.Forms.Padding(0)
        Me.ChkF1Chaku3Umaban16.Name = "ChkF1Chaku3Umaban16"
        Me.ChkF1Chaku3Umaban16.Padding = New System.Windows.Forms.Padding(5)
        Me.ChkF1Chaku3Umaban16.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.ChkF1Chaku3Umaban16.Size = New System.Drawing.Size(25, 24)
        Me.ChkF1Chaku3Umaban16.TabIndex = 21
        Me.ChkF1Chaku3Umaban16.TabStop = False
        Me.ChkF1Chaku3Umaban16.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.ChkF1Chaku3Umaban16.UseVisualStyleBackColor = False
        '
        'ChkF1Chaku3Umaban15
        '
        Me.ChkF1Chaku3Umaban15.AutoSize = True
        Me.ChkF1Chaku3Umaban15.BackColor = System.Drawing.SystemColors.Control
        Me.ChkF1Chaku3Umaban15.Cursor = System.Windows.Forms.Cursors.Default
        Me.ChkF1Chaku3Umaban15.Font = New System.Drawing.Font("游ゴシック", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.ChkF1Chaku3Umaban15.ForeColor = System.Drawing.SystemColors.WindowText
        Me.ChkF1Chaku3Umaban15.Location = New System.Drawing.Point(342, 221)
        Me.ChkF1Chaku3Umaban15.Margin = New System.Windows.Forms.Padding(0)
        Me.ChkF1Chaku3Umaban15.Name = "ChkF1Chaku3Umaban15"
        Me.ChkF1Chaku3Umaban15.Padding = New System.Windows.Forms.Padding(5)
        Me.ChkF1Chaku3Umaban15.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.ChkF1Chaku3Umaban15.Size = New System.Drawing.Size(25, 24)
        Me.ChkF1Chaku3Umaban15.TabIndex = 22
        Me.ChkF1Chaku3Umaban15.TabStop = False
        Me.ChkF1Chaku3Umaban15.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.ChkF1Chaku3Umaban15.UseVisualStyleBackColor = False
        '
        'ChkF1Chaku3Umaban14
        '
        Me.ChkF1Chaku3Umaban14.AutoSize = True
        Me.ChkF1Chaku3Umaban14.BackColor = System.Drawing.SystemColors.Control
        Me.ChkF1Chaku3Umaban14.Cursor = System.Windows.Forms.Cursors.Default
        Me.ChkF1Chaku3Umaban14.Font = New System.Drawing.Font("游ゴシック", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.ChkF1Chaku3Umaban14.ForeColor = System.Drawing.SystemColors.WindowText
        Me.ChkF1Chaku3Umaban14.Location = New System.Drawing.Point(342, 189)
        Me.ChkF1Chaku3Umaban14.Margin = New System.Windows.Forms.Padding(0)
        Me.ChkF1Chaku3Umaban14.Name = "ChkF1Chaku3Umaban14"
        Me.ChkF1Chaku3Umaban14.Padding = New System.Windows.Forms.Padding(5)
        Me.ChkF1Chaku3Umaban14.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.ChkF1Chaku3Umaban14.Size = New System.Drawing.Size(25, 24)
        Me.ChkF1Chaku3Umaban14.TabIndex = 23
        Me.ChkF1Chaku3Umaban14.TabStop = False
        Me.ChkF1Chaku3Umaban14.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.ChkF1Chaku3Umaban14.UseVisualStyleBackColor = False
        '
        'ChkF1Chaku3Umaban13
        '
        Me.ChkF1Chaku3Umaban13.AutoSize = True
        Me.ChkF1Chaku3Umaban13.BackColor = System.Drawing.SystemColors.Control
        Me.ChkF1Chaku3Umaban13.Cursor = System.Windows.Forms.Cursors.Default
        Me.ChkF1Chaku3Umaban13.Font = New System.Drawing.Font("游ゴシック", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.ChkF1Chaku3Umaban13.ForeColor = System.Drawing.SystemColors.WindowText
        Me.ChkF1Chaku3Umaban13.Location = New System.Drawing.Point(342, 157)
        Me.ChkF1Chaku3Umaban13.Margin = New System.Windows.Forms.Padding(0)
        Me.ChkF1Chaku3Umaban13.Name = "ChkF1Chaku3Umaban13"
        Me.ChkF1Chaku3Umaban13.Padding = New System.Windows.Forms.Padding(5)
        Me.ChkF1Chaku3Umaban13.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.ChkF1Chaku3Umaban13.Size = New System.Drawing.Size(25, 24)
        Me.ChkF1Chaku3Umaban13.TabIndex = 24
        Me.ChkF1Chaku3Umaban13.TabStop = False
        Me.ChkF1Chaku3Umaban13.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.ChkF1Chaku3Umaban13.UseVisualStyleBackColor = False
        '
        'ChkF1Chaku3Umaban12
        '
        Me.ChkF1Chaku3Umaban12.AutoSize = True
        Me.ChkF1Chaku3Umaban12.BackColor = System.Drawing.SystemColors.Control
        Me.ChkF1Chaku3Umaban12.Cursor = System.Windows.Forms.Cursors.Default
        Me.ChkF1Chaku3Umaban12.Font = New System.Drawing.Font("游ゴシック", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.ChkF1Chaku3Umaban12.ForeColor = System.Drawing.SystemColors.WindowText
        Me.ChkF1Chaku3Umaban12.Location = New System.Drawing.Point(342, 125)
        Me.ChkF1Chaku3Umaban12.Margin = New System.Windows.Forms.Padding(0)
        Me.ChkF1Chaku3Umaban12.Name = "ChkF1Chaku3Umaban12"
        Me.ChkF1Chaku3Umaban12.Padding = New System.Windows.Forms.Padding(5)
        Me.ChkF1Chaku3Umaban12.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.ChkF1Chaku3Umaban12.Size = New System.Drawing.Size(25, 24)
        Me.ChkF1Chaku3Umaban12.TabIndex = 25
        Me.ChkF1Chaku3Umaban12.TabStop = False
        Me.ChkF1Chaku3Umaban12.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.ChkF1Chaku3Umaban12.UseVisualStyleBackColor = False
        '
        'ChkF1Chaku3Umaban11
        '
        Me.ChkF1Chaku3Umaban11.AutoSize = True
        Me.ChkF1Chaku3Umaban11.BackColor = System.Drawing.SystemColors.Control
        Me.ChkF1Chaku3Umaban11.Cursor = System.Windows.Forms.Cursors.Default
        Me.ChkF1Chaku3Umaban11.Font = New System.Drawing.Font("游ゴシック", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.ChkF1Chaku3Umaban11.ForeColor = System.Drawing.SystemColors.WindowText
        Me.ChkF1Chaku3Umaban11.Location = New System.Drawing.Point(342, 93)
        Me.ChkF1Chaku3Umaban11.Margin = New System.Windows.Forms.Padding(0)
        Me.ChkF1Chaku3Umaban11.Name = "ChkF1Chaku3Umaban11"
        Me.ChkF1Chaku3Umaban11.Padding = New System.Windows.Forms.Padding(5)
        Me.ChkF1Chaku3Umaban11.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.ChkF1Chaku3Umaban11.Size = New System.Drawing.Size(25, 24)
        Me.ChkF1Chaku3Umaban11.TabIndex = 26
        Me.ChkF1Chaku3Umaban11.TabStop = False
        Me.ChkF1Chaku3Umaban11.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.ChkF1Chaku3Umaban11.UseVisualStyleBackColor = False
        '
        'ChkF1Chaku3Umaban10
        '
        Me.ChkF1Chaku3Umaban10.AutoSize = True
        Me.ChkF1Chaku3Umaban10.BackColor = System.Drawing.SystemColors.Control
        Me.ChkF1Chaku3Umaban10.Cursor = System.Windows.Forms.Cursors.Default
        InitializeComponentPart2()
        InitializeComponentPart3()
        InitializeComponentPart4()
        InitializeComponentPart5()

    End Sub
#End Region

End Class
