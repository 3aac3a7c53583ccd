Imports System.Runtime.CompilerServices

''' <summary>
''' Appends time-stamped lines to (app name).log in CommonApplicationData\(calling assembly)\log,
''' the folder whose .log files the error mail attaches.
''' </summary>
Public Class LogCom
    Private _LogFile As String

    <MethodImpl(MethodImplOptions.NoInlining)>
    Public Sub New(pAppName As String)
        _LogFile = GetLogFolder(Reflection.Assembly.GetCallingAssembly().GetName().Name) & "\" & pAppName & ".log"
    End Sub

    Friend Shared Function GetLogFolder(pAssemblyName As String) As String
        Return Environment.GetFolderPath(Environment.SpecialFolder.CommonApplicationData) & "\" & pAssemblyName & "\log"
    End Function

    Public Sub LogFileWrite(pText As String)
        Directory.CreateDirectory(Path.GetDirectoryName(_LogFile))
        File.AppendAllText(_LogFile, Now.ToString("yyyy/MM/dd HH:mm:ss") & " " & pText & vbCrLf)
    End Sub
End Class
