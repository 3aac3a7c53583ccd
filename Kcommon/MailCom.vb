Imports System.Net
Imports System.Net.Mail

Public Class MailCom
    ''' <summary>
    ''' Sends a mail through the SMTP server with the account given; pAttachFiles holds the paths
    ''' of the files to attach joined by tabs ("" for none).
    ''' </summary>
    Public Sub SmtpSend(pHost As String, pPort As Integer, pId As String, pPwd As String,
                        pTo As String, pFrom As String, pSubject As String, pBody As String, pAttachFiles As String)
        Using msg As New MailMessage(pFrom, pTo, pSubject, pBody)
            For Each f As String In pAttachFiles.Split(New Char() {ControlChars.Tab}, StringSplitOptions.RemoveEmptyEntries)
                ' Read into memory, so no file stays open after the send (the log files are still written).
                msg.Attachments.Add(New Attachment(New MemoryStream(File.ReadAllBytes(f)), Path.GetFileName(f)))
            Next
            Using client As New SmtpClient(pHost, pPort)
                client.EnableSsl = True
                client.Credentials = New NetworkCredential(pId, pPwd)
                client.Timeout = 10000
                client.Send(msg)
            End Using
        End Using
    End Sub
End Class
