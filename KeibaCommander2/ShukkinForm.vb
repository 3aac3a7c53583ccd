''' <summary>
''' Form whose BtnShukkin click copies the active login slot's stored values into a LoginInfoStruct
''' and passes them to IPAT.SeisanShori. Unlike NyukinForm, it asks for no amount. Both buttons stay
''' disabled during the call and are re-enabled in Finally, so they come back even when the call
''' throws.
''' </summary>
Friend Class ShukkinForm

    Public Sub New()

        ' この呼び出しはデザイナーで必要です。
        InitializeComponent()

        ' InitializeComponent() 呼び出しの後で初期化を追加します。
        Me.Icon = My.Resources.softicon

    End Sub

    Private Sub BtnClose_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles BtnClose.Click
        Try
            Me.Close()
        Catch ex As Exception
            ExceptionProcess(ex)
        End Try
    End Sub

    Private Sub ButtonState(pEnable As Boolean)

        Try

            Me.BtnClose.Enabled = pEnable
            Me.BtnShukkin.Enabled = pEnable

        Catch ex As Exception
            ExceptionProcess(ex)
        End Try

    End Sub

    Private Sub BtnShukkin_Click(sender As Object, e As EventArgs) Handles BtnShukkin.Click

        Try

            ButtonState(False) ' 連打対策

            ' Slot 1 is kept when LoginInfo holds anything other than "1", "2" or "3". The chosen
            ' number is appended to each key name below.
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

            IPAT.SeisanShori(APP_NAME, w, 1)

        Catch ex As Exception

            ' Failures in reading settings or in SeisanShori are reported with their message
            ' rather than passed to ExceptionProcess.
            MessageBox.Show(ex.Message, APP_TITLE, MessageBoxButtons.OK, MessageBoxIcon.Error)

        Finally

            ButtonState(True)

        End Try

    End Sub


End Class
