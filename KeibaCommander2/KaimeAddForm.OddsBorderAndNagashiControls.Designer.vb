Partial Class KaimeAddForm
    Inherits System.Windows.Forms.Form

    <System.Diagnostics.DebuggerStepThrough()>
    Private Sub InitializeComponentPart4()

        '
        '_LblOddsHani_3
        '
        Me.LblOddsHani3.Size = New System.Drawing.Size(19, 16)
        Me.LblOddsHani3.TabIndex = 0
        Me.LblOddsHani3.Text = "倍"
        Me.LblOddsHani3.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        '_LblOddsHani_1
        '
        Me.LblOddsHani1.AutoSize = True
        Me.LblOddsHani1.BackColor = System.Drawing.Color.Transparent
        Me.LblOddsHani1.Cursor = System.Windows.Forms.Cursors.Default
        Me.LblOddsHani1.ForeColor = System.Drawing.Color.Black
        Me.LblOddsHani1.Location = New System.Drawing.Point(107, 515)
        Me.LblOddsHani1.Name = "LblOddsHani1"
        Me.LblOddsHani1.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.LblOddsHani1.Size = New System.Drawing.Size(55, 16)
        Me.LblOddsHani1.TabIndex = 0
        Me.LblOddsHani1.Text = "ｵｯｽﾞ範囲"
        Me.LblOddsHani1.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        '_LblOddsHani_2
        '
        Me.LblOddsHani2.AutoSize = True
        Me.LblOddsHani2.BackColor = System.Drawing.Color.Transparent
        Me.LblOddsHani2.Cursor = System.Windows.Forms.Cursors.Default
        Me.LblOddsHani2.ForeColor = System.Drawing.Color.Black
        Me.LblOddsHani2.Location = New System.Drawing.Point(242, 515)
        Me.LblOddsHani2.Name = "LblOddsHani2"
        Me.LblOddsHani2.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.LblOddsHani2.Size = New System.Drawing.Size(19, 16)
        Me.LblOddsHani2.TabIndex = 0
        Me.LblOddsHani2.Text = "～"
        Me.LblOddsHani2.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'cboOddsBorderKaimeKakeshiki
        '
        Me.CboOddsBorderKaimeKakeshiki.BackColor = System.Drawing.SystemColors.Window
        Me.CboOddsBorderKaimeKakeshiki.Cursor = System.Windows.Forms.Cursors.Default
        Me.CboOddsBorderKaimeKakeshiki.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.CboOddsBorderKaimeKakeshiki.ForeColor = System.Drawing.Color.Black
        Me.CboOddsBorderKaimeKakeshiki.Location = New System.Drawing.Point(29, 547)
        Me.CboOddsBorderKaimeKakeshiki.Name = "cboOddsBorderKaimeKakeshiki"
        Me.CboOddsBorderKaimeKakeshiki.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.CboOddsBorderKaimeKakeshiki.Size = New System.Drawing.Size(70, 24)
        Me.CboOddsBorderKaimeKakeshiki.TabIndex = 0
        '
        '_LblOddsBorder_3
        '
        Me.LblOddsBorder3.AutoSize = True
        Me.LblOddsBorder3.BackColor = System.Drawing.Color.Transparent
        Me.LblOddsBorder3.Cursor = System.Windows.Forms.Cursors.Default
        Me.LblOddsBorder3.ForeColor = System.Drawing.Color.Black
        Me.LblOddsBorder3.Location = New System.Drawing.Point(365, 551)
        Me.LblOddsBorder3.Name = "LblOddsBorder3"
        Me.LblOddsBorder3.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.LblOddsBorder3.Size = New System.Drawing.Size(19, 16)
        Me.LblOddsBorder3.TabIndex = 0
        Me.LblOddsBorder3.Text = "点"
        '
        '_LblOddsBorder_2
        '
        Me.LblOddsBorder2.AutoSize = True
        Me.LblOddsBorder2.BackColor = System.Drawing.Color.Transparent
        Me.LblOddsBorder2.Cursor = System.Windows.Forms.Cursors.Default
        Me.LblOddsBorder2.ForeColor = System.Drawing.Color.Black
        Me.LblOddsBorder2.Location = New System.Drawing.Point(242, 551)
        Me.LblOddsBorder2.Name = "LblOddsBorder2"
        Me.LblOddsBorder2.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.LblOddsBorder2.Size = New System.Drawing.Size(43, 16)
        Me.LblOddsBorder2.TabIndex = 0
        Me.LblOddsBorder2.Text = "倍から"
        '
        '_LblOddsBorder_1
        '
        Me.LblOddsBorder1.AutoSize = True
        Me.LblOddsBorder1.BackColor = System.Drawing.Color.Transparent
        Me.LblOddsBorder1.Cursor = System.Windows.Forms.Cursors.Default
        Me.LblOddsBorder1.ForeColor = System.Drawing.Color.Black
        Me.LblOddsBorder1.Location = New System.Drawing.Point(107, 551)
        Me.LblOddsBorder1.Name = "LblOddsBorder1"
        Me.LblOddsBorder1.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.LblOddsBorder1.Size = New System.Drawing.Size(55, 16)
        Me.LblOddsBorder1.TabIndex = 0
        Me.LblOddsBorder1.Text = "オッズが"
        Me.LblOddsBorder1.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'NumericUpDownOddsBorderTensu
        '
        Me.NumericUpDownOddsBorderTensu.Location = New System.Drawing.Point(291, 546)
        Me.NumericUpDownOddsBorderTensu.Maximum = New Decimal(New Integer() {999, 0, 0, 0})
        Me.NumericUpDownOddsBorderTensu.Name = "NumericUpDownOddsBorderTensu"
        Me.NumericUpDownOddsBorderTensu.Size = New System.Drawing.Size(66, 27)
        Me.NumericUpDownOddsBorderTensu.TabIndex = 0
        Me.NumericUpDownOddsBorderTensu.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'NumericUpDownOddsBorderOdds
        '
        Me.NumericUpDownOddsBorderOdds.DecimalPlaces = 1
        Me.NumericUpDownOddsBorderOdds.Location = New System.Drawing.Point(168, 546)
        Me.NumericUpDownOddsBorderOdds.Maximum = New Decimal(New Integer() {99999, 0, 0, 65536})
        Me.NumericUpDownOddsBorderOdds.Name = "NumericUpDownOddsBorderOdds"
        Me.NumericUpDownOddsBorderOdds.Size = New System.Drawing.Size(66, 27)
        Me.NumericUpDownOddsBorderOdds.TabIndex = 0
        Me.NumericUpDownOddsBorderOdds.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'BtnNinkiTenkai
        '
        Me.BtnNinkiTenkai.BackColor = System.Drawing.SystemColors.Control
        Me.BtnNinkiTenkai.Cursor = System.Windows.Forms.Cursors.Default
        Me.BtnNinkiTenkai.Font = New System.Drawing.Font("游ゴシック", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.BtnNinkiTenkai.ForeColor = System.Drawing.SystemColors.ControlText
        Me.BtnNinkiTenkai.Location = New System.Drawing.Point(400, 472)
        Me.BtnNinkiTenkai.Name = "BtnNinkiTenkai"
        Me.BtnNinkiTenkai.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.BtnNinkiTenkai.Size = New System.Drawing.Size(60, 30)
        Me.BtnNinkiTenkai.TabIndex = 0
        Me.BtnNinkiTenkai.Text = "展開"
        Me.BtnNinkiTenkai.UseVisualStyleBackColor = True
        '
        'BtnOddsHaniTenkai
        '
        Me.BtnOddsHaniTenkai.BackColor = System.Drawing.SystemColors.Control
        Me.BtnOddsHaniTenkai.Cursor = System.Windows.Forms.Cursors.Default
        Me.BtnOddsHaniTenkai.Font = New System.Drawing.Font("游ゴシック", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.BtnOddsHaniTenkai.ForeColor = System.Drawing.SystemColors.ControlText
        Me.BtnOddsHaniTenkai.Location = New System.Drawing.Point(400, 508)
        Me.BtnOddsHaniTenkai.Name = "BtnOddsHaniTenkai"
        Me.BtnOddsHaniTenkai.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.BtnOddsHaniTenkai.Size = New System.Drawing.Size(60, 30)
        Me.BtnOddsHaniTenkai.TabIndex = 0
        Me.BtnOddsHaniTenkai.Text = "展開"
        Me.BtnOddsHaniTenkai.UseVisualStyleBackColor = True
        '
        'BtnOddsBorderTenkai
        '
        Me.BtnOddsBorderTenkai.BackColor = System.Drawing.SystemColors.Control
        Me.BtnOddsBorderTenkai.Cursor = System.Windows.Forms.Cursors.Default
        Me.BtnOddsBorderTenkai.Font = New System.Drawing.Font("游ゴシック", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.BtnOddsBorderTenkai.ForeColor = System.Drawing.SystemColors.ControlText
        Me.BtnOddsBorderTenkai.Location = New System.Drawing.Point(400, 544)
        Me.BtnOddsBorderTenkai.Name = "BtnOddsBorderTenkai"
        Me.BtnOddsBorderTenkai.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.BtnOddsBorderTenkai.Size = New System.Drawing.Size(60, 30)
        Me.BtnOddsBorderTenkai.TabIndex = 0
        Me.BtnOddsBorderTenkai.Text = "展開"
        Me.BtnOddsBorderTenkai.UseVisualStyleBackColor = True
        '
        'FraNagashi1
        '
        Me.FraNagashi1.BackColor = System.Drawing.Color.Transparent
        Me.FraNagashi1.Controls.Add(Me.ChkNagashi1Umaban18)
        Me.FraNagashi1.Controls.Add(Me.ChkNagashi1Umaban17)
        Me.FraNagashi1.Controls.Add(Me.ChkNagashi1Umaban16)
        Me.FraNagashi1.Controls.Add(Me.ChkNagashi1Umaban15)
        Me.FraNagashi1.Controls.Add(Me.ChkNagashi1Umaban14)
        Me.FraNagashi1.Controls.Add(Me.ChkNagashi1Umaban13)
        Me.FraNagashi1.Controls.Add(Me.ChkNagashi1Umaban12)
        Me.FraNagashi1.Controls.Add(Me.ChkNagashi1Umaban11)
        Me.FraNagashi1.Controls.Add(Me.ChkNagashi1Umaban10)
        Me.FraNagashi1.Controls.Add(Me.BtnNagashi1Tenkai3RT)
        Me.FraNagashi1.Controls.Add(Me.ChkNagashi1Umaban9)
        Me.FraNagashi1.Controls.Add(Me.ChkNagashi1Umaban8)
        Me.FraNagashi1.Controls.Add(Me.ChkNagashi1Umaban7)
        Me.FraNagashi1.Controls.Add(Me.BtnNagashi1Tenkai2RT)
        Me.FraNagashi1.Controls.Add(Me.ChkNagashi1Umaban6)
        Me.FraNagashi1.Controls.Add(Me.ChkNagashi1Umaban5)
        Me.FraNagashi1.Controls.Add(Me.ChkNagashi1Umaban4)
        Me.FraNagashi1.Controls.Add(Me.ChkNagashi1Umaban3)
        Me.FraNagashi1.Controls.Add(Me.ChkNagashi1Umaban2)
        Me.FraNagashi1.Controls.Add(Me.ChkNagashi1Umaban1)
        Me.FraNagashi1.Font = New System.Drawing.Font("游ゴシック", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.FraNagashi1.ForeColor = System.Drawing.SystemColors.ControlText
        Me.FraNagashi1.Location = New System.Drawing.Point(879, 12)
        Me.FraNagashi1.Name = "FraNagashi1"
        Me.FraNagashi1.Padding = New System.Windows.Forms.Padding(0)
        Me.FraNagashi1.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.FraNagashi1.Size = New System.Drawing.Size(155, 430)
        Me.FraNagashi1.TabIndex = 0
        Me.FraNagashi1.TabStop = False
        Me.FraNagashi1.Text = "１着流し"
        '
        'ChkNagashi1Umaban_18
        '
        Me.ChkNagashi1Umaban18.AutoSize = True
        Me.ChkNagashi1Umaban18.BackColor = System.Drawing.SystemColors.Control
        Me.ChkNagashi1Umaban18.Cursor = System.Windows.Forms.Cursors.Default
        Me.ChkNagashi1Umaban18.Font = New System.Drawing.Font("游ゴシック", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.ChkNagashi1Umaban18.ForeColor = System.Drawing.SystemColors.WindowText
        Me.ChkNagashi1Umaban18.Location = New System.Drawing.Point(77, 288)
        Me.ChkNagashi1Umaban18.Margin = New System.Windows.Forms.Padding(0)
        Me.ChkNagashi1Umaban18.Name = "ChkNagashi1Umaban18"
        Me.ChkNagashi1Umaban18.Padding = New System.Windows.Forms.Padding(5)
        Me.ChkNagashi1Umaban18.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.ChkNagashi1Umaban18.Size = New System.Drawing.Size(25, 24)
        Me.ChkNagashi1Umaban18.TabIndex = 1
        Me.ChkNagashi1Umaban18.TabStop = False
        Me.ChkNagashi1Umaban18.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.ChkNagashi1Umaban18.UseVisualStyleBackColor = False
        '
        'ChkNagashi1Umaban_17
        '
        Me.ChkNagashi1Umaban17.AutoSize = True
        Me.ChkNagashi1Umaban17.BackColor = System.Drawing.SystemColors.Control
        Me.ChkNagashi1Umaban17.Cursor = System.Windows.Forms.Cursors.Default
        Me.ChkNagashi1Umaban17.Font = New System.Drawing.Font("游ゴシック", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.ChkNagashi1Umaban17.ForeColor = System.Drawing.SystemColors.WindowText
        Me.ChkNagashi1Umaban17.Location = New System.Drawing.Point(77, 256)
        Me.ChkNagashi1Umaban17.Margin = New System.Windows.Forms.Padding(0)
        Me.ChkNagashi1Umaban17.Name = "ChkNagashi1Umaban17"
        Me.ChkNagashi1Umaban17.Padding = New System.Windows.Forms.Padding(5)
        Me.ChkNagashi1Umaban17.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.ChkNagashi1Umaban17.Size = New System.Drawing.Size(25, 24)
        Me.ChkNagashi1Umaban17.TabIndex = 2
        Me.ChkNagashi1Umaban17.TabStop = False
        Me.ChkNagashi1Umaban17.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.ChkNagashi1Umaban17.UseVisualStyleBackColor = False
        '
        'ChkNagashi1Umaban_16
        '
        Me.ChkNagashi1Umaban16.AutoSize = True
        Me.ChkNagashi1Umaban16.BackColor = System.Drawing.SystemColors.Control
        Me.ChkNagashi1Umaban16.Cursor = System.Windows.Forms.Cursors.Default
        Me.ChkNagashi1Umaban16.Font = New System.Drawing.Font("游ゴシック", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.ChkNagashi1Umaban16.ForeColor = System.Drawing.SystemColors.WindowText
        Me.ChkNagashi1Umaban16.Location = New System.Drawing.Point(77, 224)
        Me.ChkNagashi1Umaban16.Margin = New System.Windows.Forms.Padding(0)
        Me.ChkNagashi1Umaban16.Name = "ChkNagashi1Umaban16"
        Me.ChkNagashi1Umaban16.Padding = New System.Windows.Forms.Padding(5)
        Me.ChkNagashi1Umaban16.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.ChkNagashi1Umaban16.Size = New System.Drawing.Size(25, 24)
        Me.ChkNagashi1Umaban16.TabIndex = 3
        Me.ChkNagashi1Umaban16.TabStop = False
        Me.ChkNagashi1Umaban16.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.ChkNagashi1Umaban16.UseVisualStyleBackColor = False
        '
        'ChkNagashi1Umaban_15
        '
        Me.ChkNagashi1Umaban15.AutoSize = True
        Me.ChkNagashi1Umaban15.BackColor = System.Drawing.SystemColors.Control
        Me.ChkNagashi1Umaban15.Cursor = System.Windows.Forms.Cursors.Default
        Me.ChkNagashi1Umaban15.Font = New System.Drawing.Font("游ゴシック", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.ChkNagashi1Umaban15.ForeColor = System.Drawing.SystemColors.WindowText
        Me.ChkNagashi1Umaban15.Location = New System.Drawing.Point(77, 192)
        Me.ChkNagashi1Umaban15.Margin = New System.Windows.Forms.Padding(0)
        Me.ChkNagashi1Umaban15.Name = "ChkNagashi1Umaban15"
        Me.ChkNagashi1Umaban15.Padding = New System.Windows.Forms.Padding(5)
        Me.ChkNagashi1Umaban15.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.ChkNagashi1Umaban15.Size = New System.Drawing.Size(25, 24)
        Me.ChkNagashi1Umaban15.TabIndex = 4
        Me.ChkNagashi1Umaban15.TabStop = False
        Me.ChkNagashi1Umaban15.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.ChkNagashi1Umaban15.UseVisualStyleBackColor = False
        '
        'ChkNagashi1Umaban_14
        '
        Me.ChkNagashi1Umaban14.AutoSize = True
        Me.ChkNagashi1Umaban14.BackColor = System.Drawing.SystemColors.Control
        Me.ChkNagashi1Umaban14.Cursor = System.Windows.Forms.Cursors.Default
        Me.ChkNagashi1Umaban14.Font = New System.Drawing.Font("游ゴシック", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.ChkNagashi1Umaban14.ForeColor = System.Drawing.SystemColors.WindowText
        Me.ChkNagashi1Umaban14.Location = New System.Drawing.Point(77, 160)
        Me.ChkNagashi1Umaban14.Margin = New System.Windows.Forms.Padding(0)
        Me.ChkNagashi1Umaban14.Name = "ChkNagashi1Umaban14"
        Me.ChkNagashi1Umaban14.Padding = New System.Windows.Forms.Padding(5)
        Me.ChkNagashi1Umaban14.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.ChkNagashi1Umaban14.Size = New System.Drawing.Size(25, 24)
        Me.ChkNagashi1Umaban14.TabIndex = 5
        Me.ChkNagashi1Umaban14.TabStop = False
        Me.ChkNagashi1Umaban14.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.ChkNagashi1Umaban14.UseVisualStyleBackColor = False
        '
        'ChkNagashi1Umaban_13
        '
        Me.ChkNagashi1Umaban13.AutoSize = True
        Me.ChkNagashi1Umaban13.BackColor = System.Drawing.SystemColors.Control
        Me.ChkNagashi1Umaban13.Cursor = System.Windows.Forms.Cursors.Default
        Me.ChkNagashi1Umaban13.Font = New System.Drawing.Font("游ゴシック", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.ChkNagashi1Umaban13.ForeColor = System.Drawing.SystemColors.WindowText
        Me.ChkNagashi1Umaban13.Location = New System.Drawing.Point(77, 128)
        Me.ChkNagashi1Umaban13.Margin = New System.Windows.Forms.Padding(0)
        Me.ChkNagashi1Umaban13.Name = "ChkNagashi1Umaban13"
        Me.ChkNagashi1Umaban13.Padding = New System.Windows.Forms.Padding(5)
        Me.ChkNagashi1Umaban13.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.ChkNagashi1Umaban13.Size = New System.Drawing.Size(25, 24)
        Me.ChkNagashi1Umaban13.TabIndex = 6
        Me.ChkNagashi1Umaban13.TabStop = False
        Me.ChkNagashi1Umaban13.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.ChkNagashi1Umaban13.UseVisualStyleBackColor = False
        '
        'ChkNagashi1Umaban_12
        '
        Me.ChkNagashi1Umaban12.AutoSize = True
        Me.ChkNagashi1Umaban12.BackColor = System.Drawing.SystemColors.Control
        Me.ChkNagashi1Umaban12.Cursor = System.Windows.Forms.Cursors.Default
        Me.ChkNagashi1Umaban12.Font = New System.Drawing.Font("游ゴシック", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.ChkNagashi1Umaban12.ForeColor = System.Drawing.SystemColors.WindowText
        Me.ChkNagashi1Umaban12.Location = New System.Drawing.Point(77, 96)
        Me.ChkNagashi1Umaban12.Margin = New System.Windows.Forms.Padding(0)
        Me.ChkNagashi1Umaban12.Name = "ChkNagashi1Umaban12"
        Me.ChkNagashi1Umaban12.Padding = New System.Windows.Forms.Padding(5)
        Me.ChkNagashi1Umaban12.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.ChkNagashi1Umaban12.Size = New System.Drawing.Size(25, 24)
        Me.ChkNagashi1Umaban12.TabIndex = 7
        Me.ChkNagashi1Umaban12.TabStop = False
        Me.ChkNagashi1Umaban12.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.ChkNagashi1Umaban12.UseVisualStyleBackColor = False
        '
        'ChkNagashi1Umaban_11
        '
        Me.ChkNagashi1Umaban11.AutoSize = True
        Me.ChkNagashi1Umaban11.BackColor = System.Drawing.SystemColors.Control
        Me.ChkNagashi1Umaban11.Cursor = System.Windows.Forms.Cursors.Default
        Me.ChkNagashi1Umaban11.Font = New System.Drawing.Font("游ゴシック", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.ChkNagashi1Umaban11.ForeColor = System.Drawing.SystemColors.WindowText
        Me.ChkNagashi1Umaban11.Location = New System.Drawing.Point(77, 64)
        Me.ChkNagashi1Umaban11.Margin = New System.Windows.Forms.Padding(0)
        Me.ChkNagashi1Umaban11.Name = "ChkNagashi1Umaban11"
        Me.ChkNagashi1Umaban11.Padding = New System.Windows.Forms.Padding(5)
        Me.ChkNagashi1Umaban11.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.ChkNagashi1Umaban11.Size = New System.Drawing.Size(25, 24)
        Me.ChkNagashi1Umaban11.TabIndex = 8
        Me.ChkNagashi1Umaban11.TabStop = False
        Me.ChkNagashi1Umaban11.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.ChkNagashi1Umaban11.UseVisualStyleBackColor = False
        '
        'ChkNagashi1Umaban_10
        '
        Me.ChkNagashi1Umaban10.AutoSize = True
        Me.ChkNagashi1Umaban10.BackColor = System.Drawing.SystemColors.Control
        Me.ChkNagashi1Umaban10.Cursor = System.Windows.Forms.Cursors.Default
        Me.ChkNagashi1Umaban10.Font = New System.Drawing.Font("游ゴシック", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.ChkNagashi1Umaban10.ForeColor = System.Drawing.SystemColors.WindowText
        Me.ChkNagashi1Umaban10.Location = New System.Drawing.Point(77, 32)
        Me.ChkNagashi1Umaban10.Margin = New System.Windows.Forms.Padding(0)
        Me.ChkNagashi1Umaban10.Name = "ChkNagashi1Umaban10"
        Me.ChkNagashi1Umaban10.Padding = New System.Windows.Forms.Padding(5)
        Me.ChkNagashi1Umaban10.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.ChkNagashi1Umaban10.Size = New System.Drawing.Size(25, 24)
        Me.ChkNagashi1Umaban10.TabIndex = 9
        Me.ChkNagashi1Umaban10.TabStop = False
        Me.ChkNagashi1Umaban10.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.ChkNagashi1Umaban10.UseVisualStyleBackColor = False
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
        Me.BtnNagashi1Tenkai3RT.TabIndex = 0
        Me.BtnNagashi1Tenkai3RT.Text = "３連単展開"
        Me.BtnNagashi1Tenkai3RT.UseVisualStyleBackColor = True
        '
        'ChkNagashi1Umaban_9
        '
        Me.ChkNagashi1Umaban9.AutoSize = True
        Me.ChkNagashi1Umaban9.BackColor = System.Drawing.SystemColors.Control
        Me.ChkNagashi1Umaban9.Cursor = System.Windows.Forms.Cursors.Default
        Me.ChkNagashi1Umaban9.Font = New System.Drawing.Font("游ゴシック", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.ChkNagashi1Umaban9.ForeColor = System.Drawing.SystemColors.WindowText
        Me.ChkNagashi1Umaban9.Location = New System.Drawing.Point(12, 288)
        Me.ChkNagashi1Umaban9.Margin = New System.Windows.Forms.Padding(0)
        Me.ChkNagashi1Umaban9.Name = "ChkNagashi1Umaban9"
        Me.ChkNagashi1Umaban9.Padding = New System.Windows.Forms.Padding(5)
        Me.ChkNagashi1Umaban9.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.ChkNagashi1Umaban9.Size = New System.Drawing.Size(25, 24)
        Me.ChkNagashi1Umaban9.TabIndex = 0
        Me.ChkNagashi1Umaban9.TabStop = False
        Me.ChkNagashi1Umaban9.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.ChkNagashi1Umaban9.UseVisualStyleBackColor = False
        '
        'ChkNagashi1Umaban_8
        '
        Me.ChkNagashi1Umaban8.AutoSize = True
        Me.ChkNagashi1Umaban8.BackColor = System.Drawing.SystemColors.Control
        Me.ChkNagashi1Umaban8.Cursor = System.Windows.Forms.Cursors.Default
        Me.ChkNagashi1Umaban8.Font = New System.Drawing.Font("游ゴシック", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.ChkNagashi1Umaban8.ForeColor = System.Drawing.SystemColors.WindowText
        Me.ChkNagashi1Umaban8.Location = New System.Drawing.Point(12, 256)
        Me.ChkNagashi1Umaban8.Margin = New System.Windows.Forms.Padding(0)
        Me.ChkNagashi1Umaban8.Name = "ChkNagashi1Umaban8"
        Me.ChkNagashi1Umaban8.Padding = New System.Windows.Forms.Padding(5)
        Me.ChkNagashi1Umaban8.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.ChkNagashi1Umaban8.Size = New System.Drawing.Size(25, 24)
        Me.ChkNagashi1Umaban8.TabIndex = 0
        Me.ChkNagashi1Umaban8.TabStop = False
        Me.ChkNagashi1Umaban8.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.ChkNagashi1Umaban8.UseVisualStyleBackColor = False
        '
        'ChkNagashi1Umaban_7
        '
        Me.ChkNagashi1Umaban7.AutoSize = True
        Me.ChkNagashi1Umaban7.BackColor = System.Drawing.SystemColors.Control
        Me.ChkNagashi1Umaban7.Cursor = System.Windows.Forms.Cursors.Default
        Me.ChkNagashi1Umaban7.Font = New System.Drawing.Font("游ゴシック", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.ChkNagashi1Umaban7.ForeColor = System.Drawing.SystemColors.WindowText
        Me.ChkNagashi1Umaban7.Location = New System.Drawing.Point(12, 224)
        Me.ChkNagashi1Umaban7.Margin = New System.Windows.Forms.Padding(0)
        Me.ChkNagashi1Umaban7.Name = "ChkNagashi1Umaban7"
        Me.ChkNagashi1Umaban7.Padding = New System.Windows.Forms.Padding(5)
        Me.ChkNagashi1Umaban7.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.ChkNagashi1Umaban7.Size = New System.Drawing.Size(25, 24)
        Me.ChkNagashi1Umaban7.TabIndex = 0
        Me.ChkNagashi1Umaban7.TabStop = False
        Me.ChkNagashi1Umaban7.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.ChkNagashi1Umaban7.UseVisualStyleBackColor = False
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
        Me.BtnNagashi1Tenkai2RT.TabIndex = 0
        Me.BtnNagashi1Tenkai2RT.Text = "馬単展開"
        Me.BtnNagashi1Tenkai2RT.UseVisualStyleBackColor = True
        '
        'ChkNagashi1Umaban_6
        '
        Me.ChkNagashi1Umaban6.AutoSize = True
        Me.ChkNagashi1Umaban6.BackColor = System.Drawing.SystemColors.Control
        Me.ChkNagashi1Umaban6.Cursor = System.Windows.Forms.Cursors.Default
        Me.ChkNagashi1Umaban6.Font = New System.Drawing.Font("游ゴシック", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.ChkNagashi1Umaban6.ForeColor = System.Drawing.SystemColors.WindowText
        Me.ChkNagashi1Umaban6.Location = New System.Drawing.Point(12, 192)
        Me.ChkNagashi1Umaban6.Margin = New System.Windows.Forms.Padding(0)
        Me.ChkNagashi1Umaban6.Name = "ChkNagashi1Umaban6"
        Me.ChkNagashi1Umaban6.Padding = New System.Windows.Forms.Padding(5)
        Me.ChkNagashi1Umaban6.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.ChkNagashi1Umaban6.Size = New System.Drawing.Size(25, 24)
        Me.ChkNagashi1Umaban6.TabIndex = 0
        Me.ChkNagashi1Umaban6.TabStop = False
        Me.ChkNagashi1Umaban6.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.ChkNagashi1Umaban6.UseVisualStyleBackColor = False
        '
        'ChkNagashi1Umaban_5
        '
        Me.ChkNagashi1Umaban5.AutoSize = True
        Me.ChkNagashi1Umaban5.BackColor = System.Drawing.SystemColors.Control
        Me.ChkNagashi1Umaban5.Cursor = System.Windows.Forms.Cursors.Default
        Me.ChkNagashi1Umaban5.Font = New System.Drawing.Font("游ゴシック", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.ChkNagashi1Umaban5.ForeColor = System.Drawing.SystemColors.WindowText
        Me.ChkNagashi1Umaban5.Location = New System.Drawing.Point(12, 160)
        Me.ChkNagashi1Umaban5.Margin = New System.Windows.Forms.Padding(0)
        Me.ChkNagashi1Umaban5.Name = "ChkNagashi1Umaban5"
        Me.ChkNagashi1Umaban5.Padding = New System.Windows.Forms.Padding(5)
        Me.ChkNagashi1Umaban5.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.ChkNagashi1Umaban5.Size = New System.Drawing.Size(25, 24)
        Me.ChkNagashi1Umaban5.TabIndex = 0
        Me.ChkNagashi1Umaban5.TabStop = False
        Me.ChkNagashi1Umaban5.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.ChkNagashi1Umaban5.UseVisualStyleBackColor = False
        '
        'ChkNagashi1Umaban_4
        '
        Me.ChkNagashi1Umaban4.AutoSize = True
        Me.ChkNagashi1Umaban4.BackColor = System.Drawing.SystemColors.Control
        Me.ChkNagashi1Umaban4.Cursor = System.Windows.Forms.Cursors.Default
        Me.ChkNagashi1Umaban4.Font = New System.Drawing.Font("游ゴシック", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.ChkNagashi1Umaban4.ForeColor = System.Drawing.SystemColors.WindowText
        Me.ChkNagashi1Umaban4.Location = New System.Drawing.Point(12, 128)
        Me.ChkNagashi1Umaban4.Margin = New System.Windows.Forms.Padding(0)
        Me.ChkNagashi1Umaban4.Name = "ChkNagashi1Umaban4"
        Me.ChkNagashi1Umaban4.Padding = New System.Windows.Forms.Padding(5)
        Me.ChkNagashi1Umaban4.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.ChkNagashi1Umaban4.Size = New System.Drawing.Size(25, 24)
        Me.ChkNagashi1Umaban4.TabIndex = 0
        Me.ChkNagashi1Umaban4.TabStop = False
        Me.ChkNagashi1Umaban4.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.ChkNagashi1Umaban4.UseVisualStyleBackColor = False
        '
        'ChkNagashi1Umaban_3
        '
        Me.ChkNagashi1Umaban3.AutoSize = True
        Me.ChkNagashi1Umaban3.BackColor = System.Drawing.SystemColors.Control
        Me.ChkNagashi1Umaban3.Cursor = System.Windows.Forms.Cursors.Default
        Me.ChkNagashi1Umaban3.Font = New System.Drawing.Font("游ゴシック", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.ChkNagashi1Umaban3.ForeColor = System.Drawing.SystemColors.WindowText
        Me.ChkNagashi1Umaban3.Location = New System.Drawing.Point(12, 96)
        Me.ChkNagashi1Umaban3.Margin = New System.Windows.Forms.Padding(0)
        Me.ChkNagashi1Umaban3.Name = "ChkNagashi1Umaban3"
        Me.ChkNagashi1Umaban3.Padding = New System.Windows.Forms.Padding(5)
        Me.ChkNagashi1Umaban3.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.ChkNagashi1Umaban3.Size = New System.Drawing.Size(25, 24)
        Me.ChkNagashi1Umaban3.TabIndex = 0
        Me.ChkNagashi1Umaban3.TabStop = False
        Me.ChkNagashi1Umaban3.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.ChkNagashi1Umaban3.UseVisualStyleBackColor = False
        '
        'ChkNagashi1Umaban_2
        '
        Me.ChkNagashi1Umaban2.AutoSize = True
        Me.ChkNagashi1Umaban2.BackColor = System.Drawing.SystemColors.Control
        Me.ChkNagashi1Umaban2.Cursor = System.Windows.Forms.Cursors.Default
        Me.ChkNagashi1Umaban2.Font = New System.Drawing.Font("游ゴシック", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.ChkNagashi1Umaban2.ForeColor = System.Drawing.SystemColors.WindowText
        Me.ChkNagashi1Umaban2.Location = New System.Drawing.Point(12, 64)
        Me.ChkNagashi1Umaban2.Margin = New System.Windows.Forms.Padding(0)
        Me.ChkNagashi1Umaban2.Name = "ChkNagashi1Umaban2"
        Me.ChkNagashi1Umaban2.Padding = New System.Windows.Forms.Padding(5)
        Me.ChkNagashi1Umaban2.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.ChkNagashi1Umaban2.Size = New System.Drawing.Size(25, 24)
        Me.ChkNagashi1Umaban2.TabIndex = 0
        Me.ChkNagashi1Umaban2.TabStop = False
        Me.ChkNagashi1Umaban2.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.ChkNagashi1Umaban2.UseVisualStyleBackColor = False
        '
        'ChkNagashi1Umaban_1
        '
        Me.ChkNagashi1Umaban1.AutoSize = True
        Me.ChkNagashi1Umaban1.BackColor = System.Drawing.SystemColors.Control
        Me.ChkNagashi1Umaban1.Cursor = System.Windows.Forms.Cursors.Default
        Me.ChkNagashi1Umaban1.Font = New System.Drawing.Font("游ゴシック", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.ChkNagashi1Umaban1.ForeColor = System.Drawing.SystemColors.WindowText
        Me.ChkNagashi1Umaban1.Location = New System.Drawing.Point(12, 32)
        Me.ChkNagashi1Umaban1.Margin = New System.Windows.Forms.Padding(0)
        Me.ChkNagashi1Umaban1.Name = "ChkNagashi1Umaban1"
        Me.ChkNagashi1Umaban1.Padding = New System.Windows.Forms.Padding(5)
        Me.ChkNagashi1Umaban1.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.ChkNagashi1Umaban1.Size = New System.Drawing.Size(25, 24)
        Me.ChkNagashi1Umaban1.TabIndex = 0
        Me.ChkNagashi1Umaban1.TabStop = False
        Me.ChkNagashi1Umaban1.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.ChkNagashi1Umaban1.UseVisualStyleBackColor = False
        '
        'FraNagashi2
        '
        Me.FraNagashi2.BackColor = System.Drawing.Color.Transparent
        Me.FraNagashi2.Controls.Add(Me.ChkNagashi2Umaban18)
        Me.FraNagashi2.Controls.Add(Me.ChkNagashi2Umaban17)
        Me.FraNagashi2.Controls.Add(Me.ChkNagashi2Umaban16)
        Me.FraNagashi2.Controls.Add(Me.ChkNagashi2Umaban15)
        Me.FraNagashi2.Controls.Add(Me.ChkNagashi2Umaban14)
        Me.FraNagashi2.Controls.Add(Me.ChkNagashi2Umaban13)
        Me.FraNagashi2.Controls.Add(Me.ChkNagashi2Umaban12)
        Me.FraNagashi2.Controls.Add(Me.ChkNagashi2Umaban11)
        Me.FraNagashi2.Controls.Add(Me.ChkNagashi2Umaban10)
        Me.FraNagashi2.Controls.Add(Me.BtnNagashi2Tenkai3RT)
        Me.FraNagashi2.Controls.Add(Me.ChkNagashi2Umaban9)
        Me.FraNagashi2.Controls.Add(Me.ChkNagashi2Umaban8)
        Me.FraNagashi2.Controls.Add(Me.ChkNagashi2Umaban7)
        Me.FraNagashi2.Controls.Add(Me.BtnNagashi2Tenkai2RT)
        Me.FraNagashi2.Controls.Add(Me.ChkNagashi2Umaban6)
        Me.FraNagashi2.Controls.Add(Me.ChkNagashi2Umaban5)
        Me.FraNagashi2.Controls.Add(Me.ChkNagashi2Umaban4)
        Me.FraNagashi2.Controls.Add(Me.ChkNagashi2Umaban3)
        Me.FraNagashi2.Controls.Add(Me.ChkNagashi2Umaban2)
        Me.FraNagashi2.Controls.Add(Me.ChkNagashi2Umaban1)
        Me.FraNagashi2.Font = New System.Drawing.Font("游ゴシック", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.FraNagashi2.ForeColor = System.Drawing.SystemColors.ControlText
        Me.FraNagashi2.Location = New System.Drawing.Point(1042, 12)
        Me.FraNagashi2.Name = "FraNagashi2"
        Me.FraNagashi2.Padding = New System.Windows.Forms.Padding(0)
        Me.FraNagashi2.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.FraNagashi2.Size = New System.Drawing.Size(155, 430)
        Me.FraNagashi2.TabIndex = 0
        Me.FraNagashi2.TabStop = False
        Me.FraNagashi2.Text = "２着流し"
        '
        'ChkNagashi2Umaban_18
        '
        Me.ChkNagashi2Umaban18.AutoSize = True
        Me.ChkNagashi2Umaban18.BackColor = System.Drawing.SystemColors.Control
        Me.ChkNagashi2Umaban18.Cursor = System.Windows.Forms.Cursors.Default
        Me.ChkNagashi2Umaban18.Font = New System.Drawing.Font("游ゴシック", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.ChkNagashi2Umaban18.ForeColor = System.Drawing.SystemColors.WindowText
        Me.ChkNagashi2Umaban18.Location = New System.Drawing.Point(77, 290)
        Me.ChkNagashi2Umaban18.Margin = New System.Windows.Forms.Padding(0)
        Me.ChkNagashi2Umaban18.Name = "ChkNagashi2Umaban18"
        Me.ChkNagashi2Umaban18.Padding = New System.Windows.Forms.Padding(5)
        Me.ChkNagashi2Umaban18.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.ChkNagashi2Umaban18.Size = New System.Drawing.Size(25, 24)
        Me.ChkNagashi2Umaban18.TabIndex = 1
        Me.ChkNagashi2Umaban18.TabStop = False
        Me.ChkNagashi2Umaban18.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.ChkNagashi2Umaban18.UseVisualStyleBackColor = False
        '
        'ChkNagashi2Umaban_17
        '
        Me.ChkNagashi2Umaban17.AutoSize = True
        Me.ChkNagashi2Umaban17.BackColor = System.Drawing.SystemColors.Control
        Me.ChkNagashi2Umaban17.Cursor = System.Windows.Forms.Cursors.Default
        Me.ChkNagashi2Umaban17.Font = New System.Drawing.Font("游ゴシック", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.ChkNagashi2Umaban17.ForeColor = System.Drawing.SystemColors.WindowText
        Me.ChkNagashi2Umaban17.Location = New System.Drawing.Point(77, 258)
        Me.ChkNagashi2Umaban17.Margin = New System.Windows.Forms.Padding(0)
        Me.ChkNagashi2Umaban17.Name = "ChkNagashi2Umaban17"
        Me.ChkNagashi2Umaban17.Padding = New System.Windows.Forms.Padding(5)
        Me.ChkNagashi2Umaban17.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.ChkNagashi2Umaban17.Size = New System.Drawing.Size(25, 24)
        Me.ChkNagashi2Umaban17.TabIndex = 2
        Me.ChkNagashi2Umaban17.TabStop = False
        Me.ChkNagashi2Umaban17.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.ChkNagashi2Umaban17.UseVisualStyleBackColor = False
        '
        'ChkNagashi2Umaban_16
        '
        Me.ChkNagashi2Umaban16.AutoSize = True
        Me.ChkNagashi2Umaban16.BackColor = System.Drawing.SystemColors.Control
        Me.ChkNagashi2Umaban16.Cursor = System.Windows.Forms.Cursors.Default
        Me.ChkNagashi2Umaban16.Font = New System.Drawing.Font("游ゴシック", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.ChkNagashi2Umaban16.ForeColor = System.Drawing.SystemColors.WindowText
        Me.ChkNagashi2Umaban16.Location = New System.Drawing.Point(77, 226)
        Me.ChkNagashi2Umaban16.Margin = New System.Windows.Forms.Padding(0)
        Me.ChkNagashi2Umaban16.Name = "ChkNagashi2Umaban16"
        Me.ChkNagashi2Umaban16.Padding = New System.Windows.Forms.Padding(5)
        Me.ChkNagashi2Umaban16.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.ChkNagashi2Umaban16.Size = New System.Drawing.Size(25, 24)
        Me.ChkNagashi2Umaban16.TabIndex = 3
        Me.ChkNagashi2Umaban16.TabStop = False
        Me.ChkNagashi2Umaban16.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.ChkNagashi2Umaban16.UseVisualStyleBackColor = False
        '
        'ChkNagashi2Umaban_15
        '
        Me.ChkNagashi2Umaban15.AutoSize = True
        Me.ChkNagashi2Umaban15.BackColor = System.Drawing.SystemColors.Control
        Me.ChkNagashi2Umaban15.Cursor = System.Windows.Forms.Cursors.Default
        Me.ChkNagashi2Umaban15.Font = New System.Drawing.Font("游ゴシック", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.ChkNagashi2Umaban15.ForeColor = System.Drawing.SystemColors.WindowText
        Me.ChkNagashi2Umaban15.Location = New System.Drawing.Point(77, 194)
        Me.ChkNagashi2Umaban15.Margin = New System.Windows.Forms.Padding(0)
        Me.ChkNagashi2Umaban15.Name = "ChkNagashi2Umaban15"
        Me.ChkNagashi2Umaban15.Padding = New System.Windows.Forms.Padding(5)
        Me.ChkNagashi2Umaban15.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.ChkNagashi2Umaban15.Size = New System.Drawing.Size(25, 24)
        Me.ChkNagashi2Umaban15.TabIndex = 4
        Me.ChkNagashi2Umaban15.TabStop = False
        Me.ChkNagashi2Umaban15.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.ChkNagashi2Umaban15.UseVisualStyleBackColor = False
        '
        'ChkNagashi2Umaban_14
        '
        Me.ChkNagashi2Umaban14.AutoSize = True
        Me.ChkNagashi2Umaban14.BackColor = System.Drawing.SystemColors.Control
        Me.ChkNagashi2Umaban14.Cursor = System.Windows.Forms.Cursors.Default
        Me.ChkNagashi2Umaban14.Font = New System.Drawing.Font("游ゴシック", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.ChkNagashi2Umaban14.ForeColor = System.Drawing.SystemColors.WindowText
        Me.ChkNagashi2Umaban14.Location = New System.Drawing.Point(77, 162)
        Me.ChkNagashi2Umaban14.Margin = New System.Windows.Forms.Padding(0)
        Me.ChkNagashi2Umaban14.Name = "ChkNagashi2Umaban14"
        Me.ChkNagashi2Umaban14.Padding = New System.Windows.Forms.Padding(5)
        Me.ChkNagashi2Umaban14.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.ChkNagashi2Umaban14.Size = New System.Drawing.Size(25, 24)
        Me.ChkNagashi2Umaban14.TabIndex = 5
        Me.ChkNagashi2Umaban14.TabStop = False
        Me.ChkNagashi2Umaban14.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.ChkNagashi2Umaban14.UseVisualStyleBackColor = False
        '
        'ChkNagashi2Umaban_13
        '
        Me.ChkNagashi2Umaban13.AutoSize = True
        Me.ChkNagashi2Umaban13.BackColor = System.Drawing.SystemColors.Control
        Me.ChkNagashi2Umaban13.Cursor = System.Windows.Forms.Cursors.Default
        Me.ChkNagashi2Umaban13.Font = New System.Drawing.Font("游ゴシック", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.ChkNagashi2Umaban13.ForeColor = System.Drawing.SystemColors.WindowText
        Me.ChkNagashi2Umaban13.Location = New System.Drawing.Point(77, 130)
        Me.ChkNagashi2Umaban13.Margin = New System.Windows.Forms.Padding(0)
        Me.ChkNagashi2Umaban13.Name = "ChkNagashi2Umaban13"
        Me.ChkNagashi2Umaban13.Padding = New System.Windows.Forms.Padding(5)
        Me.ChkNagashi2Umaban13.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.ChkNagashi2Umaban13.Size = New System.Drawing.Size(25, 24)
        Me.ChkNagashi2Umaban13.TabIndex = 6
        Me.ChkNagashi2Umaban13.TabStop = False
        Me.ChkNagashi2Umaban13.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.ChkNagashi2Umaban13.UseVisualStyleBackColor = False
        '
        'ChkNagashi2Umaban_12
        '
        Me.ChkNagashi2Umaban12.AutoSize = True
        Me.ChkNagashi2Umaban12.BackColor = System.Drawing.SystemColors.Control
        Me.ChkNagashi2Umaban12.Cursor = System.Windows.Forms.Cursors.Default
        Me.ChkNagashi2Umaban12.Font = New System.Drawing.Font("游ゴシック", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.ChkNagashi2Umaban12.ForeColor = System.Drawing.SystemColors.WindowText
        Me.ChkNagashi2Umaban12.Location = New System.Drawing.Point(77, 98)
        Me.ChkNagashi2Umaban12.Margin = New System.Windows.Forms.Padding(0)
        Me.ChkNagashi2Umaban12.Name = "ChkNagashi2Umaban12"
        Me.ChkNagashi2Umaban12.Padding = New System.Windows.Forms.Padding(5)
        Me.ChkNagashi2Umaban12.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.ChkNagashi2Umaban12.Size = New System.Drawing.Size(25, 24)
        Me.ChkNagashi2Umaban12.TabIndex = 7
        Me.ChkNagashi2Umaban12.TabStop = False
        Me.ChkNagashi2Umaban12.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.ChkNagashi2Umaban12.UseVisualStyleBackColor = False
        '
        'ChkNagashi2Umaban_11
        '
        Me.ChkNagashi2Umaban11.AutoSize = True
        Me.ChkNagashi2Umaban11.BackColor = System.Drawing.SystemColors.Control
        Me.ChkNagashi2Umaban11.Cursor = System.Windows.Forms.Cursors.Default
        Me.ChkNagashi2Umaban11.Font = New System.Drawing.Font("游ゴシック", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.ChkNagashi2Umaban11.ForeColor = System.Drawing.SystemColors.WindowText
        Me.ChkNagashi2Umaban11.Location = New System.Drawing.Point(77, 66)
        Me.ChkNagashi2Umaban11.Margin = New System.Windows.Forms.Padding(0)
        Me.ChkNagashi2Umaban11.Name = "ChkNagashi2Umaban11"
        Me.ChkNagashi2Umaban11.Padding = New System.Windows.Forms.Padding(5)
        Me.ChkNagashi2Umaban11.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.ChkNagashi2Umaban11.Size = New System.Drawing.Size(25, 24)
        Me.ChkNagashi2Umaban11.TabIndex = 8
        Me.ChkNagashi2Umaban11.TabStop = False
        Me.ChkNagashi2Umaban11.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.ChkNagashi2Umaban11.UseVisualStyleBackColor = False
        '
        'ChkNagashi2Umaban_10
        '
        Me.ChkNagashi2Umaban10.AutoSize = True
        Me.ChkNagashi2Umaban10.BackColor = System.Drawing.SystemColors.Control
        Me.ChkNagashi2Umaban10.Cursor = System.Windows.Forms.Cursors.Default
        Me.ChkNagashi2Umaban10.Font = New System.Drawing.Font("游ゴシック", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.ChkNagashi2Umaban10.ForeColor = System.Drawing.SystemColors.WindowText
        Me.ChkNagashi2Umaban10.Location = New System.Drawing.Point(77, 34)
        Me.ChkNagashi2Umaban10.Margin = New System.Windows.Forms.Padding(0)
        Me.ChkNagashi2Umaban10.Name = "ChkNagashi2Umaban10"
        Me.ChkNagashi2Umaban10.Padding = New System.Windows.Forms.Padding(5)
        Me.ChkNagashi2Umaban10.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.ChkNagashi2Umaban10.Size = New System.Drawing.Size(25, 24)
        Me.ChkNagashi2Umaban10.TabIndex = 9
        Me.ChkNagashi2Umaban10.TabStop = False
        Me.ChkNagashi2Umaban10.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.ChkNagashi2Umaban10.UseVisualStyleBackColor = False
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
        Me.BtnNagashi2Tenkai3RT.TabIndex = 0
        Me.BtnNagashi2Tenkai3RT.Text = "３連単展開"
        Me.BtnNagashi2Tenkai3RT.UseVisualStyleBackColor = True
        '
        'ChkNagashi2Umaban_9
        '
        Me.ChkNagashi2Umaban9.AutoSize = True
        Me.ChkNagashi2Umaban9.BackColor = System.Drawing.SystemColors.Control
        Me.ChkNagashi2Umaban9.Cursor = System.Windows.Forms.Cursors.Default
        Me.ChkNagashi2Umaban9.Font = New System.Drawing.Font("游ゴシック", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.ChkNagashi2Umaban9.ForeColor = System.Drawing.SystemColors.WindowText
        Me.ChkNagashi2Umaban9.Location = New System.Drawing.Point(12, 288)
        Me.ChkNagashi2Umaban9.Margin = New System.Windows.Forms.Padding(0)
        Me.ChkNagashi2Umaban9.Name = "ChkNagashi2Umaban9"
        Me.ChkNagashi2Umaban9.Padding = New System.Windows.Forms.Padding(5)
        Me.ChkNagashi2Umaban9.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.ChkNagashi2Umaban9.Size = New System.Drawing.Size(25, 24)
        Me.ChkNagashi2Umaban9.TabIndex = 0
        Me.ChkNagashi2Umaban9.TabStop = False
        Me.ChkNagashi2Umaban9.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.ChkNagashi2Umaban9.UseVisualStyleBackColor = False
        '
        'ChkNagashi2Umaban_8
        '
        Me.ChkNagashi2Umaban8.AutoSize = True
        Me.ChkNagashi2Umaban8.BackColor = System.Drawing.SystemColors.Control
        Me.ChkNagashi2Umaban8.Cursor = System.Windows.Forms.Cursors.Default
        Me.ChkNagashi2Umaban8.Font = New System.Drawing.Font("游ゴシック", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.ChkNagashi2Umaban8.ForeColor = System.Drawing.SystemColors.WindowText
        Me.ChkNagashi2Umaban8.Location = New System.Drawing.Point(12, 256)
        Me.ChkNagashi2Umaban8.Margin = New System.Windows.Forms.Padding(0)
    End Sub
End Class
