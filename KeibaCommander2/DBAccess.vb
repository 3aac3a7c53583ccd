''' <summary>
''' Reads odds snapshots, payout rows and runner rows for one race, keyed by kaisaibi, kaijyoNo and
''' raceNo, from the local SQLite database. Both arrays returned here are 1-based.
''' </summary>
Public Class DBAccess
    ''' <summary>
    ''' One runner in a race as GetUmaRace fills it from UMA_RACE, with weight, odds and furlong
    ''' times scaled down from tenths.
    ''' </summary>
    Structure UmaRaceStruct
        ''' <summary>
        ''' Horse number as text, exactly as stored. GetUmaRace passes it to GetOddsValue to find
        ''' this runner's win and place odds in a snapshot.
        ''' </summary>
        Dim umaban As String
        Dim kettoNo As String
        Dim wakuban As String
        Dim bamei As String
        Dim umaKigoCd As String
        Dim sexCd As String
        Dim hinsyuCd As String
        Dim keiroCd As String
        Dim barei As Integer
        Dim tozaiCd As String
        Dim chokyoshiCd As String
        Dim chokyoshiRyakusho As String
        Dim banushiCd As String
        Dim banushiName As String
        Dim fukushoku As String
        ''' <summary>
        ''' Filled from Futan, and futanBefore from FutanBefore. GetUmaRace divides each by 10, and
        ''' Decimal keeps the tenth, so a stored 575 becomes 57.5.
        ''' </summary>
        Dim futan As Decimal
        Dim futanBefore As Decimal
        Dim blinker As String
        Dim kishuCd As String
        Dim kishuCdBefore As String
        Dim kishuRyakusho As String
        Dim kishuRyakushoBefore As String
        Dim minaraiCd As String
        Dim minaraiCdBefore As String
        ''' <summary>
        ''' Taken as stored. It does not get the divide by 10 that futan, the odds and the furlong
        ''' times get.
        ''' </summary>
        Dim baTaijyu As Integer
        Dim zogenFugo As String
        ''' <summary>
        ''' A signed change. GetUmaRace folds the separate ZogenFugo sign into it, so a "-" sign
        ''' with 6 stored gives -6, and a "+" sign with 6 gives 6.
        ''' </summary>
        Dim zogenSa As Integer
        Dim ijyoCd As String
        Dim nyusenJyuni As Integer
        Dim kakuteiJyuni As Integer
        Dim dochakuKbn As String
        Dim dochakuTosu As Integer
        Dim sohaTime As String
        Dim chakusaCd As String
        Dim chakusaCdP As String
        Dim chakusaCdPP As String
        Dim jyuni1c As String
        Dim jyuni2c As String
        Dim jyuni3c As String
        Dim jyuni4c As String
        ''' <summary>
        ''' The stored win odds over 10. When every runner's stored value is zero, GetUmaRace uses
        ''' instead the value GetOddsValue returns from the newest win snapshot.
        ''' </summary>
        Dim oddsTan As Decimal
        ''' <summary>
        ''' Either the stored rank, or the rank GetUmaRace computes when it replaces oddsTan. The
        ''' two are replaced together, never one without the other.
        ''' </summary>
        Dim oddsTanNinki As Integer
        ''' <summary>
        ''' Set only from the newest place snapshot through GetOddsValue. No UMA_RACE column feeds
        ''' it.
        ''' </summary>
        Dim oddsFuku As Decimal
        Dim oddsFukuNinki As Integer
        Dim oddsUmaren As Decimal
        Dim oddsUmarenNinki As Integer
        Dim oddsUmatan As Decimal
        Dim oddsUmatanNinki As Integer
        Dim oddsSanrenFuku As Decimal
        Dim oddsSanrenFukuNinki As Integer
        Dim oddsSanrenTan As Decimal
        Dim oddsSanrenTanNinki As Integer
        Dim honshokin As Integer
        Dim fukashokin As Integer
        Dim ato4HaronTime As Decimal
        Dim ato3HaronTime As Decimal
        Dim recordKoshinKbn As String
        Dim dMKbn As String
        ''' <summary>
        ''' Packed digit text, kept as read. GetUmaRace unpacks it into dMTimeByo.
        ''' </summary>
        Dim dMTime As String
        Dim dMGosaP As String
        Dim dMGosaM As String
        ''' <summary>
        ''' Seconds decoded from dMTime. dMGosaPByo is this value minus the dMGosaP margin, and
        ''' dMGosaMByo is this value plus the dMGosaM margin.
        ''' </summary>
        Dim dMTimeByo As Decimal
        Dim dMGosaPByo As Decimal
        Dim dMGosaMByo As Decimal
        Dim dMJyuni As Integer
        Dim kyakushitsuKbn As String
    End Structure

    ''' <summary>
    ''' Sort key for combinations whose decoded odds are zero, so they rank with the largest values
    ''' instead of the smallest. The widest odds field read is 7 digits, and 9999999 / 10 = 999999.9
    ''' stays below this.
    ''' </summary>
    Dim OddsMax As Decimal = 9999999.9D

    ''' <summary>
    ''' Decodes the newest odds snapshot of bet type pKachishiki (1 to 8) for one race into a
    ''' 1-based array. Each combination gets its payout unit and refund flag from the HARAI row,
    ''' then the array is sorted by pSort. Any other pKachishiki leaves only the empty element 0.
    ''' </summary>
    Public Function GetOddsInfo(ByVal pKaisaibi As String, ByVal pKaijyoNo As String, ByVal pRaceNo As String, ByVal pKachishiki As Integer, ByVal pSort As Integer) As KeibaCom.OddsCom.OddsStruct()
        ' Declared without a size. The ReDim at the start of the Try gives it element 0 before any
        ' query runs, so Finally has an array to return.
        Dim ret() As KeibaCom.OddsCom.OddsStruct
        Dim i As Integer
        ' Byte offset of the current record, counted from 1. It is passed as the start position to
        ' byte2Int and byte2str, and each field is read at a fixed distance after it.
        Dim vHenjyoPos As Integer
        Dim vByte() As Byte

        Dim vHenkanUma As Integer
        ' vRenban is the decoded horse number in cases 1 and 2, but the slot counter in cases 3 to
        ' 8. There vRenban2 and vRenban3 hold the first and second decoded numbers.
        Dim vRenban As Integer
        Dim vRenban2 As Integer
        Dim vRenban3 As Integer
        Dim j As Integer
        Dim vOddsMoji As String
        Dim SQL As String
        Try

            ' Element 0 is never filled and every case indexes from 1. When nothing is decoded,
            ' the result holds only this empty slot.
            ReDim ret(0)

            ' The newest snapshot only. This is an empty string when there is no snapshot or
            ' pKachishiki is not 1 to 8.
            vOddsMoji = GetOddsMoji(pKaisaibi, pKaijyoNo, pRaceNo, pKachishiki)
            ' All HARAI columns for the race are loaded once and shared by every case. Each case
            ' picks its columns by name, appending the bet-type digit or the horse or frame number
            ' to a fixed prefix.
            SQL = "SELECT HARAI.* from HARAI " &
                  "WHERE HARAI.kaisaibi=@kaisaibi " &
                  "AND HARAI.kaijyoNo=@kaijyoNo " &
                  "AND HARAI.raceNo=@raceNo"
            ' GetConnectDB supplies the connection. Each Using disposes its object on exit,
            ' including when an exception passes to the Catch.
            Using cn As SQLite.SQLiteConnection = GetConnectDB()
                Using da As New SQLite.SQLiteDataAdapter(SQL.ToString, cn)
                    da.SelectCommand.Parameters.AddWithValue("@kaisaibi", pKaisaibi)
                    da.SelectCommand.Parameters.AddWithValue("@kaijyoNo", pKaijyoNo)
                    da.SelectCommand.Parameters.AddWithValue("@raceNo", pRaceNo)
                    Using dt As New DataTable
                        ' Fill works whether or not the connection was returned open, since a data
                        ' adapter opens a closed connection for the fill and closes it again.
                        da.Fill(dt)

                        ' Every case follows the same pattern. It counts the records that pass the
                        ' test, sizes ret, then decodes each record and marks its payout. Only the
                        ' record width, slot count, key format, column names and payout count
                        ' differ, so keep the two passes of a case in step when editing.
                        Select Case pKachishiki
                            Case 1  '単勝
                                ' Offsets below are byte positions in the Shift-JIS form of the
                                ' snapshot, not character positions.
                                vByte = System.Text.Encoding.GetEncoding("shift-jis").GetBytes(vOddsMoji)
                                ' i counts the records accepted in this pass and becomes the upper
                                ' bound of ret.
                                i = 0
                                ' Scans as many records as GetMaxKyosoSu returns. Record n starts
                                ' at (n - 1) * 8 + 1.
                                For vHenkanUma = 1 To KeibaInfo.GetMaxKyosoSu
                                    ' 8-byte records: 2 bytes of horse number, then 4 bytes of
                                    ' odds. Record 3 starts at (3 - 1) * 8 + 1 = 17. The last 2
                                    ' bytes of each record are not read here.
                                    vHenjyoPos = (vHenkanUma - 1) * 8 + 1
                                    ' Decoded as a number only to test the range. The key stored
                                    ' below is taken from the same two bytes as text.
                                    vRenban = byte2Int(vByte, vHenjyoPos, 2)
                                    ' A number outside 1 to GetMaxKyosoSu skips the record without
                                    ' using an index. The result then holds only horses in that
                                    ' range, in record order.
                                    If (vRenban > 0 And vRenban <= KeibaInfo.GetMaxKyosoSu) Then

                                        i = i + 1
                                    End If
                                Next
                                ' The counting pass above must use the same test as the filling
                                ' pass below. Otherwise ret is too short for the index, or ends
                                ' with blank entries. Preserve keeps element 0.
                                ReDim Preserve ret(i)
                                ' Reset so the fill pass writes ret(1) up to the counted length,
                                ' in the same record order as the count.
                                i = 0
                                For vHenkanUma = 1 To KeibaInfo.GetMaxKyosoSu
                                    vHenjyoPos = (vHenkanUma - 1) * 8 + 1
                                    vRenban = byte2Int(vByte, vHenjyoPos, 2)
                                    If (vRenban > 0 And vRenban <= KeibaInfo.GetMaxKyosoSu) Then
                                        i = i + 1
                                        ' Kept as text rather than the number in vRenban. The
                                        ' payout lookup below compares this text with the stored
                                        ' horse numbers, so both must share one form.
                                        ret(i).kaime = byte2str(vByte, vHenjyoPos, 2)
                                        ' For a single horse the display text is the raw key
                                        ' itself, unlike the joined forms of the later cases.
                                        ret(i).kaimeMoji = ret(i).kaime
                                        ' The raw value is divided by 10, so 123 gives 12.3.
                                        ret(i).odds = byte2Int(vByte, vHenjyoPos + 2, 4) / 10
                                        ' A zero price moves to OddsMax only in sortOdds. odds
                                        ' itself stays 0, so callers can still see that no price
                                        ' was given.
                                        If ret(i).odds = 0 Then
                                            ret(i).sortOdds = OddsMax
                                        Else
                                            ret(i).sortOdds = ret(i).odds
                                        End If
                                        ' Read from the same bytes as odds, so in this method
                                        ' konyuOdds always equals odds.
                                        ret(i).konyuOdds = byte2Int(vByte, vHenjyoPos + 2, 4) / 10

                                        If ret(i).konyuOdds = 0 Then
                                            ret(i).konyuSortOdds = OddsMax
                                        Else
                                            ret(i).konyuSortOdds = ret(i).konyuOdds
                                        End If

                                        ' Reset before the HARAI checks, so each combination
                                        ' starts with no payout. The checks below only set these
                                        ' two fields and never clear them.
                                        ret(i).haraimodoshiUnit = 0
                                        ret(i).henkanFlg = 0
                                        ' Payout marking runs only when exactly one HARAI row
                                        ' matched. With no row, or with duplicates, every entry
                                        ' keeps unit 0 and flag 0.
                                        If dt.Rows.Count = 1 Then
                                            ' Special payout takes priority over refund and over
                                            ' the winning-combination lookup. A set TokubaraiFlag
                                            ' for this bet type gives every combination flag 1 and
                                            ' unit 70.
                                            If DBNull2Str(dt.Rows(0)("TokubaraiFlag1")) = "1" Then
                                                ' Flag 1 comes with unit 70 and flag 2 with unit
                                                ' 100. Callers can tell the two outcomes apart by
                                                ' henkanFlg alone.
                                                ret(i).henkanFlg = 1
                                                ret(i).haraimodoshiUnit = 70
                                            ElseIf DBNull2Str(dt.Rows(0)("HenkanUma" & CInt(ret(i).kaime).ToString())) = "1" Then
                                                ret(i).henkanFlg = 2
                                                ret(i).haraimodoshiUnit = 100
                                            Else
                                                ' The first matching winner supplies the payout and
                                                ' the rest are skipped. A combination not listed
                                                ' keeps unit 0.
                                                For j = 1 To 3
                                                    ' A plain string compare, so the stored
                                                    ' PayTanshoUmaban value must have the same
                                                    ' two-character form as kaime. A value of a
                                                    ' different width does not match.
                                                    If ret(i).kaime = DBNull2Str(dt.Rows(0)("PayTanshoUmaban" & j.ToString)) Then
                                                        ' The payout is taken from the column through
                                                        ' DBNull2Int as is, without the divide by 10 applied
                                                        ' to odds.
                                                        ret(i).haraimodoshiUnit = DBNull2Int(dt.Rows(0)("PayTanshoPay" & j.ToString))
                                                        Exit For
                                                    End If
                                                Next
                                            End If
                                        End If
                                    End If
                                Next

                            ' Same flow as case 1, with 12-byte records, TokubaraiFlag2 and the
                            ' PayFukusho columns.
                            Case 2  '複勝
                                vByte = System.Text.Encoding.GetEncoding("shift-jis").GetBytes(vOddsMoji)
                                i = 0
                                For vHenkanUma = 1 To KeibaInfo.GetMaxKyosoSu
                                    ' 12-byte records: 2 bytes of horse number, then 4 bytes of
                                    ' odds. Record 2 starts at 13. The remaining 6 bytes are not
                                    ' read here.
                                    vHenjyoPos = (vHenkanUma - 1) * 12 + 1
                                    vRenban = byte2Int(vByte, vHenjyoPos, 2)
                                    If (vRenban > 0 And vRenban <= KeibaInfo.GetMaxKyosoSu) Then

                                        i = i + 1
                                    End If
                                Next
                                ' ReDim Preserve keeps element 0 and resizes to the counted
                                ' records. With none counted, ret stays at element 0 only.
                                ReDim Preserve ret(i)
                                i = 0
                                For vHenkanUma = 1 To KeibaInfo.GetMaxKyosoSu
                                    vHenjyoPos = (vHenkanUma - 1) * 12 + 1
                                    vRenban = byte2Int(vByte, vHenjyoPos, 2)
                                    If (vRenban > 0 And vRenban <= KeibaInfo.GetMaxKyosoSu) Then
                                        i = i + 1
                                        ret(i).kaime = byte2str(vByte, vHenjyoPos, 2)
                                        ret(i).kaimeMoji = ret(i).kaime
                                        ' Odds directly follow the 2-byte horse number, as in case
                                        ' 1, so a 4-byte field 0034 gives 3.4.
                                        ret(i).odds = byte2Int(vByte, vHenjyoPos + 2, 4) / 10
                                        If ret(i).odds = 0 Then
                                            ret(i).sortOdds = OddsMax
                                        Else
                                            ret(i).sortOdds = ret(i).odds
                                        End If
                                        ret(i).konyuOdds = byte2Int(vByte, vHenjyoPos + 2, 4) / 10

                                        If ret(i).konyuOdds = 0 Then
                                            ret(i).konyuSortOdds = OddsMax
                                        Else
                                            ret(i).konyuSortOdds = ret(i).konyuOdds
                                        End If

                                        ret(i).haraimodoshiUnit = 0
                                        ret(i).henkanFlg = 0
                                        ' Same single-row rule as case 1. Only the flag column
                                        ' name changes with the bet type.
                                        If dt.Rows.Count = 1 Then
                                            If DBNull2Str(dt.Rows(0)("TokubaraiFlag2")) = "1" Then
                                                ret(i).henkanFlg = 1
                                                ret(i).haraimodoshiUnit = 70
                                            ElseIf DBNull2Str(dt.Rows(0)("HenkanUma" & CInt(ret(i).kaime).ToString())) = "1" Then
                                                ret(i).henkanFlg = 2
                                                ret(i).haraimodoshiUnit = 100
                                            Else
                                                ' Up to five place payouts are checked.
                                                For j = 1 To 5
                                                    ' The first PayFukushoUmaban equal to the key
                                                    ' supplies the payout. Later slots are not read once
                                                    ' one matches.
                                                    If ret(i).kaime = DBNull2Str(dt.Rows(0)("PayFukushoUmaban" & j.ToString)) Then
                                                        ret(i).haraimodoshiUnit = DBNull2Int(dt.Rows(0)("PayFukushoPay" & j.ToString))
                                                        Exit For
                                                    End If
                                                Next
                                            End If
                                        End If
                                    End If
                                Next

                            ' Frame pairs are scanned over a fixed 36 slots rather than
                            ' GetMaxKyosoSu records.
                            Case 3  '枠連
                                vByte = System.Text.Encoding.GetEncoding("shift-jis").GetBytes(vOddsMoji)
                                i = 0
                                For vRenban = 1 To 36
                                    ' 9-byte records: one byte per frame number, then 5 bytes of
                                    ' odds. Record 4 starts at 28. Only the first frame byte is
                                    ' tested for non-zero.
                                    vHenjyoPos = (vRenban - 1) * 9 + 1
                                    ' A one-byte read gives a single digit, which is why frame
                                    ' keys need no padding.
                                    vRenban2 = byte2Int(vByte, vHenjyoPos, 1)
                                    If (vRenban2 > 0) Then
                                        i = i + 1
                                    End If
                                Next
                                ReDim Preserve ret(i)
                                i = 0
                                For vRenban = 1 To 36
                                    vHenjyoPos = (vRenban - 1) * 9 + 1
                                    vRenban2 = byte2Int(vByte, vHenjyoPos, 1)
                                    ' The second frame is read only in the fill pass, because the
                                    ' count test looks at the first frame alone.
                                    vRenban3 = byte2Int(vByte, vHenjyoPos + 1, 1)
                                    If (vRenban2 > 0) Then
                                        i = i + 1
                                        ' The key is the two frame numbers joined without padding,
                                        ' such as "36". Mid reads them back one character each.
                                        ret(i).kaime = vRenban2.ToString & vRenban3.ToString
                                        ret(i).kaimeMoji = Mid(ret(i).kaime, 1, 1) & "=" & Mid(ret(i).kaime, 2, 1)
                                        ' Odds start 2 bytes in, right after the two frame bytes,
                                        ' and span 5 bytes, so 00123 gives 12.3.
                                        ret(i).odds = byte2Int(vByte, vHenjyoPos + 2, 5) / 10

                                        If ret(i).odds = 0 Then
                                            ret(i).sortOdds = OddsMax
                                        Else
                                            ret(i).sortOdds = ret(i).odds
                                        End If

                                        ret(i).konyuOdds = byte2Int(vByte, vHenjyoPos + 2, 5) / 10

                                        If ret(i).konyuOdds = 0 Then
                                            ret(i).konyuSortOdds = OddsMax
                                        Else
                                            ret(i).konyuSortOdds = ret(i).konyuOdds
                                        End If

                                        ret(i).haraimodoshiUnit = 0
                                        ret(i).henkanFlg = 0
                                        If dt.Rows.Count = 1 Then
                                            If DBNull2Str(dt.Rows(0)("TokubaraiFlag3")) = "1" Then
                                                ret(i).henkanFlg = 1
                                                ret(i).haraimodoshiUnit = 70
                                            ElseIf DBNull2Str(dt.Rows(0)("HenkanWaku" & CInt(Mid(ret(i).kaime, 1, 1)).ToString())) = "1" OrElse DBNull2Str(dt.Rows(0)("HenkanWaku" & CInt(Mid(ret(i).kaime, 2, 1)).ToString())) = "1" OrElse (Mid(ret(i).kaime, 1, 1) = Mid(ret(i).kaime, 2, 1) AndAlso DBNull2Str(dt.Rows(0)("HenkanDoWaku" & CInt(Mid(ret(i).kaime, 1, 1)).ToString())) = "1") Then
                                                ret(i).henkanFlg = 2
                                                ret(i).haraimodoshiUnit = 100
                                            Else
                                                For j = 1 To 3
                                                    ' Compared with the unpadded two-digit frame key, so
                                                    ' PayWakurenKumi must hold the same form, such as
                                                    ' "36".
                                                    If ret(i).kaime = DBNull2Str(dt.Rows(0)("PayWakurenKumi" & j.ToString)) Then
                                                        ret(i).haraimodoshiUnit = DBNull2Int(dt.Rows(0)("PayWakurenPay" & j.ToString))
                                                        Exit For
                                                    End If
                                                Next
                                            End If
                                        End If
                                    End If
                                Next

                            ' Horse pairs are scanned over a fixed 153 slots.
                            Case 4  '馬連
                                vByte = System.Text.Encoding.GetEncoding("shift-jis").GetBytes(vOddsMoji)
                                i = 0
                                For vRenban = 1 To 153
                                    ' 13-byte records: two 2-byte horse numbers, then 6 bytes of
                                    ' odds. Record 3 starts at 27.
                                    vHenjyoPos = (vRenban - 1) * 13 + 1
                                    ' Only the first horse number is tested. A slot whose first
                                    ' number is 0 counts as empty and uses no index.
                                    vRenban2 = byte2Int(vByte, vHenjyoPos, 2)
                                    If (vRenban2 > 0) Then
                                        i = i + 1
                                    End If
                                Next
                                ReDim Preserve ret(i)
                                i = 0
                                For vRenban = 1 To 153
                                    vHenjyoPos = (vRenban - 1) * 13 + 1
                                    vRenban2 = byte2Int(vByte, vHenjyoPos, 2)
                                    ' The second horse sits right after the first, 2 bytes on.
                                    vRenban3 = byte2Int(vByte, vHenjyoPos + 2, 2)
                                    If (vRenban2 > 0) Then
                                        i = i + 1
                                        ' Both horses are padded to two digits, so horses 1 and 12
                                        ' give "0112", shown as "01=12". Payout keys are matched
                                        ' against this padded form.
                                        ret(i).kaime = vRenban2.ToString.PadLeft(2, "0") & vRenban3.ToString.PadLeft(2, "0")
                                        ret(i).kaimeMoji = Mid(ret(i).kaime, 1, 2) & "=" & Mid(ret(i).kaime, 3, 2)
                                        ' Odds begin after the 4 bytes of horse numbers and span 6
                                        ' bytes, so 000456 gives 45.6.
                                        ret(i).odds = byte2Int(vByte, vHenjyoPos + 4, 6) / 10

                                        If ret(i).odds = 0 Then
                                            ret(i).sortOdds = OddsMax
                                        Else
                                            ret(i).sortOdds = ret(i).odds
                                        End If

                                        ret(i).konyuOdds = byte2Int(vByte, vHenjyoPos + 4, 6) / 10

                                        If ret(i).konyuOdds = 0 Then
                                            ret(i).konyuSortOdds = OddsMax
                                        Else
                                            ret(i).konyuSortOdds = ret(i).konyuOdds
                                        End If

                                        ret(i).haraimodoshiUnit = 0
                                        ret(i).henkanFlg = 0
                                        If dt.Rows.Count = 1 Then
                                            If DBNull2Str(dt.Rows(0)("TokubaraiFlag4")) = "1" Then
                                                ret(i).henkanFlg = 1
                                                ret(i).haraimodoshiUnit = 70
                                            ElseIf DBNull2Str(dt.Rows(0)("HenkanUma" & CShort(Mid(ret(i).kaime, 1, 2)).ToString())) = "1" OrElse DBNull2Str(dt.Rows(0)("HenkanUma" & CInt(Mid(ret(i).kaime, 3, 2)).ToString())) = "1" Then
                                                ret(i).henkanFlg = 2
                                                ret(i).haraimodoshiUnit = 100
                                            Else
                                                For j = 1 To 3
                                                    ' Matched against PayUmarenKumi in the four-digit
                                                    ' padded form. An unpadded stored value such as
                                                    ' "112" would not match.
                                                    If ret(i).kaime = DBNull2Str(dt.Rows(0)("PayUmarenKumi" & j.ToString)) Then
                                                        ret(i).haraimodoshiUnit = DBNull2Int(dt.Rows(0)("PayUmarenPay" & j.ToString))
                                                        Exit For
                                                    End If
                                                Next
                                            End If
                                        End If
                                    End If
                                Next
                            ' Same pair key as case 4, but with 17-byte records and 5-byte odds.
                            Case 5  'ワイド
                                vByte = System.Text.Encoding.GetEncoding("shift-jis").GetBytes(vOddsMoji)
                                i = 0
                                For vRenban = 1 To 153
                                    ' 17-byte records: two horse numbers, then the 5 bytes of odds
                                    ' read here. Record 2 starts at 18. The other 8 bytes are not
                                    ' read.
                                    vHenjyoPos = (vRenban - 1) * 17 + 1
                                    vRenban2 = byte2Int(vByte, vHenjyoPos, 2)
                                    If (vRenban2 > 0) Then
                                        i = i + 1
                                    End If
                                Next
                                ReDim Preserve ret(i)
                                i = 0
                                For vRenban = 1 To 153
                                    vHenjyoPos = (vRenban - 1) * 17 + 1
                                    vRenban2 = byte2Int(vByte, vHenjyoPos, 2)
                                    vRenban3 = byte2Int(vByte, vHenjyoPos + 2, 2)
                                    If (vRenban2 > 0) Then
                                        i = i + 1
                                        ' Same four-digit key as case 4, so horses 5 and 9 give
                                        ' "0509", shown as "05=09".
                                        ret(i).kaime = vRenban2.ToString.PadLeft(2, "0") & vRenban3.ToString.PadLeft(2, "0")
                                        ret(i).kaimeMoji = Mid(ret(i).kaime, 1, 2) & "=" & Mid(ret(i).kaime, 3, 2)
                                        ' Odds at offset +4, 5 bytes wide, so 00456 gives 45.6.
                                        ret(i).odds = byte2Int(vByte, vHenjyoPos + 4, 5) / 10

                                        If ret(i).odds = 0 Then
                                            ret(i).sortOdds = OddsMax
                                        Else
                                            ret(i).sortOdds = ret(i).odds
                                        End If

                                        ret(i).konyuOdds = byte2Int(vByte, vHenjyoPos + 4, 5) / 10

                                        If ret(i).konyuOdds = 0 Then
                                            ret(i).konyuSortOdds = OddsMax
                                        Else
                                            ret(i).konyuSortOdds = ret(i).konyuOdds
                                        End If
                                        ret(i).haraimodoshiUnit = 0
                                        ret(i).henkanFlg = 0
                                        If dt.Rows.Count = 1 Then
                                            If DBNull2Str(dt.Rows(0)("TokubaraiFlag5")) = "1" Then
                                                ret(i).henkanFlg = 1
                                                ret(i).haraimodoshiUnit = 70
                                            ElseIf DBNull2Str(dt.Rows(0)("HenkanUma" & CInt(Mid(ret(i).kaime, 1, 2)).ToString())) = "1" OrElse DBNull2Str(dt.Rows(0)("HenkanUma" & CInt(Mid(ret(i).kaime, 3, 2)).ToString())) = "1" Then
                                                ret(i).henkanFlg = 2
                                                ret(i).haraimodoshiUnit = 100
                                            Else
                                                ' Up to seven winning pairs are checked for this bet
                                                ' type.
                                                For j = 1 To 7
                                                    ' The first PayWideKumi equal to the key supplies
                                                    ' the payout. Slots after a match are not compared.
                                                    If ret(i).kaime = DBNull2Str(dt.Rows(0)("PayWideKumi" & j.ToString)) Then
                                                        ret(i).haraimodoshiUnit = DBNull2Int(dt.Rows(0)("PayWidePay" & j.ToString))
                                                        Exit For
                                                    End If
                                                Next
                                            End If
                                        End If
                                    End If
                                Next
                            ' Ordered pairs use the 13-byte layout of case 4.
                            Case 6  '馬単
                                vByte = System.Text.Encoding.GetEncoding("shift-jis").GetBytes(vOddsMoji)
                                i = 0
                                For vRenban = 1 To 306
                                    ' Same 13-byte layout as case 4, over 306 slots instead of
                                    ' 153. The display puts "-" between the horses instead of "=".
                                    vHenjyoPos = (vRenban - 1) * 13 + 1
                                    vRenban2 = byte2Int(vByte, vHenjyoPos, 2)
                                    If (vRenban2 > 0) Then
                                        i = i + 1
                                    End If
                                Next
                                ReDim Preserve ret(i)
                                i = 0
                                For vRenban = 1 To 306
                                    vHenjyoPos = (vRenban - 1) * 13 + 1
                                    vRenban2 = byte2Int(vByte, vHenjyoPos, 2)
                                    vRenban3 = byte2Int(vByte, vHenjyoPos + 2, 2)
                                    If (vRenban2 > 0) Then
                                        i = i + 1
                                        ' Order is kept as read, first horse then second, so
                                        ' "0901" and "0109" are separate entries.
                                        ret(i).kaime = vRenban2.ToString.PadLeft(2, "0") & vRenban3.ToString.PadLeft(2, "0")
                                        ret(i).kaimeMoji = Mid(ret(i).kaime, 1, 2) & "-" & Mid(ret(i).kaime, 3, 2)
                                        ret(i).odds = byte2Int(vByte, vHenjyoPos + 4, 6) / 10
                                        If ret(i).odds = 0 Then
                                            ret(i).sortOdds = OddsMax
                                        Else
                                            ret(i).sortOdds = ret(i).odds
                                        End If

                                        ret(i).konyuOdds = byte2Int(vByte, vHenjyoPos + 4, 6) / 10

                                        If ret(i).konyuOdds = 0 Then
                                            ret(i).konyuSortOdds = OddsMax
                                        Else
                                            ret(i).konyuSortOdds = ret(i).konyuOdds
                                        End If

                                        ret(i).haraimodoshiUnit = 0
                                        ret(i).henkanFlg = 0
                                        If dt.Rows.Count = 1 Then
                                            If DBNull2Str(dt.Rows(0)("TokubaraiFlag6")) = "1" Then
                                                ret(i).henkanFlg = 1
                                                ret(i).haraimodoshiUnit = 70
                                            ElseIf DBNull2Str(dt.Rows(0)("HenkanUma" & CInt(Mid(ret(i).kaime, 1, 2)).ToString())) = "1" OrElse DBNull2Str(dt.Rows(0)("HenkanUma" & CInt(Mid(ret(i).kaime, 3, 2)).ToString())) = "1" Then
                                                ret(i).henkanFlg = 2
                                                ret(i).haraimodoshiUnit = 100
                                            Else
                                                ' Up to six listed pairs are checked.
                                                For j = 1 To 6
                                                    ' The compare is order-sensitive, so the pair must
                                                    ' appear in PayUmatanKumi in the same sequence as in
                                                    ' the snapshot record.
                                                    If ret(i).kaime = DBNull2Str(dt.Rows(0)("PayUmatanKumi" & j.ToString)) Then
                                                        ret(i).haraimodoshiUnit = DBNull2Int(dt.Rows(0)("PayUmatanPay" & j.ToString))
                                                        Exit For
                                                    End If
                                                Next
                                            End If
                                        End If
                                    End If
                                Next
                            ' Unordered triples are scanned over a fixed 816 slots.
                            Case 7  '３連複
                                vByte = System.Text.Encoding.GetEncoding("shift-jis").GetBytes(vOddsMoji)
                                i = 0
                                For vRenban = 1 To 816
                                    ' 15-byte records: three 2-byte horse numbers, then 6 bytes of
                                    ' odds. Record 2 starts at 16.
                                    vHenjyoPos = (vRenban - 1) * 15 + 1
                                    vRenban2 = byte2Int(vByte, vHenjyoPos, 2)
                                    If (vRenban2 > 0) Then
                                        i = i + 1
                                    End If
                                Next
                                ReDim Preserve ret(i)
                                i = 0
                                For vRenban = 1 To 816
                                    vHenjyoPos = (vRenban - 1) * 15 + 1
                                    vRenban2 = byte2Int(vByte, vHenjyoPos, 2)
                                    vRenban3 = byte2Int(vByte, vHenjyoPos + 2, 2)
                                    ' The initializer runs on every pass, so vRenban4 holds the
                                    ' current record's third horse, read 4 bytes after the record
                                    ' start.
                                    Dim vRenban4 As Integer = byte2Int(vByte, vHenjyoPos + 4, 2)
                                    If (vRenban2 > 0) Then
                                        i = i + 1
                                        ' A six-digit key from three padded horses. Horses 3, 11
                                        ' and 7 give "031107", shown as "03=11=07".
                                        ret(i).kaime = vRenban2.ToString.PadLeft(2, "0") & vRenban3.ToString.PadLeft(2, "0") & vRenban4.ToString.PadLeft(2, "0")
                                        ret(i).kaimeMoji = Mid(ret(i).kaime, 1, 2) & "=" & Mid(ret(i).kaime, 3, 2) & "=" & Mid(ret(i).kaime, 5, 2)
                                        ' Odds start after the 6 bytes of horse numbers and span 6
                                        ' bytes.
                                        ret(i).odds = byte2Int(vByte, vHenjyoPos + 6, 6) / 10

                                        If ret(i).odds = 0 Then
                                            ret(i).sortOdds = OddsMax
                                        Else
                                            ret(i).sortOdds = ret(i).odds
                                        End If

                                        ret(i).konyuOdds = byte2Int(vByte, vHenjyoPos + 6, 6) / 10

                                        If ret(i).konyuOdds = 0 Then
                                            ret(i).konyuSortOdds = OddsMax
                                        Else
                                            ret(i).konyuSortOdds = ret(i).konyuOdds
                                        End If

                                        ret(i).haraimodoshiUnit = 0
                                        ret(i).henkanFlg = 0
                                        If dt.Rows.Count = 1 Then
                                            If DBNull2Str(dt.Rows(0)("TokubaraiFlag7")) = "1" Then
                                                ret(i).henkanFlg = 1
                                                ret(i).haraimodoshiUnit = 70
                                            ElseIf DBNull2Str(dt.Rows(0)("HenkanUma" & CInt(Mid(ret(i).kaime, 1, 2)).ToString())) = "1" OrElse DBNull2Str(dt.Rows(0)("HenkanUma" & CInt(Mid(ret(i).kaime, 3, 2)).ToString())) = "1" OrElse DBNull2Str(dt.Rows(0)("HenkanUma" & CInt(Mid(ret(i).kaime, 5, 2)).ToString())) = "1" Then
                                                ret(i).henkanFlg = 2
                                                ret(i).haraimodoshiUnit = 100
                                            Else
                                                For j = 1 To 3
                                                    ' Compared as six-digit text, so the stored triple
                                                    ' must list its horses in the same order as the
                                                    ' snapshot record.
                                                    If ret(i).kaime = DBNull2Str(dt.Rows(0)("PaySanrenpukuKumi" & j.ToString)) Then
                                                        ret(i).haraimodoshiUnit = DBNull2Int(dt.Rows(0)("PaySanrenpukuPay" & j.ToString))
                                                        Exit For
                                                    End If
                                                Next
                                            End If
                                        End If
                                    End If
                                Next
                            ' Ordered triples are scanned over a fixed 4896 slots, the longest
                            ' scan in this method.
                            Case 8  '３連単
                                vByte = System.Text.Encoding.GetEncoding("shift-jis").GetBytes(vOddsMoji)
                                i = 0
                                For vRenban = 1 To 4896
                                    ' 17-byte records: three horse numbers, then 7 bytes of odds,
                                    ' the widest field decoded here. Record 2 starts at 18.
                                    vHenjyoPos = (vRenban - 1) * 17 + 1
                                    vRenban2 = byte2Int(vByte, vHenjyoPos, 2)
                                    If (vRenban2 > 0) Then
                                        i = i + 1
                                    End If
                                Next
                                ReDim Preserve ret(i)
                                i = 0
                                For vRenban = 1 To 4896
                                    vHenjyoPos = (vRenban - 1) * 17 + 1
                                    vRenban2 = byte2Int(vByte, vHenjyoPos, 2)
                                    vRenban3 = byte2Int(vByte, vHenjyoPos + 2, 2)
                                    ' As in case 7, the third horse is re-read for each record at
                                    ' offset +4.
                                    Dim vRenban4 As Integer = byte2Int(vByte, vHenjyoPos + 4, 2)
                                    If (vRenban2 > 0) Then
                                        i = i + 1
                                        ' The six-digit key keeps the read order, so the same
                                        ' three horses in a different order give a different
                                        ' entry.
                                        ret(i).kaime = vRenban2.ToString.PadLeft(2, "0") & vRenban3.ToString.PadLeft(2, "0") & vRenban4.ToString.PadLeft(2, "0")
                                        ' Shown with "-" between all three horses, such as
                                        ' "03-11-07".
                                        ret(i).kaimeMoji = Mid(ret(i).kaime, 1, 2) & "-" & Mid(ret(i).kaime, 3, 2) & "-" & Mid(ret(i).kaime, 5, 2)
                                        ' Odds are 7 bytes at offset +6, so 1234567 gives
                                        ' 123456.7.
                                        ret(i).odds = byte2Int(vByte, vHenjyoPos + 6, 7) / 10

                                        If ret(i).odds = 0 Then
                                            ret(i).sortOdds = OddsMax
                                        Else
                                            ret(i).sortOdds = ret(i).odds
                                        End If

                                        ret(i).konyuOdds = byte2Int(vByte, vHenjyoPos + 6, 7) / 10

                                        If ret(i).konyuOdds = 0 Then
                                            ret(i).konyuSortOdds = OddsMax
                                        Else
                                            ret(i).konyuSortOdds = ret(i).konyuOdds
                                        End If

                                        ret(i).haraimodoshiUnit = 0
                                        ret(i).henkanFlg = 0
                                        If dt.Rows.Count = 1 Then
                                            If DBNull2Str(dt.Rows(0)("TokubaraiFlag8")) = "1" Then
                                                ret(i).henkanFlg = 1
                                                ret(i).haraimodoshiUnit = 70
                                            ElseIf DBNull2Str(dt.Rows(0)("HenkanUma" & CInt(Mid(ret(i).kaime, 1, 2)).ToString())) = "1" OrElse DBNull2Str(dt.Rows(0)("HenkanUma" & CInt(Mid(ret(i).kaime, 3, 2)).ToString())) = "1" OrElse DBNull2Str(dt.Rows(0)("HenkanUma" & CInt(Mid(ret(i).kaime, 5, 2)).ToString())) = "1" Then
                                                ret(i).henkanFlg = 2
                                                ret(i).haraimodoshiUnit = 100
                                            Else
                                                ' Up to six listed ordered triples are checked. The
                                                ' first equal key supplies the payout.
                                                For j = 1 To 6
                                                    If ret(i).kaime = DBNull2Str(dt.Rows(0)("PaySanrentanKumi" & j.ToString)) Then
                                                        ret(i).haraimodoshiUnit = DBNull2Int(dt.Rows(0)("PaySanrentanPay" & j.ToString))
                                                        Exit For
                                                    End If
                                                Next
                                            End If
                                        End If
                                    End If
                                Next


                        End Select

                    End Using
                End Using
            End Using

            ' Skipped when an exception is thrown above, so an error leaves the result unsorted.
            ret = KeibaCommander2.OddsCom.GetSortOdds(pSort, ret)
        Catch ex As Exception
            ' Errors are passed to ExceptionProcess and not rethrown. Callers receive an array,
            ' possibly holding only element 0, rather than an exception.
            ExceptionProcess(ex)
        Finally
            ' Assigning the result in Finally returns ret on both paths. After an error that means
            ' whatever had been filled so far, unsorted.
            GetOddsInfo = ret
        End Try
    End Function

    ''' <summary>
    ''' Returns the Odds text of the snapshot with the highest Happyommddjjff for the race and bet
    ''' type. It returns an empty string for no rows, for pKachishiki outside 1 to 8, or after an
    ''' error.
    ''' </summary>
    Public Function GetOddsMoji(ByVal pKaisaibi As String, ByVal pKaijyoNo As String, ByVal pRaceNo As String, ByVal pKachishiki As Integer) As String
        ' The whole body is inside Try, so a connection or query failure is reported through
        ' ExceptionProcess and the caller still gets a string.
        Try
            Dim vOddsMoji As String = ""
            Dim vTableName As String = ""

            ' Maps the bet type to its odds table. GetJKOddsMoji holds the same mapping, so a new
            ' table must be added to both.
            Select Case pKachishiki
                Case 1
                    vTableName = "ODDS_TAN"
                Case 2
                    vTableName = "ODDS_FUKU"
                Case 3
                    vTableName = "ODDS_WAKU"
                Case 4
                    vTableName = "ODDS_2RF"
                Case 5
                    vTableName = "ODDS_WIDE"
                Case 6
                    vTableName = "ODDS_2RT"
                Case 7
                    vTableName = "ODDS_3RF"
                Case 8
                    vTableName = "ODDS_3RT"
            End Select

            ' The table name is joined into the SQL text, so it comes only from the fixed list
            ' above. Caller values go in as parameters.
            If vTableName <> "" Then
                Dim SQL As New System.Text.StringBuilder("")

                SQL.Append("SELECT * FROM ")
                SQL.Append(vTableName)
                SQL.Append(" WHERE Kaisaibi=@kaisaibi")
                SQL.Append(" AND KaijyoNo=@kaijyoNo")
                SQL.Append(" AND RaceNo=@raceNo")
                ' Descending order puts the newest snapshot in row 0, the only row read.
                SQL.Append(" ORDER BY Happyommddjjff DESC")

                Using cn As SQLite.SQLiteConnection = GetConnectDB()
                    Using da As New SQLite.SQLiteDataAdapter(SQL.ToString, cn)
                        da.SelectCommand.Parameters.AddWithValue("@kaisaibi", pKaisaibi)
                        da.SelectCommand.Parameters.AddWithValue("@kaijyoNo", pKaijyoNo)
                        da.SelectCommand.Parameters.AddWithValue("@raceNo", pRaceNo)
                        Using dt As New DataTable
                            da.Fill(dt)
                            ' With no row for the race and bet type, the result is the empty
                            ' string.
                            If dt.Rows.Count < 1 Then
                                vOddsMoji = ""
                            Else
                                ' ToString turns a DBNull Odds cell into an empty string as well.
                                ' The older snapshots, rows 1 onward, are loaded but not read.
                                vOddsMoji = dt.Rows(0)("Odds").ToString
                            End If
                        End Using
                    End Using
                End Using
            End If

            Return vOddsMoji
        Catch ex As Exception
            ExceptionProcess(ex)
            Return ""
        End Try
    End Function

    ''' <summary>
    ''' Lists the race's runners in horse-number order as a 1-based array. With no rows it holds
    ''' only the empty element 0. Win odds and popularity are recomputed only when every stored win
    ''' odds is zero.
    ''' </summary>
    Public Function GetUmaRace(ByVal pKaisaibi As String, ByVal pKaijyoNo As String, ByVal pRaceNo As String) As UmaRaceStruct()

        ' Declared with element 0, so the returned array exists even when the query fails before
        ' the ReDim.
        Dim vUmaRace(0) As UmaRaceStruct
        Dim vDMTime As String
        Dim vDMGosaP As String
        Dim vDMGosaM As String
        Dim vOddsMoji As String = GetJKOddsMoji(pKaisaibi, pKaijyoNo, pRaceNo, 1, Mid(pKaisaibi, 5, 4) & "9999")
        Try
            Dim vZogenFugo As String
            Dim vZogenSa As Integer
            Dim j As Integer = 0

            ' Ordering by Umaban puts the runners in horse-number order. The rank loops below
            ' compare every pair and do not rely on this order.
            Dim SQL As String = "SELECT * " &
                                "From UMA_RACE " &
                                "WHERE kaisaibi=@kaisaibi " &
                                "AND kaijyoNo=@kaijyoNo " &
                                "AND raceNo=@raceNo " &
                                "ORDER BY Umaban ASC"

            Using cn As SQLite.SQLiteConnection = GetConnectDB()
                Using da As New SQLite.SQLiteDataAdapter(SQL.ToString, cn)
                    da.SelectCommand.Parameters.AddWithValue("@kaisaibi", pKaisaibi)
                    da.SelectCommand.Parameters.AddWithValue("@kaijyoNo", pKaijyoNo)
                    da.SelectCommand.Parameters.AddWithValue("@raceNo", pRaceNo)
                    Using dt As New DataTable

                        da.Fill(dt)

                        ' Sized to Rows.Count so index j = i + 1 reaches the last row while
                        ' element 0 stays empty.
                        ReDim vUmaRace(dt.Rows.Count)
                        ' i indexes rows from 0 and j = i + 1 indexes the array, keeping element 0
                        ' empty as in GetOddsInfo.
                        For i = 0 To dt.Rows.Count - 1

                            j = i + 1

                            vDMTime = DBNull2Str(dt.Rows(i)("DMTime"))
                            vDMGosaP = DBNull2Str(dt.Rows(i)("DMGosaP"))
                            vDMGosaM = DBNull2Str(dt.Rows(i)("DMGosaM"))

                            With vUmaRace(j)

                                ' Column names here must match UMA_RACE. A missing column throws,
                                ' which sends control to the Catch with the rows filled so far.
                                .umaban = DBNull2Str(dt.Rows(i)("Umaban"))
                                .wakuban = DBNull2Str(dt.Rows(i)("Wakuban"))
                                .kettoNo = DBNull2Str(dt.Rows(i)("KettoNo"))
                                .bamei = DBNull2Str(dt.Rows(i)("Bamei"))
                                .umaKigoCd = DBNull2Str(dt.Rows(i)("UmaKigoCd"))
                                .sexCd = DBNull2Str(dt.Rows(i)("SexCd"))
                                .hinsyuCd = DBNull2Str(dt.Rows(i)("HinshuCd"))
                                .keiroCd = DBNull2Str(dt.Rows(i)("KeiroCd"))
                                .barei = DBNull2Int(dt.Rows(i)("Barei"))

                                .tozaiCd = DBNull2Str(dt.Rows(i)("TozaiCd"))
                                .chokyoshiCd = DBNull2Str(dt.Rows(i)("ChokyoshiCd"))
                                .chokyoshiRyakusho = DBNull2Str(dt.Rows(i)("ChokyoshiRyakusho"))
                                .banushiCd = DBNull2Str(dt.Rows(i)("BanushiCd"))
                                .banushiName = DBNull2Str(dt.Rows(i)("BanushiName"))
                                .fukushoku = DBNull2Str(dt.Rows(i)("Fukushoku"))
                                ' Divided by 10, so a stored 560 becomes 56.0.
                                .futan = DBNull2Int(dt.Rows(i)("Futan")) / 10
                                .futanBefore = DBNull2Int(dt.Rows(i)("FutanBefore")) / 10
                                .blinker = DBNull2Str(dt.Rows(i)("Blinker"))

                                .kishuCd = DBNull2Str(dt.Rows(i)("KishuCd"))
                                .kishuRyakusho = DBNull2Str(dt.Rows(i)("KishuRyakusho"))
                                .minaraiCd = DBNull2Str(dt.Rows(i)("MinaraiCd"))
                                .minaraiCdBefore = DBNull2Str(dt.Rows(i)("MinaraiCdBefore"))
                                .baTaijyu = DBNull2Int(dt.Rows(i)("BaTaijyu"))

                                vZogenFugo = DBNull2Str(dt.Rows(i)("ZogenFugo"))
                                vZogenSa = DBNull2Int(dt.Rows(i)("ZogenSa"))
                                ' Only "-" makes the change negative. Any other sign text, blank
                                ' included, keeps it positive.
                                If vZogenFugo = "-" Then
                                    .zogenSa = vZogenSa * -1
                                Else
                                    .zogenSa = vZogenSa
                                End If
                                .ijyoCd = DBNull2Str(dt.Rows(i)("IJyoCd"))
                                .nyusenJyuni = DBNull2Int(dt.Rows(i)("NyusenJyuni"))
                                .kakuteiJyuni = DBNull2Int(dt.Rows(i)("KakuteiJyuni"))
                                .dochakuKbn = DBNull2Str(dt.Rows(i)("DochakuKbn"))
                                .dochakuTosu = DBNull2Int(dt.Rows(i)("DochakuTosu"))
                                .sohaTime = DBNull2Str(dt.Rows(i)("SohaTime"))
                                .chakusaCd = DBNull2Str(dt.Rows(i)("ChakusaCd"))
                                .chakusaCdP = DBNull2Str(dt.Rows(i)("ChakusaCdP"))
                                .chakusaCdPP = DBNull2Str(dt.Rows(i)("ChakusaCdPP"))
                                .jyuni1c = DBNull2Str(dt.Rows(i)("Jyuni1c"))
                                .jyuni2c = DBNull2Str(dt.Rows(i)("Jyuni2c"))
                                .jyuni3c = DBNull2Str(dt.Rows(i)("Jyuni3c"))
                                .jyuni4c = DBNull2Str(dt.Rows(i)("Jyuni4c"))

                                ' Divided by 10. A zero here is what lets the snapshot odds below
                                ' replace the stored values.
                                .oddsTan = DBNull2Int(dt.Rows(i)("OddsTan")) / 10
                                ' Taken as stored. It is replaced below only together with
                                ' oddsTan.
                                .oddsTanNinki = DBNull2Int(dt.Rows(i)("OddsTanNinki"))

                                .honshokin = DBNull2Int(dt.Rows(i)("Honshokin"))
                                .fukashokin = DBNull2Int(dt.Rows(i)("Fukashokin"))
                                ' Stored tenths of a second, so 345 gives 34.5. ato3HaronTime
                                ' below is scaled the same way.
                                .ato4HaronTime = DBNull2Int(dt.Rows(i)("Ato4HaronTime")) / 10
                                .ato3HaronTime = DBNull2Int(dt.Rows(i)("Ato3HaronTime")) / 10

                                .recordKoshinKbn = DBNull2Str(dt.Rows(i)("RecordKoshinKbn"))
                                .dMKbn = DBNull2Str(dt.Rows(i)("DMKbn"))
                                .dMTime = DBNull2Str(dt.Rows(i)("DMTime"))
                                .dMGosaP = DBNull2Str(dt.Rows(i)("DMGosaP"))
                                .dMGosaM = DBNull2Str(dt.Rows(i)("DMGosaM"))

                                ' Packs one minute digit, two second digits and two hundredths
                                ' digits. "12345" gives 1 * 60 + 23 + 0.45 = 83.45 seconds.
                                .dMTimeByo = (str2Int(Mid(.dMTime, 1, 1)) * 60) + str2Int(Mid(.dMTime, 2, 2)) + (str2Int(Mid(.dMTime, 4, 2)) * 0.01)
                                ' The margin is two second digits and two hundredths digits, here
                                ' subtracted: "0123" is 1.23, so 83.45 - 1.23 = 82.22.
                                .dMGosaPByo = .dMTimeByo - CDec(str2Int(Mid(.dMGosaP, 1, 2)) + (str2Int(Mid(.dMGosaP, 3, 2)) * 0.01))
                                ' The same margin form is added here: 83.45 + 1.23 = 84.68.
                                .dMGosaMByo = .dMTimeByo + CDec(str2Int(Mid(.dMGosaM, 1, 2)) + (str2Int(Mid(.dMGosaM, 3, 2)) * 0.01))

                                .dMJyuni = DBNull2Int(dt.Rows(i)("DMJyuni"))
                                .kyakushitsuKbn = DBNull2Str(dt.Rows(i)("KyakushitsuKbn"))

                            End With
                        Next
                    End Using
                End Using
            End Using

            'オッズを設定
            Dim vFlg As Integer = 1
            ' vFlg stays 1 only when every stored win odds is zero, or there are no runners. A
            ' single non-zero value keeps all stored odds and popularity ranks as they are.
            For ii = 1 To UBound(vUmaRace)
                If vUmaRace(ii).oddsTan <> 0 Then
                    vFlg = 0
                    Exit For
                End If
            Next
            ' The newest snapshot. This replaces the value set before the Try.
            vOddsMoji = GetOddsMoji(pKaisaibi, pKaijyoNo, pRaceNo, 1)
            If vFlg = 1 Then
                For ii = 1 To UBound(vUmaRace)
                    ' GetOddsValue takes the bet type, the horse number text and the snapshot. Its
                    ' result replaces the stored win odds for every runner.
                    vUmaRace(ii).oddsTan = KeibaCommander2.OddsCom.GetOddsValue(1, vUmaRace(ii).umaban, vOddsMoji)
                Next
                For ii = 1 To UBound(vUmaRace)
                    ' Popularity is 1 plus the number of other runners with lower non-zero odds,
                    ' so ties share a rank. Odds 2.0, 3.5, 3.5, 8.0 give ranks 1, 2, 2, 4.
                    Dim vNinki As Integer = 1
                    If vUmaRace(ii).oddsTan <> 0 Then
                        For j = 1 To UBound(vUmaRace)
                            If ii <> j Then
                                ' Strictly greater, so runners with equal odds do not count each
                                ' other. This is how a tie shares one rank.
                                If vUmaRace(ii).oddsTan > vUmaRace(j).oddsTan AndAlso vUmaRace(j).oddsTan <> 0 Then
                                    vNinki += 1
                                End If
                            End If
                        Next
                    Else
                        ' Runners with zero odds rank after every priced runner. With three priced
                        ' and one at zero, the zero runner gets 4, and all zero runners share that
                        ' rank.
                        For j = 1 To UBound(vUmaRace)
                            If ii <> j Then
                                If vUmaRace(j).oddsTan <> 0 Then
                                    vNinki += 1
                                End If
                            End If
                        Next
                    End If

                    ' Written once all comparisons for this runner are done. The comparisons read
                    ' only oddsTan, so updating ranks in place does not change the ranks of later
                    ' runners.
                    vUmaRace(ii).oddsTanNinki = vNinki
                Next
            End If

            ' Place odds are always overwritten from the newest snapshot, unlike win odds.
            vOddsMoji = GetOddsMoji(pKaisaibi, pKaijyoNo, pRaceNo, 2)
            For ii = 1 To UBound(vUmaRace)
                ' Runs whether or not win odds were replaced, and after the win loops. An error
                ' here therefore leaves the win odds and ranks already set.
                vUmaRace(ii).oddsFuku = KeibaCommander2.OddsCom.GetOddsValue(2, vUmaRace(ii).umaban, vOddsMoji)
            Next

        Catch ex As Exception
            ' The array is still returned, holding whatever rows were filled before the error.
            ExceptionProcess(ex)
        End Try
        ' Returned after the Try. The caller receives the row count plus one elements, or only
        ' element 0 if the query failed before the ReDim.
        Return vUmaRace

    End Function

    ''' <summary>
    ''' Like GetOddsMoji, but takes the newest snapshot whose Happyommddjjff is strictly below
    ''' pMMDDJJFF.
    ''' </summary>
    Public Function GetJKOddsMoji(ByVal pKaisaibi As String, ByVal pKaijyoNo As String, ByVal pRaceNo As String, ByVal pKachishiki As Integer, ByVal pMMDDJJFF As String) As String
        ' Same structure and error handling as GetOddsMoji. A failure returns the empty string
        ' after ExceptionProcess.
        Try
            Dim vOddsMoji As String = ""
            Dim vTableName As String = ""

            ' Same bet-type-to-table mapping as GetOddsMoji. Any other value leaves the table name
            ' empty, and no query runs.
            Select Case pKachishiki
                Case 1
                    vTableName = "ODDS_TAN"
                Case 2
                    vTableName = "ODDS_FUKU"
                Case 3
                    vTableName = "ODDS_WAKU"
                Case 4
                    vTableName = "ODDS_2RF"
                Case 5
                    vTableName = "ODDS_WIDE"
                Case 6
                    vTableName = "ODDS_2RT"
                Case 7
                    vTableName = "ODDS_3RF"
                Case 8
                    vTableName = "ODDS_3RT"
            End Select

            If vTableName <> "" Then
                Dim SQL As New System.Text.StringBuilder("")

                SQL.Append("SELECT * FROM ")
                SQL.Append(vTableName)
                SQL.Append(" WHERE Kaisaibi=@kaisaibi")
                SQL.Append(" AND KaijyoNo=@kaijyoNo")
                SQL.Append(" AND RaceNo=@raceNo")
                ' Strict less-than, so a snapshot whose key equals pMMDDJJFF is excluded. This is
                ' the only filter that differs from GetOddsMoji.
                SQL.Append(" AND happyommddjjff<@happyommddjjff")
                SQL.Append(" ORDER BY Happyommddjjff DESC")

                Using cn As SQLite.SQLiteConnection = GetConnectDB()
                    Using da As New SQLite.SQLiteDataAdapter(SQL.ToString, cn)
                        da.SelectCommand.Parameters.AddWithValue("@kaisaibi", pKaisaibi)
                        da.SelectCommand.Parameters.AddWithValue("@kaijyoNo", pKaijyoNo)
                        da.SelectCommand.Parameters.AddWithValue("@raceNo", pRaceNo)
                        ' The cut-off is bound as a parameter like the race keys, so caller text
                        ' never enters the SQL string.
                        da.SelectCommand.Parameters.AddWithValue("@happyommddjjff", pMMDDJJFF)
                        Using dt As New DataTable
                            da.Fill(dt)
                            If dt.Rows.Count < 1 Then
                                vOddsMoji = ""
                            Else
                                ' Row 0 is the newest snapshot below the cut-off. Any later rows
                                ' are older and are not read.
                                vOddsMoji = dt.Rows(0)("Odds").ToString
                            End If
                        End Using
                    End Using
                End Using
            End If

            Return vOddsMoji
        Catch ex As Exception
            ExceptionProcess(ex)
            Return ""
        End Try
    End Function

End Class
