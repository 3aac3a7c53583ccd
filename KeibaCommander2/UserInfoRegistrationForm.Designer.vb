<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class UserInfoRegistrationForm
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

    'Windows フォーム デザイナで必要です。
    Private components As System.ComponentModel.IContainer

    'メモ: 以下のプロシージャは Windows フォーム デザイナで必要です。
    'Windows フォーム デザイナを使用して変更できます。  
    'コード エディタを使って変更しないでください。
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.LblUserNameTitle = New System.Windows.Forms.Label
        Me.LblMailAddressTitle = New System.Windows.Forms.Label
        Me.TxtUserName = New System.Windows.Forms.TextBox
        Me.TxtMailAddress = New System.Windows.Forms.TextBox
        Me.BtnNinsho = New System.Windows.Forms.Button
        Me.BtnEnd = New System.Windows.Forms.Button
        Me.SuspendLayout()
        '
        'LblUserNameTitle
        '
        Me.LblUserNameTitle.AutoSize = True
        Me.LblUserNameTitle.BackColor = System.Drawing.Color.Transparent
        Me.LblUserNameTitle.Cursor = System.Windows.Forms.Cursors.Default
        Me.LblUserNameTitle.Font = New System.Drawing.Font("游ゴシック", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.LblUserNameTitle.ForeColor = System.Drawing.SystemColors.ControlText
        Me.LblUserNameTitle.Location = New System.Drawing.Point(100, 60)
        Me.LblUserNameTitle.Name = "LblUserNameTitle"
        Me.LblUserNameTitle.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.LblUserNameTitle.Size = New System.Drawing.Size(31, 16)
        Me.LblUserNameTitle.TabIndex = 0
        Me.LblUserNameTitle.Text = "氏名"
        Me.LblUserNameTitle.TextAlign = System.Drawing.ContentAlignment.TopCenter
        '
        'LblMailAddressTitle
        '
        Me.LblMailAddressTitle.AutoSize = True
        Me.LblMailAddressTitle.BackColor = System.Drawing.Color.Transparent
        Me.LblMailAddressTitle.Cursor = System.Windows.Forms.Cursors.Default
        Me.LblMailAddressTitle.Font = New System.Drawing.Font("游ゴシック", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.LblMailAddressTitle.ForeColor = System.Drawing.SystemColors.ControlText
        Me.LblMailAddressTitle.Location = New System.Drawing.Point(35, 27)
        Me.LblMailAddressTitle.Name = "LblMailAddressTitle"
        Me.LblMailAddressTitle.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.LblMailAddressTitle.Size = New System.Drawing.Size(91, 16)
        Me.LblMailAddressTitle.TabIndex = 0
        Me.LblMailAddressTitle.Text = "メールアドレス"
        Me.LblMailAddressTitle.TextAlign = System.Drawing.ContentAlignment.TopCenter
        '
        'TxtUserName
        '
        Me.TxtUserName.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.TxtUserName.Font = New System.Drawing.Font("游ゴシック", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.TxtUserName.ImeMode = System.Windows.Forms.ImeMode.[On]
        Me.TxtUserName.Location = New System.Drawing.Point(141, 57)
        Me.TxtUserName.MaxLength = 10
        Me.TxtUserName.Name = "TxtUserName"
        Me.TxtUserName.Size = New System.Drawing.Size(350, 27)
        Me.TxtUserName.TabIndex = 0
        Me.TxtUserName.Text = "▲▲▲▲▲"
        '
        'TxtMailAddress
        '
        Me.TxtMailAddress.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.TxtMailAddress.Font = New System.Drawing.Font("游ゴシック", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.TxtMailAddress.ImeMode = System.Windows.Forms.ImeMode.Off
        Me.TxtMailAddress.Location = New System.Drawing.Point(141, 24)
        Me.TxtMailAddress.MaxLength = 100
        Me.TxtMailAddress.Name = "TxtMailAddress"
        Me.TxtMailAddress.Size = New System.Drawing.Size(350, 27)
        Me.TxtMailAddress.TabIndex = 0
        Me.TxtMailAddress.Text = "1234567890123456789012345678901234567890"
        '
        'BtnNinsho
        '
        Me.BtnNinsho.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.BtnNinsho.Font = New System.Drawing.Font("游ゴシック", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.BtnNinsho.Location = New System.Drawing.Point(366, 119)
        Me.BtnNinsho.Name = "BtnNinsho"
        Me.BtnNinsho.Size = New System.Drawing.Size(80, 30)
        Me.BtnNinsho.TabIndex = 0
        Me.BtnNinsho.Text = "認証"
        Me.BtnNinsho.UseVisualStyleBackColor = True
        '
        'BtnEnd
        '
        Me.BtnEnd.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.BtnEnd.Font = New System.Drawing.Font("游ゴシック", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.BtnEnd.Location = New System.Drawing.Point(452, 119)
        Me.BtnEnd.Name = "BtnEnd"
        Me.BtnEnd.Size = New System.Drawing.Size(80, 30)
        Me.BtnEnd.TabIndex = 0
        Me.BtnEnd.Text = "閉じる"
        Me.BtnEnd.UseVisualStyleBackColor = True
        '
        'UserInfoRegistrationForm
        '
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.None
        Me.BackColor = System.Drawing.SystemColors.Control
        Me.ClientSize = New System.Drawing.Size(544, 161)
        Me.Controls.Add(Me.BtnEnd)
        Me.Controls.Add(Me.BtnNinsho)
        Me.Controls.Add(Me.TxtMailAddress)
        Me.Controls.Add(Me.TxtUserName)
        Me.Controls.Add(Me.LblUserNameTitle)
        Me.Controls.Add(Me.LblMailAddressTitle)
        Me.Cursor = System.Windows.Forms.Cursors.Default
        Me.Font = New System.Drawing.Font("游ゴシック", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.Location = New System.Drawing.Point(3, 29)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "UserInfoRegistrationForm"
        Me.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "ユーザ認証"
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Public WithEvents LblUserNameTitle As System.Windows.Forms.Label
    Public WithEvents LblMailAddressTitle As System.Windows.Forms.Label
    Friend WithEvents TxtUserName As System.Windows.Forms.TextBox
    Friend WithEvents TxtMailAddress As System.Windows.Forms.TextBox
    Friend WithEvents BtnNinsho As System.Windows.Forms.Button
    Friend WithEvents BtnEnd As System.Windows.Forms.Button
End Class
