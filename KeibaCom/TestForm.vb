''' <summary>
''' Button handlers that build fixed test inputs, pass them to Umaca or Smappy objects, and for the
''' balance request show the result or the exception message in a dialog.
''' </summary>
Public Class TestForm
    Private Sub BtnUmaca_Click(sender As Object, e As EventArgs) Handles BtnUmaca.Click
        '通常投票テスト
        Dim umacaObj As New Umaca(1)
        Dim loginInfo As Umaca.UmacaLoginInfoStruct
        loginInfo.cardNo = "000000000000"
        loginInfo.birthday = "19800101"
        loginInfo.anshoNo = "0000"
        ' Bounds are 0 to 2; only entries 1 and 2 are filled, leaving index 0 at its default.
        Dim Kaime(2) As KaimeCom.KaimeStruct
        With Kaime(1)
            .kachishiki = 2
            .konyuKin = 100
            .kaime = "04"
        End With
        With Kaime(2)
            .kachishiki = 2
            .konyuKin = 100
            .kaime = "08"
        End With
        ' The date argument is today's local date as an eight-digit yyyyMMdd string.
        umacaObj.UmacaTohyo("test", Now.ToString("yyyyMMdd"), "06", "11", "1", Kaime, loginInfo)
    End Sub

    Private Sub BtnSmappy_Click(sender As Object, e As EventArgs) Handles BtnSmappy.Click
        Dim smappyObj As New Smappy(1)
        ' As above, only index 1 is filled; index 0 keeps its default.
        Dim Kaime(1) As KaimeCom.KaimeStruct
        With Kaime(1)
            .system = 1
            .kachishiki = 8
            ' Each 18-character string holds one "1", at positions 1, 2 and 3 respectively.
            .kaimeKumi1 = "100000000000000000"
            .kaimeKumi2 = "010000000000000000"
            .kaimeKumi3 = "001000000000000000"
            .konyuKin = 100
            .kaime = ""
        End With
        smappyObj.GetQRCode("test", Now.ToString("yyyyMMdd"), "06", "10", "1", Kaime)

    End Sub

    Private Sub BtnUmacaZandaka_Click(sender As Object, e As EventArgs) Handles BtnUmacaZandaka.Click
        Dim umacaObj As New Umaca(1)
        Dim loginInfo As Umaca.UmacaLoginInfoStruct
        loginInfo.cardNo = "000000000000"
        loginInfo.birthday = "19800101"
        loginInfo.anshoNo = "0000"
        Try
            ' Exceptions from the balance request are caught and their message shown instead of
            ' propagating out of the handler.
            AppMsgBox.MsgBox(umacaObj.GetUmacaZandaka("test", loginInfo).ToString & "円", MsgBoxStyle.OkOnly, Nothing)
        Catch ex As Exception
            AppMsgBox.MsgBox(ex.Message, MsgBoxStyle.OkOnly, Nothing)
        End Try
    End Sub
End Class
