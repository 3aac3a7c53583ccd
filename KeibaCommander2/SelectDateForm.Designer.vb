<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class SelectDateForm
	Inherits System.Windows.Forms.Form

	'フォームがコンポーネントの一覧をクリーンアップするために dispose をオーバーライドします。
	<System.Diagnostics.DebuggerNonUserCode()> _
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
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.BtnClose = New System.Windows.Forms.Button()
        Me.CboYear = New System.Windows.Forms.ComboBox()
        Me.CboMMDD = New System.Windows.Forms.ComboBox()
        Me.BtnOK = New System.Windows.Forms.Button()
        Me.SuspendLayout()
        '
        'BtnClose
        '
        Me.BtnClose.BackColor = System.Drawing.SystemColors.Control
        Me.BtnClose.Cursor = System.Windows.Forms.Cursors.Default
        Me.BtnClose.Font = New System.Drawing.Font("游ゴシック", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.BtnClose.ForeColor = System.Drawing.SystemColors.ControlText
        Me.BtnClose.Location = New System.Drawing.Point(202, 130)
        Me.BtnClose.Name = "BtnClose"
        Me.BtnClose.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.BtnClose.Size = New System.Drawing.Size(80, 30)
        Me.BtnClose.TabIndex = 0
        Me.BtnClose.Text = "閉じる"
        Me.BtnClose.UseVisualStyleBackColor = True
        '
        'CboYear
        '
        Me.CboYear.BackColor = System.Drawing.SystemColors.Window
        Me.CboYear.Cursor = System.Windows.Forms.Cursors.Default
        Me.CboYear.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.CboYear.Font = New System.Drawing.Font("游ゴシック", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.CboYear.ForeColor = System.Drawing.SystemColors.WindowText
        Me.CboYear.Location = New System.Drawing.Point(12, 12)
        Me.CboYear.Name = "cboYear"
        Me.CboYear.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.CboYear.Size = New System.Drawing.Size(80, 24)
        Me.CboYear.TabIndex = 0
        '
        'CboMMDD
        '
        Me.CboMMDD.BackColor = System.Drawing.SystemColors.Window
        Me.CboMMDD.Cursor = System.Windows.Forms.Cursors.Default
        Me.CboMMDD.DropDownHeight = 300
        Me.CboMMDD.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.CboMMDD.Font = New System.Drawing.Font("游ゴシック", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.CboMMDD.ForeColor = System.Drawing.SystemColors.WindowText
        Me.CboMMDD.IntegralHeight = False
        Me.CboMMDD.Location = New System.Drawing.Point(98, 12)
        Me.CboMMDD.Name = "cboMMDD"
        Me.CboMMDD.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.CboMMDD.Size = New System.Drawing.Size(136, 24)
        Me.CboMMDD.TabIndex = 0
        '
        'BtnOK
        '
        Me.BtnOK.Font = New System.Drawing.Font("游ゴシック", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.BtnOK.Location = New System.Drawing.Point(116, 130)
        Me.BtnOK.Name = "BtnOK"
        Me.BtnOK.Size = New System.Drawing.Size(80, 30)
        Me.BtnOK.TabIndex = 0
        Me.BtnOK.Text = "OK"
        Me.BtnOK.UseVisualStyleBackColor = True
        '
        'SelectDateForm
        '
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.None
        Me.BackColor = System.Drawing.SystemColors.Control
        Me.BackgroundImageLayout = System.Windows.Forms.ImageLayout.None
        Me.ClientSize = New System.Drawing.Size(294, 172)
        Me.Controls.Add(Me.BtnOK)
        Me.Controls.Add(Me.CboMMDD)
        Me.Controls.Add(Me.BtnClose)
        Me.Controls.Add(Me.CboYear)
        Me.DoubleBuffered = True
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "SelectDateForm"
        Me.ShowInTaskbar = False
        Me.SizeGripStyle = System.Windows.Forms.SizeGripStyle.Hide
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "開催日程"
        Me.ResumeLayout(False)

    End Sub
	Friend WithEvents BtnClose As System.Windows.Forms.Button
	Friend WithEvents CboYear As System.Windows.Forms.ComboBox
	Friend WithEvents CboMMDD As System.Windows.Forms.ComboBox
	Friend WithEvents BtnOK As System.Windows.Forms.Button
End Class
