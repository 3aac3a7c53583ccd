' Stand-in for the licence server, for tests and local runs. It listens on http://127.0.0.1:8813/
' (the address App.config's CommanderLicenseUrl names), reads the posted form and refuses every
' request: it holds no licences, so it answers DISABLED and never YDATA.
' Start: mono LicenseServer.exe [port]
Imports System.IO
Imports System.Net
Imports System.Text

Public Class LicenseServer
    Private _Listener As New HttpListener

    Public Sub New(Optional pPort As Integer = 8813)
        _Listener.Prefixes.Add("http://127.0.0.1:" & pPort & "/")
    End Sub

    Public Sub Start()
        _Listener.Start()
        _Listener.BeginGetContext(AddressOf Answer, Nothing)
    End Sub

    Public Sub [Stop]()
        _Listener.Close()
    End Sub

    Private Sub Answer(ar As IAsyncResult)
        Dim ctx As HttpListenerContext
        Try
            ctx = _Listener.EndGetContext(ar)
            _Listener.BeginGetContext(AddressOf Answer, Nothing)
        Catch ex As Exception
            Return
        End Try
        Using r As New StreamReader(ctx.Request.InputStream, Encoding.UTF8)
            Dim form = Web.HttpUtility.ParseQueryString(r.ReadToEnd())
            Console.WriteLine("{0} {1} {2}: DISABLED", Now, form("Action"), form("UserID"))
        End Using
        Dim body As Byte() = Encoding.UTF8.GetBytes("DISABLED" & vbCrLf)
        ctx.Response.ContentType = "text/plain; charset=utf-8"
        ctx.Response.OutputStream.Write(body, 0, body.Length)
        ctx.Response.Close()
    End Sub

    Public Shared Sub Main(args As String())
        Dim server As New LicenseServer(If(args.Length > 0, CInt(args(0)), 8813))
        server.Start()
        Threading.Thread.Sleep(Threading.Timeout.Infinite)
    End Sub
End Class
