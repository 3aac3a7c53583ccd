<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class JraVanSokuhoDataForm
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
        Me.lblFileName = New System.Windows.Forms.Label()
        Me.lblMsg5 = New System.Windows.Forms.Label()
        Me.lblMsg4 = New System.Windows.Forms.Label()
        Me.lblMsg3 = New System.Windows.Forms.Label()
        Me.lblMsg2 = New System.Windows.Forms.Label()
        Me.lblMsg1 = New System.Windows.Forms.Label()
        Me.SuspendLayout()
        '
        'lblFileName
        '
        Me.lblFileName.BackColor = System.Drawing.SystemColors.Control
        Me.lblFileName.Cursor = System.Windows.Forms.Cursors.Default
        Me.lblFileName.Font = New System.Drawing.Font("ＭＳ ゴシック", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.lblFileName.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lblFileName.Location = New System.Drawing.Point(12, 9)
        Me.lblFileName.Name = "lblFileName"
        Me.lblFileName.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.lblFileName.Size = New System.Drawing.Size(560, 30)
        Me.lblFileName.TabIndex = 1981
        Me.lblFileName.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'lblMsg5
        '
        Me.lblMsg5.BackColor = System.Drawing.SystemColors.Control
        Me.lblMsg5.Cursor = System.Windows.Forms.Cursors.Default
        Me.lblMsg5.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.lblMsg5.Font = New System.Drawing.Font("游ゴシック", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.lblMsg5.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lblMsg5.Location = New System.Drawing.Point(12, 179)
        Me.lblMsg5.Name = "lblMsg5"
        Me.lblMsg5.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.lblMsg5.Size = New System.Drawing.Size(560, 25)
        Me.lblMsg5.TabIndex = 1986
        Me.lblMsg5.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'lblMsg4
        '
        Me.lblMsg4.BackColor = System.Drawing.SystemColors.Control
        Me.lblMsg4.Cursor = System.Windows.Forms.Cursors.Default
        Me.lblMsg4.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.lblMsg4.Font = New System.Drawing.Font("游ゴシック", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.lblMsg4.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lblMsg4.Location = New System.Drawing.Point(12, 146)
        Me.lblMsg4.Name = "lblMsg4"
        Me.lblMsg4.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.lblMsg4.Size = New System.Drawing.Size(560, 25)
        Me.lblMsg4.TabIndex = 1985
        Me.lblMsg4.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'lblMsg3
        '
        Me.lblMsg3.BackColor = System.Drawing.SystemColors.Control
        Me.lblMsg3.Cursor = System.Windows.Forms.Cursors.Default
        Me.lblMsg3.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.lblMsg3.Font = New System.Drawing.Font("游ゴシック", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.lblMsg3.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lblMsg3.Location = New System.Drawing.Point(12, 113)
        Me.lblMsg3.Name = "lblMsg3"
        Me.lblMsg3.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.lblMsg3.Size = New System.Drawing.Size(560, 25)
        Me.lblMsg3.TabIndex = 1984
        Me.lblMsg3.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'lblMsg2
        '
        Me.lblMsg2.BackColor = System.Drawing.SystemColors.Control
        Me.lblMsg2.Cursor = System.Windows.Forms.Cursors.Default
        Me.lblMsg2.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.lblMsg2.Font = New System.Drawing.Font("游ゴシック", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.lblMsg2.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lblMsg2.Location = New System.Drawing.Point(12, 80)
        Me.lblMsg2.Name = "lblMsg2"
        Me.lblMsg2.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.lblMsg2.Size = New System.Drawing.Size(560, 25)
        Me.lblMsg2.TabIndex = 1983
        Me.lblMsg2.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'lblMsg1
        '
        Me.lblMsg1.BackColor = System.Drawing.SystemColors.Control
        Me.lblMsg1.Cursor = System.Windows.Forms.Cursors.Default
        Me.lblMsg1.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.lblMsg1.Font = New System.Drawing.Font("游ゴシック", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.lblMsg1.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lblMsg1.Location = New System.Drawing.Point(12, 47)
        Me.lblMsg1.Name = "lblMsg1"
        Me.lblMsg1.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.lblMsg1.Size = New System.Drawing.Size(560, 25)
        Me.lblMsg1.TabIndex = 1982
        Me.lblMsg1.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'JraVanSokuhoDataForm
        '
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.None
        Me.BackColor = System.Drawing.SystemColors.Control
        Me.BackgroundImageLayout = System.Windows.Forms.ImageLayout.None
        Me.ClientSize = New System.Drawing.Size(584, 211)
        Me.ControlBox = False
        Me.Controls.Add(Me.lblMsg5)
        Me.Controls.Add(Me.lblMsg4)
        Me.Controls.Add(Me.lblMsg3)
        Me.Controls.Add(Me.lblMsg2)
        Me.Controls.Add(Me.lblMsg1)
        Me.Controls.Add(Me.lblFileName)
        Me.DoubleBuffered = True
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.MaximizeBox = False
        Me.Name = "JraVanSokuhoDataForm"
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "速報データ取得中・・・・"
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents lblFileName As System.Windows.Forms.Label
    Friend WithEvents lblMsg5 As System.Windows.Forms.Label
    Friend WithEvents lblMsg4 As System.Windows.Forms.Label
    Friend WithEvents lblMsg3 As System.Windows.Forms.Label
    Friend WithEvents lblMsg2 As System.Windows.Forms.Label
    Friend WithEvents lblMsg1 As System.Windows.Forms.Label
End Class
