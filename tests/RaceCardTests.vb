Imports System.Reflection
Imports C1.Win.C1FlexGrid

''' <summary>
''' The race card's jobs, each through its own controls, on a database filled by the program's
''' import code (Entry* classes) from JV-Data records of today's race day.
''' </summary>
Public Class RaceCardTests
    ''' <summary>
    ''' Day is fixed when the test object is built, so every record, registry value and card in one
    ''' test uses the same day.
    ''' </summary>
    Private ReadOnly Day As String = Now.ToString("yyyyMMdd")

    ''' <summary>
    ''' Tokyo (05) races 01 to 03 at 23:30, 23:31, 23:32. Race 01: runners 1 to 3, win/place and
    ''' exacta odds, payouts (win 01 350, exacta 01-02 1230). Races 02 and 03 have nothing else yet.
    ''' </summary>
    Private Sub LoadRaceDay()
        NewDatabase()
        For r = 1 To 3
            ' The start time field is "23" & (29 + r), so races 01 to 03 get 2330, 2331 and 2332.
            Call New DBAccessRace().EntryRace(JvRecord("RA", 1270, 3, "1", 4, Day, 12, Day, 20, "05", 22, "01", 24, "01", 26, r.ToString("00"),
                                                       573, "テスト特別", 617, "13", 635, "005", 698, "1600", 706, "11", 874, "23" & (29 + r), 882, "0300"))
        Next
        For u = 1 To 3
            ' Only race 01 gets runners, so the runner grids of races 02 and 03 stay empty.
            Call New DBAccessUmaRace().EntryUmaRace(SE(u, "480+0040"))
        Next
        ' This single record carries the win odds shown later as 3.5, 7.0 and 14.0, along with the
        ' place odds. It uses the same month-day plus time key layout as O4, with the time 1000.
        Call New DBAccessOddsTFWAKUJK().EntryOddsTFWAKUJK(JvRecord("O1", 960, 3, "1", 4, Day, 12, Day, 20, "05", 22, "01", 24, "01", 26, "01", 28, Mid(Day, 5, 4) & "1000",
                                                                   44, "010035010200700203014003", 268, "010012001801020015002202030020003003"))
        ' The odds are 12.3, 45.6, 23.4, 34.5, 56.7 and 67.8 for 01-02, 01-03, 02-01, 02-03, 03-01
        ' and 03-02. Most tests below rely on these values, for example the odds sort that puts
        ' 01-02 first.
        Call New DBAccessOdds2RTJK().EntryOdds2RTJK(O4("1000", 123, 456, 234, 345, 567, 678))
        Call New DBAccessHarai().EntryHarai(HR())
        ' Bet type 6 makes the card open on the exacta table, and the bet list stores that same
        ' type as "6:".
        RegistryCom.SaveCurrentUserRegistry(REG_ODDS_HYO_SUBKEY, "Kachishiki", "6")
        ' Flat spreading with an amount of 0 means that bets moved to the list without answering a
        ' spreading dialog keep a stake of 0, as in the ":0" rows below.
        RegistryCom.SaveCurrentUserRegistry(REG_SHIKINHAIBUN_SUBKEY, "ShikinHaibun", "1")
        RegistryCom.SaveCurrentUserRegistry(REG_SHIKINHAIBUN_SUBKEY, "Kin1", "0")
        ' Every bet type starts at 100%, so adjusted odds equal the raw odds unless a test lowers
        ' one.
        For i = 1 To 8
            RegistryCom.SaveCurrentUserRegistry(REG_SHIKINHAIBUN_SUBKEY, "Odds" & i & "AdjustmentPercentage", "100")
        Next
        ' Dialogs collects the texts of the dialogs shown during a test. Emptying it here keeps
        ' OnCard's error check to this test's dialogs alone.
        Dialogs.Clear()
    End Sub

    ''' <summary>Runner u of race 01; weight is body weight, sign and change (bytes 325-331).</summary>
    Private Function SE(u As Integer, weight As String) As Byte()
        Return JvRecord("SE", 553, 3, "1", 4, Day, 12, Day, 20, "05", 22, "01", 24, "01", 26, "01", 28, u.ToString, 29, u.ToString("00"), 31, "20191000" & u.ToString("00"),
                        41, {"シロ", "アカ", "アオ"}(u - 1), 79, "1", 83, "03", 289, "560560", 297, "0100" & u, 307, "騎手" & u, 325, weight, 332, "0000000",
                        360, (u * 35).ToString("0000") & "0" & u & New String("0"c, 16), 388, "000000", 551, "00")
    End Function

    ''' <summary>Exacta odds of race 01 announced at hhmm, in tenths: 01-02, 01-03, 02-01, 02-03, 03-01, 03-02.</summary>
    Private Function O4(hhmm As String, ParamArray odds As Integer()) As Byte()
        ' The list starts with the key fields that every record here shares, and then grows by one
        ' position/value pair per combination.
        Dim o As New List(Of Object) From {3, "1", 4, Day, 12, Day, 20, "05", 22, "01", 24, "01", 26, "01", 28, Mid(Day, 5, 4) & hhmm}
        Dim n = 0
        For a = 1 To 3
            For b = 1 To 3
                If a <> b Then
                    ' Each combination takes 13 characters: two 2-digit horse numbers, 6 digits of
                    ' odds and a 3-digit count rising from 001 in argument order. Its place comes
                    ' from OddsCom.Get2RTPos, and odds 123 for 01-02 become "0102000123001".
                    o.AddRange({41 + (OddsCom.Get2RTPos(a, b) - 1) * 13, a.ToString("00") & b.ToString("00") & odds(n).ToString("000000") & (n + 1).ToString("000")})
                    n += 1
                End If
            Next
        Next
        Return JvRecord("O4", 4029, o.ToArray())
    End Function

    ''' <summary>Payouts of race 01, more fields (position, text) after them.</summary>
    Private Function HR(ParamArray more As Object()) As Byte()
        ' Entries in more are appended after the base pairs; the refund test passes positions 41
        ' and 61 this way.
        Return JvRecord("HR", 717, New Object() {3, "2", 4, Day, 12, Day, 20, "05", 22, "01", 24, "01", 26, "01", 28, New String("0"c, 690), 28, "0303",
                                                 103, "0100000035001", 454, "0102000001230001"}.Concat(more).ToArray())
    End Function

    ''' <summary>Opens the card of a race, runs body on it, and checks no error was reported.</summary>
    Private Sub OnCard(body As Action(Of KeibaRaceCardForm), Optional race As String = "01")
        ' The form is shown, given 100 ms of message pumping to load, handed to body, and disposed
        ' by Using even if body throws. The dialog check runs only after all of that.
        OnUi(Sub()
                 Using f As New KeibaRaceCardForm(Day, "05", race)
                     f.Show()
                     Pump(100)
                     body(f)
                 End Using
             End Sub)
        ' Any recorded dialog that contains エラー (error) fails the test, and the message lists
        ' every recorded dialog.
        Assert.True(Not Dialogs.Any(Function(d) d.Contains("エラー")), String.Join(vbLf, Dialogs))
    End Sub

    ''' <summary>A mouse click on a grid cell, as the grid raises it.</summary>
    Private Sub ClickCell(g As C1FlexGrid, r As Integer, c As Integer, Optional b As MouseButtons = MouseButtons.Left)
        ' The point is one pixel inside the cell's top-left corner, so the grid's hit test lands
        ' on that cell.
        Dim rc = g.GetCellRect(r, c, False)
        Dim e As New MouseEventArgs(b, 1, rc.X + 1, rc.Y + 1, 0)
        ' OnMouseDown and OnMouseClick are protected members of Control, so they are reached
        ' through reflection. They are called down first, as in a real click, so grid handlers on
        ' either event run.
        For Each m In {"OnMouseDown", "OnMouseClick"}
            GetType(Control).GetMethod(m, BindingFlags.Instance Or BindingFlags.NonPublic).Invoke(g, {e})
        Next
    End Sub

    ''' <summary>All six exacta odds into the bet list at 100 yen each.</summary>
    Private Sub AddAllAt100(f As KeibaRaceCardForm)
        ' Every odds row is marked first. An OK reply for the spreading dialog is registered
        ' before the transfer click, and that is what gives each bet 100.
        f.BtnAllOn.PerformClick()
        Answer(Sub(d) CType(d, ShikinHaibunForm).BtnOK.PerformClick())
        f.BtnKaimeTenso.PerformClick()
    End Sub

    ''' <summary>Column c of the rows from first on.</summary>
    Private Function Col(g As C1FlexGrid, c As Integer, Optional first As Integer = 2) As String()
        ' The default first row of 2 skips the two header rows of the odds and bet tables; the
        ' runner grid is read from row 3.
        Return Enumerable.Range(first, g.Rows.Count - first).Select(Function(r) CStr(g(r, c))).ToArray()
    End Function

    ''' <summary>Rows of a table as their columns joined with ":".</summary>
    Private Function Rows(sql As String) As String()
        Dim l As New List(Of String)
        ' The table is read directly rather than through the grid, so checks see what the form
        ' actually saved.
        Using cn = DBManager.GetConnectDB(), cm = cn.CreateCommand()
            cm.CommandText = sql
            Using rd = cm.ExecuteReader()
                While rd.Read()
                    ' Fields are joined in select order, so "6:0102:100" means type 6, combination
                    ' 0102 and a stake of 100. A DBNull field becomes an empty string.
                    l.Add(String.Join(":", Enumerable.Range(0, rd.FieldCount).Select(Function(i) rd(i).ToString)))
                End While
            End Using
        End Using
        Return l.ToArray()
    End Function

    ''' <summary>The bet list as saved: "kachishiki:kaime:stake", sorted.</summary>
    Private Function Kaime() As String()
        ' Sorting in SQL makes the result independent of how the bet grid happens to be sorted.
        Return Rows("SELECT Kachishiki, Kaime, Toshikin FROM KAIME ORDER BY Kachishiki, Kaime")
    End Function

    <Fact>
    Public Sub CardShowsRaceRunnersOddsAndPayouts()
        LoadRaceDay()
        OnCard(Sub(f)
                   ' Race info columns 0, 2, 5 and 6 hold the venue, the race number, the runner
                   ' count and the telephone deadline, the deadline in full-width digits.
                   Assert.Equal({"05:東京", "1R", "3頭", "電話投票締切　２３：２９"}, {0, 2, 5, 6}.Select(Function(c) f.C1FlexGridRaceInfo1(0, c)))
                   Assert.Contains("芝1600m", CStr(f.C1FlexGridRaceInfo1(0, 4)))
                   ' Names are padded in the grid, so they are trimmed before comparing.
                   Assert.Equal({"シロ", "アカ", "アオ"}, Col(f.C1FlexGridRaceCard1, 4, 3).Take(3).Select(Function(x) x.Trim()))
                   ' The 10.5 for runner 3 matches the 35 × u value written in SE, not the 14.0
                   ' that the win odds table shows for the same horse.
                   Assert.Equal({"3.5", "7.0", "10.5"}, Col(f.C1FlexGridRaceCard1, 13, 3).Take(3))
                   ' The exacta table opens sorted by rising odds: 12.3, 23.4, 34.5, 45.6, 56.7,
                   ' 67.8.
                   Assert.Equal({"01-02", "02-01", "02-03", "01-03", "03-01", "03-02"}, Col(f.C1FlexGridType1OddsHyo, 1))
                   ' Row 2 is 01-02, the exacta that HR pays at 1,230, so its payout column shows
                   ' that amount.
                   Assert.Equal("1,230", f.C1FlexGridType1OddsHyo(2, 11))
                   ' Rows 2 and 10 of the payout grid hold the win and exacta payouts. Row 17
                   ' holds the refund line, which reads なし (none) when no horse is refunded.
                   Assert.Equal({"01", "350円", "01-02", "1,230円", "返還情報:なし"},
                                {f.C1FlexGridHaraimodoshi(2, 0), f.C1FlexGridHaraimodoshi(2, 1), f.C1FlexGridHaraimodoshi(10, 4), f.C1FlexGridHaraimodoshi(10, 5), f.C1FlexGridHaraimodoshi(17, 0)})
               End Sub)
    End Sub

    <Fact>
    Public Sub CountdownPlaysTheAlertsAtTwoAndOneMinutes()
        LoadRaceDay()
        RegistryCom.SaveCurrentUserRegistry(REG_ENV_SUBKEY, "TimeAlertSound1", "1")
        RegistryCom.SaveCurrentUserRegistry(REG_ENV_SUBKEY, "TimeAlertSound2", "1")
        OnCard(Sub(f)
                   ' Today's deadline is moved close; the form's own timer does the rest.
                   Dim fld = Function(n As String) f.GetType().GetField(n, BindingFlags.Instance Or BindingFlags.NonPublic)
                   ' The deadline is set 118 s ahead. After about 1.1 s of pumping, roughly 116 to
                   ' 117 s remain, which reads as 1 minute 5x seconds and is inside two minutes.
                   fld("_DenwaShimekiriDateTime").SetValue(f, Now.AddSeconds(118))
                   Pump(1100)
                   Assert.StartsWith(" 電話投票締切まで1分5", CStr(f.C1FlexGridRaceInfo1(0, 7)))
                   ' The two-minute flag has reached 0 while the one-minute flag is still 1.
                   Assert.Equal({0, 1}, {fld("_TimeAlertSound2").GetValue(f), fld("_TimeAlertSound1").GetValue(f)})
                   ' A deadline 58 s ahead is under one minute, so the one-minute flag must drop
                   ' as well.
                   fld("_DenwaShimekiriDateTime").SetValue(f, Now.AddSeconds(58))
                   Pump(1100)
                   Assert.Equal(0, fld("_TimeAlertSound1").GetValue(f))
                   ' Once the deadline has passed, the label switches to the closed message.
                   fld("_DenwaShimekiriDateTime").SetValue(f, Now.AddSeconds(-5))
                   Pump(1100)
                   Assert.Equal(" このレースは電話投票が締め切られました", f.C1FlexGridRaceInfo1(0, 7))
               End Sub)
    End Sub

    <Fact>
    Public Sub BetTypeButtonsSwitchTheOddsTable()
        LoadRaceDay()
        OnCard(Sub(f)
                   ' The bet type buttons are radio buttons placed on the grid and found by their
                   ' text: 単勝 for win and 馬単 for exacta.
                   Dim rdo = Function(t As String) f.C1FlexGridSelectOddsKachishiki.Controls.OfType(Of RadioButton)().First(Function(r) r.Text = t)
                   rdo("単勝").Checked = True
                   Assert.Equal({"01", "02", "03"}, Col(f.C1FlexGridType1OddsHyo, 1))
                   Assert.Equal({"3.5", "7.0", "14.0"}, Col(f.C1FlexGridType1OddsHyo, 8))
                   Assert.Equal("350", f.C1FlexGridType1OddsHyo(2, 11))
                   ' The choice is saved as "1" under the same key that LoadRaceDay set to 6.
                   Assert.Equal("1", RegistryCom.GetCurrentUserRegistry(REG_ODDS_HYO_SUBKEY, "Kachishiki", ""))
                   rdo("馬単").Checked = True
                   Assert.Equal(6, Col(f.C1FlexGridType1OddsHyo, 1).Length)
               End Sub)
    End Sub

    <Fact>
    Public Sub OddsRowsSortSelectAndSwitchAllOnOff()
        LoadRaceDay()
        OnCard(Sub(f)
                   Dim g = f.C1FlexGridType1OddsHyo
                   ' Clicks on header row 1 sort the table: column 1 sorts by combination and
                   ' column 8 by odds.
                   ClickCell(g, 1, 1)
                   Assert.Equal({"01-02", "01-03", "02-01", "02-03", "03-01", "03-02"}, Col(g, 1))
                   ClickCell(g, 1, 8)
                   Assert.Equal({"12.3", "23.4", "34.5", "45.6", "56.7", "67.8"}, Col(g, 8))
                   ' After the odds sort, row 4 is the third data row, 02-03 at 34.5, and a left
                   ' click on column 7 marks it.
                   ClickCell(g, 4, 7)
                   Assert.Equal({"□", "□", "■", "□", "□", "□"}, Col(g, 7))
                   ' Sorting on the mark column puts the marked 02-03 first and leaves the others
                   ' in combination order.
                   ClickCell(g, 1, 7)
                   Assert.Equal({"02-03", "01-02", "01-03", "02-01", "03-01", "03-02"}, Col(g, 1))
                   ' A right click marks the row and those above it up to a marked one.
                   ClickCell(g, 5, 7, MouseButtons.Right)
                   Assert.Equal({"■", "■", "■", "■", "□", "□"}, Col(g, 7))
                   f.BtnAllOff.PerformClick()
                   Assert.Equal(Enumerable.Repeat("□", 6), Col(g, 7))
                   f.BtnAllOn.PerformClick()
                   Assert.Equal(Enumerable.Repeat("■", 6), Col(g, 7))
               End Sub)
    End Sub

    <Fact>
    Public Sub SelectedOddsGoToTheBetListWithAdjustedOdds()
        LoadRaceDay()
        ' Exacta odds are adjusted to 80% for this test.
        RegistryCom.SaveCurrentUserRegistry(REG_SHIKINHAIBUN_SUBKEY, "Odds6AdjustmentPercentage", "80")
        OnCard(Sub(f)
                   ' In the opening odds order, rows 2 and 3 are 01-02 and 02-01.
                   ClickCell(f.C1FlexGridType1OddsHyo, 2, 7)
                   ClickCell(f.C1FlexGridType1OddsHyo, 3, 7)
                   f.BtnKaimeTenso.PerformClick()
                   Assert.Equal({"6:0102:0", "6:0201:0"}, Kaime())
                   ' Columns 9 and 10 hold the raw and adjusted odds: 12.3 × 0.8 = 9.84 shows as
                   ' 9.8, and 23.4 × 0.8 = 18.72 shows as 18.7.
                   Assert.Equal({"12.3", "23.4", "9.8", "18.7"}, Col(f.C1FlexGridKaimeHyo, 9).Concat(Col(f.C1FlexGridKaimeHyo, 10)))
                   ' The transfer clears every mark, so a second transfer with nothing marked can
                   ' only give a warning.
                   Assert.Equal(Enumerable.Repeat("□", 6), Col(f.C1FlexGridType1OddsHyo, 7))
                   Dialogs.Clear()
                   f.BtnKaimeTenso.PerformClick()
                   Assert.Equal("KeibaCommander2: オッズ表の買目をチェック選択してください。", Dialogs.Single())
               End Sub)
    End Sub

    <Fact>
    Public Sub BoxOfThreeAddsTheSixExactasWithOddsAndFlatStakes()
        LoadRaceDay()
        RegistryCom.SaveCurrentUserRegistry(REG_SHIKINHAIBUN_SUBKEY, "Odds6AdjustmentPercentage", "80")
        OnCard(Sub(f)
                   ' Replies are registered in the order the two dialogs are expected: the add
                   ' dialog first, then the spreading dialog.
                   Answer(Sub(d)
                              Dim k = CType(d, KaimeAddForm)
                              k.ChklBoxUmaban1.Checked = True
                              k.ChklBoxUmaban2.Checked = True
                              k.ChklBoxUmaban3.Checked = True
                              k.BtnBoxTenkai2RT.PerformClick()
                          End Sub)
                   Answer(Sub(d) CType(d, ShikinHaibunForm).BtnOK.PerformClick())
                   f.BtnKaimeAdd.PerformClick()
                   Assert.Equal({"6:0102:100", "6:0103:100", "6:0201:100", "6:0203:100", "6:0301:100", "6:0302:100"}, Kaime())
                   Assert.Equal({"01-02", "01-03", "02-01", "02-03", "03-01", "03-02"}, Col(f.C1FlexGridKaimeHyo, 2))
                   ' Column 11 holds the raw odds and column 10 the 80% odds, for example 45.6 ×
                   ' 0.8 = 36.48 shown as 36.5, and 67.8 × 0.8 = 54.24 shown as 54.2.
                   Assert.Equal({"12.3", "45.6", "23.4", "34.5", "56.7", "67.8"}, Col(f.C1FlexGridKaimeHyo, 11))
                   Assert.Equal({"9.8", "36.5", "18.7", "27.6", "45.4", "54.2"}, Col(f.C1FlexGridKaimeHyo, 10))
                   Assert.Equal("1,230", f.C1FlexGridKaimeHyo(2, 15))
                   ' The totals are 6 bets, 600 yen staked, 1,230 yen back and 630 yen profit. The
                   ' 482% agrees with 1 / (1/12.3 + 1/45.6 + 1/23.4 + 1/34.5 + 1/56.7 + 1/67.8) ≈
                   ' 4.82 on the raw odds, and 386% with the same sum on the 80% odds.
                   Assert.Equal({"6 点", "386 ％", "482 ％", "600 円", "1,230 円", "630 円"}, {0, 2, 3, 4, 5, 6}.Select(Function(c) f.C1FlexGridKaimeHyoTotal(1, c)))
               End Sub)
    End Sub

    <Fact>
    Public Sub BetsAddedByConditionFollowTheirRules()
        LoadRaceDay()
        OnCard(Sub(f)
                   ' Each condition after the dialog's own clear button; no stakes given.
                   Dim by = Function(act As Action(Of KaimeAddForm)) As String()
                                Answer(Sub(d)
                                           CType(d, KaimeAddForm).BtnKaimeClear.PerformClick()
                                           act(CType(d, KaimeAddForm))
                                       End Sub)
                                f.BtnKaimeAdd.PerformClick()
                                Return Kaime()
                            End Function
                   ' These are horses 01 and 03 to 18, so horse 2 has 17 partners even though only
                   ' three horses run.
                   Dim all = Enumerable.Range(1, 18).Where(Function(i) i <> 2).Select(Function(i) i.ToString("00"))
                   ' With horse 2 fixed first, every bet reads 02xx; with horse 2 fixed second,
                   ' every bet reads xx02.
                   Assert.Equal(all.Select(Function(x) "6:02" & x & ":0"), by(Sub(k)
                                                                                 k.ChkNagashi1Umaban2.Checked = True
                                                                                 k.BtnNagashi1Tenkai2RT.PerformClick()
                                                                             End Sub))
                   Assert.Equal(all.Select(Function(x) "6:" & x & "02:0"), by(Sub(k)
                                                                                 k.ChkNagashi2Umaban2.Checked = True
                                                                                 k.BtnNagashi2Tenkai2RT.PerformClick()
                                                                             End Sub))
                   ' With 1 first and 1 or 3 second, the only bet is 01-03, since no horse can
                   ' take both places.
                   Assert.Equal({"6:0103:0"}, by(Sub(k)
                                                     k.ChkF1Chaku1Umaban1.Checked = True
                                                     k.ChkF1Chaku2Umaban1.Checked = True
                                                     k.ChkF1Chaku2Umaban3.Checked = True
                                                     k.BtnF1Tenkai2RT.PerformClick()
                                                 End Sub))
                   Assert.Equal({"7:010203:0"}, by(Sub(k)
                                                       k.ChkF2Chaku1Umaban3.Checked = True
                                                       k.ChkF2Chaku2Umaban1.Checked = True
                                                       k.ChkF2Chaku2Umaban2.Checked = True
                                                       k.BtnF2Tenkai3RF.PerformClick()
                                                   End Sub))
                   ' Index 5 picks the exacta type. Of the odds over 40 (45.6, 56.7 and 67.8), the
                   ' two lowest are taken: 0103 and 0301.
                   Assert.Equal({"6:0103:0", "6:0301:0"}, by(Sub(k)
                                                                 k.CboOddsBorderKaimeKakeshiki.SelectedIndex = 5
                                                                 k.NumericUpDownOddsBorderOdds.Value = 40
                                                                 k.NumericUpDownOddsBorderTensu.Value = 2
                                                                 k.BtnOddsBorderTenkai.PerformClick()
                                                             End Sub))
                   ' The odds from 20 to 40 take 23.4 (0201) and 34.5 (0203).
                   Assert.Equal({"6:0201:0", "6:0203:0"}, by(Sub(k)
                                                                 k.CboOddsHaniKakeshiki.SelectedIndex = 5
                                                                 k.NumericUpDownOddsHaniOddsF.Value = 20
                                                                 k.NumericUpDownOddsHaniOddsT.Value = 40
                                                                 k.BtnOddsHaniTenkai.PerformClick()
                                                             End Sub))
                   ' Popularity 2 to 3 yields the bets with the second and third lowest odds, 23.4
                   ' and 34.5.
                   Assert.Equal({"6:0201:0", "6:0203:0"}, by(Sub(k)
                                                                 k.CboNinkiKakeshiki.SelectedIndex = 5
                                                                 k.NumericUpDownNinkiNinkiF.Value = 2
                                                                 k.NumericUpDownNinkiNinkiT.Value = 3
                                                                 k.BtnNinkiTenkai.PerformClick()
                                                             End Sub))
               End Sub)
    End Sub

    <Fact>
    Public Sub StakesAreSpreadByTotalAmountAndByTargetProfitWithTheLedgersLoss()
        LoadRaceDay()
        OnCard(Sub(f)
                   ' Rows 2 and 5 of the opening odds order are 01-02 at 12.3 and 01-03 at 45.6.
                   ClickCell(f.C1FlexGridType1OddsHyo, 2, 7)
                   ClickCell(f.C1FlexGridType1OddsHyo, 5, 7)
                   f.BtnKaimeTenso.PerformClick()
                   ' Total amount 1000 over odds 12.3 and 45.6: equal payouts in 100 yen units.
                   Answer(Sub(d)
                              Dim s = CType(d, ShikinHaibunForm)
                              s.RdoShikinHaibun3.Checked = True
                              s.NumericUpDowntSogaku.Value = 1000
                              s.BtnOK.PerformClick()
                          End Sub)
                   f.BtnShikinhaibun.PerformClick()
                   ' The payouts are 700 × 12.3 = 8,610 and 300 × 45.6 = 13,680.
                   Assert.Equal({"6:0102:700", "6:0103:300"}, Kaime())
                   ' The ledger records a loss of 300 on 0103 alone.
                   ClickCell(f.C1FlexGridKaimeHyo, 2, 8)
                   Answer(Sub(d)
                              CType(d, ShushiForm).BtnRecord.PerformClick()
                              d.Close()
                          End Sub)
                   f.BtnShushi.PerformClick()
                   ' 0102 again: profit 1000 plus the ledger's loss needs 200 on it (100 without the loss).
                   ClickCell(f.C1FlexGridType1OddsHyo, 2, 7)
                   ' The ledger reply is registered first. The two button clicks are posted with
                   ' BeginInvoke, so they run from the spreading dialog's message loop after this
                   ' handler returns: the first loads the ledger's loss, the second confirms.
                   Answer(Sub(d)
                              Dim s = CType(d, ShikinHaibunForm)
                              s.RdoShikinHaibun2.Checked = True
                              s.NumericUpDownRieki.Value = 1000
                              Answer(Sub(l) CType(l, ShushiForm).BtnOK.PerformClick())
                              s.BeginInvoke(Sub()
                                                s.BtnShushiHyo.PerformClick()
                                                s.BtnOK.PerformClick()
                                            End Sub)
                          End Sub)
                   f.BtnKaimeTenso.PerformClick()
                   ' The ledger's loss is saved as the amount used by the target-profit method.
                   Assert.Equal("300", RegistryCom.GetCurrentUserRegistry(REG_SHIKINHAIBUN_SUBKEY, "Kin2_Sonkin", ""))
                   ' With 100 on each bet, 0102 pays 1,230 − 200 = 1,030, which falls short of
                   ' 1,000 + 300. Putting 200 on 0102 gives 2,460 − 300 = 2,160.
                   Assert.Equal({"6:0102:200", "6:0103:100"}, Kaime())
               End Sub)
    End Sub

    <Fact>
    Public Sub OddsAdjustmentRescalesTheBetsOdds()
        LoadRaceDay()
        OnCard(Sub(f)
                   ClickCell(f.C1FlexGridType1OddsHyo, 2, 7)
                   f.BtnKaimeTenso.PerformClick()
                   Answer(Sub(d)
                              Dim o = CType(d, OddsAdjustmentForm)
                              o.NumericUpDownOdds6AdjustmentPercentage.Value = 50
                              o.BtnOK.PerformClick()
                          End Sub)
                   f.BtnOddsAdjustmentPercentage.PerformClick()
                   ' The new rate is saved, so later cards use it too.
                   Assert.Equal("50", RegistryCom.GetCurrentUserRegistry(REG_SHIKINHAIBUN_SUBKEY, "Odds6AdjustmentPercentage", ""))
                   ' 12.3 × 0.5 = 6.15 is shown as 6.2, while the raw odds stay 12.3.
                   Assert.Equal({"12.3", "6.2", "100"}, {f.C1FlexGridKaimeHyo(2, 9), f.C1FlexGridKaimeHyo(2, 10), f.C1FlexGridKaimeHyo(2, 13)})
               End Sub)
    End Sub

    <Fact>
    Public Sub BetListSortsDeletesChangesStakesAndClears()
        LoadRaceDay()
        OnCard(Sub(f)
                   AddAllAt100(f)
                   Dim g = f.C1FlexGridKaimeHyo
                   ' Header clicks sort the list: column 11 by odds, column 2 by combination.
                   ClickCell(g, 1, 11)
                   Assert.Equal({"12.3", "23.4", "34.5", "45.6", "56.7", "67.8"}, Col(g, 11))
                   ClickCell(g, 1, 2)
                   Assert.Equal({"01-02", "01-03", "02-01", "02-03", "03-01", "03-02"}, Col(g, 2))
                   ' Column 8 of row 3 deletes 01-03 from both the grid and the table.
                   ClickCell(g, 3, 8)
                   Assert.Equal({"01-02", "02-01", "02-03", "03-01", "03-02"}, Col(g, 2))
                   Assert.Equal(5, Kaime().Length)
                   Answer(Sub(d)
                              Dim k = CType(d, KonyuKinChangeForm)
                              Assert.Equal(100D, k.NumericUpDownKonyuKin.Value)
                              k.NumericUpDownKonyuKin.Value = 500
                              k.BtnOK.PerformClick()
                          End Sub)
                   ' Row 3 is now 02-01, and column 14 opens the stake dialog, which starts at the
                   ' current 100.
                   ClickCell(g, 3, 14)
                   Assert.Contains("6:0201:500", Kaime())
                   ' Sorting on column 13 brings the 500 bet first, and the total becomes 4 × 100
                   ' + 500 = 900.
                   ClickCell(g, 1, 13)
                   Assert.Equal({"02-01", "900 円"}, {g(2, 2), f.C1FlexGridKaimeHyoTotal(1, 4)})
                   ' Clearing asks for confirmation, and the registered reply answers it with OK.
                   Answer(DialogResult.OK)
                   f.BtnKaimeHyoClear.PerformClick()
                   Assert.Empty(Kaime())
                   Assert.Equal("0 点", f.C1FlexGridKaimeHyoTotal(1, 0))
               End Sub)
    End Sub

    <Fact>
    Public Sub LedgerRecordsUpsertsDeletesAndClears()
        LoadRaceDay()
        ' The ledger keeps one row per race, holding the amount staked, the amount paid back and
        ' the profit.
        Dim ledger = Function() Rows("SELECT RaceNo, Toshikin, Haraimodoshi, Rieki FROM SHUSHIHYO ORDER BY RaceNo")
        OnCard(Sub(f)
                   AddAllAt100(f)
                   Answer(Sub(d)
                              Dim s = CType(d, ShushiForm)
                              s.BtnRecord.PerformClick()
                              ' Recording twice still leaves a single row for race 01: 600 staked,
                              ' 1,230 back, 630 profit.
                              s.BtnRecord.PerformClick()
                              Assert.Equal({"1", "600", "1,230", "630"}, {0, 5, 6, 7}.Select(Function(c) CStr(s.C1FlexGridShushiHyo(1, c))))
                              d.Close()
                          End Sub)
                   f.BtnShushi.PerformClick()
                   Assert.Equal({"01:600:1230:630"}, ledger())
                   ' Deleting 01-02 leaves 500 staked and nothing won, and recording again
                   ' replaces race 01's row with -500.
                   ClickCell(f.C1FlexGridKaimeHyo, 2, 8)
                   Answer(Sub(d)
                              CType(d, ShushiForm).BtnRecord.PerformClick()
                              d.Close()
                          End Sub)
                   f.BtnShushi.PerformClick()
                   Assert.Equal({"01:500:0:-500"}, ledger())
                   ' On race 02, which has no bets, recording adds a zero row. Column 8 of grid
                   ' row 1 then deletes race 01's row, and the clear button empties the table.
                   f.BtnNextRace.PerformClick()
                   Answer(Sub(d)
                              Dim s = CType(d, ShushiForm)
                              s.BtnRecord.PerformClick()
                              Assert.Equal(3, s.C1FlexGridShushiHyo.Rows.Count)
                              ClickCell(s.C1FlexGridShushiHyo, 1, 8)
                              Assert.Equal({"02:0:0:0"}, ledger())
                              s.BtnClear.PerformClick()
                              d.Close()
                          End Sub)
                   f.BtnShushi.PerformClick()
                   Assert.Empty(ledger())
               End Sub)
    End Sub

    <Fact>
    Public Sub LiveDataForThisRaceIsFetchedAndShown()
        LoadRaceDay()
        ' The JV-Link replacement serves live data from <save path>cache\<spec>_<key>.txt.
        Dim save = IO.Path.Combine(IO.Path.GetTempPath(), "kc2jv_" & Guid.NewGuid().ToString("N"))
        IO.Directory.CreateDirectory(IO.Path.Combine(save, "cache"))
        ' Runner 1 gets weight 494 and a change of +0140, which the card should show as 494Kg and
        ' +14Kg.
        IO.File.WriteAllBytes(IO.Path.Combine(save, "cache", "0B12_" & Day & ".txt"), SE(1, "494+0140"))
        ' New exacta odds are announced at 11:00, with 01-02 at 200 tenths, shown as 20.0.
        IO.File.WriteAllBytes(IO.Path.Combine(save, "cache", "0B30_" & Day & "0501.txt"), O4("1100", 200, 456, 234, 345, 567, 678))
        Using k = Microsoft.Win32.Registry.CurrentUser.CreateSubKey("Software\JVDTLabLib\JVLink")
            k.SetValue("SavePath", save)
        End Using
        Try
            OnCard(Sub(f)
                       ' This reply only checks that the live-data dialog is the one that opens.
                       Answer(Sub(d) Assert.IsType(Of JraVanSokuhoDataForm)(d))
                       f.BtnSaishin.PerformClick()
                       ' At 20.0, 01-02 still has the lowest odds, so it stays in row 2.
                       Assert.Equal({"01-02", "20.0"}, {f.C1FlexGridType1OddsHyo(2, 1), f.C1FlexGridType1OddsHyo(2, 8)})
                       Assert.Equal({"494Kg", "+14Kg"}, {f.C1FlexGridRaceCard1(3, 9), f.C1FlexGridRaceCard1(3, 10)})
                   End Sub)
        Finally
            Microsoft.Win32.Registry.CurrentUser.DeleteSubKeyTree("Software\JVDTLabLib")
            IO.Directory.Delete(save, True)
        End Try
    End Sub

    <Fact>
    Public Sub NextAndPreviousRaceOpenTheNeighbours()
        LoadRaceDay()
        OnCard(Sub(f)
                   f.BtnNextRace.PerformClick()
                   ' Race 02 starts at 23:31, taken from its RA record.
                   Assert.Equal({"2R", "発走予定　２３：３１"}, {f.C1FlexGridRaceInfo1(0, 2), f.C1FlexGridRaceInfo1(0, 8)})
                   Assert.EndsWith("東京 02R", f.Text)
                   ' Race 02 has no runners, odds or payouts yet: none of race 01's stay on the card.
                   Assert.Equal({Nothing, Nothing, Nothing}, {f.C1FlexGridRaceCard1(3, 4), f.C1FlexGridHaraimodoshi(2, 1), f.C1FlexGridHaraimodoshi(10, 5)})
                   ' Only the two header rows remain in the odds table.
                   Assert.Equal(2, f.C1FlexGridType1OddsHyo.Rows.Count)
                   ' Race 03 is the last race at this venue, so the second next click still shows
                   ' 3R.
                   f.BtnNextRace.PerformClick()
                   f.BtnNextRace.PerformClick()
                   Assert.Equal("3R", f.C1FlexGridRaceInfo1(0, 2))
                   f.BtnBeforeRace.PerformClick()
                   f.BtnBeforeRace.PerformClick()
                   Assert.Equal({"1R", "発走予定　２３：３０"}, {f.C1FlexGridRaceInfo1(0, 2), f.C1FlexGridRaceInfo1(0, 8)})
                   ' Back on race 01, its runner, its six exacta rows (8 rows with the headers)
                   ' and its payout all return.
                   Assert.Equal({"シロ", "8", "1,230円"}, {CStr(f.C1FlexGridRaceCard1(3, 4)).Trim(), CStr(f.C1FlexGridType1OddsHyo.Rows.Count), f.C1FlexGridHaraimodoshi(10, 5)})
               End Sub)
    End Sub

    <Fact>
    Public Sub PickingAnotherRaceReloadsTheCard()
        LoadRaceDay()
        ' This adds race 11 at venue 06 on the same day, with no runners and no odds.
        Call New DBAccessRace().EntryRace(JvRecord("RA", 1270, 3, "1", 4, Day, 12, Day, 20, "06", 22, "01", 24, "01", 26, "11", 874, "2345", 882, "0000"))
        OnCard(Sub(f)
                   Answer(Sub(d)
                              Dim s = CType(d, SelectRaceForm)
                              ' The card was opened on race 02, and index 0 of the default venue's
                              ' race list picks race 01.
                              s.CboRace.SelectedIndex = 0
                              s.DialogResult = DialogResult.OK
                          End Sub)
                   f.BtnRaceSelect.PerformClick()
                   Assert.Equal({"05:東京", "1R"}, {f.C1FlexGridRaceInfo1(0, 0), f.C1FlexGridRaceInfo1(0, 2)})
                   Assert.Equal(8, f.C1FlexGridType1OddsHyo.Rows.Count)
                   Answer(Sub(d)
                              Dim s = CType(d, SelectRaceForm)
                              Assert.Equal({"01R", "02R", "03R"}, s.CboRace.Items.Cast(Of String)())
                              ' Venue index 1 lists only 11R, the one race stored for venue 06.
                              s.CboKaijyo.SelectedIndex = 1
                              Assert.Equal({"11R"}, s.CboRace.Items.Cast(Of String)())
                              s.DialogResult = DialogResult.OK
                          End Sub)
                   f.BtnRaceSelect.PerformClick()
                   Assert.Equal({"06:中山", "11R"}, {f.C1FlexGridRaceInfo1(0, 0), f.C1FlexGridRaceInfo1(0, 2)})
                   Assert.EndsWith("中山 11R", f.Text)
                   ' Only the two header rows show, because no odds exist for that race.
                   Assert.Equal(2, f.C1FlexGridType1OddsHyo.Rows.Count)
               End Sub, "02")
    End Sub

    <Fact>
    Public Sub RunnerGridSortsByHeaderAndOpensHorseAndJockeyHistory()
        LoadRaceDay()
        ' An earlier race of runner 2 and its jockey: 2024-01-06 Nakayama 5R, won.
        Dim past = SE(2, "478-0020")
        ' Bytes are overwritten in place, so only the race key and the result differ from today's
        ' record. The matching RA record below lets the history show the date and venue.
        Text.Encoding.ASCII.GetBytes("2024010606010205").CopyTo(past, 11)
        Text.Encoding.ASCII.GetBytes("01").CopyTo(past, 334)
        Call New DBAccessUmaRace().EntryUmaRace(past)
        Call New DBAccessRace().EntryRace(JvRecord("RA", 1270, 3, "7", 4, "20240106", 12, "20240106", 20, "06", 22, "01", 24, "02", 26, "05", 874, "1200", 882, "0000"))
        OnCard(Sub(f)
                   Dim g = f.C1FlexGridRaceCard1
                   ' Header column 4 sorts by name: アオ, アカ and シロ are runners 3, 2 and 1.
                   ClickCell(g, 0, 4)
                   Assert.Equal({"03", "02", "01"}, Col(g, 0, 3).Take(3))
                   ' Column 13 sorts by the odds 3.5, 7.0 and 10.5, giving runners 1, 2 and 3.
                   ClickCell(g, 1, 13)
                   Assert.Equal({"01", "02", "03"}, Col(g, 0, 3).Take(3))
                   Dim seen As New List(Of String)
                   Answer(Sub(d)
                              Dim u = CType(d, UmaRirekiForm)
                              seen.Add(u.Text.Substring(0, 18) & " " & u.C1FlexGridUmaRace1(1, 12) & " " & u.C1FlexGridUmaRace2(1, 1) & " " & u.C1FlexGridUmaRace2(1, 2) & " " & u.C1FlexGridUmaRace2(1, 20))
                              d.Close()
                          End Sub)
                   ' Row 4 is runner 2. Column 5 opens the horse history and column 12 the jockey
                   ' history, each answered by the reply registered just before its click.
                   ClickCell(g, 4, 5)
                   Answer(Sub(d)
                              Dim k = CType(d, KishuRirekiForm)
                              seen.Add(k.Text.Substring(0, 14) & " " & k.C1FlexGridUmaRace2(1, 1) & " " & k.C1FlexGridUmaRace2(1, 2))
                              d.Close()
                          End Sub)
                   ClickCell(g, 4, 12)
                   ' The titles carry the horse id 2019100002 and the jockey code 01002 built in
                   ' SE.
                   Assert.Equal({"出走履歴（2019100002:アカ 02 2024年01月06日 中山 1", "騎手戦歴（01002:騎手2 2024年01月06日 中山"}, seen)
               End Sub)
    End Sub

    <Fact>
    Public Sub LinkButtonsOpenTheirPages()
        LoadRaceDay()
        ' Four link buttons are clicked. The opened addresses are sorted before comparing, so
        ' click order does not matter.
        Dim urls = OpenedUrls(4, Sub() OnCard(Sub(f)
                                                  For Each b In {f.BtnRadio1, f.BtnRadio2, f.BtnGreenChannel, f.BtnJRA}
                                                      b.PerformClick()
                                                  Next
                                              End Sub))
        Assert.Equal({"http://radiko.jp/#!/live/RN1", "http://radiko.jp/#!/live/RN2", "http://www.jra.go.jp/", "https://sp.gch.jp/gchW/webContents/html/top.html"},
                     urls.OrderBy(Function(x) x))
    End Sub

    <Fact>
    Public Sub ClosingTheCardReloadsTheMainList()
        LoadRaceDay()
        ' With a schedule record added, the main form's program grid starts with 5 rows.
        Call New DBAccessSchedule().EntrySchedule(JvRecord("YS", 380, 3, "1", 4, Day, 12, Day, 20, "05", 22, "01", 24, "01", 26, "1"))
        OnUi(Sub()
                 Using m As New MainForm
                     m.Show()
                     Pump(100)
                     Assert.Equal(5, m.C1FlexGridProgram.Rows.Count)
                     ' Row 3, column 3 opens the card of race 02.
                     ClickCell(m.C1FlexGridProgram, 3, 3)
                     Dim f = Application.OpenForms.OfType(Of KeibaRaceCardForm)().Single()
                     Assert.Equal("2R", f.C1FlexGridRaceInfo1(0, 2))
                     ' Race 04 is added while the card is open and appears only once the card
                     ' closes: the 5 rows become 6.
                     Call New DBAccessRace().EntryRace(JvRecord("RA", 1270, 3, "1", 4, Day, 12, Day, 20, "05", 22, "01", 24, "01", 26, "04", 874, "2350", 882, "0000"))
                     f.BtnClose.PerformClick()
                     Pump(100)
                     Assert.Empty(Application.OpenForms.OfType(Of KeibaRaceCardForm)())
                     Assert.Equal(6, m.C1FlexGridProgram.Rows.Count)
                 End Using
             End Sub)
        ' This is the same dialog check as in OnCard, repeated because this test opens the main
        ' form directly.
        Assert.True(Not Dialogs.Any(Function(d) d.Contains("エラー")), String.Join(vbLf, Dialogs))
    End Sub

    <Fact>
    Public Sub RefundsSpecialPayoutsAndCancellationShowOnTheCard()
        LoadRaceDay()
        ' Horse 3 refunded (HenkanUma3, byte 61), special payout on win (TokubaraiFlag1, 41); race 02 cancelled.
        Call New DBAccessHarai().EntryHarai(HR(41, "1", 61, "1"))
        Call New DBAccessRace().EntryRace(JvRecord("RA", 1270, 3, "9", 4, Day, 12, Day, 20, "05", 22, "01", 24, "01", 26, "02", 874, "2331", 882, "0300"))
        OnCard(Sub(f)
                   ' The win payout shows a special payout of 70 yen, and the refund line names
                   ' horse 3.
                   Assert.Equal({"特払:70円", "返還情報:返還馬番：3番"}, {f.C1FlexGridHaraimodoshi(2, 1), f.C1FlexGridHaraimodoshi(17, 0)})
                   AddAllAt100(f)
                   ' The bet list is in combination order. 01-02 wins 1,230, each bet containing
                   ' horse 3 returns its 100 stake, and 02-01 gets 0, so the total is 1,230 + 4 ×
                   ' 100 = 1,630.
                   Assert.Equal({"1,230", "100", "0", "100", "100", "100"}, Col(f.C1FlexGridKaimeHyo, 15))
                   Assert.Equal("1,630 円", f.C1FlexGridKaimeHyoTotal(1, 5))
                   f.BtnNextRace.PerformClick()
                   ' Race 02's RA record marks it as cancelled.
                   Assert.Equal(" このレースは中止です", f.C1FlexGridRaceInfo1(0, 7))
               End Sub)
    End Sub

    <Fact>
    Public Sub WrongInputIsRefusedWithAMessage()
        LoadRaceDay()
        OnCard(Sub(f)
                   ' No horse ticked: the dialog warns and stays open.
                   Answer(Sub(d)
                              Dim k = CType(d, KaimeAddForm)
                              ' The click is posted with BeginInvoke, so it runs once the dialog
                              ' is up. If the warning leaves the dialog open, the close button
                              ' ends it.
                              k.BeginInvoke(Sub()
                                                k.BtnBoxTenkai2RT.PerformClick()
                                                If k.Visible Then k.BtnClose.PerformClick()
                                            End Sub)
                          End Sub)
                   f.BtnKaimeAdd.PerformClick()
                   Assert.Empty(Kaime())
                   f.BtnAllOn.PerformClick()
                   ' With the flat stake at 0, all six bets enter the list at 0.
                   f.BtnKaimeTenso.PerformClick()
                   ' A stake not in 100 yen units: the dialog warns and stays open.
                   Answer(Sub(d)
                              Dim k = CType(d, KonyuKinChangeForm)
                              ' 150 is not a multiple of 100. The cancel click then leaves the
                              ' stake at 0.
                              k.NumericUpDownKonyuKin.Value = 150
                              k.BeginInvoke(Sub()
                                                k.BtnOK.PerformClick()
                                                If k.Visible Then k.BtnCancel.PerformClick()
                                            End Sub)
                          End Sub)
                   ClickCell(f.C1FlexGridKaimeHyo, 2, 14)
                   ' 500 yen cannot give six bets 100 each.
                   Answer(Sub(d)
                              Dim s = CType(d, ShikinHaibunForm)
                              s.RdoShikinHaibun3.Checked = True
                              ' Six bets need at least 600, so 500 is refused and every stake
                              ' stays 0.
                              s.NumericUpDowntSogaku.Value = 500
                              s.BtnOK.PerformClick()
                          End Sub)
                   f.BtnShikinhaibun.PerformClick()
                   Assert.Equal(Enumerable.Repeat(0, 6), Kaime().Select(Function(k) CInt(k.Split(":"c)(2))))
               End Sub)
        ' Entries ending in Form are dropped, so only the message texts are compared, in the order
        ' they were shown.
        Assert.Equal({"KeibaCommander2: 正しい組合せを選択してください。", "KeibaCommander2: １００円単位で金額を入力してください。",
                      "メッセージ: 買目の数が金額より多いので指定額以内で配分できません。" & vbCrLf & "ベットする買目の数を調整してください。"},
                     Dialogs.Where(Function(d) Not d.EndsWith("Form")))
    End Sub
End Class
