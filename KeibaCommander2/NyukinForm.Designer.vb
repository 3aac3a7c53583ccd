<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class NyukinForm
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
    Public WithEvents Timer1 As System.Windows.Forms.Timer
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Me.Timer1 = New System.Windows.Forms.Timer(components)
        Me.BtnClose = New System.Windows.Forms.Button()
        Me.TxtNyuykinGaku = New System.Windows.Forms.TextBox()
        Me.BtnNyukin = New System.Windows.Forms.Button()
        Me.LblWk = New System.Windows.Forms.Label()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.SuspendLayout()
        '
        'Timer1
        '
        Me.Timer1.Interval = 1
        '
        'BtnClose
        '
        Me.BtnClose.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.BtnClose.BackColor = System.Drawing.SystemColors.Control
        Me.BtnClose.Cursor = System.Windows.Forms.Cursors.Default
        Me.BtnClose.Font = New System.Drawing.Font("游ゴシック", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.BtnClose.ForeColor = System.Drawing.SystemColors.ControlText
        Me.BtnClose.Location = New System.Drawing.Point(252, 95)
        Me.BtnClose.Name = "BtnClose"
        Me.BtnClose.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.BtnClose.Size = New System.Drawing.Size(80, 30)
        Me.BtnClose.TabIndex = 0
        Me.BtnClose.TabStop = False
        Me.BtnClose.Text = "閉じる"
        Me.BtnClose.UseVisualStyleBackColor = True
        '
        'TxtNyuykinGaku
        '
        Me.TxtNyuykinGaku.AcceptsReturn = True
        Me.TxtNyuykinGaku.BackColor = System.Drawing.Color.White
        Me.TxtNyuykinGaku.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.TxtNyuykinGaku.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.TxtNyuykinGaku.Font = New System.Drawing.Font("游ゴシック", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.TxtNyuykinGaku.ForeColor = System.Drawing.SystemColors.WindowText
        Me.TxtNyuykinGaku.ImeMode = System.Windows.Forms.ImeMode.Off
        Me.TxtNyuykinGaku.Location = New System.Drawing.Point(14, 52)
        Me.TxtNyuykinGaku.MaxLength = 9
        Me.TxtNyuykinGaku.Name = "txtNyuykinGaku"
        Me.TxtNyuykinGaku.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.TxtNyuykinGaku.Size = New System.Drawing.Size(125, 27)
        Me.TxtNyuykinGaku.TabIndex = 0
        Me.TxtNyuykinGaku.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'BtnNyukin
        '
        Me.BtnNyukin.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.BtnNyukin.BackColor = System.Drawing.SystemColors.Control
        Me.BtnNyukin.Cursor = System.Windows.Forms.Cursors.Default
        Me.BtnNyukin.Font = New System.Drawing.Font("游ゴシック", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.BtnNyukin.ForeColor = System.Drawing.SystemColors.ControlText
        Me.BtnNyukin.Location = New System.Drawing.Point(146, 95)
        Me.BtnNyukin.Name = "BtnNyukin"
        Me.BtnNyukin.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.BtnNyukin.Size = New System.Drawing.Size(100, 30)
        Me.BtnNyukin.TabIndex = 0
        Me.BtnNyukin.Text = "入金指示実行"
        Me.BtnNyukin.UseVisualStyleBackColor = True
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
        Me.LblWk.Size = New System.Drawing.Size(318, 30)
        Me.LblWk.TabIndex = 0
        Me.LblWk.Text = "即ＰＡＴの入金指示です"
        Me.LblWk.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.BackColor = System.Drawing.Color.Transparent
        Me.Label1.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label1.Font = New System.Drawing.Font("游ゴシック", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.Label1.ForeColor = System.Drawing.SystemColors.WindowText
        Me.Label1.Location = New System.Drawing.Point(147, 56)
        Me.Label1.Margin = New System.Windows.Forms.Padding(5)
        Me.Label1.Name = "Label1"
        Me.Label1.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label1.Size = New System.Drawing.Size(19, 16)
        Me.Label1.TabIndex = 0
        Me.Label1.Text = "円"
        Me.Label1.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'NyukinForm
        '
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.None
        Me.BackColor = System.Drawing.SystemColors.Control
        Me.ClientSize = New System.Drawing.Size(344, 137)
        Me.Controls.Add(Me.Label1)
        Me.Controls.Add(Me.LblWk)
        Me.Controls.Add(Me.TxtNyuykinGaku)
        Me.Controls.Add(Me.BtnNyukin)
        Me.Controls.Add(Me.BtnClose)
        Me.Cursor = System.Windows.Forms.Cursors.Default
        Me.DoubleBuffered = True
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.Location = New System.Drawing.Point(3, 29)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "NyukinForm"
        Me.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "入金指示"
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents BtnClose As System.Windows.Forms.Button
    Friend WithEvents BtnNyukin As System.Windows.Forms.Button
    Friend WithEvents TxtNyuykinGaku As System.Windows.Forms.TextBox
    Friend WithEvents LblWk As System.Windows.Forms.Label
    Friend WithEvents Label1 As System.Windows.Forms.Label
End Class
