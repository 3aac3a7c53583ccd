<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class EnvSetForm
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
        Me.FraChakuJyunShiteiBox = New System.Windows.Forms.GroupBox()
        Me.ChkTimeAlertSound1 = New System.Windows.Forms.CheckBox()
        Me.ChkTimeAlertSound2 = New System.Windows.Forms.CheckBox()
        Me.BtnCancel = New System.Windows.Forms.Button()
        Me.BtnOK = New System.Windows.Forms.Button()
        Me.FraChakuJyunShiteiBox.SuspendLayout()
        Me.SuspendLayout()
        '
        'FraChakuJyunShiteiBox
        '
        Me.FraChakuJyunShiteiBox.BackColor = System.Drawing.Color.Transparent
        Me.FraChakuJyunShiteiBox.Controls.Add(Me.ChkTimeAlertSound1)
        Me.FraChakuJyunShiteiBox.Controls.Add(Me.ChkTimeAlertSound2)
        Me.FraChakuJyunShiteiBox.Font = New System.Drawing.Font("游ゴシック", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.FraChakuJyunShiteiBox.ForeColor = System.Drawing.SystemColors.ControlText
        Me.FraChakuJyunShiteiBox.Location = New System.Drawing.Point(12, 12)
        Me.FraChakuJyunShiteiBox.Name = "FraChakuJyunShiteiBox"
        Me.FraChakuJyunShiteiBox.Padding = New System.Windows.Forms.Padding(0)
        Me.FraChakuJyunShiteiBox.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.FraChakuJyunShiteiBox.Size = New System.Drawing.Size(316, 134)
        Me.FraChakuJyunShiteiBox.TabIndex = 2
        Me.FraChakuJyunShiteiBox.TabStop = False
        Me.FraChakuJyunShiteiBox.Text = "レースカード画面音通知設定"
        '
        'ChkTimeAlertSound1
        '
        Me.ChkTimeAlertSound1.AutoSize = True
        Me.ChkTimeAlertSound1.BackColor = System.Drawing.SystemColors.Control
        Me.ChkTimeAlertSound1.Checked = True
        Me.ChkTimeAlertSound1.CheckState = System.Windows.Forms.CheckState.Indeterminate
        Me.ChkTimeAlertSound1.Cursor = System.Windows.Forms.Cursors.Default
        Me.ChkTimeAlertSound1.Font = New System.Drawing.Font("游ゴシック", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.ChkTimeAlertSound1.ForeColor = System.Drawing.SystemColors.WindowText
        Me.ChkTimeAlertSound1.Location = New System.Drawing.Point(17, 36)
        Me.ChkTimeAlertSound1.Margin = New System.Windows.Forms.Padding(0)
        Me.ChkTimeAlertSound1.Name = "ChkTimeAlertSound1"
        Me.ChkTimeAlertSound1.Padding = New System.Windows.Forms.Padding(5)
        Me.ChkTimeAlertSound1.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.ChkTimeAlertSound1.Size = New System.Drawing.Size(216, 30)
        Me.ChkTimeAlertSound1.TabIndex = 0
        Me.ChkTimeAlertSound1.TabStop = False
        Me.ChkTimeAlertSound1.Text = "投票締切１分前に音声で知らせる"
        Me.ChkTimeAlertSound1.UseVisualStyleBackColor = False
        '
        'ChkTimeAlertSound2
        '
        Me.ChkTimeAlertSound2.AutoSize = True
        Me.ChkTimeAlertSound2.BackColor = System.Drawing.SystemColors.Control
        Me.ChkTimeAlertSound2.Checked = True
        Me.ChkTimeAlertSound2.CheckState = System.Windows.Forms.CheckState.Indeterminate
        Me.ChkTimeAlertSound2.Cursor = System.Windows.Forms.Cursors.Default
        Me.ChkTimeAlertSound2.Font = New System.Drawing.Font("游ゴシック", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.ChkTimeAlertSound2.ForeColor = System.Drawing.SystemColors.WindowText
        Me.ChkTimeAlertSound2.Location = New System.Drawing.Point(17, 72)
        Me.ChkTimeAlertSound2.Margin = New System.Windows.Forms.Padding(0)
        Me.ChkTimeAlertSound2.Name = "ChkTimeAlertSound2"
        Me.ChkTimeAlertSound2.Padding = New System.Windows.Forms.Padding(5)
        Me.ChkTimeAlertSound2.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.ChkTimeAlertSound2.Size = New System.Drawing.Size(216, 30)
        Me.ChkTimeAlertSound2.TabIndex = 0
        Me.ChkTimeAlertSound2.TabStop = False
        Me.ChkTimeAlertSound2.Text = "投票締切２分前に音声で知らせる"
        Me.ChkTimeAlertSound2.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.ChkTimeAlertSound2.UseVisualStyleBackColor = False
        '
        'BtnCancel
        '
        Me.BtnCancel.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.BtnCancel.Font = New System.Drawing.Font("游ゴシック", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.BtnCancel.ForeColor = System.Drawing.SystemColors.ControlText
        Me.BtnCancel.Location = New System.Drawing.Point(692, 419)
        Me.BtnCancel.Name = "BtnCancel"
        Me.BtnCancel.Size = New System.Drawing.Size(80, 30)
        Me.BtnCancel.TabIndex = 3
        Me.BtnCancel.Text = "キャンセル"
        Me.BtnCancel.UseVisualStyleBackColor = True
        '
        'BtnOK
        '
        Me.BtnOK.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.BtnOK.Font = New System.Drawing.Font("游ゴシック", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.BtnOK.ForeColor = System.Drawing.SystemColors.ControlText
        Me.BtnOK.Location = New System.Drawing.Point(606, 419)
        Me.BtnOK.Name = "BtnOK"
        Me.BtnOK.Size = New System.Drawing.Size(80, 30)
        Me.BtnOK.TabIndex = 4
        Me.BtnOK.Text = "OK"
        Me.BtnOK.UseVisualStyleBackColor = True
        '
        'EnvSetForm
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 12.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(784, 461)
        Me.Controls.Add(Me.BtnCancel)
        Me.Controls.Add(Me.BtnOK)
        Me.Controls.Add(Me.FraChakuJyunShiteiBox)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "EnvSetForm"
        Me.SizeGripStyle = System.Windows.Forms.SizeGripStyle.Hide
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "環境設定"
        Me.FraChakuJyunShiteiBox.ResumeLayout(False)
        Me.FraChakuJyunShiteiBox.PerformLayout()
        Me.ResumeLayout(False)

    End Sub

    Public WithEvents FraChakuJyunShiteiBox As GroupBox
    Friend WithEvents ChkTimeAlertSound1 As CheckBox
    Friend WithEvents ChkTimeAlertSound2 As CheckBox
    Friend WithEvents BtnCancel As Button
    Friend WithEvents BtnOK As Button
End Class
