Partial Class KaimeAddForm
	Inherits System.Windows.Forms.Form
#Region "Windows フォーム デザイナーで生成されたコード "
	<System.Diagnostics.DebuggerStepThrough()>
	Private Sub InitializeComponentPart5()
		'注意: 以下のプロシージャは Windows フォーム デザイナーで必要です。
		'Windows フォーム デザイナーを使用して変更できます。  
		'コード エディターを使って変更しないでください。
        Me.ChkNagashi2Umaban8.Name = "ChkNagashi2Umaban8"
        Me.ChkNagashi2Umaban8.Padding = New System.Windows.Forms.Padding(5)
        Me.ChkNagashi2Umaban8.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.ChkNagashi2Umaban8.Size = New System.Drawing.Size(25, 24)
        Me.ChkNagashi2Umaban8.TabIndex = 0
        Me.ChkNagashi2Umaban8.TabStop = False
        Me.ChkNagashi2Umaban8.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.ChkNagashi2Umaban8.UseVisualStyleBackColor = False
        Me.ChkNagashi2Umaban7.AutoSize = True
        Me.ChkNagashi2Umaban7.BackColor = System.Drawing.SystemColors.Control
        Me.ChkNagashi2Umaban7.Cursor = System.Windows.Forms.Cursors.Default
        Me.ChkNagashi2Umaban7.Font = New System.Drawing.Font("游ゴシック", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.ChkNagashi2Umaban7.ForeColor = System.Drawing.SystemColors.WindowText
        Me.ChkNagashi2Umaban7.Location = New System.Drawing.Point(12, 224)
        Me.ChkNagashi2Umaban7.Margin = New System.Windows.Forms.Padding(0)
        Me.ChkNagashi2Umaban7.Name = "ChkNagashi2Umaban7"
        Me.ChkNagashi2Umaban7.Padding = New System.Windows.Forms.Padding(5)
        Me.ChkNagashi2Umaban7.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.ChkNagashi2Umaban7.Size = New System.Drawing.Size(25, 24)
        Me.ChkNagashi2Umaban7.TabIndex = 0
        Me.ChkNagashi2Umaban7.TabStop = False
        Me.ChkNagashi2Umaban7.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.ChkNagashi2Umaban7.UseVisualStyleBackColor = False
        Me.BtnNagashi2Tenkai2RT.BackColor = System.Drawing.SystemColors.Control
        Me.BtnNagashi2Tenkai2RT.Cursor = System.Windows.Forms.Cursors.Default
        Me.BtnNagashi2Tenkai2RT.Font = New System.Drawing.Font("游ゴシック", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.BtnNagashi2Tenkai2RT.ForeColor = System.Drawing.SystemColors.ControlText
        Me.BtnNagashi2Tenkai2RT.Location = New System.Drawing.Point(12, 349)
        Me.BtnNagashi2Tenkai2RT.Name = "BtnNagashi2Tenkai2RT"
        Me.BtnNagashi2Tenkai2RT.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.BtnNagashi2Tenkai2RT.Size = New System.Drawing.Size(90, 30)
        Me.BtnNagashi2Tenkai2RT.TabIndex = 0
        Me.BtnNagashi2Tenkai2RT.Text = "馬単展開"
        Me.BtnNagashi2Tenkai2RT.UseVisualStyleBackColor = True
        Me.ChkNagashi2Umaban6.AutoSize = True
        Me.ChkNagashi2Umaban6.BackColor = System.Drawing.SystemColors.Control
        Me.ChkNagashi2Umaban6.Cursor = System.Windows.Forms.Cursors.Default
        Me.ChkNagashi2Umaban6.Font = New System.Drawing.Font("游ゴシック", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.ChkNagashi2Umaban6.ForeColor = System.Drawing.SystemColors.WindowText
        Me.ChkNagashi2Umaban6.Location = New System.Drawing.Point(12, 192)
        Me.ChkNagashi2Umaban6.Margin = New System.Windows.Forms.Padding(0)
        Me.ChkNagashi2Umaban6.Name = "ChkNagashi2Umaban6"
        Me.ChkNagashi2Umaban6.Padding = New System.Windows.Forms.Padding(5)
        Me.ChkNagashi2Umaban6.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.ChkNagashi2Umaban6.Size = New System.Drawing.Size(25, 24)
        Me.ChkNagashi2Umaban6.TabIndex = 0
        Me.ChkNagashi2Umaban6.TabStop = False
        Me.ChkNagashi2Umaban6.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.ChkNagashi2Umaban6.UseVisualStyleBackColor = False
        Me.ChkNagashi2Umaban5.AutoSize = True
        Me.ChkNagashi2Umaban5.BackColor = System.Drawing.SystemColors.Control
        Me.ChkNagashi2Umaban5.Cursor = System.Windows.Forms.Cursors.Default
        Me.ChkNagashi2Umaban5.Font = New System.Drawing.Font("游ゴシック", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.ChkNagashi2Umaban5.ForeColor = System.Drawing.SystemColors.WindowText
        Me.ChkNagashi2Umaban5.Location = New System.Drawing.Point(12, 160)
        Me.ChkNagashi2Umaban5.Margin = New System.Windows.Forms.Padding(0)
        Me.ChkNagashi2Umaban5.Name = "ChkNagashi2Umaban5"
        Me.ChkNagashi2Umaban5.Padding = New System.Windows.Forms.Padding(5)
        Me.ChkNagashi2Umaban5.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.ChkNagashi2Umaban5.Size = New System.Drawing.Size(25, 24)
        Me.ChkNagashi2Umaban5.TabIndex = 0
        Me.ChkNagashi2Umaban5.TabStop = False
        Me.ChkNagashi2Umaban5.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.ChkNagashi2Umaban5.UseVisualStyleBackColor = False
        Me.ChkNagashi2Umaban4.AutoSize = True
        Me.ChkNagashi2Umaban4.BackColor = System.Drawing.SystemColors.Control
        Me.ChkNagashi2Umaban4.Cursor = System.Windows.Forms.Cursors.Default
        Me.ChkNagashi2Umaban4.Font = New System.Drawing.Font("游ゴシック", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.ChkNagashi2Umaban4.ForeColor = System.Drawing.SystemColors.WindowText
        Me.ChkNagashi2Umaban4.Location = New System.Drawing.Point(12, 128)
        Me.ChkNagashi2Umaban4.Margin = New System.Windows.Forms.Padding(0)
        Me.ChkNagashi2Umaban4.Name = "ChkNagashi2Umaban4"
        Me.ChkNagashi2Umaban4.Padding = New System.Windows.Forms.Padding(5)
        Me.ChkNagashi2Umaban4.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.ChkNagashi2Umaban4.Size = New System.Drawing.Size(25, 24)
        Me.ChkNagashi2Umaban4.TabIndex = 0
        Me.ChkNagashi2Umaban4.TabStop = False
        Me.ChkNagashi2Umaban4.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.ChkNagashi2Umaban4.UseVisualStyleBackColor = False
        Me.ChkNagashi2Umaban3.AutoSize = True
        Me.ChkNagashi2Umaban3.BackColor = System.Drawing.SystemColors.Control
        Me.ChkNagashi2Umaban3.Cursor = System.Windows.Forms.Cursors.Default
        Me.ChkNagashi2Umaban3.Font = New System.Drawing.Font("游ゴシック", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.ChkNagashi2Umaban3.ForeColor = System.Drawing.SystemColors.WindowText
        Me.ChkNagashi2Umaban3.Location = New System.Drawing.Point(12, 96)
        Me.ChkNagashi2Umaban3.Margin = New System.Windows.Forms.Padding(0)
        Me.ChkNagashi2Umaban3.Name = "ChkNagashi2Umaban3"
        Me.ChkNagashi2Umaban3.Padding = New System.Windows.Forms.Padding(5)
        Me.ChkNagashi2Umaban3.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.ChkNagashi2Umaban3.Size = New System.Drawing.Size(25, 24)
        Me.ChkNagashi2Umaban3.TabIndex = 0
        Me.ChkNagashi2Umaban3.TabStop = False
        Me.ChkNagashi2Umaban3.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.ChkNagashi2Umaban3.UseVisualStyleBackColor = False
        Me.ChkNagashi2Umaban2.AutoSize = True
        Me.ChkNagashi2Umaban2.BackColor = System.Drawing.SystemColors.Control
        Me.ChkNagashi2Umaban2.Cursor = System.Windows.Forms.Cursors.Default
        Me.ChkNagashi2Umaban2.Font = New System.Drawing.Font("游ゴシック", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.ChkNagashi2Umaban2.ForeColor = System.Drawing.SystemColors.WindowText
        Me.ChkNagashi2Umaban2.Location = New System.Drawing.Point(12, 64)
        Me.ChkNagashi2Umaban2.Margin = New System.Windows.Forms.Padding(0)
        Me.ChkNagashi2Umaban2.Name = "ChkNagashi2Umaban2"
        Me.ChkNagashi2Umaban2.Padding = New System.Windows.Forms.Padding(5)
        Me.ChkNagashi2Umaban2.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.ChkNagashi2Umaban2.Size = New System.Drawing.Size(25, 24)
        Me.ChkNagashi2Umaban2.TabIndex = 0
        Me.ChkNagashi2Umaban2.TabStop = False
        Me.ChkNagashi2Umaban2.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.ChkNagashi2Umaban2.UseVisualStyleBackColor = False
        Me.ChkNagashi2Umaban1.AutoSize = True
        Me.ChkNagashi2Umaban1.BackColor = System.Drawing.SystemColors.Control
        Me.ChkNagashi2Umaban1.Cursor = System.Windows.Forms.Cursors.Default
        Me.ChkNagashi2Umaban1.Font = New System.Drawing.Font("游ゴシック", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.ChkNagashi2Umaban1.ForeColor = System.Drawing.SystemColors.WindowText
        Me.ChkNagashi2Umaban1.Location = New System.Drawing.Point(12, 32)
        Me.ChkNagashi2Umaban1.Margin = New System.Windows.Forms.Padding(0)
        Me.ChkNagashi2Umaban1.Name = "ChkNagashi2Umaban1"
        Me.ChkNagashi2Umaban1.Padding = New System.Windows.Forms.Padding(5)
        Me.ChkNagashi2Umaban1.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.ChkNagashi2Umaban1.Size = New System.Drawing.Size(25, 24)
        Me.ChkNagashi2Umaban1.TabIndex = 0
        Me.ChkNagashi2Umaban1.TabStop = False
        Me.ChkNagashi2Umaban1.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.ChkNagashi2Umaban1.UseVisualStyleBackColor = False
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.None
        Me.BackColor = System.Drawing.SystemColors.Control
        Me.BackgroundImageLayout = System.Windows.Forms.ImageLayout.None
        Me.ClientSize = New System.Drawing.Size(1217, 622)
        Me.Controls.Add(Me.FraNagashi2)
        Me.Controls.Add(Me.FraNagashi1)
        Me.Controls.Add(Me.BtnOddsBorderTenkai)
        Me.Controls.Add(Me.BtnOddsHaniTenkai)
        Me.Controls.Add(Me.BtnNinkiTenkai)
        Me.Controls.Add(Me.NumericUpDownOddsBorderTensu)
        Me.Controls.Add(Me.NumericUpDownOddsBorderOdds)
        Me.Controls.Add(Me.CboOddsBorderKaimeKakeshiki)
        Me.Controls.Add(Me.LblOddsBorder3)
        Me.Controls.Add(Me.LblOddsBorder2)
        Me.Controls.Add(Me.LblOddsBorder1)
        Me.Controls.Add(Me.NumericUpDownOddsHaniOddsT)
        Me.Controls.Add(Me.NumericUpDownOddsHaniOddsF)
        Me.Controls.Add(Me.LblOddsHani3)
        Me.Controls.Add(Me.LblOddsHani1)
        Me.Controls.Add(Me.LblOddsHani2)
        Me.Controls.Add(Me.NumericUpDownNinkiNinkiT)
        Me.Controls.Add(Me.NumericUpDownNinkiNinkiF)
        Me.Controls.Add(Me.CboOddsHaniKakeshiki)
        Me.Controls.Add(Me.CboNinkiKakeshiki)
        Me.Controls.Add(Me.LblNinki3)
        Me.Controls.Add(Me.LblNinki1)
        Me.Controls.Add(Me.LblNinki2)
        Me.Controls.Add(Me.GroupBox1)
        Me.Controls.Add(Me.FraChakuJyunShiteiBox)
        Me.Controls.Add(Me.FraBox)
        Me.Controls.Add(Me.BtnKaimeClear)
        Me.Controls.Add(Me.BtnClose)
        Me.Cursor = System.Windows.Forms.Cursors.Default
        Me.DoubleBuffered = True
        Me.Font = New System.Drawing.Font("游ゴシック", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.Location = New System.Drawing.Point(3, 29)
        Me.Margin = New System.Windows.Forms.Padding(2)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "KaimeAddForm"
        Me.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.ShowInTaskbar = False
        Me.SizeGripStyle = System.Windows.Forms.SizeGripStyle.Hide
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "買目条件指定"
        Me.FraBox.ResumeLayout(False)
        Me.FraBox.PerformLayout()
        Me.FraChakuJyunShiteiBox.ResumeLayout(False)
        Me.FraChakuJyunShiteiBox.PerformLayout()
        Me.GroupBox1.ResumeLayout(False)
        Me.GroupBox1.PerformLayout()
        CType(Me.NumericUpDownNinkiNinkiF, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.NumericUpDownNinkiNinkiT, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.NumericUpDownOddsHaniOddsT, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.NumericUpDownOddsHaniOddsF, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.NumericUpDownOddsBorderTensu, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.NumericUpDownOddsBorderOdds, System.ComponentModel.ISupportInitialize).EndInit()
        Me.FraNagashi1.ResumeLayout(False)
        Me.FraNagashi1.PerformLayout()
        Me.FraNagashi2.ResumeLayout(False)
        Me.FraNagashi2.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
#End Region 
End Class
