' Automates an IPAT account in three ways. A Selenium-driven Edge browser logs in and walks the
' deposit and withdrawal screens. Plain HTTPS POSTs with JSON replies read the balance and submit
' bets. GetTensu counts how many points each bet row expands to. The browser paths share _Driver1
' and its 10-second wait; Driver1Init creates them on demand, and NyukinShori and SeisanShori
' reach them only after LoginCom has left the browser on the vote menu, while IPATLogin repeats
' the login in a separate visible browser held in _Driver2. The HTTP paths always run in one
' order: fetch the login page for its hidden uh value, send reqid 1001 to obtain u and nm, then
' send reqid 3001 for the balance or reqid 2002 batches for bets. ZandakaShokai, NyukinShori,
' SeisanShori and TohyoShori show a borderless progress form laid out from the company number
' given to the constructor, and they report start, steps, outcome and end through the shared _Lg
' log.
Imports System.Text
Imports System.Text.RegularExpressions
Imports System.Net
Imports System.Windows.Forms
Imports OpenQA.Selenium
Imports System.IO
Imports Kcommon
Imports Newtonsoft.Json
Imports OpenQA.Selenium.Edge
Imports OpenQA.Selenium.Support.UI

''' <summary>
''' Apart from the error cleanup inside Driver1Init and Driver2Init, only Driver1End and Driver2End
''' quit the browsers an instance starts. The deposit and withdrawal flows close their windows but
''' leave the driver process running.
''' </summary>
Public Class IPAT

    ''' <summary>
    ''' Credentials for one IPAT account. LoginCom and IPATLogin reject the struct when any of the
    ''' four values is blank after Trim. The HTTP paths send the values without that check, joining
    ''' kanyuNo, anshoNo and p_arsNo in that order into the single u value of reqid 1001.
    ''' </summary>
    Public Structure LoginInfoStruct
        Public netId As String
        Public kanyuNo As String
        Public anshoNo As String
        Public p_arsNo As String
    End Structure


    ''' <summary>
    ''' Balance figures filled from the reqid 3001 reply. The first five fields come straight from
    ''' the JSON fields ukn, dkn, dhr, rkn and rhr. konyuGendoKin and konyuKanoBetSu are both cut
    ''' out of the single mzj string, so they depend on its fixed character layout.
    ''' </summary>
    Public Structure ZandakaInfoStruct
        Public uketsukeSu As Integer
        Public konyuKin As Integer
        Public haraimodoshiKin As Integer
        Public konyuKinRuikei As Integer
        Public haraimodoshiKinRuikei As Integer
        Public konyuGendoKin As Integer
        Public konyuKanoBetSu As Integer
    End Structure

    Private _CompanyNo As String = "1"
    Private _CancelFlg As Integer = 0
    ''' <summary>
    ''' When 0, Driver1Init adds --headless, so the browser used by LoginCom, NyukinShori and
    ''' SeisanShori runs without a window. Any other value shows that browser; the second browser is
    ''' always visible whatever this holds.
    ''' </summary>
    Private _Debug As Integer = 0
    ''' <summary>
    ''' Session objects for the first browser. _Driver1Wait polls for up to 10 seconds per call and
    ''' backs every element lookup in LoginCom, NyukinShori and SeisanShori.
    ''' </summary>
    Private _Service1 As EdgeDriverService
    Private _Driver1 As IWebDriver
    Private _Driver1Wait As WebDriverWait
    ''' <summary>
    ''' Counts consecutive failed creation attempts inside Driver1Init; once it passes 3 the
    ''' exception escapes. It is set back to 0 only when Driver1Init is called while a driver
    ''' already exists.
    ''' </summary>
    Private _ErrTryCount1 As Integer

    ''' <summary>
    ''' Second, always visible browser session, touched only by Driver2Init, IPATLogin and
    ''' Driver2End. It has its own 10-second wait and its own retry counter.
    ''' </summary>
    Private _Service2 As EdgeDriverService
    Private _Driver2 As IWebDriver
    Private _Driver2Wait As WebDriverWait
    Private _ErrTryCount2 As Integer

    ''' <summary>
    ''' Number of nbNNN slots in one reqid 2002 request. TohyoShori fills every slot, padding with
    ''' nbNNN=0 after the last row. It also uses this value to map slots back to rows and to report
    ''' how many rows earlier batches covered.
    ''' </summary>
    Private _MaxBetMeisaiSu As Integer = 255
    ''' <summary>
    ''' Upper limit for the amount per point of one bet row. TohyoShori rejects the whole call,
    ''' before anything is sent, if any row exceeds it; GetMaxBetKingaku exposes the same value.
    ''' </summary>
    Private _MaxBetKingaku As Integer = 999900
    ''' <summary>
    ''' Upper limit for the sum of konyuKinTotal over all rows in one TohyoShori call. A sum of
    ''' exactly this value is still allowed, because the check is strictly greater-than.
    ''' </summary>
    Private _MaxBetTotalKingaku As Integer = 1000000
    Private _HalfAutoTitle As String = "半自動"
    ''' <summary>
    ''' Fallback layout of the progress form and bar. The constructor overwrites these for company
    ''' numbers 1 to 6, and any other number keeps them.
    ''' </summary>
    Private HEIGHT_FORM As Integer = 250
    Private WIDTH_FORM As Integer = 400
    Private HEIGHT_PROGRESSBAR As Integer = 25
    Private WIDTH_PROGRESSBAR As Integer = 360
    Private TOP_PROGRESSBAR1 As Integer = 50
    Private TOP_PROGRESSBAR2 As Integer = 140
    Private LEFT_PROGRESSBAR As Integer = 20

    ''' <summary>
    ''' Start page for both browser logins. The HTTP paths use their own literal addresses instead
    ''' of this field.
    ''' </summary>
    Private IPAT_LOGIN_URL As String = "https://www.ipat.jra.go.jp/"
    ''' <summary>
    ''' Matched by IpatJikanGai, together with two other literal markers, to detect an
    ''' out-of-service reply.
    ''' </summary>
    Private MSG_LOGINERR As String = "お申込みを受け付けておりません。"
    ''' <summary>
    ''' Message thrown with code 4 when IpatJikanGai flags the first HTTP reply of a balance or bet
    ''' call.
    ''' </summary>
    Private MSG_LOGINERR_MSG As String = "ただいまの時間帯はIPATはサービス時間外です"
    Private MESS_BUSY As String = "一定時間を過ぎてもサーバーからの" & vbCr & "応答がビジー状態のため処理を中断します。"
    Private BUSY_WAIT_TIME As Integer = 30

    Dim TypeChangeCom As New TypeChangeCom
    ''' <summary>
    ''' Used by TohyoShori only, to turn the course number and bet kind into names for its log
    ''' lines.
    ''' </summary>
    Dim KeibaInfo As New KeibaInfo
    ''' <summary>
    ''' Company number passed to the constructor. Values 1 to 6 select the form layout and the
    ''' background image of every progress form; other values keep the default layout and leave the
    ''' image unset.
    ''' </summary>
    Private _CompanyKbn As Integer

    ''' <summary>
    ''' Step log shared by the operations. ZandakaShokai, NyukinShori, SeisanShori and TohyoShori
    ''' open an entry with Kaishi, add numbered steps with Tejun and close it with Owari in a
    ''' Finally block. The browser login steps add retry records through Saishi.
    ''' </summary>
    Private ReadOnly _Lg As KeibaBetLog

    ''' <summary>
    ''' Returns True when the page text contains any of three out-of-service markers, compared
    ''' case-insensitively. Nothing or empty input returns False, so an empty page is instead caught
    ''' by the later check for a missing uh value.
    ''' </summary>
    Private Function IpatJikanGai(ByVal pHtml As String) As Boolean
        If String.IsNullOrEmpty(pHtml) Then
            Return False
        End If
        Return (InStr(1, pHtml, MSG_LOGINERR, vbTextCompare) > 0) OrElse (InStr(1, pHtml, "投票受付時間外", vbTextCompare) > 0) OrElse (InStr(1, pHtml, "webst=OutOfService", vbTextCompare) > 0)
    End Function

    ''' <summary>
    ''' Sets process-wide network settings, prepares the Edge driver binary, then picks layout
    ''' numbers for the given company. Because SetUpDriver runs here, construction throws when the
    ''' driver still cannot be prepared after its retries.
    ''' </summary>
    Public Sub New(ByVal pCompanyKbn As Integer)
        _Lg = New KeibaBetLog()
        _CompanyKbn = pCompanyKbn
        ' ServicePointManager is global to the process. This choice of TLS 1.0 to 1.2 therefore
        ' also applies to every other HttpWebRequest the program makes after construction.
        System.Net.ServicePointManager.SecurityProtocol = System.Net.SecurityProtocolType.Tls Or System.Net.SecurityProtocolType.Tls11 Or System.Net.SecurityProtocolType.Tls12
        ' Keeps requests to localhost, where the Edge driver listens, away from any proxy that
        ' honors this variable.
        Environment.SetEnvironmentVariable("no_proxy", "localhost")

        SetUpDriver()

        ' Each company number from 1 to 6 gets a fixed form height and bar position; company 4,
        ' for example, shrinks the form to 150 pixels and keeps the first bar at top 70. A number
        ' outside this range leaves the field initializers in force.
        If _CompanyKbn = 1 Then
            HEIGHT_FORM = 250
            WIDTH_FORM = 400
            HEIGHT_PROGRESSBAR = 25
            WIDTH_PROGRESSBAR = 360
            TOP_PROGRESSBAR1 = 70
            TOP_PROGRESSBAR2 = 150
            LEFT_PROGRESSBAR = 20
        ElseIf _CompanyKbn = 2 Then
            HEIGHT_FORM = 250
            WIDTH_FORM = 400
            HEIGHT_PROGRESSBAR = 30
            WIDTH_PROGRESSBAR = 360
            TOP_PROGRESSBAR1 = 70
            TOP_PROGRESSBAR2 = 140
            LEFT_PROGRESSBAR = 20
        ElseIf _CompanyKbn = 3 Then
            HEIGHT_FORM = 224
            WIDTH_FORM = 400
            HEIGHT_PROGRESSBAR = 30
            WIDTH_PROGRESSBAR = 360
            TOP_PROGRESSBAR1 = 70
            TOP_PROGRESSBAR2 = 140
            LEFT_PROGRESSBAR = 20
        ElseIf _CompanyKbn = 4 Then
            HEIGHT_FORM = 150
            WIDTH_FORM = 400
            HEIGHT_PROGRESSBAR = 30
            WIDTH_PROGRESSBAR = 360
            TOP_PROGRESSBAR1 = 70
            TOP_PROGRESSBAR2 = 140
            LEFT_PROGRESSBAR = 20
        ElseIf _CompanyKbn = 5 Then
            HEIGHT_FORM = 250
            WIDTH_FORM = 400
            HEIGHT_PROGRESSBAR = 30
            WIDTH_PROGRESSBAR = 360
            TOP_PROGRESSBAR1 = 70
            TOP_PROGRESSBAR2 = 140
            LEFT_PROGRESSBAR = 20
        ElseIf _CompanyKbn = 6 Then
            HEIGHT_FORM = 200
            WIDTH_FORM = 400
            HEIGHT_PROGRESSBAR = 25
            WIDTH_PROGRESSBAR = 360
            TOP_PROGRESSBAR1 = 60
            TOP_PROGRESSBAR2 = 150
            LEFT_PROGRESSBAR = 20
        End If
    End Sub

    ''' <summary>
    ''' Makes sure an Edge driver that matches the installed browser is available. It tries up to
    ''' five times with a one-second pause between failures. It is called from the constructor and
    ''' again before each new browser is started.
    ''' </summary>
    Public Sub SetUpDriver()
        Dim Kaisu As Integer = 0

        Do
            Kaisu += 1
            Try
                Dim m As New WebDriverManager.DriverManager
                ' MatchingBrowser asks WebDriverManager for the driver version that fits the Edge
                ' build on this machine, rather than a fixed version, for the detected
                ' architecture.
                m.SetUpDriver(New WebDriverManager.DriverConfigs.Impl.EdgeConfig,
                              "MatchingBrowser", WebDriverManager.Helpers.Architecture.Auto)
                Exit Do
            Catch ex As Exception
                Console.WriteLine($"ドライバ設定エラー({Kaisu}回目): {ex.Message}")

                ' A message containing this phrase is not retried. The user is told to install the
                ' current Edge, and a new exception with that text replaces the original.
                If ex.Message.Contains("オブジェクト参照が") Then
                    MessageBox.Show("最新のMicrosoft Edgeがインストールされているかご確認ください。", "DRIVERのダウンロード", MessageBoxButtons.OK, MessageBoxIcon.Error)
                    Throw New Exception("最新のMicrosoft Edgeがインストールされているかご確認ください。")
                Else
                    ' Trace: failures on attempts 1 to 4 sleep one second and loop again. A
                    ' failure on attempt 5 shows the message and rethrows the original exception,
                    ' so the worst case adds about four seconds of waiting.
                    If Kaisu >= 5 Then
                        MessageBox.Show(ex.Message, "DRIVERのダウンロード", MessageBoxButtons.OK, MessageBoxIcon.Error)
                        Throw
                    Else
                        Threading.Thread.Sleep(1000) ' リトライ前に少し待機
                    End If
                End If

            End Try
        Loop

    End Sub

    ''' <summary>
    ''' Creates the first browser on demand and otherwise checks that the existing one still
    ''' answers. A failure other than BetException discards the browser and retries by calling
    ''' itself, as long as the counter stays at 3 or below; from a zero count that allows four
    ''' attempts before the exception is rethrown.
    ''' </summary>
    Public Sub Driver1Init()

        Try
            If IsNothing(_Driver1) Then
                ' Runs again here so that each new browser starts against a driver binary that
                ' matches the installed Edge; it can add its own five attempts.
                SetUpDriver()

                _Service1 = EdgeDriverService.CreateDefaultService
                _Service1.HideCommandPromptWindow = True
                Dim Options As New EdgeOptions
                If _Debug = 0 Then
                    Options.AddArgument("--headless")
                End If
                ' no-sandbox and --no-proxy-server go to both browsers. Without a proxy server the
                ' page loads go straight to the site, matching the direct HTTP requests elsewhere
                ' in the class.
                Options.AddArgument("no-sandbox")
                Options.AddArgument("--no-proxy-server")
                _Driver1 = New EdgeDriver(_Service1, Options)
                ' This wait object is reused by every Until call in the login, deposit and
                ' withdrawal steps, so each of those calls gives up after 10 seconds.
                _Driver1Wait = New WebDriverWait(_Driver1, New TimeSpan(0, 0, 10))
            Else
                ' Reading Url asks the running browser for its address. If the session has gone,
                ' the read throws and control reaches the catch below, which discards and rebuilds
                ' the driver.
                If _Driver1.Url <> "" Then
                End If

                ' A driver that answers clears the failure count, so earlier failures do not count
                ' against the next rebuild.
                _ErrTryCount1 = 0
            End If
        Catch ex As BetException
            ' BetException passes through without discarding the driver or counting a failure.
            Throw ex

        Catch ex As Exception
            ' Quit ends the browser and its driver process. The field is then cleared so that the
            ' recursive call takes the creation branch.
            If Not IsNothing(_Driver1) Then
                _Driver1.Quit()
                _Driver1.Dispose()
            End If
            _Driver1 = Nothing

            ' Trace: the count goes 1, 2, 3 with a retry each time, and a fourth consecutive
            ' failure rethrows. The count carries across calls until the existing-driver branch
            ' resets it.
            _ErrTryCount1 += 1
            If _ErrTryCount1 <= 3 Then
                Call Driver1Init()
            Else
                Throw ex
            End If
        End Try
    End Sub

    ''' <summary>
    ''' Same lifecycle as Driver1Init for the second browser, but this one never receives
    ''' --headless, so IPATLogin always shows a window.
    ''' </summary>
    Public Sub Driver2Init()
        Try
            If IsNothing(_Driver2) Then
                SetUpDriver()

                _Service2 = EdgeDriverService.CreateDefaultService
                _Service2.HideCommandPromptWindow = True
                Dim Options As New EdgeOptions

                Options.AddArgument("no-sandbox")
                Options.AddArgument("--no-proxy-server")

                _Driver2 = New EdgeDriver(_Service2, Options)
                _Driver2Wait = New WebDriverWait(_Driver2, New TimeSpan(0, 0, 10))
            Else
                If _Driver2.Url <> "" Then
                End If

                _ErrTryCount2 = 0
            End If
        Catch ex As BetException
            Throw ex
        Catch ex As Exception
            If Not IsNothing(_Driver2) Then
                _Driver2.Quit()
                _Driver2.Dispose()
            End If
            _Driver2 = Nothing

            _ErrTryCount2 += 1
            If _ErrTryCount2 <= 3 Then
                Call Driver2Init()
            Else
                Throw ex
            End If
        End Try

    End Sub

    ''' <summary>
    ''' Closes every window of the first browser, then quits and disposes it; any error is ignored.
    ''' _Driver1 keeps its reference afterwards, so a later Driver1Init takes the existing-driver
    ''' branch and probes the session through Url.
    ''' </summary>
    Public Sub Driver1End()
        Try
            If Not IsNothing(_Driver1) Then
                ' Each handle has to be made current before Close can act on that window.
                For Each handle As String In _Driver1.WindowHandles
                    _Driver1.SwitchTo().Window(handle)
                    _Driver1.Close()
                Next
                _Driver1.Quit()
                _Driver1.Dispose()
            End If
        Catch ex As Exception

        End Try
    End Sub

    ''' <summary>
    ''' Same shutdown for the second browser, with errors ignored and _Driver2 still holding its
    ''' reference afterwards.
    ''' </summary>
    Public Sub Driver2End()
        Try
            If Not IsNothing(_Driver2) Then

                For Each handle As String In _Driver2.WindowHandles
                    _Driver2.SwitchTo().Window(handle)
                    _Driver2.Close()
                Next

                _Driver2.Quit()
                _Driver2.Dispose()
            End If
        Catch ex As Exception

        End Try
    End Sub
    ''' <summary>
    ''' バージョン情報取得
    ''' </summary>
    ''' <returns>バージョン</returns>
    Public Function GetVersion() As String
        ' Reports the version of the assembly that contains this class, which need not be the
        ' version of the program that calls it.
        Try
            Dim Asm As System.Reflection.Assembly
            Dim Ver As Version
            'アセンブリオブジェクトの取得
            Asm = System.Reflection.Assembly.GetExecutingAssembly()
            'バージョンオブジェクトの取得
            Ver = Asm.GetName().Version
            Return Ver.ToString()
        Catch ex As Exception
            Throw
        End Try
    End Function

    ''' <summary>
    ''' Returns the per-point limit that TohyoShori enforces, 999900 with the current field value.
    ''' </summary>
    Public Function GetMaxBetKingaku() As Integer
        Try
            Return _MaxBetKingaku

        Catch ex As Exception
            Throw

        End Try
    End Function

    ''' <summary>
    ''' Logs in on the first browser and leaves it on the net-vote menu, which NyukinShori and
    ''' SeisanShori expect. Every screen element goes through one pattern: Until polls for the
    ''' element and acts once it is displayed, and the surrounding loop retries a failed wait up to
    ''' three times. After that it fails with a numbered Login例外 code.
    ''' </summary>
    Public Sub LoginCom(ByVal pLoginInfo As LoginInfoStruct)

        ' The blank checks come first, so no browser is started for incomplete credentials. All
        ' four throw code 9, unlike the code 4 used for errors reported by the site.
        If Trim(pLoginInfo.netId) = "" Then
            Throw New BetException("9", "INET-IDが未設定です。")
        End If

        If Trim(pLoginInfo.kanyuNo) = "" Then
            Throw New BetException("9", "加入者番号が未設定です。")
        End If

        If Trim(pLoginInfo.anshoNo) = "" Then
            Throw New BetException("9", "暗証番号が未設定です。")
        End If

        If Trim(pLoginInfo.p_arsNo) = "" Then
            Throw New BetException("9", "P-ARS番号が未設定です。")
        End If

        ' Creates the browser on first use, or checks that the existing one still answers.
        Driver1Init()

        ' The first page is checked for three literal phrases before any field is touched. Two of
        ' them mean the page could not be loaded and one means the site is outside its hours; each
        ' throws code 4.
        _Driver1.Navigate().GoToUrl(IPAT_LOGIN_URL)
        Dim html As String = ""
        html = _Driver1.PageSource
        If InStr(html, "ページを表示できません") > 0 Then
            Throw New BetException("4", "サーバー接続エラー" & vbCr & "インターネット接続をお確かめください。")
        End If
        If InStr(html, "取り消されたアクション") > 0 Then
            Throw New BetException("4", "サーバー接続エラー" & vbCr & "インターネット接続をお確かめください。")
        End If
        If InStr(html, "ただいまの時間は投票受付時間外です") > 0 Then
            Throw New BetException("4", "ただいまの時間は投票受付時間外です")
        End If

        Dim Name As IWebElement

        Name = Nothing
        ' Kaisu counts retries of the current step and is set back to 0 before each later step, so
        ' each step gets its own three retries.
        Dim Kaisu As Integer = 0

        Kaisu = 0

        Do
            Try
                ' The lambda returns False while the element is missing, stale or hidden, so Until
                ' keeps polling. After 10 seconds Until throws a timeout, which the Catch below
                ' handles as a retryable failure.
                _Driver1Wait.Until(
                 Function(condition As IWebDriver)
                     Try
                         Name = _Driver1.FindElement(By.Name("inetid"))
                         If Name.Displayed Then
                             If Name.Enabled Then
                                 ' The ID is typed only in a poll that then returns True, which
                                 ' ends Until. A retry follows only a timeout, when nothing was
                                 ' typed, so the text is not entered twice.
                                 Name.SendKeys(pLoginInfo.netId)
                             Else
                                 ' A field that is shown but disabled means login is blocked. The
                                 ' BetException escapes Until, and the outer loop rethrows it
                                 ' without retrying.
                                 Throw New BetException("LOGINERROR1", "現在、ログインできません")
                             End If
                             Return True
                         Else
                             Return False
                         End If
                     Catch ex As BetException
                         Throw ex
                     Catch ex As OpenQA.Selenium.StaleElementReferenceException
                         Return False
                     Catch ex As OpenQA.Selenium.NoSuchElementException
                         Return False
                     End Try
                 End Function) ' End Until

                Exit Do

            Catch ex As BetException
                Throw ex

            Catch ex As Exception
                ' Timeouts and other WebDriver errors are retried; each retry is logged through
                ' Saishi and preceded by a one-second wait. The worst case for one step is four
                ' 10-second waits plus three one-second pauses, about 43 seconds, before Login例外1
                ' is thrown.
                If Kaisu < 3 Then
                    Kaisu += 1

                    _Lg.Saishi("ログイン(INET-ID)", Kaisu, ex)
                    Call WaitTime(1)
                Else
                    Throw New BetException("Login例外1", "Login例外1:" & ex.Message)
                End If
            End Try
        Loop

        Dim LoginBtn As IWebElement

        LoginBtn = Nothing

        Kaisu = 0

        Do

            Try
                _Driver1Wait.Until(
                 Function(condition As IWebDriver)
                     Try
                         ' The login link is found by its title text, so the step times out if
                         ' that title is not present on the page.
                         LoginBtn = _Driver1.FindElement(By.XPath("//a[@title='ログイン']"))
                         If LoginBtn.Displayed Then
                             If LoginBtn.Enabled Then
                                 LoginBtn.Click()
                             Else
                                 Throw New BetException("LOGINERROR2", "現在、ログインできません")
                             End If
                             Return True
                         Else
                             Return False
                         End If
                     Catch ex As BetException
                         Throw ex
                     Catch ex As OpenQA.Selenium.StaleElementReferenceException
                         Return False
                     Catch ex As OpenQA.Selenium.NoSuchElementException
                         Return False
                     End Try
                 End Function) ' End Until
                Exit Do

            Catch ex As BetException
                Throw ex

            Catch ex As Exception
                If Kaisu < 3 Then
                    Kaisu += 1

                    _Lg.Saishi("ログインボタン", Kaisu, ex)

                    Call WaitTime(1)
                Else
                    Throw New BetException("Login例外2", "Login例外2:" & ex.Message)
                End If
            End Try

        Loop

        ' After the click the browser has 2000 ms to reach the second login page. The loop checks
        ' every 10 ms and pumps window messages so that the form stays responsive. A timeout
        ' throws a plain Exception, not a BetException.
        Dim LimitDateTime = Now.AddMilliseconds(2000)

        While _Driver1.Url <> "https://www.ipat.jra.go.jp/pw_080_i.cgi"

            If Now > LimitDateTime Then
                Throw New Exception("タイムアウトになりました。")
            End If
            System.Threading.Thread.Sleep(10)
            Application.DoEvents()
        End While


        ''クリック後
        html = _Driver1.PageSource

        ' The INET-ID error is looked for only after the address has changed, with a
        ' case-sensitive compare.
        If InStr(1, html, "INET-IDに誤りがあります", vbBinaryCompare) <> 0 Then
            Throw New BetException("4", "INET-IDに誤りがあります")
        End If

        Dim KanyuNo As IWebElement
        KanyuNo = Nothing
        Kaisu = 0

        Do
            Try
                _Driver1Wait.Until(
                 Function(condition As IWebDriver)
                     Try
                         ' Fields i, p and r on the second page receive the subscriber number, the
                         ' PIN and the P-ARS number in that order. Each field has its own retry
                         ' count and its own LOGINERROR and Login例外 numbers.
                         KanyuNo = _Driver1.FindElement(By.Name("i"))
                         If KanyuNo.Displayed Then
                             If KanyuNo.Enabled Then
                                 KanyuNo.SendKeys(pLoginInfo.kanyuNo)
                             Else
                                 Throw New BetException("LOGINERROR3", "現在、ログインできません")
                             End If
                             Return True
                         Else
                             Return False
                         End If
                     Catch ex As BetException
                         Throw ex
                     Catch ex As OpenQA.Selenium.StaleElementReferenceException
                         Return False
                     Catch ex As OpenQA.Selenium.NoSuchElementException
                         Return False
                     End Try
                 End Function) ' End Until
                Exit Do
            Catch ex As BetException
                Throw ex

            Catch ex As Exception
                If Kaisu < 3 Then
                    Kaisu += 1

                    _Lg.Saishi("ログイン(加入者番号)", Kaisu, ex)

                    Call WaitTime(1)
                Else
                    Throw New BetException("Login例外3", "Login例外3:" & ex.Message)
                End If
            End Try

        Loop

        Dim AnshoNo As IWebElement

        AnshoNo = Nothing
        Kaisu = 0
        Do
            Try
                _Driver1Wait.Until(
                 Function(condition As IWebDriver)
                     Try
                         ' Same pattern for the PIN field; a disabled field throws LOGINERROR4 and
                         ' three failed retries throw Login例外4.
                         AnshoNo = _Driver1.FindElement(By.Name("p"))
                         If AnshoNo.Displayed Then
                             If AnshoNo.Enabled Then
                                 AnshoNo.SendKeys(pLoginInfo.anshoNo)
                             Else
                                 Throw New BetException("LOGINERROR4", "現在、ログインできません")
                             End If
                             Return True
                         Else
                             Return False
                         End If
                     Catch ex As BetException
                         Throw ex
                     Catch ex As OpenQA.Selenium.StaleElementReferenceException
                         Return False
                     Catch ex As OpenQA.Selenium.NoSuchElementException
                         Return False
                     End Try
                 End Function) ' End Until
                Exit Do
            Catch ex As BetException
                Throw ex

            Catch ex As Exception
                If Kaisu < 3 Then
                    Kaisu += 1

                    _Lg.Saishi("ログイン(暗証番号)", Kaisu, ex)

                    Call WaitTime(1)
                Else
                    Throw New BetException("Login例外4", "Login例外4:" & ex.Message)
                End If
            End Try

        Loop

        Dim PARSNo As IWebElement

        PARSNo = Nothing
        Kaisu = 0
        Do
            Try
                _Driver1Wait.Until(
                 Function(condition As IWebDriver)
                     Try
                         ' Same pattern for the P-ARS field; a timeout after three retries throws
                         ' Login例外5.
                         PARSNo = _Driver1.FindElement(By.Name("r"))
                         If PARSNo.Displayed Then
                             If PARSNo.Enabled Then
                                 PARSNo.SendKeys(pLoginInfo.p_arsNo)
                             Else
                                 Throw New BetException("LOGINERROR5", "現在、ログインできません")
                             End If
                             Return True
                         Else
                             Return False
                         End If
                     Catch ex As BetException
                         Throw ex
                     Catch ex As OpenQA.Selenium.StaleElementReferenceException
                         Return False
                     Catch ex As OpenQA.Selenium.NoSuchElementException
                         Return False
                     End Try
                 End Function) ' End Until
                Exit Do
            Catch ex As BetException
                Throw ex

            Catch ex As Exception
                If Kaisu < 3 Then
                    Kaisu += 1

                    _Lg.Saishi("ログイン(P-ARS番号)", Kaisu, ex)

                    Call WaitTime(1)
                Else
                    Throw New BetException("Login例外5", "Login例外5:" & ex.Message)
                End If
            End Try

        Loop

        Dim LoginBtn2 As IWebElement

        LoginBtn2 = Nothing
        Kaisu = 0
        Do
            Try
                _Driver1Wait.Until(
                 Function(condition As IWebDriver)
                     Try
                         ' Clicking the link to the net-vote menu submits the second page. Wrong
                         ' numbers are then reported through a browser alert rather than in the
                         ' page text.
                         LoginBtn2 = _Driver1.FindElement(By.XPath("//a[@title='ネット投票メニューへ']"))
                         If LoginBtn2.Displayed Then
                             If LoginBtn2.Enabled Then
                                 LoginBtn2.Click()
                             Else
                                 Throw New BetException("LOGINERROR6", "現在、ログインできません")
                             End If
                             Return True
                         Else
                             Return False
                         End If
                     Catch ex As BetException
                         Throw ex
                     Catch ex As OpenQA.Selenium.StaleElementReferenceException
                         Return False
                     Catch ex As OpenQA.Selenium.NoSuchElementException
                         Return False
                     End Try
                 End Function) ' End Until
                Exit Do
            Catch ex As BetException
                Throw ex

            Catch ex As Exception
                If Kaisu < 3 Then
                    Kaisu += 1

                    _Lg.Saishi("ネット投票メニューへ", Kaisu, ex)

                    Call WaitTime(1)
                Else
                    Throw New BetException("Login例外6", "Login例外6:" & ex.Message)
                End If
            End Try

        Loop

        ' Gives the site one second to raise the alert before it is read.
        Call WaitTime(1)

        Try
            ' Reading Alert throws NoAlertPresentException when there is no alert. That is the
            ' normal success path, and the empty Catch ignores it.
            html = _Driver1.SwitchTo().Alert.Text

            If InStr(1, html, "加入者番号、暗証番号、P-ARS番号", vbBinaryCompare) <> 0 Then
                Throw New BetException("4", "加入者番号、暗証番号、P-ARS番号に誤りがあります")
            End If
        Catch ex As OpenQA.Selenium.NoAlertPresentException

        Catch ex As Exception
            ' Any other failure is rewrapped with code 4 and the same message, including the
            ' BetException thrown just above for wrong numbers, so both reach the caller in the
            ' same form.
            Throw New BetException("4", ex.Message)
        End Try

        ' When the site shows its notice page instead of the menu, its OK button is pressed so
        ' that callers find the menu afterwards. Any other address skips this block.
        If InStr(_Driver1.Url, "announce", vbTextCompare) > 0 Then
            Kaisu = 0
            Dim OkBtn As IWebElement

            OkBtn = Nothing

            Do
                Try
                    _Driver1Wait.Until(
                     Function(condition As IWebDriver)
                         Try
                             ' The button is matched by its OK text. LOGINERROR7 and Login例外7
                             ' follow the same pattern as the earlier steps.
                             OkBtn = _Driver1.FindElement(By.XPath("//button[contains(text(),'OK')]"))
                             If OkBtn.Displayed Then
                                 If OkBtn.Enabled Then
                                     OkBtn.Click()
                                 Else
                                     Throw New BetException("LOGINERROR7", "重要なお知らせ画面のＯＫボタンの押下に失敗しました。")
                                 End If
                                 Return True
                             Else
                                 Return False
                             End If
                         Catch ex As BetException
                             Throw ex
                         Catch ex As OpenQA.Selenium.StaleElementReferenceException
                             Return False
                         Catch ex As OpenQA.Selenium.NoSuchElementException
                             Return False
                         End Try
                     End Function) ' End Until

                    Exit Do

                Catch ex As BetException
                    Throw ex
                Catch ex As Exception
                    If Kaisu < 3 Then
                        Kaisu += 1
                        _Lg.Saishi("お知らせのOK", Kaisu, ex)

                        Call WaitTime(1)
                    Else
                        Throw New BetException("Login例外7", "Login例外7:" & ex.Message)
                    End If
                End Try
            Loop
        End If

    End Sub

    ''' <summary>
    ''' Runs the same login on the visible second browser and stops after the credential alert
    ''' check. It differs from LoginCom in three ways: retries are not recorded through Saishi, the
    ''' notice page is not handled, and the session stays on _Driver2.
    ''' </summary>
    Public Sub IPATLogin(ByVal pLoginInfo As LoginInfoStruct)

        If Trim(pLoginInfo.netId) = "" Then
            Throw New BetException("9", "INET-IDが未設定です。")
        End If

        If Trim(pLoginInfo.kanyuNo) = "" Then
            Throw New BetException("9", "加入者番号が未設定です。")
        End If

        If Trim(pLoginInfo.anshoNo) = "" Then
            Throw New BetException("9", "暗証番号が未設定です。")
        End If

        If Trim(pLoginInfo.p_arsNo) = "" Then
            Throw New BetException("9", "P-ARS番号が未設定です。")
        End If

        ' Uses the visible browser, so repeated calls reuse the same window for as long as its
        ' driver answers.
        Driver2Init()

        _Driver2.Navigate().GoToUrl(IPAT_LOGIN_URL)
        Dim html As String = ""
        html = _Driver2.PageSource
        If InStr(html, "ページを表示できません") > 0 Then
            Throw New BetException("4", "サーバー接続エラー" & vbCr & "インターネット接続をお確かめください。")
        End If
        If InStr(html, "取り消されたアクション") > 0 Then
            Throw New BetException("4", "サーバー接続エラー" & vbCr & "インターネット接続をお確かめください。")
        End If
        If InStr(html, "ただいまの時間は投票受付時間外です") > 0 Then
            Throw New BetException("4", "ただいまの時間は投票受付時間外です")
        End If

        Dim Name As IWebElement

        Name = Nothing
        Dim Kaisu As Integer = 0

        Kaisu = 0

        Do
            Try
                _Driver2Wait.Until(
                 Function(condition As IWebDriver)
                     Try
                         Name = _Driver2.FindElement(By.Name("inetid"))
                         If Name.Displayed Then
                             If Name.Enabled Then
                                 Name.SendKeys(pLoginInfo.netId)
                             Else
                                 Throw New BetException("LOGINERROR1", "現在、ログインできません")
                             End If
                             Return True
                         Else
                             Return False
                         End If
                     Catch ex As BetException
                         Throw ex
                     Catch ex As OpenQA.Selenium.StaleElementReferenceException
                         Return False
                     Catch ex As OpenQA.Selenium.NoSuchElementException
                         Return False
                     End Try
                 End Function) ' End Until

                Exit Do

            Catch ex As BetException
                Throw ex

            Catch ex As Exception
                ' Up to three retries with one-second pauses, as in LoginCom, but without a Saishi
                ' record.
                If Kaisu < 3 Then
                    Kaisu += 1
                    Call WaitTime(1)
                Else
                    Throw New BetException("Login例外1", "Login例外1:" & ex.Message)
                End If
            End Try
        Loop

        Dim LoginBtn As IWebElement

        LoginBtn = Nothing

        Kaisu = 0

        Do

            Try
                _Driver2Wait.Until(
                 Function(condition As IWebDriver)
                     Try
                         LoginBtn = _Driver2.FindElement(By.XPath("//a[@title='ログイン']"))
                         If LoginBtn.Displayed Then
                             If LoginBtn.Enabled Then
                                 LoginBtn.Click()
                             Else
                                 Throw New BetException("LOGINERROR2", "現在、ログインできません")
                             End If
                             Return True
                         Else
                             Return False
                         End If
                     Catch ex As BetException
                         Throw ex
                     Catch ex As OpenQA.Selenium.StaleElementReferenceException
                         Return False
                     Catch ex As OpenQA.Selenium.NoSuchElementException
                         Return False
                     End Try
                 End Function) ' End Until
                Exit Do

            Catch ex As BetException
                Throw ex

            Catch ex As Exception
                If Kaisu < 3 Then
                    Kaisu += 1
                    Call WaitTime(1)
                Else
                    Throw New BetException("Login例外2", "Login例外2:" & ex.Message)
                End If
            End Try

        Loop

        ' Same 2000 ms wait for the second login page, polled every 10 ms while messages are
        ' pumped.
        Dim LimitDateTime = Now.AddMilliseconds(2000)

        While _Driver2.Url <> "https://www.ipat.jra.go.jp/pw_080_i.cgi"

            If Now > LimitDateTime Then
                Throw New Exception("タイムアウトになりました。")
            End If
            System.Threading.Thread.Sleep(10)
            Application.DoEvents()
        End While



        ''クリック後
        html = _Driver2.PageSource

        If InStr(1, html, "INET-IDに誤りがあります", vbBinaryCompare) <> 0 Then
            Throw New BetException("4", "INET-IDに誤りがあります")
        End If

        Dim KanyuNo As IWebElement
        KanyuNo = Nothing
        Kaisu = 0

        Do
            Try
                _Driver2Wait.Until(
                 Function(condition As IWebDriver)
                     Try
                         KanyuNo = _Driver2.FindElement(By.Name("i"))
                         If KanyuNo.Displayed Then
                             If KanyuNo.Enabled Then
                                 KanyuNo.SendKeys(pLoginInfo.kanyuNo)
                             Else
                                 Throw New BetException("LOGINERROR3", "現在、ログインできません")
                             End If
                             Return True
                         Else
                             Return False
                         End If
                     Catch ex As BetException
                         Throw ex
                     Catch ex As OpenQA.Selenium.StaleElementReferenceException
                         Return False
                     Catch ex As OpenQA.Selenium.NoSuchElementException
                         Return False
                     End Try
                 End Function) ' End Until
                Exit Do
            Catch ex As BetException
                Throw ex

            Catch ex As Exception
                If Kaisu < 3 Then
                    Kaisu += 1
                    Call WaitTime(1)
                Else
                    Throw New BetException("Login例外3", "Login例外3:" & ex.Message)
                End If
            End Try

        Loop

        Dim AnshoNo As IWebElement

        AnshoNo = Nothing
        Kaisu = 0
        Do
            Try
                _Driver2Wait.Until(
                 Function(condition As IWebDriver)
                     Try
                         AnshoNo = _Driver2.FindElement(By.Name("p"))
                         If AnshoNo.Displayed Then
                             If AnshoNo.Enabled Then
                                 AnshoNo.SendKeys(pLoginInfo.anshoNo)
                             Else
                                 Throw New BetException("LOGINERROR4", "現在、ログインできません")
                             End If
                             Return True
                         Else
                             Return False
                         End If
                     Catch ex As BetException
                         Throw ex
                     Catch ex As OpenQA.Selenium.StaleElementReferenceException
                         Return False
                     Catch ex As OpenQA.Selenium.NoSuchElementException
                         Return False
                     End Try
                 End Function) ' End Until
                Exit Do
            Catch ex As BetException
                Throw ex

            Catch ex As Exception
                If Kaisu < 3 Then
                    Kaisu += 1
                    Call WaitTime(1)
                Else
                    Throw New BetException("Login例外4", "Login例外4:" & ex.Message)
                End If
            End Try

        Loop

        Dim PARSNo As IWebElement

        PARSNo = Nothing
        Kaisu = 0
        Do
            Try
                _Driver2Wait.Until(
                 Function(condition As IWebDriver)
                     Try
                         PARSNo = _Driver2.FindElement(By.Name("r"))
                         If PARSNo.Displayed Then
                             If PARSNo.Enabled Then
                                 PARSNo.SendKeys(pLoginInfo.p_arsNo)
                             Else
                                 Throw New BetException("LOGINERROR5", "現在、ログインできません")
                             End If
                             Return True
                         Else
                             Return False
                         End If
                     Catch ex As BetException
                         Throw ex
                     Catch ex As OpenQA.Selenium.StaleElementReferenceException
                         Return False
                     Catch ex As OpenQA.Selenium.NoSuchElementException
                         Return False
                     End Try
                 End Function) ' End Until
                Exit Do
            Catch ex As BetException
                Throw ex

            Catch ex As Exception
                If Kaisu < 3 Then
                    Kaisu += 1
                    Call WaitTime(1)
                Else
                    Throw New BetException("Login例外5", "Login例外5:" & ex.Message)
                End If
            End Try

        Loop

        Dim LoginBtn2 As IWebElement

        LoginBtn2 = Nothing
        Kaisu = 0
        Do
            Try
                _Driver2Wait.Until(
                 Function(condition As IWebDriver)
                     Try
                         LoginBtn2 = _Driver2.FindElement(By.XPath("//a[@title='ネット投票メニューへ']"))
                         If LoginBtn2.Displayed Then
                             If LoginBtn2.Enabled Then
                                 LoginBtn2.Click()
                             Else
                                 Throw New BetException("LOGINERROR6", "現在、ログインできません")
                             End If
                             Return True
                         Else
                             Return False
                         End If
                     Catch ex As BetException
                         Throw ex
                     Catch ex As OpenQA.Selenium.StaleElementReferenceException
                         Return False
                     Catch ex As OpenQA.Selenium.NoSuchElementException
                         Return False
                     End Try
                 End Function) ' End Until
                Exit Do
            Catch ex As BetException
                Throw ex

            Catch ex As Exception
                If Kaisu < 3 Then
                    Kaisu += 1
                    Call WaitTime(1)
                Else
                    Throw New BetException("Login例外6", "Login例外6:" & ex.Message)
                End If
            End Try

        Loop

        Call WaitTime(1)

        ' A missing alert means the numbers were accepted; any other failure is rewrapped with
        ' code 4.
        Try
            html = _Driver2.SwitchTo().Alert.Text

            If InStr(1, html, "加入者番号、暗証番号、P-ARS番号", vbBinaryCompare) <> 0 Then
                Throw New BetException("4", "加入者番号、暗証番号、P-ARS番号に誤りがあります")
            End If
        Catch ex As OpenQA.Selenium.NoAlertPresentException

        Catch ex As Exception
            Throw New BetException("4", ex.Message)
        End Try
    End Sub

    ''' <summary>
    '''  ログインテスト
    ''' </summary>
    ''' <param name="pLoginInfo">ログイン情報</param>
    Public Sub IPATLoginTest(ByVal pLoginInfo As LoginInfoStruct)
        ' Shows a borderless splash form with the company's login-test image, runs LoginCom on the
        ' first browser and reports the outcome in a message box. A login error is shown in a
        ' warning box instead of being rethrown. The first browser stays open after the method
        ' returns.
        Using Frm As New Form

            Frm.StartPosition = FormStartPosition.CenterScreen
            Frm.Height = HEIGHT_FORM
            Frm.Width = WIDTH_FORM
            Frm.FormBorderStyle = FormBorderStyle.None
            Frm.MaximizeBox = False
            ' A company number outside 1 to 6 leaves the form without a background image.
            If _CompanyKbn = 1 Then
                Frm.BackgroundImage = My.Resources.LoginTest1
            ElseIf _CompanyKbn = 2 Then
                Frm.BackgroundImage = My.Resources.LoginTest2
            ElseIf _CompanyKbn = 3 Then
                Frm.BackgroundImage = My.Resources.LoginTest3
            ElseIf _CompanyKbn = 4 Then
                Frm.BackgroundImage = My.Resources.LoginTest4
            ElseIf _CompanyKbn = 5 Then
                Frm.BackgroundImage = My.Resources.LoginTest5
            ElseIf _CompanyKbn = 6 Then
                Frm.BackgroundImage = My.Resources.LoginTest6
            End If

            Frm.BackgroundImageLayout = ImageLayout.None
            Frm.ShowIcon = False
            Frm.MinimizeBox = False
            Frm.ShowInTaskbar = False
            ' Show is non-modal, so the form stays on screen while LoginCom runs on this thread,
            ' and it closes when Using disposes it.
            Frm.Show()

            'ブラウザを開く
            Try

                Call LoginCom(pLoginInfo)
                MessageBox.Show("IPATへのログインは正常にできました", "メッセージ", MessageBoxButtons.OK, MessageBoxIcon.Information)
            Catch ex As Exception
                MessageBox.Show(ex.Message, "メッセージ", MessageBoxButtons.OK, MessageBoxIcon.Warning)
            End Try
        End Using
    End Sub
    ''' <summary>
    ''' 残高照会
    ''' </summary>
    ''' <param name="pAppName">アプリ名</param>
    ''' <param name="pLoginInfo">ログイン情報</param>
    ''' <returns>残高情報</returns>
    ''' <remarks>購入限度額：0　の場合、まだ、賞金などが入金されてないか、全ての的中馬券が精算（出金）済みの可能性があります。</remarks>
    Public Function ZandakaShokai(ByVal pAppName As String, ByVal pLoginInfo As LoginInfoStruct) As ZandakaInfoStruct

        ' Reads the balance through three HTTP requests while a five-step progress form is shown.
        ' The log entry opened here receives the four credentials through the log class. The
        ' Finally block closes the entry whether the call succeeds or fails.
        _Lg.Kaishi(pAppName,
            "照会",
            KeibaBetLog.TEJUN_ZANDAKA,
            {pLoginInfo.netId,
            pLoginInfo.kanyuNo,
            pLoginInfo.anshoNo,
            pLoginInfo.p_arsNo},
            "IPAT 残高照会")

        Try
            ' Only some fields are reset explicitly; VB gives a local structure zeroed fields in
            ' any case, so uketsukeSu also starts at 0.
            Dim ZandakaInfo As ZandakaInfoStruct
            ZandakaInfo.konyuKin = 0
            ZandakaInfo.haraimodoshiKin = 0
            ZandakaInfo.konyuKinRuikei = 0
            ZandakaInfo.haraimodoshiKinRuikei = 0
            ZandakaInfo.konyuGendoKin = 0
            ZandakaInfo.konyuKanoBetSu = 0
            ' The form only displays progress. The work runs on the calling thread, which pumps
            ' messages with DoEvents after each step.
            Using Frm As New Form
                Frm.StartPosition = FormStartPosition.CenterScreen
                Frm.Height = HEIGHT_FORM
                Frm.Width = WIDTH_FORM
                Frm.FormBorderStyle = FormBorderStyle.None
                Frm.MaximizeBox = False
                If _CompanyKbn = 1 Then
                    Frm.BackgroundImage = My.Resources.ZandakaShori1
                ElseIf _CompanyKbn = 2 Then
                    Frm.BackgroundImage = My.Resources.ZandakaShori2
                ElseIf _CompanyKbn = 3 Then
                    Frm.BackgroundImage = My.Resources.ZandakaShori3
                ElseIf _CompanyKbn = 4 Then
                    Frm.BackgroundImage = My.Resources.ZandakaShori4
                ElseIf _CompanyKbn = 5 Then
                    Frm.BackgroundImage = My.Resources.ZandakaShori5
                ElseIf _CompanyKbn = 6 Then
                    Frm.BackgroundImage = My.Resources.ZandakaShori6
                End If
                Frm.BackgroundImageLayout = ImageLayout.None
                Frm.ShowIcon = False
                Frm.MinimizeBox = False
                Frm.ShowInTaskbar = False

                Frm.Show()

                _Lg.Tejun(1, "")

                ' Maximum 5 equals the five increments in this block. ProgressBar throws
                ' ArgumentOutOfRangeException when Value is pushed past Maximum, so a new step
                ' needs a higher Maximum.
                Dim Pb As New ProgressBar
                Frm.Controls.Add(Pb)
                Pb.Top = TOP_PROGRESSBAR1
                Pb.Left = LEFT_PROGRESSBAR
                Pb.Width = WIDTH_PROGRESSBAR
                Pb.Height = HEIGHT_PROGRESSBAR
                Pb.Minimum = 0
                Pb.Maximum = 5
                With Pb
                    .Value += 1
                    Application.DoEvents()
                    Dim Html As String = ""

                    ' Plain log file named after the application. Request bodies and reply texts
                    ' pass through MaskIpatLog before they are written.
                    Dim Log As New LogCom(pAppName)

                    Dim uh1 As String = ""
                    Dim erc As String = ""
                    Dim erm As String = ""
                    Dim u As String = ""
                    Dim nm As String = ""
                    Dim mzj As String = ""
                    Dim BikouMessage As String = ""
                    .Value += 1
                    Application.DoEvents()


                    ' The first POST sends a zero-length body. It is used only to obtain the login
                    ' page and the uh value inside it.
                    Dim InData As String = ""

                    'ログイン
                    Dim ByteData As Byte() = System.Text.Encoding.GetEncoding("UTF-8").GetBytes(InData)

                    Dim RequestUrl As String = "https://www.ipat.jra.go.jp/"
                    Dim HWR As System.Net.HttpWebRequest = DirectCast(System.Net.HttpWebRequest.Create(RequestUrl), System.Net.HttpWebRequest)

                    HWR.Method = "POST"
                    ' Setting Proxy to Nothing sends the request directly, bypassing any system
                    ' proxy.
                    HWR.Proxy = Nothing
                    HWR.Headers.Add("Cache-Control", "no-cache,no-store")
                    HWR.Headers.Add("Pragma", "no-cache")
                    HWR.Timeout = 10000
                    HWR.ContentType = "application/json"
                    HWR.ContentLength = ByteData.Length
                    Dim ReqStream As System.IO.Stream = HWR.GetRequestStream()
                    ReqStream.Write(ByteData, 0, ByteData.Length)
                    ReqStream.Close()
                    ' HttpWebRequest raises WebException for error statuses such as 404 or 500, so
                    ' the non-200 branch below sees only other statuses. A WebException goes
                    ' straight to the outer Catch.
                    Using Wr = DirectCast(HWR.GetResponse, HttpWebResponse)
                        Dim rc As HttpStatusCode = Wr.StatusCode
                        If rc = 200 Then 'OKの場合
                            ' Replies are decoded as EUC-JP. The Japanese markers checked by
                            ' IpatJikanGai and the error texts are compared against the decoded
                            ' text.
                            Using RStream As New StreamReader(Wr.GetResponseStream, System.Text.Encoding.GetEncoding("euc-jp"))
                                BikouMessage = RStream.ReadToEnd
                                If IpatJikanGai(BikouMessage) Then Throw New BetException("4", MSG_LOGINERR_MSG)

                                ' Captures the VALUE of the hidden uh input, ignoring case and
                                ' stopping at the next double quote; \x22 is the double-quote
                                ' character. With no match uh1 stays empty, and the call then
                                ' fails once the response is closed.
                                Dim rgx As String = "<INPUT TYPE=HIDDEN NAME=uh VALUE=\x22(?<uh>.*?)\x22>"
                                Dim re As New Regex(rgx, RegexOptions.IgnoreCase)
                                Dim mc As Match = re.Match(BikouMessage)
                                If mc.Success Then
                                    uh1 = mc.Groups("uh").Value
                                End If
                            End Using

                        Else
                            Html = "エラー発生(1):200以外のステータスが返りました"
                            Log.LogFileWrite(Html)
                            Throw New BetException("4", Html)
                        End If
                    End Using
                    HWR.Abort()
                    If uh1 = "" Then
                        Html = "ログインに失敗しました。"
                        Log.LogFileWrite(Html)
                        Throw New BetException("4", Html)
                    End If
                    .Value += 1
                    Application.DoEvents()
                    _Lg.Tejun(2, "")
                    ' u joins the three numbers with no separator: subscriber 123, PIN 45 and
                    ' P-ARS 67 give u=1234567. The values are inserted as they are, without URL
                    ' encoding.
                    Dim InData2 As String = "reqid=1001&inetid=" & pLoginInfo.netId & "&uh=" & uh1 & "&u=" & pLoginInfo.kanyuNo & pLoginInfo.anshoNo & pLoginInfo.p_arsNo
                    ' The logged copy hides inetid, uh and u through MaskIpatLog; the reqid value
                    ' is kept.
                    Log.LogFileWrite("処理２:送信データ:" & MaskIpatLog(InData2))
                    'ログイン
                    Dim ByteData2 As Byte() = System.Text.Encoding.GetEncoding("UTF-8").GetBytes(InData2)

                    ' reqid 1001 authenticates the account. When erc is 000, its JSON reply
                    ' supplies u, nm and mzj for the requests that follow.
                    Dim TargetWeb As String = "https://www.ipat.jra.go.jp/2017/pw_890_i.cgi"
                    Dim TargetHWR As System.Net.HttpWebRequest = DirectCast(System.Net.HttpWebRequest.Create(TargetWeb), System.Net.HttpWebRequest)

                    TargetHWR.Method = "POST"
                    TargetHWR.Proxy = Nothing
                    TargetHWR.Headers.Add("Cache-Control", "no-cache,no-store")
                    TargetHWR.Headers.Add("Pragma", "no-cache")
                    TargetHWR.Timeout = 10000
                    TargetHWR.ContentType = "application/json"
                    TargetHWR.ContentLength = ByteData2.Length
                    Dim TargetReqStream As System.IO.Stream = TargetHWR.GetRequestStream()
                    TargetReqStream.Write(ByteData2, 0, ByteData2.Length)
                    TargetReqStream.Close()
                    Using TargetWr = DirectCast(TargetHWR.GetResponse, HttpWebResponse)
                        Dim TargetRc As HttpStatusCode = TargetWr.StatusCode
                        If TargetRc = 200 Then 'OKの場合
                            Using TargetRStream As New StreamReader(TargetWr.GetResponseStream, System.Text.Encoding.GetEncoding("euc-jp"))
                                BikouMessage = TargetRStream.ReadToEnd
                                Log.LogFileWrite(MaskIpatLog(BikouMessage))
                                ' DeserializeObject(Of Object) yields a JSON object that is read
                                ' through late binding. A missing key such as erc returns Nothing,
                                ' the ToString call then throws, and the call ends in the outer
                                ' Catch.
                                Dim resData = JsonConvert.DeserializeObject(Of Object)(BikouMessage)
                                If Not IsNothing(resData) Then
                                    erc = resData.item("erc").ToString()
                                    If erc = "000" Then
                                        u = resData.item("u").ToString()
                                        nm = resData.item("nm").ToString()
                                        mzj = resData.item("mzj").ToString()
                                    Else
                                        ' Two erc codes get fixed messages: 002 for the INET-ID
                                        ' and 022 for the three numbers. Any other code is
                                        ' reported with its erm text appended; for example erc 099
                                        ' with erm X gives エラー発生(2):099X.
                                        If erc = "002" Then
                                            Html = "INET-IDに誤りがあります｡"
                                            Log.LogFileWrite(Html)
                                            Throw New BetException("4", Html)

                                        ElseIf erc = "022" Then
                                            Html = "加入者番号、暗証番号、P-ARS番号に誤りがあります｡"
                                            Log.LogFileWrite(Html)
                                            Throw New BetException("4", Html)
                                        Else
                                            erm = resData.item("erm").ToString()
                                            Html = "エラー発生(2):" & erc & erm
                                            Log.LogFileWrite(Html)
                                            Throw New BetException("4", Html)
                                        End If
                                    End If
                                Else
                                    Html = "エラー発生(2):jsonが取得できませんでした"
                                    Log.LogFileWrite(Html)
                                    Throw New BetException("4", Html)
                                End If
                            End Using

                        Else
                            Html = "エラー発生(2):200以外のステータスが返りました"
                            Log.LogFileWrite(Html)
                            Throw New BetException("4", Html)
                        End If
                    End Using
                    TargetHWR.Abort()
                    .Value += 1
                    Application.DoEvents()

                    _Lg.Tejun(3, "")
                    ' reqid 3001 reuses uh from the first page and the u returned by reqid 1001,
                    ' not the u built from the credentials. reqk=1 is sent unchanged.
                    Dim InData3 As String = "reqid=3001&inetid=" & pLoginInfo.netId & "&uh=" & uh1 & "&u=" & u & "&reqk=1"
                    Log.LogFileWrite("処理３:送信データ:" & MaskIpatLog(InData3))
                    'ログイン
                    Dim ByteData3 As Byte() = System.Text.Encoding.GetEncoding("UTF-8").GetBytes(InData3)

                    Dim TargetWeb3 As String = "https://www.ipat.jra.go.jp/2017/pw_892_i.cgi"
                    Dim TargetHWR3 As System.Net.HttpWebRequest = DirectCast(System.Net.HttpWebRequest.Create(TargetWeb3), System.Net.HttpWebRequest)

                    TargetHWR3.Method = "POST"
                    TargetHWR3.Proxy = Nothing
                    TargetHWR3.Headers.Add("Cache-Control", "no-cache,no-store")
                    TargetHWR3.Headers.Add("Pragma", "no-cache")
                    TargetHWR3.Timeout = 10000
                    TargetHWR3.ContentType = "application/json"
                    TargetHWR3.ContentLength = ByteData3.Length
                    Dim TargetReqStream3 As System.IO.Stream = TargetHWR3.GetRequestStream()
                    TargetReqStream3.Write(ByteData3, 0, ByteData3.Length)
                    TargetReqStream3.Close()
                    Using TargetWr3 = DirectCast(TargetHWR3.GetResponse, HttpWebResponse)
                        Dim TargetRc3 As HttpStatusCode = TargetWr3.StatusCode
                        If TargetRc3 = 200 Then 'OKの場合
                            Using TargetRStream3 As New StreamReader(TargetWr3.GetResponseStream, System.Text.Encoding.GetEncoding("euc-jp"))
                                BikouMessage = TargetRStream3.ReadToEnd
                                Log.LogFileWrite(MaskIpatLog(BikouMessage))
                                Dim resData3 = JsonConvert.DeserializeObject(Of Object)(BikouMessage)
                                If Not IsNothing(resData3) Then
                                    erc = resData3.item("erc").ToString()
                                    If erc = "000" Then

                                        ' The JSON values are strings. Assigning them to Integer
                                        ' fields relies on implicit conversion, so a non-numeric
                                        ' value throws InvalidCastException and ends in the outer
                                        ' Catch.
                                        ZandakaInfo.uketsukeSu = resData3.item("ukn").ToString()
                                        ZandakaInfo.konyuKin = resData3.item("dkn").ToString()
                                        ZandakaInfo.haraimodoshiKin = resData3.item("dhr").ToString()
                                        ZandakaInfo.konyuKinRuikei = resData3.item("rkn").ToString()
                                        ZandakaInfo.haraimodoshiKinRuikei = resData3.item("rhr").ToString()

                                        ' mzj packs two numbers: characters 1 to 5 become
                                        ' konyuKanoBetSu and characters 6 to 15 become
                                        ' konyuGendoKin. For mzj 001230000050000 the results are
                                        ' 123 and 50000. A value shorter than 6 characters gives
                                        ' an empty slice here, and its conversion fails.
                                        ZandakaInfo.konyuGendoKin = Mid(resData3.item("mzj").ToString(), 6, 10)
                                        ZandakaInfo.konyuKanoBetSu = Mid(resData3.item("mzj").ToString(), 1, 5)

                                    Else
                                        erm = resData3.item("erm").ToString()
                                        Html = "エラー発生(3):" & erc & erm
                                        Log.LogFileWrite(Html)
                                        Throw New BetException("4", Html)
                                    End If
                                Else
                                    Html = "エラー発生(3):jsonが取得できませんでした"
                                    Log.LogFileWrite(Html)
                                    Throw New BetException("4", Html)
                                End If
                            End Using
                        Else
                            Html = "エラー発生(3):200以外のステータスが返りました"
                            Log.LogFileWrite(Html)
                            Throw New BetException("4", Html)
                        End If
                    End Using
                    TargetHWR3.Abort()
                    _Lg.Tejun(4, "")
                    .Value += 1
                    Application.DoEvents()

                    ' Keeps the completed progress form on screen for one second before Using
                    ' closes it.
                    Call TimeWaitShori(1000)

                End With
            End Using

            ' Reached only after all three requests succeeded, so the log receives a struct filled
            ' from the reply.
            _Lg.ZandakaKekka(ZandakaInfo)

            Return ZandakaInfo

        Catch ex As Exception
            ' Records the failure, hands it to Program.ExceptionProcess and rethrows the original
            ' exception so that the caller still sees it.
            _Lg.Shippai(ex)

            Program.ExceptionProcess(ex, "IPAT", "ZandakaShori")
            Throw
        Finally
            ' Closes the log entry on both success and failure.
            _Lg.Owari()
        End Try
    End Function

    ''' <summary>
    ''' Same three requests as ZandakaShokai, but without a form, progress bar, log file or _Lg
    ''' entry. The second and third requests wait up to 20 seconds instead of 10, and every error
    ''' reaches the caller unchanged.
    ''' </summary>
    Public Function ZandakaShokai2(ByVal pLoginInfo As LoginInfoStruct) As ZandakaInfoStruct

        Try
            Dim ZandakaInfo As ZandakaInfoStruct
            ZandakaInfo.konyuKin = 0
            ZandakaInfo.haraimodoshiKin = 0
            ZandakaInfo.konyuKinRuikei = 0
            ZandakaInfo.haraimodoshiKinRuikei = 0
            ZandakaInfo.konyuGendoKin = 0
            ZandakaInfo.konyuKanoBetSu = 0
            Dim Html As String = ""

            Dim uh1 As String = ""
            Dim erc As String = ""
            Dim erm As String = ""
            Dim u As String = ""
            Dim nm As String = ""
            Dim mzj As String = ""
            Dim BikouMessage As String = ""
            Dim InData As String = ""

            'ログイン
            Dim ByteData As Byte() = System.Text.Encoding.GetEncoding("UTF-8").GetBytes(InData)

            Dim RequestUrl As String = "https://www.ipat.jra.go.jp/"
            Dim HWR As System.Net.HttpWebRequest = DirectCast(System.Net.HttpWebRequest.Create(RequestUrl), System.Net.HttpWebRequest)

            HWR.Method = "POST"
            HWR.Proxy = Nothing
            HWR.Headers.Add("Cache-Control", "no-cache,no-store")
            HWR.Headers.Add("Pragma", "no-cache")
            HWR.Timeout = 10000
            HWR.ContentType = "application/json"
            HWR.ContentLength = ByteData.Length
            Dim ReqStream As System.IO.Stream = HWR.GetRequestStream()
            ReqStream.Write(ByteData, 0, ByteData.Length)
            ReqStream.Close()
            Using Wr = DirectCast(HWR.GetResponse, HttpWebResponse)
                Dim rc As HttpStatusCode = Wr.StatusCode
                If rc = 200 Then 'OKの場合
                    Using RStream As New StreamReader(Wr.GetResponseStream, System.Text.Encoding.GetEncoding("euc-jp"))
                        BikouMessage = RStream.ReadToEnd

                        ' The same out-of-service check as in ZandakaShokai, thrown with code 4.
                        If IpatJikanGai(BikouMessage) Then Throw New BetException("4", MSG_LOGINERR_MSG)

                        Dim rgx As String = "<INPUT TYPE=HIDDEN NAME=uh VALUE=\x22(?<uh>.*?)\x22>"
                        Dim re As New Regex(rgx, RegexOptions.IgnoreCase)
                        Dim mc As Match = re.Match(BikouMessage)
                        If mc.Success Then
                            uh1 = mc.Groups("uh").Value
                        End If
                    End Using

                Else
                    Html = "エラー発生(1):200以外のステータスが返りました"
                    Throw New BetException("4", Html)
                End If
            End Using
            HWR.Abort()
            If uh1 = "" Then
                Html = "ログインに失敗しました。"
                Throw New BetException("4", Html)
            End If

            Dim InData2 As String = "reqid=1001&inetid=" & pLoginInfo.netId & "&uh=" & uh1 & "&u=" & pLoginInfo.kanyuNo & pLoginInfo.anshoNo & pLoginInfo.p_arsNo
            'ログイン
            Dim ByteData2 As Byte() = System.Text.Encoding.GetEncoding("UTF-8").GetBytes(InData2)

            Dim TargetWeb As String = "https://www.ipat.jra.go.jp/2017/pw_890_i.cgi"
            Dim TargetHWR As System.Net.HttpWebRequest = DirectCast(System.Net.HttpWebRequest.Create(TargetWeb), System.Net.HttpWebRequest)

            TargetHWR.Method = "POST"
            TargetHWR.Proxy = Nothing
            TargetHWR.Headers.Add("Cache-Control", "no-cache,no-store")
            TargetHWR.Headers.Add("Pragma", "no-cache")
            ' 20-second timeout for the login request, twice the value used by the form-based
            ' methods.
            TargetHWR.Timeout = 20000
            TargetHWR.ContentType = "application/json"
            TargetHWR.ContentLength = ByteData2.Length
            Dim TargetReqStream As System.IO.Stream = TargetHWR.GetRequestStream()
            TargetReqStream.Write(ByteData2, 0, ByteData2.Length)
            TargetReqStream.Close()
            Using TargetWr = DirectCast(TargetHWR.GetResponse, HttpWebResponse)
                Dim TargetRc As HttpStatusCode = TargetWr.StatusCode
                If TargetRc = 200 Then 'OKの場合
                    Using TargetRStream As New StreamReader(TargetWr.GetResponseStream, System.Text.Encoding.GetEncoding("euc-jp"))
                        BikouMessage = TargetRStream.ReadToEnd
                        Dim resData = JsonConvert.DeserializeObject(Of Object)(BikouMessage)
                        If Not IsNothing(resData) Then
                            erc = resData.item("erc").ToString()
                            If erc = "000" Then
                                u = resData.item("u").ToString()
                                nm = resData.item("nm").ToString()
                                mzj = resData.item("mzj").ToString()
                            Else
                                If erc = "002" Then
                                    Html = "INET-IDに誤りがあります｡"
                                    Throw New BetException("4", Html)
                                ElseIf erc = "022" Then
                                    Html = "加入者番号、暗証番号、P-ARS番号に誤りがあります｡"
                                    Throw New BetException("4", Html)
                                Else
                                    erm = resData.item("erm").ToString()
                                    Html = "エラー発生(2):" & erc & erm
                                    Throw New BetException("4", Html)
                                End If
                            End If
                        Else
                            Html = "エラー発生(2):jsonが取得できませんでした"
                            Throw New BetException("4", Html)
                        End If
                    End Using

                Else
                    Html = "エラー発生(2):200以外のステータスが返りました"
                    Throw New BetException("4", Html)
                End If
            End Using
            TargetHWR.Abort()

            Dim InData3 As String = "reqid=3001&inetid=" & pLoginInfo.netId & "&uh=" & uh1 & "&u=" & u & "&reqk=1"
            'ログイン
            Dim ByteData3 As Byte() = System.Text.Encoding.GetEncoding("UTF-8").GetBytes(InData3)

            Dim TargetWeb3 As String = "https://www.ipat.jra.go.jp/2017/pw_892_i.cgi"
            Dim TargetHWR3 As System.Net.HttpWebRequest = DirectCast(System.Net.HttpWebRequest.Create(TargetWeb3), System.Net.HttpWebRequest)

            TargetHWR3.Method = "POST"
            TargetHWR3.Proxy = Nothing
            TargetHWR3.Headers.Add("Cache-Control", "no-cache,no-store")
            TargetHWR3.Headers.Add("Pragma", "no-cache")
            TargetHWR3.Timeout = 20000
            TargetHWR3.ContentType = "application/json"
            TargetHWR3.ContentLength = ByteData3.Length
            Dim TargetReqStream3 As System.IO.Stream = TargetHWR3.GetRequestStream()
            TargetReqStream3.Write(ByteData3, 0, ByteData3.Length)
            TargetReqStream3.Close()
            Using TargetWr3 = DirectCast(TargetHWR3.GetResponse, HttpWebResponse)
                Dim TargetRc3 As HttpStatusCode = TargetWr3.StatusCode
                If TargetRc3 = 200 Then 'OKの場合
                    Using TargetRStream3 As New StreamReader(TargetWr3.GetResponseStream, System.Text.Encoding.GetEncoding("euc-jp"))
                        BikouMessage = TargetRStream3.ReadToEnd
                        Dim resData3 = JsonConvert.DeserializeObject(Of Object)(BikouMessage)
                        If Not IsNothing(resData3) Then
                            erc = resData3.item("erc").ToString()
                            If erc = "000" Then

                                ZandakaInfo.uketsukeSu = resData3.item("ukn").ToString()
                                ZandakaInfo.konyuKin = resData3.item("dkn").ToString()
                                ZandakaInfo.haraimodoshiKin = resData3.item("dhr").ToString()
                                ZandakaInfo.konyuKinRuikei = resData3.item("rkn").ToString()
                                ZandakaInfo.haraimodoshiKinRuikei = resData3.item("rhr").ToString()

                                ZandakaInfo.konyuGendoKin = Mid(resData3.item("mzj").ToString(), 6, 10)
                                ZandakaInfo.konyuKanoBetSu = Mid(resData3.item("mzj").ToString(), 1, 5)

                            Else
                                erm = resData3.item("erm").ToString()
                                Html = "エラー発生(3):" & erc & erm
                                Throw New BetException("4", Html)
                            End If
                        Else
                            Html = "エラー発生(3):jsonが取得できませんでした"
                            Throw New BetException("4", Html)
                        End If
                    End Using
                Else
                    Html = "エラー発生(3):200以外のステータスが返りました"
                    Throw New BetException("4", Html)
                End If
            End Using
            TargetHWR3.Abort()

            Return ZandakaInfo

        Catch ex As Exception
            Throw
        End Try
    End Function
    ''' <summary>
    ''' 入金処理
    ''' </summary>
    ''' <param name="pAppName">アプリ名</param>
    ''' <param name="pLoginInfo">ログイン情報</param>
    ''' <param name="pNyukinGaku">入金額</param>
    Public Sub NyukinShori(ByVal pAppName As String, ByVal pLoginInfo As LoginInfoStruct, ByVal pNyukinGaku As Integer, ByVal pMsgKbn As Integer)

        ' Deposits pNyukinGaku through the first browser: it logs in with LoginCom, opens the
        ' payment window, fills in the amount and the PIN, confirms, and checks the result page.
        ' The amount is formatted with thousands separators only for the log text.
        _Lg.Kaishi(pAppName,
           "入金",
           KeibaBetLog.TEJUN_NYUKIN,
           {pLoginInfo.netId,
           pLoginInfo.kanyuNo,
           pLoginInfo.anshoNo,
           pLoginInfo.p_arsNo},
            "IPAT 入金額" & pNyukinGaku.ToString("#,0") & "円")

        Try

            Using Frm As New Form
                Frm.StartPosition = FormStartPosition.CenterScreen
                Frm.Height = HEIGHT_FORM
                Frm.Width = WIDTH_FORM
                Frm.FormBorderStyle = FormBorderStyle.None
                Frm.MaximizeBox = False
                Frm.ShowIcon = False
                Frm.MinimizeBox = False
                Frm.ShowInTaskbar = False
                If _CompanyKbn = 1 Then
                    Frm.BackgroundImage = My.Resources.NyukinShori1
                ElseIf _CompanyKbn = 2 Then
                    Frm.BackgroundImage = My.Resources.NyukinShori2
                ElseIf _CompanyKbn = 3 Then
                    Frm.BackgroundImage = My.Resources.NyukinShori3
                ElseIf _CompanyKbn = 4 Then
                    Frm.BackgroundImage = My.Resources.NyukinShori4
                ElseIf _CompanyKbn = 5 Then
                    Frm.BackgroundImage = My.Resources.NyukinShori5
                ElseIf _CompanyKbn = 6 Then
                    Frm.BackgroundImage = My.Resources.NyukinShori6
                End If

                Frm.BackgroundImageLayout = ImageLayout.None
                Frm.Show()

                _Lg.Tejun(1, "")

                Dim Pb As New ProgressBar
                Frm.Controls.Add(Pb)
                Pb.Minimum = 0
                ' Maximum 8 equals the eight increments that follow in this block.
                Pb.Maximum = 8
                Pb.Top = TOP_PROGRESSBAR1
                Pb.Left = LEFT_PROGRESSBAR
                Pb.Width = WIDTH_PROGRESSBAR
                Pb.Height = HEIGHT_PROGRESSBAR
                With Pb
                    ' The first step is the browser login. Each of its up to seven element steps
                    ' can take about 43 seconds in the worst case because of its own retries.
                    .Value += 1

                    'ログイン
                    Call LoginCom(pLoginInfo)
                    _Lg.Tejun(2, "")
                    .Value += 1
                    '(入出金)
                    Dim Kaisu As Integer = 0
                    Do
                        Try
                            _Driver1Wait.Until(
                                     Function(condition As IWebDriver)
                                         Try
                                             ' The payment button is located by its ng-click
                                             ' attribute. Clicking it opens a second browser
                                             ' window, which the following wait expects.
                                             Dim Nyushukkin = _Driver1.FindElement(By.XPath("//button[@ng-click='vm.clickPayment()']"))
                                             If Nyushukkin.Displayed Then
                                                 If Nyushukkin.Enabled Then
                                                     Nyushukkin.Click()
                                                 Else
                                                     Throw New BetException("ERROR", "現在、入金できません")
                                                 End If
                                                 Return True
                                             Else
                                                 Return False
                                             End If
                                         Catch ex As BetException
                                             Throw ex
                                         Catch ex As OpenQA.Selenium.StaleElementReferenceException
                                             Return False
                                         Catch ex As OpenQA.Selenium.NoSuchElementException
                                             Return False
                                         End Try
                                     End Function)

                            Exit Do
                        Catch ex As BetException
                            Throw ex

                        Catch ex As Exception
                            If Kaisu < 3 Then
                                Kaisu += 1

                                _Lg.Saishi("入出金ボタン", Kaisu, ex)

                                Call WaitTime(1)
                            Else
                                Throw New BetException("ERROR", "Nyukin例外1:" & ex.Message)
                            End If
                        End Try
                    Loop

                    ' Waits up to 2000 ms for the second window, polling every 10 ms.
                    ' WindowHandles(1) is then taken as that new window.
                    Dim LimitDateTime = Now.AddMilliseconds(2000)

                    While _Driver1.WindowHandles.Count < 2

                        If Now > LimitDateTime Then
                            Throw New Exception("タイムアウトになりました。")
                        End If
                        System.Threading.Thread.Sleep(10)
                        Application.DoEvents()
                    End While

                    _Driver1.SwitchTo().Window(_Driver1.WindowHandles(1))

                    _Lg.Tejun(3, "")
                    .Value += 1
                    Kaisu = 0
                    Do
                        Try
                            _Driver1Wait.Until(
                                     Function(condition As IWebDriver)
                                         Try
                                             ' Matches any link whose text contains 入金指示.
                                             Dim NyukinShiji = _Driver1.FindElement(By.XPath("//a[contains(text(), '入金指示')]"))
                                             If NyukinShiji.Displayed Then
                                                 If NyukinShiji.Enabled Then
                                                     NyukinShiji.Click()
                                                 Else
                                                     Throw New BetException("ERROR", "現在、入金できません")
                                                 End If
                                                 Return True
                                             Else
                                                 Return False
                                             End If
                                         Catch ex As BetException
                                             Throw ex

                                         Catch ex As OpenQA.Selenium.StaleElementReferenceException
                                             Return False
                                         Catch ex As OpenQA.Selenium.NoSuchElementException
                                             Return False
                                         End Try
                                     End Function)
                            Exit Do
                        Catch ex As BetException
                            Throw ex

                        Catch ex As Exception
                            If Kaisu < 3 Then
                                Kaisu += 1
                                _Lg.Saishi("入金指示", Kaisu, ex)
                                Call WaitTime(1)
                            Else
                                Throw New BetException("ERROR", "Nyukin例外1:" & ex.Message)
                            End If
                        End Try
                    Loop

                    _Lg.Tejun(4, "")
                    .Value += 1

                    Kaisu = 0
                    Do
                        Try
                            _Driver1Wait.Until(
                                     Function(condition As IWebDriver)
                                         Try
                                             ' The amount field is used as soon as it is enabled,
                                             ' without the Displayed check of the other steps. The
                                             ' number is typed without separators; for example
                                             ' 10000 is sent as those five digits.
                                             Dim NyukinGaku = _Driver1.FindElement(By.Id("NYUKIN_ID"))
                                             If NyukinGaku.Enabled Then
                                                 NyukinGaku.SendKeys(pNyukinGaku.ToString)
                                             Else
                                                 Throw New BetException("ERROR", "入金額のセットに失敗しました")

                                             End If
                                             Return True
                                         Catch ex As BetException
                                             Throw ex
                                         Catch ex As OpenQA.Selenium.StaleElementReferenceException
                                             Return False
                                         Catch ex As OpenQA.Selenium.NoSuchElementException
                                             Return False
                                         End Try
                                     End Function)


                            Exit Do
                        Catch ex As BetException
                            Throw ex

                        Catch ex As Exception
                            If Kaisu < 3 Then
                                Kaisu += 1
                                _Lg.Saishi("入金額の入力", Kaisu, ex)
                                Call WaitTime(1)
                            Else
                                Throw New BetException("ERROR", "Nyukin例外1:" & ex.Message)
                            End If
                        End Try
                    Loop


                    _Lg.Tejun(5, "入金額" & pNyukinGaku.ToString("#,0") & "円")

                    .Value += 1
                    Kaisu = 0
                    Do
                        Try
                            _Driver1Wait.Until(
                                     Function(condition As IWebDriver)
                                         Try
                                             ' 次へ must match the link text exactly, unlike the
                                             ' contains() match used for 入金指示.
                                             Dim Tsugihe = _Driver1.FindElement(By.XPath("//a[text()='次へ']"))
                                             If Tsugihe.Displayed Then
                                                 If Tsugihe.Enabled Then
                                                     Tsugihe.Click()
                                                 Else
                                                     Throw New BetException("ERROR", "現在、入金できません")
                                                 End If
                                                 Return True
                                             Else
                                                 Return False
                                             End If

                                         Catch ex As BetException
                                             Throw ex

                                         Catch ex As OpenQA.Selenium.StaleElementReferenceException
                                             Return False
                                         Catch ex As OpenQA.Selenium.NoSuchElementException
                                             Return False
                                         End Try
                                     End Function)
                            Exit Do
                        Catch ex As BetException
                            Throw ex

                        Catch ex As Exception
                            If Kaisu < 3 Then
                                Kaisu += 1
                                _Lg.Saishi("次へ", Kaisu, ex)
                                Call WaitTime(1)
                            Else
                                Throw New BetException("ERROR", "Nyukin例外1:" & ex.Message)
                            End If
                        End Try
                    Loop


                    _Lg.Tejun(6, "")
                    .Value += 1
                    Kaisu = 0
                    Do
                        Try
                            _Driver1Wait.Until(
                                     Function(condition As IWebDriver)
                                         Try
                                             ' The PIN from the login info is typed again on the
                                             ' deposit screen, into the field with id
                                             ' PASS_WORD_ID.
                                             Dim PassWord = _Driver1.FindElement(By.Id("PASS_WORD_ID"))
                                             If PassWord.Enabled Then
                                                 PassWord.SendKeys(pLoginInfo.anshoNo)
                                             Else
                                                 Throw New BetException("ERROR", "暗証番号のセットに失敗しました")

                                             End If
                                             Return True
                                         Catch ex As BetException
                                             Throw ex
                                         Catch ex As OpenQA.Selenium.StaleElementReferenceException
                                             Return False
                                         Catch ex As OpenQA.Selenium.NoSuchElementException
                                             Return False
                                         End Try
                                     End Function)

                            Exit Do
                        Catch ex As BetException
                            Throw ex

                        Catch ex As Exception
                            If Kaisu < 3 Then
                                Kaisu += 1
                                _Lg.Saishi("暗証番号の入力", Kaisu, ex)
                                Call WaitTime(1)
                            Else
                                Throw New BetException("ERROR", "Nyukin例外1:" & ex.Message)
                            End If
                        End Try
                    Loop


                    Dim Message As String

                    Try

                        ' An alert that mentions 暗証番号 means the PIN was refused. No alert is the
                        ' normal case, and any other failure is rewrapped with code 4.
                        Message = _Driver1.SwitchTo().Alert.Text

                        If InStr(1, Message, "暗証番号", vbBinaryCompare) <> 0 Then
                            Throw New BetException("4", "暗証番号に誤りがあります")
                        End If

                    Catch ex As OpenQA.Selenium.NoAlertPresentException

                    Catch ex As Exception
                        Throw New BetException("4", ex.Message)
                    End Try

                    _Lg.Tejun(7, "")
                    .Value += 1
                    Kaisu = 0
                    Do
                        Try
                            _Driver1Wait.Until(
                                     Function(condition As IWebDriver)
                                         Try
                                             ' Pressing 実行 submits the deposit; the alert accepted
                                             ' below comes after this click.
                                             Dim JikkouBtn = _Driver1.FindElement(By.XPath("//a[text()='実行']"))
                                             If JikkouBtn.Displayed Then
                                                 If JikkouBtn.Enabled Then
                                                     JikkouBtn.Click()
                                                 Else
                                                     Throw New BetException("ERROR", "現在、入金できません")
                                                 End If
                                                 Return True
                                             Else
                                                 Return False
                                             End If

                                         Catch ex As BetException
                                             Throw ex

                                         Catch ex As OpenQA.Selenium.StaleElementReferenceException
                                             Return False
                                         Catch ex As OpenQA.Selenium.NoSuchElementException
                                             Return False
                                         End Try
                                     End Function)
                            Exit Do
                        Catch ex As BetException
                            Throw ex

                        Catch ex As Exception
                            If Kaisu < 3 Then
                                Kaisu += 1
                                _Lg.Saishi("実行ボタン", Kaisu, ex)
                                Call WaitTime(1)
                            Else
                                Throw New BetException("ERROR", "Nyukin例外1:" & ex.Message)
                            End If
                        End Try
                    Loop


                    _Lg.Tejun(8, "")
                    .Value += 1
                    ' Gives the confirmation alert one second to appear before it is accepted.
                    Call WaitTime(1)


                    Try
                        ' Unlike the earlier alert checks, a missing alert here counts as a
                        ' failure and becomes code 4.
                        _Driver1.SwitchTo().Alert().Accept()
                    Catch ex As OpenQA.Selenium.NoAlertPresentException
                        Throw New BetException("4", ex.Message)
                    Catch ex As Exception
                        Throw New BetException("4", ex.Message)
                    End Try

                    _Lg.Tejun(9, "")

                    ' The result page is checked for the same three connection and hours phrases
                    ' as the login page.
                    Message = _Driver1.PageSource

                    If InStr(Message, "ページを表示できません") > 0 Then
                        Throw New BetException("4", "サーバー接続エラー" & vbCr & "インターネット接続をお確かめください。")
                    End If
                    If InStr(Message, "取り消されたアクション") > 0 Then
                        Throw New BetException("4", "サーバー接続エラー" & vbCr & "インターネット接続をお確かめください。")
                    End If
                    If InStr(Message, "ただいまの時間は投票受付時間外です") > 0 Then
                        Throw New BetException("4", "ただいまの時間は投票受付時間外です")
                    End If

                    ' The page, the acceptance phrase and step number 10 go to the log. The
                    ' success box appears only when the phrase is found; a page without it returns
                    ' with neither a message nor an exception.
                    _Lg.UketsukeKekka(Message, "以下の内容で入金指示を受け付けました", "入金", 10)

                    If InStr(Message, "以下の内容で入金指示を受け付けました") > 0 Then
                        Call MessageBox.Show("入金処理依頼は正常に処理されました。残高照会でお確かめください。", "IPATCom", MessageBoxButtons.OK, MessageBoxIcon.Information)

                    End If

                    ' With exactly two windows, the payment window is closed first and then the
                    ' main one. The driver process keeps running until Driver1End.
                    If _Driver1.WindowHandles.Count = 2 Then
                        _Driver1.SwitchTo().Window(_Driver1.WindowHandles(1))
                        _Driver1.Close()

                        _Driver1.SwitchTo().Window(_Driver1.WindowHandles(0))
                        _Driver1.Close()
                    End If

                End With

            End Using

        Catch ex As Exception
            ' The failure is logged and rethrown; unlike ZandakaShokai, it is not passed to
            ' Program.ExceptionProcess.
            _Lg.Shippai(ex)

            Throw

        Finally
            _Lg.Owari()
        End Try

    End Sub

    ''' <summary>
    ''' 出金処理
    ''' </summary>
    ''' <param name="pAppName">アプリ名</param>
    ''' <param name="pLoginInfo">ログイン情報</param>
    Public Sub SeisanShori(ByVal pAppName As String, ByVal pLoginInfo As LoginInfoStruct, ByVal pMsgKbn As Integer)

        ' Sends a withdrawal instruction through the same browser route as NyukinShori, but no
        ' amount is entered. The route is login, payment window, 出金指示, PIN, 実行, confirmation alert
        ' and result page.
        _Lg.Kaishi(pAppName,
            "精算",
            KeibaBetLog.TEJUN_SEISAN,
            {pLoginInfo.netId,
            pLoginInfo.kanyuNo,
            pLoginInfo.anshoNo,
            pLoginInfo.p_arsNo},
            "IPAT 出金（精算）")

        Try
            Using Frm As New Form
                Frm.StartPosition = FormStartPosition.CenterScreen
                Frm.Height = HEIGHT_FORM
                Frm.Width = WIDTH_FORM
                Frm.FormBorderStyle = FormBorderStyle.None
                Frm.MaximizeBox = False
                Frm.ShowIcon = False
                Frm.MinimizeBox = False
                Frm.ShowInTaskbar = False
                If _CompanyKbn = 1 Then
                    Frm.BackgroundImage = My.Resources.SeisanShori1
                ElseIf _CompanyKbn = 2 Then
                    Frm.BackgroundImage = My.Resources.Seisanshori2
                ElseIf _CompanyKbn = 3 Then
                    Frm.BackgroundImage = My.Resources.SeisanShori3
                ElseIf _CompanyKbn = 4 Then
                    Frm.BackgroundImage = My.Resources.SeisanShori4
                ElseIf _CompanyKbn = 5 Then
                    Frm.BackgroundImage = My.Resources.SeisanShori5
                ElseIf _CompanyKbn = 6 Then
                    Frm.BackgroundImage = My.Resources.SeisanShori6
                End If
                Frm.BackgroundImageLayout = ImageLayout.None
                Frm.Show()


                _Lg.Tejun(1, "")

                Dim Pb As New ProgressBar
                Frm.Controls.Add(Pb)
                Pb.Minimum = 0
                ' Maximum 7 with six increments following, so the bar ends one unit short of full.
                Pb.Maximum = 7
                Pb.Top = TOP_PROGRESSBAR1
                Pb.Left = LEFT_PROGRESSBAR
                Pb.Width = WIDTH_PROGRESSBAR
                Pb.Height = HEIGHT_PROGRESSBAR
                With Pb
                    .Value += 1

                    'ログイン
                    Call LoginCom(pLoginInfo)

                    _Lg.Tejun(2, "")

                    .Value += 1

                    '(入出金)
                    Dim Kaisu As Integer = 0
                    Do
                        Try
                            _Driver1Wait.Until(
                                     Function(condition As IWebDriver)
                                         Try
                                             ' Same payment button as the deposit flow; a disabled
                                             ' button throws with the withdrawal message.
                                             Dim Nyushukkin = _Driver1.FindElement(By.XPath("//button[@ng-click='vm.clickPayment()']"))
                                             If Nyushukkin.Displayed Then
                                                 If Nyushukkin.Enabled Then
                                                     Nyushukkin.Click()
                                                 Else
                                                     Throw New BetException("ERROR", "現在、出金できません")
                                                 End If
                                                 Return True
                                             Else
                                                 Return False
                                             End If
                                         Catch ex As BetException
                                             Throw ex
                                         Catch ex As OpenQA.Selenium.StaleElementReferenceException
                                             Return False
                                         Catch ex As OpenQA.Selenium.NoSuchElementException
                                             Return False
                                         End Try
                                     End Function)

                            Exit Do
                        Catch ex As BetException
                            Throw ex

                        Catch ex As Exception
                            If Kaisu < 3 Then
                                Kaisu += 1

                                _Lg.Saishi("入出金ボタン", Kaisu, ex)

                                Call WaitTime(1)
                            Else
                                ' The Shukkinn例外 number tells which withdrawal step ran out of
                                ' retries, from 1 to 4.
                                Throw New BetException("ERROR", "Shukkinn例外1:" & ex.Message)
                            End If
                        End Try
                    Loop

                    ' Same 2000 ms wait for the payment window, after which WindowHandles(1) is
                    ' taken as that window.
                    Dim LimitDateTime = Now.AddMilliseconds(2000)

                    While _Driver1.WindowHandles.Count < 2

                        If Now > LimitDateTime Then
                            Throw New Exception("タイムアウトになりました。")
                        End If
                        System.Threading.Thread.Sleep(10)
                        Application.DoEvents()
                    End While

                    _Driver1.SwitchTo().Window(_Driver1.WindowHandles(1))

                    _Lg.Tejun(3, "")
                    .Value += 1
                    Kaisu = 0
                    Do
                        Try
                            _Driver1Wait.Until(
                                             Function(condition As IWebDriver)
                                                 Try
                                                     ' 出金指示 is matched by exact link text.
                                                     Dim Syukkinshijibtn = _Driver1.FindElement(By.XPath("//a[text()='出金指示']"))
                                                     If Syukkinshijibtn.Displayed Then
                                                         If Syukkinshijibtn.Enabled Then
                                                             Syukkinshijibtn.Click()
                                                         Else
                                                             Throw New BetException("ERROR", "現在、出金できません")
                                                         End If
                                                         Return True
                                                     Else
                                                         Return False
                                                     End If
                                                 Catch ex As BetException
                                                     Throw ex
                                                 Catch ex As OpenQA.Selenium.StaleElementReferenceException
                                                     Return False
                                                 Catch ex As OpenQA.Selenium.NoSuchElementException
                                                     Return False
                                                 End Try
                                             End Function)
                            Exit Do
                        Catch ex As BetException
                            Throw ex

                        Catch ex As Exception
                            If Kaisu < 3 Then
                                Kaisu += 1
                                _Lg.Saishi("出金指示", Kaisu, ex)
                                Call WaitTime(1)
                            Else
                                Throw New BetException("ERROR", "Shukkinn例外2:" & ex.Message)
                            End If
                        End Try
                    Loop


                    _Lg.Tejun(4, "")
                    .Value += 1
                    Kaisu = 0
                    Do
                        Try
                            _Driver1Wait.Until(
                                                 Function(condition As IWebDriver)
                                                     Try
                                                         ' The withdrawal PIN field is found by its name
                                                         ' PASS_WORD, while the deposit screen uses the id
                                                         ' PASS_WORD_ID. Like the amount field, it is checked
                                                         ' for Enabled only.
                                                         Dim PassWord = _Driver1.FindElement(By.Name("PASS_WORD"))
                                                         If PassWord.Enabled Then
                                                             PassWord.SendKeys(pLoginInfo.anshoNo)
                                                         Else
                                                             Throw New BetException("ERROR", "暗証番号のセットに失敗しました")
                                                         End If
                                                         Return True
                                                     Catch ex As BetException
                                                         Throw ex
                                                     Catch ex As OpenQA.Selenium.StaleElementReferenceException
                                                         Return False
                                                     Catch ex As OpenQA.Selenium.NoSuchElementException
                                                         Return False
                                                     End Try
                                                 End Function)
                            Exit Do
                        Catch ex As BetException
                            Throw ex

                        Catch ex As Exception
                            If Kaisu < 3 Then
                                Kaisu += 1
                                _Lg.Saishi("暗証番号の入力", Kaisu, ex)
                                Call WaitTime(1)
                            Else
                                Throw New BetException("ERROR", "Shukkinn例外3:" & ex.Message)
                            End If
                        End Try
                    Loop
                    Dim Message As String

                    Try

                        ' A PIN refusal appears as an alert mentioning 暗証番号, as in the deposit
                        ' flow; a missing alert means the PIN was taken.
                        Message = _Driver1.SwitchTo().Alert.Text

                        If InStr(1, Message, "暗証番号", vbBinaryCompare) <> 0 Then
                            Throw New BetException("4", "暗証番号に誤りがあります")
                        End If

                    Catch ex As OpenQA.Selenium.NoAlertPresentException

                    Catch ex As Exception
                        Throw New BetException("4", ex.Message)
                    End Try

                    _Lg.Tejun(5, "")
                    .Value += 1

                    Kaisu = 0

                    Do
                        Try
                            _Driver1Wait.Until(
                                            Function(condition As IWebDriver)
                                                Try
                                                    ' 実行 submits the withdrawal; the confirmation alert
                                                    ' accepted below follows this click.
                                                    Dim JikkouBtn2 = _Driver1.FindElement(By.XPath("//a[text()='実行']"))
                                                    If JikkouBtn2.Displayed Then
                                                        If JikkouBtn2.Enabled Then
                                                            JikkouBtn2.Click()
                                                        Else
                                                            Throw New BetException("ERROR", "現在、出金できません")
                                                        End If
                                                        Return True
                                                    Else
                                                        Return False
                                                    End If
                                                Catch ex As BetException
                                                    Throw ex

                                                Catch ex As OpenQA.Selenium.StaleElementReferenceException
                                                    Return False
                                                Catch ex As OpenQA.Selenium.NoSuchElementException
                                                    Return False
                                                End Try
                                            End Function)
                            Exit Do
                        Catch ex As BetException
                            Throw ex

                        Catch ex As Exception
                            If Kaisu < 3 Then
                                Kaisu += 1
                                _Lg.Saishi("実行ボタン", Kaisu, ex)
                                Call WaitTime(1)
                            Else
                                Throw New BetException("ERROR", "Shukkinn例外4:" & ex.Message)
                            End If
                        End Try
                    Loop


                    _Lg.Tejun(6, "")
                    .Value += 1
                    Call WaitTime(1)

                    Try
                        ' A missing confirmation alert fails with code 4.
                        _Driver1.SwitchTo().Alert().Accept()
                    Catch ex As OpenQA.Selenium.NoAlertPresentException
                        Throw New BetException("4", ex.Message)
                    Catch ex As Exception
                        Throw New BetException("4", ex.Message)
                    End Try

                    _Lg.Tejun(7, "")
                    Message = _Driver1.PageSource

                    If InStr(Message, "ページを表示できません") > 0 Then
                        Throw New BetException("4", "サーバー接続エラー" & vbCr & "インターネット接続をお確かめください。")
                    End If
                    If InStr(Message, "取り消されたアクション") > 0 Then
                        Throw New BetException("4", "サーバー接続エラー" & vbCr & "インターネット接続をお確かめください。")
                    End If
                    If InStr(Message, "ただいまの時間は投票受付時間外です") > 0 Then
                        Throw New BetException("4", "ただいまの時間は投票受付時間外です")
                    End If

                    ' Step number 8 and the acceptance phrase go to the log. The success box
                    ' depends on that phrase being in the page.
                    _Lg.UketsukeKekka(Message, "以下の内容で出金指示を受け付けました", "出金", 8)

                    If InStr(Message, "以下の内容で出金指示を受け付けました") > 0 Then
                        Call MessageBox.Show("出金指示は正常に処理されました。残高照会でお確かめください。", "IPATCom", MessageBoxButtons.OK, MessageBoxIcon.Information)
                    End If


                    ' Both windows are closed when exactly two exist; the driver process keeps
                    ' running.
                    If _Driver1.WindowHandles.Count = 2 Then
                        _Driver1.SwitchTo().Window(_Driver1.WindowHandles(1))
                        _Driver1.Close()

                        _Driver1.SwitchTo().Window(_Driver1.WindowHandles(0))
                        _Driver1.Close()
                    End If

                End With
            End Using

        Catch ex As Exception
            _Lg.Shippai(ex)

            Throw
        Finally
            _Lg.Owari()
        End Try
    End Sub

    ''' <summary>
    ''' Returns how many points one bet row expands to, from kachishiki, system and the flag strings
    ''' kaimeKumi1 to kaimeKumi3, where "1" at position i marks number i. Positions past the end of
    ''' a string count as unset. TohyoShori multiplies the result by konyuKin to get konyuKinTotal.
    ''' </summary>
    Public Function GetTensu(ByVal pKaime As KaimeCom.KaimeStruct) As Integer
        Dim Kaijyou As Integer = 0
        Dim bc As Integer = 0
        Dim c As Integer = 0
        Dim db As Integer = 0
        Dim d As Integer = 0
        Dim dc As Integer = 0
        Dim m As Integer = 0
        Dim ni As Integer = 0
        Dim nic As Integer = 0
        Dim e As Integer = 0
        Dim ninc As Integer = 0
        Dim ca As Integer = 0
        Dim cb As Integer = 0
        Dim cc As Integer = 0
        Dim dp As Integer = 0
        Dim dq As Integer = 0
        Dim dr As Integer = 0
        Dim ds As Integer = 0
        Dim ans As Integer = 0
        Dim IdengakuSu As Integer = 0

        ' Kinds 1 and 2 always give a single point, whatever system holds.
        If pKaime.kachishiki = 1 OrElse pKaime.kachishiki = 2 Then
            ans = 1
        ElseIf pKaime.kachishiki = 3 Then '枠連
            ' Kind 3 reads only the first 8 positions of each string. System 0 is one point.
            If pKaime.system = 0 Then
                ans = 1
            ElseIf pKaime.system = 1 Then ' 流し
                For i As Integer = 1 To 8
                    If Mid(pKaime.kaimeKumi1, i, 1) = "1" Then
                        dp = dp + 1
                    End If

                    If Mid(pKaime.kaimeKumi2, i, 1) = "1" Then
                        dq = dq + 1
                    End If

                    If Mid(pKaime.kaimeKumi1, i, 1) = "1" AndAlso Mid(pKaime.kaimeKumi2, i, 1) = "1" Then
                        ds = ds + 1
                    End If

                    If Mid(pKaime.kaimeKumi1, i, 1) = "1" AndAlso Mid(pKaime.kaimeKumi2, i, 1) = "1" Then
                        dr = dr + 1
                    End If
                Next

                ' dp and dq count the flags in the first and second strings, and ds and dr both
                ' count the positions flagged in both. Trace: kumi1 11000000 and kumi2 01100000
                ' give dp 2, dq 2, ds 1, dr 1, so 4 - 1 - 0 + 1 = 4.
                ans = (dp * dq) - ds - ((ds * (ds - 1)) / 2) + dr

            ElseIf pKaime.system = 2 Then ' Ｂ
                IdengakuSu = 0
                For i As Integer = 1 To 8
                    If Mid(pKaime.kaimeKumi1, i, 1) = "1" Then
                        IdengakuSu = IdengakuSu + 1
                    End If
                Next
                ' n flags in kumi1 give n(n-1)/2 pairs, so 4 flags give 6.
                ans = (IdengakuSu * (IdengakuSu - 1)) / 2
            ElseIf pKaime.system = 3 Then 'ボックス
                IdengakuSu = 0
                For i As Integer = 1 To 8
                    If Mid(pKaime.kaimeKumi3, i, 1) = "1" Then
                        IdengakuSu = IdengakuSu + 1
                    End If
                Next

                ' Counts the kumi3 flags directly, so 3 flags give 3.
                ans = IdengakuSu

            End If
        Else
            ' Every kind other than 1 to 3 uses all 18 positions; system 0 is one point.
            If pKaime.system = 0 Then
                ans = 1
            ElseIf pKaime.system = 1 Then
                If pKaime.kaimeKumi3 = "" Then
                    ' pKaime is a ByVal structure copy, so filling an empty kumi3 with zeros here
                    ' does not change the caller's row.
                    pKaime.kaimeKumi3 = "000000000000000000"
                End If
                c = 0
                db = 0
                d = 0
                dc = 0
                m = 0
                ni = 0
                nic = 0

                ' Counts over 18 positions: c, db and d for each single string; dc, ni and m for
                ' the pairs kumi1-kumi2, kumi1-kumi3 and kumi2-kumi3; nic for positions flagged in
                ' all three.
                For i As Integer = 1 To 18

                    If Mid(pKaime.kaimeKumi1, i, 1) = "1" Then
                        c = c + 1
                    End If

                    If Mid(pKaime.kaimeKumi2, i, 1) = "1" Then
                        db = db + 1
                    End If

                    If Mid(pKaime.kaimeKumi3, i, 1) = "1" Then
                        d = d + 1
                    End If

                    If Mid(pKaime.kaimeKumi2, i, 1) = "1" AndAlso Mid(pKaime.kaimeKumi3, i, 1) = "1" Then
                        m = m + 1
                    End If

                    If Mid(pKaime.kaimeKumi1, i, 1) = "1" AndAlso Mid(pKaime.kaimeKumi3, i, 1) = "1" Then
                        ni = ni + 1
                    End If

                    If Mid(pKaime.kaimeKumi1, i, 1) = "1" AndAlso Mid(pKaime.kaimeKumi2, i, 1) = "1" Then
                        dc = dc + 1
                    End If

                    If Mid(pKaime.kaimeKumi1, i, 1) = "1" AndAlso Mid(pKaime.kaimeKumi2, i, 1) = "1" AndAlso Mid(pKaime.kaimeKumi3, i, 1) = "1" Then
                        nic = nic + 1
                    End If

                Next
                ' Inclusion-exclusion turns the overlap counts into seven disjoint groups. They
                ' are: Kaijyou only in kumi1; bc only in kumi2; cb only in kumi3; e in kumi1 and
                ' kumi2 only; ca in kumi2 and kumi3 only; cc in kumi1 and kumi3 only; ninc in all
                ' three. Example: c 2, dc 1, ni 0, nic 0 give Kaijyou 1.
                Kaijyou = c - dc - ni + nic
                bc = db - dc - m + nic
                cb = d - m - ni + nic
                e = dc - nic
                ca = m - nic
                cc = ni - nic
                ninc = nic

                If pKaime.kachishiki = 4 OrElse pKaime.kachishiki = 5 Then ' 馬単・2車単
                    ' Trace: kumi1 {1, 2} and kumi2 {2, 3} give c 2, db 2, dc 1, so 4 - 1 - 0 = 3.
                    ' The / operator yields a Double, which is converted back to Integer on
                    ' assignment.
                    ans = (c * db) - dc - ((dc * (dc - 1)) / 2)
                ElseIf pKaime.kachishiki = 6 Then 'ワイド
                    ' Trace with the same strings: 2 * 2 - 1 = 3.
                    ans = (c * db) - dc

                ElseIf pKaime.kachishiki = 7 Then '三連複
                    ' Sums the three-number groups over the seven disjoint counts; each halved or
                    ' sixth term is a whole number. Trace: kumi1 {1}, kumi2 {2} and kumi3 {3, 4,
                    ' 5} give Kaijyou 1, bc 1, cb 3 and zero for the rest. Only the first product
                    ' survives: 1 * (1 * 3) = 3.
                    ans = Kaijyou * ((e + bc) * (ca + cb + cc + ninc) + ca * (cb + cc) + ninc * (ca + cb + cc) + ca * (ca - 1) / 2 + ninc * (ninc - 1) / 2) + e * (bc * (ca + cb + cc + ninc) + ca * (cb + cc + ninc) + ninc * (cb + cc) + ca * (ca - 1) / 2 + ninc * (ninc - 1) / 2) + e * (e - 1) / 2 * (ca + cb + cc + ninc) + cc * (bc * (ca + cb + ninc) + ca * (cb + ninc) + cb * (e + ninc) + ca * (ca - 1) / 2 + ninc * (ninc - 1) / 2) + cc * (cc - 1) / 2 * (e + bc + ca + ninc) + ninc * (bc * (ca + cb) + ca * cb + ca * (ca - 1) / 2) + ninc * (ninc - 1) / 2 * (bc + ca + cb) + ninc * (ninc - 1) * (ninc - 2) / 6
                ElseIf pKaime.kachishiki = 8 Then '三連単
                    ' Trace: kumi1 {1, 2}, kumi2 {1, 2} and kumi3 {1, 2, 3} give c 2, db 2, d 3,
                    ' dc 2, ni 2, m 2, nic 2, so 12 - (6 + 4 + 4) + 4 = 2.
                    ans = c * db * d - (d * dc + db * ni + c * m) + nic * 2
                End If
            ElseIf pKaime.system = 2 Then
                ' System 2 uses only kumi1. With n flags, kinds 4 and 5 give n(n-1)/2, kind 6
                ' gives n(n-1), kind 7 gives n(n-1)(n-2)/6 and kind 8 gives n(n-1)(n-2). For n 4
                ' these are 6, 12, 4 and 24.
                IdengakuSu = 0
                For i As Integer = 1 To 18
                    If Mid(pKaime.kaimeKumi1, i, 1) = "1" Then
                        IdengakuSu = IdengakuSu + 1
                    End If
                Next

                If pKaime.kachishiki = 4 OrElse pKaime.kachishiki = 5 Then '馬単・2車単
                    ans = (IdengakuSu * (IdengakuSu - 1)) / 2
                ElseIf pKaime.kachishiki = 6 Then 'ワイド
                    ans = (IdengakuSu * (IdengakuSu - 1))
                ElseIf pKaime.kachishiki = 7 Then '三連複
                    ans = (IdengakuSu * (IdengakuSu - 1) * (IdengakuSu - 2)) / 6
                ElseIf pKaime.kachishiki = 8 Then '三連単
                    ans = (IdengakuSu * (IdengakuSu - 1) * (IdengakuSu - 2))
                End If
            ElseIf pKaime.system = 3 OrElse
                pKaime.system = 4 OrElse
                pKaime.system = 5 OrElse
                pKaime.system = 6 OrElse
                pKaime.system = 7 OrElse
                pKaime.system = 8 Then 'ボックス
                ' Systems 3 to 8 start from the flag count n of kumi3. Any kind and system pair
                ' not matched below leaves the result at 0.
                IdengakuSu = 0
                For i As Integer = 1 To 18
                    If Mid(pKaime.kaimeKumi3, i, 1) = "1" Then
                        IdengakuSu = IdengakuSu + 1
                    End If
                Next

                ' Kind 6 with system 3 or 4 gives n points, doubled when multiFlg is 1.
                If pKaime.kachishiki = 6 AndAlso pKaime.system = 3 Then 'ワイドボックス
                    If pKaime.multiFlg = 1 Then
                        ans = IdengakuSu * 2
                    Else
                        ans = IdengakuSu
                    End If
                ElseIf pKaime.kachishiki = 6 AndAlso pKaime.system = 4 Then 'ワイドボックス
                    If pKaime.multiFlg = 1 Then
                        ans = IdengakuSu * 2
                    Else
                        ans = IdengakuSu
                    End If
                ElseIf pKaime.kachishiki = 8 _
               AndAlso (pKaime.system = 3 OrElse pKaime.system = 4 OrElse pKaime.system = 5) Then '３連単ボックス
                    ' Kind 8 with systems 3 to 5 gives n(n-1), tripled with multiFlg 1; n 3 gives
                    ' 6, or 18.
                    ans = (IdengakuSu * (IdengakuSu - 1))
                    If pKaime.multiFlg = 1 Then
                        ans = ans * 3
                    End If
                ElseIf pKaime.kachishiki = 8 _
                    AndAlso (pKaime.system = 6 OrElse pKaime.system = 7 OrElse pKaime.system = 8) Then 'フォーメーション

                    ' Kind 8 with systems 6 to 8 takes n as the count, multiplied by 6 with
                    ' multiFlg 1.
                    ans = IdengakuSu
                    If pKaime.multiFlg = 1 Then
                        ans = ans * 6
                    End If
                ElseIf pKaime.kachishiki = 7 AndAlso pKaime.system = 3 Then '三連複流し
                    '流し
                    Dim Keisuu As Integer = 0
                    ' Kind 7 with system 3 counts, for each flag i in kumi1, the kumi3 flags at
                    ' other positions. It needs exactly one kumi1 flag; N counted flags then give
                    ' N(N-1)/2. Trace: kumi1 {1} and kumi3 {1, 2, 3, 4, 5} count 4, because
                    ' position 1 is skipped, giving 6. Two or more kumi1 flags give 0.
                    IdengakuSu = 0
                    For i As Integer = 1 To 18
                        If Mid(pKaime.kaimeKumi1, i, 1) = "1" Then
                            Keisuu = Keisuu + 1
                            For j As Integer = 1 To 18
                                If Not i = j Then
                                    If Mid(pKaime.kaimeKumi3, j, 1) = "1" Then
                                        IdengakuSu = IdengakuSu + 1
                                    End If
                                End If
                            Next

                        End If
                    Next
                    If Keisuu = 1 Then
                        ans = ((IdengakuSu * (IdengakuSu - 1)) / 2)
                    Else
                        ans = 0
                    End If
                ElseIf pKaime.kachishiki = 7 AndAlso pKaime.system = 6 Then
                    'フォーメーション
                    IdengakuSu = 0
                    ' Kind 7 with system 6 takes the number of kumi3 flags as the point count.
                    For i As Integer = 1 To 18
                        If Mid(pKaime.kaimeKumi3, i, 1) = "1" Then
                            IdengakuSu = IdengakuSu + 1
                        End If
                    Next
                    ans = IdengakuSu

                ElseIf (pKaime.kachishiki = 4 OrElse pKaime.kachishiki = 5) AndAlso pKaime.system = 3 Then '馬単・2車単流し
                    '流し
                    Dim Keisuu As Integer = 0
                    ' Kinds 4 and 5 with system 3 count the kumi3 flags other than the single
                    ' kumi1 flag. kumi1 {1} with kumi3 {2, 3, 4} gives 3; no kumi1 flag, or
                    ' several, gives 0.
                    ans = 0
                    For i As Integer = 1 To 18
                        If Mid(pKaime.kaimeKumi1, i, 1) = "1" Then
                            Keisuu = Keisuu + 1
                            For j As Integer = 1 To 18
                                If Not i = j Then
                                    If Mid(pKaime.kaimeKumi3, j, 1) = "1" Then
                                        ans = ans + 1
                                    End If
                                End If
                            Next

                        End If
                    Next
                    If Keisuu <> 1 Then
                        ans = 0
                    End If

                End If
            End If
        End If
        Return ans

    End Function

    ''' <summary>
    ''' 投票処理
    ''' </summary>
    ''' <param name="pAppName">アプリ名</param>
    ''' <param name="pLoginInfo">ログイン情報</param>
    ''' <param name="pKaisaibi">開催日</param>
    ''' <param name="pKaijyoNo">開催地</param>
    ''' <param name="pRaceNo">レース番号</param>
    ''' <param name="pYobiCd">未使用パラメータ</param>
    ''' <param name="pKaime">買目</param>
    ''' <param name="pStopOverFlg">見送りフラグ</param>
    Public Sub TohyoShori(ByVal pAppName As String, ByVal pLoginInfo As LoginInfoStruct, ByVal pKaisaibi As String, ByVal pKaijyoNo As String, ByVal pRaceNo As String, ByVal pYobiCd As String, ByRef pKaime() As KaimeCom.KaimeStruct, ByVal pStopOverFlg As Integer)

        ' Validates the bet rows, works out each row's total, then logs in over HTTP and sends the
        ' rows in batches of _MaxBetMeisaiSu slots, marking accepted rows with tohyoFlg 1. pKaime
        ' is 1-based: index 0 is never read and UBound is the row count. It is passed ByRef, so
        ' the konyuKinTotal and tohyoFlg values written here reach the caller even when an
        ' exception follows.
        Try
            Dim Kekka As String = ""
            Dim Log As New LogCom(pAppName)

            ' The entry names the race through _Lg.TohyoBasho and adds 半自動 for stop-over calls.
            _Lg.Kaishi(pAppName,
                  "投票",
                  KeibaBetLog.TEJUN_IPAT_TOHYO,
                  {pLoginInfo.netId,
                  pLoginInfo.kanyuNo,
                  pLoginInfo.anshoNo,
                  pLoginInfo.p_arsNo},
                  "IPAT " & _Lg.TohyoBasho(pKaisaibi, pKaijyoNo, pRaceNo, pKaime) & If(pStopOverFlg = 1, " 半自動", ""))

            Log.LogFileWrite("開催日：" & pKaisaibi)
            Log.LogFileWrite("競馬場：" & pKaijyoNo & ":" & KeibaInfo.GetKaijyoName(pKaijyoNo))
            Log.LogFileWrite("レース：" & pRaceNo & "R")

            ' The dates are compared as text, which follows date order only for 8-digit yyyyMMdd
            ' values; today's date passes.
            If pKaisaibi < Now.ToString("yyyyMMdd") Then
                Kekka = "過去の開催日は投票できません。"
                Log.LogFileWrite(Kekka)
                Throw New BetException("4", Kekka)
            End If

            Log.LogFileWrite("買目のチェック開始")
            Dim ir As Integer

            ' Checks every row's kind and system pair before anything is sent. Kinds 1 and 2 allow
            ' system 0; 3, 4 and 5 allow 0 to 3; 6 allows 0 to 4; 7 allows 0 to 3 and 6; 8 allows
            ' 0 to 8. Kinds outside 1 to 8 match no Case and pass.
            For ir = 1 To UBound(pKaime)
                Select Case pKaime(ir).kachishiki

                    Case 1, 2
                        If pKaime(ir).system = 0 Then
                        Else
                            Kekka = "買目の投票方式が対応していません。"
                            Throw New BetException("4", "投票は以下の理由により失敗しました。" & vbCrLf & Kekka)
                        End If
                    Case 3
                        If pKaime(ir).system = 0 _
                            OrElse pKaime(ir).system = 1 _
                            OrElse pKaime(ir).system = 2 _
                            OrElse pKaime(ir).system = 3 _
                            Then
                        Else
                            Kekka = "買目の投票方式が対応していません。"
                            Throw New BetException("4", "投票は以下の理由により失敗しました。" & vbCrLf & Kekka)
                        End If
                    Case 4, 5
                        If pKaime(ir).system = 0 _
                            OrElse pKaime(ir).system = 1 _
                            OrElse pKaime(ir).system = 2 _
                            OrElse pKaime(ir).system = 3 _
                            Then
                        Else
                            Kekka = "買目の投票方式が対応していません。"
                            Throw New BetException("4", "投票は以下の理由により失敗しました。" & vbCrLf & Kekka)
                        End If
                    Case 6
                        If pKaime(ir).system = 0 _
                            OrElse pKaime(ir).system = 1 _
                            OrElse pKaime(ir).system = 2 _
                            OrElse pKaime(ir).system = 3 _
                            OrElse pKaime(ir).system = 4 _
                            Then
                        Else
                            Kekka = "買目の投票方式が対応していません。"
                            Throw New BetException("4", "投票は以下の理由により失敗しました。" & vbCrLf & Kekka)
                        End If

                    Case 7
                        If pKaime(ir).system = 0 _
                               OrElse pKaime(ir).system = 1 _
                               OrElse pKaime(ir).system = 2 _
                               OrElse pKaime(ir).system = 3 _
                               OrElse pKaime(ir).system = 6 _
                               Then
                        Else
                            Kekka = "買目の投票方式が対応していません。"
                            Throw New BetException("4", "投票は以下の理由により失敗しました。" & vbCrLf & Kekka)
                        End If

                    Case 8
                        If pKaime(ir).system = 0 _
                            OrElse pKaime(ir).system = 1 _
                            OrElse pKaime(ir).system = 2 _
                            OrElse pKaime(ir).system = 3 _
                            OrElse pKaime(ir).system = 4 _
                            OrElse pKaime(ir).system = 5 _
                            OrElse pKaime(ir).system = 6 _
                            OrElse pKaime(ir).system = 7 _
                            OrElse pKaime(ir).system = 8 _
                            Then
                        Else
                            Kekka = "買目の投票方式が対応していません。"
                            Throw New BetException("4", "投票は以下の理由により失敗しました。" & vbCrLf & Kekka)
                        End If

                End Select
            Next

            Dim Tensuu As Integer = 0

            For ir = 1 To UBound(pKaime)
                ' Trace: a row with konyuKin 100 whose GetTensu is 6 gets konyuKinTotal 600,
                ' written back into the caller's array.
                Tensuu = GetTensu(pKaime(ir))

                '購入金額の合計
                pKaime(ir).konyuKinTotal = pKaime(ir).konyuKin * Tensuu
            Next

            ' Logs each row with its computed total before the limit checks, so rejected calls
            ' still show the amounts.
            For ir = 1 To UBound(pKaime)
                Log.LogFileWrite(ir.ToString &
                    ":勝式＝" & pKaime(ir).kachishiki.ToString & ":" & KeibaInfo.GetKachishikiCompactMoji(pKaime(ir).kachishiki) &
                    "、システム＝" & pKaime(ir).system.ToString &
                    "、買目＝" & pKaime(ir).kaime &
                    "、買目組１＝" & pKaime(ir).kaimeKumi1 &
                    "、買目組２＝" & pKaime(ir).kaimeKumi2 &
                    "、買目組３＝" & pKaime(ir).kaimeKumi3 &
                    "、金額＝" & pKaime(ir).konyuKin &
                    "、金額合計＝" & pKaime(ir).konyuKinTotal)
            Next

            Dim Total As Long = 0
            Dim TohyoSu As Integer = 0
            For ir = 1 To UBound(pKaime)
                ' Rows with no amount or no combinations are skipped, not rejected. konyuKin is
                ' capped per point, and Total sums konyuKinTotal, the amount of each row.
                If pKaime(ir).konyuKin = 0 OrElse pKaime(ir).konyuKinTotal = 0 Then
                    Log.LogFileWrite("購入金額が０円のため読み飛ばします：" & pKaime(ir).kaime)
                Else
                    ' Trace: a konyuKin of 1000000 exceeds 999900 and rejects the whole call
                    ' before anything is sent.
                    If pKaime(ir).konyuKin > _MaxBetKingaku Then
                        Kekka = "買目の中に" & _MaxBetKingaku.ToString & "円より金額が大きい買目があります。"
                        Log.LogFileWrite(Kekka)
                        Throw New BetException("4", Kekka)
                    End If
                    TohyoSu += 1
                    Total += pKaime(ir).konyuKinTotal
                End If
            Next

            ' Also reached for an array that holds only index 0, because the loop above then never
            ' runs.
            If TohyoSu = 0 Then
                Kekka = "買目の購入金額が全て０円です。"
                Log.LogFileWrite(Kekka)
                Throw New BetException("4", Kekka)
            End If
            ' Trace: three rows with totals 400000, 400000 and 300000 sum to 1100000 and are
            ' rejected, while a sum of exactly 1000000 passes.
            If Total > _MaxBetTotalKingaku Then
                Kekka = "合計金額が" & _MaxBetTotalKingaku & "円を超えています。"
                Log.LogFileWrite(Kekka)
                Throw New BetException("4", Kekka)
            End If
            Log.LogFileWrite("買目のチェック終了")
            _Lg.Tejun(1, _Lg.TohyoNaiyo(pKaime))

            ' With pStopOverFlg 1 the rows are validated and logged but nothing is sent. Return
            ' still runs the Finally that closes the log entry, and tohyoFlg stays as the caller
            ' passed it.
            If pStopOverFlg = 1 Then
                _Lg.Kekka("見送り 半自動のため送信しない")
                Return
            End If

            Using Frm As New Form

                Frm.StartPosition = FormStartPosition.CenterScreen
                Frm.Height = HEIGHT_FORM
                Frm.Width = WIDTH_FORM
                Frm.FormBorderStyle = FormBorderStyle.None
                Frm.MaximizeBox = False
                If _CompanyKbn = 1 Then
                    Frm.BackgroundImage = My.Resources.TohyoShori1
                ElseIf _CompanyKbn = 2 Then
                    Frm.BackgroundImage = My.Resources.TohyoShori2
                ElseIf _CompanyKbn = 3 Then
                    Frm.BackgroundImage = My.Resources.TohyoShori3
                ElseIf _CompanyKbn = 4 Then
                    Frm.BackgroundImage = My.Resources.TohyoShori4
                ElseIf _CompanyKbn = 5 Then
                    Frm.BackgroundImage = My.Resources.TohyoShori5
                ElseIf _CompanyKbn = 6 Then
                    Frm.BackgroundImage = My.Resources.TohyoShori6
                End If
                Frm.BackgroundImageLayout = ImageLayout.None
                Frm.ShowIcon = False
                Frm.MinimizeBox = False
                Frm.ShowInTaskbar = False
                Frm.Show()

                _Lg.Tejun(2, "")

                Dim Pb As New ProgressBar
                Frm.Controls.Add(Pb)
                Pb.Top = TOP_PROGRESSBAR1
                Pb.Left = LEFT_PROGRESSBAR
                Pb.Width = WIDTH_PROGRESSBAR
                Pb.Height = HEIGHT_PROGRESSBAR
                Pb.Minimum = 0
                ' Maximum 6 equals the six increments in this block.
                Pb.Maximum = 6
                With Pb
                    .Value += 1
                    Application.DoEvents()
                    .Value += 1
                    Application.DoEvents()

                    Dim jikan As String

                    Dim hkm As Integer
                    Dim hk As Integer

                    Dim tky As Integer
                    If UBound(pKaime) = 0 Then
                        Throw New Exception("購入する買目がありません。")
                    End If

                    jikan = Now.ToString("yyyyMMddHHmmss")

                    ' Three 18-entry tables indexed from 1. Each entry is a hexadecimal string
                    ' that is parsed with NumberStyles.HexNumber and added to hkmKin1. Table a is
                    ' indexed by the first selected number, b by the second and C by the third;
                    ' index 0 is never set.
                    Dim a(18) As String
                    Dim b(18) As String
                    Dim C(18) As String


                    a(1) = "80000000000000"
                    a(2) = "40000000000000"
                    a(3) = "20000000000000"
                    a(4) = "10000000000000"
                    a(5) = "8000000000000"
                    a(6) = "4000000000000"
                    a(7) = "2000000000000"
                    a(8) = "1000000000000"
                    a(9) = "800000000000"
                    a(10) = "400000000000"
                    a(11) = "200000000000"
                    a(12) = "100000000000"
                    a(13) = "80000000000"
                    a(14) = "40000000000"
                    a(15) = "20000000000"
                    a(16) = "10000000000"
                    a(17) = "8000000000"
                    a(18) = "4000000000"

                    b(1) = "2000000000"
                    b(2) = "1000000000"
                    b(3) = "800000000"
                    b(4) = "400000000"
                    b(5) = "200000000"
                    b(6) = "100000000"
                    b(7) = "80000000"
                    b(8) = "40000000"
                    b(9) = "20000000"
                    b(10) = "10000000"
                    b(11) = "8000000"
                    b(12) = "4000000"
                    b(13) = "2000000"
                    b(14) = "1000000"
                    b(15) = "800000"
                    b(16) = "400000"
                    b(17) = "200000"
                    b(18) = "100000"

                    C(1) = "80000"
                    C(2) = "40000"
                    C(3) = "20000"
                    C(4) = "10000"
                    C(5) = "8000"
                    C(6) = "4000"
                    C(7) = "2000"
                    C(8) = "1000"
                    C(9) = "800"
                    C(10) = "400"
                    C(11) = "200"
                    C(12) = "100"
                    C(13) = "80"
                    C(14) = "40"
                    C(15) = "20"
                    C(16) = "10"
                    C(17) = "8"
                    C(18) = "4"

                    ' Clears the accepted mark of every row before sending. After an exception,
                    ' only the rows of batches the server accepted carry 1.
                    For tky = 1 To UBound(pKaime)
                        pKaime(tky).tohyoFlg = 0
                    Next

                    Dim uh As String = ""
                    Dim erc As String = ""
                    Dim erm As String = ""
                    Dim u As String = ""
                    Dim nm As String = ""
                    Dim mzj As String = ""
                    Dim BikouMessage As String = ""

                    'ログイン
                    .Value += 1
                    Application.DoEvents()

                    Dim InData As String = ""

                    Dim ByteData As Byte() = System.Text.Encoding.GetEncoding("UTF-8").GetBytes(InData)

                    ' Same page fetch and reqid 1001 login as ZandakaShokai. The replies supply
                    ' the uh, u and nm values used by every batch of this call.
                    Dim RequestUrl As String = "https://www.ipat.jra.go.jp/"
                    Dim HWR As System.Net.HttpWebRequest = DirectCast(System.Net.HttpWebRequest.Create(RequestUrl), System.Net.HttpWebRequest)

                    HWR.Method = "POST"
                    HWR.Proxy = Nothing
                    HWR.Headers.Add("Cache-Control", "no-cache,no-store")
                    HWR.Headers.Add("Pragma", "no-cache")
                    HWR.Timeout = 10000
                    HWR.ContentType = "application/json"
                    HWR.ContentLength = ByteData.Length
                    Dim ReqStream As System.IO.Stream = HWR.GetRequestStream()
                    ReqStream.Write(ByteData, 0, ByteData.Length)
                    ReqStream.Close()
                    Using Wr = DirectCast(HWR.GetResponse, HttpWebResponse)
                        Dim rc As HttpStatusCode = Wr.StatusCode
                        If rc = 200 Then 'OKの場合
                            Using RStream As New StreamReader(Wr.GetResponseStream, System.Text.Encoding.GetEncoding("euc-jp"))
                                BikouMessage = RStream.ReadToEnd
                                If IpatJikanGai(BikouMessage) Then Throw New BetException("4", MSG_LOGINERR_MSG)

                                Dim rgx As String = "<INPUT TYPE=HIDDEN NAME=uh VALUE=\x22(?<uh>.*?)\x22>"
                                Dim re As New Regex(rgx, RegexOptions.IgnoreCase)
                                Dim mc As Match = re.Match(BikouMessage)
                                If mc.Success Then
                                    uh = mc.Groups("uh").Value
                                End If
                            End Using

                        Else
                            Kekka = "エラー発生(1):200以外のステータスが返りました"
                            Log.LogFileWrite(Kekka)
                            Throw New BetException("4", Kekka)
                        End If
                    End Using
                    HWR.Abort()
                    ' Without uh no later request can be built, so the call stops here with code
                    ' 4.
                    If uh = "" Then
                        Kekka = "ログインに失敗しました。"
                        Log.LogFileWrite(Kekka)
                        Throw New BetException("4", Kekka)
                    End If

                    .Value += 1
                    Application.DoEvents()

                    _Lg.Tejun(3, "")
                    Dim InData2 As String = "reqid=1001&inetid=" & pLoginInfo.netId & "&uh=" & uh & "&u=" & pLoginInfo.kanyuNo & pLoginInfo.anshoNo & pLoginInfo.p_arsNo
                    Log.LogFileWrite("処理２:送信データ:" & MaskIpatLog(InData2))
                    'ログイン
                    Dim ByteData2 As Byte() = System.Text.Encoding.GetEncoding("UTF-8").GetBytes(InData2)

                    Dim TargetWeb As String = "https://www.ipat.jra.go.jp/2017/pw_890_i.cgi"
                    Dim TargetHWR As System.Net.HttpWebRequest = DirectCast(System.Net.HttpWebRequest.Create(TargetWeb), System.Net.HttpWebRequest)

                    TargetHWR.Method = "POST"
                    TargetHWR.Proxy = Nothing
                    TargetHWR.Headers.Add("Cache-Control", "no-cache,no-store")
                    TargetHWR.Headers.Add("Pragma", "no-cache")
                    TargetHWR.Timeout = 10000
                    TargetHWR.ContentType = "application/json"
                    TargetHWR.ContentLength = ByteData2.Length
                    Dim TargetReqStream As System.IO.Stream = TargetHWR.GetRequestStream()
                    TargetReqStream.Write(ByteData2, 0, ByteData2.Length)
                    TargetReqStream.Close()
                    Using TargetWr = DirectCast(TargetHWR.GetResponse, HttpWebResponse)
                        Dim TargetRc As HttpStatusCode = TargetWr.StatusCode
                        If TargetRc = 200 Then 'OKの場合
                            Using TargetRStream As New StreamReader(TargetWr.GetResponseStream, System.Text.Encoding.GetEncoding("euc-jp"))
                                BikouMessage = TargetRStream.ReadToEnd
                                Log.LogFileWrite(MaskIpatLog(BikouMessage))
                                Dim resData = JsonConvert.DeserializeObject(Of Object)(BikouMessage)
                                If Not IsNothing(resData) Then
                                    erc = resData.item("erc").ToString()
                                    If erc = "000" Then
                                        u = resData.item("u").ToString()
                                        nm = resData.item("nm").ToString()
                                        mzj = resData.item("mzj").ToString()
                                    Else
                                        If erc = "002" Then
                                            Kekka = "INET-IDに誤りがあります｡"
                                            Log.LogFileWrite(Kekka)
                                            Throw New BetException("4", Kekka)
                                        ElseIf erc = "022" Then
                                            Kekka = "加入者番号、暗証番号、P-ARS番号に誤りがあります｡"
                                            Log.LogFileWrite(Kekka)
                                            Throw New BetException("4", Kekka)
                                        Else
                                            erm = resData.item("erm").ToString()
                                            Kekka = "エラー発生(2):" & erc & erm
                                            Log.LogFileWrite(Kekka)
                                            Throw New BetException("4", Kekka)
                                        End If
                                    End If
                                Else
                                    Kekka = "エラー発生(2):jsonが取得できませんでした"
                                    Log.LogFileWrite(Kekka)
                                    Throw New BetException("4", Kekka)
                                End If
                            End Using

                        Else
                            Kekka = "エラー発生(2):200以外のステータスが返りました"
                            Log.LogFileWrite(Kekka)
                            Throw New BetException("4", Kekka)
                        End If
                    End Using
                    TargetHWR.Abort()
                    _Lg.Tejun(4, "")
                    ' hkm is the running row index across all batches and is never reset inside
                    ' the loop, so batch s covers rows (s-1)*_MaxBetMeisaiSu+1 to
                    ' s*_MaxBetMeisaiSu.
                    hkm = 0

                    Dim InData3 As String = ""

                    Dim hks As Integer
                    ' SoshinKai is the 1-based batch number.
                    Dim SoshinKai As Integer = 0
                    .Value += 1
                    Application.DoEvents()
                    ' Trace for 300 rows: batch 1 sends rows 1 to 255. Batch 2 sends rows 256 to
                    ' 300 in slots 1 to 45 and fills slots 46 to 255 with =0; the exit test 300 <=
                    ' 510 then ends the loop.
                    Do
                        SoshinKai += 1

                        ' hk collects the konyuKinTotal of the rows actually encoded in this batch
                        ' and is sent as tinp.
                        hk = 0
                        InData3 = ""
                        For hks = 1 To _MaxBetMeisaiSu
                            Dim v As String = ""
                            Dim hkmKin1 As Long = 0
                            hkm += 1
                            If hkm <= UBound(pKaime) Then
                                ' AndAlso binds tighter than OrElse. A row is encoded when it is
                                ' system 0 with a nonzero konyuKin, or any other system with a
                                ' nonzero konyuKinTotal. A skipped row still uses its slot as =0,
                                ' which keeps slot k of batch s tied to row (s-1)*_MaxBetMeisaiSu
                                ' + k.
                                If pKaime(hkm).system = 0 AndAlso pKaime(hkm).konyuKin <> 0 _
                                    OrElse pKaime(hkm).system <> 0 AndAlso pKaime(hkm).konyuKinTotal <> 0 Then

                                    Select Case pKaime(hkm).kachishiki
                                        Case 1, 2
                                            If pKaime(hkm).system = 0 Then
                                                ' For kinds 1 and 2 the whole kaime text is the
                                                ' table index, so kaime 7 adds entry a(7).
                                                hkmKin1 = hkmKin1 + Int64.Parse(a(CInt(pKaime(hkm).kaime)), Globalization.NumberStyles.HexNumber)
                                            Else
                                                Kekka = "買目の投票方式が対応していません。"
                                                If SoshinKai >= 2 Then
                                                    Throw New BetException("9", (SoshinKai - 1) * _MaxBetMeisaiSu & "件/" & UBound(pKaime) & "件の投票は完了しましたが、残りの投票は以下の理由により途中で失敗しました。" & vbCrLf & Kekka)
                                                Else
                                                    Throw New BetException("4", Kekka)
                                                End If
                                            End If

                                        Case 3
                                            If pKaime(hkm).system = 0 Then
                                                ' Kind 3 with system 0 reads kaime as two one-digit
                                                ' numbers, so kaime 36 adds a(3) and b(6).
                                                hkmKin1 = hkmKin1 + Int64.Parse(a(CInt(Mid(pKaime(hkm).kaime, 1, 1))), Globalization.NumberStyles.HexNumber)
                                                hkmKin1 = hkmKin1 + Int64.Parse(b(CInt(Mid(pKaime(hkm).kaime, 2, 1))), Globalization.NumberStyles.HexNumber)

                                            ElseIf pKaime(hkm).system = 1 Then
                                                ' Flag strings add one table entry per flagged
                                                ' position: a for kumi1 flags, b for kumi2 flags and
                                                ' C for positions flagged in both. Kind 3 reads only
                                                ' the first 8 positions.
                                                For i As Integer = 1 To 8
                                                    If Mid(pKaime(hkm).kaimeKumi1, i, 1) = "1" Then
                                                        hkmKin1 = hkmKin1 + Int64.Parse(a(i), Globalization.NumberStyles.HexNumber)

                                                    End If
                                                Next
                                                For i As Integer = 1 To 8
                                                    If Mid(pKaime(hkm).kaimeKumi2, i, 1) = "1" Then
                                                        hkmKin1 = hkmKin1 + Int64.Parse(b(i), Globalization.NumberStyles.HexNumber)
                                                    End If
                                                Next
                                                For i As Integer = 1 To 8
                                                    If Mid(pKaime(hkm).kaimeKumi1, i, 1) = "1" AndAlso Mid(pKaime(hkm).kaimeKumi2, i, 1) = "1" Then
                                                        hkmKin1 = hkmKin1 + Int64.Parse(C(i), Globalization.NumberStyles.HexNumber)

                                                    End If
                                                Next

                                            ElseIf pKaime(hkm).system = 2 Then
                                                For i As Integer = 1 To 8
                                                    If Mid(pKaime(hkm).kaimeKumi1, i, 1) = "1" Then
                                                        hkmKin1 = hkmKin1 + Int64.Parse(a(i), Globalization.NumberStyles.HexNumber)
                                                    End If
                                                Next

                                            ElseIf pKaime(hkm).system = 3 Then
                                                For i As Integer = 1 To 8
                                                    If Mid(pKaime(hkm).kaimeKumi1, i, 1) = "1" Then
                                                        hkmKin1 = hkmKin1 + Int64.Parse(a(i), Globalization.NumberStyles.HexNumber)
                                                    End If

                                                Next
                                                For i As Integer = 1 To 8
                                                    If Mid(pKaime(hkm).kaimeKumi3, i, 1) = "1" Then
                                                        hkmKin1 = hkmKin1 + Int64.Parse(C(i), Globalization.NumberStyles.HexNumber)

                                                    End If
                                                Next
                                            End If

                                        Case 4, 5, 6
                                            If pKaime(hkm).system = 0 Then
                                                ' Kinds 4 to 6 with system 0 read kaime as two
                                                ' two-digit numbers, so 0512 adds a(5) and b(12). A
                                                ' group of 00 would index the unset entry 0, and
                                                ' Int64.Parse would then throw.
                                                hkmKin1 = hkmKin1 + Int64.Parse(a(CInt(Mid(pKaime(hkm).kaime, 1, 2))), Globalization.NumberStyles.HexNumber)
                                                hkmKin1 = hkmKin1 + Int64.Parse(b(CInt(Mid(pKaime(hkm).kaime, 3, 2))), Globalization.NumberStyles.HexNumber)

                                            ElseIf pKaime(hkm).system = 1 Then
                                                For i As Integer = 1 To 18
                                                    If Mid(pKaime(hkm).kaimeKumi1, i, 1) = "1" Then
                                                        hkmKin1 = hkmKin1 + Int64.Parse(a(i), Globalization.NumberStyles.HexNumber)

                                                    End If
                                                Next
                                                For i As Integer = 1 To 18
                                                    If Mid(pKaime(hkm).kaimeKumi2, i, 1) = "1" Then
                                                        hkmKin1 = hkmKin1 + Int64.Parse(b(i), Globalization.NumberStyles.HexNumber)
                                                    End If
                                                Next

                                            ElseIf pKaime(hkm).system = 2 Then
                                                For i As Integer = 1 To 18
                                                    If Mid(pKaime(hkm).kaimeKumi1, i, 1) = "1" Then
                                                        hkmKin1 = hkmKin1 + Int64.Parse(a(i), Globalization.NumberStyles.HexNumber)
                                                    End If
                                                Next

                                            ElseIf pKaime(hkm).system = 3 Then
                                                For i As Integer = 1 To 18
                                                    If Mid(pKaime(hkm).kaimeKumi1, i, 1) = "1" Then
                                                        hkmKin1 = hkmKin1 + Int64.Parse(a(i), Globalization.NumberStyles.HexNumber)
                                                    End If

                                                Next
                                                For i As Integer = 1 To 18
                                                    If Mid(pKaime(hkm).kaimeKumi3, i, 1) = "1" Then
                                                        hkmKin1 = hkmKin1 + Int64.Parse(C(i), Globalization.NumberStyles.HexNumber)

                                                    End If
                                                Next

                                                ' For system 3 in this Case, only kind 6 adds 1 for
                                                ' multiFlg; kinds 4 and 5 never do.
                                                If pKaime(hkm).kachishiki = 6 AndAlso pKaime(hkm).multiFlg = 1 Then
                                                    hkmKin1 = hkmKin1 + 1
                                                End If

                                            ElseIf pKaime(hkm).kachishiki = 6 AndAlso pKaime(hkm).system = 4 Then

                                                ' Kind 6 with system 4 is encoded like system 3,
                                                ' adding 1 when multiFlg is 1.
                                                For i As Integer = 1 To 18
                                                    If Mid(pKaime(hkm).kaimeKumi1, i, 1) = "1" Then
                                                        hkmKin1 = hkmKin1 + Int64.Parse(a(i), Globalization.NumberStyles.HexNumber)
                                                    End If

                                                Next
                                                For i As Integer = 1 To 18
                                                    If Mid(pKaime(hkm).kaimeKumi3, i, 1) = "1" Then
                                                        hkmKin1 = hkmKin1 + Int64.Parse(C(i), Globalization.NumberStyles.HexNumber)

                                                    End If
                                                Next

                                                If pKaime(hkm).multiFlg = 1 Then
                                                    hkmKin1 = hkmKin1 + 1
                                                End If
                                            End If

                                        Case 7
                                            If pKaime(hkm).system = 0 Then
                                                ' Three two-digit groups pick from a, b and C, so
                                                ' kaime 010203 adds a(1), b(2) and C(3).
                                                hkmKin1 = hkmKin1 + Int64.Parse(a(CInt(Mid(pKaime(hkm).kaime, 1, 2))), Globalization.NumberStyles.HexNumber)
                                                hkmKin1 = hkmKin1 + Int64.Parse(b(CInt(Mid(pKaime(hkm).kaime, 3, 2))), Globalization.NumberStyles.HexNumber)
                                                hkmKin1 = hkmKin1 + Int64.Parse(C(CInt(Mid(pKaime(hkm).kaime, 5, 2))), Globalization.NumberStyles.HexNumber)

                                            ElseIf pKaime(hkm).system = 1 Then
                                                For i As Integer = 1 To 18
                                                    If Mid(pKaime(hkm).kaimeKumi1, i, 1) = "1" Then
                                                        hkmKin1 = hkmKin1 + Int64.Parse(a(i), Globalization.NumberStyles.HexNumber)

                                                    End If
                                                Next
                                                For i As Integer = 1 To 18
                                                    If Mid(pKaime(hkm).kaimeKumi2, i, 1) = "1" Then
                                                        hkmKin1 = hkmKin1 + Int64.Parse(b(i), Globalization.NumberStyles.HexNumber)

                                                    End If
                                                Next
                                                For i As Integer = 1 To 18
                                                    If Mid(pKaime(hkm).kaimeKumi3, i, 1) = "1" Then
                                                        hkmKin1 = hkmKin1 + Int64.Parse(C(i), Globalization.NumberStyles.HexNumber)

                                                    End If
                                                Next
                                            ElseIf pKaime(hkm).system = 2 Then
                                                For i As Integer = 1 To 18
                                                    If Mid(pKaime(hkm).kaimeKumi1, i, 1) = "1" Then
                                                        hkmKin1 = hkmKin1 + Int64.Parse(a(i), Globalization.NumberStyles.HexNumber)

                                                    End If
                                                Next

                                            ElseIf pKaime(hkm).system = 3 Then
                                                For i As Integer = 1 To 18
                                                    If Mid(pKaime(hkm).kaimeKumi1, i, 1) = "1" Then
                                                        hkmKin1 = hkmKin1 + Int64.Parse(a(i), Globalization.NumberStyles.HexNumber)

                                                    End If
                                                Next
                                                For i As Integer = 1 To 18
                                                    If Mid(pKaime(hkm).kaimeKumi3, i, 1) = "1" Then
                                                        hkmKin1 = hkmKin1 + Int64.Parse(C(i), Globalization.NumberStyles.HexNumber)

                                                    End If
                                                Next
                                            ElseIf pKaime(hkm).system = 6 Then
                                                ' Kind 7 with system 6 adds entries from all three
                                                ' strings, one table per string.
                                                For i As Integer = 1 To 18
                                                    If Mid(pKaime(hkm).kaimeKumi1, i, 1) = "1" Then
                                                        hkmKin1 = hkmKin1 + Int64.Parse(a(i), Globalization.NumberStyles.HexNumber)

                                                    End If
                                                Next
                                                For i As Integer = 1 To 18
                                                    If Mid(pKaime(hkm).kaimeKumi2, i, 1) = "1" Then
                                                        hkmKin1 = hkmKin1 + Int64.Parse(b(i), Globalization.NumberStyles.HexNumber)

                                                    End If
                                                Next
                                                For i As Integer = 1 To 18
                                                    If Mid(pKaime(hkm).kaimeKumi3, i, 1) = "1" Then
                                                        hkmKin1 = hkmKin1 + Int64.Parse(C(i), Globalization.NumberStyles.HexNumber)

                                                    End If
                                                Next


                                            End If

                                        Case 8
                                            If pKaime(hkm).system = 0 Then
                                                ' Kind 8 with system 0 follows the same three-group
                                                ' reading as kind 7.
                                                hkmKin1 = hkmKin1 + Int64.Parse(a(CInt(Mid(pKaime(hkm).kaime, 1, 2))), Globalization.NumberStyles.HexNumber)
                                                hkmKin1 = hkmKin1 + Int64.Parse(b(CInt(Mid(pKaime(hkm).kaime, 3, 2))), Globalization.NumberStyles.HexNumber)
                                                hkmKin1 = hkmKin1 + Int64.Parse(C(CInt(Mid(pKaime(hkm).kaime, 5, 2))), Globalization.NumberStyles.HexNumber)

                                            ElseIf pKaime(hkm).system = 1 Then
                                                For i As Integer = 1 To 18
                                                    If Mid(pKaime(hkm).kaimeKumi1, i, 1) = "1" Then
                                                        hkmKin1 = hkmKin1 + Int64.Parse(a(i), Globalization.NumberStyles.HexNumber)
                                                    End If
                                                Next
                                                For i As Integer = 1 To 18
                                                    If Mid(pKaime(hkm).kaimeKumi2, i, 1) = "1" Then
                                                        hkmKin1 = hkmKin1 + Int64.Parse(b(i), Globalization.NumberStyles.HexNumber)

                                                    End If
                                                Next
                                                For i As Integer = 1 To 18
                                                    If Mid(pKaime(hkm).kaimeKumi3, i, 1) = "1" Then
                                                        hkmKin1 = hkmKin1 + Int64.Parse(C(i), Globalization.NumberStyles.HexNumber)
                                                    End If
                                                Next
                                            ElseIf pKaime(hkm).system = 2 Then
                                                For i As Integer = 1 To 18
                                                    If Mid(pKaime(hkm).kaimeKumi1, i, 1) = "1" Then
                                                        hkmKin1 = hkmKin1 + Int64.Parse(a(i), Globalization.NumberStyles.HexNumber)
                                                    End If

                                                Next

                                            ElseIf pKaime(hkm).system = 3 _
                                                OrElse pKaime(hkm).system = 4 _
                                                OrElse pKaime(hkm).system = 5 Then
                                                For i As Integer = 1 To 18
                                                    If Mid(pKaime(hkm).kaimeKumi1, i, 1) = "1" Then
                                                        hkmKin1 = hkmKin1 + Int64.Parse(a(i), Globalization.NumberStyles.HexNumber)
                                                    End If

                                                Next
                                                For i As Integer = 1 To 18
                                                    If Mid(pKaime(hkm).kaimeKumi3, i, 1) = "1" Then
                                                        hkmKin1 = hkmKin1 + Int64.Parse(C(i), Globalization.NumberStyles.HexNumber)

                                                    End If
                                                Next
                                                ' Kind 8 with systems 3 to 5 adds 1 to the encoded
                                                ' value when multiFlg is 1, as do systems 6 to 8
                                                ' below.
                                                If pKaime(hkm).multiFlg = 1 Then
                                                    hkmKin1 = hkmKin1 + 1
                                                End If
                                            ElseIf pKaime(hkm).system = 6 _
                                                OrElse pKaime(hkm).system = 7 _
                                                OrElse pKaime(hkm).system = 8 Then
                                                For i As Integer = 1 To 18
                                                    If Mid(pKaime(hkm).kaimeKumi1, i, 1) = "1" Then
                                                        hkmKin1 = hkmKin1 + Int64.Parse(a(i), Globalization.NumberStyles.HexNumber)
                                                    End If

                                                Next
                                                For i As Integer = 1 To 18
                                                    If Mid(pKaime(hkm).kaimeKumi2, i, 1) = "1" Then
                                                        hkmKin1 = hkmKin1 + Int64.Parse(b(i), Globalization.NumberStyles.HexNumber)
                                                    End If
                                                Next
                                                For i As Integer = 1 To 18
                                                    If Mid(pKaime(hkm).kaimeKumi3, i, 1) = "1" Then
                                                        hkmKin1 = hkmKin1 + Int64.Parse(C(i), Globalization.NumberStyles.HexNumber)

                                                    End If
                                                Next
                                                If pKaime(hkm).multiFlg = 1 Then
                                                    hkmKin1 = hkmKin1 + 1
                                                End If
                                            End If

                                    End Select

                                    ' Method digit: system 0 gives 0, system 1 gives 4 and system
                                    ' 2 gives 3. Systems 3 to 8 give 2 for kind 6 or 8 with
                                    ' multiFlg 1, and 1 otherwise.
                                    Dim Houshiki As String

                                    If pKaime(hkm).system = 0 Then
                                        '通常
                                        Houshiki = "0"
                                    ElseIf pKaime(hkm).system = 1 Then
                                        Houshiki = "4"
                                    ElseIf pKaime(hkm).system = 2 Then
                                        Houshiki = "3"
                                    ElseIf pKaime(hkm).system = 3 _
                                        OrElse pKaime(hkm).system = 4 _
                                        OrElse pKaime(hkm).system = 5 _
                                        OrElse pKaime(hkm).system = 6 _
                                        OrElse pKaime(hkm).system = 7 _
                                        OrElse pKaime(hkm).system = 8 Then
                                        If (pKaime(hkm).kachishiki = 6 OrElse pKaime(hkm).kachishiki = 8) AndAlso pKaime(hkm).multiFlg = 1 Then
                                            Houshiki = "2"
                                        Else
                                            Houshiki = "1"
                                        End If
                                    End If

                                    ' One slot is nbNNN=10, then the method digit, slot-1 as two
                                    ' hex digits, course and race numbers in unpadded hex, and the
                                    ' weekday of pKaisaibi (Sunday 1 to Saturday 7). System, kind,
                                    ' hkmKin1 as 14 hex digits and konyuKin/100 as the last four
                                    ' hex digits follow. Trace: slot 255 gives FE, race 11 gives
                                    ' B, konyuKin 1000 ends 000A and 999900 ends 270F.
                                    v = "nb" & hks.ToString.PadLeft(3, "0"c) & "=10" & Houshiki &
                                        Hex(hks - 1).ToString.PadLeft(2, "0"c) &
                                        Hex(CShort(pKaijyoNo)) &
                                        Hex(CShort(pRaceNo)) &
                                      Weekday(CDate(Mid(pKaisaibi, 1, 4) & "/" & Mid(pKaisaibi, 5, 2) & "/" & Mid(pKaisaibi, 7, 2))) &
                                        pKaime(hkm).system.ToString &
                                        pKaime(hkm).kachishiki.ToString &
                                        Hex(hkmKin1).ToString.PadLeft(14, "0"c) & Right("0000" & Hex(pKaime(hkm).konyuKin / 100), 4)
                                    ' hk adds konyuKinTotal rather than konyuKin, so tinp states
                                    ' the batch amount across all points.
                                    hk = hk + pKaime(hkm).konyuKinTotal
                                Else
                                    v = "nb" & hks.ToString.PadLeft(3, "0"c) & "=0"

                                End If
                            Else
                                ' Slots past the last row are sent as =0, so every request carries
                                ' exactly _MaxBetMeisaiSu slots.
                                v = "nb" & hks.ToString.PadLeft(3, "0"c) & "=0"
                            End If

                            ' Each slot starts with &, so InData3 can be appended directly after
                            ' tinp.
                            InData3 = InData3 & "&" & v
                        Next


                        ' A named mutex is shared by every process in the same session that opens
                        ' the name IPAT, so bet sends using it run one at a time. WaitOne waits
                        ' with no time limit.
                        Using mut As New Threading.Mutex(False, "IPAT")
                            Try
                                mut.WaitOne()
                                ' From the second batch on, one second passes before each send
                                ' while the mutex is held.
                                If SoshinKai >= 2 Then
                                    Call TimeWaitShori(1000)
                                End If
                                Dim InData4 As String = ""

                                ' wrt is the current time as HHmmss and tinp the batch amount,
                                ' followed by the slot list. For example, a batch of two rows with
                                ' totals 600 and 400 sends tinp=1000.
                                InData4 = "reqid=2002&inetid=" & pLoginInfo.netId & "&uh=" & uh & "&u=" & u & "&nm=" & nm & "&wrt=" & Now.ToString("HHmmss") & "&tinp=" & hk.ToString & InData3
                                'ログイン
                                Log.LogFileWrite("処理３:送信データ:" & MaskIpatLog(InData4))
                                Dim ByteData4 As Byte() = System.Text.Encoding.GetEncoding("UTF-8").GetBytes(InData4)

                                Dim TargetWeb4 As String = "https://www.ipat.jra.go.jp/2017/pw_891_i.cgi"
                                Dim TargetHWR4 As System.Net.HttpWebRequest = DirectCast(System.Net.HttpWebRequest.Create(TargetWeb4), System.Net.HttpWebRequest)

                                TargetHWR4.Method = "POST"
                                TargetHWR4.Proxy = Nothing
                                TargetHWR4.Headers.Add("Cache-Control", "no-cache,no-store")
                                TargetHWR4.Headers.Add("Pragma", "no-cache")
                                TargetHWR4.Timeout = 10000
                                TargetHWR4.ContentType = "application/json"
                                TargetHWR4.ContentLength = ByteData4.Length
                                Dim TargetReqStream4 As System.IO.Stream = TargetHWR4.GetRequestStream()
                                TargetReqStream4.Write(ByteData4, 0, ByteData4.Length)
                                TargetReqStream4.Close()
                                Using TargetWr4 = DirectCast(TargetHWR4.GetResponse, HttpWebResponse)
                                    Dim TargetRc4 As HttpStatusCode = TargetWr4.StatusCode
                                    If TargetRc4 = 200 Then 'OKの場合
                                        Using TargetRStream4 As New StreamReader(TargetWr4.GetResponseStream, System.Text.Encoding.GetEncoding("euc-jp"))
                                            BikouMessage = TargetRStream4.ReadToEnd
                                            Log.LogFileWrite(MaskIpatLog(BikouMessage))
                                            Dim resData4 = JsonConvert.DeserializeObject(Of Object)(BikouMessage)
                                            If Not IsNothing(resData4) Then
                                                erc = resData4.item("erc").ToString()
                                                erm = resData4.item("erm").ToString()
                                                If erc = "000" Then
                                                    ' On erc 000 every row index in this batch's range
                                                    ' is marked, including zero-amount rows sent as =0.
                                                    ' Indexes beyond the last row are skipped.
                                                    For kaimeIdx As Integer = (1 + _MaxBetMeisaiSu * (SoshinKai - 1)) To _MaxBetMeisaiSu * SoshinKai
                                                        If kaimeIdx <= UBound(pKaime) Then
                                                            pKaime(kaimeIdx).tohyoFlg = 1
                                                        End If
                                                    Next
                                                Else
                                                    If erc = "027" Then    '投票ボタンクリック後の結果が、「同じ投票をすでに受け付けています。」
                                                        Kekka = "お申し込みの投票は受け付けられませんでした。同じ投票をすでに受け付けています。"
                                                        Log.LogFileWrite(Kekka)
                                                        ' From the second batch on, earlier batches were
                                                        ' already accepted. The error therefore carries code
                                                        ' "9" and reports (SoshinKai - 1) * _MaxBetMeisaiSu
                                                        ' rows as done; a failure in batch 3 of 600 rows
                                                        ' reads "510件/600件". A failure in the first batch
                                                        ' uses code "4".
                                                        If SoshinKai >= 2 Then
                                                            Throw New BetException("9", (SoshinKai - 1) * _MaxBetMeisaiSu & "件/" & UBound(pKaime) & "件の投票は完了しましたが、残りの投票は以下の理由により途中で失敗しました。" & vbCrLf & Kekka)
                                                        Else
                                                            Throw New BetException("4", Kekka)
                                                        End If


                                                    ElseIf erc = "029" Then    '投票ボタンクリック後の結果が、「取り消しまたは締め切りのため、全ての投票が受け付けられませんでした。」
                                                        ' Code 029 is reported with its fixed message: code
                                                        ' 9 with the done-so-far count after the first
                                                        ' batch, code 4 in the first.
                                                        Kekka = "取り消しまたは締め切りのため、全ての投票が受け付けられませんでした。"
                                                        Log.LogFileWrite(Kekka)
                                                        If SoshinKai >= 2 Then
                                                            Throw New BetException("9", (SoshinKai - 1) * _MaxBetMeisaiSu & "件/" & UBound(pKaime) & "件の投票は完了しましたが、残りの投票は以下の理由により途中で失敗しました。" & vbCrLf & Kekka)
                                                        Else
                                                            Throw New BetException("4", Kekka)
                                                        End If
                                                    ElseIf erc = "073" Then
                                                        ' 073 is reported as the purchase limit being
                                                        ' exceeded. Batches accepted earlier keep their rows
                                                        ' marked with tohyoFlg 1.
                                                        Kekka = "購入限度額を超えました。"
                                                        Log.LogFileWrite(Kekka)
                                                        If SoshinKai >= 2 Then
                                                            Throw New BetException("9", (SoshinKai - 1) * _MaxBetMeisaiSu & "件/" & UBound(pKaime) & "件の投票は完了しましたが、残りの投票は以下の理由により途中で失敗しました。" & vbCrLf & Kekka)
                                                        Else
                                                            Throw New BetException("4", Kekka)
                                                        End If
                                                    Else
                                                        ' Any other code is reported with its erc and erm
                                                        ' texts joined.
                                                        Kekka = "エラー発生(3):" & erc & erm
                                                        Log.LogFileWrite(Kekka)
                                                        If SoshinKai >= 2 Then
                                                            Throw New BetException("9", (SoshinKai - 1) * _MaxBetMeisaiSu & "件/" & UBound(pKaime) & "件の投票は完了しましたが、残りの投票は以下の理由により途中で失敗しました。" & vbCrLf & Kekka)
                                                        Else
                                                            Throw New BetException("4", Kekka)
                                                        End If

                                                    End If
                                                End If
                                            Else
                                                ' A reply that deserializes to Nothing ends the call
                                                ' with the same batch-aware choice between code 9
                                                ' and code 4.
                                                Kekka = "エラー発生(3):jsonが取得できませんでした。"
                                                Log.LogFileWrite(Kekka)
                                                If SoshinKai >= 2 Then
                                                    Throw New BetException("9", (SoshinKai - 1) * _MaxBetMeisaiSu & "件/" & UBound(pKaime) & "件の投票は完了しましたが、残りの投票は以下の理由により途中で失敗しました。" & vbCrLf & Kekka)
                                                Else
                                                    Throw New BetException("4", Kekka)
                                                End If

                                            End If
                                        End Using

                                    Else
                                        ' A non-200 status also uses code 9 after the first batch.
                                        ' A WebException from GetResponse bypasses these messages
                                        ' and reaches the outer Catch unchanged.
                                        Kekka = "エラー発生(3):200以外のステータスが返りました。"
                                        Log.LogFileWrite(Kekka)
                                        If SoshinKai >= 2 Then
                                            Throw New BetException("9", (SoshinKai - 1) * _MaxBetMeisaiSu & "件/" & UBound(pKaime) & "件の投票は完了しましたが、残りの投票は以下の理由により途中で失敗しました。" & vbCrLf & Kekka)
                                        Else
                                            Throw New BetException("4", Kekka)
                                        End If

                                    End If
                                End Using
                                TargetHWR4.Abort()

                            Catch ex As Exception
                                Throw
                            Finally
                                ' The mutex is released after both success and failure, so other
                                ' senders waiting on it can continue.
                                mut.ReleaseMutex()
                            End Try
                        End Using


                        ' Each accepted batch is logged with its number and amount, for example
                        ' 送信2回目 1,200円 受付OK.
                        _Lg.Tejun(5, "送信" & SoshinKai.ToString & "回目 " & hk.ToString("#,0") & "円 受付OK")

                        ' Stops once the rows sent so far reach the end; 255 rows end after batch
                        ' 1 because 255 <= 255.
                        If UBound(pKaime) <= _MaxBetMeisaiSu * SoshinKai Then
                            Exit Do
                        End If

                    Loop

                    .Value += 1
                    Application.DoEvents()
                    _Lg.Tejun(6, "")
                    ' Reached only when every batch was accepted; the rows are passed to the log
                    ' with their tohyoFlg marks.
                    _Lg.TohyoSeiko(pKaime)

                    Call TimeWaitShori(100)

                End With
            End Using

        Catch ex As Exception
            ' The rows are passed with their current tohyoFlg marks. After that log call the
            ' exception goes to Program.ExceptionProcess and is rethrown.
            _Lg.TohyoShippai(ex, pKaime)

            Program.ExceptionProcess(ex, "IPAT", "TohyoShori")
            Throw

        Finally
            _Lg.Owari()

        End Try
    End Sub

    ''' <summary>
    ''' Waits pMiriByo milliseconds while pumping messages. Unlike WaitTime it loops without
    ''' sleeping, and it returns on the first check after the limit.
    ''' </summary>
    Private Sub TimeWaitShori(ByVal pMiriByo As Integer)
        '投票時間遅延処理。1秒程度
        Dim LimitDateTime = Now.AddMilliseconds(pMiriByo)

        While True

            Application.DoEvents()
            If Now > LimitDateTime Then
                Exit Sub
            End If
        End While
    End Sub

    ''' <param name="pTime">待機時間</param>
    Private Sub WaitTime(ByVal pTime As Double)
        ' Waits pTime seconds, sleeping 100 ms between message pumps, so WaitTime(1) returns after
        ' about 1.0 to 1.1 seconds. The browser steps call it before each retry and before reading
        ' alerts.
        Dim sa As DateTime
        sa = DateAdd(DateInterval.Second, pTime, Now)
        While True

            Application.DoEvents()
            System.Threading.Thread.Sleep(100)
            If sa < Now Then
                Exit Sub
            End If
        End While
    End Sub

    ''' <summary>
    ''' Hides credential-like values before text goes to the log file; null or empty text is
    ''' returned as it is. Three passes cover query strings, JSON string properties and hidden HTML
    ''' inputs, and keys that are not listed stay readable.
    ''' </summary>
    Friend Shared Function MaskIpatLog(ByVal pText As String) As String
        If String.IsNullOrEmpty(pText) Then Return pText

        ' Query pass: a listed key that follows the start, & or ? has its value replaced up to the
        ' next &. Trace: reqid=1001&inetid=AB&uh=X&u=123 becomes
        ' reqid=1001&inetid=****&uh=****&u=****. nm, wrt, tinp and the nb slots are kept.
        Dim Result = Regex.Replace(
            pText,
            "(^|[&?])(inetid|uh|u|uu|pw|pass|password|ansho|kanyu|pars)=[^&]*",
            "$1$2=****",
            RegexOptions.IgnoreCase)

        ' JSON pass: the string values of inetid, uh, u and uu are replaced, so "u":"123" becomes
        ' "u":"****". nm and mzj stay visible, and unquoted numbers are not matched.
        Result = Regex.Replace(
            Result,
            """(inetid|uh|u|uu)""\s*:\s*""[^""]*""",
            """$1"":""****""",
            RegexOptions.IgnoreCase)

        ' HTML pass: an input whose NAME is listed, quoted or not, has its double-quoted VALUE
        ' replaced. For example, NAME=uh VALUE="abc" becomes NAME=uh VALUE="****".
        Result = Regex.Replace(
            Result,
            "(NAME=\x22?(?:inetid|uh|u|uu|uk|mli|uzj|i|p|r)\x22?\s+VALUE=\x22)[^\x22]*",
            "$1****",
            RegexOptions.IgnoreCase)

        Return Result
    End Function
End Class
