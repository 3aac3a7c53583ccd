Partial Class KaimeAddForm
    Inherits System.Windows.Forms.Form

    <System.Diagnostics.DebuggerStepThrough()>
    Private Sub InitializeComponentPart2()
        '
        'ChkF1Chaku3Umaban10
        '
        Me.ChkF1Chaku3Umaban10.Font = New System.Drawing.Font("游ゴシック", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.ChkF1Chaku3Umaban10.ForeColor = System.Drawing.SystemColors.WindowText
        Me.ChkF1Chaku3Umaban10.Location = New System.Drawing.Point(342, 61)
        Me.ChkF1Chaku3Umaban10.Margin = New System.Windows.Forms.Padding(0)
        Me.ChkF1Chaku3Umaban10.Name = "ChkF1Chaku3Umaban10"
        Me.ChkF1Chaku3Umaban10.Padding = New System.Windows.Forms.Padding(5)
        Me.ChkF1Chaku3Umaban10.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.ChkF1Chaku3Umaban10.Size = New System.Drawing.Size(25, 24)
        Me.ChkF1Chaku3Umaban10.TabIndex = 27
        Me.ChkF1Chaku3Umaban10.TabStop = False
        Me.ChkF1Chaku3Umaban10.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.ChkF1Chaku3Umaban10.UseVisualStyleBackColor = False
        '
        'ChkF1Chaku2Umaban18
        '
        Me.ChkF1Chaku2Umaban18.AutoSize = True
        Me.ChkF1Chaku2Umaban18.BackColor = System.Drawing.SystemColors.Control
        Me.ChkF1Chaku2Umaban18.Cursor = System.Windows.Forms.Cursors.Default
        Me.ChkF1Chaku2Umaban18.Font = New System.Drawing.Font("游ゴシック", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.ChkF1Chaku2Umaban18.ForeColor = System.Drawing.SystemColors.WindowText
        Me.ChkF1Chaku2Umaban18.Location = New System.Drawing.Point(209, 320)
        Me.ChkF1Chaku2Umaban18.Margin = New System.Windows.Forms.Padding(0)
        Me.ChkF1Chaku2Umaban18.Name = "ChkF1Chaku2Umaban18"
        Me.ChkF1Chaku2Umaban18.Padding = New System.Windows.Forms.Padding(5)
        Me.ChkF1Chaku2Umaban18.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.ChkF1Chaku2Umaban18.Size = New System.Drawing.Size(25, 24)
        Me.ChkF1Chaku2Umaban18.TabIndex = 10
        Me.ChkF1Chaku2Umaban18.TabStop = False
        Me.ChkF1Chaku2Umaban18.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.ChkF1Chaku2Umaban18.UseVisualStyleBackColor = False
        '
        'ChkF1Chaku2Umaban17
        '
        Me.ChkF1Chaku2Umaban17.AutoSize = True
        Me.ChkF1Chaku2Umaban17.BackColor = System.Drawing.SystemColors.Control
        Me.ChkF1Chaku2Umaban17.Cursor = System.Windows.Forms.Cursors.Default
        Me.ChkF1Chaku2Umaban17.Font = New System.Drawing.Font("游ゴシック", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.ChkF1Chaku2Umaban17.ForeColor = System.Drawing.SystemColors.WindowText
        Me.ChkF1Chaku2Umaban17.Location = New System.Drawing.Point(209, 288)
        Me.ChkF1Chaku2Umaban17.Margin = New System.Windows.Forms.Padding(0)
        Me.ChkF1Chaku2Umaban17.Name = "ChkF1Chaku2Umaban17"
        Me.ChkF1Chaku2Umaban17.Padding = New System.Windows.Forms.Padding(5)
        Me.ChkF1Chaku2Umaban17.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.ChkF1Chaku2Umaban17.Size = New System.Drawing.Size(25, 24)
        Me.ChkF1Chaku2Umaban17.TabIndex = 11
        Me.ChkF1Chaku2Umaban17.TabStop = False
        Me.ChkF1Chaku2Umaban17.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.ChkF1Chaku2Umaban17.UseVisualStyleBackColor = False
        '
        'ChkF1Chaku2Umaban16
        '
        Me.ChkF1Chaku2Umaban16.AutoSize = True
        Me.ChkF1Chaku2Umaban16.BackColor = System.Drawing.SystemColors.Control
        Me.ChkF1Chaku2Umaban16.Cursor = System.Windows.Forms.Cursors.Default
        Me.ChkF1Chaku2Umaban16.Font = New System.Drawing.Font("游ゴシック", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.ChkF1Chaku2Umaban16.ForeColor = System.Drawing.SystemColors.WindowText
        Me.ChkF1Chaku2Umaban16.Location = New System.Drawing.Point(209, 256)
        Me.ChkF1Chaku2Umaban16.Margin = New System.Windows.Forms.Padding(0)
        Me.ChkF1Chaku2Umaban16.Name = "ChkF1Chaku2Umaban16"
        Me.ChkF1Chaku2Umaban16.Padding = New System.Windows.Forms.Padding(5)
        Me.ChkF1Chaku2Umaban16.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.ChkF1Chaku2Umaban16.Size = New System.Drawing.Size(25, 24)
        Me.ChkF1Chaku2Umaban16.TabIndex = 12
        Me.ChkF1Chaku2Umaban16.TabStop = False
        Me.ChkF1Chaku2Umaban16.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.ChkF1Chaku2Umaban16.UseVisualStyleBackColor = False
        '
        'ChkF1Chaku2Umaban15
        '
        Me.ChkF1Chaku2Umaban15.AutoSize = True
        Me.ChkF1Chaku2Umaban15.BackColor = System.Drawing.SystemColors.Control
        Me.ChkF1Chaku2Umaban15.Cursor = System.Windows.Forms.Cursors.Default
        Me.ChkF1Chaku2Umaban15.Font = New System.Drawing.Font("游ゴシック", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.ChkF1Chaku2Umaban15.ForeColor = System.Drawing.SystemColors.WindowText
        Me.ChkF1Chaku2Umaban15.Location = New System.Drawing.Point(209, 224)
        Me.ChkF1Chaku2Umaban15.Margin = New System.Windows.Forms.Padding(0)
        Me.ChkF1Chaku2Umaban15.Name = "ChkF1Chaku2Umaban15"
        Me.ChkF1Chaku2Umaban15.Padding = New System.Windows.Forms.Padding(5)
        Me.ChkF1Chaku2Umaban15.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.ChkF1Chaku2Umaban15.Size = New System.Drawing.Size(25, 24)
        Me.ChkF1Chaku2Umaban15.TabIndex = 13
        Me.ChkF1Chaku2Umaban15.TabStop = False
        Me.ChkF1Chaku2Umaban15.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.ChkF1Chaku2Umaban15.UseVisualStyleBackColor = False
        '
        'ChkF1Chaku2Umaban14
        '
        Me.ChkF1Chaku2Umaban14.AutoSize = True
        Me.ChkF1Chaku2Umaban14.BackColor = System.Drawing.SystemColors.Control
        Me.ChkF1Chaku2Umaban14.Cursor = System.Windows.Forms.Cursors.Default
        Me.ChkF1Chaku2Umaban14.Font = New System.Drawing.Font("游ゴシック", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.ChkF1Chaku2Umaban14.ForeColor = System.Drawing.SystemColors.WindowText
        Me.ChkF1Chaku2Umaban14.Location = New System.Drawing.Point(209, 192)
        Me.ChkF1Chaku2Umaban14.Margin = New System.Windows.Forms.Padding(0)
        Me.ChkF1Chaku2Umaban14.Name = "ChkF1Chaku2Umaban14"
        Me.ChkF1Chaku2Umaban14.Padding = New System.Windows.Forms.Padding(5)
        Me.ChkF1Chaku2Umaban14.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.ChkF1Chaku2Umaban14.Size = New System.Drawing.Size(25, 24)
        Me.ChkF1Chaku2Umaban14.TabIndex = 14
        Me.ChkF1Chaku2Umaban14.TabStop = False
        Me.ChkF1Chaku2Umaban14.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.ChkF1Chaku2Umaban14.UseVisualStyleBackColor = False
        '
        'ChkF1Chaku2Umaban13
        '
        Me.ChkF1Chaku2Umaban13.AutoSize = True
        Me.ChkF1Chaku2Umaban13.BackColor = System.Drawing.SystemColors.Control
        Me.ChkF1Chaku2Umaban13.Cursor = System.Windows.Forms.Cursors.Default
        Me.ChkF1Chaku2Umaban13.Font = New System.Drawing.Font("游ゴシック", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.ChkF1Chaku2Umaban13.ForeColor = System.Drawing.SystemColors.WindowText
        Me.ChkF1Chaku2Umaban13.Location = New System.Drawing.Point(209, 160)
        Me.ChkF1Chaku2Umaban13.Margin = New System.Windows.Forms.Padding(0)
        Me.ChkF1Chaku2Umaban13.Name = "ChkF1Chaku2Umaban13"
        Me.ChkF1Chaku2Umaban13.Padding = New System.Windows.Forms.Padding(5)
        Me.ChkF1Chaku2Umaban13.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.ChkF1Chaku2Umaban13.Size = New System.Drawing.Size(25, 24)
        Me.ChkF1Chaku2Umaban13.TabIndex = 15
        Me.ChkF1Chaku2Umaban13.TabStop = False
        Me.ChkF1Chaku2Umaban13.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.ChkF1Chaku2Umaban13.UseVisualStyleBackColor = False
        '
        'ChkF1Chaku2Umaban12
        '
        Me.ChkF1Chaku2Umaban12.AutoSize = True
        Me.ChkF1Chaku2Umaban12.BackColor = System.Drawing.SystemColors.Control
        Me.ChkF1Chaku2Umaban12.Cursor = System.Windows.Forms.Cursors.Default
        Me.ChkF1Chaku2Umaban12.Font = New System.Drawing.Font("游ゴシック", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.ChkF1Chaku2Umaban12.ForeColor = System.Drawing.SystemColors.WindowText
        Me.ChkF1Chaku2Umaban12.Location = New System.Drawing.Point(209, 128)
        Me.ChkF1Chaku2Umaban12.Margin = New System.Windows.Forms.Padding(0)
        Me.ChkF1Chaku2Umaban12.Name = "ChkF1Chaku2Umaban12"
        Me.ChkF1Chaku2Umaban12.Padding = New System.Windows.Forms.Padding(5)
        Me.ChkF1Chaku2Umaban12.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.ChkF1Chaku2Umaban12.Size = New System.Drawing.Size(25, 24)
        Me.ChkF1Chaku2Umaban12.TabIndex = 16
        Me.ChkF1Chaku2Umaban12.TabStop = False
        Me.ChkF1Chaku2Umaban12.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.ChkF1Chaku2Umaban12.UseVisualStyleBackColor = False
        '
        'ChkF1Chaku2Umaban11
        '
        Me.ChkF1Chaku2Umaban11.AutoSize = True
        Me.ChkF1Chaku2Umaban11.BackColor = System.Drawing.SystemColors.Control
        Me.ChkF1Chaku2Umaban11.Cursor = System.Windows.Forms.Cursors.Default
        Me.ChkF1Chaku2Umaban11.Font = New System.Drawing.Font("游ゴシック", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.ChkF1Chaku2Umaban11.ForeColor = System.Drawing.SystemColors.WindowText
        Me.ChkF1Chaku2Umaban11.Location = New System.Drawing.Point(209, 96)
        Me.ChkF1Chaku2Umaban11.Margin = New System.Windows.Forms.Padding(0)
        Me.ChkF1Chaku2Umaban11.Name = "ChkF1Chaku2Umaban11"
        Me.ChkF1Chaku2Umaban11.Padding = New System.Windows.Forms.Padding(5)
        Me.ChkF1Chaku2Umaban11.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.ChkF1Chaku2Umaban11.Size = New System.Drawing.Size(25, 24)
        Me.ChkF1Chaku2Umaban11.TabIndex = 17
        Me.ChkF1Chaku2Umaban11.TabStop = False
        Me.ChkF1Chaku2Umaban11.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.ChkF1Chaku2Umaban11.UseVisualStyleBackColor = False
        '
        'ChkF1Chaku2Umaban10
        '
        Me.ChkF1Chaku2Umaban10.AutoSize = True
        Me.ChkF1Chaku2Umaban10.BackColor = System.Drawing.SystemColors.Control
        Me.ChkF1Chaku2Umaban10.Cursor = System.Windows.Forms.Cursors.Default
        Me.ChkF1Chaku2Umaban10.Font = New System.Drawing.Font("游ゴシック", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.ChkF1Chaku2Umaban10.ForeColor = System.Drawing.SystemColors.WindowText
        Me.ChkF1Chaku2Umaban10.Location = New System.Drawing.Point(209, 64)
        Me.ChkF1Chaku2Umaban10.Margin = New System.Windows.Forms.Padding(0)
        Me.ChkF1Chaku2Umaban10.Name = "ChkF1Chaku2Umaban10"
        Me.ChkF1Chaku2Umaban10.Padding = New System.Windows.Forms.Padding(5)
        Me.ChkF1Chaku2Umaban10.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.ChkF1Chaku2Umaban10.Size = New System.Drawing.Size(25, 24)
        Me.ChkF1Chaku2Umaban10.TabIndex = 18
        Me.ChkF1Chaku2Umaban10.TabStop = False
        Me.ChkF1Chaku2Umaban10.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.ChkF1Chaku2Umaban10.UseVisualStyleBackColor = False
        '
        'ChkF1Chaku1Umaban18
        '
        Me.ChkF1Chaku1Umaban18.AutoSize = True
        Me.ChkF1Chaku1Umaban18.BackColor = System.Drawing.SystemColors.Control
        Me.ChkF1Chaku1Umaban18.Cursor = System.Windows.Forms.Cursors.Default
        Me.ChkF1Chaku1Umaban18.Font = New System.Drawing.Font("游ゴシック", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.ChkF1Chaku1Umaban18.ForeColor = System.Drawing.SystemColors.WindowText
        Me.ChkF1Chaku1Umaban18.Location = New System.Drawing.Point(79, 317)
        Me.ChkF1Chaku1Umaban18.Margin = New System.Windows.Forms.Padding(0)
        Me.ChkF1Chaku1Umaban18.Name = "ChkF1Chaku1Umaban18"
        Me.ChkF1Chaku1Umaban18.Padding = New System.Windows.Forms.Padding(5)
        Me.ChkF1Chaku1Umaban18.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.ChkF1Chaku1Umaban18.Size = New System.Drawing.Size(25, 24)
        Me.ChkF1Chaku1Umaban18.TabIndex = 1
        Me.ChkF1Chaku1Umaban18.TabStop = False
        Me.ChkF1Chaku1Umaban18.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.ChkF1Chaku1Umaban18.UseVisualStyleBackColor = False
        '
        'ChkF1Chaku1Umaban17
        '
        Me.ChkF1Chaku1Umaban17.AutoSize = True
        Me.ChkF1Chaku1Umaban17.BackColor = System.Drawing.SystemColors.Control
        Me.ChkF1Chaku1Umaban17.Cursor = System.Windows.Forms.Cursors.Default
        Me.ChkF1Chaku1Umaban17.Font = New System.Drawing.Font("游ゴシック", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.ChkF1Chaku1Umaban17.ForeColor = System.Drawing.SystemColors.WindowText
        Me.ChkF1Chaku1Umaban17.Location = New System.Drawing.Point(79, 285)
        Me.ChkF1Chaku1Umaban17.Margin = New System.Windows.Forms.Padding(0)
        Me.ChkF1Chaku1Umaban17.Name = "ChkF1Chaku1Umaban17"
        Me.ChkF1Chaku1Umaban17.Padding = New System.Windows.Forms.Padding(5)
        Me.ChkF1Chaku1Umaban17.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.ChkF1Chaku1Umaban17.Size = New System.Drawing.Size(25, 24)
        Me.ChkF1Chaku1Umaban17.TabIndex = 2
        Me.ChkF1Chaku1Umaban17.TabStop = False
        Me.ChkF1Chaku1Umaban17.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.ChkF1Chaku1Umaban17.UseVisualStyleBackColor = False
        '
        'ChkF1Chaku1Umaban16
        '
        Me.ChkF1Chaku1Umaban16.AutoSize = True
        Me.ChkF1Chaku1Umaban16.BackColor = System.Drawing.SystemColors.Control
        Me.ChkF1Chaku1Umaban16.Cursor = System.Windows.Forms.Cursors.Default
        Me.ChkF1Chaku1Umaban16.Font = New System.Drawing.Font("游ゴシック", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.ChkF1Chaku1Umaban16.ForeColor = System.Drawing.SystemColors.WindowText
        Me.ChkF1Chaku1Umaban16.Location = New System.Drawing.Point(79, 253)
        Me.ChkF1Chaku1Umaban16.Margin = New System.Windows.Forms.Padding(0)
        Me.ChkF1Chaku1Umaban16.Name = "ChkF1Chaku1Umaban16"
        Me.ChkF1Chaku1Umaban16.Padding = New System.Windows.Forms.Padding(5)
        Me.ChkF1Chaku1Umaban16.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.ChkF1Chaku1Umaban16.Size = New System.Drawing.Size(25, 24)
        Me.ChkF1Chaku1Umaban16.TabIndex = 3
        Me.ChkF1Chaku1Umaban16.TabStop = False
        Me.ChkF1Chaku1Umaban16.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.ChkF1Chaku1Umaban16.UseVisualStyleBackColor = False
        '
        'ChkF1Chaku1Umaban15
        '
        Me.ChkF1Chaku1Umaban15.AutoSize = True
        Me.ChkF1Chaku1Umaban15.BackColor = System.Drawing.SystemColors.Control
        Me.ChkF1Chaku1Umaban15.Cursor = System.Windows.Forms.Cursors.Default
        Me.ChkF1Chaku1Umaban15.Font = New System.Drawing.Font("游ゴシック", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.ChkF1Chaku1Umaban15.ForeColor = System.Drawing.SystemColors.WindowText
        Me.ChkF1Chaku1Umaban15.Location = New System.Drawing.Point(79, 221)
        Me.ChkF1Chaku1Umaban15.Margin = New System.Windows.Forms.Padding(0)
        Me.ChkF1Chaku1Umaban15.Name = "ChkF1Chaku1Umaban15"
        Me.ChkF1Chaku1Umaban15.Padding = New System.Windows.Forms.Padding(5)
        Me.ChkF1Chaku1Umaban15.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.ChkF1Chaku1Umaban15.Size = New System.Drawing.Size(25, 24)
        Me.ChkF1Chaku1Umaban15.TabIndex = 4
        Me.ChkF1Chaku1Umaban15.TabStop = False
        Me.ChkF1Chaku1Umaban15.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.ChkF1Chaku1Umaban15.UseVisualStyleBackColor = False
        '
        'ChkF1Chaku1Umaban14
        '
        Me.ChkF1Chaku1Umaban14.AutoSize = True
        Me.ChkF1Chaku1Umaban14.BackColor = System.Drawing.SystemColors.Control
        Me.ChkF1Chaku1Umaban14.Cursor = System.Windows.Forms.Cursors.Default
        Me.ChkF1Chaku1Umaban14.Font = New System.Drawing.Font("游ゴシック", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.ChkF1Chaku1Umaban14.ForeColor = System.Drawing.SystemColors.WindowText
        Me.ChkF1Chaku1Umaban14.Location = New System.Drawing.Point(79, 189)
        Me.ChkF1Chaku1Umaban14.Margin = New System.Windows.Forms.Padding(0)
        Me.ChkF1Chaku1Umaban14.Name = "ChkF1Chaku1Umaban14"
        Me.ChkF1Chaku1Umaban14.Padding = New System.Windows.Forms.Padding(5)
        Me.ChkF1Chaku1Umaban14.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.ChkF1Chaku1Umaban14.Size = New System.Drawing.Size(25, 24)
        Me.ChkF1Chaku1Umaban14.TabIndex = 5
        Me.ChkF1Chaku1Umaban14.TabStop = False
        Me.ChkF1Chaku1Umaban14.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.ChkF1Chaku1Umaban14.UseVisualStyleBackColor = False
        '
        'ChkF1Chaku1Umaban13
        '
        Me.ChkF1Chaku1Umaban13.AutoSize = True
        Me.ChkF1Chaku1Umaban13.BackColor = System.Drawing.SystemColors.Control
        Me.ChkF1Chaku1Umaban13.Cursor = System.Windows.Forms.Cursors.Default
        Me.ChkF1Chaku1Umaban13.Font = New System.Drawing.Font("游ゴシック", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.ChkF1Chaku1Umaban13.ForeColor = System.Drawing.SystemColors.WindowText
        Me.ChkF1Chaku1Umaban13.Location = New System.Drawing.Point(79, 157)
        Me.ChkF1Chaku1Umaban13.Margin = New System.Windows.Forms.Padding(0)
        Me.ChkF1Chaku1Umaban13.Name = "ChkF1Chaku1Umaban13"
        Me.ChkF1Chaku1Umaban13.Padding = New System.Windows.Forms.Padding(5)
        Me.ChkF1Chaku1Umaban13.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.ChkF1Chaku1Umaban13.Size = New System.Drawing.Size(25, 24)
        Me.ChkF1Chaku1Umaban13.TabIndex = 6
        Me.ChkF1Chaku1Umaban13.TabStop = False
        Me.ChkF1Chaku1Umaban13.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.ChkF1Chaku1Umaban13.UseVisualStyleBackColor = False
        '
        'ChkF1Chaku1Umaban12
        '
        Me.ChkF1Chaku1Umaban12.AutoSize = True
        Me.ChkF1Chaku1Umaban12.BackColor = System.Drawing.SystemColors.Control
        Me.ChkF1Chaku1Umaban12.Cursor = System.Windows.Forms.Cursors.Default
        Me.ChkF1Chaku1Umaban12.Font = New System.Drawing.Font("游ゴシック", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.ChkF1Chaku1Umaban12.ForeColor = System.Drawing.SystemColors.WindowText
        Me.ChkF1Chaku1Umaban12.Location = New System.Drawing.Point(79, 125)
        Me.ChkF1Chaku1Umaban12.Margin = New System.Windows.Forms.Padding(0)
        Me.ChkF1Chaku1Umaban12.Name = "ChkF1Chaku1Umaban12"
        Me.ChkF1Chaku1Umaban12.Padding = New System.Windows.Forms.Padding(5)
        Me.ChkF1Chaku1Umaban12.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.ChkF1Chaku1Umaban12.Size = New System.Drawing.Size(25, 24)
        Me.ChkF1Chaku1Umaban12.TabIndex = 7
        Me.ChkF1Chaku1Umaban12.TabStop = False
        Me.ChkF1Chaku1Umaban12.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.ChkF1Chaku1Umaban12.UseVisualStyleBackColor = False
        '
        'ChkF1Chaku1Umaban11
        '
        Me.ChkF1Chaku1Umaban11.AutoSize = True
        Me.ChkF1Chaku1Umaban11.BackColor = System.Drawing.SystemColors.Control
        Me.ChkF1Chaku1Umaban11.Cursor = System.Windows.Forms.Cursors.Default
        Me.ChkF1Chaku1Umaban11.Font = New System.Drawing.Font("游ゴシック", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.ChkF1Chaku1Umaban11.ForeColor = System.Drawing.SystemColors.WindowText
        Me.ChkF1Chaku1Umaban11.Location = New System.Drawing.Point(79, 93)
        Me.ChkF1Chaku1Umaban11.Margin = New System.Windows.Forms.Padding(0)
        Me.ChkF1Chaku1Umaban11.Name = "ChkF1Chaku1Umaban11"
        Me.ChkF1Chaku1Umaban11.Padding = New System.Windows.Forms.Padding(5)
        Me.ChkF1Chaku1Umaban11.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.ChkF1Chaku1Umaban11.Size = New System.Drawing.Size(25, 24)
        Me.ChkF1Chaku1Umaban11.TabIndex = 8
        Me.ChkF1Chaku1Umaban11.TabStop = False
        Me.ChkF1Chaku1Umaban11.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.ChkF1Chaku1Umaban11.UseVisualStyleBackColor = False
        '
        'ChkF1Chaku1Umaban10
        '
        Me.ChkF1Chaku1Umaban10.AutoSize = True
        Me.ChkF1Chaku1Umaban10.BackColor = System.Drawing.SystemColors.Control
        Me.ChkF1Chaku1Umaban10.Cursor = System.Windows.Forms.Cursors.Default
        Me.ChkF1Chaku1Umaban10.Font = New System.Drawing.Font("游ゴシック", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.ChkF1Chaku1Umaban10.ForeColor = System.Drawing.SystemColors.WindowText
        Me.ChkF1Chaku1Umaban10.Location = New System.Drawing.Point(79, 61)
        Me.ChkF1Chaku1Umaban10.Margin = New System.Windows.Forms.Padding(0)
        Me.ChkF1Chaku1Umaban10.Name = "ChkF1Chaku1Umaban10"
        Me.ChkF1Chaku1Umaban10.Padding = New System.Windows.Forms.Padding(5)
        Me.ChkF1Chaku1Umaban10.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.ChkF1Chaku1Umaban10.Size = New System.Drawing.Size(25, 24)
        Me.ChkF1Chaku1Umaban10.TabIndex = 9
        Me.ChkF1Chaku1Umaban10.TabStop = False
        Me.ChkF1Chaku1Umaban10.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.ChkF1Chaku1Umaban10.UseVisualStyleBackColor = False
        '
        'BtnF1Tenkai3RF
        '
        Me.BtnF1Tenkai3RF.BackColor = System.Drawing.SystemColors.Control
        Me.BtnF1Tenkai3RF.Cursor = System.Windows.Forms.Cursors.Default
        Me.BtnF1Tenkai3RF.Font = New System.Drawing.Font("游ゴシック", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.BtnF1Tenkai3RF.ForeColor = System.Drawing.SystemColors.ControlText
        Me.BtnF1Tenkai3RF.Location = New System.Drawing.Point(277, 381)
        Me.BtnF1Tenkai3RF.Name = "BtnF1Tenkai3RF"
        Me.BtnF1Tenkai3RF.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.BtnF1Tenkai3RF.Size = New System.Drawing.Size(90, 30)
        Me.BtnF1Tenkai3RF.TabIndex = 0
        Me.BtnF1Tenkai3RF.Text = "３連複展開"
        Me.BtnF1Tenkai3RF.UseVisualStyleBackColor = True
        '
        'LblF1Chaku3
        '
        Me.LblF1Chaku3.BackColor = System.Drawing.Color.Transparent
        Me.LblF1Chaku3.Font = New System.Drawing.Font("MS UI Gothic", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.LblF1Chaku3.Location = New System.Drawing.Point(277, 32)
        Me.LblF1Chaku3.Margin = New System.Windows.Forms.Padding(3)
        Me.LblF1Chaku3.Name = "LblF1Chaku3"
        Me.LblF1Chaku3.Size = New System.Drawing.Size(90, 25)
        Me.LblF1Chaku3.TabIndex = 0
        Me.LblF1Chaku3.Text = "３着（相手）"
        Me.LblF1Chaku3.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'LblF1Chaku2
        '
        Me.LblF1Chaku2.BackColor = System.Drawing.Color.Transparent
        Me.LblF1Chaku2.Font = New System.Drawing.Font("MS UI Gothic", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.LblF1Chaku2.Location = New System.Drawing.Point(147, 32)
        Me.LblF1Chaku2.Margin = New System.Windows.Forms.Padding(3)
        Me.LblF1Chaku2.Name = "LblF1Chaku2"
        Me.LblF1Chaku2.Size = New System.Drawing.Size(90, 25)
        Me.LblF1Chaku2.TabIndex = 0
        Me.LblF1Chaku2.Text = "２着（相手）"
        Me.LblF1Chaku2.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'LblF1Chaku1
        '
        Me.LblF1Chaku1.BackColor = System.Drawing.Color.Transparent
        Me.LblF1Chaku1.Font = New System.Drawing.Font("MS UI Gothic", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.LblF1Chaku1.Location = New System.Drawing.Point(17, 32)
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
        Me.BtnF1Tenkai2RT.TabIndex = 0
        Me.BtnF1Tenkai2RT.Text = "２車単展開"
        Me.BtnF1Tenkai2RT.UseVisualStyleBackColor = True
        '
        'ChkF1Chaku3Umaban9
        '
        Me.ChkF1Chaku3Umaban9.AutoSize = True
        Me.ChkF1Chaku3Umaban9.BackColor = System.Drawing.SystemColors.Control
        Me.ChkF1Chaku3Umaban9.Cursor = System.Windows.Forms.Cursors.Default
        Me.ChkF1Chaku3Umaban9.Font = New System.Drawing.Font("游ゴシック", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.ChkF1Chaku3Umaban9.ForeColor = System.Drawing.SystemColors.WindowText
        Me.ChkF1Chaku3Umaban9.Location = New System.Drawing.Point(277, 317)
        Me.ChkF1Chaku3Umaban9.Margin = New System.Windows.Forms.Padding(0)
        Me.ChkF1Chaku3Umaban9.Name = "ChkF1Chaku3Umaban9"
        Me.ChkF1Chaku3Umaban9.Padding = New System.Windows.Forms.Padding(5)
        Me.ChkF1Chaku3Umaban9.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.ChkF1Chaku3Umaban9.Size = New System.Drawing.Size(25, 24)
        Me.ChkF1Chaku3Umaban9.TabIndex = 0
        Me.ChkF1Chaku3Umaban9.TabStop = False
        Me.ChkF1Chaku3Umaban9.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.ChkF1Chaku3Umaban9.UseVisualStyleBackColor = False
        '
        'ChkF1Chaku3Umaban8
        '
        Me.ChkF1Chaku3Umaban8.AutoSize = True
        Me.ChkF1Chaku3Umaban8.BackColor = System.Drawing.SystemColors.Control
        Me.ChkF1Chaku3Umaban8.Cursor = System.Windows.Forms.Cursors.Default
        Me.ChkF1Chaku3Umaban8.Font = New System.Drawing.Font("游ゴシック", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.ChkF1Chaku3Umaban8.ForeColor = System.Drawing.SystemColors.WindowText
        Me.ChkF1Chaku3Umaban8.Location = New System.Drawing.Point(277, 285)
        Me.ChkF1Chaku3Umaban8.Margin = New System.Windows.Forms.Padding(0)
        Me.ChkF1Chaku3Umaban8.Name = "ChkF1Chaku3Umaban8"
        Me.ChkF1Chaku3Umaban8.Padding = New System.Windows.Forms.Padding(5)
        Me.ChkF1Chaku3Umaban8.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.ChkF1Chaku3Umaban8.Size = New System.Drawing.Size(25, 24)
        Me.ChkF1Chaku3Umaban8.TabIndex = 0
        Me.ChkF1Chaku3Umaban8.TabStop = False
        Me.ChkF1Chaku3Umaban8.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.ChkF1Chaku3Umaban8.UseVisualStyleBackColor = False
        '
        'ChkF1Chaku3Umaban7
        '
        Me.ChkF1Chaku3Umaban7.AutoSize = True
        Me.ChkF1Chaku3Umaban7.BackColor = System.Drawing.SystemColors.Control
        Me.ChkF1Chaku3Umaban7.Cursor = System.Windows.Forms.Cursors.Default
        Me.ChkF1Chaku3Umaban7.Font = New System.Drawing.Font("游ゴシック", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.ChkF1Chaku3Umaban7.ForeColor = System.Drawing.SystemColors.WindowText
        Me.ChkF1Chaku3Umaban7.Location = New System.Drawing.Point(277, 253)
        Me.ChkF1Chaku3Umaban7.Margin = New System.Windows.Forms.Padding(0)
        Me.ChkF1Chaku3Umaban7.Name = "ChkF1Chaku3Umaban7"
        Me.ChkF1Chaku3Umaban7.Padding = New System.Windows.Forms.Padding(5)
        Me.ChkF1Chaku3Umaban7.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.ChkF1Chaku3Umaban7.Size = New System.Drawing.Size(25, 24)
        Me.ChkF1Chaku3Umaban7.TabIndex = 0
        Me.ChkF1Chaku3Umaban7.TabStop = False
        Me.ChkF1Chaku3Umaban7.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.ChkF1Chaku3Umaban7.UseVisualStyleBackColor = False
        '
        'ChkF1Chaku3Umaban6
        '
        Me.ChkF1Chaku3Umaban6.AutoSize = True
        Me.ChkF1Chaku3Umaban6.BackColor = System.Drawing.SystemColors.Control
        Me.ChkF1Chaku3Umaban6.Cursor = System.Windows.Forms.Cursors.Default
        Me.ChkF1Chaku3Umaban6.Font = New System.Drawing.Font("游ゴシック", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.ChkF1Chaku3Umaban6.ForeColor = System.Drawing.SystemColors.WindowText
        Me.ChkF1Chaku3Umaban6.Location = New System.Drawing.Point(277, 221)
        Me.ChkF1Chaku3Umaban6.Margin = New System.Windows.Forms.Padding(0)
        Me.ChkF1Chaku3Umaban6.Name = "ChkF1Chaku3Umaban6"
        Me.ChkF1Chaku3Umaban6.Padding = New System.Windows.Forms.Padding(5)
        Me.ChkF1Chaku3Umaban6.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.ChkF1Chaku3Umaban6.Size = New System.Drawing.Size(25, 24)
        Me.ChkF1Chaku3Umaban6.TabIndex = 0
        Me.ChkF1Chaku3Umaban6.TabStop = False
        Me.ChkF1Chaku3Umaban6.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.ChkF1Chaku3Umaban6.UseVisualStyleBackColor = False
        '
        'ChkF1Chaku3Umaban5
        '
        Me.ChkF1Chaku3Umaban5.AutoSize = True
        Me.ChkF1Chaku3Umaban5.BackColor = System.Drawing.SystemColors.Control
        Me.ChkF1Chaku3Umaban5.Cursor = System.Windows.Forms.Cursors.Default
        Me.ChkF1Chaku3Umaban5.Font = New System.Drawing.Font("游ゴシック", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.ChkF1Chaku3Umaban5.ForeColor = System.Drawing.SystemColors.WindowText
        Me.ChkF1Chaku3Umaban5.Location = New System.Drawing.Point(277, 189)
        Me.ChkF1Chaku3Umaban5.Margin = New System.Windows.Forms.Padding(0)
        Me.ChkF1Chaku3Umaban5.Name = "ChkF1Chaku3Umaban5"
        Me.ChkF1Chaku3Umaban5.Padding = New System.Windows.Forms.Padding(5)
        Me.ChkF1Chaku3Umaban5.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.ChkF1Chaku3Umaban5.Size = New System.Drawing.Size(25, 24)
        Me.ChkF1Chaku3Umaban5.TabIndex = 0
        Me.ChkF1Chaku3Umaban5.TabStop = False
        Me.ChkF1Chaku3Umaban5.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.ChkF1Chaku3Umaban5.UseVisualStyleBackColor = False
        '
        'ChkF1Chaku3Umaban4
        '
        Me.ChkF1Chaku3Umaban4.AutoSize = True
        Me.ChkF1Chaku3Umaban4.BackColor = System.Drawing.SystemColors.Control
        Me.ChkF1Chaku3Umaban4.Cursor = System.Windows.Forms.Cursors.Default
        Me.ChkF1Chaku3Umaban4.Font = New System.Drawing.Font("游ゴシック", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.ChkF1Chaku3Umaban4.ForeColor = System.Drawing.SystemColors.WindowText
        Me.ChkF1Chaku3Umaban4.Location = New System.Drawing.Point(277, 157)
        Me.ChkF1Chaku3Umaban4.Margin = New System.Windows.Forms.Padding(0)
        Me.ChkF1Chaku3Umaban4.Name = "ChkF1Chaku3Umaban4"
        Me.ChkF1Chaku3Umaban4.Padding = New System.Windows.Forms.Padding(5)
        Me.ChkF1Chaku3Umaban4.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.ChkF1Chaku3Umaban4.Size = New System.Drawing.Size(25, 24)
        Me.ChkF1Chaku3Umaban4.TabIndex = 0
        Me.ChkF1Chaku3Umaban4.TabStop = False
        Me.ChkF1Chaku3Umaban4.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.ChkF1Chaku3Umaban4.UseVisualStyleBackColor = False
        '
        'ChkF1Chaku3Umaban3
        '
        Me.ChkF1Chaku3Umaban3.AutoSize = True
        Me.ChkF1Chaku3Umaban3.BackColor = System.Drawing.SystemColors.Control
        Me.ChkF1Chaku3Umaban3.Cursor = System.Windows.Forms.Cursors.Default
        Me.ChkF1Chaku3Umaban3.Font = New System.Drawing.Font("游ゴシック", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.ChkF1Chaku3Umaban3.ForeColor = System.Drawing.SystemColors.WindowText
        Me.ChkF1Chaku3Umaban3.Location = New System.Drawing.Point(277, 125)
        Me.ChkF1Chaku3Umaban3.Margin = New System.Windows.Forms.Padding(0)
        Me.ChkF1Chaku3Umaban3.Name = "ChkF1Chaku3Umaban3"
        Me.ChkF1Chaku3Umaban3.Padding = New System.Windows.Forms.Padding(5)
        Me.ChkF1Chaku3Umaban3.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.ChkF1Chaku3Umaban3.Size = New System.Drawing.Size(25, 24)
        Me.ChkF1Chaku3Umaban3.TabIndex = 0
        Me.ChkF1Chaku3Umaban3.TabStop = False
        Me.ChkF1Chaku3Umaban3.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.ChkF1Chaku3Umaban3.UseVisualStyleBackColor = False
        '
        'ChkF1Chaku3Umaban2
        '
        Me.ChkF1Chaku3Umaban2.AutoSize = True
        Me.ChkF1Chaku3Umaban2.BackColor = System.Drawing.SystemColors.Control
        Me.ChkF1Chaku3Umaban2.Cursor = System.Windows.Forms.Cursors.Default
        Me.ChkF1Chaku3Umaban2.Font = New System.Drawing.Font("游ゴシック", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.ChkF1Chaku3Umaban2.ForeColor = System.Drawing.SystemColors.WindowText
        Me.ChkF1Chaku3Umaban2.Location = New System.Drawing.Point(277, 93)
        Me.ChkF1Chaku3Umaban2.Margin = New System.Windows.Forms.Padding(0)
        Me.ChkF1Chaku3Umaban2.Name = "ChkF1Chaku3Umaban2"
        Me.ChkF1Chaku3Umaban2.Padding = New System.Windows.Forms.Padding(5)
        Me.ChkF1Chaku3Umaban2.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.ChkF1Chaku3Umaban2.Size = New System.Drawing.Size(25, 24)
        Me.ChkF1Chaku3Umaban2.TabIndex = 0
        Me.ChkF1Chaku3Umaban2.TabStop = False
        Me.ChkF1Chaku3Umaban2.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.ChkF1Chaku3Umaban2.UseVisualStyleBackColor = False
        '
        'ChkF1Chaku3Umaban1
        '
        Me.ChkF1Chaku3Umaban1.AutoSize = True
        Me.ChkF1Chaku3Umaban1.BackColor = System.Drawing.SystemColors.Control
        Me.ChkF1Chaku3Umaban1.Cursor = System.Windows.Forms.Cursors.Default
        Me.ChkF1Chaku3Umaban1.Font = New System.Drawing.Font("游ゴシック", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.ChkF1Chaku3Umaban1.ForeColor = System.Drawing.SystemColors.WindowText
        Me.ChkF1Chaku3Umaban1.Location = New System.Drawing.Point(277, 61)
        Me.ChkF1Chaku3Umaban1.Margin = New System.Windows.Forms.Padding(0)
        Me.ChkF1Chaku3Umaban1.Name = "ChkF1Chaku3Umaban1"
        Me.ChkF1Chaku3Umaban1.Padding = New System.Windows.Forms.Padding(5)
        Me.ChkF1Chaku3Umaban1.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.ChkF1Chaku3Umaban1.Size = New System.Drawing.Size(25, 24)
        Me.ChkF1Chaku3Umaban1.TabIndex = 0
        Me.ChkF1Chaku3Umaban1.TabStop = False
        Me.ChkF1Chaku3Umaban1.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.ChkF1Chaku3Umaban1.UseVisualStyleBackColor = False
        '
        'ChkF1Chaku2Umaban9
        '
        Me.ChkF1Chaku2Umaban9.AutoSize = True
        Me.ChkF1Chaku2Umaban9.BackColor = System.Drawing.SystemColors.Control
        Me.ChkF1Chaku2Umaban9.Cursor = System.Windows.Forms.Cursors.Default
        Me.ChkF1Chaku2Umaban9.Font = New System.Drawing.Font("游ゴシック", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.ChkF1Chaku2Umaban9.ForeColor = System.Drawing.SystemColors.WindowText
        Me.ChkF1Chaku2Umaban9.Location = New System.Drawing.Point(147, 320)
        Me.ChkF1Chaku2Umaban9.Margin = New System.Windows.Forms.Padding(0)
        Me.ChkF1Chaku2Umaban9.Name = "ChkF1Chaku2Umaban9"
        Me.ChkF1Chaku2Umaban9.Padding = New System.Windows.Forms.Padding(5)
        Me.ChkF1Chaku2Umaban9.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.ChkF1Chaku2Umaban9.Size = New System.Drawing.Size(25, 24)
        Me.ChkF1Chaku2Umaban9.TabIndex = 0
        Me.ChkF1Chaku2Umaban9.TabStop = False
        Me.ChkF1Chaku2Umaban9.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.ChkF1Chaku2Umaban9.UseVisualStyleBackColor = False
        '
        'ChkF1Chaku2Umaban8
        '
        Me.ChkF1Chaku2Umaban8.AutoSize = True
        Me.ChkF1Chaku2Umaban8.BackColor = System.Drawing.SystemColors.Control
        Me.ChkF1Chaku2Umaban8.Cursor = System.Windows.Forms.Cursors.Default
        Me.ChkF1Chaku2Umaban8.Font = New System.Drawing.Font("游ゴシック", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.ChkF1Chaku2Umaban8.ForeColor = System.Drawing.SystemColors.WindowText
        Me.ChkF1Chaku2Umaban8.Location = New System.Drawing.Point(147, 288)
        Me.ChkF1Chaku2Umaban8.Margin = New System.Windows.Forms.Padding(0)
        Me.ChkF1Chaku2Umaban8.Name = "ChkF1Chaku2Umaban8"
        Me.ChkF1Chaku2Umaban8.Padding = New System.Windows.Forms.Padding(5)
        Me.ChkF1Chaku2Umaban8.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.ChkF1Chaku2Umaban8.Size = New System.Drawing.Size(25, 24)
        Me.ChkF1Chaku2Umaban8.TabIndex = 0
        Me.ChkF1Chaku2Umaban8.TabStop = False
        Me.ChkF1Chaku2Umaban8.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.ChkF1Chaku2Umaban8.UseVisualStyleBackColor = False
        '
        'ChkF1Chaku2Umaban7
        '
        Me.ChkF1Chaku2Umaban7.AutoSize = True
        Me.ChkF1Chaku2Umaban7.BackColor = System.Drawing.SystemColors.Control
        Me.ChkF1Chaku2Umaban7.Cursor = System.Windows.Forms.Cursors.Default
        Me.ChkF1Chaku2Umaban7.Font = New System.Drawing.Font("游ゴシック", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.ChkF1Chaku2Umaban7.ForeColor = System.Drawing.SystemColors.WindowText
        Me.ChkF1Chaku2Umaban7.Location = New System.Drawing.Point(147, 256)
        Me.ChkF1Chaku2Umaban7.Margin = New System.Windows.Forms.Padding(0)
        Me.ChkF1Chaku2Umaban7.Name = "ChkF1Chaku2Umaban7"
        Me.ChkF1Chaku2Umaban7.Padding = New System.Windows.Forms.Padding(5)
        Me.ChkF1Chaku2Umaban7.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.ChkF1Chaku2Umaban7.Size = New System.Drawing.Size(25, 24)
        Me.ChkF1Chaku2Umaban7.TabIndex = 0
        Me.ChkF1Chaku2Umaban7.TabStop = False
        Me.ChkF1Chaku2Umaban7.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.ChkF1Chaku2Umaban7.UseVisualStyleBackColor = False
        '
        'ChkF1Chaku2Umaban6
        '
        Me.ChkF1Chaku2Umaban6.AutoSize = True
        Me.ChkF1Chaku2Umaban6.BackColor = System.Drawing.SystemColors.Control
        Me.ChkF1Chaku2Umaban6.Cursor = System.Windows.Forms.Cursors.Default
        Me.ChkF1Chaku2Umaban6.Font = New System.Drawing.Font("游ゴシック", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.ChkF1Chaku2Umaban6.ForeColor = System.Drawing.SystemColors.WindowText
        Me.ChkF1Chaku2Umaban6.Location = New System.Drawing.Point(147, 224)
        Me.ChkF1Chaku2Umaban6.Margin = New System.Windows.Forms.Padding(0)
        Me.ChkF1Chaku2Umaban6.Name = "ChkF1Chaku2Umaban6"
        Me.ChkF1Chaku2Umaban6.Padding = New System.Windows.Forms.Padding(5)
        Me.ChkF1Chaku2Umaban6.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.ChkF1Chaku2Umaban6.Size = New System.Drawing.Size(25, 24)
        Me.ChkF1Chaku2Umaban6.TabIndex = 0
        Me.ChkF1Chaku2Umaban6.TabStop = False
        Me.ChkF1Chaku2Umaban6.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.ChkF1Chaku2Umaban6.UseVisualStyleBackColor = False
        '
        'ChkF1Chaku2Umaban5
        '
        Me.ChkF1Chaku2Umaban5.AutoSize = True
        Me.ChkF1Chaku2Umaban5.BackColor = System.Drawing.SystemColors.Control
        Me.ChkF1Chaku2Umaban5.Cursor = System.Windows.Forms.Cursors.Default
        Me.ChkF1Chaku2Umaban5.Font = New System.Drawing.Font("游ゴシック", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.ChkF1Chaku2Umaban5.ForeColor = System.Drawing.SystemColors.WindowText
        Me.ChkF1Chaku2Umaban5.Location = New System.Drawing.Point(147, 192)
        Me.ChkF1Chaku2Umaban5.Margin = New System.Windows.Forms.Padding(0)
        Me.ChkF1Chaku2Umaban5.Name = "ChkF1Chaku2Umaban5"
        Me.ChkF1Chaku2Umaban5.Padding = New System.Windows.Forms.Padding(5)
        Me.ChkF1Chaku2Umaban5.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.ChkF1Chaku2Umaban5.Size = New System.Drawing.Size(25, 24)
        Me.ChkF1Chaku2Umaban5.TabIndex = 0
        Me.ChkF1Chaku2Umaban5.TabStop = False
        Me.ChkF1Chaku2Umaban5.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.ChkF1Chaku2Umaban5.UseVisualStyleBackColor = False
        '
        'ChkF1Chaku2Umaban4
        '
        Me.ChkF1Chaku2Umaban4.AutoSize = True
        Me.ChkF1Chaku2Umaban4.BackColor = System.Drawing.SystemColors.Control
        Me.ChkF1Chaku2Umaban4.Cursor = System.Windows.Forms.Cursors.Default
        Me.ChkF1Chaku2Umaban4.Font = New System.Drawing.Font("游ゴシック", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.ChkF1Chaku2Umaban4.ForeColor = System.Drawing.SystemColors.WindowText
        Me.ChkF1Chaku2Umaban4.Location = New System.Drawing.Point(147, 160)
        Me.ChkF1Chaku2Umaban4.Margin = New System.Windows.Forms.Padding(0)
        Me.ChkF1Chaku2Umaban4.Name = "ChkF1Chaku2Umaban4"
        Me.ChkF1Chaku2Umaban4.Padding = New System.Windows.Forms.Padding(5)
        Me.ChkF1Chaku2Umaban4.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.ChkF1Chaku2Umaban4.Size = New System.Drawing.Size(25, 24)
        Me.ChkF1Chaku2Umaban4.TabIndex = 0
        Me.ChkF1Chaku2Umaban4.TabStop = False
        Me.ChkF1Chaku2Umaban4.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.ChkF1Chaku2Umaban4.UseVisualStyleBackColor = False
        '
        'ChkF1Chaku2Umaban3
        '
        Me.ChkF1Chaku2Umaban3.AutoSize = True
        Me.ChkF1Chaku2Umaban3.BackColor = System.Drawing.SystemColors.Control
        Me.ChkF1Chaku2Umaban3.Cursor = System.Windows.Forms.Cursors.Default
        Me.ChkF1Chaku2Umaban3.Font = New System.Drawing.Font("游ゴシック", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.ChkF1Chaku2Umaban3.ForeColor = System.Drawing.SystemColors.WindowText
        Me.ChkF1Chaku2Umaban3.Location = New System.Drawing.Point(147, 128)
        Me.ChkF1Chaku2Umaban3.Margin = New System.Windows.Forms.Padding(0)
        Me.ChkF1Chaku2Umaban3.Name = "ChkF1Chaku2Umaban3"
        Me.ChkF1Chaku2Umaban3.Padding = New System.Windows.Forms.Padding(5)
        Me.ChkF1Chaku2Umaban3.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.ChkF1Chaku2Umaban3.Size = New System.Drawing.Size(25, 24)
        Me.ChkF1Chaku2Umaban3.TabIndex = 0
        Me.ChkF1Chaku2Umaban3.TabStop = False
        Me.ChkF1Chaku2Umaban3.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.ChkF1Chaku2Umaban3.UseVisualStyleBackColor = False
        '
        'ChkF1Chaku2Umaban2
        '
        Me.ChkF1Chaku2Umaban2.AutoSize = True
        Me.ChkF1Chaku2Umaban2.BackColor = System.Drawing.SystemColors.Control
        Me.ChkF1Chaku2Umaban2.Cursor = System.Windows.Forms.Cursors.Default
        Me.ChkF1Chaku2Umaban2.Font = New System.Drawing.Font("游ゴシック", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.ChkF1Chaku2Umaban2.ForeColor = System.Drawing.SystemColors.WindowText
        Me.ChkF1Chaku2Umaban2.Location = New System.Drawing.Point(147, 96)
        Me.ChkF1Chaku2Umaban2.Margin = New System.Windows.Forms.Padding(0)
        Me.ChkF1Chaku2Umaban2.Name = "ChkF1Chaku2Umaban2"
        Me.ChkF1Chaku2Umaban2.Padding = New System.Windows.Forms.Padding(5)
        Me.ChkF1Chaku2Umaban2.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.ChkF1Chaku2Umaban2.Size = New System.Drawing.Size(25, 24)
        Me.ChkF1Chaku2Umaban2.TabIndex = 0
        Me.ChkF1Chaku2Umaban2.TabStop = False
        Me.ChkF1Chaku2Umaban2.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.ChkF1Chaku2Umaban2.UseVisualStyleBackColor = False
        '
        'ChkF1Chaku2Umaban1
        '
        Me.ChkF1Chaku2Umaban1.AutoSize = True
        Me.ChkF1Chaku2Umaban1.BackColor = System.Drawing.SystemColors.Control
        Me.ChkF1Chaku2Umaban1.Cursor = System.Windows.Forms.Cursors.Default
        Me.ChkF1Chaku2Umaban1.Font = New System.Drawing.Font("游ゴシック", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.ChkF1Chaku2Umaban1.ForeColor = System.Drawing.SystemColors.WindowText
        Me.ChkF1Chaku2Umaban1.Location = New System.Drawing.Point(147, 64)
        Me.ChkF1Chaku2Umaban1.Margin = New System.Windows.Forms.Padding(0)
        Me.ChkF1Chaku2Umaban1.Name = "ChkF1Chaku2Umaban1"
        Me.ChkF1Chaku2Umaban1.Padding = New System.Windows.Forms.Padding(5)
        Me.ChkF1Chaku2Umaban1.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.ChkF1Chaku2Umaban1.Size = New System.Drawing.Size(25, 24)
        Me.ChkF1Chaku2Umaban1.TabIndex = 0
        Me.ChkF1Chaku2Umaban1.TabStop = False
        Me.ChkF1Chaku2Umaban1.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.ChkF1Chaku2Umaban1.UseVisualStyleBackColor = False
        '
        'BtnF1Tenkai3RT
        '
        Me.BtnF1Tenkai3RT.BackColor = System.Drawing.SystemColors.Control
        Me.BtnF1Tenkai3RT.Cursor = System.Windows.Forms.Cursors.Default
        Me.BtnF1Tenkai3RT.Font = New System.Drawing.Font("游ゴシック", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.BtnF1Tenkai3RT.ForeColor = System.Drawing.SystemColors.ControlText
        Me.BtnF1Tenkai3RT.Location = New System.Drawing.Point(147, 381)
        Me.BtnF1Tenkai3RT.Name = "BtnF1Tenkai3RT"
        Me.BtnF1Tenkai3RT.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.BtnF1Tenkai3RT.Size = New System.Drawing.Size(90, 30)
        Me.BtnF1Tenkai3RT.TabIndex = 0
        Me.BtnF1Tenkai3RT.Text = "３連単展開"
        Me.BtnF1Tenkai3RT.UseVisualStyleBackColor = True
        '
        'ChkF1Chaku1Umaban9
        '
        Me.ChkF1Chaku1Umaban9.AutoSize = True
        Me.ChkF1Chaku1Umaban9.BackColor = System.Drawing.SystemColors.Control
        Me.ChkF1Chaku1Umaban9.Cursor = System.Windows.Forms.Cursors.Default
        Me.ChkF1Chaku1Umaban9.Font = New System.Drawing.Font("游ゴシック", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.ChkF1Chaku1Umaban9.ForeColor = System.Drawing.SystemColors.WindowText
        Me.ChkF1Chaku1Umaban9.Location = New System.Drawing.Point(17, 316)
        Me.ChkF1Chaku1Umaban9.Margin = New System.Windows.Forms.Padding(0)
        Me.ChkF1Chaku1Umaban9.Name = "ChkF1Chaku1Umaban9"
        Me.ChkF1Chaku1Umaban9.Padding = New System.Windows.Forms.Padding(5)
        Me.ChkF1Chaku1Umaban9.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.ChkF1Chaku1Umaban9.Size = New System.Drawing.Size(25, 24)
        Me.ChkF1Chaku1Umaban9.TabIndex = 0
        Me.ChkF1Chaku1Umaban9.TabStop = False
        Me.ChkF1Chaku1Umaban9.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.ChkF1Chaku1Umaban9.UseVisualStyleBackColor = False
        '
        'ChkF1Chaku1Umaban8
        '
        Me.ChkF1Chaku1Umaban8.AutoSize = True
        Me.ChkF1Chaku1Umaban8.BackColor = System.Drawing.SystemColors.Control
        Me.ChkF1Chaku1Umaban8.Cursor = System.Windows.Forms.Cursors.Default
        Me.ChkF1Chaku1Umaban8.Font = New System.Drawing.Font("游ゴシック", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.ChkF1Chaku1Umaban8.ForeColor = System.Drawing.SystemColors.WindowText
        Me.ChkF1Chaku1Umaban8.Location = New System.Drawing.Point(17, 284)
        Me.ChkF1Chaku1Umaban8.Margin = New System.Windows.Forms.Padding(0)
        Me.ChkF1Chaku1Umaban8.Name = "ChkF1Chaku1Umaban8"
        Me.ChkF1Chaku1Umaban8.Padding = New System.Windows.Forms.Padding(5)
        Me.ChkF1Chaku1Umaban8.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.ChkF1Chaku1Umaban8.Size = New System.Drawing.Size(25, 24)
        Me.ChkF1Chaku1Umaban8.TabIndex = 0
        Me.ChkF1Chaku1Umaban8.TabStop = False
        Me.ChkF1Chaku1Umaban8.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.ChkF1Chaku1Umaban8.UseVisualStyleBackColor = False
        '
        'ChkF1Chaku1Umaban7
        '
        Me.ChkF1Chaku1Umaban7.AutoSize = True
        Me.ChkF1Chaku1Umaban7.BackColor = System.Drawing.SystemColors.Control
        Me.ChkF1Chaku1Umaban7.Cursor = System.Windows.Forms.Cursors.Default
        Me.ChkF1Chaku1Umaban7.Font = New System.Drawing.Font("游ゴシック", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.ChkF1Chaku1Umaban7.ForeColor = System.Drawing.SystemColors.WindowText
        Me.ChkF1Chaku1Umaban7.Location = New System.Drawing.Point(17, 252)
        Me.ChkF1Chaku1Umaban7.Margin = New System.Windows.Forms.Padding(0)
        Me.ChkF1Chaku1Umaban7.Name = "ChkF1Chaku1Umaban7"
        Me.ChkF1Chaku1Umaban7.Padding = New System.Windows.Forms.Padding(5)
        Me.ChkF1Chaku1Umaban7.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.ChkF1Chaku1Umaban7.Size = New System.Drawing.Size(25, 24)
        Me.ChkF1Chaku1Umaban7.TabIndex = 0
        Me.ChkF1Chaku1Umaban7.TabStop = False
        Me.ChkF1Chaku1Umaban7.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.ChkF1Chaku1Umaban7.UseVisualStyleBackColor = False
        '
        'ChkF1Chaku1Umaban6
        '
        Me.ChkF1Chaku1Umaban6.AutoSize = True
        Me.ChkF1Chaku1Umaban6.BackColor = System.Drawing.SystemColors.Control
        Me.ChkF1Chaku1Umaban6.Cursor = System.Windows.Forms.Cursors.Default
        Me.ChkF1Chaku1Umaban6.Font = New System.Drawing.Font("游ゴシック", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.ChkF1Chaku1Umaban6.ForeColor = System.Drawing.SystemColors.WindowText
        Me.ChkF1Chaku1Umaban6.Location = New System.Drawing.Point(17, 220)
        Me.ChkF1Chaku1Umaban6.Margin = New System.Windows.Forms.Padding(0)
        Me.ChkF1Chaku1Umaban6.Name = "ChkF1Chaku1Umaban6"
        Me.ChkF1Chaku1Umaban6.Padding = New System.Windows.Forms.Padding(5)
        Me.ChkF1Chaku1Umaban6.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.ChkF1Chaku1Umaban6.Size = New System.Drawing.Size(25, 24)
        Me.ChkF1Chaku1Umaban6.TabIndex = 0
        Me.ChkF1Chaku1Umaban6.TabStop = False
        Me.ChkF1Chaku1Umaban6.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.ChkF1Chaku1Umaban6.UseVisualStyleBackColor = False
        '
        'ChkF1Chaku1Umaban5
        '
        Me.ChkF1Chaku1Umaban5.AutoSize = True
        Me.ChkF1Chaku1Umaban5.BackColor = System.Drawing.SystemColors.Control
        Me.ChkF1Chaku1Umaban5.Cursor = System.Windows.Forms.Cursors.Default
        Me.ChkF1Chaku1Umaban5.Font = New System.Drawing.Font("游ゴシック", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.ChkF1Chaku1Umaban5.ForeColor = System.Drawing.SystemColors.WindowText
        Me.ChkF1Chaku1Umaban5.Location = New System.Drawing.Point(17, 188)
        Me.ChkF1Chaku1Umaban5.Margin = New System.Windows.Forms.Padding(0)
        Me.ChkF1Chaku1Umaban5.Name = "ChkF1Chaku1Umaban5"
        Me.ChkF1Chaku1Umaban5.Padding = New System.Windows.Forms.Padding(5)
        Me.ChkF1Chaku1Umaban5.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.ChkF1Chaku1Umaban5.Size = New System.Drawing.Size(25, 24)
        Me.ChkF1Chaku1Umaban5.TabIndex = 0
        Me.ChkF1Chaku1Umaban5.TabStop = False
        Me.ChkF1Chaku1Umaban5.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.ChkF1Chaku1Umaban5.UseVisualStyleBackColor = False
        '
        'ChkF1Chaku1Umaban4
        '
        Me.ChkF1Chaku1Umaban4.AutoSize = True
        Me.ChkF1Chaku1Umaban4.BackColor = System.Drawing.SystemColors.Control
        Me.ChkF1Chaku1Umaban4.Cursor = System.Windows.Forms.Cursors.Default
        Me.ChkF1Chaku1Umaban4.Font = New System.Drawing.Font("游ゴシック", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.ChkF1Chaku1Umaban4.ForeColor = System.Drawing.SystemColors.WindowText
        Me.ChkF1Chaku1Umaban4.Location = New System.Drawing.Point(17, 156)
        Me.ChkF1Chaku1Umaban4.Margin = New System.Windows.Forms.Padding(0)
        Me.ChkF1Chaku1Umaban4.Name = "ChkF1Chaku1Umaban4"
        Me.ChkF1Chaku1Umaban4.Padding = New System.Windows.Forms.Padding(5)
        Me.ChkF1Chaku1Umaban4.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.ChkF1Chaku1Umaban4.Size = New System.Drawing.Size(25, 24)
        Me.ChkF1Chaku1Umaban4.TabIndex = 0
        Me.ChkF1Chaku1Umaban4.TabStop = False
        Me.ChkF1Chaku1Umaban4.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.ChkF1Chaku1Umaban4.UseVisualStyleBackColor = False
        '
        'ChkF1Chaku1Umaban3
        '
        Me.ChkF1Chaku1Umaban3.AutoSize = True
        Me.ChkF1Chaku1Umaban3.BackColor = System.Drawing.SystemColors.Control
        Me.ChkF1Chaku1Umaban3.Cursor = System.Windows.Forms.Cursors.Default
        Me.ChkF1Chaku1Umaban3.Font = New System.Drawing.Font("游ゴシック", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.ChkF1Chaku1Umaban3.ForeColor = System.Drawing.SystemColors.WindowText
        Me.ChkF1Chaku1Umaban3.Location = New System.Drawing.Point(17, 124)
        Me.ChkF1Chaku1Umaban3.Margin = New System.Windows.Forms.Padding(0)
        Me.ChkF1Chaku1Umaban3.Name = "ChkF1Chaku1Umaban3"
        Me.ChkF1Chaku1Umaban3.Padding = New System.Windows.Forms.Padding(5)
        Me.ChkF1Chaku1Umaban3.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.ChkF1Chaku1Umaban3.Size = New System.Drawing.Size(25, 24)
        Me.ChkF1Chaku1Umaban3.TabIndex = 0
        Me.ChkF1Chaku1Umaban3.TabStop = False
        Me.ChkF1Chaku1Umaban3.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.ChkF1Chaku1Umaban3.UseVisualStyleBackColor = False
        '
        'ChkF1Chaku1Umaban2
        '
        Me.ChkF1Chaku1Umaban2.AutoSize = True
        Me.ChkF1Chaku1Umaban2.BackColor = System.Drawing.SystemColors.Control
        Me.ChkF1Chaku1Umaban2.Cursor = System.Windows.Forms.Cursors.Default
        Me.ChkF1Chaku1Umaban2.Font = New System.Drawing.Font("游ゴシック", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.ChkF1Chaku1Umaban2.ForeColor = System.Drawing.SystemColors.WindowText
    End Sub
End Class
