' Shows one jockey's ride in a chosen race and up to 100 of that jockey's earlier rides, in two
' C1FlexGrid tables below a small header grid. The constructor stores the race key, lays out the
' header grid, then card 1, then card 2. Each card's position is computed from the grid above it.
' It then loads the race's entry list into _UmaRace and fills card 1 before card 2. ReadShussoHyo1
' records the current horse, venue, track type, distance and weight in fields, and ReadShussoHyo2
' compares each past ride against those fields to choose a LightBlue or LightYellow cell style, so
' the two reads must run in that order.
Imports C1.Win.C1FlexGrid
Friend Class KishuRirekiForm

    ''' <summary>
    ''' Race key passed to the constructor and used as query parameters; _KaijyoNo is later replaced
    ''' by the venue read from the current-race row.
    ''' </summary>
    Private _KishuCD As String
    Private _Kaisaibi As String
    Private _KaijyoNo As String
    Private _RaceNo As String
    ''' <summary>
    ''' _KettoNo through _Kinryo are written only by ReadShussoHyo1 and read by ReadShussoHyo2 for
    ''' highlighting; if no single current-race row is found they keep their defaults (Nothing, or 0
    ''' for _Kinryo).
    ''' </summary>
    Private _KettoNo As String
    Private _TrackShubetsuCD As String
    Private _Kyori As String
    ''' <summary>
    ''' Carried weight in kilograms, derived as Futan / 10, and compared with each past ride's
    ''' weight.
    ''' </summary>
    Private _Kinryo As Decimal

    ''' <summary>
    ''' Instance used only by the constructor to load _UmaRace.
    ''' </summary>
    Private DBAccess As New DBAccess()
    ''' <summary>
    ''' Entry list of the current race; ReadShussoHyo1 searches it by horse number to get win odds
    ''' and popularity for card 1.
    ''' </summary>
    Private _UmaRace() As DBAccess.UmaRaceStruct

    '=========================================================================================
    '　機能：コンストラクタ
    ' 備考：
    '=========================================================================================
    Public Sub New(ByVal pKaisaibi As String,
                   ByVal pKaijyoNo As String,
                   ByVal pRaceNo As String,
                   ByVal pKishuCD As String,
                   ByVal pKishuRyakusho As String)

        ' この呼び出しはデザイナーで必要です。
        InitializeComponent()

        Me.Icon = My.Resources.softicon

        ' The "100" in the caption matches the LIMIT 100 in ReadShussoHyo2's query.
        Me.Text = "騎手戦歴（" & pKishuCD & ":" & pKishuRyakusho & ")　直近100戦"

        _KishuCD = pKishuCD
        _Kaisaibi = pKaisaibi
        _KaijyoNo = pKaijyoNo
        _RaceNo = pRaceNo

        'FlexGridの共通設定
        Call SetFlexGridCellStyle(C1FlexGridKishuInfo)
        Call SetFlexGridCellStyle(C1FlexGridUmaRace1)
        Call SetFlexGridCellStyle(C1FlexGridUmaRace2)

        '騎手戦歴情報
        Call ClearC1FlexGridKishuInfo()

        '今走出馬表
        Call ClearC1FlexGridUmaRace(1)

        '戦歴
        Call ClearC1FlexGridUmaRace(2)

        '騎手コード、騎手略称
        C1FlexGridKishuInfo(0, 0) = pKishuCD
        C1FlexGridKishuInfo(0, 1) = pKishuRyakusho
        ' The single row of the info grid gets large light-yellow styles: the code centred, the
        ' abbreviation left-aligned.
        C1FlexGridKishuInfo.SetCellStyle(0, 0, "Big.Output.Center.LightYellow.Black")
        C1FlexGridKishuInfo.SetCellStyle(0, 1, "Big.Output.Left.LightYellow.Black")

        'レースの出馬表を取得
        _UmaRace = DBAccess.GetUmaRace(_Kaisaibi, _KaijyoNo, _RaceNo)

        '今走出馬表
        Call ReadShussoHyo1()

        '戦歴
        Call ReadShussoHyo2()

    End Sub

    '=========================================================================================
    '　機能：騎手戦歴C1FlexGrid初期化
    ' 備考：
    '=========================================================================================
    Private Sub ClearC1FlexGridKishuInfo()

        Dim lSizeW As Integer
        Dim lSizeH As Integer

        Try

            C1FlexGridKishuInfo.ShowButtons = ShowButtonsEnum.Never
            C1FlexGridKishuInfo.Styles.Normal.WordWrap = True

            ' One row and two columns with no fixed cells: column 0 receives the jockey code and
            ' column 1 the abbreviation, both written by the constructor.
            C1FlexGridKishuInfo.Cols.Count = 2
            C1FlexGridKishuInfo.Rows.Count = 1
            C1FlexGridKishuInfo.Rows.Fixed = 0
            C1FlexGridKishuInfo.Cols.Fixed = 0
            C1FlexGridKishuInfo.Cols.Frozen = 0
            C1FlexGridKishuInfo.AllowEditing = False
            C1FlexGridKishuInfo.AllowMerging = AllowMergingEnum.FixedOnly
            C1FlexGridKishuInfo.Styles.Fixed.TextAlign = TextAlignEnum.CenterCenter
            C1FlexGridKishuInfo.Styles.Normal.ImageAlign = ImageAlignEnum.CenterCenter
            C1FlexGridKishuInfo.ScrollBars = ScrollBars.None

            C1FlexGridKishuInfo.Rows(0).Height = 35

            C1FlexGridKishuInfo.Cols(0).Width = 100
            C1FlexGridKishuInfo.Cols(1).Width = 250


            ' The control is sized to its content plus 2 for the border: widths 100+250+2 = 352,
            ' height 35+2 = 37, so with scroll bars off nothing is hidden.
            lSizeW = 0
            For ii = 0 To C1FlexGridKishuInfo.Cols.Count - 1
                lSizeW = lSizeW + C1FlexGridKishuInfo.Cols(ii).Width
            Next
            lSizeH = 0
            For ii = 0 To C1FlexGridKishuInfo.Rows.Count - 1
                lSizeH = lSizeH + C1FlexGridKishuInfo.Rows(ii).Height
            Next

            C1FlexGridKishuInfo.Width = lSizeW + 2
            C1FlexGridKishuInfo.Height = lSizeH + 2

            ' Fixed origin at (10, 10); card 1 and card 2 are placed relative to this grid's Top
            ' and Height.
            C1FlexGridKishuInfo.Left = 10
            C1FlexGridKishuInfo.Top = 10

        Catch ex As Exception
            ' Errors go to ExceptionProcess instead of propagating, so the constructor carries on
            ' with the next steps.
            Call ExceptionProcess(ex)
        End Try

    End Sub

    '=========================================================================================
    '　機能：出馬表2 C1FlexGrid初期化
    ' 備考：
    '=========================================================================================
    Private Sub ClearC1FlexGridUmaRace(ByVal pCardNo As Integer)
        Dim flexGrid As C1FlexGrid

        ' Card 1 is the current-race grid and card 2 the history grid; any other number returns
        ' without touching either.
        If pCardNo = 1 Then
            flexGrid = C1FlexGridUmaRace1
        ElseIf pCardNo = 2 Then
            flexGrid = C1FlexGridUmaRace2
        Else
            Exit Sub
        End If

        Dim lSizeW As Integer
        Dim lSizeH As Integer

        Try
            flexGrid.ShowButtons = ShowButtonsEnum.Never
            flexGrid.Styles.Normal.WordWrap = True

            ' 21 columns, one per header written below (indices 0 to 20). Card 1 gets the header
            ' plus one data row; card 2 starts with the header only and ReadShussoHyo2 later sets
            ' its row count from the query result.
            flexGrid.Cols.Count = 21
            If pCardNo = 1 Then
                flexGrid.Rows.Count = 2
            ElseIf pCardNo = 2 Then
                flexGrid.Rows.Count = 1
            End If
            flexGrid.Rows.Fixed = 1
            flexGrid.Cols.Fixed = 0
            flexGrid.Cols.Frozen = 0
            flexGrid.AllowEditing = False
            flexGrid.AllowMerging = AllowMergingEnum.FixedOnly
            flexGrid.Styles.Fixed.TextAlign = TextAlignEnum.CenterCenter
            flexGrid.Styles.Normal.ImageAlign = ImageAlignEnum.CenterCenter
            ' Card 1 is sized to fit exactly, so it needs no scroll bars; card 2 has a fixed
            ' height and scrolls vertically through its rows.
            If pCardNo = 1 Then
                flexGrid.ScrollBars = ScrollBars.None
            ElseIf pCardNo = 2 Then
                flexGrid.ScrollBars = ScrollBars.Vertical
            End If

            ' The 60-pixel header row, with word wrap on, holds titles split by vbCrLf into up to
            ' three lines, such as the three-character blinker title.
            flexGrid.Rows(0).Height = 60

            If pCardNo = 1 Then
                flexGrid.Rows(1).Height = 25
            End If

            ' ii walks the header columns left to right; the column widths set below and the cells
            ' written by ReadShussoHyo1 and ReadShussoHyo2 use the same column numbers, so a
            ' column added here must be added in all three places.
            Dim ii = 0
            '------------------------------------------------
            If pCardNo = 1 Then
                flexGrid(0, ii) = "今走"
            ElseIf pCardNo = 2 Then
                flexGrid(0, ii) = "過去走"
            End If
            flexGrid.SetCellStyle(0, ii, "Title")

            ii = ii + 1
            flexGrid(0, ii) = "開催日"
            flexGrid.SetCellStyle(0, ii, "Title")
            ii = ii + 1
            flexGrid(0, ii) = "場"
            flexGrid.SetCellStyle(0, ii, "Title")
            ii = ii + 1
            flexGrid(0, ii) = "Ｒ"
            flexGrid.SetCellStyle(0, ii, "Title")
            ii = ii + 1
            flexGrid(0, ii) = "グレ" & vbCrLf & "ード"
            flexGrid.SetCellStyle(0, ii, "Title")
            ii = ii + 1
            flexGrid(0, ii) = "レース名"
            flexGrid.SetCellStyle(0, ii, "Title")

            ii = ii + 1
            flexGrid(0, ii) = "トラ" & vbCrLf & "ック"
            flexGrid.SetCellStyle(0, ii, "Title")
            ii = ii + 1
            flexGrid(0, ii) = "距離"
            flexGrid.SetCellStyle(0, ii, "Title")
            ii = ii + 1
            flexGrid(0, ii) = "走破" & vbCrLf & "タイム"
            flexGrid.SetCellStyle(0, ii, "Title")
            ii = ii + 1
            flexGrid(0, ii) = "重量" & vbCrLf & "種別"
            flexGrid.SetCellStyle(0, ii, "Title")

            ii = ii + 1
            flexGrid(0, ii) = "性別" & vbCrLf & "制限"
            flexGrid.SetCellStyle(0, ii, "Title")

            ii = ii + 1
            flexGrid(0, ii) = "頭" & vbCrLf & "数"
            flexGrid.SetCellStyle(0, ii, "Title")
            ii = ii + 1
            flexGrid(0, ii) = "馬" & vbCrLf & "番"
            flexGrid.SetCellStyle(0, ii, "Title")
            ii = ii + 1
            flexGrid(0, ii) = "斤" & vbCrLf & "量"
            flexGrid.SetCellStyle(0, ii, "Title")
            ii = ii + 1
            flexGrid(0, ii) = "遮" & vbCrLf & "眼" & vbCrLf & "革"
            flexGrid.SetCellStyle(0, ii, "Title")

            ii = ii + 1
            flexGrid(0, ii) = "馬体重"
            flexGrid.SetCellStyle(0, ii, "Title")
            ii = ii + 1
            flexGrid(0, ii) = "増減"
            flexGrid.SetCellStyle(0, ii, "Title")

            ii = ii + 1
            flexGrid(0, ii) = "馬名"
            flexGrid.SetCellStyle(0, ii, "Title")

            ii = ii + 1
            flexGrid(0, ii) = "オッズ"
            flexGrid.SetCellStyle(0, ii, "Title")
            ii = ii + 1
            flexGrid(0, ii) = "人" & vbCrLf & "気"
            flexGrid.SetCellStyle(0, ii, "Title")
            ii = ii + 1
            flexGrid(0, ii) = "着" & vbCrLf & "順"
            flexGrid.SetCellStyle(0, ii, "Title")

            ' The 21 widths add up to 1325 pixels.
            flexGrid.Cols(0).Width = 55
            flexGrid.Cols(1).Width = 110
            flexGrid.Cols(2).Width = 50
            flexGrid.Cols(3).Width = 50
            flexGrid.Cols(4).Width = 50
            flexGrid.Cols(5).Width = 165
            flexGrid.Cols(6).Width = 40
            flexGrid.Cols(7).Width = 65
            flexGrid.Cols(8).Width = 65
            flexGrid.Cols(9).Width = 50
            flexGrid.Cols(10).Width = 50
            flexGrid.Cols(11).Width = 35
            flexGrid.Cols(12).Width = 35
            flexGrid.Cols(13).Width = 65
            flexGrid.Cols(14).Width = 35
            flexGrid.Cols(15).Width = 65
            flexGrid.Cols(16).Width = 65
            flexGrid.Cols(17).Width = 145
            flexGrid.Cols(18).Width = 60
            flexGrid.Cols(19).Width = 35
            flexGrid.Cols(20).Width = 35

            ' ii is reused as the loop index once the headers are written.
            lSizeW = 0
            For ii = 0 To flexGrid.Cols.Count - 1
                lSizeW = lSizeW + flexGrid.Cols(ii).Width
            Next
            lSizeH = 0
            For ii = 0 To flexGrid.Rows.Count - 1
                lSizeH = lSizeH + flexGrid.Rows(ii).Height
            Next

            ' Card 1 is 1325+2 = 1327 wide; card 2 is 20 pixels wider, 1347, alongside its
            ' vertical scroll bar.
            If pCardNo = 1 Then
                flexGrid.Width = lSizeW + 2
            ElseIf pCardNo = 2 Then
                flexGrid.Width = lSizeW + 22
            End If
            ' Card 1's height is 60+25+2 = 87; card 2 stays at 650 however many rows it later
            ' gets, and scrolls past that.
            If pCardNo = 1 Then
                flexGrid.Height = lSizeH + 2
            ElseIf pCardNo = 2 Then
                flexGrid.Height = 650
            End If

            ' Each card sits 10 pixels below the grid above it: card 1 at Top 10+37+10 = 57 and
            ' card 2 at 57+87+10 = 154. This relies on the info grid being laid out before card 1,
            ' and card 1 before card 2, as the constructor does.
            If pCardNo = 1 Then
                flexGrid.Left = C1FlexGridKishuInfo.Left
                flexGrid.Top = C1FlexGridKishuInfo.Top + C1FlexGridKishuInfo.Height + 10
            ElseIf pCardNo = 2 Then
                flexGrid.Left = C1FlexGridUmaRace1.Left
                flexGrid.Top = C1FlexGridUmaRace1.Top + C1FlexGridUmaRace1.Height + 10
            End If

        Catch ex As Exception
            ' A failure here leaves this card partly configured; the form still opens.
            Call ExceptionProcess(ex)
        End Try

    End Sub

    '=========================================================================================
    '　機能：出馬表1 DBからの読込
    ' 備考：今走
    '=========================================================================================
    Private Sub ReadShussoHyo1()

        Try
            Dim strSQL As String
            Dim rowCount As Integer

            Dim Umaban As String
            Dim Jyuni As Integer
            Dim kyosoMeiRyakusho10 As String
            Dim GradeCD As String
            Dim Ijyo As String
            Dim TorokuTosu As Integer
            Dim ShussoTosu As Integer
            Dim TotalTosu As Integer
            Dim Syubetsu As String
            Dim JyuryoShubetsu As String
            Dim JyuryoShubetsuName As String
            Dim KigoCode As String
            Dim JyokenCode As String
            Dim SyubetuJyoken As String

            Dim colNo As Integer

            ' Finds this jockey's ride on the given date and race number, joined to RACE for
            ' race-level fields; the filter does not include the venue. With the left join, a ride
            ' with no RACE row still returns, with nulls in the race columns that DBNull2Str and
            ' DBNull2Int convert.
            strSQL = "SELECT U.*,R.* " &
                         "FROM UMA_RACE U LEFT JOIN RACE R ON (U.Kaisaibi = R.Kaisaibi AND U.KaijyoNo = R.KaijyoNo AND U.RaceNo = R.RaceNo) " &
                         "WHERE U.KishuCd=@KishuCd AND U.Kaisaibi=@Kaisaibi AND U.RaceNo=@RaceNo"

            rowCount = 0
            ' Values are bound as parameters, and the Using block disposes the connection, adapter
            ' and table once the row is written.
            Using cn = GetConnectDB(), da = New SQLite.SQLiteDataAdapter(strSQL.ToString, cn), dt = New DataTable
                da.SelectCommand.Parameters.AddWithValue("@KishuCd", _KishuCD)
                da.SelectCommand.Parameters.AddWithValue("@Kaisaibi", _Kaisaibi)
                da.SelectCommand.Parameters.AddWithValue("@RaceNo", _RaceNo)
                da.Fill(dt)

                ' Only an exact single match fills row 1; with zero or several matches the row
                ' stays as cleared and the comparison fields are left unset.
                If dt.Rows.Count = 1 Then

                    Umaban = TypeChangeCom.DBNull2Str(dt.Rows(0)("Umaban"))
                    ' Kept so ReadShussoHyo2 can highlight past rides on the same horse.
                    _KettoNo = TypeChangeCom.DBNull2Str(dt.Rows(0)("KettoNo"))

                    Jyuni = TypeChangeCom.DBNull2Int(dt.Rows(0)("KakuteiJyuni"))
                    Ijyo = TypeChangeCom.DBNull2Str(dt.Rows(0)("IjyoCD"))
                    kyosoMeiRyakusho10 = TypeChangeCom.DBNull2Str(dt.Rows(0)("KyosoMeiRyakusho10"))
                    Syubetsu = TypeChangeCom.DBNull2Str(dt.Rows(0)("KyosoShubetuCD"))
                    JyuryoShubetsu = TypeChangeCom.DBNull2Str(dt.Rows(0)("JyuryoShubetsuCD"))
                    JyuryoShubetsuName = KeibaInfo.GetJyuryoName(JyuryoShubetsu)
                    KigoCode = TypeChangeCom.DBNull2Str(dt.Rows(0)("KyosoKigoCD"))
                    TorokuTosu = TypeChangeCom.DBNull2Int(dt.Rows(0)("TorokuTosu"))
                    ShussoTosu = TypeChangeCom.DBNull2Int(dt.Rows(0)("ShussoTosu"))
                    ' Starters are shown when recorded, otherwise entries: for example, TorokuTosu
                    ' 18 with ShussoTosu 0 gives 18.
                    If ShussoTosu = 0 Then
                        TotalTosu = TorokuTosu
                    Else
                        TotalTosu = ShussoTosu
                    End If

                    JyokenCode = TypeChangeCom.DBNull2Str(dt.Rows(0)("KyosoJyokenCDSaijyakunen"))
                    ''レース名から、年齢制限、地方、海外を削除。なければクラス名称
                    If kyosoMeiRyakusho10 <> "" Then
                        SyubetuJyoken = kyosoMeiRyakusho10
                    Else
                        SyubetuJyoken = KeibaInfo.GetSyubetuName2(Syubetsu) & " " & KeibaInfo.GetJyokenName3(JyokenCode)
                    End If


                    '開催日
                    colNo = 0
                    ' Column 0 of the current-race row shows 1 in the title style.
                    C1FlexGridUmaRace1(1, colNo) = 1
                    C1FlexGridUmaRace1.SetCellStyle(1, colNo, "Title")

                    '開催年月日
                    colNo = 1
                    ' _Kaisaibi is read as yyyymmdd: characters 1–4, 5–6 and 7–8 become the year,
                    ' month and day parts of the label.
                    C1FlexGridUmaRace1(1, colNo) = Mid(_Kaisaibi, 1, 4) & "年" & Mid(_Kaisaibi, 5, 2) & "月" & Mid(_Kaisaibi, 7, 2) & "日"
                    C1FlexGridUmaRace1.SetCellStyle(1, colNo, "Output.Center.LightBlue.Black")

                    '場名称
                    colNo = 2
                    ' Replaces the constructor's venue with the database value; ReadShussoHyo2
                    ' compares past venues against this one.
                    _KaijyoNo = TypeChangeCom.DBNull2Str(dt.Rows(0)("KaijyoNo"))
                    C1FlexGridUmaRace1(1, colNo) = KeibaInfo.GetKaijyoName(_KaijyoNo)
                    C1FlexGridUmaRace1.SetCellStyle(1, colNo, "Output.Center.LightBlue.Black")

                    'レース番号
                    colNo = 3
                    ' The race number text gets an "R" suffix, so "11" shows as "11R".
                    C1FlexGridUmaRace1(1, colNo) = TypeChangeCom.DBNull2Str(dt.Rows(0)("RaceNo")) & "R"
                    C1FlexGridUmaRace1.SetCellStyle(1, colNo, "Output.Center.LightYellow.Black")

                    'グレード
                    colNo = 4
                    GradeCD = TypeChangeCom.DBNull2Str(dt.Rows(0)("GradeCD"))
                    C1FlexGridUmaRace1(1, colNo) = KeibaInfo.GetGradeNameCompact(GradeCD)
                    C1FlexGridUmaRace1.SetCellStyle(1, colNo, "Output.Center.LightYellow.Black")

                    'レース名称
                    colNo = 5
                    C1FlexGridUmaRace1(1, colNo) = SyubetuJyoken
                    C1FlexGridUmaRace1.SetCellStyle(1, colNo, "Output.Left.LightYellow.Black")

                    'トラックコード
                    colNo = 6
                    Dim TrackCD = TypeChangeCom.DBNull2Str(dt.Rows(0)("TrackCD"))
                    C1FlexGridUmaRace1(1, colNo) = KeibaInfo.GetTrackShubetsuName(TrackCD)
                    C1FlexGridUmaRace1.SetCellStyle(1, colNo, "Output.Center.LightBlue.Black")
                    ' The track type code is stored, not the raw TrackCD, so history rows match on
                    ' track type even when their track codes differ.
                    _TrackShubetsuCD = KeibaInfo.GetTrackShubetsuCd(TrackCD)

                    '距離
                    colNo = 7
                    ' Stored as text and compared by string equality in ReadShussoHyo2.
                    _Kyori = TypeChangeCom.DBNull2Str(dt.Rows(0)("Kyori"))
                    C1FlexGridUmaRace1(1, colNo) = _Kyori & "m"
                    C1FlexGridUmaRace1.SetCellStyle(1, colNo, "Output.Center.LightBlue.Black")

                    'タイム
                    colNo = 8
                    ' The time string is split by position: "1345" becomes "1.34.5" (character 1,
                    ' characters 2–3, character 4). An empty value shows as "..".
                    Dim Time = TypeChangeCom.DBNull2Str(dt.Rows(0)("SohaTime"))
                    C1FlexGridUmaRace1(1, colNo) = Mid(Time, 1, 1) & "." & Mid(Time, 2, 2) & "." & Mid(Time, 4, 1)
                    C1FlexGridUmaRace1.SetCellStyle(1, colNo, "Output.Center.LightYellow.Black")

                    '重量種別
                    colNo = 9
                    C1FlexGridUmaRace1(1, colNo) = JyuryoShubetsuName
                    C1FlexGridUmaRace1.SetCellStyle(1, colNo, "Output.Center.LightYellow.Black")

                    '性別制限
                    colNo = 10
                    ' Only the second character of the race symbol code is passed to
                    ' GetSexSeigenName.
                    C1FlexGridUmaRace1(1, colNo) = KeibaInfo.GetSexSeigenName(Mid(KigoCode, 2, 1))
                    C1FlexGridUmaRace1.SetCellStyle(1, colNo, "Output.Center.LightYellow.Black")

                    '馬数
                    colNo = 11
                    C1FlexGridUmaRace1(1, colNo) = TotalTosu
                    C1FlexGridUmaRace1.SetCellStyle(1, colNo, "Output.Center.LightYellow.Black")

                    '馬番
                    colNo = 12
                    C1FlexGridUmaRace1(1, colNo) = Umaban
                    C1FlexGridUmaRace1.SetCellStyle(1, colNo, "Output.Center.LightYellow.Black")

                    '斤量
                    colNo = 13
                    ' Futan is stored in tenths: 560 gives 56.0, shown as "56.0Kg". The value is
                    ' stored in _Kinryo for comparison with past rides.
                    _Kinryo = CType(TypeChangeCom.DBNull2Int(dt.Rows(0)("Futan")) / 10, Decimal)
                    C1FlexGridUmaRace1(1, colNo) = _Kinryo.ToString("0.0") + "Kg"
                    C1FlexGridUmaRace1.SetCellStyle(1, colNo, "Output.Right.LightBlue.Black")

                    '遮眼革
                    colNo = 14
                    Dim BlinkerValue As String = TypeChangeCom.DBNull2Str(dt.Rows(0)("Blinker"))
                    ' Only the value "1" shows the ● mark; any other value, empty included, leaves
                    ' the cell blank.
                    If BlinkerValue = "1" Then
                        C1FlexGridUmaRace1(1, colNo) = "●"
                    Else
                        C1FlexGridUmaRace1(1, colNo) = ""
                    End If
                    C1FlexGridUmaRace1.SetCellStyle(1, colNo, "Output.Center.LightYellow.Black")

                    '馬体重
                    Dim BaTaijyu As Integer
                    BaTaijyu = TypeChangeCom.DBNull2Int(dt.Rows(0)("BaTaijyu"))
                    ' A body weight of 0 leaves both the weight and the change column blank, with
                    ' the same style.
                    If BaTaijyu = 0 Then
                        colNo = 15
                        C1FlexGridUmaRace1(1, colNo) = ""
                        C1FlexGridUmaRace1.SetCellStyle(1, colNo, "Output.Right.LightYellow.Black")
                        colNo = 16
                        C1FlexGridUmaRace1(1, colNo) = ""
                        C1FlexGridUmaRace1.SetCellStyle(1, colNo, "Output.Right.LightYellow.Black")
                    Else
                        colNo = 15
                        If BaTaijyu = 0 Then
                            C1FlexGridUmaRace1(1, colNo) = ""
                        Else
                            C1FlexGridUmaRace1(1, colNo) = BaTaijyu & "Kg"
                        End If
                        C1FlexGridUmaRace1.SetCellStyle(1, colNo, "Output.Right.LightYellow.Black")

                        '増減
                        colNo = 16
                        Dim ZogenFugo As String
                        Dim Zogensa As Integer
                        ' Sign and size of the change come separately: sign "-" with size 4 shows
                        ' "-4Kg", any other sign with 6 shows "+6Kg", and size 0 shows "±0Kg".
                        ZogenFugo = TypeChangeCom.DBNull2Str(dt.Rows(0)("ZogenFugo"))
                        Zogensa = TypeChangeCom.DBNull2Int(dt.Rows(0)("ZogenSa"))
                        If ZogenFugo = "-" Then
                            Zogensa = -1 * Zogensa
                        End If
                        If Zogensa > 0 Then
                            C1FlexGridUmaRace1(1, colNo) = "+" & Zogensa & "Kg"
                        ElseIf Zogensa = 0 Then
                            C1FlexGridUmaRace1(1, colNo) = "±0Kg"
                        ElseIf Zogensa < 0 Then
                            C1FlexGridUmaRace1(1, colNo) = Zogensa & "Kg"
                        End If
                        C1FlexGridUmaRace1.SetCellStyle(1, colNo, "Output.Right.LightYellow.Black")
                    End If

                    colNo = 17
                    C1FlexGridUmaRace1(1, colNo) = TypeChangeCom.DBNull2Str(dt.Rows(0)("Bamei"))
                    C1FlexGridUmaRace1.SetCellStyle(1, colNo, "Output.Left.LightBlue.Black")

                    ' Odds and popularity come from _UmaRace, not from this row. The scan starts
                    ' at index 1 and stops at the first matching horse number; if none matches,
                    ' columns 18 and 19 stay blank.
                    For jj As Integer = 1 To UBound(_UmaRace)
                        If _UmaRace(jj).umaban = Umaban Then
                            colNo = 18
                            C1FlexGridUmaRace1(1, colNo) = _UmaRace(jj).oddsTan.ToString("0.0")
                            C1FlexGridUmaRace1.SetCellStyle(1, colNo, "Output.Right.LightYellow.Black")
                            colNo = 19
                            C1FlexGridUmaRace1(1, colNo) = _UmaRace(jj).oddsTanNinki.ToString
                            ' The style name is built from the popularity, so popularity 3 selects
                            ' "Jyuni3".
                            C1FlexGridUmaRace1.SetCellStyle(1, colNo, "Jyuni" & _UmaRace(jj).oddsTanNinki.ToString)
                            Exit For
                        End If
                    Next

                    colNo = 20
                    ' A nonzero finish position is shown with a per-position style (for example
                    ' "Chakujyun1"). Otherwise a code other than "0" shows its abnormality name on
                    ' gray, and "0" leaves the cell blank.
                    If Jyuni <> 0 Then
                        C1FlexGridUmaRace1(1, colNo) = Jyuni.ToString
                        C1FlexGridUmaRace1.SetCellStyle(1, colNo, "Chakujyun" & Jyuni.ToString)
                    Else
                        If Ijyo <> "0" Then
                            C1FlexGridUmaRace1(1, colNo) = KeibaInfo.GetIjyoCompactName(Ijyo)
                            C1FlexGridUmaRace1.SetCellStyle(1, colNo, "Output.Center.Gray.White")
                        Else
                            C1FlexGridUmaRace1(1, colNo) = ""
                            C1FlexGridUmaRace1.SetCellStyle(1, colNo, "Output.Center.LightYellow.Black")
                        End If
                    End If

                End If

            End Using

        Catch ex As Exception
            ' A failure leaves card 1 partly filled, and any comparison fields not yet set keep
            ' their defaults.
            Call ExceptionProcess(ex)
        End Try

    End Sub

    '=========================================================================================
    '　機能：出馬表2 DBからの読込
    ' 備考：今走より前
    '=========================================================================================
    Private Sub ReadShussoHyo2()

        ' Redraw is off while up to 100 rows are written; the Finally block turns it back on even
        ' if the fill fails.
        C1FlexGridUmaRace2.Redraw = False

        Try
            Dim strSQL As String
            Dim rowCount As Integer

            Dim Umaban As String
            Dim Jyuni As Integer
            Dim kyosoMeiRyakusho10 As String
            Dim GradeCD As String
            Dim Ijyo As String
            Dim TorokuTosu As Integer
            Dim ShussoTosu As Integer
            Dim TotalTosu As Integer
            Dim Syubetsu As String
            Dim JyuryoShubetsu As String
            Dim JyuryoShubetsuName As String
            Dim KigoCode As String
            Dim JyokenCode As String
            Dim SyubetuJyoken As String

            Dim colNo As Integer
            Dim rowNo As Integer
            Dim raceKyori As String
            Dim trackShubetsuCd As String

            ' Rides strictly before the current race: earlier dates, or the same date with a lower
            ' race number at any venue. Rides whose race has DataKbn '9' are excluded. Because
            ' that test is on the joined RACE table in the WHERE clause, rides with no RACE row
            ' also drop out (NULL <> '9' is not true). Results are newest first, at most 100.
            strSQL = "SELECT U.*,R.* " &
                         "FROM UMA_RACE U LEFT JOIN RACE R ON (U.Kaisaibi = R.Kaisaibi AND U.KaijyoNo = R.KaijyoNo AND U.RaceNo = R.RaceNo) " &
                         "WHERE U.KishuCd=@KishuCd AND (U.Kaisaibi<@Kaisaibi OR (U.Kaisaibi=@Kaisaibi AND U.RaceNo<@RaceNo)) AND R.DataKbn<>'9' " &
                         "ORDER BY U.Kaisaibi DESC, U.RaceNo DESC " &
                         "LIMIT 100"

            rowCount = 0
            Using cn = GetConnectDB(), da = New SQLite.SQLiteDataAdapter(strSQL.ToString, cn), dt = New DataTable
                da.SelectCommand.Parameters.AddWithValue("@KishuCd", _KishuCD)
                da.SelectCommand.Parameters.AddWithValue("@Kaisaibi", _Kaisaibi)
                da.SelectCommand.Parameters.AddWithValue("@RaceNo", _RaceNo)
                da.Fill(dt)

                ' One grid row per result plus the header row, so an empty result leaves only the
                ' header.
                C1FlexGridUmaRace2.Rows.Count = dt.Rows.Count + 1

                For ii = 0 To dt.Rows.Count - 1

                    rowNo = ii + 1
                    ' rowNo is offset by one because row 0 is the fixed header.
                    C1FlexGridUmaRace2.Rows(rowNo).Height = 25

                    Umaban = TypeChangeCom.DBNull2Str(dt.Rows(ii)("Umaban"))

                    Jyuni = TypeChangeCom.DBNull2Int(dt.Rows(ii)("KakuteiJyuni"))
                    Ijyo = TypeChangeCom.DBNull2Str(dt.Rows(ii)("IjyoCD"))
                    kyosoMeiRyakusho10 = TypeChangeCom.DBNull2Str(dt.Rows(ii)("KyosoMeiRyakusho10"))
                    Syubetsu = TypeChangeCom.DBNull2Str(dt.Rows(ii)("KyosoShubetuCD"))

                    JyuryoShubetsu = TypeChangeCom.DBNull2Str(dt.Rows(ii)("JyuryoShubetsuCD"))
                    JyuryoShubetsuName = KeibaInfo.GetJyuryoName(JyuryoShubetsu)

                    KigoCode = TypeChangeCom.DBNull2Str(dt.Rows(ii)("KyosoKigoCD"))
                    TorokuTosu = TypeChangeCom.DBNull2Int(dt.Rows(ii)("TorokuTosu"))
                    ShussoTosu = TypeChangeCom.DBNull2Int(dt.Rows(ii)("ShussoTosu"))
                    If ShussoTosu = 0 Then
                        TotalTosu = TorokuTosu
                    Else
                        TotalTosu = ShussoTosu
                    End If

                    JyokenCode = TypeChangeCom.DBNull2Str(dt.Rows(ii)("KyosoJyokenCDSaijyakunen"))

                    ''レース名から、年齢制限、地方、海外を削除。なければクラス名称
                    If kyosoMeiRyakusho10 <> "" Then
                        SyubetuJyoken = kyosoMeiRyakusho10
                    Else
                        SyubetuJyoken = KeibaInfo.GetSyubetuName2(Syubetsu) & " " & KeibaInfo.GetJyokenName3(JyokenCode)
                    End If

                    colNo = 0
                    ' Column 0 numbers the rides, with 1 for the most recent.
                    C1FlexGridUmaRace2(rowNo, colNo) = ii + 1
                    C1FlexGridUmaRace2.SetCellStyle(rowNo, colNo, "Title")

                    colNo = 1
                    Dim kaisaibi = TypeChangeCom.DBNull2Str(dt.Rows(ii)("kaisaibi"))
                    C1FlexGridUmaRace2(rowNo, colNo) = Mid(kaisaibi, 1, 4) & "年" & Mid(kaisaibi, 5, 2) & "月" & Mid(kaisaibi, 7, 2) & "日"
                    ' Because later dates are filtered out, a date equal to _Kaisaibi means an
                    ' earlier race on the same day, which is shown in blue.
                    If kaisaibi = _Kaisaibi Then
                        C1FlexGridUmaRace2.SetCellStyle(rowNo, colNo, "Output.Center.LightBlue.Black")
                    Else
                        C1FlexGridUmaRace2.SetCellStyle(rowNo, colNo, "Output.Center.LightYellow.Black")
                    End If

                    colNo = 2
                    Dim kaijyoNo = TypeChangeCom.DBNull2Str(dt.Rows(ii)("KaijyoNo"))
                    C1FlexGridUmaRace2(rowNo, colNo) = KeibaInfo.GetKaijyoName(kaijyoNo)
                    ' Blue marks the same venue as the current race, as read in ReadShussoHyo1.
                    If kaijyoNo = _KaijyoNo Then
                        C1FlexGridUmaRace2.SetCellStyle(rowNo, colNo, "Output.Center.LightBlue.Black")
                    Else
                        C1FlexGridUmaRace2.SetCellStyle(rowNo, colNo, "Output.Center.LightYellow.Black")
                    End If

                    colNo = 3
                    C1FlexGridUmaRace2(rowNo, colNo) = TypeChangeCom.DBNull2Str(dt.Rows(ii)("RaceNo")) & "R"
                    C1FlexGridUmaRace2.SetCellStyle(rowNo, colNo, "Output.Center.LightYellow.Black")

                    colNo = 4
                    GradeCD = TypeChangeCom.DBNull2Str(dt.Rows(ii)("GradeCD"))
                    C1FlexGridUmaRace2(rowNo, colNo) = KeibaInfo.GetGradeNameCompact(GradeCD)
                    C1FlexGridUmaRace2.SetCellStyle(rowNo, colNo, "Output.Center.LightYellow.Black")

                    colNo = 5
                    C1FlexGridUmaRace2(rowNo, colNo) = SyubetuJyoken
                    C1FlexGridUmaRace2.SetCellStyle(rowNo, colNo, "Output.Left.LightYellow.Black")

                    colNo = 6
                    Dim trackCD = TypeChangeCom.DBNull2Str(dt.Rows(ii)("TrackCD"))
                    trackShubetsuCd = KeibaInfo.GetTrackShubetsuCd(trackCD)
                    C1FlexGridUmaRace2(rowNo, colNo) = KeibaInfo.GetTrackShubetsuName(trackCD)
                    ' Compared by track type, derived the same way as _TrackShubetsuCD.
                    If trackShubetsuCd = _TrackShubetsuCD Then
                        C1FlexGridUmaRace2.SetCellStyle(rowNo, colNo, "Output.Center.LightBlue.Black")
                    Else
                        C1FlexGridUmaRace2.SetCellStyle(rowNo, colNo, "Output.Center.LightYellow.Black")
                    End If

                    colNo = 7
                    raceKyori = TypeChangeCom.DBNull2Str(dt.Rows(ii)("Kyori"))
                    C1FlexGridUmaRace2(rowNo, colNo) = raceKyori & "m"
                    ' Distance is compared as text with the current race's _Kyori.
                    If raceKyori = _Kyori Then
                        C1FlexGridUmaRace2.SetCellStyle(rowNo, colNo, "Output.Center.LightBlue.Black")
                    Else
                        C1FlexGridUmaRace2.SetCellStyle(rowNo, colNo, "Output.Center.LightYellow.Black")
                    End If


                    colNo = 8
                    Dim Time = TypeChangeCom.DBNull2Str(dt.Rows(ii)("SohaTime"))
                    C1FlexGridUmaRace2(rowNo, colNo) = Mid(Time, 1, 1) & "." & Mid(Time, 2, 2) & "." & Mid(Time, 4, 1)
                    C1FlexGridUmaRace2.SetCellStyle(rowNo, colNo, "Output.Center.LightYellow.Black")

                    colNo = 9
                    C1FlexGridUmaRace2(rowNo, colNo) = JyuryoShubetsuName
                    C1FlexGridUmaRace2.SetCellStyle(rowNo, colNo, "Output.Center.LightYellow.Black")

                    colNo = 10
                    C1FlexGridUmaRace2(rowNo, colNo) = KeibaInfo.GetSexSeigenName(Mid(KigoCode, 2, 1))
                    C1FlexGridUmaRace2.SetCellStyle(rowNo, colNo, "Output.Center.LightYellow.Black")

                    colNo = 11
                    C1FlexGridUmaRace2(rowNo, colNo) = TotalTosu
                    C1FlexGridUmaRace2.SetCellStyle(rowNo, colNo, "Output.Center.LightYellow.Black")

                    colNo = 12
                    C1FlexGridUmaRace2(rowNo, colNo) = Umaban
                    C1FlexGridUmaRace2.SetCellStyle(rowNo, colNo, "Output.Center.LightYellow.Black")

                    colNo = 13
                    Dim kinryo = CType(TypeChangeCom.DBNull2Int(dt.Rows(ii)("Futan")) / 10, Decimal)
                    C1FlexGridUmaRace2(rowNo, colNo) = kinryo.ToString("0.0") + "Kg"
                    ' Decimal equality with the current weight: a past 560 (56.0) against a
                    ' current 56.0 is shown in blue.
                    If kinryo = _Kinryo Then
                        C1FlexGridUmaRace2.SetCellStyle(rowNo, colNo, "Output.Right.LightBlue.Black")
                    Else
                        C1FlexGridUmaRace2.SetCellStyle(rowNo, colNo, "Output.Right.LightYellow.Black")
                    End If

                    colNo = 14
                    Dim BlinkerValue As String = TypeChangeCom.DBNull2Str(dt.Rows(ii)("Blinker"))
                    If BlinkerValue = "1" Then
                        C1FlexGridUmaRace2(rowNo, colNo) = "●"
                    Else
                        C1FlexGridUmaRace2(rowNo, colNo) = ""
                    End If
                    C1FlexGridUmaRace2.SetCellStyle(rowNo, colNo, "Output.Center.LightYellow.Black")

                    '馬体重
                    Dim BaTaijyu As Integer
                    BaTaijyu = TypeChangeCom.DBNull2Int(dt.Rows(ii)("BaTaijyu"))
                    If BaTaijyu = 0 Then
                        colNo = 15
                        C1FlexGridUmaRace2(rowNo, colNo) = ""
                        C1FlexGridUmaRace2.SetCellStyle(rowNo, colNo, "Output.Right.LightYellow.Black")
                        colNo = 16
                        C1FlexGridUmaRace2(rowNo, colNo) = ""
                        C1FlexGridUmaRace2.SetCellStyle(rowNo, colNo, "Output.Right.LightYellow.Black")
                    Else
                        colNo = 15
                        C1FlexGridUmaRace2(rowNo, colNo) = BaTaijyu & "Kg"
                        C1FlexGridUmaRace2.SetCellStyle(rowNo, colNo, "Output.Right.LightYellow.Black")

                        '増減
                        colNo = 16
                        Dim ZogenFugo As String
                        Dim Zogensa As Integer
                        ZogenFugo = TypeChangeCom.DBNull2Str(dt.Rows(ii)("ZogenFugo"))
                        Zogensa = TypeChangeCom.DBNull2Int(dt.Rows(ii)("ZogenSa"))
                        If ZogenFugo = "-" Then
                            Zogensa = -1 * Zogensa
                        End If
                        If Zogensa > 0 Then
                            C1FlexGridUmaRace2(rowNo, colNo) = "+" & Zogensa & "Kg"
                        ElseIf Zogensa = 0 Then
                            C1FlexGridUmaRace2(rowNo, colNo) = "±0Kg"
                        ElseIf Zogensa < 0 Then
                            C1FlexGridUmaRace2(rowNo, colNo) = Zogensa & "Kg"
                        End If
                        C1FlexGridUmaRace2.SetCellStyle(rowNo, colNo, "Output.Right.LightYellow.Black")
                    End If

                    colNo = 17
                    C1FlexGridUmaRace2(rowNo, colNo) = TypeChangeCom.DBNull2Str(dt.Rows(ii)("Bamei"))
                    Dim kettoNo = TypeChangeCom.DBNull2Str(dt.Rows(ii)("KettoNo"))
                    ' Past rides on the same horse, matched by KettoNo, get a blue horse-name
                    ' cell.
                    If kettoNo = _KettoNo Then
                        C1FlexGridUmaRace2.SetCellStyle(rowNo, colNo, "Output.Left.LightBlue.Black")
                    Else
                        C1FlexGridUmaRace2.SetCellStyle(rowNo, colNo, "Output.Left.LightYellow.Black")
                    End If

                    colNo = 18
                    Dim OddsTan As Decimal
                    ' Unlike card 1, odds come from the row itself, stored in tenths: 123 is shown
                    ' as "12.3".
                    OddsTan = TypeChangeCom.DBNull2Int(dt.Rows(ii)("OddsTan")) / 10
                    C1FlexGridUmaRace2(rowNo, colNo) = OddsTan.ToString("0.0")
                    C1FlexGridUmaRace2.SetCellStyle(rowNo, colNo, "Output.Right.LightYellow.Black")

                    colNo = 19
                    Dim oddsTanNinki As Integer = TypeChangeCom.DBNull2Int(dt.Rows(ii)("oddsTanNinki"))
                    ' Popularity 0 shows as blank, but the style is still set from the value,
                    ' which then gives "Jyuni0".
                    If oddsTanNinki <> 0 Then
                        C1FlexGridUmaRace2(rowNo, colNo) = oddsTanNinki
                    Else
                        C1FlexGridUmaRace2(rowNo, colNo) = ""
                    End If
                    C1FlexGridUmaRace2.SetCellStyle(rowNo, colNo, "Jyuni" & TypeChangeCom.DBNull2Int(dt.Rows(ii)("OddsTanNinki")).ToString)

                    colNo = 20
                    ' Finish column uses the same rules as card 1: position with its style, else
                    ' the abnormality name, else blank.
                    If Jyuni <> 0 Then
                        C1FlexGridUmaRace2(rowNo, colNo) = Jyuni.ToString
                        C1FlexGridUmaRace2.SetCellStyle(rowNo, colNo, "Chakujyun" & Jyuni.ToString)
                    Else
                        If Ijyo <> "0" Then
                            C1FlexGridUmaRace2(rowNo, colNo) = KeibaInfo.GetIjyoCompactName(Ijyo)
                            C1FlexGridUmaRace2.SetCellStyle(rowNo, colNo, "Output.Center.Gray.White")
                        Else
                            C1FlexGridUmaRace2(rowNo, colNo) = ""
                            C1FlexGridUmaRace2.SetCellStyle(rowNo, colNo, "Output.Center.LightYellow.Black")
                        End If
                    End If

                Next

            End Using

        Catch ex As Exception
            ' Rows written before a failure remain; the grid was already resized to the full
            ' result count.
            Call ExceptionProcess(ex)
        Finally
            C1FlexGridUmaRace2.Redraw = True
        End Try

    End Sub

    '=========================================================================================
    '　機能：閉じるボタン
    ' 備考：閉じる
    '=========================================================================================
    Private Sub BtnClose_Click(sender As Object, e As EventArgs) Handles BtnClose.Click

        Try
            ' Closes the form; any exception is passed to ExceptionProcess.
            Me.Close()
        Catch ex As Exception
            Call ExceptionProcess(ex)
        End Try
    End Sub

End Class
