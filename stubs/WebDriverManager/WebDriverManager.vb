' Stand-in for the WebDriverManager package, whose SetUpDriver downloads a browser driver from the
' internet, which these machines can't reach. This one downloads nothing: it returns the path of
' the driver that the config names when one is on PATH, else "".
Imports System.IO

Namespace DriverConfigs.Impl
    Public Class EdgeConfig
        Public ReadOnly BinaryName As String = "msedgedriver"
    End Class
End Namespace

Namespace Helpers
    Public Enum Architecture
        Auto
    End Enum
End Namespace

Public Class DriverManager
    Public Function SetUpDriver(config As DriverConfigs.Impl.EdgeConfig, version As String, architecture As Helpers.Architecture) As String
        For Each dir As String In Environment.GetEnvironmentVariable("PATH").Split(Path.PathSeparator)
            For Each name As String In {config.BinaryName, config.BinaryName & ".exe"}
                If dir <> "" AndAlso File.Exists(Path.Combine(dir, name)) Then Return Path.Combine(dir, name)
            Next
        Next
        Return ""
    End Function
End Class
