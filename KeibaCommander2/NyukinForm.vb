''' <summary>
''' Form that checks an amount typed into TxtNyuykinGaku and passes it, with stored login values, to
''' IPAT.NyukinShori. The constructor fills the box with the value saved under REG_NYUKIN_SUBKEY, or
''' 10000 if none is saved. Clicking BtnNyukin disables the controls and runs NyukinCheck, which
''' validates the amount and saves it. LoginInfo then picks a stored login slot, and that slot fills
''' the LoginInfoStruct. Finally re-enables the controls on every path.
''' </summary>
Friend Class NyukinForm

    Public Sub New()

        ' この呼び出しはデザイナーで必要です。
        InitializeComponent()

        ' InitializeComponent() 呼び出しの後で初期化を追加します。
        Me.Icon = My.Resources.softicon
        ' Fills the box with the last saved amount, or "10000" when nothing is stored.
        Me.TxtNyuykinGaku.Text = RegistryCom.GetCurrentUserRegistry(REG_NYUKIN_SUBKEY, "NyuykinGaku", "10000")

    End Sub

    Private Sub BtnClose_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles BtnClose.Click
        Try
            Me.Close()
        Catch ex As Exception
            ExceptionProcess(ex)
        End Try
    End Sub

    ''' <summary>
    ''' Returns 0 after saving a numeric amount that lies between 100 and 999999900 and is a
    ''' multiple of 100. Otherwise it shows a warning, moves focus back to the box and returns 1,
    ''' because the result is set to 1 before any check runs.
    ''' </summary>
    Private Function NyukinCheck() As Integer
        Try
            NyukinCheck = 1

            If Not IsNumeric(Me.TxtNyuykinGaku.Text) Then
                MessageBox.Show("入金額が不正です。", APP_TITLE, MessageBoxButtons.OK, MessageBoxIcon.Warning)
                Me.TxtNyuykinGaku.Focus()
                Exit Function
            End If

            If (str2Int(Me.TxtNyuykinGaku.Text) < 100) Or (str2Int(Me.TxtNyuykinGaku.Text) > 999999900) Then
                MessageBox.Show("入金額は100円 ～ 999999900円で指定してください。", APP_TITLE, MessageBoxButtons.OK, MessageBoxIcon.Warning)
                Me.TxtNyuykinGaku.Focus()
                Exit Function
            End If

            ' For example, 12345 passes the range check, but 12345 Mod 100 is 45, so it is
            ' rejected. 1500 gives 0 and passes.
            If str2Int(Me.TxtNyuykinGaku.Text) Mod 100 <> 0 Then
                MessageBox.Show("入金額は100円単位で指定してください。", APP_TITLE, MessageBoxButtons.OK, MessageBoxIcon.Warning)
                Me.TxtNyuykinGaku.Focus()
                Exit Function
            End If

            RegistryCom.SaveCurrentUserRegistry("Nyukin", "NyuykinGaku", Me.TxtNyuykinGaku.Text)

            NyukinCheck = 0

        Catch ex As Exception

            NyukinCheck = 1
            ExceptionProcess(ex)

        End Try

    End Function

    Private Sub ButtonState(pEnable As Boolean)

        Try

            Me.BtnClose.Enabled = pEnable
            Me.TxtNyuykinGaku.Enabled = pEnable
            Me.BtnNyukin.Enabled = pEnable

        Catch ex As Exception
            ExceptionProcess(ex)
        End Try

    End Sub

    Private Sub BtnNyukin_Click(sender As Object, e As EventArgs) Handles BtnNyukin.Click

        Try

            ButtonState(False) ' 連打対策

            If NyukinCheck() = 1 Then
                ButtonState(True)
                Exit Sub
            End If

            ' A LoginInfo value of "1", "2" or "3" picks that slot, and any other value leaves
            ' slot 1. With "2", the keys NetId2, KanyuNo2, AnshoNo2 and P_ArsNo2 are read.
            Dim uid As String = "1"

            If RegistryCom.GetCurrentUserRegistry(REG_LOGIN_SUBKEY, "LoginInfo", "1") = "1" Then
                uid = "1"
            ElseIf RegistryCom.GetCurrentUserRegistry(REG_LOGIN_SUBKEY, "LoginInfo", "1") = "2" Then
                uid = "2"
            ElseIf RegistryCom.GetCurrentUserRegistry(REG_LOGIN_SUBKEY, "LoginInfo", "1") = "3" Then
                uid = "3"
            End If

            Dim w As KeibaCom.IPAT.LoginInfoStruct

            w.netId = RegistryCom.GetCurrentUserRegistry(REG_LOGIN_SUBKEY, "NetId" & uid, "")
            w.kanyuNo = RegistryCom.GetCurrentUserRegistry(REG_LOGIN_SUBKEY, "KanyuNo" & uid, "")
            w.anshoNo = RegistryCom.GetCurrentUserRegistry(REG_LOGIN_SUBKEY, "AnshoNo" & uid, "")
            w.p_arsNo = RegistryCom.GetCurrentUserRegistry(REG_LOGIN_SUBKEY, "P_ArsNo" & uid, "")

            IPAT.NyukinShori(APP_NAME, w, str2Int(Me.TxtNyuykinGaku.Text), 1)

        Catch ex As Exception

            ' Errors from reading settings or from NyukinShori are shown with their message
            ' instead of going to ExceptionProcess.
            MessageBox.Show(ex.Message, APP_TITLE, MessageBoxButtons.OK, MessageBoxIcon.Error)

        Finally

            ButtonState(True)

        End Try

    End Sub


End Class
