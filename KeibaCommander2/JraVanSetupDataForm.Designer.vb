<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class JraVanSetupDataForm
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
        Me.ProgressBar1 = New System.Windows.Forms.ProgressBar()
        Me.lblMsg1 = New System.Windows.Forms.Label()
        Me.lblFileName = New System.Windows.Forms.Label()
        Me.BtnCancel = New System.Windows.Forms.Button()
        Me.LblMsg = New System.Windows.Forms.Label()
        Me.lblMsg2 = New System.Windows.Forms.Label()
        Me.lblMsg3 = New System.Windows.Forms.Label()
        Me.lblMsg4 = New System.Windows.Forms.Label()
        Me.DateTimePicker1 = New System.Windows.Forms.DateTimePicker()
        Me.BtnOK = New System.Windows.Forms.Button()
        Me.LblWork1 = New System.Windows.Forms.Label()
        Me.BtnDbRestruct = New System.Windows.Forms.Button()
        Me.lblMsg5 = New System.Windows.Forms.Label()
        Me.SuspendLayout()
        '
        'ProgressBar1
        '
        Me.ProgressBar1.Location = New System.Drawing.Point(12, 301)
        Me.ProgressBar1.Name = "ProgressBar1"
        Me.ProgressBar1.Size = New System.Drawing.Size(520, 30)
        Me.ProgressBar1.TabIndex = 3
        Me.ProgressBar1.Visible = False
        '
        'lblMsg1
        '
        Me.lblMsg1.BackColor = System.Drawing.SystemColors.Control
        Me.lblMsg1.Cursor = System.Windows.Forms.Cursors.Default
        Me.lblMsg1.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.lblMsg1.Font = New System.Drawing.Font("游ゴシック", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.lblMsg1.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lblMsg1.Location = New System.Drawing.Point(12, 75)
        Me.lblMsg1.Name = "lblMsg1"
        Me.lblMsg1.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.lblMsg1.Size = New System.Drawing.Size(524, 25)
        Me.lblMsg1.TabIndex = 5
        Me.lblMsg1.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'lblFileName
        '
        Me.lblFileName.BackColor = System.Drawing.SystemColors.Control
        Me.lblFileName.Cursor = System.Windows.Forms.Cursors.Default
        Me.lblFileName.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.lblFileName.Font = New System.Drawing.Font("游ゴシック", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.lblFileName.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lblFileName.Location = New System.Drawing.Point(12, 42)
        Me.lblFileName.Name = "lblFileName"
        Me.lblFileName.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.lblFileName.Size = New System.Drawing.Size(524, 25)
        Me.lblFileName.TabIndex = 4
        Me.lblFileName.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'BtnCancel
        '
        Me.BtnCancel.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.BtnCancel.Font = New System.Drawing.Font("游ゴシック", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.BtnCancel.Location = New System.Drawing.Point(439, 339)
        Me.BtnCancel.Name = "BtnCancel"
        Me.BtnCancel.Size = New System.Drawing.Size(93, 30)
        Me.BtnCancel.TabIndex = 11
        Me.BtnCancel.Text = "キャンセル"
        Me.BtnCancel.UseVisualStyleBackColor = True
        '
        'LblMsg
        '
        Me.LblMsg.BackColor = System.Drawing.SystemColors.Control
        Me.LblMsg.Font = New System.Drawing.Font("游ゴシック", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.LblMsg.ForeColor = System.Drawing.SystemColors.ControlText
        Me.LblMsg.Location = New System.Drawing.Point(12, 9)
        Me.LblMsg.Name = "LblMsg"
        Me.LblMsg.Size = New System.Drawing.Size(524, 25)
        Me.LblMsg.TabIndex = 2
        '
        'lblMsg2
        '
        Me.lblMsg2.BackColor = System.Drawing.SystemColors.Control
        Me.lblMsg2.Cursor = System.Windows.Forms.Cursors.Default
        Me.lblMsg2.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.lblMsg2.Font = New System.Drawing.Font("游ゴシック", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.lblMsg2.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lblMsg2.Location = New System.Drawing.Point(12, 108)
        Me.lblMsg2.Name = "lblMsg2"
        Me.lblMsg2.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.lblMsg2.Size = New System.Drawing.Size(524, 25)
        Me.lblMsg2.TabIndex = 6
        Me.lblMsg2.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'lblMsg3
        '
        Me.lblMsg3.BackColor = System.Drawing.SystemColors.Control
        Me.lblMsg3.Cursor = System.Windows.Forms.Cursors.Default
        Me.lblMsg3.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.lblMsg3.Font = New System.Drawing.Font("游ゴシック", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.lblMsg3.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lblMsg3.Location = New System.Drawing.Point(12, 141)
        Me.lblMsg3.Name = "lblMsg3"
        Me.lblMsg3.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.lblMsg3.Size = New System.Drawing.Size(524, 25)
        Me.lblMsg3.TabIndex = 7
        Me.lblMsg3.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'lblMsg4
        '
        Me.lblMsg4.BackColor = System.Drawing.SystemColors.Control
        Me.lblMsg4.Cursor = System.Windows.Forms.Cursors.Default
        Me.lblMsg4.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.lblMsg4.Font = New System.Drawing.Font("游ゴシック", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.lblMsg4.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lblMsg4.Location = New System.Drawing.Point(12, 174)
        Me.lblMsg4.Name = "lblMsg4"
        Me.lblMsg4.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.lblMsg4.Size = New System.Drawing.Size(524, 25)
        Me.lblMsg4.TabIndex = 8
        Me.lblMsg4.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'DateTimePicker1
        '
        Me.DateTimePicker1.Font = New System.Drawing.Font("游ゴシック", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.DateTimePicker1.Location = New System.Drawing.Point(15, 248)
        Me.DateTimePicker1.Name = "DateTimePicker1"
        Me.DateTimePicker1.Size = New System.Drawing.Size(164, 28)
        Me.DateTimePicker1.TabIndex = 64
        '
        'BtnOK
        '
        Me.BtnOK.Font = New System.Drawing.Font("游ゴシック", 9.75!)
        Me.BtnOK.Location = New System.Drawing.Point(379, 247)
        Me.BtnOK.Name = "BtnOK"
        Me.BtnOK.Size = New System.Drawing.Size(61, 30)
        Me.BtnOK.TabIndex = 65
        Me.BtnOK.Text = "OK"
        Me.BtnOK.UseVisualStyleBackColor = True
        '
        'LblWork1
        '
        Me.LblWork1.AutoSize = True
        Me.LblWork1.BackColor = System.Drawing.SystemColors.Control
        Me.LblWork1.Font = New System.Drawing.Font("游ゴシック", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.LblWork1.Location = New System.Drawing.Point(185, 254)
        Me.LblWork1.Name = "LblWork1"
        Me.LblWork1.Size = New System.Drawing.Size(188, 17)
        Me.LblWork1.TabIndex = 66
        Me.LblWork1.Text = "以降のデータベースを更新する"
        '
        'BtnDbRestruct
        '
        Me.BtnDbRestruct.BackColor = System.Drawing.SystemColors.Control
        Me.BtnDbRestruct.Font = New System.Drawing.Font("MS UI Gothic", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.BtnDbRestruct.Location = New System.Drawing.Point(12, 339)
        Me.BtnDbRestruct.Name = "BtnDbRestruct"
        Me.BtnDbRestruct.Size = New System.Drawing.Size(100, 30)
        Me.BtnDbRestruct.TabIndex = 67
        Me.BtnDbRestruct.Text = "初期化実行"
        Me.BtnDbRestruct.UseVisualStyleBackColor = True
        '
        'lblMsg5
        '
        Me.lblMsg5.BackColor = System.Drawing.SystemColors.Control
        Me.lblMsg5.Cursor = System.Windows.Forms.Cursors.Default
        Me.lblMsg5.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.lblMsg5.Font = New System.Drawing.Font("游ゴシック", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.lblMsg5.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lblMsg5.Location = New System.Drawing.Point(12, 208)
        Me.lblMsg5.Name = "lblMsg5"
        Me.lblMsg5.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.lblMsg5.Size = New System.Drawing.Size(524, 25)
        Me.lblMsg5.TabIndex = 68
        Me.lblMsg5.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'JraVanSetupDataForm
        '
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.None
        Me.BackColor = System.Drawing.SystemColors.Control
        Me.ClientSize = New System.Drawing.Size(544, 381)
        Me.Controls.Add(Me.lblMsg5)
        Me.Controls.Add(Me.BtnDbRestruct)
        Me.Controls.Add(Me.LblWork1)
        Me.Controls.Add(Me.BtnOK)
        Me.Controls.Add(Me.DateTimePicker1)
        Me.Controls.Add(Me.lblMsg4)
        Me.Controls.Add(Me.lblMsg3)
        Me.Controls.Add(Me.lblMsg2)
        Me.Controls.Add(Me.LblMsg)
        Me.Controls.Add(Me.BtnCancel)
        Me.Controls.Add(Me.lblFileName)
        Me.Controls.Add(Me.ProgressBar1)
        Me.Controls.Add(Me.lblMsg1)
        Me.Font = New System.Drawing.Font("游ゴシック", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.MaximizeBox = False
        Me.Name = "JraVanSetupDataForm"
        Me.SizeGripStyle = System.Windows.Forms.SizeGripStyle.Hide
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "データセットアップ"
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents ProgressBar1 As System.Windows.Forms.ProgressBar
    Friend WithEvents lblMsg1 As System.Windows.Forms.Label
    Friend WithEvents lblFileName As System.Windows.Forms.Label
    Friend WithEvents BtnCancel As System.Windows.Forms.Button
    Friend WithEvents LblMsg As System.Windows.Forms.Label
    Friend WithEvents lblMsg2 As System.Windows.Forms.Label
    Friend WithEvents lblMsg3 As System.Windows.Forms.Label
    Friend WithEvents lblMsg4 As System.Windows.Forms.Label
    Friend WithEvents DateTimePicker1 As System.Windows.Forms.DateTimePicker
    Friend WithEvents BtnOK As System.Windows.Forms.Button
    Friend WithEvents LblWork1 As System.Windows.Forms.Label
    Friend WithEvents BtnDbRestruct As System.Windows.Forms.Button
    Friend WithEvents lblMsg5 As System.Windows.Forms.Label
End Class
