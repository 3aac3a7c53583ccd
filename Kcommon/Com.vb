''' <summary>
''' Stakes are whole 100-yen units. Kbn 0 rounds to the nearest 100 (half up); kbn 1 rounds up,
''' so a stake never falls short of the amount it must cover.
''' </summary>
Public Class RoundingCom
    Public Function GetBetMarumekin(pKbn As Integer, pKin As Decimal) As Integer
        If pKbn = 1 Then Return CInt(Math.Ceiling(pKin / 100)) * 100
        Return CInt(Math.Floor(pKin / 100 + 0.5D)) * 100
    End Function
End Class

Public Class DateTimeCom
    Public Function GetDateAddFormat(pInterval As DateInterval, pNumber As Double, pDate As Date, pFormat As String) As String
        Return DateAdd(pInterval, pNumber, pDate).ToString(pFormat)
    End Function

    Public Function GetNowFormat(pFormat As String) As String
        Return Now.ToString(pFormat)
    End Function
End Class

Public Class WebCom
    ''' <summary>
    ''' Opens the page in the user's browser. Mono's shell execute opens no URL, so on Unix the
    ''' desktop's opener (xdg-open) is called with it.
    ''' </summary>
    Public Sub WebNavigate1(pUrl As String)
        If Environment.OSVersion.Platform = PlatformID.Unix Then Process.Start("xdg-open", """" & pUrl & """") Else Process.Start(pUrl)
    End Sub
End Class

Public Class ControlCom
    Public Shared Sub EnableDoubleBuffering(pControl As Control)
        GetType(Control).GetProperty("DoubleBuffered", Reflection.BindingFlags.Instance Or Reflection.BindingFlags.NonPublic).SetValue(pControl, True, Nothing)
    End Sub

    ''' <summary>
    ''' Shows a checked box highlighted.
    ''' </summary>
    Public Shared Sub ChkBox_CheckStateChanged(sender As Object, e As EventArgs)
        Dim chk As CheckBox = CType(sender, CheckBox)
        chk.BackColor = If(chk.CheckState = CheckState.Checked, SystemColors.Highlight, SystemColors.Control)
        chk.ForeColor = If(chk.CheckState = CheckState.Checked, SystemColors.HighlightText, SystemColors.WindowText)
    End Sub
End Class

Public Class AppMsgBox
    Public Shared Function MsgBox(pPrompt As String, pStyle As MsgBoxStyle, pTitle As String) As MsgBoxResult
        Return Interaction.MsgBox(pPrompt, pStyle, pTitle)
    End Function
End Class
