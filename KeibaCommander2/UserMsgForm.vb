''' <summary>
''' Dialog that shows the page at the given URL in an embedded browser and closes on OK.
''' </summary>
Friend Class UserMsgForm

    Public Sub New(ByVal pURL As String)

        ' この呼び出しは、Windowsフォーム デザイナで必要です。
        InitializeComponent()

        ' InitializeComponent() 呼び出しの後で初期化を追加します。
        Icon = My.Resources.softicon
        WebBrowser1.Navigate(pURL)

    End Sub

    Private Sub BtnOK_Click(sender As Object, e As EventArgs) Handles BtnOK.Click

        Me.Close()
    End Sub

End Class
