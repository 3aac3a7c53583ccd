' Shows one race, picked by _Kaisaibi, _KaijyoNo and _RaceNo, and manages the _Kaime rows stored
' for that race. ReadRaceInfo fills the header grid from the RACE table, then loads runners, odds,
' _Kaime and payouts. Each button or dialog that changes _Kaime follows the same sequence:
' KaimeRecord writes the whole array to the KAIME table, GetKaime reloads it,
' KaimeCom.GetSortKaime re-sorts it by _KaimeSort, KaimeSet redraws it, and KaimeTotalSet
' recomputes the totals row. All arrays here are 1-based: index 0 is unused, and a UBound of 0
' means the array is empty.
Partial Friend Class KeibaRaceCardForm
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Rebuilds the whole display for the current race. The header is filled only when the RACE row
    ''' is found, but the runners, odds, _Kaime and payouts further down are loaded either way. Any
    ''' exception goes to ExceptionProcess and skips the rest of the loading.
    ''' </summary>
    Private Sub ReadRaceInfo()

        Try
            ' The race shown may have changed: runners and payouts of the one before go first.
            ClearC1FlexGridRaceCard(1)
            ClearC1FlexGridHaraimodoshi()

            Dim SQL As New System.Text.StringBuilder("")
            Dim DataKbn As String

            SQL.Append("SELECT * FROM RACE WHERE Kaisaibi=@Kaisaibi")
            SQL.Append(" AND KaijyoNo= @KaijyoNo")
            SQL.Append(" AND RaceNo=@RaceNo")

            ' The connection is opened once here and is reused by the second adapter for the
            ' start-time lookup.
            Using cn As SQLite.SQLiteConnection = DBManager.GetConnectDB()
                Using da As New SQLite.SQLiteDataAdapter(SQL.ToString(), cn)
                    da.SelectCommand.Parameters.AddWithValue("@Kaisaibi", _Kaisaibi)
                    da.SelectCommand.Parameters.AddWithValue("@KaijyoNo", _KaijyoNo)
                    da.SelectCommand.Parameters.AddWithValue("@RaceNo", _RaceNo)
                    Using dt As New DataTable
                        da.Fill(dt)
                        ' Only exactly one row counts as found. Zero rows or duplicate rows show
                        ' the message and leave the header fields with their old values.
                        If dt.Rows.Count() = 1 Then

                            '発走時刻
                            SQL.Clear()
                            SQL.Append("SELECT * FROM HASSOU_TIME_CHANGE WHERE Kaisaibi=@Kaisaibi")
                            SQL.Append(" AND KaijyoNo= @KaijyoNo")
                            SQL.Append(" AND RaceNo=@RaceNo")

                            Using da2 As New SQLite.SQLiteDataAdapter(SQL.ToString(), cn)
                                da2.SelectCommand.Parameters.AddWithValue("@Kaisaibi", _Kaisaibi)
                                da2.SelectCommand.Parameters.AddWithValue("@KaijyoNo", _KaijyoNo)
                                da2.SelectCommand.Parameters.AddWithValue("@RaceNo", _RaceNo)
                                Using dt2 As New DataTable
                                    da2.Fill(dt2)
                                    ' A single HASSOU_TIME_CHANGE row overrides the scheduled
                                    ' time. Its hour and minute columns are joined as strings, so
                                    ' "15" and "40" become "1540", the same HHMM shape as
                                    ' HassoTime.
                                    If dt2.Rows.Count() = 1 Then
                                        _ShussoTime = TypeChangeCom.DBNull2Str(dt2.Rows.Item(0)("AtoJi")) & TypeChangeCom.DBNull2Str(dt2.Rows.Item(0)("AtoFun"))
                                    Else
                                        _ShussoTime = TypeChangeCom.DBNull2Str(dt.Rows.Item(0)("HassoTime"))
                                    End If
                                End Using
                            End Using

                            'データ区分
                            DataKbn = TypeChangeCom.DBNull2Str(dt.Rows.Item(0)("DataKbn"))
                            ' A DataKbn of "9" is the only value that sets _ChushiFlg to 1. Every
                            ' other value, including an empty one from DBNull, gives 0.
                            If DataKbn = "9" Then
                                _ChushiFlg = 1
                            Else
                                _ChushiFlg = 0
                            End If

                            '電話投票締切時刻
                            _Denwashimekiri = KeibaInfo.GetDeadLineHHMM(_ShussoTime)
                            ' _Kaisaibi is read as yyyyMMdd and the HHMM times are split into
                            ' hours and minutes; for example "1540" becomes "15:40". If either
                            ' string is malformed, CDate throws and control jumps to the Catch, so
                            ' nothing below is loaded.
                            _DenwaShimekiriDateTime = CDate(Mid(_Kaisaibi, 1, 4) & "/" & Mid(_Kaisaibi, 5, 2) & "/" & Mid(_Kaisaibi, 7, 2) & " " & Mid(_Denwashimekiri, 1, 2) & ":" & Mid(_Denwashimekiri, 3, 2))
                            _ShussoDateTime = CDate(Mid(_Kaisaibi, 1, 4) & "/" & Mid(_Kaisaibi, 5, 2) & "/" & Mid(_Kaisaibi, 7, 2) & " " & Mid(_ShussoTime, 1, 2) & ":" & Mid(_ShussoTime, 3, 2))
                            '出走頭数
                            Dim TorokuTosu As Integer = TypeChangeCom.DBNull2Int(dt.Rows.Item(0)("TorokuTosu"))
                            Dim ShussoTosu As Integer = TypeChangeCom.DBNull2Int(dt.Rows.Item(0)("ShussoTosu"))
                            Dim SyussoTosu As Integer
                            ' A ShussoTosu of 0 is treated as not yet known, and the count falls
                            ' back to TorokuTosu.
                            If ShussoTosu = 0 Then
                                SyussoTosu = TorokuTosu
                            Else
                                SyussoTosu = ShussoTosu
                            End If

                            'レース情報
                            Dim strGradeCD As String
                            Dim strKyosoMeiRyakusho10 As String
                            Dim strKyosoJyokenCDSaijyakunen As String
                            Dim strTrackCD As String
                            Dim strKyosoShubetuCD As String
                            Dim strJyuryoShubetsuCD As String
                            Dim strJyuryoShubetsuName As String
                            Dim strKyosoKigoCD As String
                            Dim SyubetuJyoken As String
                            strGradeCD = TypeChangeCom.DBNull2Str(dt.Rows.Item(0)("GradeCD"))
                            strKyosoMeiRyakusho10 = TypeChangeCom.DBNull2Str(dt.Rows.Item(0)("KyosoMeiRyakusho10"))
                            strKyosoJyokenCDSaijyakunen = TypeChangeCom.DBNull2Str(dt.Rows.Item(0)("KyosoJyokenCDSaijyakunen"))
                            _Kyori = TypeChangeCom.DBNull2Str(dt.Rows.Item(0)("Kyori"))
                            strTrackCD = TypeChangeCom.DBNull2Str(dt.Rows.Item(0)("TrackCD"))
                            _TrackShubetsuCD = KeibaInfo.GetTrackShubetsuCd(strTrackCD)
                            _TrackShubetsuName = KeibaInfo.GetTrackShubetsuName(strTrackCD)
                            strKyosoShubetuCD = TypeChangeCom.DBNull2Str(dt.Rows.Item(0)("KyosoShubetuCD"))
                            strJyuryoShubetsuCD = TypeChangeCom.DBNull2Str(dt.Rows.Item(0)("JyuryoShubetsuCD"))
                            strJyuryoShubetsuName = KeibaInfo.GetJyuryoName(strJyuryoShubetsuCD)
                            strKyosoKigoCD = TypeChangeCom.DBNull2Str(dt.Rows.Item(0)("KyosoKigoCD"))
                            SyubetuJyoken = ""
                            ' The abbreviated race name is put in front only when it is non-empty,
                            ' so the text never starts with a stray space. Both branches end with
                            ' the track name followed by the distance and "m".
                            If strKyosoMeiRyakusho10 <> "" Then
                                SyubetuJyoken = strKyosoMeiRyakusho10 & " " & KeibaInfo.GetSyubetuName2(strKyosoShubetuCD) & " " & KeibaInfo.GetJyokenName3(strKyosoJyokenCDSaijyakunen) & " " & KeibaInfo.GetJyuryoName(TypeChangeCom.DBNull2Str(dt.Rows.Item(0)("JyuryoShubetsuCD"))) & " " & _TrackShubetsuName & _Kyori & "m"
                            Else
                                SyubetuJyoken = KeibaInfo.GetSyubetuName2(strKyosoShubetuCD) & " " & KeibaInfo.GetJyokenName3(strKyosoJyokenCDSaijyakunen) & " " & KeibaInfo.GetJyuryoName(TypeChangeCom.DBNull2Str(dt.Rows.Item(0)("JyuryoShubetsuCD"))) & " " & _TrackShubetsuName & _Kyori & "m"
                            End If

                            'レース情報表示
                            C1FlexGridRaceInfo1.Item(0, 0) = _KaijyoNo & ":" & KeibaInfo.GetKaijyoName(_KaijyoNo)
                            C1FlexGridRaceInfo1.SetCellStyle(0, 0, "Big.NormalBtn")
                            ' StrConv with VbStrConv.Wide turns the date into full-width
                            ' characters to match the large cell style.
                            C1FlexGridRaceInfo1.Item(0, 1) = StrConv(Mid(_Kaisaibi, 1, 4) & "年" & Mid(_Kaisaibi, 5, 2) & "月" & Mid(_Kaisaibi, 7, 2) & "日", VbStrConv.Wide, 0)
                            C1FlexGridRaceInfo1.SetCellStyle(0, 1, "Big.Output.Center.White.Black")
                            ' CInt drops leading zeros from _RaceNo, so a value of "05" is shown
                            ' as "5R".
                            C1FlexGridRaceInfo1.Item(0, 2) = CInt(_RaceNo).ToString & "R"
                            C1FlexGridRaceInfo1.SetCellStyle(0, 2, "Big.Output.Center.White.Black")
                            C1FlexGridRaceInfo1.Item(0, 3) = KeibaInfo.GetGradeNameCompact(strGradeCD)
                            C1FlexGridRaceInfo1.SetCellStyle(0, 3, "Big.Output.Center.White.Black")
                            C1FlexGridRaceInfo1.Item(0, 4) = SyubetuJyoken
                            C1FlexGridRaceInfo1.SetCellStyle(0, 4, "Big.Output.Left.White.Black")
                            C1FlexGridRaceInfo1.Item(0, 5) = SyussoTosu & "頭"
                            C1FlexGridRaceInfo1.SetCellStyle(0, 5, "Big.Output.Center.White.Black")
                            ' The two time cells are placed at the column indexes held in
                            ' _ColIndex1 and _ColIndex3, not at fixed positions, and they get no
                            ' style call here.
                            C1FlexGridRaceInfo1.Item(0, _ColIndex1) = StrConv("電話投票締切 " & Mid(_Denwashimekiri, 1, 2) & ":" & Mid(_Denwashimekiri, 3, 2), VbStrConv.Wide, 0)
                            C1FlexGridRaceInfo1.Item(0, _ColIndex3) = StrConv("発走予定 " & Mid(_ShussoTime, 1, 2) & ":" & Mid(_ShussoTime, 3, 2), VbStrConv.Wide, 0)

                            'レースカウントダウンサウンドファイル
                            _TimeAlertSound1 = CInt(RegistryCom.GetCurrentUserRegistry(REG_ENV_SUBKEY, "TimeAlertSound1", "0"))
                            _TimeAlertSound2 = CInt(RegistryCom.GetCurrentUserRegistry(REG_ENV_SUBKEY, "TimeAlertSound2", "0"))

                            '発走時刻色
                            SetTimeColor()
                        Else
                            MessageBox.Show("レース情報がありません", APP_TITLE, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                        End If
                    End Using
                End Using
            End Using

            ' _UmaRaceKekka starts as a clone, so that sorting it does not reorder _UmaRace.
            ' UmaRaceSet(1) runs before the sort, and the work array is sized to match so the
            ' merge sort can cover indexes 1 to UBound.
            _UmaRace = DBAccess.GetUmaRace(_Kaisaibi, _KaijyoNo, _RaceNo)
            _UmaRaceKekka = _UmaRace.Clone
            UmaRaceSet(1)
            Dim UmaRaceWork(UBound(_UmaRaceKekka)) As DBAccess.UmaRaceStruct
            UmaRaceMergeSortKekka(_UmaRaceKekka, UmaRaceWork, 1, UBound(_UmaRaceKekka))
            Dim KachiShikiSyurui As Integer
            KachiShikiSyurui = GetOddsKachishiki()
            ' Odds are read only when an odds sort is selected and GetOddsKachishiki returns a
            ' nonzero type. Otherwise _Odds keeps whatever it held for the previous race.
            If _OddsSort <> 0 And KachiShikiSyurui <> 0 Then
                'オッズ情報読込み
                ReDim _Odds(0)
                _Odds = DBAccess.GetOddsInfo(_Kaisaibi, _KaijyoNo, _RaceNo, KachiShikiSyurui, _OddsSort)
                'オッズ等表示
                SetOdds()
            End If
            ' The odds text is refreshed for every type from 1 to 8, whatever the odds sort
            ' setting is.
            For kachishiki As Integer = 1 To 8
                _OddsMoji(kachishiki) = DBAccess.GetOddsMoji(_Kaisaibi, _KaijyoNo, _RaceNo, kachishiki)
            Next

            '買い目情報読込み
            _Kaime = GetKaime(_Kaisaibi, _KaijyoNo, _RaceNo)
            _Kaime = KaimeCom.GetSortKaime(_KaimeSort, _Kaime)
            '買い目情報表示
            KaimeSet()
            '買い目合計設定
            KaimeTotalSet()
            '払戻金取得
            HaraimodoshiSet(_Kaisaibi, _KaijyoNo, _RaceNo)

        Catch ex As Exception
            ExceptionProcess(ex)
        End Try
    End Sub

    ''' <summary>
    ''' The dialog opens with the row's current konyuKin. Only when it returns OK is the new amount
    ''' written into the array, saved for the whole race, and then reloaded and re-sorted so the
    ''' grid shows the stored state. RowIndex must be a valid 1-based index into _Kaime.
    ''' </summary>
    Private Sub KonyuKinChange(ByVal RowIndex As Integer)
        Try
            Using KonyuKinChangeForm As New KonyuKinChangeForm(_Kaime(RowIndex).konyuKin)
                If KonyuKinChangeForm.ShowDialog(Me) = DialogResult.OK Then
                    _Kaime(RowIndex).konyuKin = KonyuKinChangeForm.GetKonyuKin
                    '買い目登録
                    KaimeRecord()
                    _Kaime = GetKaime(_Kaisaibi, _KaijyoNo, _RaceNo)
                    _Kaime = KaimeCom.GetSortKaime(_KaimeSort, _Kaime)
                    KaimeSet()
                    '買い目合計設定
                    KaimeTotalSet()
                End If
            End Using
        Catch ex As Exception
            ExceptionProcess(ex)
        End Try
    End Sub

    ''' <summary>
    ''' Fills the totals row: the count, three return rates, the stake, the payout and the balance.
    ''' A return rate is 1 divided by the sum of the inverse odds, times 100. For example, odds of
    ''' 2.0 and 4.0 give 0.5 + 0.25 = 0.75, and 1 / 0.75 × 100 shows as "133 ％". Rows whose odds are
    ''' 0 are left out of the sum.
    ''' </summary>
    Private Sub KaimeTotalSet()

        Dim Toshikin As Integer = 0
        Dim HaraimodoshiKin As Integer = 0
        Dim GokeiChoseimaeOdds As Decimal = 0
        Dim GokeiChoseiatoOdds As Decimal = 0
        Dim GokeiOdds As Decimal = 0
        Dim Hyousu As Integer = 0

        Try

            ' With no rows, Exit Try still runs the Finally, so the grid shows "0 点", "0 ％" and "0
            ' 円" and never keeps the previous race's totals.
            If UBound(_Kaime) = 0 Then Exit Try

            For i As Integer = 1 To UBound(_Kaime)
                Hyousu += 1
                If _Kaime(i).choseimaeKonyuOdds <> 0 Then GokeiChoseimaeOdds += (1 / _Kaime(i).choseimaeKonyuOdds)
                If _Kaime(i).choseiatoKonyuOdds <> 0 Then GokeiChoseiatoOdds += (1 / _Kaime(i).choseiatoKonyuOdds)
                If _Kaime(i).odds <> 0 Then GokeiOdds += (1 / _Kaime(i).odds)
                Toshikin += _Kaime(i).konyuKin
                HaraimodoshiKin += _Kaime(i).haraimodoshiKin
            Next

        Catch ex As Exception
            ExceptionProcess(ex)
        Finally
            C1FlexGridKaimeHyoTotal.Item(1, 0) = Hyousu.ToString("#,0") & " 点"
            If GokeiChoseimaeOdds <> 0 Then
                C1FlexGridKaimeHyoTotal.Item(1, 1) = ((1 / GokeiChoseimaeOdds) * 100).ToString("0") & " ％"
            Else
                C1FlexGridKaimeHyoTotal.Item(1, 1) = "0 ％"
            End If
            If GokeiChoseiatoOdds <> 0 Then
                C1FlexGridKaimeHyoTotal.Item(1, 2) = ((1 / GokeiChoseiatoOdds) * 100).ToString("0") & " ％"
            Else
                C1FlexGridKaimeHyoTotal.Item(1, 2) = "0 ％"
            End If
            If GokeiOdds <> 0 Then
                C1FlexGridKaimeHyoTotal.Item(1, 3) = ((1 / GokeiOdds) * 100).ToString("0") & " ％"
            Else
                C1FlexGridKaimeHyoTotal.Item(1, 3) = "0 ％"
            End If
            C1FlexGridKaimeHyoTotal.Item(1, 4) = Toshikin.ToString("#,0") & " 円"
            C1FlexGridKaimeHyoTotal.Item(1, 5) = HaraimodoshiKin.ToString("#,0") & " 円"
            ' The balance is payout minus stake; for example, 1,500 − 2,000 shows as "-500 円".
            C1FlexGridKaimeHyoTotal.Item(1, 6) = (HaraimodoshiKin - Toshikin).ToString("#,0") & " 円"
        End Try
    End Sub

    ''' <summary>
    ''' Replaces all KAIME rows for the race with the current contents of _Kaime: it deletes them,
    ''' then inserts one row per element, inside a single transaction. NoId is taken from the array
    ''' position, so the saved order is the array's order at the time of the call. haraimodoshiKin,
    ''' odds and oddsHendo are not stored.
    ''' </summary>
    Private Sub KaimeRecord()

        Try

            Dim i As Integer
            Dim NoId As Integer
            Dim Kachishiki As String = ""
            Dim Kaime As String = ""
            Dim ChoseimaeKonyuOdds As Decimal
            Dim ChoseiatoKonyuOdds As Decimal
            Dim Konyukin As Integer
            Dim SQL As New System.Text.StringBuilder("")

            Using cn As SQLite.SQLiteConnection = DBManager.GetConnectDB()

                ' The delete and the inserts commit together. If any statement fails, the message
                ' is shown and the rollback leaves the earlier rows in place.
                Using tran As SQLite.SQLiteTransaction = cn.BeginTransaction()
                    Try
                        Using cm As SQLite.SQLiteCommand = cn.CreateCommand

                            SQL.Clear()
                            SQL.Append("DELETE FROM KAIME WHERE Kaisaibi=@Kaisaibi")
                            SQL.Append(" AND KaijyoNo=@KaijyoNo")
                            SQL.Append(" AND RaceNo=@RaceNo")
                            cm.CommandText = SQL.ToString()
                            cm.Parameters.Clear()
                            cm.Parameters.AddWithValue("@Kaisaibi", _Kaisaibi)
                            cm.Parameters.AddWithValue("@KaijyoNo", _KaijyoNo)
                            cm.Parameters.AddWithValue("@RaceNo", _RaceNo)
                            cm.ExecuteNonQuery()

                            ' With an empty array the loop does nothing, so after the commit the
                            ' race has no KAIME rows.
                            For i = 1 To UBound(_Kaime)
                                NoId = i
                                Kachishiki = _Kaime(i).kachishiki.ToString
                                Kaime = _Kaime(i).kaime
                                ChoseimaeKonyuOdds = _Kaime(i).choseimaeKonyuOdds
                                ChoseiatoKonyuOdds = _Kaime(i).choseiatoKonyuOdds
                                ' konyuKin is stored in the Toshikin column.
                                Konyukin = _Kaime(i).konyuKin
                                SQL.Clear()
                                SQL.Append("INSERT INTO KAIME (Kaisaibi,KaijyoNo,RaceNo,NoId,Kachishiki,Kaime,ChoseimaeKonyuOdds,ChoseiatoKonyuOdds,Toshikin) VALUES(@Kaisaibi,@KaijyoNo,@RaceNo,")
                                SQL.Append(NoId)
                                SQL.Append(",@Kachishiki,@Kaime,")
                                SQL.Append(ChoseimaeKonyuOdds)
                                SQL.Append(",")
                                SQL.Append(ChoseiatoKonyuOdds)
                                SQL.Append(",")
                                SQL.Append(Konyukin)
                                SQL.Append(")")
                                cm.CommandText = SQL.ToString()
                                cm.Parameters.Clear()
                                cm.Parameters.AddWithValue("@Kaisaibi", _Kaisaibi)
                                cm.Parameters.AddWithValue("@KaijyoNo", _KaijyoNo)
                                cm.Parameters.AddWithValue("@RaceNo", _RaceNo)
                                cm.Parameters.AddWithValue("@Kachishiki", Kachishiki)
                                cm.Parameters.AddWithValue("@Kaime", Kaime)
                                cm.ExecuteNonQuery()
                            Next
                        End Using
                        tran.Commit()
                    Catch EX As Exception
                        AppMsgBox.MsgBox(EX.Message, MsgBoxStyle.OkOnly, Nothing)
                        tran.Rollback()
                    End Try
                End Using
            End Using

        Catch ex As Exception
            ExceptionProcess(ex)
        End Try

    End Sub

    ''' <summary>
    ''' Reloads the whole race display when the other form closes, so changes made there show up
    ''' here.
    ''' </summary>
    Private Sub UmaRaceForm_Closed(sender As Object, e As EventArgs)
        ReadRaceInfo()
    End Sub

    ''' <summary>
    ''' Adds the rows returned by KaimeAddForm, saves and reloads them, and then offers the amount
    ''' distribution for all rows, not only the new ones.
    ''' </summary>
    Private Sub BtnKaimeAdd_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtnKaimeAdd.Click

        Dim Addkaime() As KeibaCom.KaimeCom.KaimeStruct
        Using KaimeAddForm As New KaimeAddForm(_Kaisaibi, _KaijyoNo, _RaceNo)

            '買い目クリアボタンクリックイベントを追加
            AddHandler KaimeAddForm.BtnKaimeClear.Click, AddressOf KaimeClear

            If KaimeAddForm.ShowDialog(Me) = DialogResult.OK Then
                '追加された買い目を取得
                Addkaime = KaimeAddForm.GetAddkaime()
                '買い目情報に追加された買い目を加える
                Dim i As Integer
                ' New rows are appended after the existing ones. For example, with 3 existing rows
                ' and 2 added, the array is resized to 5 and the new rows go into indexes 4 and 5.
                i = UBound(_Kaime)
                ReDim Preserve _Kaime(i + UBound(Addkaime))
                For j As Integer = 1 To UBound(Addkaime)
                    i += 1
                    _Kaime(i) = Addkaime(j)
                Next
                '買い目記録
                KaimeRecord()
                '買い目再読込み
                _Kaime = GetKaime(_Kaisaibi, _KaijyoNo, _RaceNo)
                _Kaime = KaimeCom.GetSortKaime(_KaimeSort, _Kaime)
                '買い目表示
                KaimeSet()
                '買い目合計設定
                KaimeTotalSet()
                ' The distribution dialog is offered only when the reload returned at least one
                ' row.
                If UBound(_Kaime) <> 0 Then
                    '金額配分
                    Using ShikinHaibunForm As New ShikinHaibunForm()
                        If ShikinHaibunForm.ShowDialog(Me) = DialogResult.OK Then
                            '発売前オッズ更新
                            For j As Integer = 1 To UBound(_Kaime)
                                ' Takes a snapshot of the current odds as the pre-adjustment odds,
                                ' and scales it by the percentage for the row's kachishiki. For
                                ' example, odds of 10.0 with a percentage of 80 give 8.0.
                                ' oddsHendo is reset to "-". This happens before KaimeShikinHaibun
                                ' so that the array it receives already carries these values.
                                _Kaime(j).choseimaeKonyuOdds = _Kaime(j).odds
                                _Kaime(j).choseiatoKonyuOdds = _Kaime(j).choseimaeKonyuOdds * _OddsAdjustmentPercentage(_Kaime(j).kachishiki) / 100
                                _Kaime(j).oddsHendo = "-"
                            Next
                            '金額配分設定
                            KaimeShikinHaibun()
                            '買い目記録
                            KaimeRecord()
                            '買い目再読込み
                            _Kaime = GetKaime(_Kaisaibi, _KaijyoNo, _RaceNo)
                            _Kaime = KaimeCom.GetSortKaime(_KaimeSort, _Kaime)
                            '買い目表示
                            KaimeSet()
                            '買い目合計設定
                            KaimeTotalSet()
                        End If
                    End Using
                End If
            End If
        End Using
    End Sub

    ''' <summary>
    ''' Runs the same distribution, save and reload sequence as the end of BtnKaimeAdd_Click, on the
    ''' rows already loaded. It does nothing when there are none.
    ''' </summary>
    Private Sub BtnShikinhaibun_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtnShikinhaibun.Click
        Try
            If UBound(_Kaime) = 0 Then Exit Try
            '金額配分
            Using ShikinHaibunForm As New ShikinHaibunForm()
                If ShikinHaibunForm.ShowDialog(Me) = DialogResult.OK Then
                    '発売前オッズ更新
                    For i As Integer = 1 To UBound(_Kaime)
                        _Kaime(i).choseimaeKonyuOdds = _Kaime(i).odds
                        _Kaime(i).choseiatoKonyuOdds = _Kaime(i).choseimaeKonyuOdds * _OddsAdjustmentPercentage(_Kaime(i).kachishiki) / 100
                        _Kaime(i).oddsHendo = "-"
                    Next
                    '金額配分設定
                    KaimeShikinHaibun()
                    '買い目記録
                    KaimeRecord()
                    '買い目再読込み
                    _Kaime = GetKaime(_Kaisaibi, _KaijyoNo, _RaceNo)
                    _Kaime = KaimeCom.GetSortKaime(_KaimeSort, _Kaime)
                    '買い目表示
                    KaimeSet()
                    '買い目合計設定
                    KaimeTotalSet()
                End If
            End Using
        Catch ex As Exception
            ExceptionProcess(ex)
        End Try
    End Sub

    ''' <summary>
    ''' Builds the distribution settings from the registry and replaces _Kaime with what
    ''' KaimeCom.ShikinHaibun returns. Nothing is saved here; both callers run KaimeRecord
    ''' afterwards. If an exception occurs, _Kaime is left as it was, and the callers still save and
    ''' reload it.
    ''' </summary>
    Private Sub KaimeShikinHaibun()

        Dim Parm As KeibaCom.KaimeCom.ShikinHaibunConditionStruct

        Try

            '単勝馬ごとのオッズ調整率をレジストリから取得
            Dim oddsChoseiRitsu(8) As Integer
            ' One adjustment rate is read for each type from 1 to 8, with
            ' REG_INI_ODDS_ADJUSTMENT_PERCENTAGE as the default. Index 0 stays 0.
            For i As Integer = 1 To 8
                oddsChoseiRitsu(i) = CInt(RegistryCom.GetCurrentUserRegistry(REG_SHIKINHAIBUN_SUBKEY, "Odds" & i.ToString & "AdjustmentPercentage", REG_INI_ODDS_ADJUSTMENT_PERCENTAGE.ToString))
            Next
            Parm.oddsChoseiRitsu = oddsChoseiRitsu
            '最大購入金額取得
            Parm.maxBetKingaku = IPAT.GetMaxBetKingaku()
            '金額配分方法
            Parm.methodNo = TypeChangeCom.str2Int(RegistryCom.GetCurrentUserRegistry(REG_SHIKINHAIBUN_SUBKEY, "ShikinHaibun", "1"))
            If Parm.methodNo = 1 Then
                '方法１の設定
                Parm.method1Kin = (TypeChangeCom.str2Int(RegistryCom.GetCurrentUserRegistry(REG_SHIKINHAIBUN_SUBKEY, "Kin1", "0")) + 1) * 100
            End If
            If Parm.methodNo = 2 Then
                '方法２の設定
                Parm.method2Sonkin = TypeChangeCom.str2Int(RegistryCom.GetCurrentUserRegistry(REG_SHIKINHAIBUN_SUBKEY, "Kin2_Sonkin", "0"))
                ' When nothing is stored, Kin2_Sonkin defaults to 0 and Kin2 to 1000. The three
                ' option fields are always set to 0.
                Parm.method2Rieki = TypeChangeCom.str2Int(RegistryCom.GetCurrentUserRegistry(REG_SHIKINHAIBUN_SUBKEY, "Kin2", "1000"))
                Parm.method2Option = 0
                Parm.method2OptionAveKin = 0
                Parm.method2OptionKaishuritsu = 0
            End If
            If Parm.methodNo = 3 Then
                '方法３の設定
                Parm.method3Sogaku = TypeChangeCom.str2Int(RegistryCom.GetCurrentUserRegistry(REG_SHIKINHAIBUN_SUBKEY, "Kin3", "5000"))
            End If
            '金額配分
            _Kaime = KaimeCom.ShikinHaibun(Parm, _Kaime, "1")

        Catch ex As Exception
            ExceptionProcess(ex)
        End Try

    End Sub

    ''' <summary>
    ''' Enables or disables the nine action buttons together. BtnClose is included, so while they
    ''' are off the form cannot be closed with that button.
    ''' </summary>
    Private Sub ButtonState(ByVal pEnable As Boolean)
        Try
            BtnAllOn.Enabled = pEnable
            BtnAllOff.Enabled = pEnable
            BtnSaishin.Enabled = pEnable
            BtnKaimeTenso.Enabled = pEnable
            BtnKaimeAdd.Enabled = pEnable
            BtnShikinhaibun.Enabled = pEnable
            BtnShushi.Enabled = pEnable
            BtnTohyo.Enabled = pEnable
            BtnClose.Enabled = pEnable
        Catch ex As Exception
            ExceptionProcess(ex)
        End Try
    End Sub

End Class
