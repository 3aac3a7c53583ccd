' Fetches one race day's real-time data through a JV-Link session and passes each raw record to a
' data-access helper, showing progress on the form's labels. The constructor initialises the
' session and stores the day, venue and race keys. The Shown handler runs GetDataSokuho (race,
' entry, payout, start-time change, DM and WH streams). When odds import is on, it then runs
' GetSokuhoOdds and GetSokuhoJKOdds for the given race, or for every race of the day read back
' from the RACE table, and closes the form. Each fetch method holds a named mutex only around its
' open call, reads records until end of data or an error, and closes the session in Finally; a
' -504 open result sets a shared flag that makes every later fetch on this form return at once.
Option Explicit On

Friend Class JraVanSokuhoDataForm

    ''' <summary>
    ''' Becomes 1 when any open returns -504 and is never reset. GetDataSokuho, GetSokuhoOdds and
    ''' GetSokuhoJKOdds all check it before anything else and return without opening. One
    ''' maintenance answer therefore stops every remaining fetch of this form, including the rest of
    ''' the per-race loop in the Shown handler.
    ''' </summary>
    Private _ServerMaintenanceFlg As Integer = 0

    ''' <summary>
    ''' One data-access object per record kind, created with the form and reused for every record.
    ''' Each is handed the raw record buffer as read; this class only routes records by their
    ''' two-character type code and by venue and race.
    ''' </summary>
    Private DBAccessRace As DBAccessRace = New DBAccessRace()
    Private DBAccessUmaRace As DBAccessUmaRace = New DBAccessUmaRace()
    Private DBAccessHarai As DBAccessHarai = New DBAccessHarai()
    Private DBAccessHassouTimeChange As DBAccessHassouTimeChange = New DBAccessHassouTimeChange()
    Private DBAccessOddsTFWAKUJK As DBAccessOddsTFWAKUJK = New DBAccessOddsTFWAKUJK()
    Private DBAccessOdds2RFJK As DBAccessOdds2RFJK = New DBAccessOdds2RFJK()
    Private DBAccessOddsWideJK As DBAccessOddsWideJK = New DBAccessOddsWideJK()
    Private DBAccessOdds2RTJK As DBAccessOdds2RTJK = New DBAccessOdds2RTJK()
    Private DBAccessOdds3RFJK As DBAccessOdds3RFJK = New DBAccessOdds3RFJK()
    Private DBAccessOdds3RTJK As DBAccessOdds3RTJK = New DBAccessOdds3RTJK()

    ''' <summary>
    ''' The single JV-Link session for the whole form. It is initialised once in the constructor and
    ''' passed to every fetch method. Each method opens one stream on it and closes it in Finally,
    ''' so only one stream is open at a time and each open starts from a closed session.
    ''' </summary>
    Private _AxJVLink As JVDTLabLib.JVLink
    ''' <summary>
    ''' Keys from the caller: the day as eight characters in year, month, day order, cut by fixed
    ''' positions throughout, and venue and race codes that may be empty, which the per-record
    ''' filters treat as "any".
    ''' </summary>
    Private _Kaisaibi As String
    Private _KaijyoNo As String
    Private _RaceNo As String

    ''' <summary>
    ''' pKaisaibi must be eight digits in year, month, day order: the title, the progress message
    ''' and the DateTime built in GetSokuhoJKOdds all slice it by position. A shorter value gives a
    ''' truncated title here and a conversion exception later, which GetSokuhoJKOdds reports through
    ''' its own handler.
    ''' </summary>
    Public Sub New(ByVal pKaisaibi As String, ByVal pKaijyoNo As String, ByVal pRaceNo As String)

        ' この呼び出しはデザイナーで必要です。
        InitializeComponent()

        Me.Icon = My.Resources.softicon

        _Kaisaibi = pKaisaibi
        _KaijyoNo = pKaijyoNo
        _RaceNo = pRaceNo

        '中央競馬用１
        _AxJVLink = New JVDTLabLib.JVLink
        ' JVInit must succeed before any JVRTOpen. On a non-zero result the mapped error text is
        ' shown and End terminates the whole application immediately, instead of returning to the
        ' code that created the form.
        Dim Ret As Integer = _AxJVLink.JVInit("UNKNOWN")
        If Ret <> 0 Then
            MessageBox.Show(JraVan.GetJVInitError(Ret), APP_TITLE, MessageBoxButtons.OK, MessageBoxIcon.Error)
            End
        End If

        ' Characters 1–4, 5–6 and 7–8 of the day key become year, month and day, so a key with
        ' year Y, month M and day D reads as Y年M月D日 followed by the in-progress text.
        Me.Text = Mid(_Kaisaibi, 1, 4) & "年" & Mid(_Kaisaibi, 5, 2) & "月" & Mid(_Kaisaibi, 7, 2) & "日　速報系データ取得中・・・"

    End Sub

    ''' <summary>
    ''' Work starts on Shown rather than in the constructor so the window is already visible;
    ''' DoEvents lets it paint before the long, blocking JV-Link reads on the UI thread.
    ''' </summary>
    Private Sub JraVanSokuhoDataForm_Shown(ByVal sender As Object, ByVal e As EventArgs) Handles MyBase.Shown
        Try

            Application.DoEvents()

            ' An empty day key skips all fetching. The form still reaches the UpdateZensoInfo
            ' check below and then closes in Finally.
            If _Kaisaibi <> "" Then

                '速報データ取得
                GetDataSokuho(_Kaisaibi, _KaijyoNo, _RaceNo, _AxJVLink)

                ' GetDataSokuho handles its own exceptions, so odds are still attempted after a
                ' race stream fails, unless that failure set the maintenance flag. This block only
                ' runs with odds import on; each odds type also has its own flag, checked inside
                ' GetSokuhoOdds.
                If JraVanSetInfo.ODDS_TorikomiFlg = 1 Then

                    ' Only when both venue and race are given is a single race fetched. If either
                    ' is empty, including the case where only the venue is given, the Else branch
                    ' fetches odds for every race of the day found in the RACE table.
                    If _KaijyoNo <> "" AndAlso _RaceNo <> "" Then

                        ' Latest odds come first. The time-series odds follow and need the race's
                        ' start time from the database to compute their cut-off.
                        GetSokuhoOdds(_Kaisaibi, _KaijyoNo, _RaceNo, _AxJVLink)

                        Dim sbS As System.Text.StringBuilder = New System.Text.StringBuilder
                        ' The RACE query runs after GetDataSokuho has run its race and
                        ' start-time-change streams. Parameters carry the three keys; at most one
                        ' row per day, venue and race is expected.
                        sbS.Append("SELECT * FROM RACE WHERE Kaisaibi = @Kaisaibi")
                        sbS.Append(" AND KaijyoNo = @KaijyoNo")
                        sbS.Append(" AND RaceNo = @RaceNo")

                        Using connDB As System.Data.SQLite.SQLiteConnection = GetConnectDB()

                            'DBオープン
                            Using adp As System.Data.SQLite.SQLiteDataAdapter = New System.Data.SQLite.SQLiteDataAdapter(sbS.ToString, connDB)
                                adp.SelectCommand.Parameters.AddWithValue("@Kaisaibi", _Kaisaibi)
                                adp.SelectCommand.Parameters.AddWithValue("@KaijyoNo", _KaijyoNo)
                                adp.SelectCommand.Parameters.AddWithValue("@RaceNo", _RaceNo)

                                Using tbl As DataTable = New DataTable()
                                    adp.Fill(tbl)

                                    ' Only an exactly-one-row result is used. With no matching
                                    ' row, the time-series odds for this race are skipped silently
                                    ' and no message is shown.
                                    If tbl.Rows.Count = 1 Then
                                        Dim Hasso As String = TypeChangeCom.DBNull2Str(tbl.Rows(0)("HassoTime"))
                                        ' GetSokuhoJKOdds slices this value as HHMM, with
                                        ' characters 1–2 as the hour and 3–4 as the minute.
                                        ' Anything that is not four digits makes the time-series
                                        ' fetch fail inside its own handler, without stopping this
                                        ' method.
                                        Dim DeadLineHHMM As String = KeibaInfo.GetDeadLineHHMM(Hasso)

                                        GetSokuhoJKOdds(_Kaisaibi, _KaijyoNo, _RaceNo, DeadLineHHMM, _AxJVLink)
                                    End If

                                End Using
                            End Using
                        End Using

                    Else
                        Dim sbSql As System.Text.StringBuilder = New System.Text.StringBuilder
                        sbSql.Append("SELECT * FROM RACE WHERE Kaisaibi = @Kaisaibi")
                        ' Venue codes are compared as text, so the range holds codes from '01' to
                        ' '10' in text order, and rows arrive venue by venue. RaceNo is not in the
                        ' ORDER BY, so races within a venue come in whatever order SQLite returns
                        ' them.
                        sbSql.Append(" AND KaijyoNo >= '01' AND KaijyoNo <= '10' ORDER BY KaijyoNo ASC")

                        Using connDB As System.Data.SQLite.SQLiteConnection = GetConnectDB()

                            'DBオープン
                            Using adp As System.Data.SQLite.SQLiteDataAdapter = New System.Data.SQLite.SQLiteDataAdapter(sbSql.ToString, connDB)
                                adp.SelectCommand.Parameters.AddWithValue("@Kaisaibi", _Kaisaibi)

                                Using tbl As DataTable = New DataTable()
                                    adp.Fill(tbl)

                                    Dim kaijyono As String
                                    Dim raceno As String
                                    Dim Hasso As String
                                    Dim DeadLineHHMM As String

                                    ' Each race gets its own open, read and close of both odds
                                    ' streams. Once an open reports maintenance, the flag makes
                                    ' every remaining call in this loop return at once, so the
                                    ' loop finishes without further opens.
                                    For i As Integer = 0 To tbl.Rows.Count - 1
                                        kaijyono = TypeChangeCom.DBNull2Str(tbl.Rows(i)("KaijyoNo"))
                                        raceno = TypeChangeCom.DBNull2Str(tbl.Rows(i)("RaceNo"))
                                        Hasso = TypeChangeCom.DBNull2Str(tbl.Rows(i)("HassoTime"))
                                        ' Computed per row because each race has its own start
                                        ' time; the same form-wide day key is passed with the
                                        ' row's own venue and race.
                                        DeadLineHHMM = KeibaInfo.GetDeadLineHHMM(Hasso)

                                        ' Venue and race come from the row, so the 0B30 and 0B41
                                        ' keys are always complete here even when the form was
                                        ' given empty codes.
                                        GetSokuhoOdds(_Kaisaibi, kaijyono, raceno, _AxJVLink)
                                        GetSokuhoJKOdds(_Kaisaibi, kaijyono, raceno, DeadLineHHMM, _AxJVLink)
                                    Next
                                End Using
                            End Using

                        End Using

                    End If

                End If

            End If

            ' Sits outside the day-key check, so it runs whenever the setting is on: with an empty
            ' day key, after failed fetches, or after maintenance was reported. An exception here
            ' is handled by the same Catch.
            If JraVanSetInfo.RACE_UpdateZensoInfoFlg = 1 Then
                Me.DBAccessUmaRace.UpdateZensoInfo(Me)
            End If

            Application.DoEvents()
        Catch ex As Exception
            ExceptionProcess(ex)
        Finally
            ' Finally closes the form on every path, including after an exception. The short sleep
            ' keeps the last progress text on screen briefly before Close.
            System.Threading.Thread.Sleep(100)
            Me.Close()
        End Try
    End Sub

    ''' <summary>
    ''' Reads four real-time streams for the day in fixed order: 0B12 (RA, SE and HR records), 0B14
    ''' (TC), 0B13 (DM) and 0B11 (WH). Each stream is opened with the day key alone, so venue and
    ''' race filtering is done record by record. Any failed open or read error returns from the
    ''' whole method, so later streams are not read in that run, and the outer Finally still calls
    ''' JVClose. pAxJVLink is only used, never reassigned.
    ''' </summary>
    Private Sub GetDataSokuho(ByVal pKaisaibi As String, ByVal pKaijyoNo As String, ByVal pRaceNo As String, ByRef pAxJVLink As JVDTLabLib.JVLink)

        Try
            ' The check comes before any open, so after a -504 on this form no stream is requested
            ' again.
            If _ServerMaintenanceFlg <> 0 Then Exit Sub

            Dim Ret As Integer
            Dim Ret2 As Integer
            Dim JVDataName As String = ""
            Dim JVot As String = ""
            Dim JVkw As String = ""
            Dim JVds As String = ""
            Dim Buff(0) As Byte
            ' Size passed to every JVGets call. Buff is re-dimensioned to one element before each
            ' read and receives the record from JVGets.
            Dim ReadFData As Integer = 200000
            Dim RecKey As String

            Dim sbLog1 As System.Text.StringBuilder = New System.Text.StringBuilder("")
            Dim sbLog2 As System.Text.StringBuilder = New System.Text.StringBuilder("")
            Dim sbMsg As System.Text.StringBuilder = New System.Text.StringBuilder("")
            Dim sbKuyo As System.Text.StringBuilder = New System.Text.StringBuilder("")
            Dim sbKai As System.Text.StringBuilder = New System.Text.StringBuilder("")
            Dim sbRa1 As System.Text.StringBuilder = New System.Text.StringBuilder("")

            ' The day text is built once and shown as the second progress line for every stored
            ' record of every stream.
            sbMsg.Clear()
            sbMsg.Append("開催日:")
            sbMsg.Append(Mid(_Kaisaibi, 1, 4))
            sbMsg.Append("/")
            sbMsg.Append(Mid(_Kaisaibi, 5, 2))
            sbMsg.Append("/")
            sbMsg.Append(Mid(_Kaisaibi, 7, 2))

            'レース情報(速報)　0B12
            JVot = "0B12"
            JVkw = _Kaisaibi
            ' The named mutex is held only around JVRTOpen, so other threads or processes using
            ' the same name wait for this open to finish; the reading loop afterwards runs without
            ' it. The inner Finally releases it on every exit, including the early Exit Sub paths.
            Using m As System.Threading.Mutex = New System.Threading.Mutex(False, "JV-LINK")
                Try
                    m.WaitOne()
                    ' Result codes: 0 goes on to reading. -1 and -2 return silently with nothing
                    ' read. -504 sets the maintenance flag and returns. Any other code shows the
                    ' mapped error text and returns, so the remaining streams of this method are
                    ' skipped.
                    Ret = pAxJVLink.JVRTOpen(JVot, JVkw)

                    If Ret = 0 Then
                    ElseIf Ret = -1 Then
                        Exit Sub
                    ElseIf Ret = -2 Then
                        Exit Sub
                    ElseIf Ret = -504 Then
                        _ServerMaintenanceFlg = 1                       ''メンテ中フラグON
                        Exit Sub
                    Else
                        MessageBox.Show(JraVan.GetJVOpenError(Ret), APP_TITLE, MessageBoxButtons.OK, MessageBoxIcon.Error)

                        ' Codes -301 to -303 are treated as missing key setup: the setup address
                        ' goes to WebCom.WebNavigate1 and End terminates the application right
                        ' after the message box.
                        If Ret = -301 OrElse Ret = -302 OrElse Ret = -303 Then   '要ﾊﾟｽﾜｰﾄﾞ設定（UmaConn)
                            WebCom.WebNavigate1(JRA_VAN_KEY_SETUP_URL)    'パスワードのセットアップ用URLを開く
                            End
                        End If
                        Exit Sub
                    End If

                    If Ret <> 0 Then
                        MessageBox.Show(JraVan.GetJVOpenError(Ret), APP_TITLE, MessageBoxButtons.OK, MessageBoxIcon.Error)
                        Exit Sub
                    End If

                Catch ex As Exception
                    ' Rethrown after the inner Finally releases the mutex, so the outer Catch
                    ' reports it through ExceptionProcess and the outer Finally closes the
                    ' session.
                    Throw

                Finally
                    m.ReleaseMutex()
                End Try
            End Using

            ' JVGets results: a positive value means a record was read. 0 ends the stream, and -1
            ' marks a file change, after which the loop simply reads again. Any value below -1 is
            ' shown on the form and ends the whole method, skipping the later streams.
            While True

                ReDim Buff(0)
                Ret = pAxJVLink.JVGets(Buff, ReadFData, JVDataName)
                If Ret > 0 Then
                    'データ有り
                    RecKey = TypeChangeCom.byte2str(Buff, 1, 2)

                    ' The current file name is shown for every record read, including record types
                    ' this stream then ignores.
                    SetDspFileName(JVDataName)

                    If RecKey = "RA" Then   '0B12 レース情報(速報) RA

                        ' The venue code is the two characters at position 20 and the race number
                        ' the two at position 26; the race field is read only after the venue has
                        ' matched. An empty pKaijyoNo or pRaceNo accepts every value, so with both
                        ' empty the whole day's records are stored.
                        Dim Kaijyo As String = TypeChangeCom.byte2str(Buff, 20, 2)
                        Dim Race As String

                        If pKaijyoNo = "" OrElse (pKaijyoNo <> "" AndAlso Kaijyo = pKaijyoNo) Then

                            Race = TypeChangeCom.byte2str(Buff, 26, 2)

                            If pRaceNo = "" OrElse (pRaceNo <> "" AndAlso Race = pRaceNo) Then

                                sbLog1.Clear()
                                sbLog1.Append(JVot)
                                sbLog1.Append(":")
                                sbLog1.Append(RecKey)

                                sbKai.Clear()
                                sbKai.Append(Kaijyo)
                                sbKai.Append(":")
                                sbKai.Append(KeibaInfo.GetKaijyoName(Kaijyo))

                                sbRa1.Clear()
                                sbRa1.Append(Race)
                                sbRa1.Append("R")

                                ' The five progress lines are the stream and record type, the day,
                                ' the venue code with its name, the race number with R, and an
                                ' empty fifth line.
                                SetDspMsg(sbLog1.ToString, sbMsg.ToString, sbKai.ToString, sbRa1.ToString, "")

                                ' The whole raw record is passed on unchanged; nothing beyond the
                                ' venue and race match is checked here.
                                Me.DBAccessRace.EntryRace(Buff)

                            End If

                        End If

                    ElseIf RecKey = "SE" Then   '0B12 レース情報(速報) SE

                        Dim Kaijyo As String = TypeChangeCom.byte2str(Buff, 20, 2)
                        Dim Race As String

                        If pKaijyoNo = "" OrElse (pKaijyoNo <> "" AndAlso Kaijyo = pKaijyoNo) Then

                            Race = TypeChangeCom.byte2str(Buff, 26, 2)

                            If pRaceNo = "" OrElse (pRaceNo <> "" AndAlso Race = pRaceNo) Then

                                Dim Umaban As String

                                ' Horse number at position 29. Records whose number is '00' are
                                ' neither shown nor stored.
                                Umaban = TypeChangeCom.byte2str(Buff, 29, 2)

                                If Umaban <> "00" Then

                                    sbLog1.Clear()
                                    sbLog1.Append(JVot)
                                    sbLog1.Append(":")
                                    sbLog1.Append(RecKey)

                                    sbKai.Clear()
                                    sbKai.Append(Kaijyo)
                                    sbKai.Append(":")
                                    sbKai.Append(KeibaInfo.GetKaijyoName(Kaijyo))

                                    sbRa1.Clear()
                                    sbRa1.Append(Race)
                                    sbRa1.Append("R")

                                    sbKuyo.Clear()
                                    sbKuyo.Append(Umaban)
                                    sbKuyo.Append(":")
                                    ' The 36-character field at position 41 is trimmed and shown
                                    ' after the horse number on the fifth progress line.
                                    sbKuyo.Append(TypeChangeCom.byte2str(Buff, 41, 36).Trim)

                                    SetDspMsg(sbLog1.ToString, sbMsg.ToString, sbKai.ToString, sbRa1.ToString, sbKuyo.ToString)

                                    Me.DBAccessUmaRace.EntryUmaRace(Buff)

                                End If

                            End If

                        End If

                    ElseIf RecKey = "HR" Then   '0B12 払戻情報(速報) 

                        ' Payout records arrive on the same stream either way, but are displayed
                        ' and stored only when payout import is on. With the flag off, only the
                        ' file name label changes.
                        If JraVanSetInfo.HR_TorikomiFlg = 1 Then
                            Dim Kaijyo As String = TypeChangeCom.byte2str(Buff, 20, 2)
                            Dim Race As String

                            If pKaijyoNo = "" OrElse (pKaijyoNo <> "" AndAlso Kaijyo = pKaijyoNo) Then

                                Race = TypeChangeCom.byte2str(Buff, 26, 2)

                                If pRaceNo = "" OrElse (pRaceNo <> "" AndAlso Race = pRaceNo) Then

                                    sbLog1.Clear()
                                    sbLog1.Append(JVot)
                                    sbLog1.Append(":")
                                    sbLog1.Append(RecKey)

                                    sbKai.Clear()
                                    sbKai.Append(Kaijyo)
                                    sbKai.Append(":")
                                    sbKai.Append(KeibaInfo.GetKaijyoName(Kaijyo))

                                    sbRa1.Clear()
                                    sbRa1.Append(Race)
                                    sbRa1.Append("R")

                                    SetDspMsg(sbLog1.ToString, sbMsg.ToString, sbKai.ToString, sbRa1.ToString, "")

                                    Me.DBAccessHarai.EntryHarai(Buff)

                                End If

                            End If
                        End If

                    End If

                ElseIf Ret = 0 Then
                    'データ終了
                    Exit While

                ElseIf Ret = -1 Then
                    'ファイルの切り替わり
                    '処理続行

                ElseIf Ret < -1 Then
                    'エラー
                    SetDspMsg(JVot, JraVan.GetJVReadError(Ret), "", "", "")
                    Exit Sub

                End If

            End While

            ' Closed before the next open because the following stream is opened on the same
            ' session object.
            pAxJVLink.JVClose()

            'レース情報(変更)　0B14
            JVot = "0B14"
            ' Start-time changes are also requested for the whole day, with no venue or race in
            ' the key.
            JVkw = _Kaisaibi
            Using m As System.Threading.Mutex = New System.Threading.Mutex(False, "JV-LINK")
                Try
                    m.WaitOne()
                    Ret = pAxJVLink.JVRTOpen(JVot, JVkw)

                    If Ret = 0 Then
                    ElseIf Ret = -1 Then
                        Exit Sub
                    ElseIf Ret = -2 Then
                        Exit Sub
                    ElseIf Ret = -504 Then
                        _ServerMaintenanceFlg = 1                       ''メンテ中フラグON
                        Exit Sub
                    Else
                        MessageBox.Show(JraVan.GetJVOpenError(Ret), APP_TITLE, MessageBoxButtons.OK, MessageBoxIcon.Error)

                        If Ret = -301 OrElse Ret = -302 OrElse Ret = -303 Then   '要ﾊﾟｽﾜｰﾄﾞ設定（UmaConn)
                            WebCom.WebNavigate1(JRA_VAN_KEY_SETUP_URL)    'パスワードのセットアップ用URLを開く
                            End
                        End If
                        Exit Sub
                    End If

                    If Ret <> 0 Then
                        MessageBox.Show(JraVan.GetJVOpenError(Ret), APP_TITLE, MessageBoxButtons.OK, MessageBoxIcon.Error)
                        Exit Sub
                    End If

                Catch ex As Exception
                    Throw

                Finally
                    m.ReleaseMutex()
                End Try
            End Using

            While True

                ReDim Buff(0)
                Ret = pAxJVLink.JVGets(Buff, ReadFData, JVDataName)
                If Ret > 0 Then
                    'データ有り
                    RecKey = TypeChangeCom.byte2str(Buff, 1, 2)

                    SetDspFileName(JVDataName)

                    ' Unlike the other record types, TC records get no venue or race filter, so
                    ' every start-time change of the day is stored even when a single race was
                    ' requested.
                    If RecKey = "TC" Then   '0B14 発走時刻変更
                        Dim Kaijyo As String = TypeChangeCom.byte2str(Buff, 20, 2)
                        Dim Race As String

                        Race = TypeChangeCom.byte2str(Buff, 26, 2)

                        sbLog1.Clear()
                        sbLog1.Append(JVot)
                        sbLog1.Append(":")
                        sbLog1.Append(RecKey)

                        sbKai.Clear()
                        sbKai.Append(Kaijyo)
                        sbKai.Append(":")
                        sbKai.Append(KeibaInfo.GetKaijyoName(Kaijyo))

                        sbRa1.Clear()
                        sbRa1.Append(Race)
                        sbRa1.Append("R")

                        SetDspMsg(sbLog1.ToString, sbMsg.ToString, sbKai.ToString, sbRa1.ToString, "")

                        Me.DBAccessHassouTimeChange.EntryHassouTimeChange(Buff)

                    End If

                ElseIf Ret = 0 Then
                    'データ終了
                    Exit While

                ElseIf Ret = -1 Then
                    'ファイルの切り替わり
                    '処理続行

                ElseIf Ret < -1 Then
                    'エラー
                    SetDspMsg(JVot, JraVan.GetJVReadError(Ret), "", "", "")
                    Exit Sub

                End If

            End While

            pAxJVLink.JVClose()

            'レース情報(確定)　0B13
            JVot = "0B13"
            JVkw = _Kaisaibi
            ' Same open handling as above. A failure here returns after the race and change data
            ' have been stored and skips the DM and WH streams.
            Using m As System.Threading.Mutex = New System.Threading.Mutex(False, "JV-LINK")
                Try
                    m.WaitOne()
                    Ret = pAxJVLink.JVRTOpen(JVot, JVkw)

                    If Ret = 0 Then
                    ElseIf Ret = -1 Then
                        Exit Sub
                    ElseIf Ret = -2 Then
                        Exit Sub
                    ElseIf Ret = -504 Then
                        _ServerMaintenanceFlg = 1                       ''メンテ中フラグON
                        Exit Sub
                    Else
                        MessageBox.Show(JraVan.GetJVOpenError(Ret), APP_TITLE, MessageBoxButtons.OK, MessageBoxIcon.Error)

                        If Ret = -301 OrElse Ret = -302 OrElse Ret = -303 Then   '要ﾊﾟｽﾜｰﾄﾞ設定（UmaConn)
                            WebCom.WebNavigate1(JRA_VAN_KEY_SETUP_URL)    'パスワードのセットアップ用URLを開く
                            End
                        End If
                        Exit Sub
                    End If

                    If Ret <> 0 Then
                        MessageBox.Show(JraVan.GetJVOpenError(Ret), APP_TITLE, MessageBoxButtons.OK, MessageBoxIcon.Error)
                        Exit Sub
                    End If

                Catch ex As Exception
                    Throw

                Finally
                    m.ReleaseMutex()
                End Try
            End Using

            While True

                ReDim Buff(0)
                Ret = pAxJVLink.JVGets(Buff, ReadFData, JVDataName)
                If Ret > 0 Then
                    'データ有り
                    RecKey = TypeChangeCom.byte2str(Buff, 1, 2)

                    SetDspFileName(JVDataName)

                    ' DM records go through the same venue and race filter and are passed to the
                    ' horse-entry object's UpdateDM.
                    If RecKey = "DM" Then   '0B13 データマイニング予想
                        Dim Kaijyo As String = TypeChangeCom.byte2str(Buff, 20, 2)
                        Dim Race As String

                        If pKaijyoNo = "" OrElse (pKaijyoNo <> "" AndAlso Kaijyo = pKaijyoNo) Then

                            Race = TypeChangeCom.byte2str(Buff, 26, 2)

                            If pRaceNo = "" OrElse (pRaceNo <> "" AndAlso Race = pRaceNo) Then

                                sbLog1.Clear()
                                sbLog1.Append(JVot)
                                sbLog1.Append(":")
                                sbLog1.Append(RecKey)

                                sbKai.Clear()
                                sbKai.Append(Kaijyo)
                                sbKai.Append(":")
                                sbKai.Append(KeibaInfo.GetKaijyoName(Kaijyo))

                                sbRa1.Clear()
                                sbRa1.Append(Race)
                                sbRa1.Append("R")

                                SetDspMsg(sbLog1.ToString, sbMsg.ToString, sbKai.ToString, sbRa1.ToString, "")

                                Me.DBAccessUmaRace.UpdateDM(Buff)

                            End If

                        End If

                    End If

                ElseIf Ret = 0 Then
                    'データ終了
                    Exit While

                ElseIf Ret = -1 Then
                    'ファイルの切り替わり
                    '処理続行

                ElseIf Ret < -1 Then
                    'エラー
                    SetDspMsg(JVot, JraVan.GetJVReadError(Ret), "", "", "")
                    Exit Sub

                End If

            End While

            ' The third stream is closed before the last one is opened on the same session.
            pAxJVLink.JVClose()

            '速報馬体重 0B11
            JVot = "0B11"
            JVkw = _Kaisaibi
            Using m As System.Threading.Mutex = New System.Threading.Mutex(False, "JV-LINK")
                Try
                    m.WaitOne()
                    Ret = pAxJVLink.JVRTOpen(JVot, JVkw)

                    If Ret = 0 Then
                    ElseIf Ret = -1 Then
                        Exit Sub
                    ElseIf Ret = -2 Then
                        Exit Sub
                    ElseIf Ret = -504 Then
                        _ServerMaintenanceFlg = 1                       ''メンテ中フラグON
                        Exit Sub
                    Else
                        MessageBox.Show(JraVan.GetJVOpenError(Ret), APP_TITLE, MessageBoxButtons.OK, MessageBoxIcon.Error)

                        If Ret = -301 OrElse Ret = -302 OrElse Ret = -303 Then   '要ﾊﾟｽﾜｰﾄﾞ設定（UmaConn)
                            WebCom.WebNavigate1(JRA_VAN_KEY_SETUP_URL)    'パスワードのセットアップ用URLを開く
                            End
                        End If
                        Exit Sub
                    End If

                    If Ret <> 0 Then
                        MessageBox.Show(JraVan.GetJVOpenError(Ret), APP_TITLE, MessageBoxButtons.OK, MessageBoxIcon.Error)
                        Exit Sub
                    End If

                Catch ex As Exception
                    Throw

                Finally
                    m.ReleaseMutex()
                End Try
            End Using

            While True

                ReDim Buff(0)
                Ret = pAxJVLink.JVGets(Buff, ReadFData, JVDataName)
                If Ret > 0 Then
                    'データ有り
                    RecKey = TypeChangeCom.byte2str(Buff, 1, 2)

                    SetDspFileName(JVDataName)

                    ' WH records are passed to UpdateBataijyu after the same venue and race
                    ' filter; other record types in this stream are ignored.
                    If RecKey = "WH" Then   '0B11 
                        Dim Kaijyo As String = TypeChangeCom.byte2str(Buff, 20, 2)
                        Dim Race As String

                        If pKaijyoNo = "" OrElse (pKaijyoNo <> "" AndAlso Kaijyo = pKaijyoNo) Then

                            Race = TypeChangeCom.byte2str(Buff, 26, 2)

                            If pRaceNo = "" OrElse (pRaceNo <> "" AndAlso Race = pRaceNo) Then

                                sbLog1.Clear()
                                sbLog1.Append(JVot)
                                sbLog1.Append(":")
                                sbLog1.Append(RecKey)

                                sbKai.Clear()
                                sbKai.Append(Kaijyo)
                                sbKai.Append(":")
                                sbKai.Append(KeibaInfo.GetKaijyoName(Kaijyo))

                                sbRa1.Clear()
                                sbRa1.Append(Race)
                                sbRa1.Append("R")

                                SetDspMsg(sbLog1.ToString, sbMsg.ToString, sbKai.ToString, sbRa1.ToString, "")

                                Me.DBAccessUmaRace.UpdateBataijyu(Buff)

                            End If

                        End If

                    End If

                ElseIf Ret = 0 Then
                    'データ終了
                    Exit While

                ElseIf Ret = -1 Then
                    'ファイルの切り替わり
                    '処理続行

                ElseIf Ret < -1 Then
                    'エラー
                    SetDspMsg(JVot, JraVan.GetJVReadError(Ret), "", "", "")
                    Exit Sub

                End If

            End While

        Catch ex As Exception
            ExceptionProcess(ex)
        Finally
            ' Runs on every exit of the method, including the return at the maintenance check
            ' before anything was opened and after any exception reported above.
            pAxJVLink.JVClose()
        End Try

    End Sub

    ''' <summary>
    ''' Opens the 0B30 stream keyed by day, venue and race joined together, so day key + '05' + '11'
    ''' gives the day key followed by '0511'. O1 to O6 records each go to their own object when both
    ''' the general odds flag and that type's flag are 1. Other record types are ignored, and the
    ''' venue and race checks still run on every record.
    ''' </summary>
    Private Sub GetSokuhoOdds(ByVal pKaisaibi As String, ByVal pKaijyoNo As String, ByVal pRaceNo As String, ByRef pAxJVLink As JVDTLabLib.JVLink)

        Try
            If _ServerMaintenanceFlg <> 0 Then Exit Sub

            Dim Ret As Integer
            Dim Ret2 As Integer
            Dim JVDataName As String = ""
            Dim JVot As String = ""
            Dim JVkw As String = ""
            Dim JVds As String = ""
            Dim Buff(0) As Byte
            Dim ReadFData As Integer = 200000
            Dim RecKey As String

            Dim sbLog1 As System.Text.StringBuilder = New System.Text.StringBuilder("")
            Dim sbLog2 As System.Text.StringBuilder = New System.Text.StringBuilder("")
            Dim sbMsg As System.Text.StringBuilder = New System.Text.StringBuilder("")
            Dim sbKuyo As System.Text.StringBuilder = New System.Text.StringBuilder("")
            Dim sbKai As System.Text.StringBuilder = New System.Text.StringBuilder("")
            Dim sbRa1 As System.Text.StringBuilder = New System.Text.StringBuilder("")

            sbMsg.Clear()
            sbMsg.Append("開催日:")
            sbMsg.Append(Mid(_Kaisaibi, 1, 4))
            sbMsg.Append("/")
            sbMsg.Append(Mid(_Kaisaibi, 5, 2))
            sbMsg.Append("/")
            sbMsg.Append(Mid(_Kaisaibi, 7, 2))

            'オッズ 0B30
            JVot = "0B30"
            ' Both codes must be non-empty for the key to name one race. The Shown handler only
            ' calls this with a venue and race, taken either from the form's keys or from a RACE
            ' row.
            JVkw = pKaisaibi & pKaijyoNo & pRaceNo
            ' The open follows the same protocol as in GetDataSokuho: mutex around JVRTOpen only,
            ' with the same handling of result codes, maintenance flag and key-setup termination.
            Using m As System.Threading.Mutex = New System.Threading.Mutex(False, "JV-LINK")
                Try
                    m.WaitOne()
                    Ret = pAxJVLink.JVRTOpen(JVot, JVkw)

                    If Ret = 0 Then
                    ElseIf Ret = -1 Then
                        Exit Sub
                    ElseIf Ret = -2 Then
                        Exit Sub
                    ElseIf Ret = -504 Then
                        _ServerMaintenanceFlg = 1                       ''メンテ中フラグON
                        Exit Sub
                    Else
                        MessageBox.Show(JraVan.GetJVOpenError(Ret), APP_TITLE, MessageBoxButtons.OK, MessageBoxIcon.Error)

                        If Ret = -301 OrElse Ret = -302 OrElse Ret = -303 Then   '要ﾊﾟｽﾜｰﾄﾞ設定（UmaConn)
                            WebCom.WebNavigate1(JRA_VAN_KEY_SETUP_URL)    'パスワードのセットアップ用URLを開く
                            End
                        End If
                        Exit Sub
                    End If

                    If Ret <> 0 Then
                        MessageBox.Show(JraVan.GetJVOpenError(Ret), APP_TITLE, MessageBoxButtons.OK, MessageBoxIcon.Error)
                        Exit Sub
                    End If

                Catch ex As Exception
                    Throw

                Finally
                    m.ReleaseMutex()
                End Try
            End Using

            While True

                ReDim Buff(0)
                Ret = pAxJVLink.JVGets(Buff, ReadFData, JVDataName)
                If Ret > 0 Then
                    'データ有り
                    RecKey = TypeChangeCom.byte2str(Buff, 1, 2)

                    SetDspFileName(JVDataName)

                    If RecKey = "O1" Then   '0B30 単勝複勝枠連オッズ
                        ' Each odds type needs both the general flag and its own flag. A type
                        ' whose flag is off is still received, but it is neither shown nor stored.
                        If JraVanSetInfo.ODDS_TorikomiFlg = 1 AndAlso JraVanSetInfo.O1_TorikomiFlg = 1 Then
                            Dim Kaijyo As String = TypeChangeCom.byte2str(Buff, 20, 2)
                            Dim Race As String

                            If pKaijyoNo = "" OrElse (pKaijyoNo <> "" AndAlso Kaijyo = pKaijyoNo) Then

                                Race = TypeChangeCom.byte2str(Buff, 26, 2)

                                If pRaceNo = "" OrElse (pRaceNo <> "" AndAlso Race = pRaceNo) Then

                                    sbLog1.Clear()
                                    sbLog1.Append(JVot)
                                    sbLog1.Append(":")
                                    sbLog1.Append(RecKey)

                                    sbKai.Clear()
                                    sbKai.Append(Kaijyo)
                                    sbKai.Append(":")
                                    sbKai.Append(KeibaInfo.GetKaijyoName(Kaijyo))

                                    sbRa1.Clear()
                                    sbRa1.Append(Race)
                                    sbRa1.Append("R")

                                    SetDspMsg(sbLog1.ToString, sbMsg.ToString, sbKai.ToString, sbRa1.ToString, "")

                                    Me.DBAccessOddsTFWAKUJK.EntryOddsTFWAKUJK(Buff)

                                End If

                            End If

                        End If

                    ElseIf RecKey = "O2" Then   '0B30 2連複オッズ
                        ' Same flag pair and the same venue-then-race filter as O1; only the flag
                        ' and the target object differ between the O1 to O6 branches.
                        If JraVanSetInfo.ODDS_TorikomiFlg = 1 AndAlso JraVanSetInfo.O2_TorikomiFlg = 1 Then
                            Dim Kaijyo As String = TypeChangeCom.byte2str(Buff, 20, 2)
                            Dim Race As String

                            If pKaijyoNo = "" OrElse (pKaijyoNo <> "" AndAlso Kaijyo = pKaijyoNo) Then

                                Race = TypeChangeCom.byte2str(Buff, 26, 2)

                                If pRaceNo = "" OrElse (pRaceNo <> "" AndAlso Race = pRaceNo) Then

                                    sbLog1.Clear()
                                    sbLog1.Append(JVot)
                                    sbLog1.Append(":")
                                    sbLog1.Append(RecKey)

                                    sbKai.Clear()
                                    sbKai.Append(Kaijyo)
                                    sbKai.Append(":")
                                    sbKai.Append(KeibaInfo.GetKaijyoName(Kaijyo))

                                    sbRa1.Clear()
                                    sbRa1.Append(Race)
                                    sbRa1.Append("R")

                                    SetDspMsg(sbLog1.ToString, sbMsg.ToString, sbKai.ToString, sbRa1.ToString, "")

                                    Me.DBAccessOdds2RFJK.EntryOdds2RFJK(Buff)

                                End If

                            End If
                        End If

                    ElseIf RecKey = "O3" Then   '0B30 ワイドオッズ
                        If JraVanSetInfo.ODDS_TorikomiFlg = 1 AndAlso JraVanSetInfo.O3_TorikomiFlg = 1 Then
                            Dim Kaijyo As String = TypeChangeCom.byte2str(Buff, 20, 2)
                            Dim Race As String

                            If pKaijyoNo = "" OrElse (pKaijyoNo <> "" AndAlso Kaijyo = pKaijyoNo) Then

                                Race = TypeChangeCom.byte2str(Buff, 26, 2)

                                If pRaceNo = "" OrElse (pRaceNo <> "" AndAlso Race = pRaceNo) Then

                                    sbLog1.Clear()
                                    sbLog1.Append(JVot)
                                    sbLog1.Append(":")
                                    sbLog1.Append(RecKey)

                                    sbKai.Clear()
                                    sbKai.Append(Kaijyo)
                                    sbKai.Append(":")
                                    sbKai.Append(KeibaInfo.GetKaijyoName(Kaijyo))

                                    sbRa1.Clear()
                                    sbRa1.Append(Race)
                                    sbRa1.Append("R")

                                    SetDspMsg(sbLog1.ToString, sbMsg.ToString, sbKai.ToString, sbRa1.ToString, "")

                                    Me.DBAccessOddsWideJK.EntryOddsWideJK(Buff)

                                End If

                            End If
                        End If

                    ElseIf RecKey = "O4" Then   '0B30 2連単オッズ
                        If JraVanSetInfo.ODDS_TorikomiFlg = 1 AndAlso JraVanSetInfo.O4_TorikomiFlg = 1 Then
                            Dim Kaijyo As String = TypeChangeCom.byte2str(Buff, 20, 2)
                            Dim Race As String

                            If pKaijyoNo = "" OrElse (pKaijyoNo <> "" AndAlso Kaijyo = pKaijyoNo) Then

                                Race = TypeChangeCom.byte2str(Buff, 26, 2)

                                If pRaceNo = "" OrElse (pRaceNo <> "" AndAlso Race = pRaceNo) Then

                                    sbLog1.Clear()
                                    sbLog1.Append(JVot)
                                    sbLog1.Append(":")
                                    sbLog1.Append(RecKey)

                                    sbKai.Clear()
                                    sbKai.Append(Kaijyo)
                                    sbKai.Append(":")
                                    sbKai.Append(KeibaInfo.GetKaijyoName(Kaijyo))

                                    sbRa1.Clear()
                                    sbRa1.Append(Race)
                                    sbRa1.Append("R")

                                    SetDspMsg(sbLog1.ToString, sbMsg.ToString, sbKai.ToString, sbRa1.ToString, "")

                                    Me.DBAccessOdds2RTJK.EntryOdds2RTJK(Buff)

                                End If

                            End If
                        End If

                    ElseIf RecKey = "O5" Then   '0B30 3連複オッズ
                        If JraVanSetInfo.ODDS_TorikomiFlg = 1 AndAlso JraVanSetInfo.O5_TorikomiFlg = 1 Then
                            Dim Kaijyo As String = TypeChangeCom.byte2str(Buff, 20, 2)
                            Dim Race As String

                            If pKaijyoNo = "" OrElse (pKaijyoNo <> "" AndAlso Kaijyo = pKaijyoNo) Then

                                Race = TypeChangeCom.byte2str(Buff, 26, 2)

                                If pRaceNo = "" OrElse (pRaceNo <> "" AndAlso Race = pRaceNo) Then

                                    sbLog1.Clear()
                                    sbLog1.Append(JVot)
                                    sbLog1.Append(":")
                                    sbLog1.Append(RecKey)

                                    sbKai.Clear()
                                    sbKai.Append(Kaijyo)
                                    sbKai.Append(":")
                                    sbKai.Append(KeibaInfo.GetKaijyoName(Kaijyo))

                                    sbRa1.Clear()
                                    sbRa1.Append(Race)
                                    sbRa1.Append("R")

                                    SetDspMsg(sbLog1.ToString, sbMsg.ToString, sbKai.ToString, sbRa1.ToString, "")

                                    Me.DBAccessOdds3RFJK.EntryOdds3RFJK(Buff)

                                End If

                            End If
                        End If

                    ElseIf RecKey = "O6" Then   '0B30 3連単オッズ
                        If JraVanSetInfo.ODDS_TorikomiFlg = 1 AndAlso JraVanSetInfo.O6_TorikomiFlg = 1 Then
                            Dim Kaijyo As String = TypeChangeCom.byte2str(Buff, 20, 2)
                            Dim Race As String

                            If pKaijyoNo = "" OrElse (pKaijyoNo <> "" AndAlso Kaijyo = pKaijyoNo) Then

                                Race = TypeChangeCom.byte2str(Buff, 26, 2)

                                If pRaceNo = "" OrElse (pRaceNo <> "" AndAlso Race = pRaceNo) Then

                                    sbLog1.Clear()
                                    sbLog1.Append(JVot)
                                    sbLog1.Append(":")
                                    sbLog1.Append(RecKey)

                                    sbKai.Clear()
                                    sbKai.Append(Kaijyo)
                                    sbKai.Append(":")
                                    sbKai.Append(KeibaInfo.GetKaijyoName(Kaijyo))

                                    sbRa1.Clear()
                                    sbRa1.Append(Race)
                                    sbRa1.Append("R")

                                    SetDspMsg(sbLog1.ToString, sbMsg.ToString, sbKai.ToString, sbRa1.ToString, "")

                                    Me.DBAccessOdds3RTJK.EntryOdds3RTJK(Buff)

                                End If

                            End If
                        End If

                    End If

                ElseIf Ret = 0 Then
                    'データ終了
                    Exit While

                ElseIf Ret = -1 Then
                    'ファイルの切り替わり
                    '処理続行

                ElseIf Ret < -1 Then
                    'エラー
                    SetDspMsg(JVot, JraVan.GetJVReadError(Ret), "", "", "")
                    Exit Sub

                End If

            End While

        Catch ex As Exception
            ExceptionProcess(ex)
        Finally
            ' Closes the session even when the open failed or maintenance was seen, so the next
            ' race's open in the Shown loop starts from a closed session.
            pAxJVLink.JVClose()
        End Try

    End Sub

    ''' <summary>
    ''' Reads the 0B41 time-series stream for one race and keeps only O1 records whose
    ''' eight-character stamp falls in a fixed morning window or at or after twenty minutes before
    ''' the deadline. pShimekiriTimeHHMM is that deadline as HHMM. All window tests are plain string
    ''' comparisons on MMddHHmm text, which order correctly because every part has a fixed width.
    ''' </summary>
    Private Sub GetSokuhoJKOdds(ByVal pKaisaibi As String, ByVal pKaijyoNo As String, ByVal pRaceNo As String, ByVal pShimekiriTimeHHMM As String, ByRef pAxJVLink As JVDTLabLib.JVLink)

        Try
            If _ServerMaintenanceFlg <> 0 Then Exit Sub

            Dim Ret As Integer
            Dim Ret2 As Integer
            Dim JVDataName As String = ""
            Dim JVot As String = ""
            Dim JVkw As String = ""
            Dim JVds As String = ""
            Dim Buff(0) As Byte
            Dim ReadFData As Integer = 200000
            Dim RecKey As String

            Dim sbLog1 As System.Text.StringBuilder = New System.Text.StringBuilder("")
            Dim sbLog2 As System.Text.StringBuilder = New System.Text.StringBuilder("")
            Dim sbMsg As System.Text.StringBuilder = New System.Text.StringBuilder("")
            Dim sbKuyo As System.Text.StringBuilder = New System.Text.StringBuilder("")
            Dim sbKai As System.Text.StringBuilder = New System.Text.StringBuilder("")
            Dim sbRa1 As System.Text.StringBuilder = New System.Text.StringBuilder("")

            sbMsg.Clear()
            sbMsg.Append("開催日:")
            sbMsg.Append(Mid(_Kaisaibi, 1, 4))
            sbMsg.Append("/")
            sbMsg.Append(Mid(_Kaisaibi, 5, 2))
            sbMsg.Append("/")
            sbMsg.Append(Mid(_Kaisaibi, 7, 2))

            '取得期間
            Dim tFrom As String = Mid(pKaisaibi, 5, 4) & "0920"   '9:20
            ' The fixed window runs from MMdd0920 to MMdd0940, both ends included, with MMdd taken
            ' from characters 5–8 of the day key.
            Dim tTo As String = Mid(pKaisaibi, 5, 4) & "0940"     '9:40
            Dim tHassoSoku As String = ""
            ' Minutes subtracted from the deadline to form the late cut-off; a larger value keeps
            ' more of the late series.
            Dim tMinutes As Integer = 20  '締切20分前から
            ' Builds the deadline on the race day, subtracts tMinutes and formats it as MMddHHmm.
            ' For example, deadline '1540' gives the cut-off MMdd1520, while deadline '0010' rolls
            ' back to 23:50 of the previous day, so its MMdd is that earlier day. Empty or
            ' non-numeric parts make CInt or the DateTime constructor throw here, before any open,
            ' and the method's Catch reports it.
            Dim tHassoSoku2 As String = New System.DateTime(CInt(Mid(pKaisaibi, 1, 4)), CInt(Mid(pKaisaibi, 5, 2)), CInt(Mid(pKaisaibi, 7, 2)), CInt(Mid(pShimekiriTimeHHMM, 1, 2)), CInt(Mid(pShimekiriTimeHHMM, 3, 2)), 0).AddMinutes(-1 * tMinutes).ToString("MMddHHmm")

            'ODDS時系列　0B41
            JVot = "0B41"
            ' Keyed like 0B30 as day, venue and race joined, so the stream covers only this race's
            ' series.
            JVkw = pKaisaibi & pKaijyoNo & pRaceNo
            Using m As System.Threading.Mutex = New System.Threading.Mutex(False, "JV-LINK")
                Try
                    m.WaitOne()
                    Ret = pAxJVLink.JVRTOpen(JVot, JVkw)

                    If Ret = 0 Then
                    ElseIf Ret = -1 Then
                        Exit Sub
                    ElseIf Ret = -2 Then
                        Exit Sub
                    ElseIf Ret = -504 Then
                        _ServerMaintenanceFlg = 1                       ''メンテ中フラグON
                        Exit Sub
                    Else
                        MessageBox.Show(JraVan.GetJVOpenError(Ret), APP_TITLE, MessageBoxButtons.OK, MessageBoxIcon.Error)

                        If Ret = -301 OrElse Ret = -302 OrElse Ret = -303 Then   '要ﾊﾟｽﾜｰﾄﾞ設定（UmaConn)
                            WebCom.WebNavigate1(JRA_VAN_KEY_SETUP_URL)    'パスワードのセットアップ用URLを開く
                            End
                        End If
                        Exit Sub
                    End If

                    If Ret <> 0 Then
                        MessageBox.Show(JraVan.GetJVOpenError(Ret), APP_TITLE, MessageBoxButtons.OK, MessageBoxIcon.Error)
                        Exit Sub
                    End If

                Catch ex As Exception
                    Throw

                Finally
                    m.ReleaseMutex()
                End Try
            End Using

            While True

                ReDim Buff(0)
                Ret = pAxJVLink.JVGets(Buff, ReadFData, JVDataName)
                If Ret > 0 Then
                    'データ有り
                    RecKey = TypeChangeCom.byte2str(Buff, 1, 2)

                    SetDspFileName(JVDataName)

                    ' Only O1 records are read from this stream; the other odds types in the time
                    ' series are ignored.
                    If RecKey = "O1" Then   '0B41 単勝複勝枠連オッズ(時系列)
                        Dim Kaijyo As String = TypeChangeCom.byte2str(Buff, 20, 2)
                        Dim Race As String
                        ' The venue and race filters run before the time test, so records of
                        ' another race never reach the window comparison.
                        If pKaijyoNo = "" OrElse (pKaijyoNo <> "" AndAlso Kaijyo = pKaijyoNo) Then
                            Race = TypeChangeCom.byte2str(Buff, 26, 2)

                            If pRaceNo = "" OrElse (pRaceNo <> "" AndAlso Race = pRaceNo) Then

                                Dim kuiTime8 As String = ""

                                ' Eight-character stamp at position 28, compared as MMddHHmm text
                                ' against tFrom, tTo and tHassoSoku2.
                                kuiTime8 = TypeChangeCom.byte2str(Buff, 28, 8)

                                ' Trace with cut-off MMdd1520: MMdd0930 is kept by the morning
                                ' window, MMdd1200 fails both tests and is dropped, and MMdd1520
                                ' and MMdd1535 are kept. Dropped records do not appear in the
                                ' progress labels either.
                                If (kuiTime8 >= tFrom AndAlso kuiTime8 <= tTo) OrElse kuiTime8 >= tHassoSoku2 Then

                                    sbLog1.Clear()
                                    sbLog1.Append(JVot)
                                    sbLog1.Append(":")
                                    sbLog1.Append(RecKey)

                                    sbKai.Clear()
                                    sbKai.Append(Kaijyo)
                                    sbKai.Append(":")
                                    sbKai.Append(KeibaInfo.GetKaijyoName(Kaijyo))

                                    sbRa1.Clear()
                                    sbRa1.Append(Race)
                                    sbRa1.Append("R")

                                    SetDspMsg(sbLog1.ToString, sbMsg.ToString, sbKai.ToString, sbRa1.ToString, "")

                                    ' Kept time-series records go to the same object as the latest
                                    ' O1 odds from 0B30.
                                    Me.DBAccessOddsTFWAKUJK.EntryOddsTFWAKUJK(Buff)

                                End If

                            End If

                        End If
                    End If

                ElseIf Ret = 0 Then
                    'データ終了
                    Exit While

                ElseIf Ret = -1 Then
                    'ファイルの切り替わり
                    '処理続行

                ElseIf Ret < -1 Then
                    'エラー
                    SetDspMsg(JVot, JraVan.GetJVReadError(Ret), "", "", "")
                    Exit Sub

                End If

            End While

        Catch ex As Exception
            ExceptionProcess(ex)
        Finally
            ' Runs on every exit, including a failed DateTime build before any open, so the Shown
            ' loop's next call starts from a closed session.
            pAxJVLink.JVClose()
        End Try

    End Sub

    ''' <summary>
    ''' Refresh repaints the label at once and DoEvents processes pending window messages, because
    ''' all reading runs on the UI thread inside the Shown handler. Errors are passed to
    ''' ExceptionProcess instead of breaking the caller's read loop.
    ''' </summary>
    Private Sub SetDspFileName(ByVal pMsg As String)
        Try
            Me.lblFileName.Text = pMsg
            Me.lblFileName.Refresh()
            Application.DoEvents()
        Catch ex As Exception
            ExceptionProcess(ex)
        End Try
    End Sub

    ''' <summary>
    ''' Sets all five progress labels on every call, so a caller passing an empty string clears that
    ''' line; the read-error path fills only the first two. The parameters are ByRef but are never
    ''' assigned, so callers' values stay unchanged.
    ''' </summary>
    Private Sub SetDspMsg(ByRef pMsg1 As String, ByRef pMsg2 As String, ByRef pMsg3 As String, ByRef pMsg4 As String, ByRef pMsg5 As String)
        Try
            Me.lblMsg1.Text = pMsg1
            Me.lblMsg2.Text = pMsg2
            Me.lblMsg3.Text = pMsg3
            Me.lblMsg4.Text = pMsg4
            Me.lblMsg5.Text = pMsg5
            Application.DoEvents()
        Catch ex As Exception
            ExceptionProcess(ex)
        End Try
    End Sub

End Class
