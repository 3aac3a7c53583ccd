' Handles the race-card form's buttons, clocks and grid clicks. Several handlers end in the same
' refresh chain: reload the bet list _Kaime from the store for the current _Kaisaibi, _KaijyoNo
' and _RaceNo, sort it by _KaimeSort, then redraw the allocation table and its total row, so the
' grid mirrors what was stored. Race navigation replaces _RaceNo first and then reloads the odds,
' race information, bets and payouts against the new value. SetTimeColor runs on a timer, compares
' the current time with the phone-betting deadline and the start time, and uses _DrawStatus to
' remember which banner style is already painted. It flips _DenwaShimekiriAlertColor on each call
' before the deadline, which makes the final warnings blink.
Option Explicit On 

Imports System.Data.SQLite
Imports System.Text
Imports KeibaCom.IPAT

Partial Class KeibaRaceCardForm
    Inherits System.Windows.Forms.Form

#Region "定時ルーチンインスタンス変数"

#End Region

#Region "インスタンス変数"

#Region "出馬表用リスト定数"
#End Region

#End Region


    '****************************************************************************
    '機能：資金配分表クリアボタン押下2018/09/07
    '返値：終了コード
    '機能: 資金配分表をクリアする
    '****************************************************************************
    Private Sub BtnKaimeHyoClear_Click _
    (ByVal sender As System.Object, _
        ByVal e As System.EventArgs) _
        Handles BtnKaimeHyoClear.Click
        Try
            ' _Kaime is used from index 1 here, with slot 0 left over, so an upper bound below 1
            ' means the table holds no bets; Exit Try then leaves without asking for confirmation.
            If UBound(_Kaime) < 1 Then
                Exit Try
            End If
            ' Only an OK answer clears anything, and Cancel leaves both list and grid untouched.
            ' On OK the list is shrunk to its spare slot, KaimeRecord stores that state, and the
            ' list is read back from the store and redrawn, so the grid shows what was saved
            ' rather than the in-memory array.
            If MessageBox.Show(Me, _
            "資金配分表をクリアします。よろしいでしょうか？", _
            APP_TITLE, _
            MessageBoxButtons.OKCancel, _
            MessageBoxIcon.Question).Equals(Windows.Forms.DialogResult.OK) Then
                '資金配分表クリア
                ReDim _Kaime(0)
                '資金配分データストア
                KaimeRecord()
                '買い目情報取得
                _Kaime = GetKaime(_Kaisaibi, _KaijyoNo, _RaceNo)
                '買い目並べ替え2018/07/04
                _Kaime = KaimeCom.GetSortKaime(_KaimeSort, _Kaime)
                '資金配分表に買い目情報をセット
                KaimeSet()
                '合計行をセット
                KaimeTotalSet()
            End If
        Catch ex As Exception
            'シーケンス情報ロギング
            ErrorModule.ExceptionProcess(ex)
        End Try
    End Sub
    '****************************************************************************
    '機能：自動投票ログイン設定
    '返値：終了コード
    '機能: 自動投票ログイン設定の為のフォームオープン
    '****************************************************************************
    Private Sub BtnLoginSet_Click _
    (ByVal sender As System.Object, _
        ByVal e As System.EventArgs) _
        Handles BtnLoginSet.Click
        Try
            ' A form shown with ShowDialog is hidden on close rather than disposed, so Using
            ' disposes it afterwards; nothing on this form is reread once the dialog closes.
            Using _IPATSetForm As New IPATSetForm
                '指定されたサイズのフォームを表示
                _IPATSetForm.ShowDialog(Me)
            End Using
        Catch ex As Exception
            'シーケンス情報ロギング
            ErrorModule.ExceptionProcess(ex)
        End Try
    End Sub
    '****************************************************************************
    '機能：オッズ調整パーセンテージ設定2018/05/18
    '返値：終了コード
    '機能: オッズ調整パーセンテージ設定画面表示
    '****************************************************************************
    Private Sub BtnOddsAdjustmentPercentage_Click _
    (ByVal sender As System.Object, _
    ByVal e As System.EventArgs) _
    Handles BtnOddsAdjustmentPercentage.Click
        Try
            'オッズ変更があった場合
            Using _OddsAdjustmentForm As New OddsAdjustmentForm
                ' All work depends on an OK result. The new percentages are then read from the
                ' registry, not from the dialog, so only what the dialog saved there takes effect.
                ' After the odds are adjusted, the allocation is recalculated before KaimeRecord
                ' stores it, and the list is then reread, sorted and redrawn.
                If _OddsAdjustmentForm.ShowDialog(Me) = DialogResult.OK Then
                    'オッズ調整パーセンテージテーブル読み込み
                    For _Kachishiki As Integer = 1 To 8
                        ' Reloads all eight bet types from the value names
                        ' Odds1AdjustmentPercentage through Odds8AdjustmentPercentage, using
                        ' REG_INI_ODDS_ADJUSTMENT_PERCENTAGE when a value is missing. CInt throws
                        ' on a non-numeric value, which ends the loop early and leaves the later
                        ' types at their earlier percentages.
                        _OddsAdjustmentPercentage(_Kachishiki) _
= CInt(RegistryCom.GetCurrentUserRegistry(REG_SHIKINHAIBUN_SUBKEY, _
                                                "Odds" + _Kachishiki.ToString + "AdjustmentPercentage", _
                                                REG_INI_ODDS_ADJUSTMENT_PERCENTAGE.ToString))
                    Next
                    '買い目事後オッズをリセット
                    For _Lc1 As Integer = 1 To UBound(_Kaime)
                        ' Resets the pre-adjustment odds to the raw odds first, so that applying a
                        ' new percentage does not compound on an already adjusted figure.
                        _Kaime(_Lc1).choseimaeKonyuOdds = _Kaime(_Lc1).odds
                        ' For raw odds of 12.0 and a percentage of 80, the adjusted odds are 12.0
                        ' * (80 / 100) = 9.6. The / operator divides in floating point, so
                        ' percentages below 100 are not truncated to zero. The kachishiki field
                        ' indexes the 1-to-8 table filled above.
                        _Kaime(_Lc1).choseiatoKonyuOdds = _Kaime(_Lc1).choseimaeKonyuOdds * (_OddsAdjustmentPercentage(_Kaime(_Lc1).kachishiki) / 100)
                    Next
                    '資金配分計算
                    KaimeShikinHaibun()
                    '資金配分クリアし買い目リストストア
                    KaimeRecord()
                    '買い目情報取得
                    _Kaime = GetKaime(_Kaisaibi, _KaijyoNo, _RaceNo)
                    '買い目並べ替え2018/07/04
                    _Kaime = KaimeCom.GetSortKaime(_KaimeSort, _Kaime)
                    '資金配分表に買い目情報をセット
                    KaimeSet()
                    '合計行をセット
                    KaimeTotalSet()
                End If
            End Using
        Catch ex As Exception
            'シーケンス情報ロギング
            ErrorModule.ExceptionProcess(ex)
        End Try
    End Sub

    '****************************************************************************
    '機能：入金ボタン押下2018/07/23
    '返値：終了コード
    '機能: 資金の入金額を登録する
    '****************************************************************************
    Private Sub BtnNyukin_Click _
    (ByVal sender As System.Object, _
        ByVal e As System.EventArgs) _
        Handles BtnNyukin.Click
        Try
            ' The deposit dialog is modal and disposed on exit; this form refreshes nothing after
            ' it closes.
            Using _NyukinForm As New NyukinForm
                '入金ダイアログ
                _NyukinForm.ShowDialog(Me)
            End Using
        Catch ex As Exception
            'シーケンス情報ロギング
            ErrorModule.ExceptionProcess(ex)
        End Try
    End Sub
    '****************************************************************************
    '機能：出金ボタン押下2018/07/23
    '返値：終了コード
    '機能: 資金の出金額を登録する
    '****************************************************************************
    Private Sub BtnShukkin_Click _
    (ByVal sender As System.Object, _
        ByVal e As System.EventArgs) _
        Handles BtnShukkin.Click
        Try
            ' Same pattern as the deposit button: a modal dialog, disposed by Using, with no
            ' refresh afterwards.
            Using _ShukkinForm As New ShukkinForm
                '出金ダイアログ
                _ShukkinForm.ShowDialog(Me)
            End Using
        Catch ex As Exception
            'シーケンス情報ロギング
            ErrorModule.ExceptionProcess(ex)
        End Try
    End Sub
    '****************************************************************************
    '機能：残高ボタン押下2018/07/24
    '返値：終了コード
    '機能: 資金を照会する
    '****************************************************************************
    Private Sub BtnZandaka_Click _
    (ByVal sender As System.Object, _
        ByVal e As System.EventArgs) _
        Handles BtnZandaka.Click
        Try
            ' The balance dialog is shown modally and disposed when closed; no state on this form
            ' changes.
            Using _ZandakaForm As New ZandakaForm
                '残高ダイアログ
                _ZandakaForm.ShowDialog(Me)
            End Using
        Catch ex As Exception
            'シーケンス情報ロギング
            ErrorModule.ExceptionProcess(ex)
        End Try
    End Sub
    '****************************************************************************
    '機能：ラジオ日経ボタン押下2018/06/18
    '返値：終了コード
    '機能: ラジオ日経HPを参照する
    '****************************************************************************
    Private Sub BtnRadio1_Click _
    (ByVal sender As System.Object, _
        ByVal e As System.EventArgs) _
        Handles BtnRadio1.Click
        ' Passes a fixed live-stream address to WebCom.WebNavigate1. These navigation handlers
        ' have no Try block, so an exception from the call does not go through ErrorModule.
        WebCom.WebNavigate1("http://radiko.jp/#!/live/RN1")
    End Sub

    '****************************************************************************
    '機能：ラジオNHKボタン押下2018/06/18
    '返値：終了コード
    '機能: ラジオNHKHPを参照する
    '****************************************************************************
    Private Sub BtnRadio2_Click _
    (ByVal sender As System.Object, _
        ByVal e As System.EventArgs) _
        Handles BtnRadio2.Click
        ' Same as the first radio button, but with the second station's address.
        WebCom.WebNavigate1("http://radiko.jp/#!/live/RN2")
    End Sub

    '****************************************************************************
    '機能：グリーンチャンネルボタン押下2018/06/18
    '返値：終了コード
    '機能: グリーンチャンネルHPを参照する
    '****************************************************************************
    Private Sub BtnGreenChannel_Click _
    (ByVal sender As System.Object, _
        ByVal e As System.EventArgs) _
        Handles BtnGreenChannel.Click
        Const _Url As String = "https://sp.gch.jp/gchW/webContents/html/top.html"
        ' Like the radio buttons, any exception here leaves the handler without being logged.
        WebCom.WebNavigate1(_Url)
    End Sub

    '****************************************************************************
    '機能：JRAボタン押下2018/06/18
    '返値：終了コード
    '機能: JRAHPを参照する
    '****************************************************************************
    Private Sub BtnJRA_Click _
    (ByVal sender As System.Object, _
    ByVal e As System.EventArgs) _
    Handles BtnJRA.Click
        Const _Url As String = "http://www.jra.go.jp/"
        ' The official racing site is opened the same way, through a constant address.
        WebCom.WebNavigate1(_Url)
    End Sub
    '****************************************************************************
    '機能：IPATログインボタン押下2018/07/16
    '返値：終了コード
    '機能: ログイン設定画面にて設定されたログインパラメータに従いログインする
    '****************************************************************************
    Private Sub BtnIPATLogin_Click _
    (ByVal sender As System.Object, _
        ByVal e As System.EventArgs) _
        Handles BtnIPATLogin.Click
        Try
            'ログインパラメータ取得
            Dim _LoginType As String = "1"
            ' LoginInfo selects one of three stored login profiles and defaults to 1 when absent.
            ' A value other than 1, 2 or 3 leaves _LoginType at its initial 1, so an unknown
            ' setting falls back to the first profile instead of building key names with a bad
            ' suffix.
            If RegistryCom.GetCurrentUserRegistry(REG_LOGIN_SUBKEY, "LoginInfo", "1") = "1" Then
                _LoginType = "1"
            ElseIf RegistryCom.GetCurrentUserRegistry(REG_LOGIN_SUBKEY, "LoginInfo", "1") = "2" Then
                _LoginType = "2"
            ElseIf RegistryCom.GetCurrentUserRegistry(REG_LOGIN_SUBKEY, "LoginInfo", "1") = "3" Then
                _LoginType = "3"
            End If
            Dim _LoginInfo As KeibaCom.IPAT.LoginInfoStruct
            ' Each field comes from a value name with the profile number appended, for example
            ' NetId2 for profile 2. Missing values become empty strings and are passed to
            ' IPATLogin as they are.
            _LoginInfo.netId = RegistryCom.GetCurrentUserRegistry(REG_LOGIN_SUBKEY, "NetId" + _LoginType, "")
            _LoginInfo.kanyuNo = RegistryCom.GetCurrentUserRegistry(REG_LOGIN_SUBKEY, "KanyuNo" + _LoginType, "")
            _LoginInfo.anshoNo = RegistryCom.GetCurrentUserRegistry(REG_LOGIN_SUBKEY, "AnshoNo" + _LoginType, "")
            _LoginInfo.p_arsNo = RegistryCom.GetCurrentUserRegistry(REG_LOGIN_SUBKEY, "P_ArsNo" + _LoginType, "")
            'IPATログイン
            Call IPAT.IPATLogin(_LoginInfo)
        Catch ex As Exception
            ' A login failure shows the exception text to the user in a message box, instead of
            ' going through ErrorModule as in the other handlers.
            MessageBox.Show(ex.Message, _
                APP_TITLE, _
                MessageBoxButtons.OK, _
                MessageBoxIcon.Error)
        End Try
    End Sub
    '****************************************************************************
    '機能：前レースへボタン押下2018/06/18
    '返値：終了コード
    '機能: 前レースへの移動2018/06/18
    '****************************************************************************
    Private Sub BtnBeforeRace_Click _
    (ByVal sender As System.Object, _
        ByVal e As System.EventArgs) _
        Handles BtnBeforeRace.Click
        Try
            'DataTableレコードの閲覧
            Dim _SqlSb As New StringBuilder
            '前のレースを表す文字列を取得
            _SqlSb.Clear()
            ' Selects the race at the same date and venue with the highest number below the
            ' current one. DESC with LIMIT 1 returns at most one row, so at the first race of the
            ' day nothing is found and the screen stays unchanged.
            _SqlSb.Append("SELECT * from RACE WHERE Kaisaibi=@Kaisaibi")
            _SqlSb.Append(" AND KaijyoNo=@KaijyoNo")
            _SqlSb.Append(" AND RaceNo < @RaceNo")
            _SqlSb.Append(" ORDER BY RaceNo DESC LIMIT 1")
            ' The connection, command, adapter and table are each scoped by Using, so they are
            ' disposed even when a later refresh call throws inside the block.
            Using _cn As SQLiteConnection = DBManager.GetConnectDB()
                Using _cmd As New SQLiteCommand(_SqlSb.ToString, _cn)
                    _cmd.Parameters.AddWithValue("@Kaisaibi", _Kaisaibi)
                    _cmd.Parameters.AddWithValue("@KaijyoNo", _KaijyoNo)
                    _cmd.Parameters.AddWithValue("@RaceNo", _RaceNo)
                    Using _sqlda As SQLiteDataAdapter _
                                = New SQLiteDataAdapter(_cmd)
                        Using _dt As DataTable = New DataTable
                            'データアダプタからデータテーブルに
                            'データをフィルする
                            _sqlda.Fill(_dt)
                            ' _RaceNo is replaced only when a neighbouring race exists. Every
                            ' later call reads that field, so it must be set before the title and
                            ' data reloads. The title takes characters 1-4, 5-6 and 7-8 of
                            ' _Kaisaibi as year, month and day.
                            If _dt.Rows.Count = 1 Then
                                '前のレースNoに設定する
                                _RaceNo = TypeChangeCom.DBNull2Str(_dt.Rows(0)("raceNo"))
                                'タイトル変更
                                Me.Text = Mid(_Kaisaibi, 1, 4) + "年" +
                                            Mid(_Kaisaibi, 5, 2) + "月" +
                                            Mid(_Kaisaibi, 7, 2) + "日 " +
                                            KeibaInfo.GetKaijyoName(_KaijyoNo) + " " +
                                            _RaceNo + "R"
                                'オッズ表示文字列リストセット更新2018/07/04
                                For _Lc1 As Integer = 1 To 8
                                    ' Reloads the display strings for all eight bet types, indexed
                                    ' 1 to 8. The odds list is then fetched only for the bet type
                                    ' of the currently selected tab, in _OddsSort order.
                                    _OddsMoji(_Lc1) = DBAccess.GetOddsMoji(_Kaisaibi, _KaijyoNo, _RaceNo, _Lc1)
                                Next
                                'レース情報取得
                                ReadRaceInfo()
                                '勝式タブ取得
                                Dim _Kachishiki As Integer = GetOddsKachishiki()
                                'オッズ情報リストセット更新2018/07/04
                                _Odds = DBAccess.GetOddsInfo(_Kaisaibi, _KaijyoNo,
                                                       _RaceNo, _Kachishiki, _OddsSort)
                                'オッズ情報を画面にセット
                                SetOdds()
                                '買い目情報の取得
                                _Kaime = GetKaime(_Kaisaibi, _KaijyoNo, _RaceNo)
                                '買い目並べ替え2018/07/04
                                _Kaime = KaimeCom.GetSortKaime(_KaimeSort, _Kaime)
                                '資金配分表にセット
                                KaimeSet()
                                '資金配分表の合計行をセット
                                KaimeTotalSet()
                                '払戻セット
                                HaraimodoshiSet(_Kaisaibi, _KaijyoNo, _RaceNo)
                            End If
                        End Using
                    End Using
                End Using
            End Using
        Catch ex As Exception
            'シーケンス情報ロギング
            ErrorModule.ExceptionProcess(ex)
        End Try
    End Sub

    '****************************************************************************
    '機能：次レースへボタン押下2018/06/18
    '返値：終了コード
    '機能: 次レースへの移動2018/06/18
    '****************************************************************************
    Private Sub BtnNextRace_Click _
    (ByVal sender As System.Object, _
    ByVal e As System.EventArgs) _
    Handles BtnNextRace.Click
        Try
            'DataTableレコードの閲覧
            Dim _SqlSb As New StringBuilder
            '次のレースを表す文字列を取得
            _SqlSb.Clear()
            ' Mirrors the previous-race query by taking the lowest race number above the current
            ' one. At the last race no row comes back and nothing changes.
            _SqlSb.Append("SELECT * from RACE WHERE Kaisaibi=@Kaisaibi")
            _SqlSb.Append(" AND KaijyoNo=@KaijyoNo")
            _SqlSb.Append(" AND RaceNo > @RaceNo")
            _SqlSb.Append(" ORDER BY RaceNo ASC LIMIT 1")
            Using _cn As SQLiteConnection = DBManager.GetConnectDB()
                Using _cmd As New SQLiteCommand(_SqlSb.ToString, _cn)
                    _cmd.Parameters.AddWithValue("@Kaisaibi", _Kaisaibi)
                    _cmd.Parameters.AddWithValue("@KaijyoNo", _KaijyoNo)
                    _cmd.Parameters.AddWithValue("@RaceNo", _RaceNo)
                    Using _sqlda As SQLiteDataAdapter _
                                = New SQLiteDataAdapter(_cmd)
                        Using _dt As DataTable = New DataTable
                            'データアダプタからデータテーブルに
                            'データをフィルする
                            _sqlda.Fill(_dt)
                            ' The same refresh chain as the previous-race handler; when one of the
                            ' two changes, the other needs the same change to stay consistent.
                            If _dt.Rows.Count = 1 Then
                                '次のレースNoを設定
                                _RaceNo = TypeChangeCom.DBNull2Str(_dt.Rows(0)("raceNo"))
                                'タイトル変更
                                Me.Text = Mid(_Kaisaibi, 1, 4) + "年" +
                                            Mid(_Kaisaibi, 5, 2) + "月" +
                                            Mid(_Kaisaibi, 7, 2) + "日 " +
                                            KeibaInfo.GetKaijyoName(_KaijyoNo) + " " +
                                            _RaceNo + "R"
                                'オッズ表示文字列リストセット更新2018/07/04
                                For _Lc1 As Integer = 1 To 8
                                    _OddsMoji(_Lc1) = DBAccess.GetOddsMoji(_Kaisaibi, _KaijyoNo, _RaceNo, _Lc1)
                                Next
                                'レース情報取得
                                ReadRaceInfo()
                                '勝式タブ取得
                                Dim _Kachishiki As Integer = GetOddsKachishiki()
                                'オッズ情報リストセット更新2018/07/04
                                _Odds = DBAccess.GetOddsInfo(_Kaisaibi, _KaijyoNo,
                                                       _RaceNo, _Kachishiki, _OddsSort)
                                'オッズ情報を画面にセット
                                SetOdds()
                                '買い目情報の取得
                                _Kaime = GetKaime(_Kaisaibi, _KaijyoNo, _RaceNo)
                                '買い目並べ替え2018/07/04
                                _Kaime = KaimeCom.GetSortKaime(_KaimeSort, _Kaime)
                                '資金配分表にセット
                                KaimeSet()
                                '資金配分表の合計行をセット
                                KaimeTotalSet()
                                '払戻セット
                                HaraimodoshiSet(_Kaisaibi, _KaijyoNo, _RaceNo)
                            End If
                        End Using
                    End Using
                End Using
            End Using
        Catch ex As Exception
            'シーケンス情報ロギング
            ErrorModule.ExceptionProcess(ex)
        End Try
    End Sub

    '****************************************************************************
    '機能：タイマー1(時刻更新)2018/06/18
    '返値：終了コード
    '機能: 時刻更新 2018/06/18
    '****************************************************************************
    Private Sub Timer1_Tick _
    (ByVal sender As Object, _
        ByVal e As System.EventArgs) _
        Handles Timer1.Tick
        '時刻表示
        LblTime.Text = StrConv(Now.ToString("HH:mm:ss"), vbWide)
    End Sub

    '****************************************************************************
    '機能：タイマー2(時刻表示色変更1分後)2018/06/18
    '返値：終了コード
    '機能: 時刻表示を色変更 2018/06/18
    '****************************************************************************
    Private Sub Timer2_Tick _
    (ByVal sender As Object, _
        ByVal e As System.EventArgs) _
        Handles Timer2.Tick
        ' Timer2 only drives SetTimeColor. The blinking depends on repeated calls, because each
        ' call before the deadline flips the On/Off suffix.
        SetTimeColor()
    End Sub

    '****************************************************************************
    '機能：時刻表示色変更2018/05/13
    '返値：終了コード
    '機能: 時刻表示色を変更する 2018/06/18 かなりの部分を色変更
    '****************************************************************************
    Private Sub SetTimeColor()
        Try
            ' The current time is captured once, so every comparison in this call uses the same
            ' instant.
            _NowNow = Now
            ' Times are compared as fixed-width, zero-padded yyyyMMddHHmmss strings, so string
            ' order matches time order; on the same day, 09:30:00 formats as ...093000 and sorts
            ' before ...093001.
            _NowYyyyMMddHHmmss = _NowNow.ToString("yyyyMMddHHmmss")

            ' _DrawStatus 1 means the cancelled message is already drawn, so later ticks leave
            ' the grid untouched.
            If _ChushiFlg = 1 Then
                '中止の場合
                If _DrawStatus = 1 Then
                    '既に描画が済んでいる場合は描画をしない
                Else
                    '描画する
                    C1FlexGridRaceInfo1(0, _ColIndex2) _
                        = " このレースは中止です"
                    ' Both the label cell and the message cell take the cancellation style. While
                    ' _ChushiFlg is 1, the deadline and start-time logic in the Else branch is
                    ' never reached, so the banner stays as painted.
                    C1FlexGridRaceInfo1.SetCellStyle(0, _ColIndex1, "Big.TimeCancel.Center")
                    C1FlexGridRaceInfo1.SetCellStyle(0, _ColIndex2, "Big.TimeCancel.Center")
                    _DrawStatus = 1
                End If
            Else
                ' The comparison is strictly less-than. At the deadline second itself the race
                ' still counts as open, and the countdown branch runs with a difference of zero.
                If _DenwaShimekiriDateTime.ToString("yyyyMMddHHmmss") < _NowYyyyMMddHHmmss Then
                    '締切以後の場合
                    If _DrawStatus = 2 Then
                        '既に描画が済んでいる場合は描画をしない
                    Else
                        '描画する
                        C1FlexGridRaceInfo1(0, _ColIndex2) _
                            = " このレースは電話投票が締め切られました"
                        ' State 2 records that the closed banner is painted. The start-time check
                        ' after this If block still runs on every call.
                        C1FlexGridRaceInfo1.SetCellStyle(0, _ColIndex1, "Big.TimeOver.Center")
                        C1FlexGridRaceInfo1.SetCellStyle(0, _ColIndex2, "Big.TimeOver.Center")
                        _DrawStatus = 2
                    End If
                Else
                    '締切以前の場合
                    'タイムアラートの時間差算出
                    '2018/09/19タイマー間隔を1秒としたので10秒前ごとは時間差でなく秒数で判別
                    _TimeAlertDiff = DateDiff(DateInterval.Second, _NowNow, _DenwaShimekiriDateTime)
                    'フィールドに差を設定
                    C1FlexGridRaceInfo1(0, _ColIndex2) = GetFunByoMoji(_TimeAlertDiff)
                    ' Sorts the seconds left into bands, with the thresholds expected to shrink
                    ' from _TimeAlertSecond1 to _TimeAlertSecond3: a steady style at or above the
                    ' first, a non-blinking warning down to the second, then two blinking bands.
                    ' With thresholds of 300, 120 and 60, for example, 200 seconds falls in the
                    ' second band, 90 in the third and 30 in the last.
                    If _TimeAlertDiff >= _TimeAlertSecond1 Then
                        '時刻表示色背景色を書換え
                        If _DrawStatus = 3 Then
                            '既に描画が済んでいる場合は描画をしない
                        Else
                            '描画する
                            C1FlexGridRaceInfo1.SetCellStyle(0, _ColIndex1, "Big.TimeBefore.Center")
                            ' _DrawStatus 3 stops the steady style from being reapplied on every
                            ' tick; only states 5 and 6 repaint each time.
                            C1FlexGridRaceInfo1.SetCellStyle(0, _ColIndex2, "Big.TimeBefore.Center")
                            _DrawStatus = 3
                        End If
                    ElseIf _TimeAlertDiff < _TimeAlertSecond1 _
                        AndAlso _TimeAlertDiff > _TimeAlertSecond2 Then
                        '時刻表示色背景色を書換え
                        '点滅をOFFにする
                        C1FlexGridRaceInfo1.SetCellStyle(0, _ColIndex1, "Big.TimeBefore1Off.Center")
                        ' In this band the label cell is restyled on every call, but the message
                        ' cell only when the band is first entered, which state 4 tracks.
                        If _DrawStatus = 4 Then
                            '既に描画が済んでいる場合は描画をしない
                        Else
                            '描画する
                            C1FlexGridRaceInfo1.SetCellStyle(0, _ColIndex2, "Big.TimeBefore1Off.Center")
                            _DrawStatus = 4
                        End If
                        '点滅をonにする
                    ElseIf _TimeAlertDiff <= _TimeAlertSecond2 _
                                AndAlso _TimeAlertDiff > _TimeAlertSecond3 Then
                        '時刻表示色背景色を書換え
                        C1FlexGridRaceInfo1.SetCellStyle(0, _ColIndex1, "Big.TimeBefore1" + _DenwaShimekiriAlertColor + ".Center")
                        ' The style name joins the band prefix with the current suffix, so
                        ' successive calls apply Big.TimeBefore1On.Center and then
                        ' Big.TimeBefore1Off.Center, which produces the blink.
                        C1FlexGridRaceInfo1.SetCellStyle(0, _ColIndex2, "Big.TimeBefore1" + _DenwaShimekiriAlertColor + ".Center")
                        _DrawStatus = 5
                        '点滅をonにする
                    ElseIf _TimeAlertDiff <= _TimeAlertSecond3 Then
                        '時刻表示色背景色を書換え
                        C1FlexGridRaceInfo1.SetCellStyle(0, _ColIndex1, "Big.TimeBefore2" + _DenwaShimekiriAlertColor + ".Center")
                        ' The final band alternates the same way with the TimeBefore2 styles.
                        ' State 6 is recorded, but nothing checks it before repainting.
                        C1FlexGridRaceInfo1.SetCellStyle(0, _ColIndex2, "Big.TimeBefore2" + _DenwaShimekiriAlertColor + ".Center")
                        _DrawStatus = 6
                    End If
                    '投票締切1分前音声再生1
                    If _TimeAlertSound1 = 1 AndAlso
                        _TimeAlertDiff > 55 AndAlso _TimeAlertDiff <= 60 Then
                        ' The 55-to-60-second window gives several ticks a chance to match even if
                        ' one is late. Clearing _TimeAlertSound1 makes the clip play at most once
                        ' until the flag is set back to 1.
                        My.Computer.Audio.Play(My.Resources.tohyo1m, AudioPlayMode.Background)
                        _TimeAlertSound1 = 0
                    End If
                    '投票締切2分前音声再生2
                    If _TimeAlertSound2 = 1 AndAlso
                        _TimeAlertDiff > 115 AndAlso _TimeAlertDiff <= 120 Then
                        ' The two-minute clip follows the same once-only rule, with the
                        ' 115-to-120-second window and _TimeAlertSound2.
                        My.Computer.Audio.Play(My.Resources.tohyo2m, AudioPlayMode.Background)
                        _TimeAlertSound2 = 0
                    End If
                    '電話投票締め切り時刻文字色を更新
                    If _DenwaShimekiriAlertColor = "On" Then
                        ' The suffix flips at the end of every call before the deadline, including
                        ' calls in bands that do not use it, so the next blinking repaint uses the
                        ' opposite style.
                        _DenwaShimekiriAlertColor = "Off"
                    Else
                        _DenwaShimekiriAlertColor = "On"
                    End If
                End If
                '発走時刻が発走ずみの場合
                If _ShussoDateTime.ToString("yyyyMMddHHmmss") < _
                _NowYyyyMMddHHmmss Then
                    '発走済みはアラートで表示
                    C1FlexGridRaceInfo1.SetCellStyle(0, _ColIndex3, "Big.TimeOver.Center")
                    ' After the start time has passed, the start cell is marked overdue and the
                    ' method returns before the start-time countdown styling below.
                    Exit Sub
                End If
                '発走時刻文字色更新
                _TimeAlertDiff = DateDiff(DateInterval.Second,
                                                    _NowNow,
                                                    _ShussoDateTime)
                ' The start cell switches to the warning style once fewer than _TimeAlertSecond3
                ' seconds remain before the start; with a threshold of 60, that happens at 59
                ' seconds left.
                If _TimeAlertDiff >= _TimeAlertSecond3 Then
                    C1FlexGridRaceInfo1.SetCellStyle(0,
                                                _ColIndex3,
                                                "Big.TimeBefore.Center")
                Else
                    C1FlexGridRaceInfo1.SetCellStyle(0,
                                                _ColIndex3,
                                                "Big.TimeBefore1Off.Center")
                End If
            End If
        Catch ex As Exception
            'シーケンス情報ロギング
            ErrorModule.ExceptionProcess(ex)
        End Try
    End Sub

    '****************************************************************************
    '機能：締切分数文字列取得2018/05/13
    '返値：時刻表示文字列
    '機能: 時刻表示文字列取得
    '****************************************************************************
    Private Function GetFunByoMoji(ByVal pByo As Long) As String
        ' Builds the countdown text from a number of seconds. 3725 gives 1 hour with 125 left
        ' over, which splits into 2 minutes and 5 seconds, so the text reads 1時間2分5秒. Parts equal
        ' to zero are left out, so 120 gives only 2分.
        Dim _StrB As New System.Text.StringBuilder(" 電話投票締切まで")
        Dim _H As Long = pByo \ 3600
        Dim _Byo As Long = pByo Mod 3600
        Dim _M As Long = _Byo \ 60
        Dim _S As Long = _Byo Mod 60
        If _H <> 0 Then
            _StrB.Append(_H.ToString)
            _StrB.Append("時間")
        End If
        If _M <> 0 Then
            _StrB.Append(_M.ToString)
            _StrB.Append("分")
        End If
        If _S <> 0 Then
            _StrB.Append(_S.ToString)
            _StrB.Append("秒")
        End If
        _StrB.Append("です｡")
        ' When all three parts are zero, meaning exactly zero seconds remain, an empty string is
        ' returned, so the message cell is blanked at the deadline second.
        If _H = 0 AndAlso _M = 0 AndAlso _S = 0 Then
            Return ""
        End If
        Return _StrB.ToString
    End Function
    '****************************************************************************
    '機能：マウスクリックイベント2018/09/14
    '返値：終了コード
    '機能: flexgridの行をソートする
    '****************************************************************************
    Private Sub C1FlexGridRaceCard1_MouseClick _
    (ByVal sender As System.Object, _
        ByVal e As System.Windows.Forms.MouseEventArgs) _
        Handles C1FlexGridRaceCard1.MouseClick

        '出馬情報リストソート処理
        'マウスでクリックされた位置が、グリッドのどこなのか調べる
        Dim _Fg As C1.Win.C1FlexGrid.C1FlexGrid = _
            CType(sender, C1.Win.C1FlexGrid.C1FlexGrid)
        ' A negative row passes neither the header check nor the data-row check, so a click
        ' outside the grid's rows does nothing.
        Dim _Row As Integer = _Fg.MouseRow '行
        Dim _Col As Integer = _Fg.MouseCol '列
        Const _OFFSET As Integer = 1
        ' Rows 0 to 2 are header rows. Data row r shows _UmaRace(r - 2), so clicking row 5 refers
        ' to index 3, and row 3 holds the first horse at index 1.
        Const _OFFSET_1 As Integer = 2
        '並べ替え作業用リスト
        Dim _UmaRaceTmp() As DBAccess.UmaRaceStruct
        'ヘッダー行がクリックされた場合
        If _Row >= 0 AndAlso _Row <= _OFFSET_1 Then
            ' The scratch array matches _UmaRace's bounds. The merge sort orders elements 1
            ' through the upper bound by the clicked column, and UmaRaceSet then redraws starting
            ' from index 1.
            ReDim _UmaRaceTmp(UBound(_UmaRace))
            'クリックされたフィールドの内容に基きソートする
            ShussohyoMergeSort1(_Col,
                                _UmaRace,
                                _UmaRaceTmp,
                                _OFFSET,
                                UBound(_UmaRace))
            UmaRaceSet(_OFFSET)
        Else
            'Rowが範囲内の場合
            If _Row > _OFFSET_1 AndAlso _Row - _OFFSET_1 <= UBound(_UmaRace) Then
                ' Only the pedigree-number and jockey-code columns open history dialogs; clicks in
                ' other data cells do nothing. The range check above keeps _Row - 2 inside
                ' _UmaRace.
                If _Col = _COL_KETTONO Then
                    Using _UmaRirekiForm As New _
                        UmaRirekiForm(_Kaisaibi,
                                        _KaijyoNo,
                                        _RaceNo,
                                        _UmaRace(_Row - _OFFSET_1).kettoNo,
                                        _UmaRace(_Row - _OFFSET_1).umaban,
                                        _UmaRace(_Row - _OFFSET_1).wakuban,
                                        _UmaRace(_Row - _OFFSET_1).bamei)
                        ' This dialog is shown without an owner, unlike the toolbar dialogs, and
                        ' the Using block disposes it once it closes.
                        _UmaRirekiForm.ShowDialog()
                    End Using
                ElseIf _Col = _COL_KISHUCD Then
                    Using _KishuRirekiForm As New _
                        KishuRirekiForm(_Kaisaibi,
                                        _KaijyoNo,
                                        _RaceNo,
                                        _UmaRace(_Row - _OFFSET_1).kishuCd,
                                        _UmaRace(_Row - _OFFSET_1).kishuRyakusho)
                        ' Opens the jockey history the same way, passing the jockey code and short
                        ' name taken from the clicked row's entry.
                        _KishuRirekiForm.ShowDialog()
                    End Using
                End If
            End If
        End If
    End Sub
End Class
