''' <summary>
''' Reports an exception on behalf of the method that called ExceptionProcess. Frame 1 of a stack
''' trace gives that method's class and method names, which are passed to Kcommon.ErrorCom together
''' with the exception, the application title, the assembly name and SMTP settings taken from
''' constants. LogWriteSend is then called; if it returns "1", the application ends with End. Any
''' exception thrown while reporting also ends the application.
''' </summary>
Friend Module ErrorModule
    Public Sub ExceptionProcess(ByVal pEx As System.Exception)
        Dim strMethod As String 'このメソッドの名称

        Try

            '呼び出し元のメソッドの情報を取得する
            Dim st As New System.Diagnostics.StackTrace(True)
            ' Frame 0 is ExceptionProcess itself, so frame 1 is its caller.
            Dim sf As System.Diagnostics.StackFrame = st.GetFrame(1)
            Dim sClass As String = sf.GetMethod.ReflectedType.Name
            Dim sMethod As String = sf.GetMethod.Name

            Dim m As Kcommon.ErrorCom.tSmtpMailInfo

            m.toMailAddress = MAIL_ADD_TO
            m.fromMailAddress = MAIL_ADD_FROM
            m.smtpServer = MAIL_SMTP_SERVER
            m.smtpServerAccount = MAIL_SMTP_SERVER_ACCOUNT_ID
            m.smtpServerPassword = MAIL_SMTP_SERVER_ACCOUNT_PWD
            m.smtpPortNo = MAIL_SMTP_SERVER_PORT_NO

            strMethod = sClass & "." & sMethod

            Dim obj As Kcommon.ErrorCom = New Kcommon.ErrorCom(APP_TITLE,
                                                                My.Application.Info.AssemblyName(),
                                                                "",
                                                                m,
                                                                pEx,
                                                                strMethod,
                                                                "")

            Select Case obj.LogWriteSend()
                Case "1"
                    End
            End Select

            Exit Sub

        Catch ex As Exception
            End
        End Try

    End Sub

End Module
