''' <summary>
''' License-authentication dialog that reuses the designer's mail-address and user-name fields as a
''' user ID and a masked serial number. It prefills the ID from the current-user registry and calls
''' AuthenticateCommander from the accept button. The caller reads DialogResult: OK on success,
''' Cancel after a failed authentication or the end button.
''' </summary>
Friend Class UserInfoRegistrationForm
    Public Sub New()
        ' この呼び出しは、Windowsフォームデザイナで必要です。
        InitializeComponent()

        ' InitializeComponent() 呼び出しの後で初期化を追加します。
        Icon = My.Resources.softicon
        Text = "ライセンス認証"

        LblMailAddressTitle.Text = "ユーザーID"
        LblUserNameTitle.Text = "シリアル番号"

        LblUserNameTitle.Left = LblMailAddressTitle.Left

        TxtMailAddress.Text = RegistryUserCom.GetCurrentUserRegistry(REG_SECURITY_SUBKEY, "LicenseUserID", "")
        TxtMailAddress.MaxLength = 64
        TxtUserName.Clear()
        TxtUserName.MaxLength = 64

        ' With IME off and masked characters, the serial is typed as direct input and hidden on
        ' screen.
        TxtUserName.ImeMode = Windows.Forms.ImeMode.Off
        TxtUserName.UseSystemPasswordChar = True
        TxtMailAddress.TabIndex = 0
        TxtUserName.TabIndex = 1
        BtnNinsho.TabIndex = 2
        BtnEnd.TabIndex = 3
        BtnEnd.DialogResult = System.Windows.Forms.DialogResult.Cancel

        Me.AcceptButton = BtnNinsho
        Me.CancelButton = BtnEnd

    End Sub
    Private Sub BtnNinsho_Click(sender As Object, e As EventArgs) Handles BtnNinsho.Click
        Dim MailAddress = TxtMailAddress.Text.Trim()
        Dim UserName = TxtUserName.Text.Trim()

        ' AndAlso short-circuits, so AuthenticateCommander runs only when both trimmed fields are
        ' non-empty.
        If MailAddress <> "" AndAlso UserName <> "" AndAlso AuthenticateCommander(MailAddress, UserName, True) Then
            Me.DialogResult = System.Windows.Forms.DialogResult.OK
        ElseIf MailAddress = "" OrElse UserName = "" Then
            MessageBox.Show(Me, "ユーザーIDとシリアルNo.を入力してください。", APP_TITLE, Windows.Forms.MessageBoxButtons.OK, MessageBoxIcon.Warning)
        Else
            Dim msg As String = If(LicenseFailureMessage = "", "認証できませんでした。管理者にお問い合わせください。", LicenseFailureMessage)
            MessageBox.Show(Me, msg & Environment.NewLine & "ソフトを終了します。", APP_TITLE, Windows.Forms.MessageBoxButtons.OK, MessageBoxIcon.Warning)
            Me.DialogResult = System.Windows.Forms.DialogResult.Cancel
        End If

    End Sub

End Class
