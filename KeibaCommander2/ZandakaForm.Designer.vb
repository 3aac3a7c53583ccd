<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class ZandakaForm
    Inherits System.Windows.Forms.Form

    'フォームがコンポーネントの一覧をクリーンアップするために dispose をオーバーライドします。
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal Disposing As Boolean)
        If Disposing Then
            If components IsNot Nothing Then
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
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.BtnClose = New System.Windows.Forms.Button()
        Me.LblLeftTitle1 = New System.Windows.Forms.Label()
        Me.LblInfoValue1_1 = New System.Windows.Forms.Label()
        Me.LblLeftTitle2 = New System.Windows.Forms.Label()
        Me.LblInfoValue1_2 = New System.Windows.Forms.Label()
        Me.LblTopTitle1 = New System.Windows.Forms.Label()
        Me.LblInfoValue2_1 = New System.Windows.Forms.Label()
        Me.LblLeftTitle3 = New System.Windows.Forms.Label()
        Me.LblInfoValue1_3 = New System.Windows.Forms.Label()
        Me.LblLeftTitle5 = New System.Windows.Forms.Label()
        Me.LblInfoValue5 = New System.Windows.Forms.Label()
        Me.LblLeftTitle4 = New System.Windows.Forms.Label()
        Me.LblInfoValue4 = New System.Windows.Forms.Label()
        Me.BtnZandaka = New System.Windows.Forms.Button()
        Me.BtnClear = New System.Windows.Forms.Button()
        Me.LblTopTitle2 = New System.Windows.Forms.Label()
        Me.LblInfoValue2_2 = New System.Windows.Forms.Label()
        Me.LblInfoValue2_3 = New System.Windows.Forms.Label()
        Me.SuspendLayout()
        '
        'BtnClose
        '
        Me.BtnClose.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.BtnClose.BackColor = System.Drawing.SystemColors.Control
        Me.BtnClose.Cursor = System.Windows.Forms.Cursors.Default
        Me.BtnClose.Font = New System.Drawing.Font("游ゴシック", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.BtnClose.ForeColor = System.Drawing.SystemColors.ControlText
        Me.BtnClose.Location = New System.Drawing.Point(382, 330)
        Me.BtnClose.Name = "BtnClose"
        Me.BtnClose.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.BtnClose.Size = New System.Drawing.Size(80, 30)
        Me.BtnClose.TabIndex = 7
        Me.BtnClose.TabStop = False
        Me.BtnClose.Text = "閉じる"
        Me.BtnClose.UseVisualStyleBackColor = True
        '
        'LblLeftTitle1
        '
        Me.LblLeftTitle1.BackColor = System.Drawing.Color.Brown
        Me.LblLeftTitle1.Cursor = System.Windows.Forms.Cursors.Default
        Me.LblLeftTitle1.Font = New System.Drawing.Font("游ゴシック", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.LblLeftTitle1.ForeColor = System.Drawing.Color.White
        Me.LblLeftTitle1.Location = New System.Drawing.Point(18, 56)
        Me.LblLeftTitle1.Margin = New System.Windows.Forms.Padding(5)
        Me.LblLeftTitle1.Name = "LblLeftTitle1"
        Me.LblLeftTitle1.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.LblLeftTitle1.Size = New System.Drawing.Size(100, 20)
        Me.LblLeftTitle1.TabIndex = 47
        Me.LblLeftTitle1.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'LblInfoValue1_1
        '
        Me.LblInfoValue1_1.BackColor = System.Drawing.Color.White
        Me.LblInfoValue1_1.Cursor = System.Windows.Forms.Cursors.Default
        Me.LblInfoValue1_1.Font = New System.Drawing.Font("游ゴシック", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.LblInfoValue1_1.ForeColor = System.Drawing.SystemColors.WindowText
        Me.LblInfoValue1_1.Location = New System.Drawing.Point(128, 56)
        Me.LblInfoValue1_1.Margin = New System.Windows.Forms.Padding(5)
        Me.LblInfoValue1_1.Name = "LblInfoValue1_1"
        Me.LblInfoValue1_1.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.LblInfoValue1_1.Size = New System.Drawing.Size(100, 20)
        Me.LblInfoValue1_1.TabIndex = 41
        Me.LblInfoValue1_1.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'LblLeftTitle2
        '
        Me.LblLeftTitle2.BackColor = System.Drawing.Color.Brown
        Me.LblLeftTitle2.Cursor = System.Windows.Forms.Cursors.Default
        Me.LblLeftTitle2.Font = New System.Drawing.Font("游ゴシック", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.LblLeftTitle2.ForeColor = System.Drawing.Color.White
        Me.LblLeftTitle2.Location = New System.Drawing.Point(18, 84)
        Me.LblLeftTitle2.Margin = New System.Windows.Forms.Padding(5)
        Me.LblLeftTitle2.Name = "LblLeftTitle2"
        Me.LblLeftTitle2.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.LblLeftTitle2.Size = New System.Drawing.Size(100, 20)
        Me.LblLeftTitle2.TabIndex = 46
        Me.LblLeftTitle2.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'LblInfoValue1_2
        '
        Me.LblInfoValue1_2.BackColor = System.Drawing.Color.White
        Me.LblInfoValue1_2.Cursor = System.Windows.Forms.Cursors.Default
        Me.LblInfoValue1_2.Font = New System.Drawing.Font("游ゴシック", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.LblInfoValue1_2.ForeColor = System.Drawing.SystemColors.WindowText
        Me.LblInfoValue1_2.Location = New System.Drawing.Point(128, 84)
        Me.LblInfoValue1_2.Margin = New System.Windows.Forms.Padding(5)
        Me.LblInfoValue1_2.Name = "LblInfoValue1_2"
        Me.LblInfoValue1_2.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.LblInfoValue1_2.Size = New System.Drawing.Size(100, 20)
        Me.LblInfoValue1_2.TabIndex = 40
        Me.LblInfoValue1_2.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'LblTopTitle1
        '
        Me.LblTopTitle1.BackColor = System.Drawing.Color.Brown
        Me.LblTopTitle1.Cursor = System.Windows.Forms.Cursors.Default
        Me.LblTopTitle1.Font = New System.Drawing.Font("游ゴシック", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.LblTopTitle1.ForeColor = System.Drawing.Color.White
        Me.LblTopTitle1.Location = New System.Drawing.Point(128, 28)
        Me.LblTopTitle1.Margin = New System.Windows.Forms.Padding(5)
        Me.LblTopTitle1.Name = "LblTopTitle1"
        Me.LblTopTitle1.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.LblTopTitle1.Size = New System.Drawing.Size(100, 20)
        Me.LblTopTitle1.TabIndex = 45
        Me.LblTopTitle1.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'LblInfoValue2_1
        '
        Me.LblInfoValue2_1.BackColor = System.Drawing.Color.White
        Me.LblInfoValue2_1.Cursor = System.Windows.Forms.Cursors.Default
        Me.LblInfoValue2_1.Font = New System.Drawing.Font("游ゴシック", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.LblInfoValue2_1.ForeColor = System.Drawing.SystemColors.WindowText
        Me.LblInfoValue2_1.Location = New System.Drawing.Point(238, 56)
        Me.LblInfoValue2_1.Margin = New System.Windows.Forms.Padding(5)
        Me.LblInfoValue2_1.Name = "LblInfoValue2_1"
        Me.LblInfoValue2_1.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.LblInfoValue2_1.Size = New System.Drawing.Size(100, 20)
        Me.LblInfoValue2_1.TabIndex = 39
        Me.LblInfoValue2_1.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'LblLeftTitle3
        '
        Me.LblLeftTitle3.BackColor = System.Drawing.Color.Brown
        Me.LblLeftTitle3.Cursor = System.Windows.Forms.Cursors.Default
        Me.LblLeftTitle3.Font = New System.Drawing.Font("游ゴシック", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.LblLeftTitle3.ForeColor = System.Drawing.Color.White
        Me.LblLeftTitle3.Location = New System.Drawing.Point(18, 112)
        Me.LblLeftTitle3.Margin = New System.Windows.Forms.Padding(5)
        Me.LblLeftTitle3.Name = "LblLeftTitle3"
        Me.LblLeftTitle3.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.LblLeftTitle3.Size = New System.Drawing.Size(100, 20)
        Me.LblLeftTitle3.TabIndex = 44
        Me.LblLeftTitle3.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'LblInfoValue1_3
        '
        Me.LblInfoValue1_3.BackColor = System.Drawing.Color.White
        Me.LblInfoValue1_3.Cursor = System.Windows.Forms.Cursors.Default
        Me.LblInfoValue1_3.Font = New System.Drawing.Font("游ゴシック", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.LblInfoValue1_3.ForeColor = System.Drawing.SystemColors.WindowText
        Me.LblInfoValue1_3.Location = New System.Drawing.Point(128, 112)
        Me.LblInfoValue1_3.Margin = New System.Windows.Forms.Padding(5)
        Me.LblInfoValue1_3.Name = "LblInfoValue1_3"
        Me.LblInfoValue1_3.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.LblInfoValue1_3.Size = New System.Drawing.Size(100, 20)
        Me.LblInfoValue1_3.TabIndex = 38
        Me.LblInfoValue1_3.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'LblLeftTitle5
        '
        Me.LblLeftTitle5.BackColor = System.Drawing.Color.Brown
        Me.LblLeftTitle5.Cursor = System.Windows.Forms.Cursors.Default
        Me.LblLeftTitle5.Font = New System.Drawing.Font("游ゴシック", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.LblLeftTitle5.ForeColor = System.Drawing.Color.White
        Me.LblLeftTitle5.Location = New System.Drawing.Point(18, 185)
        Me.LblLeftTitle5.Margin = New System.Windows.Forms.Padding(5)
        Me.LblLeftTitle5.Name = "LblLeftTitle5"
        Me.LblLeftTitle5.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.LblLeftTitle5.Size = New System.Drawing.Size(100, 20)
        Me.LblLeftTitle5.TabIndex = 49
        Me.LblLeftTitle5.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'LblInfoValue5
        '
        Me.LblInfoValue5.BackColor = System.Drawing.Color.White
        Me.LblInfoValue5.Cursor = System.Windows.Forms.Cursors.Default
        Me.LblInfoValue5.Font = New System.Drawing.Font("游ゴシック", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.LblInfoValue5.ForeColor = System.Drawing.SystemColors.WindowText
        Me.LblInfoValue5.Location = New System.Drawing.Point(128, 185)
        Me.LblInfoValue5.Margin = New System.Windows.Forms.Padding(5)
        Me.LblInfoValue5.Name = "LblInfoValue5"
        Me.LblInfoValue5.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.LblInfoValue5.Size = New System.Drawing.Size(100, 20)
        Me.LblInfoValue5.TabIndex = 50
        Me.LblInfoValue5.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'LblLeftTitle4
        '
        Me.LblLeftTitle4.BackColor = System.Drawing.Color.Brown
        Me.LblLeftTitle4.Cursor = System.Windows.Forms.Cursors.Default
        Me.LblLeftTitle4.Font = New System.Drawing.Font("游ゴシック", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.LblLeftTitle4.ForeColor = System.Drawing.Color.White
        Me.LblLeftTitle4.Location = New System.Drawing.Point(18, 157)
        Me.LblLeftTitle4.Margin = New System.Windows.Forms.Padding(5)
        Me.LblLeftTitle4.Name = "LblLeftTitle4"
        Me.LblLeftTitle4.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.LblLeftTitle4.Size = New System.Drawing.Size(100, 20)
        Me.LblLeftTitle4.TabIndex = 43
        Me.LblLeftTitle4.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'LblInfoValue4
        '
        Me.LblInfoValue4.BackColor = System.Drawing.Color.White
        Me.LblInfoValue4.Cursor = System.Windows.Forms.Cursors.Default
        Me.LblInfoValue4.Font = New System.Drawing.Font("游ゴシック", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.LblInfoValue4.ForeColor = System.Drawing.SystemColors.WindowText
        Me.LblInfoValue4.Location = New System.Drawing.Point(128, 157)
        Me.LblInfoValue4.Margin = New System.Windows.Forms.Padding(5)
        Me.LblInfoValue4.Name = "LblInfoValue4"
        Me.LblInfoValue4.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.LblInfoValue4.Size = New System.Drawing.Size(100, 20)
        Me.LblInfoValue4.TabIndex = 37
        Me.LblInfoValue4.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'BtnZandaka
        '
        Me.BtnZandaka.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.BtnZandaka.BackColor = System.Drawing.SystemColors.Control
        Me.BtnZandaka.Cursor = System.Windows.Forms.Cursors.Default
        Me.BtnZandaka.Font = New System.Drawing.Font("游ゴシック", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.BtnZandaka.ForeColor = System.Drawing.SystemColors.ControlText
        Me.BtnZandaka.Location = New System.Drawing.Point(296, 330)
        Me.BtnZandaka.Name = "BtnZandaka"
        Me.BtnZandaka.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.BtnZandaka.Size = New System.Drawing.Size(80, 30)
        Me.BtnZandaka.TabIndex = 53
        Me.BtnZandaka.TabStop = False
        Me.BtnZandaka.Text = "データ更新"
        Me.BtnZandaka.UseVisualStyleBackColor = True
        '
        'BtnClear
        '
        Me.BtnClear.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.BtnClear.BackColor = System.Drawing.SystemColors.Control
        Me.BtnClear.Cursor = System.Windows.Forms.Cursors.Default
        Me.BtnClear.Font = New System.Drawing.Font("游ゴシック", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.BtnClear.ForeColor = System.Drawing.SystemColors.ControlText
        Me.BtnClear.Location = New System.Drawing.Point(192, 330)
        Me.BtnClear.Name = "BtnClear"
        Me.BtnClear.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.BtnClear.Size = New System.Drawing.Size(98, 30)
        Me.BtnClear.TabIndex = 54
        Me.BtnClear.TabStop = False
        Me.BtnClear.Text = "データクリア"
        Me.BtnClear.UseVisualStyleBackColor = True
        '
        'LblTopTitle2
        '
        Me.LblTopTitle2.BackColor = System.Drawing.Color.Brown
        Me.LblTopTitle2.Cursor = System.Windows.Forms.Cursors.Default
        Me.LblTopTitle2.Font = New System.Drawing.Font("游ゴシック", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.LblTopTitle2.ForeColor = System.Drawing.Color.White
        Me.LblTopTitle2.Location = New System.Drawing.Point(238, 28)
        Me.LblTopTitle2.Margin = New System.Windows.Forms.Padding(5)
        Me.LblTopTitle2.Name = "LblTopTitle2"
        Me.LblTopTitle2.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.LblTopTitle2.Size = New System.Drawing.Size(100, 20)
        Me.LblTopTitle2.TabIndex = 55
        Me.LblTopTitle2.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'LblInfoValue2_2
        '
        Me.LblInfoValue2_2.BackColor = System.Drawing.Color.White
        Me.LblInfoValue2_2.Cursor = System.Windows.Forms.Cursors.Default
        Me.LblInfoValue2_2.Font = New System.Drawing.Font("游ゴシック", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.LblInfoValue2_2.ForeColor = System.Drawing.SystemColors.WindowText
        Me.LblInfoValue2_2.Location = New System.Drawing.Point(238, 84)
        Me.LblInfoValue2_2.Margin = New System.Windows.Forms.Padding(5)
        Me.LblInfoValue2_2.Name = "LblInfoValue2_2"
        Me.LblInfoValue2_2.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.LblInfoValue2_2.Size = New System.Drawing.Size(100, 20)
        Me.LblInfoValue2_2.TabIndex = 56
        Me.LblInfoValue2_2.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'LblInfoValue2_3
        '
        Me.LblInfoValue2_3.BackColor = System.Drawing.Color.White
        Me.LblInfoValue2_3.Cursor = System.Windows.Forms.Cursors.Default
        Me.LblInfoValue2_3.Font = New System.Drawing.Font("游ゴシック", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.LblInfoValue2_3.ForeColor = System.Drawing.SystemColors.WindowText
        Me.LblInfoValue2_3.Location = New System.Drawing.Point(238, 112)
        Me.LblInfoValue2_3.Margin = New System.Windows.Forms.Padding(5)
        Me.LblInfoValue2_3.Name = "LblInfoValue2_3"
        Me.LblInfoValue2_3.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.LblInfoValue2_3.Size = New System.Drawing.Size(100, 20)
        Me.LblInfoValue2_3.TabIndex = 57
        Me.LblInfoValue2_3.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'ZandakaForm
        '
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.None
        Me.BackColor = System.Drawing.SystemColors.Control
        Me.BackgroundImageLayout = System.Windows.Forms.ImageLayout.None
        Me.ClientSize = New System.Drawing.Size(474, 372)
        Me.Controls.Add(Me.LblInfoValue2_3)
        Me.Controls.Add(Me.LblInfoValue2_2)
        Me.Controls.Add(Me.LblTopTitle2)
        Me.Controls.Add(Me.BtnZandaka)
        Me.Controls.Add(Me.BtnClear)
        Me.Controls.Add(Me.LblLeftTitle1)
        Me.Controls.Add(Me.LblInfoValue1_1)
        Me.Controls.Add(Me.LblLeftTitle2)
        Me.Controls.Add(Me.LblInfoValue1_2)
        Me.Controls.Add(Me.LblTopTitle1)
        Me.Controls.Add(Me.LblInfoValue2_1)
        Me.Controls.Add(Me.LblLeftTitle3)
        Me.Controls.Add(Me.LblInfoValue1_3)
        Me.Controls.Add(Me.LblLeftTitle5)
        Me.Controls.Add(Me.LblInfoValue5)
        Me.Controls.Add(Me.LblLeftTitle4)
        Me.Controls.Add(Me.LblInfoValue4)
        Me.Controls.Add(Me.BtnClose)
        Me.Cursor = System.Windows.Forms.Cursors.Default
        Me.DoubleBuffered = True
        Me.Font = New System.Drawing.Font("游ゴシック", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.Location = New System.Drawing.Point(3, 29)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "ZandakaForm"
        Me.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "残高照会"
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents BtnClose As Button
    Friend WithEvents BtnZandaka As Button
    Friend WithEvents BtnClear As Button
    Friend WithEvents LblLeftTitle1 As Label
    Friend WithEvents LblInfoValue1_1 As Label
    Friend WithEvents LblLeftTitle2 As Label
    Friend WithEvents LblInfoValue1_2 As Label
    Friend WithEvents LblTopTitle1 As Label
    Friend WithEvents LblInfoValue2_1 As Label
    Friend WithEvents LblLeftTitle3 As Label
    Friend WithEvents LblInfoValue1_3 As Label
    Friend WithEvents LblLeftTitle5 As Label
    Friend WithEvents LblInfoValue5 As Label
    Friend WithEvents LblLeftTitle4 As Label
    Friend WithEvents LblInfoValue4 As Label
    Friend WithEvents LblTopTitle2 As Label
    Friend WithEvents LblInfoValue2_2 As Label
    Friend WithEvents LblInfoValue2_3 As Label
End Class
