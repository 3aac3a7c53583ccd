''' <summary>
''' Unit tests of the betting library that need no form: stake spreading, odds lookup, the refusals
''' of the three bet routes, bracket ticket counts and log masking. The helper Kaime builds an array
''' of win bets from a list of odds, and Condition builds a spreading condition around a method
''' number. Tests change single fields of that condition before calling ShikinHaibun and read the
''' results from index 1 on. Refusal tests check the error text, and the past-day test also checks
''' the error kind that GetErrKbn returns.
''' </summary>
Public Class LibraryTests
    Private Function Kaime(ParamArray odds As Decimal()) As KaimeCom.KaimeStruct()
        ' Dim k(n) makes n+1 elements, so index 0 stays unused and bet i sits at k(i), matching
        ' the r(1), r(2) reads in the tests.
        Dim k(odds.Length) As KaimeCom.KaimeStruct
        For i = 1 To odds.Length
            k(i).kachishiki = 1
            k(i).kaime = i.ToString("00")
            k(i).choseimaeKonyuOdds = odds(i - 1)
            ' The payout unit is the odds times 100, so odds of 3.5 give 350.
            k(i).haraimodoshiUnit = CInt(odds(i - 1) * 100)
        Next
        Return k
    End Function

    Private Function Condition(methodNo As Integer) As KaimeCom.ShikinHaibunConditionStruct
        Dim c As New KaimeCom.ShikinHaibunConditionStruct
        c.methodNo = methodNo
        ' The cap is high enough that it limits no stake in these tests; the flat-amount test
        ' lowers it on purpose.
        c.maxBetKingaku = 999900
        ' There are nine rates, indexes 0 to 8, and each is set to 100, so no odds are scaled
        ' unless a test changes one.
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
        ' The payouts come out as 3300 × 2 = 6600 and 1700 × 4 = 6800.
        Assert.Equal(3300, r(1).konyuKin)
        Assert.Equal(1700, r(2).konyuKin)
        ' A share of 1183.33 rounds to 1200, and the 100 floors complete the total.
        c.method3Sogaku = 3000
        r = New KaimeCom().ShikinHaibun(c, Kaime(2.5D, 5D, 10D), "0")
        ' The stakes 1600 + 900 + 500 keep the total at 3000, and the payouts are 4000, 4500 and
        ' 5000.
        Assert.Equal({1600, 900, 500}, {r(1).konyuKin, r(2).konyuKin, r(3).konyuKin})
    End Sub

    <Fact>
    Public Sub ShikinHaibun_FlatAmountIsCappedAtTheMaximumBet()
        Dim c = Condition(1)
        c.method1Kin = 300
        ' The cap of 200 is below the flat 300, so the stake is cut to 200, and the payout follows
        ' the cut stake: 200 × 3.5 = 700.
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
        ' The 4-digit odds are in tenths, so 0015 is 1.5 and 1234 is 123.4. Dashes in the odds
        ' give 0, and so does an empty odds string.
        Assert.Equal(1.5D, o.GetOddsValue(1, "01", tan))
        Assert.Equal(123.4D, o.GetOddsValue(1, "02", tan))
        Assert.Equal(0D, o.GetOddsValue(1, "03", tan))
        Assert.Equal(0D, o.GetOddsValue(1, "01", ""))
    End Sub

    <Fact>
    Public Sub TohyoShori_RefusesAPastRaceDayBeforeAnyRequest()
        Dim k = Kaime(2D)
        k(1).konyuKin = 100
        ' The login struct is empty and the race day is yesterday, so the error kind "4" and the
        ' date message are the only refusal this test accepts.
        Dim ex = Assert.Throws(Of BetException)(
            Sub() Call New IPAT(1).TohyoShori("test", New IPAT.LoginInfoStruct, Now.AddDays(-1).ToString("yyyyMMdd"), "06", "11", "1", k, 0))
        Assert.Equal("4", ex.GetErrKbn())
        Assert.Equal("過去の開催日は投票できません。", ex.Message)
    End Sub

    <Fact>
    Public Sub TotalLimit_CountsEveryTicketOfABoxBet()
        ' A quinella box of all 18 horses is 153 tickets; at 7,000 yen each that is 1,071,000 yen.
        Dim today = Now.ToString("yyyyMMdd")
        ' This is a function rather than one array, so each route gets a fresh bet array. The 18
        ' ones in kaimeKumi1 tick every horse.
        Dim box = Function()
                      Dim k(1) As KaimeCom.KaimeStruct
                      k(1).kachishiki = 4
                      k(1).system = 2
                      k(1).kaimeKumi1 = New String("1"c, 18)
                      k(1).konyuKin = 7000
                      Return k
                  End Function
        Dim refusals = {
            Assert.Throws(Of BetException)(Sub() Call New IPAT(1).TohyoShori("test", New IPAT.LoginInfoStruct, today, "06", "11", "1", box(), 0)),
            Assert.Throws(Of BetException)(Sub() Call New Umaca(1).UmacaTohyo("test", today, "06", "11", "1", box(), New Umaca.UmacaLoginInfoStruct)),
            Assert.Throws(Of BetException)(Sub() Call New Smappy(1).GetQRCode("test", today, "06", "11", "1", box()))}
        ' All three routes must refuse with the same total-limit text.
        Assert.All(refusals, Sub(e) Assert.Equal("合計金額が1000000円を超えています。", e.Message))
    End Sub

    <Fact>
    Public Sub BracketFormation_CountsTheSameBracketPairOnlyWhereTheThirdColumnMarksIt()
        ' Brackets 1 and 2 against 2 and 3 give 1-2, 1-3 and 2-3, and 2-2 only with bracket 2 in column three.
        Dim k As New KaimeCom.KaimeStruct With {.kachishiki = 3, .system = 1, .kaimeKumi1 = "11000000", .kaimeKumi2 = "01100000", .kaimeKumi3 = "00000000"}
        ' KaimeStruct is a structure, since its array elements are written without New, so this
        ' assignment copies it and changing zoro leaves k as it was.
        Dim zoro = k
        zoro.kaimeKumi3 = "01000000"
        ' Umaca and Smappy must count both cases alike: 3 tickets without the third-column mark
        ' and 4 with it.
        Assert.Equal({3, 4, 3, 4}, {New Umaca(1).GetTensu(k), New Umaca(1).GetTensu(zoro), New Smappy(1).GetTensu(k), New Smappy(1).GetTensu(zoro)})
    End Sub

    <Fact>
    Public Sub BetLog_MasksANumberThatACutWouldSplit()
        ' An 11-digit number just before each cut: 200 for a line, 100 for a reason, 80 for the end line's result.
        Dim id = "betlog" & Guid.NewGuid().ToString("N")
        Dim file = Environment.GetFolderPath(Environment.SpecialFolder.CommonApplicationData) & "\KeibaCom\log\" & id & ".log"
        Dim log As New KeibaBetLog
        log.Kaishi(id, "投票", KeibaBetLog.TEJUN_IPAT_TOHYO, {}, "")
        log.Lg(New String("x"c, 196) & " 98765432109")
        log.Shippai(New BetException("4", New String("x"c, 96) & " 98765432109"))
        log.Kekka(New String("x"c, 76) & " 98765432109")
        log.Owari()
        Dim text = IO.File.ReadAllText(file)
        IO.File.Delete(file)
        Assert.Contains("****", text)
        ' Each line is 196 x's, a space and 11 digits, 208 characters, so the cut at 200 falls
        ' just after "987". The same holds for 96 + 12 = 108 against a cut at 100, and 76 + 12 =
        ' 88 against a cut at 80. Finding no "987" anywhere shows the whole number was masked, not
        ' kept up to the cut.
        Assert.DoesNotContain("987", text)
    End Sub
End Class
