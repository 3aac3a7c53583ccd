Imports System.Data.SQLite
Imports System.IO
Imports Microsoft.Win32

''' <summary>
''' The main window's jobs on JV-Data that the JV-Link replacement serves from a temporary save path:
''' today's races at two venues (05 Tokyo, 09 Hanshin), 09-02 cancelled, with runners, payouts and odds.
''' </summary>
Public Class DataLoadTests
    ''' <summary>
    ''' Today as yyyyMMdd. It is the race day of every record unless another day is passed, so the
    ''' main window lists these races as today's.
    ''' </summary>
    Private Shared ReadOnly Day As String = Now.ToString("yyyyMMdd")
    ''' <summary>
    ''' Creation date written into each record; no assertion depends on it.
    ''' </summary>
    Private Const Made As String = "20240101"
    ''' <summary>
    ''' Set by WithSavePath for the body it runs; Place writes under it.
    ''' </summary>
    Private _Save As String

    ' ---- JV-Data records with the fields the code reads (numbers zero-filled as in JV-Data) ----
    Private Function YS(jj As String, Optional day As String = Nothing) As Byte()
        ' One schedule record for venue jj, on day if given, otherwise on Day.
        Return JvRecord("YS", 380, 3, "1", 4, Made, 12, If(day, DataLoadTests.Day), 20, jj, 22, "01", 24, "01", 26, "1")
    End Function

    Private Function RA(kbn As String, jj As String, rr As String, hasso As String, name As String, Optional day As String = Nothing) As Byte()
        ' hasso is the start as HHmm, and the list shows the deadline one minute earlier: "0001"
        ' becomes 00時00分 and "1540" becomes 15時39分. kbn "9" gives a race shown as 中止, and kbn "0"
        ' deletes the race when loaded.
        Return JvRecord("RA", 1270, 3, kbn, 4, Made, 12, If(day, DataLoadTests.Day), 20, jj, 22, "01", 24, "01", 26, rr, 28, "1", 573, name,
                        617, "13", 619, "A01", 622, "1", 635, "005", 698, "1600", 706, "11", 874, hasso, 882, "16", 884, "16")
    End Function

    Private Function SE(jj As String, rr As String, uma As String, Optional kbn As String = "1") As Byte()
        ' uma is the horse number. With kbn "0" the record deletes that runner, as the data-update
        ' test relies on. A runner numbered "00" is not stored.
        Return JvRecord("SE", 553, 3, kbn, 4, Made, 12, Day, 20, jj, 26, rr, 28, "1", 29, uma, 41, "ウマ" & uma,
                        83, "03", 289, "550000", 325, New String("0"c, 69), 532, New String("0"c, 22))
    End Function

    ' Win on horse 03 (350 yen, 1st favourite), trifecta 03-01-05 (12,340 yen, 12th favourite).
    Private Function HR(jj As String, rr As String) As Byte()
        Return JvRecord("HR", 717, 3, "2", 4, Made, 12, Day, 20, jj, 26, rr, 28, New String("0"c, 690),
                        103, "0300000035001", 604, "030105000012340" & "0012")
    End Function

    ' Odds record O1..O6 announced at MMddHHmm.
    Private Function Odds(type As String, jj As String, rr As String, happyo As String) As Byte()
        ' The digit after "O" picks the record length: "O3" uses index 2, 2652. The last field
        ' goes at 44 for O1 and at 41 for the other types.
        Dim len = {960, 2040, 2652, 4029, 12291, 83283}(CInt(type.Substring(1)) - 1)
        Return JvRecord(type, len, 3, "1", 4, Made, 12, Day, 20, jj, 26, rr, 28, happyo, If(type = "O1", 44, 41), "01001502")
    End Function

    Private Function AllOdds(jj As String, rr As String) As Byte()()
        ' One record of each type O1 to O6, all announced at 01011000, so every odds table gets
        ' rows for the race.
        Return Enumerable.Range(1, 6).Select(Function(i) Odds("O" & i, jj, rr, "01011000")).ToArray()
    End Function

    ''' <summary>Writes the records, one a line, to a file under the save path.</summary>
    Private Sub Place(name As String, ParamArray recs As Byte()())
        ' The name uses '/', which Path.Combine keeps. "data/..." therefore lands in the folder
        ' JVOpen reads, and "cache/..." in the one JVRTOpen reads.
        Dim f = Path.Combine(_Save, name)
        Directory.CreateDirectory(Path.GetDirectoryName(f))
        ' Records are joined with nothing between them. The JV-Link reader splits only on LF, so
        ' each record's own bytes must end its line, or two records read as one.
        File.WriteAllBytes(f, recs.SelectMany(Function(r) r).ToArray())
    End Sub

    ''' <summary>A new database, and a temporary save path set in the registry for the body.</summary>
    Private Sub WithSavePath(body As Action)
        ' The key and value that JVLink.m_savepath reads.
        Const key = "HKEY_CURRENT_USER\Software\JVDTLabLib\JVLink"
        NewDatabase()
        ' A fresh folder for each call, ending in a separator. File names are appended directly,
        ' and nothing left by an earlier test can be read.
        _Save = Path.Combine(Path.GetTempPath(), "jvsave_" & Guid.NewGuid().ToString("N")) & Path.DirectorySeparatorChar
        ' Kept so the Finally can put the earlier value back. An empty restored value makes
        ' m_savepath fall back to its default folder.
        Dim old = Registry.GetValue(key, "SavePath", "")
        Registry.SetValue(key, "SavePath", _Save)
        Try
            Dialogs.Clear()
            ' Dialogs is cleared first, so Messages in the body sees only what the body raised.
            OnUi(body)
        Finally
            ' The value is restored and the folder deleted even when an assertion fails, so later
            ' tests start from the earlier setting.
            Registry.SetValue(key, "SavePath", old)
            If Directory.Exists(_Save) Then Directory.Delete(_Save, True)
        End Try
    End Sub

    ''' <summary>
    ''' Answer for the data forms that work when shown and close themselves (the setup form in
    ''' start-up mode, the live-data form); any other dialog it meets is closed.
    ''' </summary>
    Private Sub LetWork(f As Form)
        ' A setup form with BtnOK visible is waiting for a date, so it is closed like any other
        ' dialog. With BtnOK hidden it is in start-up mode and loads and closes by itself.
        If Not (TypeOf f Is JraVanSokuhoDataForm OrElse (TypeOf f Is JraVanSetupDataForm AndAlso Not CType(f, JraVanSetupDataForm).BtnOK.Visible)) Then f.Close()
    End Sub

    ''' <summary>Answer for the setup form waiting for a date: loads from 2023/12/31.</summary>
    Private Sub SetupFrom20231231(f As Form)
        Dim s = CType(f, JraVanSetupDataForm)
        ' The stored files' stamps all fall after this day, so JVOpen hands them out.
        s.DateTimePicker1.Value = New Date(2023, 12, 31)
        s.BtnOK.PerformClick()
    End Sub

    ''' <summary>The message boxes answered ("caption: message"), without the program's forms.</summary>
    Private Function Messages() As String()
        ' Dialogs entries read "caption: text". For the program's forms the text is the form's
        ' type name, such as NyukinForm, so those entries are filtered out.
        Return Dialogs.Where(Function(d) Not d.EndsWith("Form")).ToArray()
    End Function

    Private Function Query(sql As String) As DataTable
        Using con = DBManager.GetConnectDB(), da As New SQLiteDataAdapter(sql, con)
            Dim t As New DataTable
            da.Fill(t)
            Return t
        End Using
    End Function

    Private Function Count(tableAndWhere As String) As Integer
        ' The argument is pasted after FROM, so a WHERE clause may follow the table name, as in
        ' Count("ODDS_TAN WHERE RaceNo='02'").
        Return CInt(Query("SELECT COUNT(*) FROM " & tableAndWhere).Rows(0)(0))
    End Function

    Private Function Column(f As MainForm, c As Integer) As String()
        ' Reads column c of every row from 2 on, because rows 0 and 1 hold no races. A grid
        ' listing four races has six rows and gives four values.
        Return Enumerable.Range(2, f.C1FlexGridProgram.Rows.Count - 2).Select(Function(r) CStr(f.C1FlexGridProgram(r, c))).ToArray()
    End Function

    ''' <summary>Stored data: the schedule, five races (09-02 cancelled), runners, a payout, odds, a breeding horse.</summary>
    Private Sub PlaceStoredData()
        ' Every stored file has the stamp 20240101120000, which is later than the load-from time
        ' and becomes RACE's LastTime after a load.
        Place("data/YSCH_20240101120000.txt", YS("05"), YS("09"))
        ' Five races with starts 0001, 0002, 2357, 2358 and 2359. The runner records include a
        ' "00" horse, so the tests can check that it is dropped.
        Place("data/RACE_20240101120000.txt", {RA("2", "05", "01", "0001", "東京１Ｒ"), RA("2", "05", "02", "2359", "東京２Ｒ"),
              RA("2", "05", "03", "2358", "東京３Ｒ"), RA("2", "09", "01", "0002", "阪神１Ｒ"), RA("9", "09", "02", "2357", "阪神２Ｒ"),
              SE("05", "01", "01"), SE("05", "01", "03"), SE("05", "01", "00"), HR("05", "01")}.Concat(AllOdds("05", "01")).ToArray())
        ' A single breeding record, which appears as one HANSHOKU row after a load.
        Place("data/BLDN_20240101120000.txt", JvRecord("HN", 76, 3, "1", 4, Made, 12, "1234567890", 30, "2019100001"))
    End Sub

    ''' <summary>Today's races stored through the program's own Entry classes, and the main window opened on them.</summary>
    Private Function OpenMain() As MainForm
        ' Entered directly rather than through JV-Link, and the save-path folder stays empty. The
        ' four races 05-01, 05-02, 09-01 and cancelled 09-02 are the rows the list starts with.
        Dim sch As New DBAccessSchedule, race As New DBAccessRace
        sch.EntrySchedule(YS("05"))
        sch.EntrySchedule(YS("09"))
        For Each r In {RA("2", "05", "01", "0001", "東京１Ｒ"), RA("2", "05", "02", "2359", "東京２Ｒ"), RA("2", "09", "01", "0002", "阪神１Ｒ"), RA("9", "09", "02", "2357", "阪神２Ｒ")}
            race.EntryRace(r)
        Next
        Call New DBAccessUmaRace().EntryUmaRace(SE("05", "01", "01"))
        Call New DBAccessHarai().EntryHarai(HR("05", "01"))
        Dim f As New MainForm   ' the start-up's setup form waits for a date (JVDATA_ADMIN is empty): closed unanswered
        f.Show()
        ' Messages are pumped so the start-up runs to its end before the test acts. The dialogs it
        ' raised are then cleared.
        Pump(100)
        Dialogs.Clear()
        Return f
    End Function

    <Fact>
    Public Sub StartUp_LoadsWhatIsNewerThanTheAdminTimesThenTheLiveDataThenListsTheRaces()
        WithSavePath(
            Sub()
                Using con = DBManager.GetConnectDB(), cmd = con.CreateCommand()
                    ' Every spec's admin time is 20231231000000, and JVOpen takes only files
                    ' stamped later. RACE_20231230120000 is therefore skipped, and its "older
                    ' file" race never arrives.
                    cmd.CommandText = "INSERT INTO JVDATA_ADMIN (DataSpec, LastTime) VALUES ('YSCH', @t), ('RACE', @t), ('DIFN', @t), ('BLDN', @t)"
                    cmd.Parameters.AddWithValue("@t", "20231231000000")
                    cmd.ExecuteNonQuery()
                End Using
                PlaceStoredData()
                Place("data/RACE_20231230120000.txt", RA("2", "06", "01", "1000", "older file"))
                ' Live files are named spec_key under cache. Here the key is the day for the 09-01
                ' payout, and the day plus "0501" for an O1 record of 05-01.
                Place("cache/0B12_" & Day & ".txt", HR("09", "01"))
                Place("cache/0B30_" & Day & "0501.txt", Odds("O1", "05", "01", "01011100"))
                ' One answer for each of the two data forms the start-up opens.
                Answer(AddressOf LetWork)
                Answer(AddressOf LetWork)
                Using f As New MainForm
                    Assert.Empty(Messages())
                    ' The counts add stored and live data. HARAI holds stored 05-01 and live
                    ' 09-01. ODDS_TAN, ODDS_FUKU and ODDS_WAKU each get a row from the stored O1
                    ' and one from the live O1. The other odds tables come only from the stored O2
                    ' to O6.
                    Assert.Equal(2, Count("SCHEDULE"))
                    Assert.Equal(5, Count("RACE"))
                    Assert.Equal(2, Count("UMA_RACE"))   ' the runner numbered 00 is dropped
                    Assert.Equal(2, Count("HARAI"))
                    For Each t In {"ODDS_TAN", "ODDS_FUKU", "ODDS_WAKU"}
                        Assert.Equal(2, Count(t))
                    Next
                    For Each t In {"ODDS_2RF", "ODDS_WIDE", "ODDS_2RT", "ODDS_3RF", "ODDS_3RT", "HANSHOKU"}
                        Assert.Equal(1, Count(t))
                    Next
                    ' RACE's LastTime becomes the stamp of the last file JVOpen opened for it.
                    Assert.Equal("20240101120000", Query("SELECT LastTime FROM JVDATA_ADMIN WHERE DataSpec='RACE'").Rows(0)(0))
                    ' Rows follow the deadline order: 05-01 (0001), 09-01 (0002), 09-02 (2357),
                    ' 05-03 (2358), 05-02 (2359).
                    Assert.Equal({"東京", "阪神", "阪神", "東京", "東京"}, Column(f, 0))
                    ' Index 1 is 09-01, whose payout came only from the live file.
                    Assert.Equal("350円", Column(f, 12)(1))   ' the live payout of 09-01
                End Using
            End Sub)
    End Sub

    <Fact>
    Public Sub RaceList_ShowsDeadlinesResultsAndRowColoursWithTheCancelledRace()
        ' Deadlines at 00:00 (past), 00:01 (past), 23:56 (cancelled), 23:58 (ahead).
        WithSavePath(
            Sub()
                Using f = OpenMain()
                    Dim g = f.C1FlexGridProgram
                    ' Four rows with starts 0001, 0002, 2357 and 2359, so race numbers read 1R,
                    ' 1R, 2R, 2R.
                    Assert.Equal({"1R", "1R", "2R", "2R"}, Column(f, 1))
                    Assert.Equal({"00時00分", "00時01分", "23時56分", "23時58分"}, Column(f, 2))
                    ' Column 11 holds the win horse and column 15 the trifecta, with 中止 for the
                    ' cancelled 09-02. Only 05-01 has a payout.
                    Assert.Equal({"03", "", "中止", ""}, Column(f, 11))
                    Assert.Equal({"350円", "", "", ""}, Column(f, 12))
                    Assert.Equal({"03-01-05", "", "中止", ""}, Column(f, 15))
                    Assert.Equal({"12,340円", "", "", ""}, Column(f, 16))
                    ' Near midnight the clock passes 23:58 or has not reached 00:01, so the colours are checked between.
                    If Now.TimeOfDay > New TimeSpan(0, 10, 0) AndAlso Now.TimeOfDay < New TimeSpan(23, 45, 0) Then
                        ' Style by row: the two past deadlines use TimeOver, the cancelled race
                        ' TimeCancel and the 23:58 deadline TimeBefore.
                        Assert.Equal({"Big.TimeOver.Center", "Big.TimeOver.Center", "Big.TimeCancel.Center", "Big.TimeBefore.Center"},
                                     Enumerable.Range(2, 4).Select(Function(r) g.GetCellStyle(r, 0).Name))
                    End If
                End Using
            End Sub)
    End Sub

    <Fact>
    Public Sub DataUpdateButton_LoadsFromThePickedDateAndAppliesDeleteRecords()
        WithSavePath(
            Sub()
                Using f = OpenMain()
                    ' nothing on file yet: the stored schedule stays
                    Answer(AddressOf SetupFrom20231231)
                    ' No data folder exists yet, so JVOpen returns -1, and the schedule entered by
                    ' OpenMain is all that remains.
                    f.ToolStripButtonDBUpdate.PerformClick()
                    Assert.Equal(2, Count("SCHEDULE"))
                    PlaceStoredData()
                    ' a later file deletes race 05-03 and runner 03 of race 05-01
                    Place("data/RACE_20240102120000.txt", RA("0", "05", "03", "2358", ""), SE("05", "01", "03", "0"))
                    ' Files are sorted by name, so RACE_20240102120000 is read after
                    ' RACE_20240101120000. Its deletions therefore come after the races and
                    ' runners loaded before them.
                    Answer(AddressOf SetupFrom20231231)
                    f.ToolStripButtonDBUpdate.PerformClick()
                    Assert.Empty(Messages())
                    Assert.Equal(0, Count("RACE WHERE KaijyoNo='05' AND RaceNo='03'"))
                    ' OpenMain stored runner 01. The reload adds 03, skips 00, and the later file
                    ' deletes 03 again.
                    Assert.Equal({"01"}, Query("SELECT Umaban FROM UMA_RACE").Rows.Cast(Of DataRow).Select(Function(r) CStr(r(0))))
                    Assert.Equal(1, Count("HANSHOKU"))
                    Assert.Equal(1, Count("ODDS_3RT"))
                    ' The newer of the two RACE files sets LastTime.
                    Assert.Equal("20240102120000", Query("SELECT LastTime FROM JVDATA_ADMIN WHERE DataSpec='RACE'").Rows(0)(0))
                    ' Five races minus the deleted 05-03.
                    Assert.Equal(4, Column(f, 0).Length)
                End Using
            End Sub)
    End Sub

    <Fact>
    Public Sub SaishinButton_LoadsTheDaysLiveDataAndRefreshesTheList()
        WithSavePath(
            Sub()
                Using f = OpenMain()
                    ' md is MMdd, the first four digits of the MMddHHmm announcement times.
                    Dim md = Day.Substring(4)
                    ' One live file can carry several record types: the new race 05-03, runner 03
                    ' of 05-01 and the payout of 09-01.
                    Place("cache/0B12_" & Day & ".txt", RA("2", "05", "03", "2358", "東京３Ｒ"), SE("05", "01", "03"), HR("09", "01"))
                    ' A TC record moving the start of 05-02 to 2330, which the list shows one
                    ' minute earlier.
                    Place("cache/0B14_" & Day & ".txt", JvRecord("TC", 43, 3, "1", 4, Made, 12, Day, 20, "05", 26, "02", 28, md & "0900", 36, "2330", 40, "2359"))
                    Place("cache/0B13_" & Day & ".txt", JvRecord("DM", 301, 3, "1", 4, Made, 12, Day, 20, "05", 26, "01", 32, "0101234", 47, "0301200"))
                    Place("cache/0B11_" & Day & ".txt", JvRecord("WH", 845, 3, "1", 4, Made, 12, Day, 20, "05", 26, "01", 36, "01", 74, "480+002", 81, "03", 119, "502-004", 126, "00"))
                    Place("cache/0B30_" & Day & "0502.txt", AllOdds("05", "02"))
                    ' timed odds of 05-02 (deadline 23:58 from RACE): kept at 09:30 and from 23:38, not at 10:00
                    Place("cache/0B41_" & Day & "0502.txt", Odds("O1", "05", "02", md & "0930"), Odds("O1", "05", "02", md & "1000"), Odds("O1", "05", "02", md & "2345"))
                    Answer(AddressOf LetWork)
                    ' LetWork lets the live-data form run and close by itself.
                    f.BtnSaishin.PerformClick()
                    Assert.Empty(Messages())
                    Assert.Equal(5, Count("RACE"))
                    Assert.Equal(2, Count("HARAI"))
                    ' The WH field "480+002" is stored split into weight 480, sign + and change
                    ' 002. The DM field supplies the time and the rank.
                    Dim u = Query("SELECT Umaban, DMTime, DMJyuni, BaTaijyu, ZogenFugo, ZogenSa FROM UMA_RACE WHERE KaijyoNo='05' AND RaceNo='01' ORDER BY Umaban")
                    Assert.Equal({"01", "01234", "02", "480", "+", "002"}, u.Rows(0).ItemArray.Select(Function(x) CStr(x)))
                    Assert.Equal({"03", "01200", "01", "502", "-", "004"}, u.Rows(1).ItemArray.Select(Function(x) CStr(x)))
                    ' Three win-odds rows: one from the 0B30 file and the two timed records kept
                    ' from 0B41.
                    Assert.Equal(3, Count("ODDS_TAN WHERE RaceNo='02'"))
                    For Each t In {"ODDS_2RF", "ODDS_WIDE", "ODDS_2RT", "ODDS_3RF", "ODDS_3RT"}
                        Assert.Equal(1, Count(t & " WHERE RaceNo='02'"))
                    Next
                    Assert.Equal(5, Column(f, 0).Length)
                    Assert.Contains("23時29分", Column(f, 2))   ' the changed start 23:30 of 05-02
                End Using
            End Sub)
    End Sub

    <Fact>
    Public Sub VenueTree_ListsTheRacesOfTheClickedVenueThenAllAgain()
        WithSavePath(
            Sub()
                Using f = OpenMain()
                    ' NodeMouseClick is raised through TreeView's protected OnNodeMouseClick,
                    ' invoked by reflection, as a real mouse click would raise it.
                    Dim click = Sub(n As TreeNode) GetType(TreeView).GetMethod("OnNodeMouseClick", Reflection.BindingFlags.Instance Or Reflection.BindingFlags.NonPublic).
                                    Invoke(f.tvwKaijyo, {New TreeNodeMouseClickEventArgs(n, MouseButtons.Left, 1, 0, 0)})
                    Dim root = f.tvwKaijyo.Nodes(0)
                    Assert.Equal({"東京", "阪神"}, root.Nodes.Cast(Of TreeNode).Select(Function(n) n.Text))
                    ' root.Nodes(1) is 阪神, so only 09-01 and the cancelled 09-02 are listed.
                    ' Clicking the root afterwards lists all four races again.
                    click(root.Nodes(1))
                    Assert.Equal({"阪神", "阪神"}, Column(f, 0))
                    Assert.Equal({"", "中止"}, Column(f, 11))
                    ' Row 3 is the second listed row, the cancelled 09-02.
                    Assert.Equal("Big.TimeCancel.Center", f.C1FlexGridProgram.GetCellStyle(3, 0).Name)
                    click(root)
                    Assert.Equal(4, Column(f, 0).Length)
                End Using
            End Sub)
    End Sub

    <Fact>
    Public Sub DateButton_ListsTheRacesOfThePickedDay()
        ' Queues an answer for SelectDateForm. The year item reads "yyyy年", and the date item is
        ' the first whose text starts with "MM月dd", whatever follows.
        Dim pick = Sub(day As String)
                       Answer(Sub(d)
                                  Dim s = CType(d, SelectDateForm)
                                  s.CboYear.SelectedItem = day.Substring(0, 4) & "年"
                                  s.CboMMDD.SelectedItem = s.CboMMDD.Items.Cast(Of String).First(Function(x) x.StartsWith(day.Substring(4, 2) & "月" & day.Substring(6, 2)))
                                  s.BtnOK.PerformClick()
                              End Sub)
                   End Sub
        WithSavePath(
            Sub()
                Using f = OpenMain()
                    ' A day a week back, given its own schedule and race, so the picked day holds
                    ' exactly one race.
                    Dim other = Now.AddDays(-7).ToString("yyyyMMdd")
                    Call New DBAccessSchedule().EntrySchedule(YS("06", other))
                    Call New DBAccessRace().EntryRace(RA("2", "06", "11", "1540", "中山１１Ｒ", other))
                    pick(other)
                    f.BtnDate.PerformClick()
                    Assert.Empty(Messages())
                    Assert.Equal(other.Substring(0, 4) & "年" & other.Substring(4, 2) & "月" & other.Substring(6, 2) & "日", f.BtnDate.Text)
                    Assert.Equal({"中山"}, Column(f, 0))
                    Assert.Equal({"15時39分"}, Column(f, 2))
                    Assert.Equal({"中山"}, f.tvwKaijyo.Nodes(0).Nodes.Cast(Of TreeNode).Select(Function(n) n.Text))
                End Using
            End Sub)
        ' With no race day up to today at the start, the clock and the deadline colours start with the picked day.
        WithSavePath(
            Sub()
                ' A day a week ahead, so no race day up to today exists when MainForm starts.
                Dim ahead = Now.AddDays(7).ToString("yyyyMMdd")
                Call New DBAccessSchedule().EntrySchedule(YS("06", ahead))
                Call New DBAccessRace().EntryRace(RA("2", "06", "11", "1540", "中山１１Ｒ", ahead))
                Using f As New MainForm
                    f.Show()
                    pick(ahead)
                    f.BtnDate.PerformClick()
                    Assert.Equal({"中山"}, Column(f, 0))
                    Assert.True(f.Timer1.Enabled And f.Timer2.Enabled)
                End Using
            End Sub)
    End Sub

    <Fact>
    Public Sub RaceCardCell_OpensTheCardOfARaceWithoutOdds()
        WithSavePath(
            Sub()
                Using f = OpenMain()
                    ' a click on the card cell of the third row, the cancelled 09-02 (no odds, no runners)
                    Dim rc = f.C1FlexGridProgram.GetCellRect(4, 3, False)
                    Dim e As New MouseEventArgs(MouseButtons.Left, 1, rc.X + 5, rc.Y + 5, 0)
                    ' Both OnMouseDown and OnMouseClick are invoked, so a handler on either one
                    ' runs as it would for a real click.
                    For Each m In {"OnMouseDown", "OnMouseClick"}
                        GetType(Control).GetMethod(m, Reflection.BindingFlags.Instance Or Reflection.BindingFlags.NonPublic).Invoke(f.C1FlexGridProgram, {e})
                    Next
                    ' Single() also checks that exactly one card form opened.
                    Dim card = Application.OpenForms.OfType(Of KeibaRaceCardForm).Single()
                    Assert.EndsWith("阪神 02R", card.Text)
                    card.Close()
                    Assert.Empty(Messages())
                End Using
            End Sub)
    End Sub

    <Fact>
    Public Sub DataBaseButton_ResetsTheDatabaseAndFetchesAgain()
        WithSavePath(
            Sub()
                Using f = OpenMain()
                    PlaceStoredData()
                    ' listed and left are set inside the answers and checked after the dialogs
                    ' close. A left of -1 would show that the setup form was never reached.
                    Dim listed = 0, left = -1
                    ' Answers are used in queue order: the maintenance form, Yes to the rebuild
                    ' question, OK after it, the setup form, then the live-data form.
                    Answer(Sub(d)
                               Dim m = CType(d, DataBaseMaintenanceForm)
                               listed = m.lstvwDB.Items.Count
                               m.BeginInvoke(Sub() m.BtnDbRestruct.PerformClick())   ' its question comes on a later tick
                           End Sub)
                    Answer(DialogResult.Yes)
                    Answer(DialogResult.OK)
                    Answer(Sub(d)
                               ' RACE is counted as the setup form appears. A 0 shows the rebuild
                               ' emptied the database before the reload.
                               left = Count("RACE")
                               SetupFrom20231231(d)
                           End Sub)
                    Answer(AddressOf LetWork)
                    f.ToolStripButtonDataBaseMaintenance.PerformClick()
                    ' The two messages are the rebuild question and the OK notice; Messages
                    ' filters out the forms.
                    Assert.Equal(2, Messages().Length)
                    Assert.Equal({1, 0}, {listed, left})
                    Assert.Equal(5, Count("RACE"))
                    Assert.Equal(5, Column(f, 0).Length)
                End Using
            End Sub)
        ' Started on an empty database, the races that the maintenance loads are listed.
        WithSavePath(
            Sub()
                Using f As New MainForm
                    f.Show()
                    PlaceStoredData()
                    ' The rebuild click is posted with BeginInvoke so that it runs inside the
                    ' maintenance form's modal loop.
                    Answer(Sub(d) d.BeginInvoke(Sub() CType(d, DataBaseMaintenanceForm).BtnDbRestruct.PerformClick()))
                    Answer(DialogResult.Yes)
                    Answer(DialogResult.OK)
                    Answer(AddressOf SetupFrom20231231)
                    Answer(AddressOf LetWork)
                    f.ToolStripButtonDataBaseMaintenance.PerformClick()
                    Assert.Equal(5, Column(f, 0).Length)
                    ' Starting from an empty database, both timers must run once the maintenance
                    ' has loaded races.
                    Assert.True(f.Timer1.Enabled And f.Timer2.Enabled)
                End Using
            End Sub)
    End Sub

    <Fact>
    Public Sub JVLinkButton_SavesTheSavePath()
        WithSavePath(
            Sub()
                Using f = OpenMain()
                    Answer(Sub(d)
                               ' The settings dialog has a single TextBox. Its AcceptButton is the
                               ' OK button, which closes the dialog with OK and saves the trimmed
                               ' text.
                               d.Controls.OfType(Of TextBox).Single().Text = "/tmp/jvlink-other/"
                               d.AcceptButton.PerformClick()
                           End Sub)
                    f.ToolStripButtonJVLink.PerformClick()
                    ' The path already ends in '/', so m_savepath returns it unchanged.
                    ' WithSavePath restores the earlier value afterwards.
                    Assert.Equal("/tmp/jvlink-other/", New JVDTLabLib.JVLink().m_savepath)
                End Using
            End Sub)
    End Sub

    <Fact>
    Public Sub EnvSetButton_SavesTheVoiceAlerts()
        ' The two alert settings are read before the test and written back in Finally.
        ' WithSavePath restores only the save path.
        Dim old = {RegistryCom.GetCurrentUserRegistry(REG_ENV_SUBKEY, "TimeAlertSound1", "0"), RegistryCom.GetCurrentUserRegistry(REG_ENV_SUBKEY, "TimeAlertSound2", "0")}
        Try
            WithSavePath(
                Sub()
                    Using f = OpenMain()
                        Answer(Sub(d)
                                   Dim env = CType(d, EnvSetForm)
                                   env.ChkTimeAlertSound1.Checked = True
                                   env.ChkTimeAlertSound2.Checked = False
                                   env.BtnOK.PerformClick()
                               End Sub)
                        f.ToolStripButtonEnvSet.PerformClick()
                        Assert.Equal("1", RegistryCom.GetCurrentUserRegistry(REG_ENV_SUBKEY, "TimeAlertSound1", "0"))
                        Assert.Equal("0", RegistryCom.GetCurrentUserRegistry(REG_ENV_SUBKEY, "TimeAlertSound2", "0"))
                    End Using
                End Sub)
        Finally
            RegistryCom.SaveCurrentUserRegistry(REG_ENV_SUBKEY, "TimeAlertSound1", old(0))
            RegistryCom.SaveCurrentUserRegistry(REG_ENV_SUBKEY, "TimeAlertSound2", old(1))
        End Try
    End Sub

    <Fact>
    Public Sub JraButton_OpensTheSiteWithTheDesktopOpener()
        ' The click must open exactly this one URL.
        Assert.Equal({"http://www.jra.go.jp/"}, OpenedUrls(1, Sub() WithSavePath(
            Sub()
                Using f = OpenMain()
                    f.ToolStripButtonJRA.PerformClick()
                End Using
            End Sub)))
    End Sub

    <Fact>
    Public Sub CloseButton_AsksAndClosesOnlyOnOK()
        WithSavePath(
            Sub()
                Using f = OpenMain()
                    ' Cancel keeps the window visible, and only the OK answer hides it. Both
                    ' questions count as messages.
                    Answer(DialogResult.Cancel)
                    f.BtnClose.PerformClick()
                    Assert.True(f.Visible)
                    Answer(DialogResult.OK)
                    f.BtnClose.PerformClick()
                    Assert.False(f.Visible)
                    Assert.Equal(2, Messages().Length)
                End Using
            End Sub)
    End Sub
End Class
