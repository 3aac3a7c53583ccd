Imports System.Text

''' <summary>
''' Conversions of JV-Data bytes, text and database values. The members are Shared, so they serve
''' both the instances the modules hold and unqualified calls.
''' </summary>
Public Class TypeChangeCom
    Private Shared ReadOnly SJIS As Encoding = Encoding.GetEncoding("shift_jis")

    ''' <summary>
    ''' Digits with or without thousands separators; anything else (blank, "----", "****") is 0.
    ''' </summary>
    Public Shared Function str2Int(pStr As String) As Integer
        Dim ret As Integer
        If Integer.TryParse(If(pStr, "").Replace(",", "").Trim, ret) Then Return ret
        Return 0
    End Function

    ''' <summary>
    ''' Shift-JIS text of bytes pPos to pPos + pLen - 1 (pPos is 1-based), untrimmed. Bytes past the
    ''' end are left out, so an empty odds text reads "" at every position.
    ''' </summary>
    Public Shared Function byte2str(pByte As Byte(), pPos As Integer, pLen As Integer) As String
        If pPos > pByte.Length Then Return ""
        Return SJIS.GetString(pByte, pPos - 1, Math.Min(pLen, pByte.Length - pPos + 1))
    End Function

    Public Shared Function byte2Int(pByte As Byte(), pPos As Integer, pLen As Integer) As Integer
        Return str2Int(byte2str(pByte, pPos, pLen))
    End Function

    Public Shared Function DBNull2Str(pObj As Object) As String
        If IsDBNull(pObj) OrElse pObj Is Nothing Then Return ""
        Return pObj.ToString
    End Function

    Public Shared Function DBNull2Int(pObj As Object) As Integer
        If IsDBNull(pObj) OrElse pObj Is Nothing OrElse pObj.ToString = "" Then Return 0
        Return CInt(pObj)
    End Function

    Public Shared Function DBNull2Dec(pObj As Object) As Decimal
        If IsDBNull(pObj) OrElse pObj Is Nothing OrElse pObj.ToString = "" Then Return 0
        Return CDec(pObj)
    End Function
End Class
