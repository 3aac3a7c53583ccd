Imports System.ComponentModel

Public Class WebBrowserNewWindow2EventArgs
    Inherits CancelEventArgs
    ''' <summary>
    ''' Carries the ppDisp object from the new-window request. The inherited Cancel lets a handler
    ''' mark the request as cancelled.
    ''' </summary>
    Public Sub New(ppDisp As Object)
        ppDispValue = ppDisp
    End Sub
    ' Alias(Overridable とする場合はこのプロパティ)に必要なフィールド。
#Disable Warning BC42301 ' この要素の XML コメントにある param タグが宣言と一致しません
    Dim ppDispValue As Object
#Enable Warning BC42301 ' この要素の XML コメントにある param タグが宣言と一致しません
    ' Alias(Overridable とする場合は "Overridable Property" )
    Public Property ppDisp As Object
        Get
            Return ppDispValue
        End Get
        Set(value As Object)
            ppDispValue = value
        End Set
    End Property
End Class
