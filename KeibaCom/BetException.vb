''' <summary>
''' An error of a betting step. The error kind (such as "4" or "9") tells the caller which message
''' to show.
''' </summary>
Public Class BetException
    Inherits Exception

    Private _ErrKbn As String

    Public Sub New(pErrKbn As String, pMessage As String)
        MyBase.New(pMessage)
        _ErrKbn = pErrKbn
    End Sub

    Public Function GetErrKbn() As String
        Return _ErrKbn
    End Function
End Class
