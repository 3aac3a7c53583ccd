<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class ShukkinForm
    Inherits System.Windows.Forms.Form

    'フォームがコンポーネントの一覧をクリーンアップするために dispose をオーバーライドします。
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal Disposing As Boolean)
        If Disposing Then
            If Not (components Is Nothing) Then
                components.Dispose()
            End If
        End If
        MyBase.Dispose(Disposing)
    End Sub

    'Windows フォーム デザイナーで必要です
    Private components As System.ComponentModel.IContainer

    'メモ: 以下のプロシージャは Windows フォーム デザイナーで必要です。
    'Windows フォーム デザイナーを使用して変更できます。  
    'コード エディターを使って変更しないでください。
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.BtnClose = New System.Windows.Forms.Button()
        Me.LblWk = New System.Windows.Forms.Label()
        Me.BtnShukkin = New System.Windows.Forms.Button()
        Me.SuspendLayout()
        '
        'BtnClose
        '
        Me.BtnClose.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.BtnClose.BackColor = System.Drawing.SystemColors.Control
        Me.BtnClose.Cursor = System.Windows.Forms.Cursors.Default
        Me.BtnClose.Font = New System.Drawing.Font("游ゴシック", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.BtnClose.ForeColor = System.Drawing.SystemColors.ControlText
        Me.BtnClose.Location = New System.Drawing.Point(252, 130)
        Me.BtnClose.Name = "BtnClose"
        Me.BtnClose.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.BtnClose.Size = New System.Drawing.Size(80, 30)
        Me.BtnClose.TabIndex = 0
        Me.BtnClose.TabStop = False
        Me.BtnClose.Text = "閉じる"
        Me.BtnClose.UseVisualStyleBackColor = True
        '
        'LblWk
        '
        Me.LblWk.BackColor = System.Drawing.Color.Brown
        Me.LblWk.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.LblWk.Cursor = System.Windows.Forms.Cursors.Default
        Me.LblWk.Font = New System.Drawing.Font("游ゴシック", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.LblWk.ForeColor = System.Drawing.Color.White
        Me.LblWk.Location = New System.Drawing.Point(14, 14)
        Me.LblWk.Margin = New System.Windows.Forms.Padding(5)
        Me.LblWk.Name = "LblWk"
        Me.LblWk.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.LblWk.Size = New System.Drawing.Size(316, 30)
        Me.LblWk.TabIndex = 0
        Me.LblWk.Text = "即ＰＡＴの出金指示です"
        Me.LblWk.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'BtnShukkin
        '
        Me.BtnShukkin.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.BtnShukkin.BackColor = System.Drawing.SystemColors.Control
        Me.BtnShukkin.Cursor = System.Windows.Forms.Cursors.Default
        Me.BtnShukkin.Font = New System.Drawing.Font("游ゴシック", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.BtnShukkin.ForeColor = System.Drawing.SystemColors.ControlText
        Me.BtnShukkin.Location = New System.Drawing.Point(146, 130)
        Me.BtnShukkin.Name = "BtnShukkin"
        Me.BtnShukkin.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.BtnShukkin.Size = New System.Drawing.Size(100, 30)
        Me.BtnShukkin.TabIndex = 0
        Me.BtnShukkin.Text = "出金指示実行"
        Me.BtnShukkin.UseVisualStyleBackColor = True
        '
        'ShukkinForm
        '
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.None
        Me.BackColor = System.Drawing.SystemColors.Control
        Me.ClientSize = New System.Drawing.Size(344, 172)
        Me.Controls.Add(Me.LblWk)
        Me.Controls.Add(Me.BtnShukkin)
        Me.Controls.Add(Me.BtnClose)
        Me.Cursor = System.Windows.Forms.Cursors.Default
        Me.DoubleBuffered = True
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.Location = New System.Drawing.Point(3, 29)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "ShukkinForm"
        Me.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.ShowInTaskbar = False
        Me.SizeGripStyle = System.Windows.Forms.SizeGripStyle.Hide
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "出金指示"
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents BtnClose As System.Windows.Forms.Button
    Friend WithEvents BtnShukkin As System.Windows.Forms.Button
    Friend WithEvents LblWk As System.Windows.Forms.Label
End Class
