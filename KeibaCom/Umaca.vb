Option Explicit On
Option Strict On

Imports System.IO
Imports System.Text
Imports System.Text.RegularExpressions
Imports Kcommon

Public Class Umaca

    ''' <summary>
    ''' UMACA投票に必要なログイン情報
    ''' </summary>
    Public Structure UmacaLoginInfoStruct

        ''' <summary>
        ''' カード番号
        ''' </summary>
        Public cardNo As String

        ''' <summary>
        ''' 生年月日
        ''' </summary>
        Public birthday As String

        ''' <summary>
        ''' 暗唱番号
        ''' </summary>
        Public anshoNo As String

    End Structure

    ''' <summary>
    ''' The log helper shared by both public methods. Each operation calls Kaishi first, then
    ''' numbered Tejun steps in order. On failure it calls Shippai from the Catch. It always calls
    ''' Owari from the Finally block.
    ''' </summary>
    Private ReadOnly _Lg As New KeibaBetLog
    Private _ConnectEnvKbn As Integer = 0
    Private _ShoriDisplayKbn As Integer = 0
    ''' <summary>
    ''' Number of bet-entry slots in one submission. It bounds the slot loop, sets the batch size
    ''' that ends the submission loop, and feeds the completed-count text in partial-failure
    ''' messages. For example, with 300 entries, 255 go in the first batch and 45 in the second.
    ''' </summary>
    Private _MaxBetMeisaiSu As Integer = 255
    ''' <summary>
    ''' Upper limit for a single entry's unit amount konyuKin, not its multiplied total. The maximum
    ''' 999900 divided by 100 is 9999, hex 270F. That fits the four hex digits the amount field of
    ''' each entry string keeps.
    ''' </summary>
    Private _MaxBetKingaku As Integer = 999900
    ''' <summary>
    ''' Limit for the sum of every entry's konyuKinTotal. The check is strictly greater-than, so a
    ''' total of exactly 1000000 is accepted.
    ''' </summary>
    Private _MaxBetTotalKingaku As Integer = 1000000
    Private _LoginReTryMaxCount As Integer = 3
    Private _ReTryMaxCount As Integer = 20
    Private _HalfAutoTitle As String = "半自動"
    ''' <summary>
    ''' Size of the borderless form shown while each operation's requests run.
    ''' </summary>
    Private HEIGHT_FORM As Integer = 700
    Private WIDTH_FORM As Integer = 1000

    'UMACA投票時に、以下の文字列が返ってきたらエラー
    'ログインのエラー時（投票時とエラーの内容が異なる）
    Private MSG_LOGINERR1 As String = "お申込みを受け付けておりません。"
    Private MSG_LOGINERR2 As String = "誠に申し訳ありません"
    Private MSG_LOGINERR3 As String = "ただいまの時間は"
    ''' <summary>
    ''' Text thrown as a BetException with code "4" when the first page holds any of the three
    ''' markers above. The markers are matched case-insensitively anywhere in the page, before any
    ''' card data is sent.
    ''' </summary>
    Private MSG_LOGINERR_MSG As String = "ただいまの時間帯は投票用QRの作成ができません"

    Private MESS_BUSY As String = "一定時間を過ぎてもサーバーからの" & vbCr & "応答がビジー状態のため処理を中断します。"
    Private BUSY_WAIT_TIME As Integer = 30    'ビジー時にリトライを行うまでの秒数

    ''' <summary>
    ''' Converter used to turn the scraped balance text into an Integer in GetUmacaZandaka.
    ''' </summary>
    Dim TypeChangeCom As New Kcommon.TypeChangeCom
    ''' <summary>
    ''' Used here only to turn the racecourse code and bet-type code into readable names for log
    ''' lines.
    ''' </summary>
    Dim KeibaInfo As New KeibaInfo

    Private _CompanyKbn As Integer

    Sub New(pCompanyKbn As Integer)
        ' Stores the company code passed by the caller.
        _CompanyKbn = pCompanyKbn
    End Sub

    '********************************************************************************
    'Processing   : UMACA投票
    'Parameters   : pAppName         :in  サイト情報
    '               pKaisaibi        :in  開催日
    '               pKaijyoNo        :in  競馬場
    '               pRaceNo          :in  レース
    '               pKaime           :in  買目情報
    '               pUmacaLoginInfo  :in  ログイン情報
    '********************************************************************************
    Public Sub UmacaTohyo(ByVal pAppName As String, pKaisaibi As String, pKaijyoNo As String, pRaceNo As String, pYobiCd As String, ByRef pKaime() As KaimeCom.KaimeStruct, pUmacaLoginInfo As Umaca.UmacaLoginInfoStruct)

        ' Every failure inside this block, validation included, reaches the final Catch. That
        ' Catch logs through _Lg.Shippai and Program.ExceptionProcess and then rethrows. The
        ' caller therefore always sees the original exception, and _Lg.Owari always runs in
        ' Finally.
        Try

            Dim errMsg As String = ""

            ' A per-call file logger tied to pAppName; every LogFileWrite below goes through it.
            Dim lgc As New LogCom(pAppName)

            ' Opens the log record for this bet run. It passes the three login fields and a
            ' location summary built by _Lg.TohyoBasho from the date, course, race and entries.
            _Lg.Kaishi(pAppName, "投票", KeibaBetLog.TEJUN_UMACA_TOHYO, {pUmacaLoginInfo.cardNo, pUmacaLoginInfo.birthday, pUmacaLoginInfo.anshoNo}, "UMACA " & _Lg.TohyoBasho(pKaisaibi, pKaijyoNo, pRaceNo, pKaime))

            lgc.LogFileWrite("開催日：" & pKaisaibi)
            lgc.LogFileWrite("競馬場：" & pKaijyoNo & ":" & KeibaInfo.GetKaijyoName(pKaijyoNo))
            lgc.LogFileWrite("レース：" & pRaceNo & "R")

            ' An ordinal string comparison. It gives the right date order only when pKaisaibi is
            ' an eight-digit yyyyMMdd string like the one built from Now. A past date is rejected
            ' with code "4" before any request is sent.
            If pKaisaibi < Now.ToString("yyyyMMdd") Then
                errMsg = "過去の開催日は投票できません。"
                lgc.LogFileWrite(errMsg)
                Throw New BetException("4", errMsg)
            End If

            lgc.LogFileWrite("買目のチェック開始")
            ' The entry array is 1-based: index 0 is never read, and UBound is the entry count.
            ' Each bet type (kachishiki) accepts only certain system codes. A bet type outside 1
            ' to 8 falls into Case Else and passes this check unchanged.
            For kaimeCnt As Integer = 1 To UBound(pKaime)
                Select Case pKaime(kaimeCnt).kachishiki
                    ' Types 1 and 2 accept only system 0, a single straight selection; any other
                    ' system aborts the whole run with code "4".
                    Case 1, 2
                        Select Case pKaime(kaimeCnt).system
                            Case 0
                            Case Else
                                errMsg = "買目の投票方式が対応していません。"
                                Throw New BetException("4", "投票は以下の理由により失敗しました。" & vbCrLf & errMsg)
                        End Select
                    ' Type 3 accepts systems 0 to 3, which the mask builder and GetTensu both
                    ' handle using eight-position selection strings.
                    Case 3
                        Select Case pKaime(kaimeCnt).system
                            Case 0, 1, 2, 3
                            Case Else
                                errMsg = "買目の投票方式が対応していません。"
                                Throw New BetException("4", "投票は以下の理由により失敗しました。" & vbCrLf & errMsg)
                        End Select
                    ' Types 4 and 5 accept systems 0 to 3, matching the branches GetTensu and the
                    ' mask builder provide for them.
                    Case 4, 5
                        Select Case pKaime(kaimeCnt).system
                            Case 0, 1, 2, 3
                            Case Else
                                errMsg = "買目の投票方式が対応していません。"
                                Throw New BetException("4", "投票は以下の理由により失敗しました。" & vbCrLf & errMsg)
                        End Select
                    ' Type 6 additionally accepts system 4, which both GetTensu and the mask
                    ' builder handle only for type 6.
                    Case 6
                        Select Case pKaime(kaimeCnt).system
                            Case 0, 1, 2, 3, 4
                            Case Else
                                errMsg = "買目の投票方式が対応していません。"
                                Throw New BetException("4", "投票は以下の理由により失敗しました。" & vbCrLf & errMsg)
                        End Select
                    ' Type 7 accepts systems 0 to 3 and 6, but not 4 or 5.
                    Case 7
                        Select Case pKaime(kaimeCnt).system
                            Case 0, 1, 2, 3, 6
                            Case Else
                                errMsg = "買目の投票方式が対応していません。"
                                Throw New BetException("4", "投票は以下の理由により失敗しました。" & vbCrLf & errMsg)
                        End Select
                    ' Type 8 accepts every system from 0 to 8.
                    Case 8
                        Select Case pKaime(kaimeCnt).system
                            Case 0, 1, 2, 3, 4, 5, 6, 7, 8
                            Case Else
                                errMsg = "買目の投票方式が対応していません。"
                                Throw New BetException("4", "投票は以下の理由により失敗しました。" & vbCrLf & errMsg)
                        End Select
                    ' Bet types not listed here raise no error at this stage.
                    Case Else

                End Select
            Next

            ' GetTensu takes the array element ByRef and may write eighteen zeros into an empty
            ' kaimeKumi3 of the caller's entry. The point count times the unit amount gives the
            ' entry total. For example, 200 yen over 6 combinations gives konyuKinTotal 1200.
            Dim tensu As Integer = 0
            For kaimeCnt As Integer = 1 To UBound(pKaime)
                tensu = GetTensu(pKaime(kaimeCnt))
                pKaime(kaimeCnt).konyuKinTotal = pKaime(kaimeCnt).konyuKin * tensu
            Next

            ' Writes one log line per entry with its type, system, selection strings and both
            ' amounts, after totals are filled in.
            For kaimeCnt As Integer = 1 To UBound(pKaime)
                lgc.LogFileWrite(kaimeCnt.ToString & ":勝式＝" & pKaime(kaimeCnt).kachishiki.ToString & ":" & KeibaInfo.GetKachishikiCompactMoji(pKaime(kaimeCnt).kachishiki) & "、システム＝" & pKaime(kaimeCnt).system.ToString & "、買目＝" & pKaime(kaimeCnt).kaime & "、買目組１＝" & pKaime(kaimeCnt).kaimeKumi1 & "、買目組２＝" & pKaime(kaimeCnt).kaimeKumi2 & "、買目組３＝" & pKaime(kaimeCnt).kaimeKumi3 & "、金額＝" & pKaime(kaimeCnt).konyuKin & "、金額合計＝" & pKaime(kaimeCnt).konyuKinTotal)
            Next

            ' Long, so summing up to 255 or more entry totals cannot overflow before the limit
            ' check below.
            Dim konyuKinTotal As Long = 0

            For kaimeCnt As Integer = 1 To UBound(pKaime)
                ' The checks run in order, so a zero unit amount is reported before a zero total.
                ' A zero total arises when GetTensu returns 0, for example an axis system with no
                ' axis horse or more than one. Any failing entry stops the run before any network
                ' access.
                If pKaime(kaimeCnt).konyuKin = 0 Then
                    errMsg = "買目の中に０円の買目があります。"
                    lgc.LogFileWrite(errMsg)
                    Throw New BetException("4", errMsg)
                ElseIf pKaime(kaimeCnt).konyuKinTotal = 0 Then
                    errMsg = "買目の中に合計金額０円の買目があります。"
                    lgc.LogFileWrite(errMsg)
                    Throw New BetException("4", errMsg)
                ElseIf pKaime(kaimeCnt).konyuKin > _MaxBetKingaku Then
                    errMsg = "買目の中に" & _MaxBetKingaku.ToString & "円より金額が大きい買目があります。"
                    lgc.LogFileWrite(errMsg)
                    Throw New BetException("4", errMsg)
                End If
                ' Only entries that passed all three checks reach this sum, so the total reflects
                ' the whole validated list.
                konyuKinTotal += pKaime(kaimeCnt).konyuKinTotal
            Next

            ' Applied to the whole list, not per batch, so every submission loop below stays
            ' within the total limit.
            If konyuKinTotal > _MaxBetTotalKingaku Then
                errMsg = "合計金額が" & _MaxBetTotalKingaku & "円を超えています。"
                lgc.LogFileWrite(errMsg)
                Throw New BetException("4", errMsg)
            End If

            lgc.LogFileWrite("買目のチェック終了")
            ' Step 1 of the log records the validated bet contents as formatted by _Lg.TohyoNaiyo.
            _Lg.Tejun(1, _Lg.TohyoNaiyo(pKaime))

            ' A blank borderless form is shown non-modally for the duration of the requests. The
            ' Using block disposes it on both success and exception.
            Using UmacaForm As New System.Windows.Forms.Form
                With UmacaForm 'Form更新
                    .StartPosition = FormStartPosition.CenterScreen
                    .Height = HEIGHT_FORM
                    .Width = WIDTH_FORM
                    .FormBorderStyle = FormBorderStyle.None
                    .MaximizeBox = False
                    .BackgroundImage = Nothing
                    .BackgroundImageLayout = ImageLayout.None
                    .ShowIcon = False
                    .MinimizeBox = False
                    .ShowInTaskbar = False
                    .Show()
                End With
                ' Step 2 of the log marks the start of the network sequence.
                _Lg.Tejun(2, "")

                Dim uh As String
                Dim p_value As String
                Dim meisai_str As String

                Dim meisai_cnt As Integer
                Dim buy_num As Long

                'UMACA投票用に使用
                Dim g_value As String
                Dim t_value As String
                Dim uzj_value As String
                Dim mli_value As String
                Dim u_value As String
                Dim uk_value As String
                Dim uu_value As String
                Dim inetid_value As String
                Dim l_value As String
                Dim s_value As String
                Dim ac_value As String
                Dim ulf_value As String

                ' Yen total of the real entries placed in the current batch. The final
                ' confirmation request sends it as both l and s.
                Dim buy_meisai_point As Integer
                ' Running 1-based index into pKaime across all batches. It is not reset per batch,
                ' so the second batch continues at entry 256.
                Dim kensu_num As Integer

                ' Each table has indexes 0 to 18; index 0 is unused, so a horse number 1 to 18 can
                ' index it directly.
                Dim convert1 As String() = New String(18) {}
                Dim convert2 As String() = New String(18) {}
                Dim convert3 As String() = New String(18) {}

                If UBound(pKaime) = 0 Then
                    Throw New Exception("購入する買目がありません。")
                End If

                ' First-position table. Each entry is parsed as hexadecimal, and its single
                ' nonzero leading digit is 8, 4, 2 or 1. Distinct entries therefore occupy
                ' distinct bits, and adding them builds a bit mask. Index 1 gives hex
                ' 80000000000000 and index 2 gives 40000000000000, so horses 1 and 2 together give
                ' C0000000000000.
                convert1(1) = "80000000000000"
                convert1(2) = "40000000000000"
                convert1(3) = "20000000000000"
                convert1(4) = "10000000000000"
                convert1(5) = "8000000000000"
                convert1(6) = "4000000000000"
                convert1(7) = "2000000000000"
                convert1(8) = "1000000000000"
                convert1(9) = "800000000000"
                convert1(10) = "400000000000"
                convert1(11) = "200000000000"
                convert1(12) = "100000000000"
                convert1(13) = "80000000000"
                convert1(14) = "40000000000"
                convert1(15) = "20000000000"
                convert1(16) = "10000000000"
                convert1(17) = "8000000000"
                convert1(18) = "4000000000"

                ' Second-position table, continuing the same bit pattern below convert1(18). Sums
                ' of first- and second-position entries never carry into each other.
                convert2(1) = "2000000000"
                convert2(2) = "1000000000"
                convert2(3) = "800000000"
                convert2(4) = "400000000"
                convert2(5) = "200000000"
                convert2(6) = "100000000"
                convert2(7) = "80000000"
                convert2(8) = "40000000"
                convert2(9) = "20000000"
                convert2(10) = "10000000"
                convert2(11) = "8000000"
                convert2(12) = "4000000"
                convert2(13) = "2000000"
                convert2(14) = "1000000"
                convert2(15) = "800000"
                convert2(16) = "400000"
                convert2(17) = "200000"
                convert2(18) = "100000"

                ' Third-position table, continuing below convert2(18). Its smallest entry is 4,
                ' which leaves the lowest bit free for the "+1" added when multiFlg is 1.
                convert3(1) = "80000"
                convert3(2) = "40000"
                convert3(3) = "20000"
                convert3(4) = "10000"
                convert3(5) = "8000"
                convert3(6) = "4000"
                convert3(7) = "2000"
                convert3(8) = "1000"
                convert3(9) = "800"
                convert3(10) = "400"
                convert3(11) = "200"
                convert3(12) = "100"
                convert3(13) = "80"
                convert3(14) = "40"
                convert3(15) = "20"
                convert3(16) = "10"
                convert3(17) = "8"
                convert3(18) = "4"

                ' Cleared to 0 for every entry before any request is sent.
                For kaimeCnt As Integer = 1 To UBound(pKaime)
                    pKaime(kaimeCnt).tohyoFlg = 0
                Next

                ' All session values start empty. The first response fills uh, g, uu, ac and ulf;
                ' the second response fills the rest.
                uh = ""

                'UMACA投票用に使用
                g_value = ""
                t_value = ""
                uzj_value = ""
                mli_value = ""
                u_value = ""
                uk_value = ""
                uu_value = ""
                inetid_value = ""
                l_value = ""
                s_value = ""
                ac_value = ""
                ulf_value = ""

                Dim receiveStr As String = ""
                Dim dataStr As String = ""

                Dim dataByte As Byte()
                Dim url As String
                Dim req As System.Net.HttpWebRequest
                Dim reqStream As Stream
                Dim resStatus As System.Net.HttpStatusCode

                '最初のログインページにアクセス
                dataByte = System.Text.Encoding.GetEncoding("UTF-8").GetBytes(dataStr)

                ' Each request in this method uses the same setup: a POST, no proxy, no-cache
                ' headers and a 10-second timeout. The body length is set before writing, as
                ' HttpWebRequest requires.
                url = "https://www.ipat.jra.go.jp/sp/umaca/"
                req = DirectCast(System.Net.HttpWebRequest.Create(url), System.Net.HttpWebRequest)
                req.Method = "POST"
                req.Proxy = Nothing
                req.Headers.Add("Cache-Control", "no-cache,no-store")
                req.Headers.Add("Pragma", "no-cache")
                req.Timeout = 10000
                req.ContentType = "text/html; charset=euc-jp"
                req.ContentLength = dataByte.Length
                reqStream = req.GetRequestStream()
                reqStream.Write(dataByte, 0, dataByte.Length)
                reqStream.Close()

                ' HttpWebRequest.GetResponse throws a WebException for error status codes. Such
                ' failures go straight to the outer Catch, and the Else branch below sees only
                ' non-error codes other than 200.
                Using res = DirectCast(req.GetResponse(), Net.HttpWebResponse)
                    resStatus = res.StatusCode
                    If resStatus = Net.HttpStatusCode.OK Then
                        Using resStream = res.GetResponseStream
                            ' Responses are decoded as EUC-JP so the Japanese marker strings
                            ' compared below match.
                            Using resStreamReader = New StreamReader(resStream, System.Text.Encoding.GetEncoding("euc-jp"))
                                receiveStr = resStreamReader.ReadToEnd()

                                ' Any of the three markers on the entry page means the service is
                                ' not accepting requests now. The run stops with code "4" before
                                ' the card data is sent.
                                If InStr(1, receiveStr, MSG_LOGINERR1, CompareMethod.Text) > 0 OrElse InStr(1, receiveStr, MSG_LOGINERR2, CompareMethod.Text) > 0 OrElse InStr(1, receiveStr, MSG_LOGINERR3, CompareMethod.Text) > 0 Then
                                    Throw New BetException("4", MSG_LOGINERR_MSG)
                                End If

                                'パラメータの抽出
                                Dim paramPattern As String = "<INPUT TYPE=HIDDEN NAME=(?<paraName>.*?) VALUE=\x22(?<paraValue>.*?)\x22>"
                                Dim paramReg As New Regex(paramPattern, RegexOptions.IgnoreCase)
                                Dim paramMatch As Match = paramReg.Match(receiveStr)

                                While paramMatch.Success

                                    ' In this first response a later hidden field with the same
                                    ' name overwrites an earlier one; names not listed are
                                    ' ignored.
                                    If paramMatch.Groups("paraName").Value = "uh" Then
                                        uh = paramMatch.Groups("paraValue").Value
                                    ElseIf paramMatch.Groups("paraName").Value = "g" Then
                                        g_value = paramMatch.Groups("paraValue").Value
                                    ElseIf paramMatch.Groups("paraName").Value = "uu" Then
                                        uu_value = paramMatch.Groups("paraValue").Value
                                    ElseIf paramMatch.Groups("paraName").Value = "ac" Then
                                        ac_value = paramMatch.Groups("paraValue").Value
                                    ElseIf paramMatch.Groups("paraName").Value = "ulf" Then
                                        ulf_value = paramMatch.Groups("paraValue").Value
                                    End If

                                    paramMatch = paramMatch.NextMatch()
                                End While
                            End Using
                        End Using
                    Else
                        errMsg = "エラー発生(1):200以外のステータスが返りました"
                        lgc.LogFileWrite(errMsg)
                        Throw New BetException("4", errMsg)
                    End If
                End Using

                ' The response was already read and disposed; Abort releases the request object
                ' before a fresh one is created for the next step.
                req.Abort()

                ' uh is the one value required from the first page; without it the run stops with
                ' code "4" before login.
                If uh = "" Then
                    errMsg = "uhの取得に失敗しました。"
                    lgc.LogFileWrite(errMsg)
                    Throw New BetException("4", errMsg)
                End If

                ' Step 3 of the log marks the login request.
                _Lg.Tejun(3, "")

                '2回目送信（ログイン情報）
                dataStr = "uh=" & uh & "&g=" & g_value & "&uu=" & pUmacaLoginInfo.cardNo & pUmacaLoginInfo.birthday & pUmacaLoginInfo.anshoNo & "&ulf=" & ulf_value
                ' Card number, birthday and PIN are joined with no separator into the single uu
                ' field. The body is logged only after passing through IPAT.MaskIpatLog.
                lgc.LogFileWrite("処理２:送信データ:" & IPAT.MaskIpatLog(dataStr))
                dataByte = System.Text.Encoding.GetEncoding("UTF-8").GetBytes(dataStr)

                url = "https://www.ipat.jra.go.jp/sp/umaca/pw_732_i.cgi"
                req = DirectCast(System.Net.HttpWebRequest.Create(url), System.Net.HttpWebRequest)
                req.Method = "POST"
                req.Proxy = Nothing
                req.Headers.Add("Cache-Control", "no-cache,no-store")
                req.Headers.Add("Pragma", "no-cache")
                req.Timeout = 10000
                req.ContentType = "text/html; charset=euc-jp"
                req.ContentLength = dataByte.Length
                reqStream = req.GetRequestStream()
                reqStream.Write(dataByte, 0, dataByte.Length)
                reqStream.Close()

                Using res = DirectCast(req.GetResponse(), Net.HttpWebResponse)

                    resStatus = res.StatusCode
                    If resStatus = Net.HttpStatusCode.OK Then
                        Using resStream = res.GetResponseStream
                            Using resStreamReader = New StreamReader(resStream, System.Text.Encoding.GetEncoding("euc-jp"))
                                receiveStr = resStreamReader.ReadToEnd()

                                lgc.LogFileWrite(IPAT.MaskIpatLog(receiveStr))

                                ' This text in the login response means the session was rejected.
                                ' The run logs a failure result, shows a message box, and throws
                                ' code "4".
                                If InStr(receiveStr, "初期画面からやり直してください") <> 0 Then
                                    _Lg.Kekka("失敗 ログインエラー（初期画面からやり直してください）")
                                    AppMsgBox.MsgBox("ログインエラーが発生しました。", MsgBoxStyle.OkOnly, Nothing)
                                    Throw New BetException("4", "ログインエラーが発生しました。")
                                End If

                                '2回目－3回目(複数回）用値取得
                                'パラメータの抽出
                                Dim paramPattern As String = "<INPUT TYPE=HIDDEN NAME=(?<paraName>.*?) VALUE=\x22(?<paraValue>.*?)\x22>"
                                Dim paramReg As New Regex(paramPattern, RegexOptions.IgnoreCase)
                                Dim paramMatch As Match = paramReg.Match(receiveStr)

                                ' Unlike the first response, only empty variables are filled here,
                                ' so the first occurrence wins. Because uh is already non-empty
                                ' from step 1, it is never replaced here, and g keeps its step-1
                                ' value if one was found.
                                While paramMatch.Success
                                    If paramMatch.Groups("paraName").Value = "uh" Then
                                        If uh = "" Then uh = paramMatch.Groups("paraValue").Value
                                    ElseIf paramMatch.Groups("paraName").Value = "inetid" Then
                                        If inetid_value = "" Then inetid_value = paramMatch.Groups("paraValue").Value
                                    ElseIf paramMatch.Groups("paraName").Value = "g" Then
                                        If g_value = "" Then g_value = paramMatch.Groups("paraValue").Value
                                    ElseIf paramMatch.Groups("paraName").Value = "u" Then
                                        If u_value = "" Then u_value = paramMatch.Groups("paraValue").Value
                                    ElseIf paramMatch.Groups("paraName").Value = "mli" Then
                                        If mli_value = "" Then mli_value = paramMatch.Groups("paraValue").Value
                                    ElseIf paramMatch.Groups("paraName").Value = "uk" Then
                                        If uk_value = "" Then uk_value = paramMatch.Groups("paraValue").Value
                                    ElseIf paramMatch.Groups("paraName").Value = "uu" Then
                                        If uu_value = "" Then uu_value = paramMatch.Groups("paraValue").Value
                                    ElseIf paramMatch.Groups("paraName").Value = "uzj" Then
                                        If uzj_value = "" Then uzj_value = paramMatch.Groups("paraValue").Value
                                    End If

                                    paramMatch = paramMatch.NextMatch()
                                End While
                            End Using
                        End Using
                    Else
                        errMsg = "エラー発生(2):200以外のステータスが返りました"
                        lgc.LogFileWrite(errMsg)
                        Throw New BetException("4", errMsg)
                    End If
                End Using

                req.Abort()

                'ループ－３回目以降(複数回）
                _Lg.Tejun(4, "")

                ' Starts at 0 and is incremented before use, so the first slot reads entry 1.
                kensu_num = 0

                Dim SoshinKai As Integer = 0

                ' Each pass sends one batch of up to 255 entries through three requests: build,
                ' confirm and finalize. With 300 entries, pass 1 sends entries 1 to 255. Pass 2
                ' sends 256 to 300 plus 210 filler slots, and since 300 is at most 510, the loop
                ' ends.
                Do

                    SoshinKai += 1

                    ' Per-batch state: the yen total and the parameter string are rebuilt from
                    ' scratch on every pass.
                    buy_meisai_point = 0
                    p_value = ""

                    '明細文字列の作成
                    For meisai_cnt = 1 To _MaxBetMeisaiSu

                        kensu_num += 1 '全体件数

                        ' Past the last entry, the slot is filled with "NNN=0", for example
                        ' "046=0". The slot count stays fixed at 255.
                        If kensu_num > UBound(pKaime) Then
                            meisai_str = meisai_cnt.ToString.PadLeft(3, "0"c) & "=0"
                        ElseIf pKaime(kensu_num).system = 0 AndAlso pKaime(kensu_num).konyuKin = 0 OrElse pKaime(kensu_num).system <> 0 AndAlso pKaime(kensu_num).konyuKinTotal = 0 Then
                            meisai_str = meisai_cnt.ToString.PadLeft(3, "0"c) & "=0"
                        Else
                            ' buy_num collects the selected horses as a bit mask. It becomes the
                            ' 14-digit hex field of the entry string.
                            buy_num = 0
                            Select Case pKaime(kensu_num).kachishiki
                                Case 1, 2
                                    If pKaime(kensu_num).system = 0 Then
                                        ' Types 1 and 2 hold a single horse number in kaime, which
                                        ' indexes convert1 directly; for example, horse 5 gives
                                        ' hex 8000000000000.
                                        buy_num = buy_num + Long.Parse(convert1(CInt(pKaime(kensu_num).kaime)), System.Globalization.NumberStyles.HexNumber)
                                    Else
                                        errMsg = "買目の投票方式が対応していません。"
                                        If SoshinKai >= 2 Then Throw New BetException("9", CType((SoshinKai - 1) * _MaxBetMeisaiSu, String) & "件/" & UBound(pKaime) & "件の投票は完了しましたが、残りの投票は以下の理由により途中で失敗しました。" & vbCrLf & errMsg)
                                        Throw New BetException("4", errMsg)
                                    End If
                                Case 3
                                    If pKaime(kensu_num).system = 0 Then
                                        ' Type 3 straight selections hold two one-digit numbers in
                                        ' kaime. For example, "35" adds convert1(3) and
                                        ' convert2(5), giving hex 20000200000000.
                                        buy_num = Long.Parse(convert1(CInt(Mid(pKaime(kensu_num).kaime, 1, 1))), System.Globalization.NumberStyles.HexNumber) + Long.Parse(convert2(CInt(Mid(pKaime(kensu_num).kaime, 2, 1))), System.Globalization.NumberStyles.HexNumber)
                                    ElseIf pKaime(kensu_num).system = 1 Then
                                        ' System 1 scans eight positions of each selection string,
                                        ' where "1" means selected. It also sets the
                                        ' third-position bit for positions marked in all three
                                        ' strings.
                                        For ii As Integer = 1 To 8
                                            If Mid(pKaime(kensu_num).kaimeKumi1, ii, 1) = "1" Then
                                                buy_num += Long.Parse(convert1(ii), System.Globalization.NumberStyles.HexNumber)
                                            End If
                                        Next

                                        For ii As Integer = 1 To 8
                                            If Mid(pKaime(kensu_num).kaimeKumi2, ii, 1) = "1" Then
                                                buy_num += Long.Parse(convert2(ii), System.Globalization.NumberStyles.HexNumber)
                                            End If
                                        Next

                                        For ii As Integer = 1 To 8
                                            If Mid(pKaime(kensu_num).kaimeKumi1, ii, 1) = "1" AndAlso
                                                   Mid(pKaime(kensu_num).kaimeKumi2, ii, 1) = "1" AndAlso
                                                   Mid(pKaime(kensu_num).kaimeKumi3, ii, 1) = "1" Then
                                                buy_num += Long.Parse(convert3(ii), System.Globalization.NumberStyles.HexNumber)
                                            End If
                                        Next
                                    ElseIf pKaime(kensu_num).system = 2 Then
                                        ' System 2 uses only the first selection string; GetTensu
                                        ' counts pairs from the same set.
                                        For ii As Integer = 1 To 8
                                            If Mid(pKaime(kensu_num).kaimeKumi1, ii, 1) = "1" Then
                                                buy_num += Long.Parse(convert1(ii), System.Globalization.NumberStyles.HexNumber)
                                            End If
                                        Next
                                    ElseIf pKaime(kensu_num).system = 3 Then
                                        ' System 3 combines the first string (axis) with the third
                                        ' string (partners) and leaves the second-position bits
                                        ' empty.
                                        For ii As Integer = 1 To 8
                                            If Mid(pKaime(kensu_num).kaimeKumi1, ii, 1) = "1" Then
                                                buy_num += Long.Parse(convert1(ii), System.Globalization.NumberStyles.HexNumber)
                                            End If
                                        Next
                                        For ii As Integer = 1 To 8
                                            If Mid(pKaime(kensu_num).kaimeKumi3, ii, 1) = "1" Then
                                                buy_num += Long.Parse(convert3(ii), System.Globalization.NumberStyles.HexNumber)
                                            End If
                                        Next
                                    End If
                                Case 4, 5, 6
                                    If pKaime(kensu_num).system = 0 Then
                                        ' Types 4 to 6 hold two two-digit numbers in kaime. For
                                        ' example, "0712" adds convert1(7) and convert2(12).
                                        buy_num = Long.Parse(convert1(CInt(Mid(pKaime(kensu_num).kaime, 1, 2))), System.Globalization.NumberStyles.HexNumber) + Long.Parse(convert2(CInt(Mid(pKaime(kensu_num).kaime, 3, 2))), System.Globalization.NumberStyles.HexNumber)
                                    ElseIf pKaime(kensu_num).system = 1 Then
                                        ' From here on, systems scan all 18 positions, so
                                        ' selection strings are read as 18 characters. Mid returns
                                        ' an empty string past the end, so shorter strings just
                                        ' select fewer horses.
                                        For ii As Integer = 1 To 18
                                            If Mid(pKaime(kensu_num).kaimeKumi1, ii, 1) = "1" Then
                                                buy_num += Long.Parse(convert1(ii), System.Globalization.NumberStyles.HexNumber)
                                            End If
                                        Next
                                        For ii As Integer = 1 To 18
                                            If Mid(pKaime(kensu_num).kaimeKumi2, ii, 1) = "1" Then
                                                buy_num += Long.Parse(convert2(ii), System.Globalization.NumberStyles.HexNumber)
                                            End If
                                        Next
                                    ElseIf pKaime(kensu_num).system = 2 Then
                                        For ii As Integer = 1 To 18
                                            If Mid(pKaime(kensu_num).kaimeKumi1, ii, 1) = "1" Then
                                                buy_num += Long.Parse(convert1(ii), System.Globalization.NumberStyles.HexNumber)
                                            End If
                                        Next
                                    ElseIf pKaime(kensu_num).system = 3 Then
                                        For ii As Integer = 1 To 18
                                            If Mid(pKaime(kensu_num).kaimeKumi1, ii, 1) = "1" Then
                                                buy_num += Long.Parse(convert1(ii), System.Globalization.NumberStyles.HexNumber)
                                            End If
                                        Next
                                        For ii As Integer = 1 To 18
                                            If Mid(pKaime(kensu_num).kaimeKumi3, ii, 1) = "1" Then
                                                buy_num += Long.Parse(convert3(ii), System.Globalization.NumberStyles.HexNumber)
                                            End If
                                        Next
                                        ' For system 3, the multi flag is added only for type 6.
                                        ' It sets the lowest bit, which no table entry uses.
                                        If pKaime(kensu_num).kachishiki = 6 AndAlso pKaime(kensu_num).multiFlg = 1 Then
                                            buy_num += 1
                                        End If
                                    ElseIf pKaime(kensu_num).kachishiki = 6 AndAlso pKaime(kensu_num).system = 4 Then
                                        For ii As Integer = 1 To 18
                                            If Mid(pKaime(kensu_num).kaimeKumi1, ii, 1) = "1" Then
                                                buy_num += Long.Parse(convert1(ii), System.Globalization.NumberStyles.HexNumber)
                                            End If
                                        Next
                                        For ii As Integer = 1 To 18
                                            If Mid(pKaime(kensu_num).kaimeKumi3, ii, 1) = "1" Then
                                                buy_num += Long.Parse(convert3(ii), System.Globalization.NumberStyles.HexNumber)
                                            End If
                                        Next
                                        If pKaime(kensu_num).multiFlg = 1 Then
                                            buy_num += 1
                                        End If
                                    End If
                                Case 7
                                    If pKaime(kensu_num).system = 0 Then
                                        ' Types 7 and 8 straight selections hold three two-digit
                                        ' numbers in kaime. For example, "010203" adds
                                        ' convert1(1), convert2(2) and convert3(3), giving hex
                                        ' 80001000020000.
                                        buy_num = Long.Parse(convert1(CInt(Mid(pKaime(kensu_num).kaime, 1, 2))), System.Globalization.NumberStyles.HexNumber) + Long.Parse(convert2(CInt(Mid(pKaime(kensu_num).kaime, 3, 2))), System.Globalization.NumberStyles.HexNumber) + Long.Parse(convert3(CInt(Mid(pKaime(kensu_num).kaime, 5, 2))), System.Globalization.NumberStyles.HexNumber)
                                    ElseIf pKaime(kensu_num).system = 1 Then
                                        ' System 1 marks each of the three positions from its own
                                        ' selection string.
                                        For ii As Integer = 1 To 18
                                            If Mid(pKaime(kensu_num).kaimeKumi1, ii, 1) = "1" Then
                                                buy_num += Long.Parse(convert1(ii), System.Globalization.NumberStyles.HexNumber)
                                            End If
                                        Next
                                        For ii As Integer = 1 To 18
                                            If Mid(pKaime(kensu_num).kaimeKumi2, ii, 1) = "1" Then
                                                buy_num += Long.Parse(convert2(ii), System.Globalization.NumberStyles.HexNumber)
                                            End If
                                        Next
                                        For ii As Integer = 1 To 18
                                            If Mid(pKaime(kensu_num).kaimeKumi3, ii, 1) = "1" Then
                                                buy_num += Long.Parse(convert3(ii), System.Globalization.NumberStyles.HexNumber)
                                            End If
                                        Next
                                    ElseIf pKaime(kensu_num).system = 2 Then
                                        For ii As Integer = 1 To 18
                                            If Mid(pKaime(kensu_num).kaimeKumi1, ii, 1) = "1" Then
                                                buy_num += Long.Parse(convert1(ii), System.Globalization.NumberStyles.HexNumber)
                                            End If
                                        Next
                                    ElseIf pKaime(kensu_num).system = 3 Then
                                        For ii As Integer = 1 To 18
                                            If Mid(pKaime(kensu_num).kaimeKumi1, ii, 1) = "1" Then
                                                buy_num += Long.Parse(convert1(ii), System.Globalization.NumberStyles.HexNumber)
                                            End If
                                        Next
                                        For ii As Integer = 1 To 18
                                            If Mid(pKaime(kensu_num).kaimeKumi3, ii, 1) = "1" Then
                                                buy_num += Long.Parse(convert3(ii), System.Globalization.NumberStyles.HexNumber)
                                            End If
                                        Next
                                    ElseIf pKaime(kensu_num).system = 6 Then
                                        ' System 6 encodes all three strings, the same as system
                                        ' 1; GetTensu counts its points from the third string
                                        ' alone.
                                        For ii As Integer = 1 To 18
                                            If Mid(pKaime(kensu_num).kaimeKumi1, ii, 1) = "1" Then
                                                buy_num += Long.Parse(convert1(ii), System.Globalization.NumberStyles.HexNumber)
                                            End If
                                        Next
                                        For ii As Integer = 1 To 18
                                            If Mid(pKaime(kensu_num).kaimeKumi2, ii, 1) = "1" Then
                                                buy_num += Long.Parse(convert2(ii), System.Globalization.NumberStyles.HexNumber)
                                            End If
                                        Next
                                        For ii As Integer = 1 To 18
                                            If Mid(pKaime(kensu_num).kaimeKumi3, ii, 1) = "1" Then
                                                buy_num += Long.Parse(convert3(ii), System.Globalization.NumberStyles.HexNumber)
                                            End If
                                        Next
                                    End If
                                Case 8
                                    If pKaime(kensu_num).system = 0 Then
                                        ' Type 8 uses the same three-number layout as type 7 for
                                        ' straight selections.
                                        buy_num = Long.Parse(convert1(CInt(Mid(pKaime(kensu_num).kaime, 1, 2))), System.Globalization.NumberStyles.HexNumber) + Long.Parse(convert2(CInt(Mid(pKaime(kensu_num).kaime, 3, 2))), System.Globalization.NumberStyles.HexNumber) + Long.Parse(convert3(CInt(Mid(pKaime(kensu_num).kaime, 5, 2))), System.Globalization.NumberStyles.HexNumber)
                                    ElseIf pKaime(kensu_num).system = 1 Then
                                        For ii As Integer = 1 To 18
                                            If Mid(pKaime(kensu_num).kaimeKumi1, ii, 1) = "1" Then
                                                buy_num += Long.Parse(convert1(ii), System.Globalization.NumberStyles.HexNumber)
                                            End If
                                        Next
                                        For ii As Integer = 1 To 18
                                            If Mid(pKaime(kensu_num).kaimeKumi2, ii, 1) = "1" Then
                                                buy_num += Long.Parse(convert2(ii), System.Globalization.NumberStyles.HexNumber)
                                            End If
                                        Next
                                        For ii As Integer = 1 To 18
                                            If Mid(pKaime(kensu_num).kaimeKumi3, ii, 1) = "1" Then
                                                buy_num += Long.Parse(convert3(ii), System.Globalization.NumberStyles.HexNumber)
                                            End If
                                        Next
                                    ElseIf pKaime(kensu_num).system = 2 Then
                                        For ii As Integer = 1 To 18
                                            If Mid(pKaime(kensu_num).kaimeKumi1, ii, 1) = "1" Then
                                                buy_num += Long.Parse(convert1(ii), System.Globalization.NumberStyles.HexNumber)
                                            End If
                                        Next
                                    ElseIf pKaime(kensu_num).system = 3 OrElse pKaime(kensu_num).system = 4 OrElse pKaime(kensu_num).system = 5 Then
                                        ' Systems 3 to 5 share one encoding of the first and third
                                        ' strings, so the system digit in the entry string is what
                                        ' tells them apart. The multi flag sets the lowest bit.
                                        For ii As Integer = 1 To 18
                                            If Mid(pKaime(kensu_num).kaimeKumi1, ii, 1) = "1" Then
                                                buy_num += Long.Parse(convert1(ii), System.Globalization.NumberStyles.HexNumber)
                                            End If
                                        Next
                                        For ii As Integer = 1 To 18
                                            If Mid(pKaime(kensu_num).kaimeKumi3, ii, 1) = "1" Then
                                                buy_num += Long.Parse(convert3(ii), System.Globalization.NumberStyles.HexNumber)
                                            End If
                                        Next
                                        If pKaime(kensu_num).multiFlg = 1 Then
                                            buy_num += 1
                                        End If
                                    ElseIf pKaime(kensu_num).system = 6 OrElse pKaime(kensu_num).system = 7 OrElse pKaime(kensu_num).system = 8 Then
                                        ' Systems 6 to 8 encode all three strings plus the multi
                                        ' bit; again the system digit separates them.
                                        For ii As Integer = 1 To 18
                                            If Mid(pKaime(kensu_num).kaimeKumi1, ii, 1) = "1" Then
                                                buy_num += Long.Parse(convert1(ii), System.Globalization.NumberStyles.HexNumber)
                                            End If
                                        Next
                                        For ii As Integer = 1 To 18
                                            If Mid(pKaime(kensu_num).kaimeKumi2, ii, 1) = "1" Then
                                                buy_num += Long.Parse(convert2(ii), System.Globalization.NumberStyles.HexNumber)
                                            End If
                                        Next
                                        For ii As Integer = 1 To 18
                                            If Mid(pKaime(kensu_num).kaimeKumi3, ii, 1) = "1" Then
                                                buy_num += Long.Parse(convert3(ii), System.Globalization.NumberStyles.HexNumber)
                                            End If
                                        Next
                                        If pKaime(kensu_num).multiFlg = 1 Then
                                            buy_num += 1
                                        End If
                                    End If
                            End Select

                            ' Slot format: a three-digit slot number, "=10", the zero-based slot
                            ' index padded to at least two digits, the hex course number, the hex
                            ' race number, the weekday digit of the race date, the system, the bet
                            ' type, the 14-digit hex mask, and the last four hex digits of
                            ' konyuKin/100. For example, slot 1, course "05", race "11", a Sunday
                            ' (Weekday gives 1), system 0, type 1, horse 5 and 1000 yen give
                            ' "001=10005B10118000000000000000A".
                            meisai_str = meisai_cnt.ToString.PadLeft(3, "0"c) & "=10" & ((meisai_cnt - 1).ToString.PadLeft(2, "0"c)) _
                                        & Hex(CShort(pKaijyoNo)) & Hex(CShort(pRaceNo)) _
                                        & Weekday(CDate(Mid(pKaisaibi, 1, 4) & "/" & Mid(pKaisaibi, 5, 2) & "/" & Mid(pKaisaibi, 7, 2))) _
                                        & pKaime(kensu_num).system.ToString _
                                        & pKaime(kensu_num).kachishiki.ToString _
                                        & Hex(buy_num).ToString.PadLeft(14, "0"c) _
                                        & Right("0000" & Hex(pKaime(kensu_num).konyuKin / 100), 4)
                            ' Only entries actually written into this batch add to the amount sent
                            ' as l and s in the final request.
                            buy_meisai_point += pKaime(kensu_num).konyuKinTotal
                        End If

                        ' Builds "&001=...&002=..." for all 255 slots. The same string is appended
                        ' unchanged to each of the three requests of this pass.
                        p_value &= "&" & meisai_str

                    Next

                    '3回目送信(投票用QRコード作成)
                    Try

                        ' Step 3 of the protocol. It resends every session value gathered so far,
                        ' followed by the slot parameters; from here on, bodies are encoded as
                        ' EUC-JP.
                        dataStr = "uh=" & uh _
                                & "&inetid=" & inetid_value _
                                & "&g=" & g_value _
                                & "&u=" & u_value _
                                & "&mli=" & mli_value _
                                & "&uk=" & uk_value _
                                & "&uu=" & uu_value _
                                & "&uzj=" & uzj_value _
                                & p_value
                        dataByte = System.Text.Encoding.GetEncoding("euc-jp").GetBytes(dataStr)

                        url = "https://www.ipat.jra.go.jp/sp/umaca/pw_740_i.cgi"
                        req = DirectCast(System.Net.HttpWebRequest.Create(url), System.Net.HttpWebRequest)
                        req.Method = "POST"
                        req.Proxy = Nothing
                        req.Headers.Add("Cache-Control", "no-cache,no-store")
                        req.Headers.Add("Pragma", "no-cache")
                        req.Timeout = 10000
                        req.ContentType = "text/html; charset=euc-jp"
                        req.ContentLength = dataByte.Length
                        reqStream = req.GetRequestStream()
                        reqStream.Write(dataByte, 0, dataByte.Length)
                        reqStream.Close()

                        Using res = DirectCast(req.GetResponse(), Net.HttpWebResponse)
                            resStatus = res.StatusCode
                            If resStatus = Net.HttpStatusCode.OK Then
                                Using resStream = res.GetResponseStream
                                    Using resStreamReader = New StreamReader(resStream, System.Text.Encoding.GetEncoding("euc-jp"))
                                        receiveStr = resStreamReader.ReadToEnd

                                        lgc.LogFileWrite(IPAT.MaskIpatLog(receiveStr))

                                        'パラメータの抽出
                                        Dim paramPattern As String = "<INPUT TYPE=HIDDEN NAME=(?<paraName>.*?) VALUE=\x22(?<paraValue>.*?)\x22>"
                                        Dim paramReg As New Regex(paramPattern, RegexOptions.IgnoreCase)
                                        Dim paramMatch As Match = paramReg.Match(receiveStr)

                                        ' From now on each response overwrites the session values,
                                        ' so the last occurrence wins. The t, l and s values are
                                        ' captured here; t_value is used in the final request.
                                        While paramMatch.Success
                                            If paramMatch.Groups("paraName").Value = "uh" Then
                                                uh = paramMatch.Groups("paraValue").Value
                                            ElseIf paramMatch.Groups("paraName").Value = "inetid" Then
                                                inetid_value = paramMatch.Groups("paraValue").Value
                                            ElseIf paramMatch.Groups("paraName").Value = "g" Then
                                                g_value = paramMatch.Groups("paraValue").Value
                                            ElseIf paramMatch.Groups("paraName").Value = "u" Then
                                                u_value = paramMatch.Groups("paraValue").Value
                                            ElseIf paramMatch.Groups("paraName").Value = "mli" Then
                                                mli_value = paramMatch.Groups("paraValue").Value
                                            ElseIf paramMatch.Groups("paraName").Value = "uk" Then
                                                uk_value = paramMatch.Groups("paraValue").Value
                                            ElseIf paramMatch.Groups("paraName").Value = "uu" Then
                                                uu_value = paramMatch.Groups("paraValue").Value
                                            ElseIf paramMatch.Groups("paraName").Value = "uzj" Then
                                                uzj_value = paramMatch.Groups("paraValue").Value
                                            ElseIf paramMatch.Groups("paraName").Value = "t" Then
                                                t_value = paramMatch.Groups("paraValue").Value
                                            ElseIf paramMatch.Groups("paraName").Value = "l" Then
                                                l_value = paramMatch.Groups("paraValue").Value
                                            ElseIf paramMatch.Groups("paraName").Value = "s" Then
                                                s_value = paramMatch.Groups("paraValue").Value
                                            End If

                                            paramMatch = paramMatch.NextMatch()
                                        End While
                                    End Using
                                End Using
                            Else
                                errMsg = "エラー発生(3):200以外のステータスが返りました。"
                                lgc.LogFileWrite(errMsg)
                                ' When an earlier pass has already finished, the error becomes
                                ' code "9" and states how many entries were done. For example, a
                                ' failure in pass 2 of 300 entries reports "255件/300件". In the
                                ' first pass it stays code "4".
                                If SoshinKai >= 2 Then Throw New BetException("9", CType((SoshinKai - 1) * _MaxBetMeisaiSu, String) & "件/" & UBound(pKaime) & "件の投票は完了しましたが、残りの投票は以下の理由により途中で失敗しました。" & vbCrLf & errMsg)
                                Throw New BetException("4", errMsg)
                            End If

                        End Using

                        req.Abort()
                    Catch ex As Exception

                        Throw
                    End Try

                    ' Step 5 of the log records which submission pass completed its build request.
                    _Lg.Tejun(5, "送信" & SoshinKai.ToString & "回目")

                    '4回目送信（投票確認）
                    Try

                        ' Step 4 of the protocol sends the current local time as HHmmss in t and
                        ' fixed values of 100 for l and s, along with the same slot string.
                        dataStr = "uh=" & uh _
                                & "&inetid=" & inetid_value _
                                & "&g=" & g_value _
                                & "&u=" & u_value _
                                & "&mli=" & mli_value _
                                & "&uk=" & uk_value _
                                & "&uu=" & uu_value _
                                & "&uzj=" & uzj_value _
                                & "&t=" & Now.ToString("HHmmss") _
                                & "&l=100&s=100" _
                                & p_value
                        dataByte = System.Text.Encoding.GetEncoding("euc-jp").GetBytes(dataStr)

                        url = "https://www.ipat.jra.go.jp/sp/umaca/pw_741_i.cgi"
                        req = DirectCast(System.Net.HttpWebRequest.Create(url), System.Net.HttpWebRequest)
                        req.Method = "POST"
                        req.Proxy = Nothing
                        req.Headers.Add("Cache-Control", "no-cache,no-store")
                        req.Headers.Add("Pragma", "no-cache")
                        req.Timeout = 10000
                        req.ContentType = "text/html; charset=euc-jp"
                        req.ContentLength = dataByte.Length
                        reqStream = req.GetRequestStream()
                        reqStream.Write(dataByte, 0, dataByte.Length)
                        reqStream.Close()

                        Using res = DirectCast(req.GetResponse(), Net.HttpWebResponse)
                            resStatus = res.StatusCode
                            If resStatus = Net.HttpStatusCode.OK Then
                                Using resStream = res.GetResponseStream
                                    Using resStreamReader = New StreamReader(resStream, System.Text.Encoding.GetEncoding("euc-jp"))
                                        receiveStr = resStreamReader.ReadToEnd

                                        lgc.LogFileWrite(IPAT.MaskIpatLog(receiveStr))

                                        Dim paramPattern As String = "<INPUT TYPE=HIDDEN NAME=(?<paraName>.*?) VALUE=\x22(?<paraValue>.*?)\x22>"
                                        Dim paramReg As New Regex(paramPattern, RegexOptions.IgnoreCase)
                                        Dim paramMatch As Match = paramReg.Match(receiveStr)

                                        ' As in step 3, every listed hidden field overwrites the
                                        ' stored value, refreshing uh and the other values for the
                                        ' final request.
                                        While paramMatch.Success
                                            If paramMatch.Groups("paraName").Value = "uh" Then
                                                uh = paramMatch.Groups("paraValue").Value
                                            ElseIf paramMatch.Groups("paraName").Value = "inetid" Then
                                                inetid_value = paramMatch.Groups("paraValue").Value
                                            ElseIf paramMatch.Groups("paraName").Value = "g" Then
                                                g_value = paramMatch.Groups("paraValue").Value
                                            ElseIf paramMatch.Groups("paraName").Value = "u" Then
                                                u_value = paramMatch.Groups("paraValue").Value
                                            ElseIf paramMatch.Groups("paraName").Value = "mli" Then
                                                mli_value = paramMatch.Groups("paraValue").Value
                                            ElseIf paramMatch.Groups("paraName").Value = "uk" Then
                                                uk_value = paramMatch.Groups("paraValue").Value
                                            ElseIf paramMatch.Groups("paraName").Value = "uu" Then
                                                uu_value = paramMatch.Groups("paraValue").Value
                                            ElseIf paramMatch.Groups("paraName").Value = "uzj" Then
                                                uzj_value = paramMatch.Groups("paraValue").Value
                                            ElseIf paramMatch.Groups("paraName").Value = "t" Then
                                                t_value = paramMatch.Groups("paraValue").Value
                                            ElseIf paramMatch.Groups("paraName").Value = "l" Then
                                                l_value = paramMatch.Groups("paraValue").Value
                                            ElseIf paramMatch.Groups("paraName").Value = "s" Then
                                                s_value = paramMatch.Groups("paraValue").Value
                                            End If

                                            paramMatch = paramMatch.NextMatch()
                                        End While
                                    End Using
                                End Using
                            Else
                                errMsg = "エラー発生(3):200以外のステータスが返りました。"
                                lgc.LogFileWrite(errMsg)
                                If SoshinKai >= 2 Then Throw New BetException("9", CType((SoshinKai - 1) * _MaxBetMeisaiSu, String) & "件/" & UBound(pKaime) & "件の投票は完了しましたが、残りの投票は以下の理由により途中で失敗しました。" & vbCrLf & errMsg)
                                Throw New BetException("4", errMsg)
                            End If
                        End Using

                        req.Abort()
                    Catch ex As Exception

                        Throw
                    End Try

                    ' Step 6 of the log marks the start of the final request for this pass.
                    _Lg.Tejun(6, "")

                    '5回目送信（投票確定）
                    Try

                        ' The final request sends the t value returned by the service and the
                        ' batch's yen total as both l and s. For example, a batch totalling 3,400
                        ' yen sends l=3400&s=3400.
                        dataStr = "uh=" & uh _
                               & "&inetid=" & inetid_value _
                               & "&g=" & g_value _
                               & "&u=" & u_value _
                               & "&mli=" & mli_value _
                               & "&uk=" & uk_value _
                               & "&uu=" & uu_value _
                               & "&uzj=" & uzj_value _
                               & "&t=" & t_value _
                               & "&l=" & buy_meisai_point & "&s=" & buy_meisai_point _
                               & p_value
                        dataByte = System.Text.Encoding.GetEncoding("euc-jp").GetBytes(dataStr)

                        url = "https://www.ipat.jra.go.jp/sp/umaca/pw_742_i.cgi"
                        req = DirectCast(System.Net.HttpWebRequest.Create(url), System.Net.HttpWebRequest)
                        req.Method = "POST"
                        req.Proxy = Nothing
                        req.Headers.Add("Cache-Control", "no-cache,no-store")
                        req.Headers.Add("Pragma", "no-cache")
                        req.Timeout = 10000
                        req.ContentType = "text/html; charset=euc-jp"
                        req.ContentLength = dataByte.Length
                        reqStream = req.GetRequestStream()
                        reqStream.Write(dataByte, 0, dataByte.Length)
                        reqStream.Close()

                        Using res = DirectCast(req.GetResponse(), Net.HttpWebResponse)
                            resStatus = res.StatusCode
                            If resStatus = Net.HttpStatusCode.OK Then
                                Using resStream = res.GetResponseStream
                                    Using resStreamReader = New StreamReader(resStream, System.Text.Encoding.GetEncoding("euc-jp"))
                                        receiveStr = resStreamReader.ReadToEnd

                                        lgc.LogFileWrite(IPAT.MaskIpatLog(receiveStr))

                                        ' Success is detected only by this text in the response.
                                        ' Without it the run throws code "9" even in the first
                                        ' pass, where the stated completed count is (1-1)*255 = 0.
                                        If InStr(receiveStr, "受付番号") = 0 Then
                                            errMsg = "受付番号を確認できませんでした。"
                                            Throw New BetException("9", CType((SoshinKai - 1) * _MaxBetMeisaiSu, String) & "件/" & UBound(pKaime) & "件の投票は完了しましたが、残りの投票は以下の理由により途中で失敗しました。" & vbCrLf & errMsg)
                                        End If
                                    End Using
                                End Using
                            Else
                                errMsg = "エラー発生(3):200以外のステータスが返りました。"
                                lgc.LogFileWrite(errMsg)
                                If SoshinKai >= 2 Then Throw New BetException("9", CType((SoshinKai - 1) * _MaxBetMeisaiSu, String) & "件/" & UBound(pKaime) & "件の投票は完了しましたが、残りの投票は以下の理由により途中で失敗しました。" & vbCrLf & errMsg)
                                Throw New BetException("4", errMsg)
                            End If
                        End Using
                        req.Abort()

                    Catch ex As Exception

                        Throw
                    End Try

                    ' Step 7 of the log records the batch amount with thousands separators, for
                    ' example 3400 becomes "3,400".
                    _Lg.Tejun(7, "送信" & SoshinKai.ToString & "回目 " & buy_meisai_point.ToString("#,0") & "円 受付番号あり")

                    ' Stops once every entry fits within the batches sent so far. For example, 255
                    ' entries stop after pass 1, and 256 entries need pass 2.
                    If UBound(pKaime) <= _MaxBetMeisaiSu * SoshinKai Then

                        Exit Do

                    End If

                Loop

                ' Reached only after every batch was confirmed; the accepted entries are then
                ' recorded through _Lg.TohyoUketsuke.
                _Lg.Tejun(8, "")
                _Lg.TohyoUketsuke(pKaime)

            End Using

        Catch ex As Exception

            ' Logs the failure, hands the exception to the program-wide handler, and rethrows. The
            ' caller can still read the "4" or "9" code from a BetException.
            _Lg.Shippai(ex)
            Call Program.ExceptionProcess(ex, "Umaca", "UmacaTohyo")
            Throw

        Finally

            ' Runs after success, validation failure and network failure alike, closing the log
            ' record opened by Kaishi.
            _Lg.Owari()

        End Try

    End Sub

    ''' <summary>
    ''' 点数を取得する
    ''' </summary>
    ''' <param name="pKaime">買目</param>
    ''' <returns></returns>
    Public Function GetTensu(ByRef pKaime As KaimeCom.KaimeStruct) As Integer

        ' Counts how many combinations an entry covers, from its bet type, its system and the "1"
        ' marks in its selection strings. Type 3 reads eight positions; types 4 to 8 read
        ' eighteen. A type and system pair with no matching branch returns 0, which UmacaTohyo
        ' then rejects as a zero total.
        Dim A_only_cnt As Integer = 0
        Dim B_only_cnt As Integer = 0
        Dim C_only_cnt As Integer = 0
        Dim AandB_cnt As Integer = 0
        Dim BandC_cnt As Integer = 0
        Dim AandC_cnt As Integer = 0
        Dim AandBandC_cnt As Integer = 0

        ' Counts for type 3, system 1: P and Q are the horses marked in the first and second
        ' strings, PQ those marked in both, and PQR those marked in all three.
        Dim P_cnt As Integer = 0     'p組（総和）
        Dim Q_cnt As Integer = 0     'q組（総和）
        Dim PQR_cnt As Integer = 0
        Dim PQ_cnt As Integer = 0    'p-q組（総和）

        Dim Uma_cnt As Integer = 0
        Dim tensu As Integer = 0

        '勝式ごとに計算する。
        If pKaime.kachishiki = 1 OrElse pKaime.kachishiki = 2 Then
            ' Types 1 and 2 always count one point, whatever the system.
            tensu = 1

        ElseIf pKaime.kachishiki = 3 Then

            If pKaime.system = 0 Then
                ' A straight selection of any type is one combination.
                tensu = 1
            ElseIf pKaime.system = 1 Then

                ' Only the first eight characters of each string are read for type 3.
                For intCountBoard As Integer = 1 To 8

                    If Mid(pKaime.kaimeKumi1, intCountBoard, 1) = "1" Then
                        P_cnt += 1
                    End If

                    If Mid(pKaime.kaimeKumi2, intCountBoard, 1) = "1" Then
                        Q_cnt += 1
                    End If

                    If Mid(pKaime.kaimeKumi1, intCountBoard, 1) = "1" AndAlso Mid(pKaime.kaimeKumi2, intCountBoard, 1) = "1" Then
                        'PQ
                        PQ_cnt += 1
                    End If

                    If Mid(pKaime.kaimeKumi1, intCountBoard, 1) = "1" AndAlso Mid(pKaime.kaimeKumi2, intCountBoard, 1) = "1" AndAlso Mid(pKaime.kaimeKumi3, intCountBoard, 1) = "1" Then
                        PQR_cnt += 1
                    End If

                Next

                ' Pairs across the two sets, minus pairs of a horse with itself, minus pairs
                ' counted twice among shared horses, plus the triple-marked count. For example,
                ' first "11000000" and second "01100000" give P=2, Q=2, PQ=1, PQR=0, so 4-1-0+0 =
                ' 3.
                tensu = CInt(P_cnt * Q_cnt - PQ_cnt - PQ_cnt * (PQ_cnt - 1) / 2 + PQR_cnt)

            ElseIf pKaime.system = 2 Then

                Uma_cnt = 0

                For intCountBoard As Integer = 1 To 8
                    If Mid(pKaime.kaimeKumi1, intCountBoard, 1) = "1" Then
                        Uma_cnt += 1
                    End If
                Next

                ' All unordered pairs from one set, n(n-1)/2; five marked horses give 10.
                tensu = CInt(Uma_cnt * (Uma_cnt - 1) / 2)
            ElseIf pKaime.system = 3 Then

                Uma_cnt = 0

                For intCountBoard As Integer = 1 To 8
                    If Mid(pKaime.kaimeKumi3, intCountBoard, 1) = "1" Then
                        Uma_cnt += 1
                    End If
                Next

                ' One point per horse marked in the third string.
                tensu = Uma_cnt
            End If

        Else

            If pKaime.system = 0 Then
                ' A straight selection of types 4 to 8 is one combination.
                tensu = 1
            ElseIf pKaime.system = 1 Then

                'N1：1着候補数
                'N2：2着候補数
                'N3：全候補数
                '
                'N4：（N1∩N2）N1かつN2の数
                'N5：（N2∩N3）N2かつN3の数
                'N6：（N1∩N3）N1かつN3の数
                'N7：（N1∩N2∩N3）N1かつN2かつN3の数
                If pKaime.kaimeKumi3 = "" Then
                    ' An empty (or Nothing) third string becomes eighteen zeros. Because the
                    ' parameter is ByRef, this change reaches the caller's array element, and the
                    ' mask builder later reads the zeros.
                    pKaime.kaimeKumi3 = "000000000000000000"
                End If
                Dim N1 As Integer = 0
                Dim N2 As Integer = 0
                Dim N3 As Integer = 0
                Dim N4 As Integer = 0
                Dim N5 As Integer = 0
                Dim N6 As Integer = 0
                Dim N7 As Integer = 0

                ' N1 to N7 hold the set sizes and overlaps described in the comment block above,
                ' over all 18 positions.
                For intCountBoard As Integer = 1 To 18

                    If Mid(pKaime.kaimeKumi1, intCountBoard, 1) = "1" Then
                        N1 += 1
                    End If

                    If Mid(pKaime.kaimeKumi2, intCountBoard, 1) = "1" Then
                        N2 += 1
                    End If

                    If Mid(pKaime.kaimeKumi3, intCountBoard, 1) = "1" Then
                        N3 += 1
                    End If

                    If Mid(pKaime.kaimeKumi2, intCountBoard, 1) = "1" AndAlso
                    Mid(pKaime.kaimeKumi3, intCountBoard, 1) = "1" Then
                        N5 += 1
                    End If

                    If Mid(pKaime.kaimeKumi1, intCountBoard, 1) = "1" AndAlso
                    Mid(pKaime.kaimeKumi3, intCountBoard, 1) = "1" Then
                        N6 += 1
                    End If

                    If Mid(pKaime.kaimeKumi1, intCountBoard, 1) = "1" AndAlso
                    Mid(pKaime.kaimeKumi2, intCountBoard, 1) = "1" Then
                        N4 += 1
                    End If

                    If Mid(pKaime.kaimeKumi1, intCountBoard, 1) = "1" AndAlso
                       Mid(pKaime.kaimeKumi2, intCountBoard, 1) = "1" AndAlso
                       Mid(pKaime.kaimeKumi3, intCountBoard, 1) = "1" Then
                        N7 += 1
                    End If
                Next

                ' Inclusion-exclusion turns the overlap counts into the seven disjoint regions of
                ' three sets. For example, A_only is the horses in the first set that are in
                ' neither of the others.
                A_only_cnt = N1 - N4 - N6 + N7
                B_only_cnt = N2 - N4 - N5 + N7
                C_only_cnt = N3 - N5 - N6 + N7
                AandB_cnt = N4 - N7
                BandC_cnt = N5 - N7
                AandC_cnt = N6 - N7
                AandBandC_cnt = N7

                If pKaime.kachishiki = 4 OrElse pKaime.kachishiki = 5 Then
                    ' Types 4 and 5: unordered pairs with one horse from each set, no horse paired
                    ' with itself, and pairs of two shared horses counted once. First "1100..."
                    ' and second "0110..." give 2*2-1-0 = 3.
                    tensu = CInt(N1 * N2 - N4 - N4 * (N4 - 1) / 2)
                ElseIf pKaime.kachishiki = 6 Then
                    ' Type 6 counts ordered pairs, so only self-pairs are removed. The same sets
                    ' as above give 2*2-1 = 3.
                    tensu = N1 * N2 - N4
                ElseIf pKaime.kachishiki = 7 Then
                    ' Counts unordered triples of three distinct horses, one from each set, by
                    ' summing over which region each horse comes from so no triple is counted
                    ' twice. For example, one horse in each set only gives A_only=B_only=C_only=1
                    ' and every other region 0, so tensu = 1*(1*1) = 1.
                    tensu = CInt(A_only_cnt * ((AandB_cnt + B_only_cnt) * (BandC_cnt + C_only_cnt + AandC_cnt + AandBandC_cnt) +
                                       BandC_cnt * (C_only_cnt + AandC_cnt) +
                                       AandBandC_cnt * (BandC_cnt + C_only_cnt + AandC_cnt) +
                                       BandC_cnt * (BandC_cnt - 1) / 2 +
                                       AandBandC_cnt * (AandBandC_cnt - 1) / 2) +
                              AandB_cnt * (B_only_cnt * (BandC_cnt + C_only_cnt + AandC_cnt + AandBandC_cnt) +
                                       BandC_cnt * (C_only_cnt + AandC_cnt + AandBandC_cnt) +
                                       AandBandC_cnt * (C_only_cnt + AandC_cnt) +
                                       BandC_cnt * (BandC_cnt - 1) / 2 +
                                       AandBandC_cnt * (AandBandC_cnt - 1) / 2) +
                              AandB_cnt * (AandB_cnt - 1) / 2 * (BandC_cnt + C_only_cnt + AandC_cnt + AandBandC_cnt) +
                              AandC_cnt * (B_only_cnt * (BandC_cnt + C_only_cnt + AandBandC_cnt) +
                                       BandC_cnt * (C_only_cnt + AandBandC_cnt) +
                                       C_only_cnt * (AandB_cnt + AandBandC_cnt) +
                                       BandC_cnt * (BandC_cnt - 1) / 2 +
                                       AandBandC_cnt * (AandBandC_cnt - 1) / 2) +
                              AandC_cnt * (AandC_cnt - 1) / 2 * (AandB_cnt + B_only_cnt + BandC_cnt + AandBandC_cnt) +
                              AandBandC_cnt * (B_only_cnt * (BandC_cnt + C_only_cnt) +
                                       BandC_cnt * C_only_cnt +
                                       BandC_cnt * (BandC_cnt - 1) / 2) +
                              AandBandC_cnt * (AandBandC_cnt - 1) / 2 * (B_only_cnt + BandC_cnt + C_only_cnt) +
                              AandBandC_cnt * (AandBandC_cnt - 1) * (AandBandC_cnt - 2) / 6)
                ElseIf pKaime.kachishiki = 8 Then
                    ' Ordered triples from the three sets, minus those that repeat a horse, plus
                    ' twice the horses in all three sets. First set {1,2}, second {1,2} and third
                    ' {3} give 2*2*1-(1*2+0+0)+0 = 2, namely 1-2-3 and 2-1-3.
                    tensu = N1 * N2 * N3 - (N3 * N4 + N2 * N6 + N1 * N5) + N7 * 2
                End If

            ElseIf pKaime.system = 2 Then

                ' System 2 draws every horse from one set, the first string.
                Uma_cnt = 0

                For intCountBoard As Integer = 1 To 18
                    If Mid(pKaime.kaimeKumi1, intCountBoard, 1) = "1" Then
                        Uma_cnt += 1
                    End If
                Next

                If pKaime.kachishiki = 4 OrElse pKaime.kachishiki = 5 Then
                    ' Unordered pairs, n(n-1)/2: four horses give 6.
                    tensu = CInt(Uma_cnt * (Uma_cnt - 1) / 2)
                ElseIf pKaime.kachishiki = 6 Then
                    ' Ordered pairs, n(n-1): four horses give 12.
                    tensu = Uma_cnt * (Uma_cnt - 1)
                ElseIf pKaime.kachishiki = 7 Then
                    ' Unordered triples, n(n-1)(n-2)/6: five horses give 10.
                    tensu = CInt(Uma_cnt * (Uma_cnt - 1) * (Uma_cnt - 2) / 6)
                ElseIf pKaime.kachishiki = 8 Then
                    ' Ordered triples, n(n-1)(n-2): five horses give 60.
                    tensu = Uma_cnt * (Uma_cnt - 1) * (Uma_cnt - 2)
                End If

            ElseIf pKaime.system = 3 OrElse pKaime.system = 4 OrElse pKaime.system = 5 OrElse pKaime.system = 6 OrElse pKaime.system = 7 OrElse pKaime.system = 8 Then

                ' Systems 3 to 8 count the partner horses in the third string. Some branches below
                ' recount with their own rules.
                Uma_cnt = 0

                For intCountBoard As Integer = 1 To 18
                    If Mid(pKaime.kaimeKumi3, intCountBoard, 1) = "1" Then
                        Uma_cnt += 1
                    End If
                Next

                ' Type 6 with systems 3 and 4 has one combination per partner, doubled when the
                ' multi flag is 1; for example, 5 partners with multi give 10.
                If pKaime.kachishiki = 6 AndAlso pKaime.system = 3 Then
                    If pKaime.multiFlg = 1 Then
                        'マルチ有の場合２倍
                        tensu = Uma_cnt * 2
                    Else
                        tensu = Uma_cnt
                    End If

                ElseIf pKaime.kachishiki = 6 AndAlso pKaime.system = 4 Then
                    If pKaime.multiFlg = 1 Then
                        'マルチ有の場合２倍
                        tensu = Uma_cnt * 2
                    Else
                        tensu = Uma_cnt
                    End If

                ElseIf pKaime.kachishiki = 8 AndAlso (pKaime.system = 3 OrElse pKaime.system = 4 OrElse pKaime.system = 5) Then
                    '点数算出の公式：n(n-1)
                    tensu = Uma_cnt * (Uma_cnt - 1)

                    ' With multi, the n(n-1) combinations are tripled; four partners give 12, or
                    ' 36 with multi.
                    If pKaime.multiFlg = 1 Then
                        tensu = tensu * 3
                    End If

                ElseIf pKaime.kachishiki = 8 AndAlso (pKaime.system = 6 OrElse pKaime.system = 7 OrElse pKaime.system = 8) Then
                    '点数算出の公式：n
                    tensu = Uma_cnt
                    ' With multi, the n combinations are multiplied by 6; three partners give 3,
                    ' or 18 with multi.
                    If pKaime.multiFlg = 1 Then
                        tensu = tensu * 6
                    End If

                ElseIf pKaime.kachishiki = 7 AndAlso pKaime.system = 3 Then
                    ' Type 7 system 3 needs exactly one horse in the first string. Partners are
                    ' counted from the third string, skipping the axis horse's own position.
                    Dim L_cnt As Integer = 0

                    Uma_cnt = 0

                    For intCountBoard As Integer = 1 To 18
                        If Mid(pKaime.kaimeKumi1, intCountBoard, 1) = "1" Then
                            L_cnt += 1
                            For intCountBoard2 As Integer = 1 To 18
                                If intCountBoard <> intCountBoard2 AndAlso Mid(pKaime.kaimeKumi3, intCountBoard2, 1) = "1" Then
                                    Uma_cnt += 1
                                End If
                            Next
                        End If
                    Next

                    ' With one axis and n partners, the result is n(n-1)/2. Axis "1" and partners
                    ' "0111" give Uma_cnt 3 and tensu 3. A missing axis or several axis horses
                    ' give 0.
                    If L_cnt = 1 Then
                        'n(n-1)/2
                        tensu = CInt(Uma_cnt * (Uma_cnt - 1) / 2)
                    Else
                        tensu = 0
                    End If

                ElseIf pKaime.kachishiki = 7 AndAlso pKaime.system = 6 Then

                    ' Type 7 system 6 counts one combination per horse in the third string.
                    Uma_cnt = 0

                    For intCountBoard As Integer = 1 To 18
                        If Mid(pKaime.kaimeKumi3, intCountBoard, 1) = "1" Then
                            Uma_cnt += 1
                        End If
                    Next

                    tensu = Uma_cnt

                ElseIf (pKaime.kachishiki = 4 OrElse pKaime.kachishiki = 5) AndAlso pKaime.system = 3 Then
                    ' Types 4 and 5 with system 3: one combination per partner other than the axis
                    ' itself, counted directly into tensu.
                    Dim L_cnt As Integer = 0

                    tensu = 0

                    For intCountBoard As Integer = 1 To 18
                        If Mid(pKaime.kaimeKumi1, intCountBoard, 1) = "1" Then
                            L_cnt += 1
                            For intCountBoard2 As Integer = 1 To 18
                                If intCountBoard <> intCountBoard2 AndAlso Mid(pKaime.kaimeKumi3, intCountBoard2, 1) = "1" Then
                                    tensu += 1
                                End If
                            Next
                        End If
                    Next

                    ' Any axis count other than one yields 0, which UmacaTohyo reports as a
                    ' zero-total entry.
                    If L_cnt <> 1 Then
                        tensu = 0
                    End If

                End If

            End If

        End If

        ' Types 3 to 8 with a system not matched above leave tensu at 0.
        GetTensu = tensu

    End Function

    '********************************************************************************
    'Processing   : UMACA残高照会
    'Parameters   : pAppName         :in  サイト情報
    '               pUmacaLoginInfo  :in  ログイン情報
    'Returns      : UMACA残高
    '********************************************************************************
    Public Function GetUmacaZandaka(ByVal pAppName As String, pUmacaLoginInfo As Umaca.UmacaLoginInfoStruct) As Integer

        ' Stays 0 until the balance is parsed. Every failure path rethrows, so 0 is never returned
        ' as a failure value.
        Dim umacaZandaka As Integer = 0
        ' Same error flow as UmacaTohyo: log the failure, call the program-wide handler, rethrow,
        ' and close the log in Finally.
        Try
            Dim errMsg As String = ""

            Dim lgc As New LogCom(pAppName)

            ' Opens a balance-inquiry log record with the three login fields.
            _Lg.Kaishi(pAppName, "照会", KeibaBetLog.TEJUN_UMACA_ZANDAKA, {pUmacaLoginInfo.cardNo, pUmacaLoginInfo.birthday, pUmacaLoginInfo.anshoNo}, "UMACA 残高照会")

            ' The same blank borderless form as in voting is shown while the requests run and
            ' disposed afterwards.
            Using UmacaForm As New System.Windows.Forms.Form
                With UmacaForm 'Form更新
                    .StartPosition = FormStartPosition.CenterScreen
                    .Height = HEIGHT_FORM
                    .Width = WIDTH_FORM
                    .FormBorderStyle = FormBorderStyle.None
                    .MaximizeBox = False
                    .BackgroundImage = Nothing
                    .BackgroundImageLayout = ImageLayout.None
                    .ShowIcon = False
                    .MinimizeBox = False
                    .ShowInTaskbar = False
                    .Show()
                End With
                _Lg.Tejun(1, "")

                ' Session values carried between the four requests, filled from hidden inputs the
                ' same way as in UmacaTohyo.
                Dim uh As String = ""
                Dim inetid As String = ""
                Dim g As String = ""
                Dim u As String = ""
                Dim mli As String = ""
                Dim uk As String = ""
                Dim uu As String = ""
                Dim ac As String = ""
                Dim uzj As String = ""
                Dim ulf As String = ""

                Dim receiveStr As String = ""

                Dim dataStr As String = ""
                Dim dataByte As Byte()
                Dim url As String
                Dim req As System.Net.HttpWebRequest
                Dim reqStream As Stream
                Dim resStatus As System.Net.HttpStatusCode

                '1回目　最初のログインページにアクセス
                dataByte = System.Text.Encoding.GetEncoding("UTF-8").GetBytes(dataStr)

                ' The first two requests repeat the voting login exactly: an empty POST to the
                ' entry page, then the joined card data.
                url = "https://www.ipat.jra.go.jp/sp/umaca/"
                req = DirectCast(System.Net.HttpWebRequest.Create(url), System.Net.HttpWebRequest)
                req.Method = "POST"
                req.Proxy = Nothing
                req.Headers.Add("Cache-Control", "no-cache,no-store")
                req.Headers.Add("Pragma", "no-cache")
                req.Timeout = 10000
                req.ContentType = "text/html; charset=euc-jp"
                req.ContentLength = dataByte.Length
                reqStream = req.GetRequestStream()
                reqStream.Write(dataByte, 0, dataByte.Length)
                reqStream.Close()

                Using res = DirectCast(req.GetResponse(), Net.HttpWebResponse)
                    resStatus = res.StatusCode
                    If resStatus = Net.HttpStatusCode.OK Then
                        Using resStream = res.GetResponseStream
                            Using resStreamReader = New StreamReader(resStream, System.Text.Encoding.GetEncoding("euc-jp"))
                                receiveStr = resStreamReader.ReadToEnd()

                                ' Stops before sending card data when the entry page shows any of
                                ' the unavailable-time markers.
                                If InStr(1, receiveStr, MSG_LOGINERR1, CompareMethod.Text) > 0 OrElse InStr(1, receiveStr, MSG_LOGINERR2, CompareMethod.Text) > 0 OrElse InStr(1, receiveStr, MSG_LOGINERR3, CompareMethod.Text) > 0 Then
                                    Throw New BetException("4", MSG_LOGINERR_MSG)
                                End If

                                'パラメータの抽出
                                Dim paramPattern As String = "<INPUT TYPE=HIDDEN NAME=(?<paraName>.*?) VALUE=\x22(?<paraValue>.*?)\x22>"
                                Dim paramReg As New Regex(paramPattern, RegexOptions.IgnoreCase)
                                Dim paramMatch As Match = paramReg.Match(receiveStr)

                                While paramMatch.Success

                                    If paramMatch.Groups("paraName").Value = "uh" Then
                                        uh = paramMatch.Groups("paraValue").Value
                                    ElseIf paramMatch.Groups("paraName").Value = "g" Then
                                        g = paramMatch.Groups("paraValue").Value
                                    ElseIf paramMatch.Groups("paraName").Value = "uu" Then
                                        uu = paramMatch.Groups("paraValue").Value
                                    ElseIf paramMatch.Groups("paraName").Value = "ac" Then
                                        ac = paramMatch.Groups("paraValue").Value
                                    ElseIf paramMatch.Groups("paraName").Value = "ulf" Then
                                        ulf = paramMatch.Groups("paraValue").Value
                                    End If

                                    paramMatch = paramMatch.NextMatch()
                                End While

                            End Using
                        End Using
                    Else
                        errMsg = "エラー発生(1):200以外のステータスが返りました"
                        lgc.LogFileWrite(errMsg)
                        Throw New BetException("4", errMsg)
                    End If
                End Using

                req.Abort()

                ' Without uh from the first page, the inquiry stops with code "4".
                If uh = "" Then
                    errMsg = "uhの取得に失敗しました。"
                    lgc.LogFileWrite(errMsg)
                    Throw New BetException("4", errMsg)
                End If

                _Lg.Tejun(2, "")

                '2回目　１回目受取データを送信してパラメータを返却される
                dataStr = "uh=" & uh & "&g=" & g & "&uu=" & pUmacaLoginInfo.cardNo & pUmacaLoginInfo.birthday & pUmacaLoginInfo.anshoNo & "&ulf=" & ulf
                ' The login body is masked by IPAT.MaskIpatLog before it is logged.
                lgc.LogFileWrite("処理２:送信データ:" & IPAT.MaskIpatLog(dataStr))
                dataByte = System.Text.Encoding.GetEncoding("UTF-8").GetBytes(dataStr)

                url = "https://www.ipat.jra.go.jp/sp/umaca/pw_732_i.cgi"
                req = DirectCast(System.Net.HttpWebRequest.Create(url), System.Net.HttpWebRequest)
                req.Method = "POST"
                req.Proxy = Nothing
                req.Headers.Add("Cache-Control", "no-cache,no-store")
                req.Headers.Add("Pragma", "no-cache")
                req.Timeout = 10000
                req.ContentType = "text/html; charset=euc-jp"
                req.ContentLength = dataByte.Length
                reqStream = req.GetRequestStream()
                reqStream.Write(dataByte, 0, dataByte.Length)
                reqStream.Close()

                Using res = DirectCast(req.GetResponse(), Net.HttpWebResponse)

                    resStatus = res.StatusCode
                    If resStatus = Net.HttpStatusCode.OK Then
                        Using resStream = res.GetResponseStream
                            Using resStreamReader = New StreamReader(resStream, System.Text.Encoding.GetEncoding("euc-jp"))
                                receiveStr = resStreamReader.ReadToEnd()

                                lgc.LogFileWrite(IPAT.MaskIpatLog(receiveStr))

                                ' A rejected login shows a message box and throws code "4"; unlike
                                ' voting, no _Lg.Kekka result is written first.
                                If InStr(receiveStr, "初期画面からやり直してください") <> 0 Then
                                    AppMsgBox.MsgBox("ログインエラーが発生しました。", MsgBoxStyle.OkOnly, Nothing)
                                    Throw New BetException("4", "ログインエラーが発生しました。")
                                End If

                                'パラメータの抽出
                                Dim paramPattern As String = "<INPUT TYPE=HIDDEN NAME=(?<paraName>.*?) VALUE=\x22(?<paraValue>.*?)\x22>"
                                Dim paramReg As New Regex(paramPattern, RegexOptions.IgnoreCase)
                                Dim paramMatch As Match = paramReg.Match(receiveStr)

                                ' Only empty values are filled here, so uh and g from the first
                                ' page are kept.
                                While paramMatch.Success
                                    If paramMatch.Groups("paraName").Value = "uh" Then
                                        If uh = "" Then uh = paramMatch.Groups("paraValue").Value
                                    ElseIf paramMatch.Groups("paraName").Value = "inetid" Then
                                        If inetid = "" Then inetid = paramMatch.Groups("paraValue").Value
                                    ElseIf paramMatch.Groups("paraName").Value = "g" Then
                                        If g = "" Then g = paramMatch.Groups("paraValue").Value
                                    ElseIf paramMatch.Groups("paraName").Value = "u" Then
                                        If u = "" Then u = paramMatch.Groups("paraValue").Value
                                    ElseIf paramMatch.Groups("paraName").Value = "mli" Then
                                        If mli = "" Then mli = paramMatch.Groups("paraValue").Value
                                    ElseIf paramMatch.Groups("paraName").Value = "uk" Then
                                        If uk = "" Then uk = paramMatch.Groups("paraValue").Value
                                    ElseIf paramMatch.Groups("paraName").Value = "uu" Then
                                        If uu = "" Then uu = paramMatch.Groups("paraValue").Value
                                    ElseIf paramMatch.Groups("paraName").Value = "uzj" Then
                                        If uzj = "" Then uzj = paramMatch.Groups("paraValue").Value
                                    End If

                                    paramMatch = paramMatch.NextMatch()
                                End While
                            End Using
                        End Using
                    Else
                        errMsg = "エラー発生(2):200以外のステータスが返りました"
                        lgc.LogFileWrite(errMsg)
                        Throw New BetException("4", errMsg)
                    End If
                End Using

                req.Abort()

                _Lg.Tejun(3, "")

                '3回目
                Try

                    ' The third request sends only the session values, with no bet slots, and
                    ' replaces them with those in the response.
                    dataStr = "uh=" & uh _
                            & "&inetid=" & inetid _
                            & "&g=" & g _
                            & "&u=" & u _
                            & "&mli=" & mli _
                            & "&uk=" & uk _
                            & "&uu=" & uu _
                            & "&uzj=" & uzj
                    dataByte = System.Text.Encoding.GetEncoding("euc-jp").GetBytes(dataStr)

                    url = "https://www.ipat.jra.go.jp/sp/umaca/pw_750_i.cgi"
                    req = DirectCast(System.Net.HttpWebRequest.Create(url), System.Net.HttpWebRequest)
                    req.Method = "POST"
                    req.Proxy = Nothing
                    req.Headers.Add("Cache-Control", "no-cache,no-store")
                    req.Headers.Add("Pragma", "no-cache")
                    req.Timeout = 10000
                    req.ContentType = "text/html; charset=euc-jp"
                    req.ContentLength = dataByte.Length
                    reqStream = req.GetRequestStream()
                    reqStream.Write(dataByte, 0, dataByte.Length)
                    reqStream.Close()

                    Using res = DirectCast(req.GetResponse(), Net.HttpWebResponse)
                        resStatus = res.StatusCode
                        If resStatus = Net.HttpStatusCode.OK Then
                            Using resStream = res.GetResponseStream
                                Using resStreamReader = New StreamReader(resStream, System.Text.Encoding.GetEncoding("euc-jp"))
                                    receiveStr = resStreamReader.ReadToEnd()

                                    lgc.LogFileWrite(IPAT.MaskIpatLog(receiveStr))

                                    'パラメータの抽出
                                    Dim paramPattern As String = "<INPUT TYPE=HIDDEN NAME=(?<paraName>.*?) VALUE=\x22(?<paraValue>.*?)\x22>"
                                    Dim paramReg As New Regex(paramPattern, RegexOptions.IgnoreCase)
                                    Dim paramMatch As Match = paramReg.Match(receiveStr)

                                    ' In this response every listed field overwrites its stored
                                    ' value, so the fourth request uses the freshest values.
                                    While paramMatch.Success
                                        If paramMatch.Groups("paraName").Value = "uh" Then
                                            uh = paramMatch.Groups("paraValue").Value
                                        ElseIf paramMatch.Groups("paraName").Value = "inetid" Then
                                            inetid = paramMatch.Groups("paraValue").Value
                                        ElseIf paramMatch.Groups("paraName").Value = "g" Then
                                            g = paramMatch.Groups("paraValue").Value
                                        ElseIf paramMatch.Groups("paraName").Value = "u" Then
                                            u = paramMatch.Groups("paraValue").Value
                                        ElseIf paramMatch.Groups("paraName").Value = "mli" Then
                                            mli = paramMatch.Groups("paraValue").Value
                                        ElseIf paramMatch.Groups("paraName").Value = "uk" Then
                                            uk = paramMatch.Groups("paraValue").Value
                                        ElseIf paramMatch.Groups("paraName").Value = "uu" Then
                                            uu = paramMatch.Groups("paraValue").Value
                                        ElseIf paramMatch.Groups("paraName").Value = "uzj" Then
                                            uzj = paramMatch.Groups("paraValue").Value
                                        End If

                                        paramMatch = paramMatch.NextMatch()
                                    End While
                                End Using
                            End Using
                        Else
                            errMsg = "エラー発生(3):200以外のステータスが返りました。"
                            lgc.LogFileWrite(errMsg)
                            Throw New BetException("4", errMsg)
                        End If
                    End Using

                    req.Abort()
                Catch ex As Exception

                    Throw
                End Try

                _Lg.Tejun(4, "")

                '取得したパラメータを送信
                Try

                    ' The fourth request resends the refreshed session values; its response is the
                    ' page that holds the balance.
                    dataStr = "uh=" & uh _
                                & "&inetid=" & inetid _
                                & "&g=" & g _
                                & "&u=" & u _
                                & "&mli=" & mli _
                                & "&uk=" & uk _
                                & "&uu=" & uu _
                                & "&uzj=" & uzj
                    dataByte = System.Text.Encoding.GetEncoding("euc-jp").GetBytes(dataStr)

                    url = "https://www.ipat.jra.go.jp/sp/umaca/pw_751_i.cgi"
                    req = DirectCast(System.Net.HttpWebRequest.Create(url), System.Net.HttpWebRequest)
                    req.Method = "POST"
                    req.Proxy = Nothing
                    req.Headers.Add("Cache-Control", "no-cache,no-store")
                    req.Headers.Add("Pragma", "no-cache")
                    req.Timeout = 10000
                    req.ContentType = "text/html; charset=euc-jp"
                    req.ContentLength = dataByte.Length
                    reqStream = req.GetRequestStream()
                    reqStream.Write(dataByte, 0, dataByte.Length)
                    reqStream.Close()

                    Using res = DirectCast(req.GetResponse(), Net.HttpWebResponse)
                        resStatus = res.StatusCode
                        If resStatus = Net.HttpStatusCode.OK Then
                            Using resStream = res.GetResponseStream
                                Using resStreamReader = New StreamReader(resStream, System.Text.Encoding.GetEncoding("euc-jp"))
                                    receiveStr = resStreamReader.ReadToEnd()

                                    lgc.LogFileWrite(IPAT.MaskIpatLog(receiveStr))

                                    ' Singleline lets ".*?" cross line breaks between the label's
                                    ' dt element and the following dd. The lazy group captures the
                                    ' text before "円", for example "12,345" from
                                    ' "<dd>12,345円</dd>".
                                    Dim paramPattern As String = "<dt>投票用残高（Ａ＋Ｂ）</dt>.*?<dd>(?<zandakka>.*?)円</dd>"
                                    Dim paramReg As New Regex(paramPattern, RegexOptions.IgnoreCase Or RegexOptions.Singleline)
                                    Dim paramMatch As Match

                                    paramMatch = paramReg.Match(receiveStr)

                                    If paramMatch.Success Then

                                        ' The captured text is passed to TypeChangeCom.str2Int as
                                        ' is.
                                        umacaZandaka = TypeChangeCom.str2Int(paramMatch.Groups("zandakka").Value)

                                    Else

                                        ' A page without the balance label fails with code "4"
                                        ' rather than returning 0.
                                        Throw New BetException("4", "残高は不明です。")

                                    End If

                                End Using
                            End Using
                        Else
                            errMsg = "エラー発生(3):200以外のステータスが返りました。"
                            lgc.LogFileWrite(errMsg)
                            Throw New BetException("4", errMsg)
                        End If
                    End Using

                    req.Abort()
                Catch ex As Exception

                    Throw
                End Try

                _Lg.Tejun(5, "")

                ' Records success with the balance formatted with thousands separators, for
                ' example 12345 becomes "12,345".
                _Lg.Kekka("成功 投票用残高" & umacaZandaka.ToString("#,0") & "円")

            End Using

        Catch ex As Exception

            _Lg.Shippai(ex)
            Call Program.ExceptionProcess(ex, "Umaca", "GetUmacaZandaka")
            Throw

        Finally

            _Lg.Owari()

        End Try

        ' Reached only when nothing was thrown, after Finally has closed the log.
        Return umacaZandaka

    End Function

    ''' <summary>
    ''' 引数の秒の間、なにもしない（処理の停止）
    ''' </summary>
    ''' <param name="pMiriByo"> 停止するミリ秒数(1000が1秒）</param>
    ''' <remarks></remarks>
    Private Sub TimeWaitShori(ByVal pMiriByo As Integer)
        ' The deadline is computed once from the current time, so a value of 1500 waits about one
        ' and a half seconds.
        Dim limitTime As Date = Now.AddMilliseconds(pMiriByo)

        While True
            ' Processes pending window messages on each pass, so the UI keeps responding while
            ' this loop waits.
            Application.DoEvents()

            ' Leaves only once the clock passes the deadline; zero or a negative value ends after
            ' the first pass.
            If Now > limitTime Then
                Exit While
            End If
        End While
    End Sub

End Class
