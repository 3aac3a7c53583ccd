Partial Class KaimeAddForm
    Inherits System.Windows.Forms.Form

    'メモ: 以下のプロシージャは Windows フォーム デザイナーで必要です。
    'Windows フォーム デザイナーを使用して変更できます。  
    'コード エディターを使って変更しないでください。
    <System.Diagnostics.DebuggerStepThrough()>
    Private Sub InitializeComponentPart3()
        Me.ChkF1Chaku1Umaban2.Location = New System.Drawing.Point(17, 92)
        Me.ChkF1Chaku1Umaban2.Margin = New System.Windows.Forms.Padding(0)
        Me.ChkF1Chaku1Umaban2.Name = "ChkF1Chaku1Umaban2"
        Me.ChkF1Chaku1Umaban2.Padding = New System.Windows.Forms.Padding(5)
        Me.ChkF1Chaku1Umaban2.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.ChkF1Chaku1Umaban2.Size = New System.Drawing.Size(25, 24)
        Me.ChkF1Chaku1Umaban2.TabIndex = 0
        Me.ChkF1Chaku1Umaban2.TabStop = False
        Me.ChkF1Chaku1Umaban2.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.ChkF1Chaku1Umaban2.UseVisualStyleBackColor = False
        '
        'ChkF1Chaku1Umaban1
        '
        Me.ChkF1Chaku1Umaban1.AutoSize = True
        Me.ChkF1Chaku1Umaban1.BackColor = System.Drawing.SystemColors.Control
        Me.ChkF1Chaku1Umaban1.Cursor = System.Windows.Forms.Cursors.Default
        Me.ChkF1Chaku1Umaban1.Font = New System.Drawing.Font("游ゴシック", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.ChkF1Chaku1Umaban1.ForeColor = System.Drawing.SystemColors.WindowText
        Me.ChkF1Chaku1Umaban1.Location = New System.Drawing.Point(17, 60)
        Me.ChkF1Chaku1Umaban1.Margin = New System.Windows.Forms.Padding(0)
        Me.ChkF1Chaku1Umaban1.Name = "ChkF1Chaku1Umaban1"
        Me.ChkF1Chaku1Umaban1.Padding = New System.Windows.Forms.Padding(5)
        Me.ChkF1Chaku1Umaban1.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.ChkF1Chaku1Umaban1.Size = New System.Drawing.Size(25, 24)
        Me.ChkF1Chaku1Umaban1.TabIndex = 0
        Me.ChkF1Chaku1Umaban1.TabStop = False
        Me.ChkF1Chaku1Umaban1.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.ChkF1Chaku1Umaban1.UseVisualStyleBackColor = False
        '
        'GroupBox1
        '
        Me.GroupBox1.BackColor = System.Drawing.Color.Transparent
        Me.GroupBox1.Controls.Add(Me.ChkF2Chaku2Umaban18)
        Me.GroupBox1.Controls.Add(Me.ChkF2Chaku2Umaban17)
        Me.GroupBox1.Controls.Add(Me.ChkF2Chaku2Umaban16)
        Me.GroupBox1.Controls.Add(Me.ChkF2Chaku2Umaban15)
        Me.GroupBox1.Controls.Add(Me.ChkF2Chaku2Umaban14)
        Me.GroupBox1.Controls.Add(Me.ChkF2Chaku2Umaban13)
        Me.GroupBox1.Controls.Add(Me.ChkF2Chaku2Umaban12)
        Me.GroupBox1.Controls.Add(Me.ChkF2Chaku2Umaban11)
        Me.GroupBox1.Controls.Add(Me.ChkF2Chaku2Umaban10)
        Me.GroupBox1.Controls.Add(Me.ChkF2Chaku1Umaban18)
        Me.GroupBox1.Controls.Add(Me.ChkF2Chaku1Umaban17)
        Me.GroupBox1.Controls.Add(Me.ChkF2Chaku1Umaban16)
        Me.GroupBox1.Controls.Add(Me.ChkF2Chaku1Umaban15)
        Me.GroupBox1.Controls.Add(Me.ChkF2Chaku1Umaban14)
        Me.GroupBox1.Controls.Add(Me.ChkF2Chaku1Umaban13)
        Me.GroupBox1.Controls.Add(Me.ChkF2Chaku1Umaban12)
        Me.GroupBox1.Controls.Add(Me.ChkF2Chaku1Umaban11)
        Me.GroupBox1.Controls.Add(Me.ChkF2Chaku1Umaban10)
        Me.GroupBox1.Controls.Add(Me.BtnF2Tenkai3RF)
        Me.GroupBox1.Controls.Add(Me.LblF2Chaku2)
        Me.GroupBox1.Controls.Add(Me.LblF2Chaku1)
        Me.GroupBox1.Controls.Add(Me.ChkF2Chaku2Umaban9)
        Me.GroupBox1.Controls.Add(Me.ChkF2Chaku2Umaban8)
        Me.GroupBox1.Controls.Add(Me.ChkF2Chaku2Umaban7)
        Me.GroupBox1.Controls.Add(Me.ChkF2Chaku2Umaban6)
        Me.GroupBox1.Controls.Add(Me.ChkF2Chaku2Umaban5)
        Me.GroupBox1.Controls.Add(Me.ChkF2Chaku2Umaban4)
        Me.GroupBox1.Controls.Add(Me.ChkF2Chaku2Umaban3)
        Me.GroupBox1.Controls.Add(Me.ChkF2Chaku2Umaban2)
        Me.GroupBox1.Controls.Add(Me.ChkF2Chaku2Umaban1)
        Me.GroupBox1.Controls.Add(Me.ChkF2Chaku1Umaban9)
        Me.GroupBox1.Controls.Add(Me.ChkF2Chaku1Umaban8)
        Me.GroupBox1.Controls.Add(Me.ChkF2Chaku1Umaban7)
        Me.GroupBox1.Controls.Add(Me.ChkF2Chaku1Umaban6)
        Me.GroupBox1.Controls.Add(Me.ChkF2Chaku1Umaban5)
        Me.GroupBox1.Controls.Add(Me.ChkF2Chaku1Umaban4)
        Me.GroupBox1.Controls.Add(Me.ChkF2Chaku1Umaban3)
        Me.GroupBox1.Controls.Add(Me.ChkF2Chaku1Umaban2)
        Me.GroupBox1.Controls.Add(Me.ChkF2Chaku1Umaban1)
        Me.GroupBox1.Font = New System.Drawing.Font("游ゴシック", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.GroupBox1.ForeColor = System.Drawing.SystemColors.ControlText
        Me.GroupBox1.Location = New System.Drawing.Point(428, 12)
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.Padding = New System.Windows.Forms.Padding(0)
        Me.GroupBox1.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.GroupBox1.Size = New System.Drawing.Size(280, 431)
        Me.GroupBox1.TabIndex = 0
        Me.GroupBox1.TabStop = False
        Me.GroupBox1.Text = "フォーメーション２"
        '
        'ChkF2Chaku2Umaban18
        '
        Me.ChkF2Chaku2Umaban18.AutoSize = True
        Me.ChkF2Chaku2Umaban18.BackColor = System.Drawing.SystemColors.Control
        Me.ChkF2Chaku2Umaban18.Cursor = System.Windows.Forms.Cursors.Default
        Me.ChkF2Chaku2Umaban18.Font = New System.Drawing.Font("游ゴシック", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.ChkF2Chaku2Umaban18.ForeColor = System.Drawing.SystemColors.WindowText
        Me.ChkF2Chaku2Umaban18.Location = New System.Drawing.Point(212, 317)
        Me.ChkF2Chaku2Umaban18.Margin = New System.Windows.Forms.Padding(0)
        Me.ChkF2Chaku2Umaban18.Name = "ChkF2Chaku2Umaban18"
        Me.ChkF2Chaku2Umaban18.Padding = New System.Windows.Forms.Padding(5)
        Me.ChkF2Chaku2Umaban18.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.ChkF2Chaku2Umaban18.Size = New System.Drawing.Size(25, 24)
        Me.ChkF2Chaku2Umaban18.TabIndex = 10
        Me.ChkF2Chaku2Umaban18.TabStop = False
        Me.ChkF2Chaku2Umaban18.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.ChkF2Chaku2Umaban18.UseVisualStyleBackColor = False
        '
        'ChkF2Chaku2Umaban17
        '
        Me.ChkF2Chaku2Umaban17.AutoSize = True
        Me.ChkF2Chaku2Umaban17.BackColor = System.Drawing.SystemColors.Control
        Me.ChkF2Chaku2Umaban17.Cursor = System.Windows.Forms.Cursors.Default
        Me.ChkF2Chaku2Umaban17.Font = New System.Drawing.Font("游ゴシック", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.ChkF2Chaku2Umaban17.ForeColor = System.Drawing.SystemColors.WindowText
        Me.ChkF2Chaku2Umaban17.Location = New System.Drawing.Point(212, 285)
        Me.ChkF2Chaku2Umaban17.Margin = New System.Windows.Forms.Padding(0)
        Me.ChkF2Chaku2Umaban17.Name = "ChkF2Chaku2Umaban17"
        Me.ChkF2Chaku2Umaban17.Padding = New System.Windows.Forms.Padding(5)
        Me.ChkF2Chaku2Umaban17.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.ChkF2Chaku2Umaban17.Size = New System.Drawing.Size(25, 24)
        Me.ChkF2Chaku2Umaban17.TabIndex = 11
        Me.ChkF2Chaku2Umaban17.TabStop = False
        Me.ChkF2Chaku2Umaban17.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.ChkF2Chaku2Umaban17.UseVisualStyleBackColor = False
        '
        'ChkF2Chaku2Umaban16
        '
        Me.ChkF2Chaku2Umaban16.AutoSize = True
        Me.ChkF2Chaku2Umaban16.BackColor = System.Drawing.SystemColors.Control
        Me.ChkF2Chaku2Umaban16.Cursor = System.Windows.Forms.Cursors.Default
        Me.ChkF2Chaku2Umaban16.Font = New System.Drawing.Font("游ゴシック", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.ChkF2Chaku2Umaban16.ForeColor = System.Drawing.SystemColors.WindowText
        Me.ChkF2Chaku2Umaban16.Location = New System.Drawing.Point(212, 253)
        Me.ChkF2Chaku2Umaban16.Margin = New System.Windows.Forms.Padding(0)
        Me.ChkF2Chaku2Umaban16.Name = "ChkF2Chaku2Umaban16"
        Me.ChkF2Chaku2Umaban16.Padding = New System.Windows.Forms.Padding(5)
        Me.ChkF2Chaku2Umaban16.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.ChkF2Chaku2Umaban16.Size = New System.Drawing.Size(25, 24)
        Me.ChkF2Chaku2Umaban16.TabIndex = 12
        Me.ChkF2Chaku2Umaban16.TabStop = False
        Me.ChkF2Chaku2Umaban16.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.ChkF2Chaku2Umaban16.UseVisualStyleBackColor = False
        '
        'ChkF2Chaku2Umaban15
        '
        Me.ChkF2Chaku2Umaban15.AutoSize = True
        Me.ChkF2Chaku2Umaban15.BackColor = System.Drawing.SystemColors.Control
        Me.ChkF2Chaku2Umaban15.Cursor = System.Windows.Forms.Cursors.Default
        Me.ChkF2Chaku2Umaban15.Font = New System.Drawing.Font("游ゴシック", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.ChkF2Chaku2Umaban15.ForeColor = System.Drawing.SystemColors.WindowText
        Me.ChkF2Chaku2Umaban15.Location = New System.Drawing.Point(212, 221)
        Me.ChkF2Chaku2Umaban15.Margin = New System.Windows.Forms.Padding(0)
        Me.ChkF2Chaku2Umaban15.Name = "ChkF2Chaku2Umaban15"
        Me.ChkF2Chaku2Umaban15.Padding = New System.Windows.Forms.Padding(5)
        Me.ChkF2Chaku2Umaban15.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.ChkF2Chaku2Umaban15.Size = New System.Drawing.Size(25, 24)
        Me.ChkF2Chaku2Umaban15.TabIndex = 13
        Me.ChkF2Chaku2Umaban15.TabStop = False
        Me.ChkF2Chaku2Umaban15.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.ChkF2Chaku2Umaban15.UseVisualStyleBackColor = False
        '
        'ChkF2Chaku2Umaban14
        '
        Me.ChkF2Chaku2Umaban14.AutoSize = True
        Me.ChkF2Chaku2Umaban14.BackColor = System.Drawing.SystemColors.Control
        Me.ChkF2Chaku2Umaban14.Cursor = System.Windows.Forms.Cursors.Default
        Me.ChkF2Chaku2Umaban14.Font = New System.Drawing.Font("游ゴシック", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.ChkF2Chaku2Umaban14.ForeColor = System.Drawing.SystemColors.WindowText
        Me.ChkF2Chaku2Umaban14.Location = New System.Drawing.Point(212, 189)
        Me.ChkF2Chaku2Umaban14.Margin = New System.Windows.Forms.Padding(0)
        Me.ChkF2Chaku2Umaban14.Name = "ChkF2Chaku2Umaban14"
        Me.ChkF2Chaku2Umaban14.Padding = New System.Windows.Forms.Padding(5)
        Me.ChkF2Chaku2Umaban14.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.ChkF2Chaku2Umaban14.Size = New System.Drawing.Size(25, 24)
        Me.ChkF2Chaku2Umaban14.TabIndex = 14
        Me.ChkF2Chaku2Umaban14.TabStop = False
        Me.ChkF2Chaku2Umaban14.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.ChkF2Chaku2Umaban14.UseVisualStyleBackColor = False
        '
        'ChkF2Chaku2Umaban13
        '
        Me.ChkF2Chaku2Umaban13.AutoSize = True
        Me.ChkF2Chaku2Umaban13.BackColor = System.Drawing.SystemColors.Control
        Me.ChkF2Chaku2Umaban13.Cursor = System.Windows.Forms.Cursors.Default
        Me.ChkF2Chaku2Umaban13.Font = New System.Drawing.Font("游ゴシック", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.ChkF2Chaku2Umaban13.ForeColor = System.Drawing.SystemColors.WindowText
        Me.ChkF2Chaku2Umaban13.Location = New System.Drawing.Point(212, 157)
        Me.ChkF2Chaku2Umaban13.Margin = New System.Windows.Forms.Padding(0)
        Me.ChkF2Chaku2Umaban13.Name = "ChkF2Chaku2Umaban13"
        Me.ChkF2Chaku2Umaban13.Padding = New System.Windows.Forms.Padding(5)
        Me.ChkF2Chaku2Umaban13.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.ChkF2Chaku2Umaban13.Size = New System.Drawing.Size(25, 24)
        Me.ChkF2Chaku2Umaban13.TabIndex = 15
        Me.ChkF2Chaku2Umaban13.TabStop = False
        Me.ChkF2Chaku2Umaban13.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.ChkF2Chaku2Umaban13.UseVisualStyleBackColor = False
        '
        'ChkF2Chaku2Umaban12
        '
        Me.ChkF2Chaku2Umaban12.AutoSize = True
        Me.ChkF2Chaku2Umaban12.BackColor = System.Drawing.SystemColors.Control
        Me.ChkF2Chaku2Umaban12.Cursor = System.Windows.Forms.Cursors.Default
        Me.ChkF2Chaku2Umaban12.Font = New System.Drawing.Font("游ゴシック", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.ChkF2Chaku2Umaban12.ForeColor = System.Drawing.SystemColors.WindowText
        Me.ChkF2Chaku2Umaban12.Location = New System.Drawing.Point(212, 125)
        Me.ChkF2Chaku2Umaban12.Margin = New System.Windows.Forms.Padding(0)
        Me.ChkF2Chaku2Umaban12.Name = "ChkF2Chaku2Umaban12"
        Me.ChkF2Chaku2Umaban12.Padding = New System.Windows.Forms.Padding(5)
        Me.ChkF2Chaku2Umaban12.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.ChkF2Chaku2Umaban12.Size = New System.Drawing.Size(25, 24)
        Me.ChkF2Chaku2Umaban12.TabIndex = 16
        Me.ChkF2Chaku2Umaban12.TabStop = False
        Me.ChkF2Chaku2Umaban12.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.ChkF2Chaku2Umaban12.UseVisualStyleBackColor = False
        '
        'ChkF2Chaku2Umaban11
        '
        Me.ChkF2Chaku2Umaban11.AutoSize = True
        Me.ChkF2Chaku2Umaban11.BackColor = System.Drawing.SystemColors.Control
        Me.ChkF2Chaku2Umaban11.Cursor = System.Windows.Forms.Cursors.Default
        Me.ChkF2Chaku2Umaban11.Font = New System.Drawing.Font("游ゴシック", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.ChkF2Chaku2Umaban11.ForeColor = System.Drawing.SystemColors.WindowText
        Me.ChkF2Chaku2Umaban11.Location = New System.Drawing.Point(212, 93)
        Me.ChkF2Chaku2Umaban11.Margin = New System.Windows.Forms.Padding(0)
        Me.ChkF2Chaku2Umaban11.Name = "ChkF2Chaku2Umaban11"
        Me.ChkF2Chaku2Umaban11.Padding = New System.Windows.Forms.Padding(5)
        Me.ChkF2Chaku2Umaban11.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.ChkF2Chaku2Umaban11.Size = New System.Drawing.Size(25, 24)
        Me.ChkF2Chaku2Umaban11.TabIndex = 17
        Me.ChkF2Chaku2Umaban11.TabStop = False
        Me.ChkF2Chaku2Umaban11.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.ChkF2Chaku2Umaban11.UseVisualStyleBackColor = False
        '
        'ChkF2Chaku2Umaban10
        '
        Me.ChkF2Chaku2Umaban10.AutoSize = True
        Me.ChkF2Chaku2Umaban10.BackColor = System.Drawing.SystemColors.Control
        Me.ChkF2Chaku2Umaban10.Cursor = System.Windows.Forms.Cursors.Default
        Me.ChkF2Chaku2Umaban10.Font = New System.Drawing.Font("游ゴシック", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.ChkF2Chaku2Umaban10.ForeColor = System.Drawing.SystemColors.WindowText
        Me.ChkF2Chaku2Umaban10.Location = New System.Drawing.Point(212, 61)
        Me.ChkF2Chaku2Umaban10.Margin = New System.Windows.Forms.Padding(0)
        Me.ChkF2Chaku2Umaban10.Name = "ChkF2Chaku2Umaban10"
        Me.ChkF2Chaku2Umaban10.Padding = New System.Windows.Forms.Padding(5)
        Me.ChkF2Chaku2Umaban10.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.ChkF2Chaku2Umaban10.Size = New System.Drawing.Size(25, 24)
        Me.ChkF2Chaku2Umaban10.TabIndex = 18
        Me.ChkF2Chaku2Umaban10.TabStop = False
        Me.ChkF2Chaku2Umaban10.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.ChkF2Chaku2Umaban10.UseVisualStyleBackColor = False
        '
        'ChkF2Chaku1Umaban18
        '
        Me.ChkF2Chaku1Umaban18.AutoSize = True
        Me.ChkF2Chaku1Umaban18.BackColor = System.Drawing.SystemColors.Control
        Me.ChkF2Chaku1Umaban18.Cursor = System.Windows.Forms.Cursors.Default
        Me.ChkF2Chaku1Umaban18.Font = New System.Drawing.Font("游ゴシック", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.ChkF2Chaku1Umaban18.ForeColor = System.Drawing.SystemColors.WindowText
        Me.ChkF2Chaku1Umaban18.Location = New System.Drawing.Point(79, 317)
        Me.ChkF2Chaku1Umaban18.Margin = New System.Windows.Forms.Padding(0)
        Me.ChkF2Chaku1Umaban18.Name = "ChkF2Chaku1Umaban18"
        Me.ChkF2Chaku1Umaban18.Padding = New System.Windows.Forms.Padding(5)
        Me.ChkF2Chaku1Umaban18.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.ChkF2Chaku1Umaban18.Size = New System.Drawing.Size(25, 24)
        Me.ChkF2Chaku1Umaban18.TabIndex = 1
        Me.ChkF2Chaku1Umaban18.TabStop = False
        Me.ChkF2Chaku1Umaban18.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.ChkF2Chaku1Umaban18.UseVisualStyleBackColor = False
        '
        'ChkF2Chaku1Umaban17
        '
        Me.ChkF2Chaku1Umaban17.AutoSize = True
        Me.ChkF2Chaku1Umaban17.BackColor = System.Drawing.SystemColors.Control
        Me.ChkF2Chaku1Umaban17.Cursor = System.Windows.Forms.Cursors.Default
        Me.ChkF2Chaku1Umaban17.Font = New System.Drawing.Font("游ゴシック", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.ChkF2Chaku1Umaban17.ForeColor = System.Drawing.SystemColors.WindowText
        Me.ChkF2Chaku1Umaban17.Location = New System.Drawing.Point(79, 285)
        Me.ChkF2Chaku1Umaban17.Margin = New System.Windows.Forms.Padding(0)
        Me.ChkF2Chaku1Umaban17.Name = "ChkF2Chaku1Umaban17"
        Me.ChkF2Chaku1Umaban17.Padding = New System.Windows.Forms.Padding(5)
        Me.ChkF2Chaku1Umaban17.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.ChkF2Chaku1Umaban17.Size = New System.Drawing.Size(25, 24)
        Me.ChkF2Chaku1Umaban17.TabIndex = 2
        Me.ChkF2Chaku1Umaban17.TabStop = False
        Me.ChkF2Chaku1Umaban17.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.ChkF2Chaku1Umaban17.UseVisualStyleBackColor = False
        '
        'ChkF2Chaku1Umaban16
        '
        Me.ChkF2Chaku1Umaban16.AutoSize = True
        Me.ChkF2Chaku1Umaban16.BackColor = System.Drawing.SystemColors.Control
        Me.ChkF2Chaku1Umaban16.Cursor = System.Windows.Forms.Cursors.Default
        Me.ChkF2Chaku1Umaban16.Font = New System.Drawing.Font("游ゴシック", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.ChkF2Chaku1Umaban16.ForeColor = System.Drawing.SystemColors.WindowText
        Me.ChkF2Chaku1Umaban16.Location = New System.Drawing.Point(79, 253)
        Me.ChkF2Chaku1Umaban16.Margin = New System.Windows.Forms.Padding(0)
        Me.ChkF2Chaku1Umaban16.Name = "ChkF2Chaku1Umaban16"
        Me.ChkF2Chaku1Umaban16.Padding = New System.Windows.Forms.Padding(5)
        Me.ChkF2Chaku1Umaban16.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.ChkF2Chaku1Umaban16.Size = New System.Drawing.Size(25, 24)
        Me.ChkF2Chaku1Umaban16.TabIndex = 3
        Me.ChkF2Chaku1Umaban16.TabStop = False
        Me.ChkF2Chaku1Umaban16.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.ChkF2Chaku1Umaban16.UseVisualStyleBackColor = False
        '
        'ChkF2Chaku1Umaban15
        '
        Me.ChkF2Chaku1Umaban15.AutoSize = True
        Me.ChkF2Chaku1Umaban15.BackColor = System.Drawing.SystemColors.Control
        Me.ChkF2Chaku1Umaban15.Cursor = System.Windows.Forms.Cursors.Default
        Me.ChkF2Chaku1Umaban15.Font = New System.Drawing.Font("游ゴシック", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.ChkF2Chaku1Umaban15.ForeColor = System.Drawing.SystemColors.WindowText
        Me.ChkF2Chaku1Umaban15.Location = New System.Drawing.Point(79, 221)
        Me.ChkF2Chaku1Umaban15.Margin = New System.Windows.Forms.Padding(0)
        Me.ChkF2Chaku1Umaban15.Name = "ChkF2Chaku1Umaban15"
        Me.ChkF2Chaku1Umaban15.Padding = New System.Windows.Forms.Padding(5)
        Me.ChkF2Chaku1Umaban15.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.ChkF2Chaku1Umaban15.Size = New System.Drawing.Size(25, 24)
        Me.ChkF2Chaku1Umaban15.TabIndex = 4
        Me.ChkF2Chaku1Umaban15.TabStop = False
        Me.ChkF2Chaku1Umaban15.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.ChkF2Chaku1Umaban15.UseVisualStyleBackColor = False
        '
        'ChkF2Chaku1Umaban14
        '
        Me.ChkF2Chaku1Umaban14.AutoSize = True
        Me.ChkF2Chaku1Umaban14.BackColor = System.Drawing.SystemColors.Control
        Me.ChkF2Chaku1Umaban14.Cursor = System.Windows.Forms.Cursors.Default
        Me.ChkF2Chaku1Umaban14.Font = New System.Drawing.Font("游ゴシック", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.ChkF2Chaku1Umaban14.ForeColor = System.Drawing.SystemColors.WindowText
        Me.ChkF2Chaku1Umaban14.Location = New System.Drawing.Point(79, 189)
        Me.ChkF2Chaku1Umaban14.Margin = New System.Windows.Forms.Padding(0)
        Me.ChkF2Chaku1Umaban14.Name = "ChkF2Chaku1Umaban14"
        Me.ChkF2Chaku1Umaban14.Padding = New System.Windows.Forms.Padding(5)
        Me.ChkF2Chaku1Umaban14.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.ChkF2Chaku1Umaban14.Size = New System.Drawing.Size(25, 24)
        Me.ChkF2Chaku1Umaban14.TabIndex = 5
        Me.ChkF2Chaku1Umaban14.TabStop = False
        Me.ChkF2Chaku1Umaban14.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.ChkF2Chaku1Umaban14.UseVisualStyleBackColor = False
        '
        'ChkF2Chaku1Umaban13
        '
        Me.ChkF2Chaku1Umaban13.AutoSize = True
        Me.ChkF2Chaku1Umaban13.BackColor = System.Drawing.SystemColors.Control
        Me.ChkF2Chaku1Umaban13.Cursor = System.Windows.Forms.Cursors.Default
        Me.ChkF2Chaku1Umaban13.Font = New System.Drawing.Font("游ゴシック", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.ChkF2Chaku1Umaban13.ForeColor = System.Drawing.SystemColors.WindowText
        Me.ChkF2Chaku1Umaban13.Location = New System.Drawing.Point(79, 157)
        Me.ChkF2Chaku1Umaban13.Margin = New System.Windows.Forms.Padding(0)
        Me.ChkF2Chaku1Umaban13.Name = "ChkF2Chaku1Umaban13"
        Me.ChkF2Chaku1Umaban13.Padding = New System.Windows.Forms.Padding(5)
        Me.ChkF2Chaku1Umaban13.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.ChkF2Chaku1Umaban13.Size = New System.Drawing.Size(25, 24)
        Me.ChkF2Chaku1Umaban13.TabIndex = 6
        Me.ChkF2Chaku1Umaban13.TabStop = False
        Me.ChkF2Chaku1Umaban13.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.ChkF2Chaku1Umaban13.UseVisualStyleBackColor = False
        '
        'ChkF2Chaku1Umaban12
        '
        Me.ChkF2Chaku1Umaban12.AutoSize = True
        Me.ChkF2Chaku1Umaban12.BackColor = System.Drawing.SystemColors.Control
        Me.ChkF2Chaku1Umaban12.Cursor = System.Windows.Forms.Cursors.Default
        Me.ChkF2Chaku1Umaban12.Font = New System.Drawing.Font("游ゴシック", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.ChkF2Chaku1Umaban12.ForeColor = System.Drawing.SystemColors.WindowText
        Me.ChkF2Chaku1Umaban12.Location = New System.Drawing.Point(79, 125)
        Me.ChkF2Chaku1Umaban12.Margin = New System.Windows.Forms.Padding(0)
        Me.ChkF2Chaku1Umaban12.Name = "ChkF2Chaku1Umaban12"
        Me.ChkF2Chaku1Umaban12.Padding = New System.Windows.Forms.Padding(5)
        Me.ChkF2Chaku1Umaban12.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.ChkF2Chaku1Umaban12.Size = New System.Drawing.Size(25, 24)
        Me.ChkF2Chaku1Umaban12.TabIndex = 7
        Me.ChkF2Chaku1Umaban12.TabStop = False
        Me.ChkF2Chaku1Umaban12.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.ChkF2Chaku1Umaban12.UseVisualStyleBackColor = False
        '
        'ChkF2Chaku1Umaban11
        '
        Me.ChkF2Chaku1Umaban11.AutoSize = True
        Me.ChkF2Chaku1Umaban11.BackColor = System.Drawing.SystemColors.Control
        Me.ChkF2Chaku1Umaban11.Cursor = System.Windows.Forms.Cursors.Default
        Me.ChkF2Chaku1Umaban11.Font = New System.Drawing.Font("游ゴシック", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.ChkF2Chaku1Umaban11.ForeColor = System.Drawing.SystemColors.WindowText
        Me.ChkF2Chaku1Umaban11.Location = New System.Drawing.Point(79, 93)
        Me.ChkF2Chaku1Umaban11.Margin = New System.Windows.Forms.Padding(0)
        Me.ChkF2Chaku1Umaban11.Name = "ChkF2Chaku1Umaban11"
        Me.ChkF2Chaku1Umaban11.Padding = New System.Windows.Forms.Padding(5)
        Me.ChkF2Chaku1Umaban11.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.ChkF2Chaku1Umaban11.Size = New System.Drawing.Size(25, 24)
        Me.ChkF2Chaku1Umaban11.TabIndex = 8
        Me.ChkF2Chaku1Umaban11.TabStop = False
        Me.ChkF2Chaku1Umaban11.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.ChkF2Chaku1Umaban11.UseVisualStyleBackColor = False
        '
        'ChkF2Chaku1Umaban10
        '
        Me.ChkF2Chaku1Umaban10.AutoSize = True
        Me.ChkF2Chaku1Umaban10.BackColor = System.Drawing.SystemColors.Control
        Me.ChkF2Chaku1Umaban10.Cursor = System.Windows.Forms.Cursors.Default
        Me.ChkF2Chaku1Umaban10.Font = New System.Drawing.Font("游ゴシック", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.ChkF2Chaku1Umaban10.ForeColor = System.Drawing.SystemColors.WindowText
        Me.ChkF2Chaku1Umaban10.Location = New System.Drawing.Point(79, 61)
        Me.ChkF2Chaku1Umaban10.Margin = New System.Windows.Forms.Padding(0)
        Me.ChkF2Chaku1Umaban10.Name = "ChkF2Chaku1Umaban10"
        Me.ChkF2Chaku1Umaban10.Padding = New System.Windows.Forms.Padding(5)
        Me.ChkF2Chaku1Umaban10.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.ChkF2Chaku1Umaban10.Size = New System.Drawing.Size(25, 24)
        Me.ChkF2Chaku1Umaban10.TabIndex = 9
        Me.ChkF2Chaku1Umaban10.TabStop = False
        Me.ChkF2Chaku1Umaban10.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.ChkF2Chaku1Umaban10.UseVisualStyleBackColor = False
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
        Me.BtnF2Tenkai3RF.TabIndex = 0
        Me.BtnF2Tenkai3RF.Text = "３連複展開"
        Me.BtnF2Tenkai3RF.UseVisualStyleBackColor = True
        '
        'LblF2Chaku2
        '
        Me.LblF2Chaku2.BackColor = System.Drawing.Color.Transparent
        Me.LblF2Chaku2.Font = New System.Drawing.Font("MS UI Gothic", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.LblF2Chaku2.Location = New System.Drawing.Point(147, 32)
        Me.LblF2Chaku2.Margin = New System.Windows.Forms.Padding(3)
        Me.LblF2Chaku2.Name = "LblF2Chaku2"
        Me.LblF2Chaku2.Size = New System.Drawing.Size(90, 25)
        Me.LblF2Chaku2.TabIndex = 0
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
        Me.LblF2Chaku1.TabIndex = 0
        Me.LblF2Chaku1.Text = "軸"
        Me.LblF2Chaku1.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'ChkF2Chaku2Umaban9
        '
        Me.ChkF2Chaku2Umaban9.AutoSize = True
        Me.ChkF2Chaku2Umaban9.BackColor = System.Drawing.SystemColors.Control
        Me.ChkF2Chaku2Umaban9.Cursor = System.Windows.Forms.Cursors.Default
        Me.ChkF2Chaku2Umaban9.Font = New System.Drawing.Font("游ゴシック", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.ChkF2Chaku2Umaban9.ForeColor = System.Drawing.SystemColors.WindowText
        Me.ChkF2Chaku2Umaban9.Location = New System.Drawing.Point(150, 317)
        Me.ChkF2Chaku2Umaban9.Margin = New System.Windows.Forms.Padding(0)
        Me.ChkF2Chaku2Umaban9.Name = "ChkF2Chaku2Umaban9"
        Me.ChkF2Chaku2Umaban9.Padding = New System.Windows.Forms.Padding(5)
        Me.ChkF2Chaku2Umaban9.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.ChkF2Chaku2Umaban9.Size = New System.Drawing.Size(25, 24)
        Me.ChkF2Chaku2Umaban9.TabIndex = 0
        Me.ChkF2Chaku2Umaban9.TabStop = False
        Me.ChkF2Chaku2Umaban9.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.ChkF2Chaku2Umaban9.UseVisualStyleBackColor = False
        '
        'ChkF2Chaku2Umaban8
        '
        Me.ChkF2Chaku2Umaban8.AutoSize = True
        Me.ChkF2Chaku2Umaban8.BackColor = System.Drawing.SystemColors.Control
        Me.ChkF2Chaku2Umaban8.Cursor = System.Windows.Forms.Cursors.Default
        Me.ChkF2Chaku2Umaban8.Font = New System.Drawing.Font("游ゴシック", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.ChkF2Chaku2Umaban8.ForeColor = System.Drawing.SystemColors.WindowText
        Me.ChkF2Chaku2Umaban8.Location = New System.Drawing.Point(150, 285)
        Me.ChkF2Chaku2Umaban8.Margin = New System.Windows.Forms.Padding(0)
        Me.ChkF2Chaku2Umaban8.Name = "ChkF2Chaku2Umaban8"
        Me.ChkF2Chaku2Umaban8.Padding = New System.Windows.Forms.Padding(5)
        Me.ChkF2Chaku2Umaban8.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.ChkF2Chaku2Umaban8.Size = New System.Drawing.Size(25, 24)
        Me.ChkF2Chaku2Umaban8.TabIndex = 0
        Me.ChkF2Chaku2Umaban8.TabStop = False
        Me.ChkF2Chaku2Umaban8.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.ChkF2Chaku2Umaban8.UseVisualStyleBackColor = False
        '
        'ChkF2Chaku2Umaban7
        '
        Me.ChkF2Chaku2Umaban7.AutoSize = True
        Me.ChkF2Chaku2Umaban7.BackColor = System.Drawing.SystemColors.Control
        Me.ChkF2Chaku2Umaban7.Cursor = System.Windows.Forms.Cursors.Default
        Me.ChkF2Chaku2Umaban7.Font = New System.Drawing.Font("游ゴシック", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.ChkF2Chaku2Umaban7.ForeColor = System.Drawing.SystemColors.WindowText
        Me.ChkF2Chaku2Umaban7.Location = New System.Drawing.Point(150, 253)
        Me.ChkF2Chaku2Umaban7.Margin = New System.Windows.Forms.Padding(0)
        Me.ChkF2Chaku2Umaban7.Name = "ChkF2Chaku2Umaban7"
        Me.ChkF2Chaku2Umaban7.Padding = New System.Windows.Forms.Padding(5)
        Me.ChkF2Chaku2Umaban7.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.ChkF2Chaku2Umaban7.Size = New System.Drawing.Size(25, 24)
        Me.ChkF2Chaku2Umaban7.TabIndex = 0
        Me.ChkF2Chaku2Umaban7.TabStop = False
        Me.ChkF2Chaku2Umaban7.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.ChkF2Chaku2Umaban7.UseVisualStyleBackColor = False
        '
        'ChkF2Chaku2Umaban6
        '
        Me.ChkF2Chaku2Umaban6.AutoSize = True
        Me.ChkF2Chaku2Umaban6.BackColor = System.Drawing.SystemColors.Control
        Me.ChkF2Chaku2Umaban6.Cursor = System.Windows.Forms.Cursors.Default
        Me.ChkF2Chaku2Umaban6.Font = New System.Drawing.Font("游ゴシック", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.ChkF2Chaku2Umaban6.ForeColor = System.Drawing.SystemColors.WindowText
        Me.ChkF2Chaku2Umaban6.Location = New System.Drawing.Point(150, 221)
        Me.ChkF2Chaku2Umaban6.Margin = New System.Windows.Forms.Padding(0)
        Me.ChkF2Chaku2Umaban6.Name = "ChkF2Chaku2Umaban6"
        Me.ChkF2Chaku2Umaban6.Padding = New System.Windows.Forms.Padding(5)
        Me.ChkF2Chaku2Umaban6.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.ChkF2Chaku2Umaban6.Size = New System.Drawing.Size(25, 24)
        Me.ChkF2Chaku2Umaban6.TabIndex = 0
        Me.ChkF2Chaku2Umaban6.TabStop = False
        Me.ChkF2Chaku2Umaban6.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.ChkF2Chaku2Umaban6.UseVisualStyleBackColor = False
        '
        'ChkF2Chaku2Umaban5
        '
        Me.ChkF2Chaku2Umaban5.AutoSize = True
        Me.ChkF2Chaku2Umaban5.BackColor = System.Drawing.SystemColors.Control
        Me.ChkF2Chaku2Umaban5.Cursor = System.Windows.Forms.Cursors.Default
        Me.ChkF2Chaku2Umaban5.Font = New System.Drawing.Font("游ゴシック", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.ChkF2Chaku2Umaban5.ForeColor = System.Drawing.SystemColors.WindowText
        Me.ChkF2Chaku2Umaban5.Location = New System.Drawing.Point(150, 189)
        Me.ChkF2Chaku2Umaban5.Margin = New System.Windows.Forms.Padding(0)
        Me.ChkF2Chaku2Umaban5.Name = "ChkF2Chaku2Umaban5"
        Me.ChkF2Chaku2Umaban5.Padding = New System.Windows.Forms.Padding(5)
        Me.ChkF2Chaku2Umaban5.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.ChkF2Chaku2Umaban5.Size = New System.Drawing.Size(25, 24)
        Me.ChkF2Chaku2Umaban5.TabIndex = 0
        Me.ChkF2Chaku2Umaban5.TabStop = False
        Me.ChkF2Chaku2Umaban5.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.ChkF2Chaku2Umaban5.UseVisualStyleBackColor = False
        '
        'ChkF2Chaku2Umaban4
        '
        Me.ChkF2Chaku2Umaban4.AutoSize = True
        Me.ChkF2Chaku2Umaban4.BackColor = System.Drawing.SystemColors.Control
        Me.ChkF2Chaku2Umaban4.Cursor = System.Windows.Forms.Cursors.Default
        Me.ChkF2Chaku2Umaban4.Font = New System.Drawing.Font("游ゴシック", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.ChkF2Chaku2Umaban4.ForeColor = System.Drawing.SystemColors.WindowText
        Me.ChkF2Chaku2Umaban4.Location = New System.Drawing.Point(150, 157)
        Me.ChkF2Chaku2Umaban4.Margin = New System.Windows.Forms.Padding(0)
        Me.ChkF2Chaku2Umaban4.Name = "ChkF2Chaku2Umaban4"
        Me.ChkF2Chaku2Umaban4.Padding = New System.Windows.Forms.Padding(5)
        Me.ChkF2Chaku2Umaban4.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.ChkF2Chaku2Umaban4.Size = New System.Drawing.Size(25, 24)
        Me.ChkF2Chaku2Umaban4.TabIndex = 0
        Me.ChkF2Chaku2Umaban4.TabStop = False
        Me.ChkF2Chaku2Umaban4.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.ChkF2Chaku2Umaban4.UseVisualStyleBackColor = False
        '
        'ChkF2Chaku2Umaban3
        '
        Me.ChkF2Chaku2Umaban3.AutoSize = True
        Me.ChkF2Chaku2Umaban3.BackColor = System.Drawing.SystemColors.Control
        Me.ChkF2Chaku2Umaban3.Cursor = System.Windows.Forms.Cursors.Default
        Me.ChkF2Chaku2Umaban3.Font = New System.Drawing.Font("游ゴシック", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.ChkF2Chaku2Umaban3.ForeColor = System.Drawing.SystemColors.WindowText
        Me.ChkF2Chaku2Umaban3.Location = New System.Drawing.Point(150, 125)
        Me.ChkF2Chaku2Umaban3.Margin = New System.Windows.Forms.Padding(0)
        Me.ChkF2Chaku2Umaban3.Name = "ChkF2Chaku2Umaban3"
        Me.ChkF2Chaku2Umaban3.Padding = New System.Windows.Forms.Padding(5)
        Me.ChkF2Chaku2Umaban3.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.ChkF2Chaku2Umaban3.Size = New System.Drawing.Size(25, 24)
        Me.ChkF2Chaku2Umaban3.TabIndex = 0
        Me.ChkF2Chaku2Umaban3.TabStop = False
        Me.ChkF2Chaku2Umaban3.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.ChkF2Chaku2Umaban3.UseVisualStyleBackColor = False
        '
        'ChkF2Chaku2Umaban2
        '
        Me.ChkF2Chaku2Umaban2.AutoSize = True
        Me.ChkF2Chaku2Umaban2.BackColor = System.Drawing.SystemColors.Control
        Me.ChkF2Chaku2Umaban2.Cursor = System.Windows.Forms.Cursors.Default
        Me.ChkF2Chaku2Umaban2.Font = New System.Drawing.Font("游ゴシック", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.ChkF2Chaku2Umaban2.ForeColor = System.Drawing.SystemColors.WindowText
        Me.ChkF2Chaku2Umaban2.Location = New System.Drawing.Point(150, 93)
        Me.ChkF2Chaku2Umaban2.Margin = New System.Windows.Forms.Padding(0)
        Me.ChkF2Chaku2Umaban2.Name = "ChkF2Chaku2Umaban2"
        Me.ChkF2Chaku2Umaban2.Padding = New System.Windows.Forms.Padding(5)
        Me.ChkF2Chaku2Umaban2.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.ChkF2Chaku2Umaban2.Size = New System.Drawing.Size(25, 24)
        Me.ChkF2Chaku2Umaban2.TabIndex = 0
        Me.ChkF2Chaku2Umaban2.TabStop = False
        Me.ChkF2Chaku2Umaban2.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.ChkF2Chaku2Umaban2.UseVisualStyleBackColor = False
        '
        'ChkF2Chaku2Umaban1
        '
        Me.ChkF2Chaku2Umaban1.AutoSize = True
        Me.ChkF2Chaku2Umaban1.BackColor = System.Drawing.SystemColors.Control
        Me.ChkF2Chaku2Umaban1.Cursor = System.Windows.Forms.Cursors.Default
        Me.ChkF2Chaku2Umaban1.Font = New System.Drawing.Font("游ゴシック", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.ChkF2Chaku2Umaban1.ForeColor = System.Drawing.SystemColors.WindowText
        Me.ChkF2Chaku2Umaban1.Location = New System.Drawing.Point(150, 61)
        Me.ChkF2Chaku2Umaban1.Margin = New System.Windows.Forms.Padding(0)
        Me.ChkF2Chaku2Umaban1.Name = "ChkF2Chaku2Umaban1"
        Me.ChkF2Chaku2Umaban1.Padding = New System.Windows.Forms.Padding(5)
        Me.ChkF2Chaku2Umaban1.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.ChkF2Chaku2Umaban1.Size = New System.Drawing.Size(25, 24)
        Me.ChkF2Chaku2Umaban1.TabIndex = 0
        Me.ChkF2Chaku2Umaban1.TabStop = False
        Me.ChkF2Chaku2Umaban1.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.ChkF2Chaku2Umaban1.UseVisualStyleBackColor = False
        '
        'ChkF2Chaku1Umaban9
        '
        Me.ChkF2Chaku1Umaban9.AutoSize = True
        Me.ChkF2Chaku1Umaban9.BackColor = System.Drawing.SystemColors.Control
        Me.ChkF2Chaku1Umaban9.Cursor = System.Windows.Forms.Cursors.Default
        Me.ChkF2Chaku1Umaban9.Font = New System.Drawing.Font("游ゴシック", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.ChkF2Chaku1Umaban9.ForeColor = System.Drawing.SystemColors.WindowText
        Me.ChkF2Chaku1Umaban9.Location = New System.Drawing.Point(14, 317)
        Me.ChkF2Chaku1Umaban9.Margin = New System.Windows.Forms.Padding(0)
        Me.ChkF2Chaku1Umaban9.Name = "ChkF2Chaku1Umaban9"
        Me.ChkF2Chaku1Umaban9.Padding = New System.Windows.Forms.Padding(5)
        Me.ChkF2Chaku1Umaban9.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.ChkF2Chaku1Umaban9.Size = New System.Drawing.Size(25, 24)
        Me.ChkF2Chaku1Umaban9.TabIndex = 0
        Me.ChkF2Chaku1Umaban9.TabStop = False
        Me.ChkF2Chaku1Umaban9.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.ChkF2Chaku1Umaban9.UseVisualStyleBackColor = False
        '
        'ChkF2Chaku1Umaban8
        '
        Me.ChkF2Chaku1Umaban8.AutoSize = True
        Me.ChkF2Chaku1Umaban8.BackColor = System.Drawing.SystemColors.Control
        Me.ChkF2Chaku1Umaban8.Cursor = System.Windows.Forms.Cursors.Default
        Me.ChkF2Chaku1Umaban8.Font = New System.Drawing.Font("游ゴシック", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.ChkF2Chaku1Umaban8.ForeColor = System.Drawing.SystemColors.WindowText
        Me.ChkF2Chaku1Umaban8.Location = New System.Drawing.Point(14, 285)
        Me.ChkF2Chaku1Umaban8.Margin = New System.Windows.Forms.Padding(0)
        Me.ChkF2Chaku1Umaban8.Name = "ChkF2Chaku1Umaban8"
        Me.ChkF2Chaku1Umaban8.Padding = New System.Windows.Forms.Padding(5)
        Me.ChkF2Chaku1Umaban8.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.ChkF2Chaku1Umaban8.Size = New System.Drawing.Size(25, 24)
        Me.ChkF2Chaku1Umaban8.TabIndex = 0
        Me.ChkF2Chaku1Umaban8.TabStop = False
        Me.ChkF2Chaku1Umaban8.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.ChkF2Chaku1Umaban8.UseVisualStyleBackColor = False
        '
        'ChkF2Chaku1Umaban7
        '
        Me.ChkF2Chaku1Umaban7.AutoSize = True
        Me.ChkF2Chaku1Umaban7.BackColor = System.Drawing.SystemColors.Control
        Me.ChkF2Chaku1Umaban7.Cursor = System.Windows.Forms.Cursors.Default
        Me.ChkF2Chaku1Umaban7.Font = New System.Drawing.Font("游ゴシック", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.ChkF2Chaku1Umaban7.ForeColor = System.Drawing.SystemColors.WindowText
        Me.ChkF2Chaku1Umaban7.Location = New System.Drawing.Point(14, 253)
        Me.ChkF2Chaku1Umaban7.Margin = New System.Windows.Forms.Padding(0)
        Me.ChkF2Chaku1Umaban7.Name = "ChkF2Chaku1Umaban7"
        Me.ChkF2Chaku1Umaban7.Padding = New System.Windows.Forms.Padding(5)
        Me.ChkF2Chaku1Umaban7.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.ChkF2Chaku1Umaban7.Size = New System.Drawing.Size(25, 24)
        Me.ChkF2Chaku1Umaban7.TabIndex = 0
        Me.ChkF2Chaku1Umaban7.TabStop = False
        Me.ChkF2Chaku1Umaban7.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.ChkF2Chaku1Umaban7.UseVisualStyleBackColor = False
        '
        'ChkF2Chaku1Umaban6
        '
        Me.ChkF2Chaku1Umaban6.AutoSize = True
        Me.ChkF2Chaku1Umaban6.BackColor = System.Drawing.SystemColors.Control
        Me.ChkF2Chaku1Umaban6.Cursor = System.Windows.Forms.Cursors.Default
        Me.ChkF2Chaku1Umaban6.Font = New System.Drawing.Font("游ゴシック", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.ChkF2Chaku1Umaban6.ForeColor = System.Drawing.SystemColors.WindowText
        Me.ChkF2Chaku1Umaban6.Location = New System.Drawing.Point(14, 221)
        Me.ChkF2Chaku1Umaban6.Margin = New System.Windows.Forms.Padding(0)
        Me.ChkF2Chaku1Umaban6.Name = "ChkF2Chaku1Umaban6"
        Me.ChkF2Chaku1Umaban6.Padding = New System.Windows.Forms.Padding(5)
        Me.ChkF2Chaku1Umaban6.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.ChkF2Chaku1Umaban6.Size = New System.Drawing.Size(25, 24)
        Me.ChkF2Chaku1Umaban6.TabIndex = 0
        Me.ChkF2Chaku1Umaban6.TabStop = False
        Me.ChkF2Chaku1Umaban6.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.ChkF2Chaku1Umaban6.UseVisualStyleBackColor = False
        '
        'ChkF2Chaku1Umaban5
        '
        Me.ChkF2Chaku1Umaban5.AutoSize = True
        Me.ChkF2Chaku1Umaban5.BackColor = System.Drawing.SystemColors.Control
        Me.ChkF2Chaku1Umaban5.Cursor = System.Windows.Forms.Cursors.Default
        Me.ChkF2Chaku1Umaban5.Font = New System.Drawing.Font("游ゴシック", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.ChkF2Chaku1Umaban5.ForeColor = System.Drawing.SystemColors.WindowText
        Me.ChkF2Chaku1Umaban5.Location = New System.Drawing.Point(14, 189)
        Me.ChkF2Chaku1Umaban5.Margin = New System.Windows.Forms.Padding(0)
        Me.ChkF2Chaku1Umaban5.Name = "ChkF2Chaku1Umaban5"
        Me.ChkF2Chaku1Umaban5.Padding = New System.Windows.Forms.Padding(5)
        Me.ChkF2Chaku1Umaban5.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.ChkF2Chaku1Umaban5.Size = New System.Drawing.Size(25, 24)
        Me.ChkF2Chaku1Umaban5.TabIndex = 0
        Me.ChkF2Chaku1Umaban5.TabStop = False
        Me.ChkF2Chaku1Umaban5.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.ChkF2Chaku1Umaban5.UseVisualStyleBackColor = False
        '
        'ChkF2Chaku1Umaban4
        '
        Me.ChkF2Chaku1Umaban4.AutoSize = True
        Me.ChkF2Chaku1Umaban4.BackColor = System.Drawing.SystemColors.Control
        Me.ChkF2Chaku1Umaban4.Cursor = System.Windows.Forms.Cursors.Default
        Me.ChkF2Chaku1Umaban4.Font = New System.Drawing.Font("游ゴシック", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.ChkF2Chaku1Umaban4.ForeColor = System.Drawing.SystemColors.WindowText
        Me.ChkF2Chaku1Umaban4.Location = New System.Drawing.Point(14, 157)
        Me.ChkF2Chaku1Umaban4.Margin = New System.Windows.Forms.Padding(0)
        Me.ChkF2Chaku1Umaban4.Name = "ChkF2Chaku1Umaban4"
        Me.ChkF2Chaku1Umaban4.Padding = New System.Windows.Forms.Padding(5)
        Me.ChkF2Chaku1Umaban4.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.ChkF2Chaku1Umaban4.Size = New System.Drawing.Size(25, 24)
        Me.ChkF2Chaku1Umaban4.TabIndex = 0
        Me.ChkF2Chaku1Umaban4.TabStop = False
        Me.ChkF2Chaku1Umaban4.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.ChkF2Chaku1Umaban4.UseVisualStyleBackColor = False
        '
        'ChkF2Chaku1Umaban3
        '
        Me.ChkF2Chaku1Umaban3.AutoSize = True
        Me.ChkF2Chaku1Umaban3.BackColor = System.Drawing.SystemColors.Control
        Me.ChkF2Chaku1Umaban3.Cursor = System.Windows.Forms.Cursors.Default
        Me.ChkF2Chaku1Umaban3.Font = New System.Drawing.Font("游ゴシック", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.ChkF2Chaku1Umaban3.ForeColor = System.Drawing.SystemColors.WindowText
        Me.ChkF2Chaku1Umaban3.Location = New System.Drawing.Point(14, 125)
        Me.ChkF2Chaku1Umaban3.Margin = New System.Windows.Forms.Padding(0)
        Me.ChkF2Chaku1Umaban3.Name = "ChkF2Chaku1Umaban3"
        Me.ChkF2Chaku1Umaban3.Padding = New System.Windows.Forms.Padding(5)
        Me.ChkF2Chaku1Umaban3.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.ChkF2Chaku1Umaban3.Size = New System.Drawing.Size(25, 24)
        Me.ChkF2Chaku1Umaban3.TabIndex = 0
        Me.ChkF2Chaku1Umaban3.TabStop = False
        Me.ChkF2Chaku1Umaban3.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.ChkF2Chaku1Umaban3.UseVisualStyleBackColor = False
        '
        'ChkF2Chaku1Umaban2
        '
        Me.ChkF2Chaku1Umaban2.AutoSize = True
        Me.ChkF2Chaku1Umaban2.BackColor = System.Drawing.SystemColors.Control
        Me.ChkF2Chaku1Umaban2.Cursor = System.Windows.Forms.Cursors.Default
        Me.ChkF2Chaku1Umaban2.Font = New System.Drawing.Font("游ゴシック", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.ChkF2Chaku1Umaban2.ForeColor = System.Drawing.SystemColors.WindowText
        Me.ChkF2Chaku1Umaban2.Location = New System.Drawing.Point(14, 93)
        Me.ChkF2Chaku1Umaban2.Margin = New System.Windows.Forms.Padding(0)
        Me.ChkF2Chaku1Umaban2.Name = "ChkF2Chaku1Umaban2"
        Me.ChkF2Chaku1Umaban2.Padding = New System.Windows.Forms.Padding(5)
        Me.ChkF2Chaku1Umaban2.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.ChkF2Chaku1Umaban2.Size = New System.Drawing.Size(25, 24)
        Me.ChkF2Chaku1Umaban2.TabIndex = 0
        Me.ChkF2Chaku1Umaban2.TabStop = False
        Me.ChkF2Chaku1Umaban2.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.ChkF2Chaku1Umaban2.UseVisualStyleBackColor = False
        '
        'ChkF2Chaku1Umaban1
        '
        Me.ChkF2Chaku1Umaban1.AutoSize = True
        Me.ChkF2Chaku1Umaban1.BackColor = System.Drawing.SystemColors.Control
        Me.ChkF2Chaku1Umaban1.Cursor = System.Windows.Forms.Cursors.Default
        Me.ChkF2Chaku1Umaban1.Font = New System.Drawing.Font("游ゴシック", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.ChkF2Chaku1Umaban1.ForeColor = System.Drawing.SystemColors.WindowText
        Me.ChkF2Chaku1Umaban1.Location = New System.Drawing.Point(14, 61)
        Me.ChkF2Chaku1Umaban1.Margin = New System.Windows.Forms.Padding(0)
        Me.ChkF2Chaku1Umaban1.Name = "ChkF2Chaku1Umaban1"
        Me.ChkF2Chaku1Umaban1.Padding = New System.Windows.Forms.Padding(5)
        Me.ChkF2Chaku1Umaban1.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.ChkF2Chaku1Umaban1.Size = New System.Drawing.Size(25, 24)
        Me.ChkF2Chaku1Umaban1.TabIndex = 0
        Me.ChkF2Chaku1Umaban1.TabStop = False
        Me.ChkF2Chaku1Umaban1.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.ChkF2Chaku1Umaban1.UseVisualStyleBackColor = False
        '
        'cboNinkiKakeshiki
        '
        Me.CboNinkiKakeshiki.BackColor = System.Drawing.SystemColors.Window
        Me.CboNinkiKakeshiki.Cursor = System.Windows.Forms.Cursors.Default
        Me.CboNinkiKakeshiki.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.CboNinkiKakeshiki.ForeColor = System.Drawing.Color.Black
        Me.CboNinkiKakeshiki.Location = New System.Drawing.Point(29, 475)
        Me.CboNinkiKakeshiki.Name = "cboNinkiKakeshiki"
        Me.CboNinkiKakeshiki.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.CboNinkiKakeshiki.Size = New System.Drawing.Size(70, 24)
        Me.CboNinkiKakeshiki.TabIndex = 0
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
        Me.LblNinki3.TabIndex = 0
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
        Me.LblNinki1.TabIndex = 0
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
        Me.LblNinki2.TabIndex = 0
        Me.LblNinki2.Text = "～"
        Me.LblNinki2.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'cboOddsHaniKakeshiki
        '
        Me.CboOddsHaniKakeshiki.BackColor = System.Drawing.SystemColors.Window
        Me.CboOddsHaniKakeshiki.Cursor = System.Windows.Forms.Cursors.Default
        Me.CboOddsHaniKakeshiki.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.CboOddsHaniKakeshiki.ForeColor = System.Drawing.Color.Black
        Me.CboOddsHaniKakeshiki.Location = New System.Drawing.Point(29, 511)
        Me.CboOddsHaniKakeshiki.Name = "cboOddsHaniKakeshiki"
        Me.CboOddsHaniKakeshiki.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.CboOddsHaniKakeshiki.Size = New System.Drawing.Size(70, 24)
        Me.CboOddsHaniKakeshiki.TabIndex = 0
        '
        'NumericUpDownNinkiNinkiF
        '
        Me.NumericUpDownNinkiNinkiF.Location = New System.Drawing.Point(168, 474)
        Me.NumericUpDownNinkiNinkiF.Maximum = New Decimal(New Integer() {999, 0, 0, 0})
        Me.NumericUpDownNinkiNinkiF.Name = "NumericUpDownNinkiNinkiF"
        Me.NumericUpDownNinkiNinkiF.Size = New System.Drawing.Size(66, 27)
        Me.NumericUpDownNinkiNinkiF.TabIndex = 0
        Me.NumericUpDownNinkiNinkiF.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'NumericUpDownNinkiNinkiT
        '
        Me.NumericUpDownNinkiNinkiT.Location = New System.Drawing.Point(267, 474)
        Me.NumericUpDownNinkiNinkiT.Maximum = New Decimal(New Integer() {999, 0, 0, 0})
        Me.NumericUpDownNinkiNinkiT.Name = "NumericUpDownNinkiNinkiT"
        Me.NumericUpDownNinkiNinkiT.Size = New System.Drawing.Size(66, 27)
        Me.NumericUpDownNinkiNinkiT.TabIndex = 0
        Me.NumericUpDownNinkiNinkiT.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'NumericUpDownOddsHaniOddsT
        '
        Me.NumericUpDownOddsHaniOddsT.DecimalPlaces = 1
        Me.NumericUpDownOddsHaniOddsT.Location = New System.Drawing.Point(267, 510)
        Me.NumericUpDownOddsHaniOddsT.Maximum = New Decimal(New Integer() {9999, 0, 0, 0})
        Me.NumericUpDownOddsHaniOddsT.Name = "NumericUpDownOddsHaniOddsT"
        Me.NumericUpDownOddsHaniOddsT.Size = New System.Drawing.Size(66, 27)
        Me.NumericUpDownOddsHaniOddsT.TabIndex = 0
        Me.NumericUpDownOddsHaniOddsT.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'NumericUpDownOddsHaniOddsF
        '
        Me.NumericUpDownOddsHaniOddsF.DecimalPlaces = 1
        Me.NumericUpDownOddsHaniOddsF.Location = New System.Drawing.Point(168, 510)
        Me.NumericUpDownOddsHaniOddsF.Maximum = New Decimal(New Integer() {99999, 0, 0, 65536})
        Me.NumericUpDownOddsHaniOddsF.Name = "NumericUpDownOddsHaniOddsF"
        Me.NumericUpDownOddsHaniOddsF.Size = New System.Drawing.Size(66, 27)
        Me.NumericUpDownOddsHaniOddsF.TabIndex = 0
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
    End Sub

End Class
