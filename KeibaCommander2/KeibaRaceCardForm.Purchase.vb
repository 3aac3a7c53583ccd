' Handles the race card form's buying and bookkeeping actions: confirming and placing bets,
' recording what was bought and the race's profit, moving selected odds rows into the decided bet
' list, and drawing runners into the race card grid. The in-memory bet array _Kaime links them
' all: odds selections are appended to it, it is saved with KaimeRecord, then reloaded, sorted and
' redrawn. The betting call marks entries in it through tohyoFlg, and RecShushi later reads those
' marks. Per-race totals go into the ShushiHyo table as one row per race, recomputed from the
' purchase history when that is available.
Imports System.Data.SQLite
Imports System.Text

Partial Friend Class KeibaRaceCardForm
    Inherits System.Windows.Forms.Form


    ''' <summary>
    ''' 出馬表領域クリックイベント：投票クリック時
    ''' </summary>
    Private Sub BtnTohyo_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtnTohyo.Click
        ' Set True only while the betting call runs, so the Finally block can tell whether that
        ' call was cut off part-way and some bets may already have gone through.
        Dim pTohyoInsatsuFlg As Boolean = False

        Try
            ' 前の購入した馬券処理
            If KonyuZumiRace() = True Then
                ' The second buy is allowed because RecShushi rebuilds the totals from the
                ' purchase history, so the new amounts are added to the earlier ones rather than
                ' replacing them.
                If MessageBox.Show(Me, "このレースはすでに購入しています。もう一度購入しますか？" & vbCr & vbCr & "※収支表には、前に購入した分に足して記録されます。", APP_TITLE, MessageBoxButtons.YesNo, MessageBoxIcon.Exclamation) <> DialogResult.Yes Then
                    Exit Sub
                End If
            End If

            ' 購入した馬券を投票する。
            If MessageBox.Show(Me, "馬券を購入しますか？", APP_TITLE, MessageBoxButtons.YesNo, MessageBoxIcon.Question) = DialogResult.Yes Then
                ' Buttons are disabled here and re-enabled in Finally, so every exit path,
                ' including an exception, turns them back on.
                ButtonState(False)
                ' ログイン情報を取得
                Dim pSelectUser As String = "1"
                ' The saved login slot picks which numbered set of credentials is read. Any value
                ' other than "2" or "3", or a missing value (default "1"), falls back to slot "1".
                If RegistryCom.GetCurrentUserRegistry(REG_LOGIN_SUBKEY, "LoginInfo", "1") = "1" Then
                    pSelectUser = "1"
                ElseIf RegistryCom.GetCurrentUserRegistry(REG_LOGIN_SUBKEY, "LoginInfo", "1") = "2" Then
                    pSelectUser = "2"
                ElseIf RegistryCom.GetCurrentUserRegistry(REG_LOGIN_SUBKEY, "LoginInfo", "1") = "3" Then
                    pSelectUser = "3"
                End If
                ' The four credential fields come from registry values named with the slot number
                ' appended, e.g. slot "2" reads NetId2, KanyuNo2, AnshoNo2 and P_ArsNo2, each
                ' defaulting to an empty string.
                Dim pLoginInfo As KeibaCom.IPAT.LoginInfoStruct
                pLoginInfo.netId = RegistryCom.GetCurrentUserRegistry(REG_LOGIN_SUBKEY, "NetId" & pSelectUser, "")
                pLoginInfo.kanyuNo = RegistryCom.GetCurrentUserRegistry(REG_LOGIN_SUBKEY, "KanyuNo" & pSelectUser, "")
                pLoginInfo.anshoNo = RegistryCom.GetCurrentUserRegistry(REG_LOGIN_SUBKEY, "AnshoNo" & pSelectUser, "")
                pLoginInfo.p_arsNo = RegistryCom.GetCurrentUserRegistry(REG_LOGIN_SUBKEY, "P_ArsNo" & pSelectUser, "")

                Dim pYobiCd As String = YobiCd.GetYobiCd(_Kaisaibi, _KaijyoNo)

                ' 前回の投票フラグをクリア
                If IsNothing(_Kaime) = False Then
                    ' _Kaime is used from index 1 up to UBound, with index 0 unused. Clearing
                    ' every tohyoFlg first means any flag seen after the betting call comes from
                    ' this call and not from an earlier purchase.
                    For i As Integer = 1 To UBound(_Kaime)
                        _Kaime(i).tohyoFlg = 0
                    Next
                End If

                pTohyoInsatsuFlg = True
                ' _Kaime is passed in, and the code after this call treats any entry with tohyoFlg
                ' 1 as a bet that was actually placed.
                IPAT.TohyoShori(APP_NAME, pLoginInfo, _Kaisaibi, _KaijyoNo, _RaceNo, pYobiCd, _Kaime, 0)
                ' Reached only if the call returned normally. The flag is reset so the Finally
                ' block does not record the purchase a second time after the full recording below.
                pTohyoInsatsuFlg = False

                MessageBox.Show("馬券を購入しました。", APP_TITLE, MessageBoxButtons.OK, MessageBoxIcon.Information)

                ' 投票した場合、購入の内訳履歴、収支履歴を記録する
                RecShushi(_Kaisaibi, _KaijyoNo, _RaceNo, _Denwashimekiri, _Kaime)
            End If
        Catch ex As KeibaCom.BetException
            ' A betting error shows its message but is not rethrown. Partial purchases are still
            ' recorded in Finally because the flag stays True.
            MessageBox.Show(ex.Message, APP_TITLE, MessageBoxButtons.OK, MessageBoxIcon.Error)
        Catch ex As Exception
            ExceptionProcess(ex)
        Finally
            ButtonState(True)
            ' Example: three bets are sent and the call throws after the first is accepted. The
            ' flag is still True, entry 1 has tohyoFlg 1, so RecShushi runs once and records only
            ' that bet.
            If pTohyoInsatsuFlg = True Then
                If IsNothing(_Kaime) = False Then
                    For i As Integer = 1 To UBound(_Kaime)
                        If _Kaime(i).tohyoFlg = 1 Then
                            ' 一つでも投票できたら登録
                            RecShushi(_Kaisaibi, _KaijyoNo, _RaceNo, _Denwashimekiri, _Kaime)
                            Exit For
                        End If
                    Next
                End If
            End If
        End Try
    End Sub
    ''' <summary>
    ''' すでに購入中のレースかを、収支表の投資金額をみてチェック
    ''' </summary>
    ''' <returns></returns>
    Private Function KonyuZumiRace() As Boolean
        ' メモリ上の買目をチェック
        If IsNothing(_Kaime) = False Then
            ' The first check uses flags still in memory from a purchase made in this session.
            For i As Integer = 1 To UBound(_Kaime)
                If _Kaime(i).tohyoFlg = 1 Then
                    Return True
                End If
            Next
        End If

        ' 他のPCで投票している可能性があるので、収支表も読む。
        Using pSqlConnection As SQLiteConnection = GetConnectDB()
            ' The loop runs over a single table name. The name is joined into the SQL text, while
            ' the race keys are bound as parameters.
            For Each pTable As String In {"SHUSHIHYO"}
                ' 購入対象レースの収支情報を読む(テーブルがない場合に備えてTry)
                Try
                    Using pSqlCmd As SQLiteCommand = pSqlConnection.CreateCommand
                        pSqlCmd.CommandText = "SELECT COUNT(*) FROM " & pTable & _
                                                " WHERE Kaisaibi=@kaisaibi AND KaijyoNo=@kaijyoNo AND RaceNo=@raceNo AND Toshikin>0"
                        pSqlCmd.Parameters.AddWithValue("@kaisaibi", _Kaisaibi)
                        pSqlCmd.Parameters.AddWithValue("@kaijyoNo", _KaijyoNo)
                        pSqlCmd.Parameters.AddWithValue("@raceNo", _RaceNo)
                        ' Only rows with a positive stake count, so a race row that exists with a
                        ' stake of 0 is not treated as already bought.
                        If CLng(pSqlCmd.ExecuteScalar()) > 0 Then
                            Return True
                        End If
                    End Using
                Catch ex As SQLiteException
                    ' 何もしない
                End Try
            Next
        End Using

        ' Reached when memory has no flagged bet and the query found nothing or failed with an
        ' SQLite error, which is ignored as a missing table.
        Return False
    End Function
    ''' <summary>
    ''' Records one purchase: it appends the bet detail history, then writes or updates the race's
    ''' single ShushiHyo row with stake, payout and profit. Only entries with tohyoFlg 1 count, so
    ''' unsent bets are left out.
    ''' </summary>
    Private Sub RecShushi(ByVal pKaisaibi As String, ByVal pKaijyoNo As String, ByVal pRaceNo As String, ByVal pDenwashimekiri As String, _
                          ByRef pKaime() As KeibaCom.KaimeCom.KaimeStruct)
        Try
            ' 買目から投資金額、払戻金額を求める
            Dim pTohyoKei As Integer = 0
            Dim pHaraimodoshi As Integer = 0
            ' These in-memory sums are only a fallback. They are used when the history step fails
            ' or finds no totals.
            For i As Integer = 1 To UBound(pKaime)
                If pKaime(i).tohyoFlg = 1 Then
                    pTohyoKei = pTohyoKei + pKaime(i).konyuKin
                    pHaraimodoshi = pHaraimodoshi + pKaime(i).haraimodoshiKin
                End If
            Next

            ' 購入の内訳履歴を記録する
            Try
                ' The history append and total read are wrapped separately, so a failure there is
                ' reported but the summary row is still written, using the in-memory sums.
                DBManager.KonyuRirekiTsuika(pKaisaibi, pKaijyoNo, pRaceNo, pKaime)

                ' 今回の追加分を加算した、最新の購入履歴での合計額で書き換える
                Dim pKonyuKin As Integer = 0, pRirekiHaraimodoshi As Integer = 0
                ' When the history gives totals, they replace the sums above. Example: a first buy
                ' of 1,000 and a second of 500 leave 1,500 as the stake, not just 500.
                If GetKonyuRirekiShushi(pKaisaibi, pKaijyoNo, pRaceNo, pKonyuKin, pRirekiHaraimodoshi) = True Then
                    pTohyoKei = pKonyuKin
                    pHaraimodoshi = pRirekiHaraimodoshi
                End If
            Catch ex As Exception
                ExceptionProcess(ex)
            End Try

            ' 保存はレースごとに１レコードにする。
            Dim pSql As New StringBuilder("")
            Using pSqlConnection As SQLiteConnection = GetConnectDB()
                ' レース
                pSql.Clear()
                pSql.Append("SELECT * FROM ShushiHyo WHERE Kaisaibi=@kaisaibi")
                pSql.Append(" AND KaijyoNo=@kaijyoNo")
                pSql.Append(" AND RaceNo=@raceNo")
                Using pSqlAdapter As New SQLiteDataAdapter(pSql.ToString, pSqlConnection)
                    pSqlAdapter.SelectCommand.Parameters.AddWithValue("@kaisaibi", pKaisaibi)
                    pSqlAdapter.SelectCommand.Parameters.AddWithValue("@kaijyoNo", pKaijyoNo)
                    pSqlAdapter.SelectCommand.Parameters.AddWithValue("@raceNo", pRaceNo)
                    Using pDataTable As New DataTable
                        pSqlAdapter.Fill(pDataTable)
                        ' Exactly one existing row for the race is updated in place. Otherwise a
                        ' new row is added with the three key columns filled, and the adapter
                        ' inserts it.
                        If pDataTable.Rows.Count = 1 Then
                            pSqlAdapter.UpdateCommand = DBManager.GetSqlUpdateCmd(pSqlConnection, DBManager.TABLE_SHUSHIHYO, DBManager.COL_SHUSHIHYO)
                        Else
                            pSqlAdapter.InsertCommand = DBManager.GetSqlInsertCmd(pSqlConnection, DBManager.TABLE_SHUSHIHYO, DBManager.COL_SHUSHIHYO)
                            pDataTable.Rows.Add()
                            pDataTable.Rows(0).Item("Kaisaibi") = pKaisaibi
                            pDataTable.Rows(0).Item("KaijyoNo") = pKaijyoNo
                            pDataTable.Rows(0).Item("RaceNo") = pRaceNo
                        End If
                        pDataTable.Rows(0).Item("Denwashimekiri") = pDenwashimekiri
                        pDataTable.Rows(0).Item("Toshikin") = pTohyoKei
                        pDataTable.Rows(0).Item("Haraimodoshi") = pHaraimodoshi
                        ' Profit is payout minus stake, e.g. payout 2,500 and stake 1,000 give
                        ' 1,500, and a losing race gives a negative value.
                        pDataTable.Rows(0).Item("Rieki") = pHaraimodoshi - pTohyoKei
                        ' Update sends the UPDATE or INSERT command set above, depending on the
                        ' row's state in the DataTable.
                        pSqlAdapter.Update(pDataTable)
                    End Using
                End Using
            End Using
        Catch ex As Exception
            ExceptionProcess(ex)
        End Try
    End Sub
    ''' <summary>
    ''' 出馬表領域クリックイベント：最新情報クリック時
    ''' </summary>
    Private Sub BtnSaishin_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtnSaishin.Click
        ' The dialog is shown modally and disposed before the race card is reloaded, so the reload
        ' sees whatever the dialog fetched.
        Using JVDataLibForm As JraVanSokuhoDataForm = New JraVanSokuhoDataForm(Me._Kaisaibi, Me._KaijyoNo, Me._RaceNo)
            JVDataLibForm.ShowDialog(Me)
        End Using
        ' 出馬表読み直し
        ReadRaceInfo()
    End Sub
    ''' <summary>
    ''' オッズ表選択クリックイベント：全てon
    ''' </summary>
    Private Sub BtnAllOn_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtnAllOn.Click
        ' Selection flags live in the 1-based _Odds array. The grid shows them only after SetOdds
        ' redraws it.
        For i As Integer = 1 To UBound(_Odds)
            _Odds(i).selectFlg = 1
        Next
        Me.SetOdds()
    End Sub
    ''' <summary>
    ''' オッズ表選択クリックイベント：全てoff
    ''' </summary>
    Private Sub BtnAllOff_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtnAllOff.Click
        ' Same as "all on" but sets every row's flag to 0, followed by a redraw.
        For i As Integer = 1 To UBound(_Odds)
            _Odds(i).selectFlg = 0
        Next
        Me.SetOdds()
    End Sub
    ''' <summary>
    ''' オッズフォーム買目転送クリックイベント
    ''' </summary>
    Private Sub BtnKaimeTenso_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtnKaimeTenso.Click
        Try
            ' Every row moved in this call gets the single bet type shown in the odds table.
            Dim pKachishiki As Integer = GetOddsKachishiki()

            ' 選択された買目を決定表に設定
            Dim pIdx As Integer
            Dim pSelectFlg As String = ""
            ' Each selected odds row is cleared and appended to _Kaime, growing the array by one
            ' each time. This needs _Kaime to be at least ReDim'd to 0, because UBound on Nothing
            ' throws.
            For i As Integer = 1 To UBound(_Odds)
                If _Odds(i).selectFlg = 1 Then
                    ' 選択フラグをクリア
                    _Odds(i).selectFlg = 0

                    pIdx = UBound(_Kaime) + 1
                    ReDim Preserve _Kaime(pIdx)
                    With _Kaime(pIdx)
                        .kachishiki = pKachishiki
                        .kachishikiMoji = KeibaInfo.GetKachishikiMoji(.kachishiki)
                        .kaime = _Odds(i).kaime
                        .konyuKin = 0
                        ' 最初の初期オッズは確定値
                        .choseimaeKonyuOdds = _Odds(i).odds
                        ' Adjusted odds equal the odds times the bet type's percentage over 100,
                        ' e.g. odds 12.0 at 80 percent give 9.6.
                        .choseiatoKonyuOdds = .choseimaeKonyuOdds * _OddsAdjustmentPercentage(.kachishiki) / 100
                        .odds = _Odds(i).odds
                    End With
                    ' A marker that at least one row was selected. It decides between moving the
                    ' rows and showing the warning.
                    pSelectFlg = "1"
                End If
            Next

            ' Saving and then reloading through GetKaime makes the list on screen match what was
            ' stored, and the sort is applied again because the reload order is not the display
            ' order.
            If pSelectFlg = "1" Then
                ' オッズ表をセットし、金額の列には文字色で選択済みを表す。
                SetOdds()

                ' 買目を記録する
                KaimeRecord()

                ' 買目
                _Kaime = GetKaime(_Kaisaibi, _KaijyoNo, _RaceNo)
                ' ソート
                _Kaime = KaimeCom.GetSortKaime(_KaimeSort, _Kaime)
                ' 表示
                Me.KaimeSet()
                ' UBound of 0 means the reloaded list has no entries, so there is nothing to
                ' allocate money to.
                Me.KaimeTotalSet()

                '　1行以上ある場合は、投資設定を行う
                If UBound(_Kaime) <> 0 Then
                    ' 投資設定を行う
                    Using frm As ShikinHaibunForm = New ShikinHaibunForm()
                        ' If the allocation dialog is cancelled, the moved rows stay saved with a
                        ' purchase amount of 0.
                        If frm.ShowDialog(Me) = Windows.Forms.DialogResult.OK Then
                            ' 初期オッズから調整後オッズを計算し、投資額を配分する
                            For i As Integer = 1 To UBound(_Kaime)
                                ' The adjusted odds are recomputed from each entry's current odds,
                                ' so the allocation uses the latest values and the change marker
                                ' is reset to "－".
                                _Kaime(i).choseimaeKonyuOdds = _Kaime(i).odds
                                _Kaime(i).choseiatoKonyuOdds = _Kaime(i).choseimaeKonyuOdds * _OddsAdjustmentPercentage(_Kaime(i).kachishiki) / 100
                                _Kaime(i).oddsHendo = "－"
                            Next
                            ' Allocation changes the amounts in memory only, so the list is saved
                            ' and reloaded again for the display to show the stored result.
                            KaimeShikinHaibun()

                            ' 買目を記録する
                            KaimeRecord()

                            ' 再度取得しソート後表示
                            _Kaime = GetKaime(_Kaisaibi, _KaijyoNo, _RaceNo)
                            ' ソート
                            _Kaime = KaimeCom.GetSortKaime(_KaimeSort, _Kaime)
                            ' 表示
                            Me.KaimeSet()
                            Me.KaimeTotalSet()
                        End If
                    End Using
                End If
            Else
                MessageBox.Show(Me, "オッズ表の買目をチェック選択してください。", APP_TITLE, MessageBoxButtons.OK, MessageBoxIcon.Warning)
            End If
        Catch ex As Exception
            ExceptionProcess(ex)
        End Try
    End Sub
    ''' <summary>
    ''' 収支クリックイベント
    ''' </summary>
    Private Sub BtnShushi_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtnShushi.Click
        ' Works out the race's figures for the profit dialog without writing anything.
        Try
            ' 決定買目から投資金額、払戻金額を求める
            Dim pTohyoKei As Integer = 0
            Dim pHaraimodoshi As Integer = 0
            ' Unlike RecShushi, this sums every entry whatever its tohyoFlg is, and the sums stand
            ' only when no history totals are found.
            For i As Integer = 1 To UBound(_Kaime)
                pTohyoKei = pTohyoKei + _Kaime(i).konyuKin
                pHaraimodoshi = pHaraimodoshi + _Kaime(i).haraimodoshiKin
            Next

            ' 購入の内訳履歴から合計金額を取得し修正する
            Dim pKonyuKin As Integer = 0, pRirekiHaraimodoshi As Integer = 0
            ' History totals take priority, as in RecShushi, so the dialog shows cumulative
            ' amounts across repeated buys.
            If GetKonyuRirekiShushi(_Kaisaibi, _KaijyoNo, _RaceNo, pKonyuKin, pRirekiHaraimodoshi) = True Then
                pTohyoKei = pKonyuKin
                pHaraimodoshi = pRirekiHaraimodoshi
            End If

            Dim pShushiStruct As ShushiStruct
            pShushiStruct.kaisaibi = _Kaisaibi
            pShushiStruct.kaijyoNo = _KaijyoNo
            pShushiStruct.raceNo = _RaceNo
            pShushiStruct.denwashimekiri = _Denwashimekiri
            pShushiStruct.konyuKin = pTohyoKei
            pShushiStruct.haraimodoshiKin = pHaraimodoshi
            ' Profit is payout minus stake, with the same sign convention as the Rieki column.
            pShushiStruct.shushiKin = pHaraimodoshi - pTohyoKei

            Using pShushiForm As New ShushiForm(0, pShushiStruct)
                pShushiForm.ShowDialog(Me)
            End Using
        Catch ex As Exception
            ExceptionProcess(ex)
        End Try
    End Sub
    ''' <summary>
    ''' クリアクリックイベント：買目をクリアする
    ''' </summary>
    Private Sub KaimeClear(ByVal sender As Object, ByVal e As EventArgs)
        Try
            ' ReDim to 0 leaves only the unused slot 0, which is the empty list.
            ReDim _Kaime(0)

            ' 決定買目リストをクリア
            KaimeRecord()

            ' 買目
            _Kaime = GetKaime(_Kaisaibi, _KaijyoNo, _RaceNo)
            ' ソート
            _Kaime = KaimeCom.GetSortKaime(_KaimeSort, _Kaime)
            ' 表示
            KaimeSet()
            ' Totals are redrawn from the reloaded empty list.
            KaimeTotalSet()
        Catch ex As Exception
            ExceptionProcess(ex)
        End Try
    End Sub

    ''' <summary>
    ''' 出馬表に出走馬を表示
    ''' </summary>
    ''' <param name="pCardNo"></param>
    Private Sub UmaRaceSet(ByVal pCardNo As Integer)
        Try
            Dim pC1flexGrid As C1.Win.C1FlexGrid.C1FlexGrid
            Dim pRow, pCol As Integer

            ' Only card 1 has a grid. Any other number returns without drawing.
            If pCardNo = 1 Then
                pC1flexGrid = C1FlexGridRaceCard1
            Else
                Exit Sub
            End If

            ' Runner i goes to grid row i + 2, so runner 1 is in row 3 and rows 1 and 2 are never
            ' written here.
            For i As Integer = 1 To UBound(_UmaRace)
                pRow = i + 2
                pCol = _COL_UMABAN
                pC1flexGrid(pRow, pCol) = _UmaRace(i).umaban
                ' Style names are built from data, e.g. gate number 3 gives "Wakuban3", so a style
                ' must exist for each value that occurs.
                pC1flexGrid.SetCellStyle(pRow, pCol, "Wakuban" & _UmaRace(i).wakuban)

                pCol = _COL_WAKUBAN
                pC1flexGrid(pRow, pCol) = _UmaRace(i).wakuban
                pC1flexGrid.SetCellStyle(pRow, pCol, "Wakuban" & _UmaRace(i).wakuban)

                ' 入線
                pCol = _COL_NYUSEN
                ' A placing of 0 is shown as a blank cell.
                If _UmaRace(i).nyusenJyuni <> 0 Then
                    pC1flexGrid(pRow, pCol) = _UmaRace(i).nyusenJyuni
                Else
                    pC1flexGrid(pRow, pCol) = ""
                End If
                pC1flexGrid.SetCellStyle(pRow, pCol, "Output.Center.LightYellow.Black")

                ' 確定
                pCol = _COL_KAKUTEI
                ' A confirmed position picks a per-position style, e.g. "Chakujyun1". Without one,
                ' a non-empty status code other than "0" is shown in short form on grey. Anything
                ' else gives a blank cell.
                If _UmaRace(i).kakuteiJyuni <> 0 Then
                    pC1flexGrid(pRow, pCol) = _UmaRace(i).kakuteiJyuni
                    pC1flexGrid.SetCellStyle(pRow, pCol, "Chakujyun" & _UmaRace(i).kakuteiJyuni)
                Else
                    If _UmaRace(i).ijyoCd <> "0" AndAlso _UmaRace(i).ijyoCd <> "" Then
                        pC1flexGrid(pRow, pCol) = KeibaInfo.GetIjyoCompactName(_UmaRace(i).ijyoCd)
                        pC1flexGrid.SetCellStyle(pRow, pCol, "Output.Center.Gray.White")
                    Else
                        pC1flexGrid(pRow, pCol) = ""
                        pC1flexGrid.SetCellStyle(pRow, pCol, "Output.Center.LightYellow.Black")
                    End If
                End If

                ' 背景色を確定順の行に応じた色とする
                pCol = _COL_BAMEI
                pC1flexGrid(pRow, pCol) = _UmaRace(i).bamei
                ' A position of 0 still builds a style name, "Bamei0", so that style must exist as
                ' well.
                pC1flexGrid.SetCellStyle(pRow, pCol, "Bamei" & _UmaRace(i).kakuteiJyuni)

                pCol = _COL_KETTONO
                pC1flexGrid(pRow, pCol) = _UmaRace(i).kettoNo
                pC1flexGrid.SetCellStyle(pRow, pCol, "NormalBtn")
                pCol = _COL_KETTONO
                pC1flexGrid(pRow, pCol) = "戦歴"
                pC1flexGrid.SetCellStyle(pRow, pCol, "NormalBtn")

                pCol = _COL_SEIREI
                pC1flexGrid(pRow, pCol) = KeibaInfo.GetSexName(_UmaRace(i).sexCd) & _UmaRace(i).barei
                pC1flexGrid.SetCellStyle(pRow, pCol, "Output.Center.LightYellow.Black")
                pCol = _COL_KINRYO
                pC1flexGrid(pRow, pCol) = _UmaRace(i).futan & "Kg"
                pC1flexGrid.SetCellStyle(pRow, pCol, "Output.Center.LightYellow.Black")

                pCol = _COL_BLINKER
                If _UmaRace(i).blinker = "1" Then
                    pC1flexGrid(pRow, pCol) = "●"
                Else
                    pC1flexGrid(pRow, pCol) = ""
                End If
                pC1flexGrid.SetCellStyle(pRow, pCol, "Output.Center.LightYellow.Black")

                ' A body weight of 0 blanks both the weight cell and the change cell instead of
                ' showing 0Kg.
                If _UmaRace(i).baTaijyu <> 0 Then
                    pCol = _COL_BATAIJYU
                    pC1flexGrid(pRow, pCol) = _UmaRace(i).baTaijyu & "Kg"
                    pC1flexGrid.SetCellStyle(pRow, pCol, "Output.Right.LightYellow.Black")
                    pCol = _COL_BATAIJYU_ZOGEN
                    ' The sign is written out for gains only, e.g. +4 gives "+4Kg", -2 gives
                    ' "-2Kg" (the minus comes from the number itself), and 0 gives "±0Kg".
                    If _UmaRace(i).zogenSa = 0 Then
                        pC1flexGrid(pRow, pCol) = "±0Kg"
                    ElseIf _UmaRace(i).zogenSa > 0 Then
                        pC1flexGrid(pRow, pCol) = "+" & _UmaRace(i).zogenSa & "Kg"
                    ElseIf _UmaRace(i).zogenSa < 0 Then
                        pC1flexGrid(pRow, pCol) = _UmaRace(i).zogenSa & "Kg"
                    End If
                    pC1flexGrid.SetCellStyle(pRow, pCol, "Output.Right.LightYellow.Black")
                Else
                    pCol = _COL_BATAIJYU
                    pC1flexGrid(pRow, pCol) = ""
                    pC1flexGrid.SetCellStyle(pRow, pCol, "Output.Right.LightYellow.Black")
                    pCol = _COL_BATAIJYU_ZOGEN
                    pC1flexGrid(pRow, pCol) = ""
                    pC1flexGrid.SetCellStyle(pRow, pCol, "Output.Right.LightYellow.Black")
                End If

                pCol = _COL_KISHU
                pC1flexGrid(pRow, pCol) = _UmaRace(i).kishuRyakusho
                ' The jockey name style follows the confirmed position, in the same way as the
                ' horse name column.
                pC1flexGrid.SetCellStyle(pRow, pCol, "KishuName" & _UmaRace(i).kakuteiJyuni)
                pCol = _COL_KISHUCD
                pC1flexGrid(pRow, pCol) = "戦歴"
                pC1flexGrid.SetCellStyle(pRow, pCol, "NormalBtn")
                pCol = _COL_ODDS_TAN
                ' Win and place odds are shown with one decimal place. The combination odds
                ' columns and the rotation column are cleared for each runner.
                pC1flexGrid(pRow, pCol) = _UmaRace(i).oddsTan.ToString("0.0")
                pC1flexGrid.SetCellStyle(pRow, pCol, "Output.Right.LightYellow.Black")
                pCol = _COL_ODDS_FUKU
                pC1flexGrid(pRow, pCol) = _UmaRace(i).oddsFuku.ToString("0.0")
                pC1flexGrid.SetCellStyle(pRow, pCol, "Output.Right.LightYellow.Black")
                pCol = _COL_ODDS_UMAREN
                pC1flexGrid(pRow, pCol) = ""
                pC1flexGrid.SetCellStyle(pRow, pCol, "Output.Right.LightYellow.Black")
                pCol = _COL_ODDS_UMATAN
                pC1flexGrid(pRow, pCol) = ""
                pC1flexGrid.SetCellStyle(pRow, pCol, "Output.Right.LightYellow.Black")
                pCol = _COL_ODDS_SANRENFUKU
                pC1flexGrid(pRow, pCol) = ""
                pC1flexGrid.SetCellStyle(pRow, pCol, "Output.Right.LightYellow.Black")
                pCol = _COL_ODDS_SANRENTAN
                pC1flexGrid(pRow, pCol) = ""
                pC1flexGrid.SetCellStyle(pRow, pCol, "Output.Right.LightYellow.Black")
                pCol = _COL_CHOKYOSHI
                pC1flexGrid(pRow, pCol) = _UmaRace(i).chokyoshiRyakusho
                pC1flexGrid.SetCellStyle(pRow, pCol, "Output.Left.LightYellow.Black")
                pCol = _COL_BANUSHI
                pC1flexGrid(pRow, pCol) = _UmaRace(i).banushiName
                pC1flexGrid.SetCellStyle(pRow, pCol, "Output.Left.LightYellow.Black")
                pCol = _COL_ROTATION
                pC1flexGrid(pRow, pCol) = ""
                pC1flexGrid.SetCellStyle(pRow, pCol, "Output.Center.LightYellow.Black")
            Next
        Catch ex As Exception
            ExceptionProcess(ex)
        End Try
    End Sub
End Class
