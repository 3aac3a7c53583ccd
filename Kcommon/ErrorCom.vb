''' <summary>
''' Reports an exception: writes it to error.log in the application's log folder, mails it with
''' the log files to the address given, and tells the user. LogWriteSend returns "1" when the user
''' chooses to end the application.
''' </summary>
Public Class ErrorCom
    ''' <summary>
    ''' Mail settings copied into the error report and handed field by field to MailCom.SmtpSend,
    ''' which always sends over SSL with these account credentials.
    ''' </summary>
    Public Structure tSmtpMailInfo
        Dim toMailAddress As String
        Dim fromMailAddress As String
        Dim smtpServer As String
        Dim smtpServerAccount As String
        Dim smtpServerPassword As String
        Dim smtpPortNo As Integer
    End Structure

    Private _AppTitle, _AssemblyName, _UserInfo, _Method, _Message As String
    Private _Mail As tSmtpMailInfo
    Private _Ex As Exception

    Public Sub New(pAppTitle As String, pAssemblyName As String, pUserInfo As String, pMail As tSmtpMailInfo,
                   pEx As Exception, pMethod As String, pMessage As String)
        _AppTitle = pAppTitle
        _AssemblyName = pAssemblyName
        _UserInfo = pUserInfo
        _Mail = pMail
        _Ex = pEx
        _Method = pMethod
        _Message = pMessage
    End Sub

    Public Function LogWriteSend() As String
        Dim folder As String = LogCom.GetLogFolder(_AssemblyName)
        ' The single-line summary serves as both the log entry and the mail body. _Ex is read
        ' before the Try, so it must not be Nothing.
        Dim text As String = _AppTitle & " " & _Method & " " & _Ex.GetType.Name & ": " & _Ex.Message & " " & _UserInfo & " " & _Message
        ' Any failure while writing the log or mailing it is swallowed, so the user is still asked
        ' below.
        Try
            Directory.CreateDirectory(folder)
            ' The log is appended before the mail is built, so GetFiles attaches error.log with
            ' this entry included.
            File.AppendAllText(folder & "\error.log", Now.ToString("yyyy/MM/dd HH:mm:ss") & " " & text & vbCrLf & _Ex.StackTrace & vbCrLf)
            With _Mail
                Call New MailCom().SmtpSend(.smtpServer, .smtpPortNo, .smtpServerAccount, .smtpServerPassword, .toMailAddress, .fromMailAddress,
                                            _AppTitle & " エラー通知", text, String.Join(vbTab, Directory.GetFiles(folder, "*.log")))
            End With
        Catch ex As Exception
        End Try
        ' Yes returns "1" and No returns "0".
        If MessageBox.Show("エラーが発生しました。" & vbCrLf & _Method & vbCrLf & _Ex.Message & vbCrLf & vbCrLf & "アプリケーションを終了しますか？",
                           _AppTitle, MessageBoxButtons.YesNo, MessageBoxIcon.Error) = DialogResult.Yes Then
            Return "1"
        End If
        Return "0"
    End Function
End Class
