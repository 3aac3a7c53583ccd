' Checks the user's license against a server and records the result for the rest of the program.
' GetUserInfo reads the saved user ID and the DPAPI-protected serial from the user registry,
' decrypts the serial and passes both to AuthenticateCommander in check mode.
' AuthenticateCommander POSTs them, with a per-machine device token from GetLicenseDeviceToken, to
' the configured license URL. On a valid reply it stores the returned status fields and updates
' UserKbn. On failure it leaves a user-facing reason in LicenseFailureMessage.
Imports System.Configuration
Imports System.IO
Imports System.Net
Imports System.Security.Cryptography
Imports System.Text
Imports System.Text.RegularExpressions

Partial Module KeibaCommander2

    Friend LicenseFailureMessage As String = ""

    ''' <summary>
    ''' Returns False without contacting the server when either stored value is empty. Check mode
    ''' never creates a device token, so a machine with no stored token also fails.
    ''' </summary>
    Public Function GetUserInfo(ByRef pForm As System.Windows.Forms.Form) As Boolean
        Dim id As String = RegistryUserCom.GetCurrentUserRegistry(REG_SECURITY_SUBKEY, "LicenseUserID", "")
        Dim seri As String = RegistryUserCom.GetCurrentUserRegistry(REG_SECURITY_SUBKEY, "LicenseSerial", "")
        If id = "" OrElse seri = "" Then
            Return False
        End If

        Try
            ' The serial is stored as Base64 of CurrentUser-scoped DPAPI bytes, so it decrypts
            ' only for the same Windows user. Bad Base64 (FormatException) and failed decryption
            ' (CryptographicException) both yield False.
            Dim decryptedSerial = Encoding.UTF8.GetString(ProtectedData.Unprotect(Convert.FromBase64String(seri), Nothing, DataProtectionScope.CurrentUser))
            Return AuthenticateCommander(id, decryptedSerial, False)
        Catch ex As CryptographicException
            Return False
        Catch e As FormatException
            Return False
        End Try
    End Function

    ''' <summary>
    ''' Maps the status code in the reply's first field to a Japanese message. Any unlisted code,
    ''' including an empty reply, gets the generic mismatch text.
    ''' </summary>
    Private Function DescribeLicenseFailure(status As String) As String
        Select Case status
            Case "DELETED"
                Return "このユーザーIDは削除されています。管理者にお問い合わせください。"
            Case "DISABLED"
                Return "このライセンスは無効になっています。管理者にお問い合わせください。"
            Case "SERIAL_CHANGED"
                Return "シリアルNo.が変更されました。管理者に新しい番号をご確認ください。"
            Case "EXPIRED"
                Return "ライセンスの有効期限が切れています。管理者にお問い合わせください。"
            Case "ALREADY_ACTIVE"
                Return "このライセンスは既に認証済みです。別のPCで使う場合は管理者に端末登録の解除をご依頼ください。"
            Case "RESET"
                Return "端末登録が解除されています。"
            Case Else
                Return "ユーザーID、シリアルNo.、または端末の登録情報が一致しません。"
        End Select
    End Function

    ''' <summary>
    ''' Returns the stored token, decrypted. With none stored, create False returns "", which makes
    ''' AuthenticateCommander fail. Exceptions from Unprotect are not caught here and reach the
    ''' caller's handlers.
    ''' </summary>
    Private Function GetLicenseDeviceToken(create As Boolean) As String
        Dim encodedToken = RegistryUserCom.GetCurrentUserRegistry(REG_SECURITY_SUBKEY, "LicenseDeviceToken", "")
        If encodedToken <> "" Then
            Return Encoding.UTF8.GetString(ProtectedData.Unprotect(Convert.FromBase64String(encodedToken), Nothing, DataProtectionScope.CurrentUser))
        End If
        If Not create Then
            Return ""
        End If
        Dim tokenBytes(31) As Byte
        Using rng = RandomNumberGenerator.Create()
            rng.GetBytes(tokenBytes)
        End Using
        ' BitConverter yields "AB-CD-…"; dropping the dashes leaves 64 uppercase hex characters
        ' for 32 bytes.
        Dim token = BitConverter.ToString(tokenBytes).Replace("-", "")
        Dim encryptedToken = ProtectedData.Protect(Encoding.UTF8.GetBytes(token), Nothing, DataProtectionScope.CurrentUser)
        RegistryUserCom.SaveCurrentUserRegistry(REG_SECURITY_SUBKEY, "LicenseDeviceToken", Convert.ToBase64String(encryptedToken))
        Return token
    End Function

    Friend Function AuthenticateCommander(userId As String, serial As String, save As Boolean) As Boolean
        ' Preset so that every False return before a parsed reply, including caught exceptions,
        ' reports a connection problem.
        LicenseFailureMessage = "ライセンス認証サーバーに接続できません。ネットワーク接続をご確認ください。"

        Dim licenseUri As Uri = Nothing
        Dim licenseUrl = ConfigurationManager.AppSettings("CommanderLicenseUrl")
        If Not Uri.TryCreate(licenseUrl, UriKind.Absolute, licenseUri) OrElse
           (licenseUri.Scheme <> Uri.UriSchemeHttps AndAlso
            Not (licenseUri.Scheme = Uri.UriSchemeHttp AndAlso licenseUri.Host = "127.0.0.1" AndAlso licenseUri.Port = 8813)) OrElse
           licenseUri.UserInfo <> "" Then
            Return False
        End If

        Try
            Dim deviceToken = GetLicenseDeviceToken(save)
            If deviceToken = "" Then Return False

            ' Each value is percent-escaped for the form body; Action is "activate" when saving
            ' and "check" otherwise.
            Dim reqStr = "UserID=" + Uri.EscapeDataString(userId) +
                         "&SerialNo=" + Uri.EscapeDataString(serial) +
                         "&Action=" + If(save, "activate", "check") +
                         "&DeviceToken=" + Uri.EscapeDataString(deviceToken) +
                         "&Version=" + Uri.EscapeDataString(My.Application.Info.Version.ToString())
            Dim reqBytes As Byte() = Encoding.UTF8.GetBytes(reqStr)
            Dim wr As HttpWebRequest = CType(WebRequest.Create(licenseUri), HttpWebRequest)
            wr.Method = "POST"
            wr.ContentType = "application/x-www-form-urlencoded"
            wr.ContentLength = reqBytes.Length
            ' Redirects are not followed, so the request goes only to the validated URL.
            wr.AllowAutoRedirect = False
            ' A 10-second timeout raises a WebException, which is caught below and returns False.
            wr.Timeout = 10000
            wr.ReadWriteTimeout = 10000

            Using reqStrm = wr.GetRequestStream()
                reqStrm.Write(reqBytes, 0, reqBytes.Length)
            End Using
            Dim resTmp As String()
            Using wresp = wr.GetResponse()
                Using rstrm As StreamReader = New StreamReader(wresp.GetResponseStream())
                    ' Only the first line is read. An empty body becomes "", which splits into one
                    ' empty field and falls into the failure branch.
                    Dim res = If(rstrm.ReadLine(), "")
                    ' Fields are separated by "$|". For example, "YDATA$|1$|12345678$|2$|87654321"
                    ' gives five fields.
                    resTmp = res.Split(New String() {"$|"}, StringSplitOptions.None)
                End Using
            End Using

            If resTmp(0) <> "YDATA" Then
                LicenseFailureMessage = DescribeLicenseFailure(resTmp(0))
                ' For RESET the message is cleared, but the function still returns False.
                If resTmp(0) = "RESET" Then
                    LicenseFailureMessage = ""
                End If
                Return False
            End If

            ' A success reply needs exactly five fields: one digit, eight digits, one or more
            ' digits, and eight digits. Otherwise the function returns False with the connection
            ' message still set.
            If resTmp.Length <> 5 OrElse
               Not Regex.IsMatch(resTmp(1), "^[0-9]$") OrElse
               Not Regex.IsMatch(resTmp(2), "^[0-9]{8}$") OrElse
               Not Regex.IsMatch(resTmp(3), "^[0-9]+$") OrElse
               Not Regex.IsMatch(resTmp(4), "^[0-9]{8}$") Then
                Return False
            End If

            ' The ID and serial are stored only in activate mode and only after a validated reply,
            ' so a failed activation leaves the saved credentials unchanged.
            If save Then
                Dim encryptedSerial = ProtectedData.Protect(Encoding.UTF8.GetBytes(serial), Nothing, DataProtectionScope.CurrentUser)
                RegistryUserCom.SaveCurrentUserRegistry(REG_SECURITY_SUBKEY, "LicenseUserID", userId)
                RegistryUserCom.SaveCurrentUserRegistry(REG_SECURITY_SUBKEY, "LicenseSerial", Convert.ToBase64String(encryptedSerial))
            End If
            RegistryUserCom.SaveCurrentUserRegistry(REG_SECURITY_SUBKEY, "RiyoStatus", resTmp(1))
            RegistryUserCom.SaveCurrentUserRegistry(REG_SECURITY_SUBKEY, "YukoKigen", resTmp(2))
            RegistryUserCom.SaveCurrentUserRegistry(REG_SECURITY_SUBKEY, "UserKbn", resTmp(3))
            RegistryUserCom.SaveCurrentUserRegistry(REG_SECURITY_SUBKEY, "LicenseServerDay", resTmp(4))
            ' Also updates the in-memory user class used elsewhere in the program.
            UserKbn = resTmp(3)
            LicenseFailureMessage = ""

            Return True
        Catch e As FormatException
            Return False
        Catch e As WebException
            Return False
        Catch e As IOException
            Return False
        Catch e As CryptographicException
            Return False
        End Try
    End Function

End Module
