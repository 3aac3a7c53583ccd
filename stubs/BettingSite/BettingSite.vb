' BettingSite: a stand-in for the betting site's HTTP pages, for tests and local runs. It answers the
' requests that KeibaCom (IPAT.vb ZandakaShokai/ZandakaShokai2/TohyoShori, Umaca.vb UmacaTohyo/
' GetUmacaZandaka, Smappy.vb GetQRCode) sends, keeps its own state (session tokens, balances, bets)
' and parses only what the code sends. It is not the real site and copies none of its pages.
'
' Start:  mono BettingSite.exe PORT [ARG ...]      (listens on http://127.0.0.1:PORT/ until killed)
'   INETID,KANYUNO,ANSHO,PARS,BALANCE     an IPAT account (the "ipat:" prefix is optional)
'   umaca:CARD,BIRTHDAY,PIN,BALANCE       a UMACA account (login string uu = CARD & BIRTHDAY & PIN)
'   closed:COURSE-RACE                    decimal course and race numbers, e.g. closed:5-11 (erc 029)
'   offline                               every top page says the service is out of hours
' e.g.    mono BettingSite.exe 8901 ABC12345,12345678,1234,5678,100000 umaca:0123456789,19800101,1234,5000
' The code's addresses (https://www.ipat.jra.go.jp/..., https://qrcode.jra.go.jp/...) reach it when
' a test registers WebRequest.RegisterPrefix creators that rewrite scheme and host to
' http://127.0.0.1:PORT/ and keep the path. Tests can also run it in process: New BettingSiteServer
' (port, "ABC12345,12345678,1234,5678,100000", ...).Start(), read IpatAccounts/UmacaAccounts/Bets,
' then Stop(). All answers are status 200 (404 for unknown paths) with bodies in EUC-JP.
'
' Error codes of its own (JSON erc with erm): 901 session unknown or values not matching,
' 902 a malformed or empty slot list, 903 tinp differs from the total the server counts. The
' combination count behind each total is KeibaCom's own IPAT.GetTensu.
Imports System.Collections.Generic
Imports System.Net
Imports System.Text
Imports System.Threading

''' <summary>
''' Serves the test site from an HttpListener on a background thread. Serve passes each request to
''' Handle, which parses the k=v body, picks a page by path and runs that page under one lock, so
''' accounts, sessions, the accepted-key set and the receipt counter change one request at a time.
''' Unless the site is offline, each top page opens a session under a random 16-hex uh token. Later
''' pages find that session through FindSession, which also requires the listed fields to echo what
''' the server issued, so a client must load the top page first and, for IPAT and UMACA, log in
''' before asking for a balance or voting. Vote and QR pages turn the numbered slot fields into Bet
''' objects through DecodeSlots and DecodeSlot, and each Bet is priced as points times unit amount.
''' Record then stamps the bets with the next receipt number and appends them to the list that Bets
''' copies out. A page that throws leaves the client with status 500.
''' </summary>
Public Class IpatAccount
    Public InetId, KanyuNo, AnshoNo, ParsNo As String
    Public Balance As Long          ' purchase limit (mzj chars 6-15); lowered by accepted votes
    Public Purchased As Long        ' dkn and rkn
    Public Receipts As Integer      ' ukn: accepted vote requests
    Public BetCount As Integer      ' accepted non-empty slots
End Class

Public Class UmacaAccount
    Public CardNo, Birthday, Pin As String
    Public Balance As Long
    Public Purchased As Long
    Public Receipts As Integer
End Class

''' <summary>One decoded slot. Channel is "IPAT", "UMACA" or "QR" (QR slots change no balance).</summary>
Public Class Bet
    Public Channel, Account, Raw As String
    Public Slot, Houshiki, Course, Race, Weekday, System, Kachishiki As Integer
    Public Mask As Long
    Public Multi As Boolean
    Public Kumi1, Kumi2, Kumi3 As String   ' 18 chars of "0"/"1", from the a/b/C bit tables
    Public Kaime As String                 ' system 0 only: "3" / "36" / "0312" / "010203"
    Public UnitAmount, Points, Total As Long
    Public ReceiptNo As Integer
End Class

Public Class BettingSiteServer
    Public ReadOnly Port As Integer
    Public ReadOnly IpatAccounts As New List(Of IpatAccount)
    Public ReadOnly UmacaAccounts As New List(Of UmacaAccount)
    Public ReadOnly ClosedRaces As New HashSet(Of String)   ' "course-race" in decimal, e.g. "5-11"
    Public OutOfService As Boolean
    Public RejectDuplicates As Boolean = True                ' same slot list twice for one account: 027
    Public BetCountLimit As Integer = 99999                  ' only reported (mzj chars 1-5)
    Public Verbose As Boolean

    Private ReadOnly _bets As New List(Of Bet)
    Private ReadOnly _sessions As New Dictionary(Of String, Dictionary(Of String, String))
    Private ReadOnly _accepted As New HashSet(Of String)
    Private ReadOnly _lock As New Object
    Private ReadOnly _euc As Encoding = Encoding.GetEncoding("euc-jp")
    Private _listener As HttpListener
    Private _thread As Thread
    Private _receipt As Integer = 1000
    Private Shared ReadOnly _rng As New Random()
    Private Shared ReadOnly _Ipat As New KeibaCom.IPAT(0)   ' only its GetTensu, the count the code sends totals by

    ''' <summary>Same argument forms as the command line after the port.</summary>
    Public Sub New(port As Integer, ParamArray specs() As String)
        Me.Port = port
        For Each s In specs
            If s = "offline" Then
                OutOfService = True
            ElseIf s.StartsWith("closed:") Then
                ClosedRaces.Add(s.Substring(7))
            ElseIf s.StartsWith("umaca:") Then
                Dim p = s.Substring(6).Split(","c)
                If p.Length <> 4 Then Throw New ArgumentException("umaca:CARD,BIRTHDAY,PIN,BALANCE expected: " & s)
                UmacaAccounts.Add(New UmacaAccount With {.CardNo = p(0), .Birthday = p(1), .Pin = p(2), .Balance = CLng(p(3))})
            Else
                Dim p = If(s.StartsWith("ipat:"), s.Substring(5), s).Split(","c)
                If p.Length <> 5 Then Throw New ArgumentException("INETID,KANYUNO,ANSHO,PARS,BALANCE expected: " & s)
                IpatAccounts.Add(New IpatAccount With {.InetId = p(0), .KanyuNo = p(1), .AnshoNo = p(2), .ParsNo = p(3), .Balance = CLng(p(4))})
            End If
        Next
    End Sub

    Public ReadOnly Property Bets As Bet()
        Get
            SyncLock _lock
                Return _bets.ToArray()
            End SyncLock
        End Get
    End Property

    Public Sub Start()
        _listener = New HttpListener()
        _listener.Prefixes.Add("http://127.0.0.1:" & Port & "/")
        _listener.Start()
        _thread = New Thread(AddressOf Serve) With {.IsBackground = True, .Name = "BettingSite"}
        _thread.Start()
    End Sub

    Public Sub [Stop]()
        If _listener Is Nothing Then Return
        Try
            _listener.Close()
        Catch
        End Try
        _thread.Join(2000)
        _listener = Nothing
    End Sub

    Private Sub Serve()
        Do
            Dim ctx As HttpListenerContext
            Try
                ctx = _listener.GetContext()
            Catch
                Return   ' listener closed
            End Try
            Try
                Handle(ctx)
            Catch ex As Exception
                If Verbose Then Console.WriteLine("error: " & ex.ToString())
                Try
                    ctx.Response.StatusCode = 500
                    ctx.Response.Close()
                Catch
                End Try
            End Try
        Loop
    End Sub

    Private Sub Handle(ctx As HttpListenerContext)
        Dim body As String
        Using r As New IO.StreamReader(ctx.Request.InputStream, Encoding.UTF8)   ' bodies are ASCII
            body = r.ReadToEnd()
        End Using
        Dim f As New Dictionary(Of String, String)
        For Each pair In body.Split("&"c)   ' k=v&k=v, not URL-encoded by the code
            Dim i = pair.IndexOf("="c)
            If i > 0 Then f(pair.Substring(0, i)) = pair.Substring(i + 1)
        Next
        Dim path = ctx.Request.Url.AbsolutePath
        Dim text As String = Nothing, json As Boolean = False
        SyncLock _lock
            Select Case path
                Case "/" : text = IpatTop()
                Case "/2017/pw_890_i.cgi" : text = IpatLogin(f) : json = True
                Case "/2017/pw_892_i.cgi" : text = IpatBalancePage(f) : json = True
                Case "/2017/pw_891_i.cgi" : text = IpatVote(f) : json = True
                Case "/sp/umaca/" : text = UmacaTop()
                Case "/sp/umaca/pw_732_i.cgi" : text = UmacaLogin(f)
                Case "/sp/umaca/pw_740_i.cgi", "/sp/umaca/pw_741_i.cgi", "/sp/umaca/pw_742_i.cgi"
                    text = UmacaVote(f, path.Substring(path.Length - 9, 3))
                Case "/sp/umaca/pw_750_i.cgi", "/sp/umaca/pw_751_i.cgi" : text = UmacaBalancePage(f, path.EndsWith("751_i.cgi"))
                Case "/index.cgi" : text = QrTop()
                Case "/pw_983_i.cgi" : text = QrPage(f)
            End Select
        End SyncLock
        If Verbose Then Console.WriteLine(ctx.Request.HttpMethod & " " & path & " -> " & If(text Is Nothing, "404", If(json, text, text.Length & " chars")))
        Dim res = ctx.Response
        If text Is Nothing Then
            res.StatusCode = 404
            res.Close()
            Return
        End If
        Dim bytes = _euc.GetBytes(text)
        res.StatusCode = 200
        res.ContentType = If(json, "application/json; charset=EUC-JP", "text/html; charset=EUC-JP")
        res.Headers.Add("Cache-Control", "no-cache")
        res.ContentLength64 = bytes.Length
        res.OutputStream.Write(bytes, 0, bytes.Length)
        res.Close()
    End Sub

    ' ---------- helpers ----------
    Private Shared Function Token(n As Integer) As String
        Dim sb As New StringBuilder
        SyncLock _rng
            For i = 1 To n
                sb.Append("0123456789ABCDEF"(_rng.Next(16)))
            Next
        End SyncLock
        Return sb.ToString()
    End Function

    Private Shared Function V(f As Dictionary(Of String, String), k As String) As String
        Dim s As String = Nothing
        Return If(f.TryGetValue(k, s), s, "")
    End Function

    Private Shared Function Json(ParamArray kv() As String) As String
        Dim sb As New StringBuilder("{")
        For i = 0 To kv.Length - 1 Step 2
            If i > 0 Then sb.Append(",")
            sb.Append(Q(kv(i))).Append(":").Append(Q(kv(i + 1)))
        Next
        Return sb.Append("}").ToString()
    End Function

    Private Shared Function Q(s As String) As String
        Dim sb As New StringBuilder("""")
        For Each c In s
            Select Case c
                Case """"c : sb.Append("\""")
                Case "\"c : sb.Append("\\")
                Case Else
                    If AscW(c) < 32 Then sb.Append("\u" & AscW(c).ToString("x4")) Else sb.Append(c)
            End Select
        Next
        Return sb.Append("""").ToString()
    End Function

    Private Shared Function Page(title As String, inner As String, Optional hidden As Dictionary(Of String, String) = Nothing) As String
        Dim sb As New StringBuilder
        sb.Append("<html><head><meta http-equiv=""Content-Type"" content=""text/html; charset=EUC-JP""><title>")
        sb.Append(title).Append("</title></head><body>").Append(vbLf).Append(inner).Append(vbLf)
        If hidden IsNot Nothing Then
            sb.Append("<form method=""post"">").Append(vbLf)
            For Each kv In hidden
                sb.Append("<INPUT TYPE=HIDDEN NAME=").Append(kv.Key).Append(" VALUE=""").Append(kv.Value).Append(""">").Append(vbLf)
            Next
            sb.Append("</form>").Append(vbLf)
        End If
        Return sb.Append("</body></html>").ToString()
    End Function

    Private Const OFFLINE_TEXT As String = "ただいまの時間は投票受付時間外です。お申込みを受け付けておりません。"
    Private Const RESTART_TEXT As String = "初期画面からやり直してください。"

    Private Function NewSession(kind As String, ParamArray kv() As String) As Dictionary(Of String, String)
        Dim s As New Dictionary(Of String, String) From {{"kind", kind}, {"uh", Token(16)}}
        For i = 0 To kv.Length - 1 Step 2
            s(kv(i)) = kv(i + 1)
        Next
        _sessions(s("uh")) = s
        Return s
    End Function

    ''' <summary>The session of f("uh") when it is of this kind and every listed field matches.</summary>
    Private Function FindSession(f As Dictionary(Of String, String), kind As String, ParamArray keys() As String) As Dictionary(Of String, String)
        Dim s As Dictionary(Of String, String) = Nothing
        If Not _sessions.TryGetValue(V(f, "uh"), s) OrElse s("kind") <> kind Then Return Nothing
        For Each k In keys
            If Not s.ContainsKey(k) OrElse s(k) <> V(f, k) Then Return Nothing
        Next
        Return s
    End Function

    Private Function Mzj(a As IpatAccount) As String
        Return Math.Max(0, BetCountLimit - a.BetCount).ToString("00000") & Math.Max(0, a.Balance).ToString("0000000000")
    End Function

    ' ---------- IPAT ----------
    Private Function IpatTop() As String
        If OutOfService Then Return Page("IPAT", OFFLINE_TEXT)
        Dim s = NewSession("ipat")
        Return Page("IPAT", "<p>INET-ID</p>", New Dictionary(Of String, String) From {{"uh", s("uh")}})
    End Function

    Private Function IpatLogin(f As Dictionary(Of String, String)) As String
        Dim s = FindSession(f, "ipat")
        If s Is Nothing OrElse V(f, "reqid") <> "1001" Then Return Json("erc", "901", "erm", "セッションが無効です。")
        Dim a = IpatAccounts.Find(Function(x) x.InetId = V(f, "inetid"))
        If a Is Nothing Then Return Json("erc", "002", "erm", "INET-IDに誤りがあります。")
        If V(f, "u") <> a.KanyuNo & a.AnshoNo & a.ParsNo Then Return Json("erc", "022", "erm", "加入者番号、暗証番号、P-ARS番号に誤りがあります。")
        s("inetid") = a.InetId : s("u") = Token(24) : s("nm") = Token(8)
        Return Json("erc", "000", "erm", "", "u", s("u"), "nm", s("nm"), "mzj", Mzj(a))
    End Function

    Private Function IpatBalancePage(f As Dictionary(Of String, String)) As String
        Dim s = FindSession(f, "ipat", "inetid", "u")
        If s Is Nothing OrElse V(f, "reqid") <> "3001" Then Return Json("erc", "901", "erm", "セッションが無効です。")
        Dim a = IpatAccounts.Find(Function(x) x.InetId = s("inetid"))
        Return Json("erc", "000", "erm", "", "ukn", a.Receipts.ToString(), "dkn", a.Purchased.ToString(), "dhr", "0",
                    "rkn", a.Purchased.ToString(), "rhr", "0", "mzj", Mzj(a))
    End Function

    Private Function IpatVote(f As Dictionary(Of String, String)) As String
        Dim s = FindSession(f, "ipat", "inetid", "u", "nm")
        If s Is Nothing OrElse V(f, "reqid") <> "2002" Then Return Json("erc", "901", "erm", "セッションが無効です。")
        Dim a = IpatAccounts.Find(Function(x) x.InetId = s("inetid"))
        Dim err As String = Nothing
        Dim list = DecodeSlots(f, "nb", 3, 255, True, err)
        If list Is Nothing Then Return Json("erc", "902", "erm", err)
        Dim total = Sum(list)
        Dim tinp As Long
        If Not Long.TryParse(V(f, "tinp"), tinp) OrElse tinp <> total Then Return Json("erc", "903", "erm", "合計金額が一致しません（" & total & "円）。")
        If list.Exists(Function(b) ClosedRaces.Contains(b.Course & "-" & b.Race)) Then Return Json("erc", "029", "erm", "取り消しまたは締め切りのため、全ての投票が受け付けられませんでした。")
        Dim key = "IPAT|" & a.InetId & "|" & String.Join("&", list.ConvertAll(Function(b) b.Raw))
        If RejectDuplicates AndAlso _accepted.Contains(key) Then Return Json("erc", "027", "erm", "同じ投票をすでに受け付けています。")
        If total > a.Balance Then Return Json("erc", "073", "erm", "購入限度額を超えました。")
        a.Balance -= total : a.Purchased += total : a.Receipts += 1 : a.BetCount += list.Count
        Record(list, "IPAT", a.InetId, key)
        Return Json("erc", "000", "erm", "", "uno", _receipt.ToString())
    End Function

    ' ---------- UMACA ----------
    Private Function UmacaTop() As String
        If OutOfService Then Return Page("UMACA", OFFLINE_TEXT)
        Dim s = NewSession("umaca", "g", "731", "ac", Token(6), "ulf", Token(8))
        Return Page("UMACA", "<p>UMACA</p>", New Dictionary(Of String, String) From {
            {"uh", s("uh")}, {"g", s("g")}, {"uu", ""}, {"ac", s("ac")}, {"ulf", s("ulf")}})
    End Function

    Private Shared Function UmacaHidden(s As Dictionary(Of String, String), g As String, ParamArray more() As String) As Dictionary(Of String, String)
        Dim h As New Dictionary(Of String, String)
        For Each k In {"uh", "inetid", "g", "u", "mli", "uk", "uu", "uzj"}
            h(k) = If(k = "g", g, s(k))
        Next
        For i = 0 To more.Length - 1 Step 2
            h(more(i)) = more(i + 1)
        Next
        Return h
    End Function

    Private Function UmacaLogin(f As Dictionary(Of String, String)) As String
        Dim s = FindSession(f, "umaca", "ulf")
        If s Is Nothing Then Return Page("UMACA", RESTART_TEXT)
        Dim a = UmacaAccounts.Find(Function(x) x.CardNo & x.Birthday & x.Pin = V(f, "uu"))
        If a Is Nothing Then Return Page("UMACA", "<p>カード番号、生年月日、暗証番号のいずれかに誤りがあります。</p>")
        s("card") = a.CardNo : s("inetid") = "U" & Token(8) : s("u") = Token(24) : s("mli") = Token(6)
        s("uk") = Token(6) : s("uu") = Token(16) : s("uzj") = a.Balance.ToString()
        Return Page("UMACA メニュー", "<p>ログインしました。</p>", UmacaHidden(s, "733"))
    End Function

    ''' <summary>740 confirms, 741 issues t, 742 (t from 741, l = s = total) accepts and lowers the balance.</summary>
    Private Function UmacaVote(f As Dictionary(Of String, String), stepNo As String) As String
        Dim s = FindSession(f, "umaca", "inetid", "u", "uu")
        If s Is Nothing Then Return Page("UMACA", RESTART_TEXT)
        Dim a = UmacaAccounts.Find(Function(x) x.CardNo = s("card"))
        Dim err As String = Nothing
        Dim list = DecodeSlots(f, "", 3, 255, False, err)
        If list Is Nothing Then Return Page("UMACA", "<p>" & err & "</p>")
        Dim total = Sum(list)
        s("uzj") = a.Balance.ToString()
        If stepNo = "740" Then Return Page("UMACA 投票内容確認", "<p>合計 " & total & "円</p>", UmacaHidden(s, "741", "t", "", "l", total.ToString(), "s", total.ToString()))
        If stepNo = "741" Then
            s("t") = Token(6)
            Return Page("UMACA 投票確認", "<p>合計 " & total & "円</p>", UmacaHidden(s, "742", "t", s("t"), "l", total.ToString(), "s", total.ToString()))
        End If
        If Not s.ContainsKey("t") OrElse V(f, "t") <> s("t") Then Return Page("UMACA", "<p>投票確認の情報が一致しません。</p>")
        If V(f, "l") <> total.ToString() OrElse V(f, "s") <> total.ToString() Then Return Page("UMACA", "<p>合計金額が一致しません（" & total & "円）。</p>")
        If list.Exists(Function(b) ClosedRaces.Contains(b.Course & "-" & b.Race)) Then Return Page("UMACA", "<p>取り消しまたは締め切りのため、投票が受け付けられませんでした。</p>")
        If total > a.Balance Then Return Page("UMACA", "<p>投票用残高が不足しています。</p>")
        a.Balance -= total : a.Purchased += total : a.Receipts += 1
        s.Remove("t") : s("uzj") = a.Balance.ToString()
        Record(list, "UMACA", a.CardNo, Nothing)
        Return Page("UMACA 投票完了", "<p>投票を受け付けました。受付番号 " & _receipt & "　合計 " & total & "円</p>", UmacaHidden(s, "733"))
    End Function

    Private Function UmacaBalancePage(f As Dictionary(Of String, String), final As Boolean) As String
        Dim s = FindSession(f, "umaca", "inetid", "u", "uu")
        If s Is Nothing Then Return Page("UMACA", RESTART_TEXT)
        Dim a = UmacaAccounts.Find(Function(x) x.CardNo = s("card"))
        If Not final Then Return Page("UMACA 照会", "<p>照会メニュー</p>", UmacaHidden(s, "751"))
        Return Page("UMACA 残高照会", "<dl>" & vbLf & "<dt>投票用残高（Ａ＋Ｂ）</dt>" & vbLf & "<dd>" & a.Balance & "円</dd>" & vbLf &
                    "<dt>購入金額</dt>" & vbLf & "<dd>" & a.Purchased & "円</dd>" & vbLf & "</dl>")
    End Function

    ' ---------- QR (Smappy) ----------
    Private Function QrTop() As String
        If OutOfService Then Return Page("QR", OFFLINE_TEXT)
        Dim s = NewSession("qr", "qrcodeid", Token(12), "u", Token(16), "acst", Token(4))
        Return Page("投票用QR", "<p>QR</p>", New Dictionary(Of String, String) From {
            {"uh", s("uh")}, {"qrcodeid", s("qrcodeid")}, {"g", "981"}, {"u", s("u")}, {"acst", s("acst")}})
    End Function

    Private Function QrPage(f As Dictionary(Of String, String)) As String
        Dim s = FindSession(f, "qr", "qrcodeid", "u", "acst")
        If s Is Nothing Then Return Page("投票用QR", "<p>" & RESTART_TEXT & "</p>")
        Dim err As String = Nothing
        Dim list = DecodeSlots(f, "", 2, 50, False, err)
        If list Is Nothing Then Return Page("投票用QR", "<p>" & err & "</p>")
        Record(list, "QR", s("qrcodeid"), Nothing)
        Return Page("投票用QR", "<p>投票用QRを作成しました。" & list.Count & "件　合計 " & Sum(list) & "円</p>" &
                    "<p>" & String.Join("<br>", list.ConvertAll(Function(b) b.Raw)) & "</p>")
    End Function

    ' ---------- slots ----------
    Private Shared Function Sum(list As List(Of Bet)) As Long
        Dim t As Long = 0
        For Each b In list
            t += b.Total
        Next
        Return t
    End Function

    Private Sub Record(list As List(Of Bet), channel As String, account As String, key As String)
        _receipt += 1
        If key IsNot Nothing Then _accepted.Add(key)
        For Each b In list
            b.Channel = channel : b.Account = account : b.ReceiptNo = _receipt
        Next
        _bets.AddRange(list)
    End Sub

    ''' <summary>Slots prefix & slot number padded to width, 1..count; "0" or absent is empty. Nothing on error.</summary>
    Private Shared Function DecodeSlots(f As Dictionary(Of String, String), prefix As String, width As Integer, count As Integer, ipat As Boolean, ByRef err As String) As List(Of Bet)
        Dim list As New List(Of Bet)
        For i = 1 To count
            Dim val = V(f, prefix & i.ToString().PadLeft(width, "0"c))
            If val = "" OrElse val = "0" Then Continue For
            Dim b = DecodeSlot(val, i, ipat)
            If b Is Nothing Then
                err = "明細" & i & "が不正です：" & val
                Return Nothing
            End If
            list.Add(b)
        Next
        If list.Count = 0 Then err = "投票内容がありません。" : Return Nothing
        Return list
    End Function

    ''' <summary>
    ''' Decodes one slot, read from the end: amount/100 (4 hex), selection mask (14 hex), kachishiki,
    ''' system, weekday (1 digit each), race (1 hex), course (1 hex); before them "10", then for IPAT
    ''' the Houshiki digit and slot-1 as 2 hex digits, for UMACA/QR slot-1 in decimal (2-3 digits).
    ''' Mask bits: number i in 1st set = bit 56-i (table a), 2nd = bit 38-i (b), 3rd = bit 20-i (C),
    ''' bit 0 = multi. Points come from the code's own IPAT.GetTensu; Total = points * amount. Nothing if malformed.
    ''' </summary>
    Private Shared Function DecodeSlot(val As String, slot As Integer, ipat As Boolean) As Bet
        Try
            Dim n = val.Length
            If n < 27 OrElse Not val.StartsWith("10") Then Return Nothing
            Dim b As New Bet With {.Raw = val, .Slot = slot}
            b.UnitAmount = Convert.ToInt64(val.Substring(n - 4), 16) * 100
            b.Mask = Convert.ToInt64(val.Substring(n - 18, 14), 16)
            b.Kachishiki = CInt(val.Substring(n - 19, 1))
            b.System = CInt(val.Substring(n - 20, 1))
            b.Weekday = CInt(val.Substring(n - 21, 1))
            b.Race = Convert.ToInt32(val.Substring(n - 22, 1), 16)
            b.Course = Convert.ToInt32(val.Substring(n - 23, 1), 16)
            Dim head = val.Substring(2, n - 25)
            If ipat Then
                If head.Length <> 3 Then Return Nothing
                b.Houshiki = CInt(head.Substring(0, 1))
                If Convert.ToInt32(head.Substring(1), 16) <> slot - 1 Then Return Nothing
            ElseIf Not IsNumeric(head) OrElse CInt(head) <> slot - 1 Then
                Return Nothing
            End If
            Dim k1 As New StringBuilder, k2 As New StringBuilder, k3 As New StringBuilder
            For i = 1 To 18
                k1.Append(If(((b.Mask >> (56 - i)) And 1L) = 1L, "1", "0"))
                k2.Append(If(((b.Mask >> (38 - i)) And 1L) = 1L, "1", "0"))
                k3.Append(If(((b.Mask >> (20 - i)) And 1L) = 1L, "1", "0"))
            Next
            b.Kumi1 = k1.ToString() : b.Kumi2 = k2.ToString() : b.Kumi3 = k3.ToString()
            b.Multi = (b.Mask And 1L) = 1L
            If b.System = 0 Then
                Dim w = If(b.Kachishiki = 3, 1, 2), sb As New StringBuilder
                For Each k In {b.Kumi1, b.Kumi2, b.Kumi3}
                    If k.IndexOf("1"c) >= 0 Then sb.Append((k.IndexOf("1"c) + 1).ToString().PadLeft(w, "0"c))
                Next
                b.Kaime = sb.ToString()
            End If
            b.Points = _Ipat.GetTensu(New KeibaCom.KaimeCom.KaimeStruct With {.kachishiki = b.Kachishiki, .system = b.System,
                                      .multiFlg = If(b.Multi, 1, 0), .kaimeKumi1 = b.Kumi1, .kaimeKumi2 = b.Kumi2, .kaimeKumi3 = b.Kumi3})
            If b.Kachishiki < 1 OrElse b.Kachishiki > 8 OrElse b.UnitAmount = 0 OrElse b.Points = 0 Then Return Nothing
            b.Total = b.Points * b.UnitAmount
            Return b
        Catch
            Return Nothing
        End Try
    End Function
End Class

Module Program
    Sub Main(args As String())
        If args.Length < 1 Then
            Console.WriteLine("usage: BettingSite PORT [INETID,KANYUNO,ANSHO,PARS,BALANCE]... [umaca:CARD,BIRTHDAY,PIN,BALANCE]... [closed:COURSE-RACE]... [offline]")
            Environment.Exit(2)
        End If
        Dim rest(args.Length - 2) As String
        Array.Copy(args, 1, rest, 0, rest.Length)
        Dim server As New BettingSiteServer(CInt(args(0)), rest) With {.Verbose = True}
        server.Start()
        Console.WriteLine("BettingSite listening on http://127.0.0.1:" & server.Port & "/ (" & server.IpatAccounts.Count & " IPAT, " & server.UmacaAccounts.Count & " UMACA accounts)")
        Thread.Sleep(Timeout.Infinite)
    End Sub
End Module
