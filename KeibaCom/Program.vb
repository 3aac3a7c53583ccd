' Sends an error notification mail for an exception together with the class and method where it
' was caught. ExceptionProcess builds the text from the application name, the executing assembly's
' name and version, that location and the exception message. It collects the .log files from the
' application's log folder under common application data and hands everything to MailCom.SmtpSend
' with the module-level mail settings.
Imports System.IO

Module Program
    ''' <summary>
    ''' Settings read only by ExceptionProcess; port 587 is the standard mail submission port.
    ''' </summary>
    Public ERR_MAIL_ADD_FROM As String = "information@mail.example"
    Public ERR_MAIL_ADD_TO As String = "admin@mail.example"
    Public ERR_MAIL_SMTP_SERVER As String = "smtp.mail.example"
    Public ERR_MAIL_SMTP_SERVER_ACCOUNT_ID As String = "information@mail.example"
    Public ERR_MAIL_SMTP_SERVER_ACCOUNT_PWD As String = "<SMTP_PASSWORD>"
    Public ERR_MAIL_SMTP_SERVER_PORT_NO As Integer = 587

    Dim MailCom As Kcommon.MailCom = New Kcommon.MailCom

    Public Sub ExceptionProcess(pEx As Exception, pClassName As String, pMethodName As String)
        ' Exceptions raised anywhere in here are swallowed by the empty Catch, so a failed
        ' notification leaves no trace and never reaches the caller.
        Try
            Dim fromAddress As String = ERR_MAIL_ADD_FROM
            Dim toAddress As String = ERR_MAIL_ADD_TO
            Dim smtpHost As String = ERR_MAIL_SMTP_SERVER
            Dim accountId As String = ERR_MAIL_SMTP_SERVER_ACCOUNT_ID
            Dim accountPwd As String = ERR_MAIL_SMTP_SERVER_ACCOUNT_PWD
            Dim smtpPort As Integer = ERR_MAIL_SMTP_SERVER_PORT_NO

            Dim execAssembly As System.Reflection.Assembly
            Dim verInfo As Version

            execAssembly = System.Reflection.Assembly.GetExecutingAssembly()
            verInfo = execAssembly.GetName().Version

            Dim message As String = My.Application.Info.AssemblyName

            message += vbCrLf + execAssembly.GetName().Name + "(Ver" + verInfo.ToString() + ")でエラーが発生しました。"
            message += vbCrLf + pClassName + "." + pMethodName
            message += vbCrLf + pEx.Message

            Dim path As String = System.Environment.GetFolderPath(System.Environment.SpecialFolder.CommonApplicationData) + "\" + My.Application.Info.AssemblyName + "\" + "log"

            Dim wLogFile As String = ""
            ' Throws when the log folder does not exist, which ends in the Catch with no mail
            ' sent.
            Dim wFilePath As String() = Directory.GetFiles(path, "*.log")
            For Each tmpPath As String In wFilePath
                ' Paths are joined by tabs with no leading tab; an empty folder leaves the string
                ' empty.
                If wLogFile = "" Then
                    wLogFile = tmpPath
                Else
                    wLogFile = wLogFile + vbTab + tmpPath
                End If
            Next
            MailCom.SmtpSend(smtpHost, smtpPort, accountId, accountPwd,
                             toAddress, fromAddress,
                             execAssembly.GetName().Name + "エラー通知",
                             message, wLogFile)
        Catch ex As Exception
        End Try
    End Sub
End Module
