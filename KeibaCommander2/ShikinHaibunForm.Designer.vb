<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class ShikinHaibunForm
    Inherits System.Windows.Forms.Form

    'フォームがコンポーネントの一覧をクリーンアップするために dispose をオーバーライドします。
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing Then
            If Not (components Is Nothing) Then
                components.Dispose()
            End If
        End If
        MyBase.Dispose(disposing)
    End Sub

    'Windows フォーム デザイナーで必要です。
    Private components As System.ComponentModel.IContainer

    'メモ: 以下のプロシージャは Windows フォーム デザイナーで必要です。
    'Windows フォーム デザイナーを使用して変更できます。  
    'コード エディターを使って変更しないでください。
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.RdoShikinHaibun2 = New System.Windows.Forms.RadioButton()
        Me.RdoShikinHaibun1 = New System.Windows.Forms.RadioButton()
        Me.RdoShikinHaibun3 = New System.Windows.Forms.RadioButton()
        Me.LblWk3_1 = New System.Windows.Forms.Label()
        Me.LblWk2_5 = New System.Windows.Forms.Label()
        Me.CboKinitsuKin = New System.Windows.Forms.ComboBox()
        Me.LblWk1_1 = New System.Windows.Forms.Label()
        Me.LblWk2_2 = New System.Windows.Forms.Label()
        Me.LblWk2_4 = New System.Windows.Forms.Label()
        Me.LblWk2_1 = New System.Windows.Forms.Label()
        Me.BtnShushiHyo = New System.Windows.Forms.Button()
        Me.NumericUpDownSonkin = New System.Windows.Forms.NumericUpDown()
        Me.NumericUpDownRieki = New System.Windows.Forms.NumericUpDown()
        Me.NumericUpDowntSogaku = New System.Windows.Forms.NumericUpDown()
        Me.BtnCancel = New System.Windows.Forms.Button()
        Me.BtnOK = New System.Windows.Forms.Button()
        CType(Me.NumericUpDownSonkin, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.NumericUpDownRieki, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.NumericUpDowntSogaku, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'RdoShikinHaibun2
        '
        Me.RdoShikinHaibun2.AutoSize = True
        Me.RdoShikinHaibun2.BackColor = System.Drawing.Color.Transparent
        Me.RdoShikinHaibun2.Cursor = System.Windows.Forms.Cursors.Default
        Me.RdoShikinHaibun2.Font = New System.Drawing.Font("游ゴシック", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.RdoShikinHaibun2.ForeColor = System.Drawing.SystemColors.ControlText
        Me.RdoShikinHaibun2.Location = New System.Drawing.Point(185, 12)
        Me.RdoShikinHaibun2.Name = "RdoShikinHaibun2"
        Me.RdoShikinHaibun2.Padding = New System.Windows.Forms.Padding(3)
        Me.RdoShikinHaibun2.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.RdoShikinHaibun2.Size = New System.Drawing.Size(103, 26)
        Me.RdoShikinHaibun2.TabIndex = 0
        Me.RdoShikinHaibun2.TabStop = True
        Me.RdoShikinHaibun2.Text = "目標利益回収"
        Me.RdoShikinHaibun2.UseVisualStyleBackColor = False
        '
        'RdoShikinHaibun1
        '
        Me.RdoShikinHaibun1.AutoSize = True
        Me.RdoShikinHaibun1.BackColor = System.Drawing.Color.Transparent
        Me.RdoShikinHaibun1.Cursor = System.Windows.Forms.Cursors.Default
        Me.RdoShikinHaibun1.Font = New System.Drawing.Font("游ゴシック", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.RdoShikinHaibun1.ForeColor = System.Drawing.SystemColors.ControlText
        Me.RdoShikinHaibun1.Location = New System.Drawing.Point(12, 12)
        Me.RdoShikinHaibun1.Name = "RdoShikinHaibun1"
        Me.RdoShikinHaibun1.Padding = New System.Windows.Forms.Padding(3)
        Me.RdoShikinHaibun1.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.RdoShikinHaibun1.Size = New System.Drawing.Size(79, 26)
        Me.RdoShikinHaibun1.TabIndex = 0
        Me.RdoShikinHaibun1.TabStop = True
        Me.RdoShikinHaibun1.Text = "均等金額"
        Me.RdoShikinHaibun1.UseVisualStyleBackColor = False
        '
        'RdoShikinHaibun3
        '
        Me.RdoShikinHaibun3.AutoSize = True
        Me.RdoShikinHaibun3.BackColor = System.Drawing.Color.Transparent
        Me.RdoShikinHaibun3.Cursor = System.Windows.Forms.Cursors.Default
        Me.RdoShikinHaibun3.Font = New System.Drawing.Font("游ゴシック", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.RdoShikinHaibun3.ForeColor = System.Drawing.SystemColors.ControlText
        Me.RdoShikinHaibun3.Location = New System.Drawing.Point(520, 12)
        Me.RdoShikinHaibun3.Name = "RdoShikinHaibun3"
        Me.RdoShikinHaibun3.Padding = New System.Windows.Forms.Padding(3)
        Me.RdoShikinHaibun3.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.RdoShikinHaibun3.Size = New System.Drawing.Size(79, 26)
        Me.RdoShikinHaibun3.TabIndex = 0
        Me.RdoShikinHaibun3.TabStop = True
        Me.RdoShikinHaibun3.Text = "総額指定"
        Me.RdoShikinHaibun3.UseVisualStyleBackColor = False
        '
        'LblWk3_1
        '
        Me.LblWk3_1.AutoSize = True
        Me.LblWk3_1.BackColor = System.Drawing.Color.Transparent
        Me.LblWk3_1.Cursor = System.Windows.Forms.Cursors.Default
        Me.LblWk3_1.Font = New System.Drawing.Font("游ゴシック", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.LblWk3_1.ForeColor = System.Drawing.SystemColors.ControlText
        Me.LblWk3_1.Location = New System.Drawing.Point(651, 52)
        Me.LblWk3_1.Name = "LblWk3_1"
        Me.LblWk3_1.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.LblWk3_1.Size = New System.Drawing.Size(19, 16)
        Me.LblWk3_1.TabIndex = 0
        Me.LblWk3_1.Text = "円"
        '
        'LblWk2_5
        '
        Me.LblWk2_5.AutoSize = True
        Me.LblWk2_5.BackColor = System.Drawing.Color.Transparent
        Me.LblWk2_5.Cursor = System.Windows.Forms.Cursors.Default
        Me.LblWk2_5.Font = New System.Drawing.Font("游ゴシック", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.LblWk2_5.ForeColor = System.Drawing.SystemColors.ControlText
        Me.LblWk2_5.Location = New System.Drawing.Point(333, 75)
        Me.LblWk2_5.Name = "LblWk2_5"
        Me.LblWk2_5.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.LblWk2_5.Size = New System.Drawing.Size(19, 16)
        Me.LblWk2_5.TabIndex = 0
        Me.LblWk2_5.Text = "円"
        '
        'CboKinitsuKin
        '
        Me.CboKinitsuKin.BackColor = System.Drawing.Color.White
        Me.CboKinitsuKin.Cursor = System.Windows.Forms.Cursors.Default
        Me.CboKinitsuKin.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.CboKinitsuKin.Enabled = False
        Me.CboKinitsuKin.Font = New System.Drawing.Font("游ゴシック", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.CboKinitsuKin.ForeColor = System.Drawing.SystemColors.ControlText
        Me.CboKinitsuKin.Location = New System.Drawing.Point(37, 45)
        Me.CboKinitsuKin.Name = "cboKinitsuKin"
        Me.CboKinitsuKin.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.CboKinitsuKin.Size = New System.Drawing.Size(100, 24)
        Me.CboKinitsuKin.TabIndex = 0
        '
        'LblWk1_1
        '
        Me.LblWk1_1.AutoSize = True
        Me.LblWk1_1.BackColor = System.Drawing.Color.Transparent
        Me.LblWk1_1.Cursor = System.Windows.Forms.Cursors.Default
        Me.LblWk1_1.Font = New System.Drawing.Font("游ゴシック", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.LblWk1_1.ForeColor = System.Drawing.SystemColors.ControlText
        Me.LblWk1_1.Location = New System.Drawing.Point(143, 49)
        Me.LblWk1_1.Name = "LblWk1_1"
        Me.LblWk1_1.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.LblWk1_1.Size = New System.Drawing.Size(19, 16)
        Me.LblWk1_1.TabIndex = 0
        Me.LblWk1_1.Text = "円"
        '
        'LblWk2_2
        '
        Me.LblWk2_2.AutoSize = True
        Me.LblWk2_2.BackColor = System.Drawing.Color.Transparent
        Me.LblWk2_2.Cursor = System.Windows.Forms.Cursors.Default
        Me.LblWk2_2.Font = New System.Drawing.Font("游ゴシック", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.LblWk2_2.ForeColor = System.Drawing.SystemColors.ControlText
        Me.LblWk2_2.Location = New System.Drawing.Point(484, 75)
        Me.LblWk2_2.Name = "LblWk2_2"
        Me.LblWk2_2.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.LblWk2_2.Size = New System.Drawing.Size(19, 16)
        Me.LblWk2_2.TabIndex = 0
        Me.LblWk2_2.Text = "円"
        '
        'LblWk2_4
        '
        Me.LblWk2_4.AutoSize = True
        Me.LblWk2_4.BackColor = System.Drawing.Color.Transparent
        Me.LblWk2_4.Cursor = System.Windows.Forms.Cursors.Default
        Me.LblWk2_4.Font = New System.Drawing.Font("游ゴシック", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.LblWk2_4.ForeColor = System.Drawing.SystemColors.ControlText
        Me.LblWk2_4.Location = New System.Drawing.Point(224, 41)
        Me.LblWk2_4.Name = "LblWk2_4"
        Me.LblWk2_4.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.LblWk2_4.Size = New System.Drawing.Size(79, 16)
        Me.LblWk2_4.TabIndex = 0
        Me.LblWk2_4.Text = "目標利益金額"
        '
        'LblWk2_1
        '
        Me.LblWk2_1.AutoSize = True
        Me.LblWk2_1.BackColor = System.Drawing.Color.Transparent
        Me.LblWk2_1.Cursor = System.Windows.Forms.Cursors.Default
        Me.LblWk2_1.Font = New System.Drawing.Font("游ゴシック", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.LblWk2_1.ForeColor = System.Drawing.SystemColors.ControlText
        Me.LblWk2_1.Location = New System.Drawing.Point(376, 42)
        Me.LblWk2_1.Name = "LblWk2_1"
        Me.LblWk2_1.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.LblWk2_1.Size = New System.Drawing.Size(67, 16)
        Me.LblWk2_1.TabIndex = 0
        Me.LblWk2_1.Text = "＋損失金額"
        '
        'BtnShushiHyo
        '
        Me.BtnShushiHyo.BackColor = System.Drawing.SystemColors.Control
        Me.BtnShushiHyo.Cursor = System.Windows.Forms.Cursors.Default
        Me.BtnShushiHyo.Enabled = False
        Me.BtnShushiHyo.Font = New System.Drawing.Font("游ゴシック", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.BtnShushiHyo.ForeColor = System.Drawing.SystemColors.ControlText
        Me.BtnShushiHyo.Location = New System.Drawing.Point(378, 102)
        Me.BtnShushiHyo.Name = "BtnShushiHyo"
        Me.BtnShushiHyo.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.BtnShushiHyo.Size = New System.Drawing.Size(107, 25)
        Me.BtnShushiHyo.TabIndex = 0
        Me.BtnShushiHyo.Text = "収支表から取得"
        Me.BtnShushiHyo.UseVisualStyleBackColor = True
        '
        'NumericUpDownSonkin
        '
        Me.NumericUpDownSonkin.Enabled = False
        Me.NumericUpDownSonkin.Font = New System.Drawing.Font("游ゴシック", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.NumericUpDownSonkin.ForeColor = System.Drawing.SystemColors.ControlText
        Me.NumericUpDownSonkin.Increment = New Decimal(New Integer() {100, 0, 0, 0})
        Me.NumericUpDownSonkin.Location = New System.Drawing.Point(378, 69)
        Me.NumericUpDownSonkin.Maximum = New Decimal(New Integer() {10000000, 0, 0, 0})
        Me.NumericUpDownSonkin.Name = "NumericUpDownSonkin"
        Me.NumericUpDownSonkin.Size = New System.Drawing.Size(100, 27)
        Me.NumericUpDownSonkin.TabIndex = 0
        Me.NumericUpDownSonkin.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'NumericUpDownRieki
        '
        Me.NumericUpDownRieki.Enabled = False
        Me.NumericUpDownRieki.Font = New System.Drawing.Font("游ゴシック", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.NumericUpDownRieki.ForeColor = System.Drawing.SystemColors.ControlText
        Me.NumericUpDownRieki.Increment = New Decimal(New Integer() {100, 0, 0, 0})
        Me.NumericUpDownRieki.Location = New System.Drawing.Point(227, 69)
        Me.NumericUpDownRieki.Maximum = New Decimal(New Integer() {10000000, 0, 0, 0})
        Me.NumericUpDownRieki.Name = "NumericUpDownRieki"
        Me.NumericUpDownRieki.Size = New System.Drawing.Size(100, 27)
        Me.NumericUpDownRieki.TabIndex = 0
        Me.NumericUpDownRieki.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'NumericUpDowntSogaku
        '
        Me.NumericUpDowntSogaku.Enabled = False
        Me.NumericUpDowntSogaku.Font = New System.Drawing.Font("游ゴシック", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.NumericUpDowntSogaku.ForeColor = System.Drawing.SystemColors.ControlText
        Me.NumericUpDowntSogaku.Increment = New Decimal(New Integer() {100, 0, 0, 0})
        Me.NumericUpDowntSogaku.Location = New System.Drawing.Point(545, 45)
        Me.NumericUpDowntSogaku.Maximum = New Decimal(New Integer() {10000000, 0, 0, 0})
        Me.NumericUpDowntSogaku.Name = "NumericUpDowntSogaku"
        Me.NumericUpDowntSogaku.Size = New System.Drawing.Size(100, 27)
        Me.NumericUpDowntSogaku.TabIndex = 0
        Me.NumericUpDowntSogaku.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'BtnCancel
        '
        Me.BtnCancel.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.BtnCancel.Font = New System.Drawing.Font("游ゴシック", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.BtnCancel.Location = New System.Drawing.Point(514, 136)
        Me.BtnCancel.Name = "BtnCancel"
        Me.BtnCancel.Size = New System.Drawing.Size(80, 30)
        Me.BtnCancel.TabIndex = 0
        Me.BtnCancel.Text = "キャンセル"
        Me.BtnCancel.UseVisualStyleBackColor = True
        '
        'BtnOK
        '
        Me.BtnOK.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.BtnOK.Font = New System.Drawing.Font("游ゴシック", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.BtnOK.Location = New System.Drawing.Point(600, 136)
        Me.BtnOK.Name = "BtnOK"
        Me.BtnOK.Size = New System.Drawing.Size(80, 30)
        Me.BtnOK.TabIndex = 0
        Me.BtnOK.Text = "OK"
        Me.BtnOK.UseVisualStyleBackColor = True
        '
        'ShikinHaibunForm
        '
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.None
        Me.BackColor = System.Drawing.SystemColors.Control
        Me.ClientSize = New System.Drawing.Size(692, 178)
        Me.Controls.Add(Me.BtnCancel)
        Me.Controls.Add(Me.BtnOK)
        Me.Controls.Add(Me.NumericUpDowntSogaku)
        Me.Controls.Add(Me.NumericUpDownRieki)
        Me.Controls.Add(Me.NumericUpDownSonkin)
        Me.Controls.Add(Me.BtnShushiHyo)
        Me.Controls.Add(Me.LblWk2_1)
        Me.Controls.Add(Me.LblWk2_4)
        Me.Controls.Add(Me.LblWk2_2)
        Me.Controls.Add(Me.LblWk3_1)
        Me.Controls.Add(Me.LblWk2_5)
        Me.Controls.Add(Me.CboKinitsuKin)
        Me.Controls.Add(Me.LblWk1_1)
        Me.Controls.Add(Me.RdoShikinHaibun2)
        Me.Controls.Add(Me.RdoShikinHaibun1)
        Me.Controls.Add(Me.RdoShikinHaibun3)
        Me.Cursor = System.Windows.Forms.Cursors.Default
        Me.DoubleBuffered = True
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.Location = New System.Drawing.Point(3, 29)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "ShikinHaibunForm"
        Me.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "購入金計算"
        CType(Me.NumericUpDownSonkin, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.NumericUpDownRieki, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.NumericUpDowntSogaku, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents RdoShikinHaibun2 As System.Windows.Forms.RadioButton
    Friend WithEvents RdoShikinHaibun1 As System.Windows.Forms.RadioButton
    Friend WithEvents RdoShikinHaibun3 As System.Windows.Forms.RadioButton
    Friend WithEvents LblWk3_1 As System.Windows.Forms.Label
    Friend WithEvents LblWk2_5 As System.Windows.Forms.Label
    Friend WithEvents CboKinitsuKin As System.Windows.Forms.ComboBox
    Friend WithEvents LblWk1_1 As System.Windows.Forms.Label
    Friend WithEvents LblWk2_2 As System.Windows.Forms.Label
    Friend WithEvents LblWk2_4 As System.Windows.Forms.Label
    Friend WithEvents LblWk2_1 As System.Windows.Forms.Label
    Friend WithEvents BtnShushiHyo As System.Windows.Forms.Button
    Friend WithEvents NumericUpDownSonkin As System.Windows.Forms.NumericUpDown
    Friend WithEvents NumericUpDownRieki As System.Windows.Forms.NumericUpDown
    Friend WithEvents NumericUpDowntSogaku As System.Windows.Forms.NumericUpDown
    Friend WithEvents BtnCancel As System.Windows.Forms.Button
    Friend WithEvents BtnOK As System.Windows.Forms.Button
End Class
