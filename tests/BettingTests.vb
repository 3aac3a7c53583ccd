Imports System.Net
Imports BettingSite

''' <summary>
''' The betting jobs from their own screens against the betting-site stand-in, started on a free
''' port; the code's literal addresses reach it through WebRequest.RegisterPrefix.
''' </summary>
Public Class BettingTests
    Implements IDisposable

    ''' <summary>Sends https://www.ipat.jra.go.jp/... and https://qrcode.jra.go.jp/... to the stand-in, path kept.</summary>
    Private Class ToStandIn
        Implements IWebRequestCreate
        ''' <summary>
        ''' Set by each test instance's constructor. One shared creator serves both registered
        ''' prefixes, so every redirected request uses the port of the most recently constructed
        ''' test.
        ''' </summary>
        Public Port As Integer
        Public Function Create(uri As Uri) As WebRequest Implements IWebRequestCreate.Create
            Return WebRequest.CreateHttp("http://127.0.0.1:" & Port & uri.PathAndQuery)
        End Function
    End Class

    ''' <summary>
    ''' Shared because WebRequest.RegisterPrefix is process-wide and a prefix can be registered only
    ''' once. The shared constructor registers this single instance, and later instances only update
    ''' its Port.
    ''' </summary>
    Private Shared ReadOnly _Creator As New ToStandIn
    Private ReadOnly _Site As BettingSiteServer
    ''' <summary>
    ''' Fixed as yyyyMMdd when the instance is built, so the race record, the odds record, the bets
    ''' and the race card form of one test all name the same day.
    ''' </summary>
    Private ReadOnly _Today As String = Now.ToString("yyyyMMdd")

    Shared Sub New()
        WebRequest.RegisterPrefix("https://www.ipat.jra.go.jp/", _Creator)
        WebRequest.RegisterPrefix("https://qrcode.jra.go.jp/", _Creator)
    End Sub

    Public Sub New()
        ' Binding to port 0 lets the OS choose a free port. The listener is stopped at once so the
        ' betting-site server can bind that port itself.
        Dim l As New Sockets.TcpListener(IPAddress.Loopback, 0)
        l.Start()
        _Creator.Port = CType(l.LocalEndpoint, IPEndPoint).Port
        l.Stop()
        ' TestForm's own UMACA card, birthday and PIN.
        _Site = New BettingSiteServer(_Creator.Port, "ABC12345,12345678,1234,5678,100000", "umaca:000000000000,19800101,0000,5000")
        _Site.Start()
        ' Cleared so that each test's assertions on Dialogs see only what that test raised.
        Dialogs.Clear()
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        ' xUnit builds a new instance for each test and disposes it afterwards, so each test gets
        ' its own server on its own port.
        _Site.Stop()
    End Sub

    ''' <summary>Account set 1 entered and saved through IPATSetForm.</summary>
    Private Sub SetLogin(ansho As String)
        ' BtnSet saves set 1 because RdoLoginInfo1 is checked. With ansho "1234" the fields match
        ' the account the server was built with; "9999" gives the wrong-PIN message checked
        ' further down.
        Using f As New IPATSetForm
            f.Show()
            f.RdoLoginInfo1.Checked = True
            f.TxtNetId1.Text = "ABC12345"
            f.TxtKanyuNo1.Text = "12345678"
            f.TxTanshoNo1.Text = ansho
            f.TxtP_ArsNo1.Text = "5678"
            f.BtnSet.PerformClick()
        End Using
    End Sub

    ''' <summary>The next dialog (a Form) gets this body run once its modal loop is going.</summary>
    Private Sub InDialog(Of T As Form)(body As Action(Of T))
        ' BeginInvoke posts the body to the form's message queue, so it runs only once ShowDialog
        ' is pumping. Closing the form afterwards ends the modal call. The InDialog call must
        ' therefore come before the click that opens the dialog.
        Answer(Sub(f) f.BeginInvoke(Sub()
                                        body(DirectCast(f, T))
                                        f.Close()
                                    End Sub))
    End Sub

    ''' <summary>Today's race 06-11 (RA and O1 through the program's Entry classes) with win bets (horse, stake, ...).</summary>
    Private Sub RaceWithBets(ParamArray bets As Integer())
        NewDatabase()
        ' Key fields shared by the RA and O1 records, so both describe the same race: venue 06,
        ' race 11, today. Each record appends its own fields to this key.
        Dim key As Object() = {3, "1", 4, _Today, 12, _Today, 20, "06", 22, "01", 24, "01", 26, "11"}
        Call New DBAccessRace().EntryRace(JvRecord("RA", 1270, key.Concat({874, "1540", 882, "16", 884, "16"}).ToArray()))
        Call New DBAccessOddsTFWAKUJK().EntryOddsTFWAKUJK(JvRecord("O1", 960, key.Concat({28, "01011200", 44, "0300350107012002"}).ToArray()))
        Using cn = DBManager.GetConnectDB(), cm = cn.CreateCommand()
            ' Each (horse, stake) pair becomes one win row. For bets (3, 100, 7, 200) the loop
            ' runs with i = 0 and 2. It inserts Kaime '03' with stake 100 and NoId 1, then Kaime
            ' '07' with stake 200 and NoId 3. An odd argument count fails on bets(i + 1).
            cm.CommandText = "INSERT INTO KAIME (Kaisaibi,KaijyoNo,RaceNo,NoId,Kachishiki,Kaime,Toshikin) VALUES (@d,'06','11',@n,'1',@k,@t)"
            For i = 0 To bets.Length - 1 Step 2
                cm.Parameters.Clear()
                cm.Parameters.AddWithValue("@d", _Today)
                cm.Parameters.AddWithValue("@n", i + 1)
                cm.Parameters.AddWithValue("@k", bets(i).ToString("00"))
                cm.Parameters.AddWithValue("@t", bets(i + 1))
                cm.ExecuteNonQuery()
            Next
        End Using
    End Sub

    ''' <summary>
    ''' Returns the provider's raw value, which is why the asserts compare with 2L and 300.0 rather
    ''' than plain Integers.
    ''' </summary>
    Private Function Scalar(sql As String) As Object
        Using cn = DBManager.GetConnectDB(), cm = cn.CreateCommand()
            cm.CommandText = sql
            Return cm.ExecuteScalar()
        End Using
    End Function

    <Fact>
    Public Sub Balance_FromMainForm_ShowsTheSitesFiguresAndClears()
        NewDatabase()
        Dim shown As New List(Of String)
        ' The ZandakaForm body is queued before the toolbar click that opens the form. shown
        ' collects three labels after the balance query and the amount label again after BtnClear.
        OnUi(Sub()
                 SetLogin("1234")
                 Using m As New MainForm
                     m.Show()
                     InDialog(Of ZandakaForm)(Sub(z)
                                                  z.BtnZandaka.PerformClick()
                                                  shown.AddRange({z.LblInfoValue1_1.Text, z.LblInfoValue4.Text, z.LblInfoValue5.Text})
                                                  z.BtnClear.PerformClick()
                                                  shown.Add(z.LblInfoValue5.Text)
                                              End Sub)
                     m.ToolStripButtonZandaka.PerformClick()
                 End Using
             End Sub)
        ' The fourth entry is read after BtnClear, so the amount label must have gone back to 0 円.
        Assert.Equal({"0 円", "99,999 件", "100,000 円", "0 円"}, shown)
        Assert.Equal("残高照会: ZandakaForm", Dialogs.Last())
    End Sub

    <Fact>
    Public Sub Balance_WrongPinFromTheRaceCard_ShowsTheCodesError()
        RaceWithBets()
        OnUi(Sub()
                 SetLogin("9999")
                 Using card As New KeibaRaceCardForm(_Today, "06", "11")
                     card.Show()
                     ' With the PIN saved as 9999 the site refuses the request. The expected text
                     ' is the program's own message for that case, following the form's own dialog
                     ' entry.
                     InDialog(Of ZandakaForm)(Sub(z) z.BtnZandaka.PerformClick())
                     card.BtnZandaka.PerformClick()
                 End Using
             End Sub)
        Assert.Equal({"残高照会: ZandakaForm", "KeibaCommander2: 加入者番号、暗証番号、P-ARS番号に誤りがあります｡"}, Dialogs)
    End Sub

    <Fact>
    Public Sub Purchase_FromTheRaceCard_IsAcceptedRecordedAndWarnedTheSecondTime()
        RaceWithBets(3, 100, 7, 200)
        OnUi(Sub()
                 SetLogin("1234")
                 Using card As New KeibaRaceCardForm(_Today, "06", "11")
                     card.Show()
                     ' Only the first purchase's question is answered here. The second click must
                     ' stop at the already-purchased warning without asking again, which is why
                     ' exactly three dialogs are expected.
                     Answer(DialogResult.Yes)
                     card.BtnTohyo.PerformClick()
                     card.BtnTohyo.PerformClick()
                 End Using
             End Sub)
        ' Bets 03 x 100 and 07 x 200 reach the site once. Its balance therefore drops by 300, and
        ' purchase round 1 (KonyuKai = 1) records two history rows.
        Assert.Equal({"03", "07"}, _Site.Bets.Select(Function(b) b.Kaime))
        Assert.Equal(100000 - 300, _Site.IpatAccounts(0).Balance)
        Assert.Equal(2L, Scalar("SELECT COUNT(*) FROM KONYURIREKI WHERE KonyuKai=1"))
        Assert.Equal(300.0, Scalar("SELECT Toshikin FROM SHUSHIHYO"))
        Assert.Equal({"KeibaCommander2: 馬券を購入しますか？", "KeibaCommander2: 馬券を購入しました。"}, Dialogs.Take(2))
        Assert.StartsWith("KeibaCommander2: このレースはすでに購入しています。", Dialogs.Last())
        Assert.Equal(3, Dialogs.Count)
    End Sub

    <Fact>
    Public Sub Purchase_OverTheLimit_IsRefusedBeforeAnyRequest()
        ' A 1,000,000 yen stake is above the 999,900 yen limit named in the expected message.
        RaceWithBets(3, 1000000)
        _Site.Stop()   ' a request would now fail with another message
        OnUi(Sub()
                 SetLogin("1234")
                 Using card As New KeibaRaceCardForm(_Today, "06", "11")
                     card.Show()
                     Answer(DialogResult.Yes)
                     card.BtnTohyo.PerformClick()
                 End Using
             End Sub)
        Assert.Equal("KeibaCommander2: 買目の中に999900円より金額が大きい買目があります。", Dialogs.Last())
        ' No SHUSHIHYO row means the refused purchase recorded nothing.
        Assert.Null(Scalar("SELECT Toshikin FROM SHUSHIHYO"))
    End Sub

    <Fact>
    Public Sub TestForm_UmacaVoteAndBalance()
        OnUi(Sub()
                 Using f As New TestForm
                     f.Show()
                     f.BtnUmaca.PerformClick()
                     f.BtnUmacaZandaka.PerformClick()
                 End Using
             End Sub)
        ' Both TestForm buttons must reach the site on its UMACA channel. They use the card,
        ' birthday and PIN given to the server in the constructor.
        Assert.Equal({"UMACA", "UMACA"}, _Site.Bets.Select(Function(b) b.Channel))
        Assert.Equal({"Kcommon: 4800円"}, Dialogs)
    End Sub

    <Fact>
    Public Sub TestForm_QrRequest_ReachesTheQrPage()
        OnUi(Sub()
                 Using f As New TestForm
                     f.Show()
                     f.BtnSmappy.PerformClick()
                     ' The QR window is taken as the most recently opened form and closed here, so
                     ' no dialog entry is expected.
                     Dim qr = Application.OpenForms.Cast(Of Form).Last()
                     Assert.Equal("スマッピー", qr.Text)
                     Assert.IsType(Of WebBrowser)(qr.Controls(0))
                     qr.Close()
                 End Using
             End Sub)
        Assert.Empty(Dialogs)
    End Sub

    <Fact>
    Public Sub BrowserJobs_WithoutEdge_EndInTheirOwnMessage()
        NewDatabase()
        OnUi(Sub()
                 SetLogin("1234")
                 Using m As New MainForm
                     m.Show()
                     ' Cleared after MainForm is shown so that its start-up dialogs don't shift
                     ' the indices checked below.
                     Dialogs.Clear()
                     m.ToolStripButtonWebLogin.PerformClick()
                     InDialog(Of NyukinForm)(Sub(f) f.BtnNyukin.PerformClick())
                     m.ToolStripButtonNyukin.PerformClick()
                     InDialog(Of ShukkinForm)(Sub(f) f.BtnShukkin.PerformClick())
                     m.ToolStripButtonSeisan.PerformClick()
                 End Using
             End Sub)
        Assert.Equal(5, Dialogs.Count)
        ' Entries 0, 2 and 4 are the three browser jobs' messages. The negative lookahead rejects
        ' the generic error text, so each job must end in a message of its own.
        Assert.All({Dialogs(0), Dialogs(2), Dialogs(4)}, Sub(d) Assert.Matches("^KeibaCommander2: (?!エラーが発生しました)", d))
        Assert.Equal({"入金指示: NyukinForm", "出金指示: ShukkinForm"}, {Dialogs(1), Dialogs(3)})
    End Sub

    ''' <summary>
    ''' Five boxes for each of the three account sets. The order is the same for both form
    ''' instances, so the reload can be compared box by box.
    ''' </summary>
    Private Shared Function Boxes(f As IPATSetForm) As TextBox()
        Return {f.TxtNetId1, f.TxtKanyuNo1, f.TxTanshoNo1, f.TxtP_ArsNo1, f.TxtBiko1, f.TxtNetId2, f.TxtKanyuNo2, f.TxTanshoNo2,
                f.TxtP_ArsNo2, f.TxtBiko2, f.TxtNetId3, f.TxtKanyuNo3, f.TxTanshoNo3, f.TxtP_ArsNo3, f.TxtBiko3}
    End Function

    <Fact>
    Public Sub IPATSetForm_SavesAndReloadsThreeAccountSets()
        OnUi(Sub()
                 Using f As New IPATSetForm
                     f.Show()
                     For Each t In Boxes(f)
                         ' Padding each box's own name with spaces checks two things: each box is
                         ' saved to its own slot, and the values come back trimmed.
                         t.Text = " " & t.Name & " "
                     Next
                     f.RdoLoginInfo2.Checked = True
                     f.RdoDsp2.Checked = True
                     f.BtnSet.PerformClick()
                 End Using
                 Using f As New IPATSetForm
                     f.Show()
                     For Each t In Boxes(f)
                         Assert.Equal(t.Name, t.Text)
                     Next
                     ' After the reload, set 2 is the only enabled group. RdoDsp2 masks the PIN
                     ' boxes with '*', and choosing RdoDsp1 removes the mask.
                     Assert.True(f.RdoLoginInfo2.Checked)
                     Assert.Equal({False, True, False}, {f.GroupBox1.Enabled, f.GroupBox2.Enabled, f.GroupBox3.Enabled})
                     Assert.Equal("*"c, f.TxTanshoNo3.PasswordChar)
                     f.RdoDsp1.Checked = True
                     Assert.Equal(ChrW(0), f.TxTanshoNo3.PasswordChar)
                 End Using
             End Sub)
    End Sub
End Class
