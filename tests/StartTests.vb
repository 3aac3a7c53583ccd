Imports System.IO

''' <summary>
''' Checks that the main form opens on a fresh database, that failed licence checks set the matching
''' message and store no user, and that ExceptionProcess both logs the error and shows it in a
''' dialog. The tests run one at a time, which the licence tests rely on.
''' </summary>
Public Class StartTests
    <Fact>
    Public Sub MainFormOpensOnAnEmptyDatabase()
        NewDatabase()
        OnUi(Sub()
                 Using f As New MainForm
                     f.Show()
                     ' Pump lets the form's queued UI work run before Visible is checked.
                     Pump()
                     Assert.True(f.Visible)
                 End Using
             End Sub)
    End Sub

    <Fact>
    Public Sub LicenceCheck_RefusedByTheServerStoresNothing()
        Assert.False(GetUserInfo(Nothing))
        Dim server As New LicenseServer.LicenseServer()
        server.Start()
        Try
            Assert.False(AuthenticateCommander("user@example", "SERIAL-1", True))
            Assert.Equal("このライセンスは無効になっています。管理者にお問い合わせください。", LicenseFailureMessage)
            ' The empty default shows that no user ID was written to the registry.
            Assert.Equal("", RegistryUserCom.GetCurrentUserRegistry(REG_SECURITY_SUBKEY, "LicenseUserID", ""))
            Assert.False(GetUserInfo(Nothing))
        Finally
            ' Stopping in Finally means the next test never finds this server running, even when
            ' an assertion fails.
            server.Stop()
        End Try
    End Sub

    <Fact>
    Public Sub LicenceCheck_NoServerGivesTheConnectionMessage()
        ' No server is started here, so the check cannot connect.
        Assert.False(AuthenticateCommander("user@example", "SERIAL-1", True))
        Assert.Equal("ライセンス認証サーバーに接続できません。ネットワーク接続をご確認ください。", LicenseFailureMessage)
    End Sub

    <Fact>
    Public Sub ExceptionProcess_WritesTheErrorToTheLog()
        Dim log = Path.Combine(Environment.GetFolderPath(Environment.SpecialFolder.CommonApplicationData), "KeibaCommander2", "log", "error.log")
        ' Clearing first lets Single() see only the dialog ExceptionProcess opens; TestSupport
        ' closes it because no answer is queued.
        Dialogs.Clear()
        OnUi(Sub() ExceptionProcess(New InvalidOperationException("test error 42")))
        Assert.Contains("test error 42", File.ReadAllText(log))
        Assert.Contains("test error 42", Dialogs.Single())
    End Sub
End Class
