Public Class LibraryTests
    Private Function Kaime(ParamArray odds As Decimal()) As KaimeCom.KaimeStruct()
        Dim k(odds.Length) As KaimeCom.KaimeStruct
        For i = 1 To odds.Length
            k(i).kachishiki = 1
            k(i).kaime = i.ToString("00")
            k(i).choseimaeKonyuOdds = odds(i - 1)
            k(i).haraimodoshiUnit = CInt(odds(i - 1) * 100)
        Next
        Return k
    End Function

    Private Function Condition(methodNo As Integer) As KaimeCom.ShikinHaibunConditionStruct
        Dim c As New KaimeCom.ShikinHaibunConditionStruct
        c.methodNo = methodNo
        c.maxBetKingaku = 999900
        ReDim c.oddsChoseiRitsu(8)
        For i = 0 To 8
            c.oddsChoseiRitsu(i) = 100
        Next
        Return c
    End Function

    <Fact>
    Public Sub ShikinHaibun_TotalAmountSpreadsForEqualPayoutsRoundedTo100()
        ' 5000 over odds 2.0 and 4.0: 200 held back, 4800 in shares 3200 and 1600, plus 100 each.
        Dim c = Condition(3)
        c.method3Sogaku = 5000
        Dim r = New KaimeCom().ShikinHaibun(c, Kaime(2D, 4D), "0")
        Assert.Equal(3300, r(1).konyuKin)
        Assert.Equal(1700, r(2).konyuKin)
        ' A share of 1183.33 rounds to 1200, and the 100 floors complete the total.
        c.method3Sogaku = 3000
        r = New KaimeCom().ShikinHaibun(c, Kaime(2.5D, 5D, 10D), "0")
        Assert.Equal({1600, 900, 500}, {r(1).konyuKin, r(2).konyuKin, r(3).konyuKin})
    End Sub

    <Fact>
    Public Sub ShikinHaibun_FlatAmountIsCappedAtTheMaximumBet()
        Dim c = Condition(1)
        c.method1Kin = 300
        c.maxBetKingaku = 200
        Dim r = New KaimeCom().ShikinHaibun(c, Kaime(3.5D, 12D), "0")
        Assert.Equal(200, r(1).konyuKin)
        Assert.Equal(700, r(1).haraimodoshiKin)
    End Sub

    <Fact>
    Public Sub GetOddsValue_ReadsTheRecordOfTheBet()
        ' Win odds: 8-character records (horse number, 4-digit odds in tenths, popularity).
        Dim tan As String = "01001502" & "02123401" & "03----00"
        Dim o As New OddsCom()
        Assert.Equal(1.5D, o.GetOddsValue(1, "01", tan))
        Assert.Equal(123.4D, o.GetOddsValue(1, "02", tan))
        Assert.Equal(0D, o.GetOddsValue(1, "03", tan))
        Assert.Equal(0D, o.GetOddsValue(1, "01", ""))
    End Sub

    <Fact>
    Public Sub TohyoShori_RefusesAPastRaceDayBeforeAnyRequest()
        Dim k = Kaime(2D)
        k(1).konyuKin = 100
        Dim ex = Assert.Throws(Of BetException)(
            Sub() Call New IPAT(1).TohyoShori("test", New IPAT.LoginInfoStruct, Now.AddDays(-1).ToString("yyyyMMdd"), "06", "11", "1", k, 0))
        Assert.Equal("4", ex.GetErrKbn())
        Assert.Equal("過去の開催日は投票できません。", ex.Message)
    End Sub
End Class
