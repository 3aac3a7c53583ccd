''' <summary>
''' Shows one horse's run in a given race next to its earlier runs, in three read-only grids stacked
''' top to bottom: a horse header, a current-race card and a scrolling past-race card. The
''' constructor lays out and clears the grids, loads the race's per-horse odds through
''' DBAccess.GetUmaRace, then fills the current-race row before the past-race rows. That order
''' matters because ReadShussoHyo1 stores the current race's course, track kind, distance, weight
''' carried and jockey code in fields. ReadShussoHyo2 then paints matching past-race cells light
''' blue. Each step hands its exceptions to ExceptionProcess instead of raising them.
''' </summary>
Friend Class UmaRirekiForm
    Dim _KettoNo As String
    Dim _Kaisaibi As String
    ''' <summary>
    ''' Starts as the constructor argument, but ReadShussoHyo1 overwrites it with the course read
    ''' from the matched row, and ReadShussoHyo2 compares each past race against it.
    ''' </summary>
    Dim _KaijyoNo As String
    Dim _RaceNo As String
    ''' <summary>
    ''' Set only by ReadShussoHyo1 when exactly one current-race row is found; past-race track cells
    ''' are compared with it.
    ''' </summary>
    Dim _TrackShubetsuCD As String
    ''' <summary>
    ''' Kept as the string read from the database, so past-race distances are matched by string
    ''' equality, not numerically.
    ''' </summary>
    Dim _Kyori As String
    Dim _KishuCD As String
    ''' <summary>
    ''' Weight carried in kilograms, already divided by ten; stays 0 when no current-race row is
    ''' found.
    ''' </summary>
    Dim _Kinryo As Decimal
    Dim DBAccess As New DBAccess
    ''' <summary>
    ''' Per-horse odds for the race given to the constructor; ReadShussoHyo1 searches it from index
    ''' 1 upward by horse number.
    ''' </summary>
    Dim _UmaRace() As DBAccess.UmaRaceStruct

    ''' <summary>
    ''' pKaisaibi, pKaijyoNo and pRaceNo identify the race, and pKettoNo identifies the horse;
    ''' pUmaBan, pWakuBan and pBamei only feed the header grid and the window title.
    ''' </summary>
    Public Sub New(ByVal pKaisaibi As String, ByVal pKaijyoNo As String, ByVal pRaceNo As String, ByVal pKettoNo As String, ByVal pUmaBan As String, ByVal pWakuBan As String, ByVal pBamei As String)

		' この呼び出しは、Windows フォーム デザイナで必要です。
		InitializeComponent()
		Me.Icon = My.Resources.softicon

		Me.Text = "出走履歴（" + pKettoNo + ":" + pBamei + ")"
        _KettoNo = pKettoNo
        _Kaisaibi = pKaisaibi
        _KaijyoNo = pKaijyoNo
        _RaceNo = pRaceNo
        ' Shared cell styles are registered first, because the clear and read methods refer to
        ' those styles by name.
        FlexGridCom.SetFlexGridCellStyle(Me.C1FlexGridUmaInfo)
        FlexGridCom.SetFlexGridCellStyle(Me.C1FlexGridUmaRace1)
        FlexGridCom.SetFlexGridCellStyle(Me.C1FlexGridUmaRace2)

        ' The clear calls must run in this order: each one sizes its grid and then positions it
        ' below the grid cleared just before it.
        ClearC1FlexGridUmaInfo()
        ClearC1FlexGridUmaRace(1)
        ClearC1FlexGridUmaRace(2)
		' The header grid has one row: horse number in column 0 and horse name in column 1.
		Me.C1FlexGridUmaInfo(0, 0) = pUmaBan
		Me.C1FlexGridUmaInfo(0, 1) = pBamei
		' The style name is built from the frame number, e.g. pWakuBan "3" selects the style
		' "Big.Wakuban3".
		Me.C1FlexGridUmaInfo.SetCellStyle(0, 0, "Big.Wakuban" + pWakuBan)
		Me.C1FlexGridUmaInfo.SetCellStyle(0, 1, "Big.Bamei")
        ' Must be loaded before ReadShussoHyo1, which reads the win odds and popularity from this
        ' array.
        _UmaRace = DBAccess.GetUmaRace(_Kaisaibi, _KaijyoNo, _RaceNo)
        ' The current race is read first so the fields it sets are ready for the past-race
        ' highlighting.
        ReadShussoHyo1()
        ReadShussoHyo2()
    End Sub

    ''' <summary>
    ''' Ｃ１ＦｌｅｘＧｒｉｄの初期化
    ''' </summary>
    ''' <remarks></remarks>
    Private Sub ClearC1FlexGridUmaInfo()
        ' Sets the header grid to a fixed 1×2 layout with no fixed rows or columns, and sizes the
        ' control to fit its cells exactly.
        Try
            Const STARTROW As Integer = 0
            With Me.C1FlexGridUmaInfo
                .ShowButtons = C1.Win.C1FlexGrid.ShowButtonsEnum.Always
                .Styles.Normal.WordWrap = True    'セル内改行

                .Cols.Count = 2
                .Rows.Count = 1
                .Rows.Fixed = 0
                .Cols.Fixed = 0
				.Cols.Frozen = 0

                .AllowEditing = False
                .AllowMerging = C1.Win.C1FlexGrid.AllowMergingEnum.Custom
                .Styles.Fixed.TextAlign = C1.Win.C1FlexGrid.TextAlignEnum.CenterCenter
                .Styles.Normal.ImageAlign = C1.Win.C1FlexGrid.ImageAlignEnum.CenterCenter
                .ScrollBars = ScrollBars.None

                .Rows(STARTROW).Height = 35
                'Col0
				.Cols(0).Width = 55
				'Col2
                .Cols(1).Width = 250

                ' The control size is the sum of the cell sizes plus 2: 55 + 250 gives width 307,
                ' and the one 35-high row gives height 37.
                Dim lWidth As Integer = 0
                For i As Integer = 0 To .Cols.Count - 1
                    lWidth += .Cols(i).Width
                Next
                Dim lHeight As Integer = 0
                For i As Integer = 0 To .Rows.Count - 1
                    lHeight += .Rows(i).Height
                Next
                Me.C1FlexGridUmaInfo.Width = lWidth + 2
                Me.C1FlexGridUmaInfo.Height = lHeight + 2

                ' The header grid is anchored at (10, 10); both race cards are placed relative to
                ' it.
                Me.C1FlexGridUmaInfo.Left = 10
                Me.C1FlexGridUmaInfo.Top = 10
            End With
        Catch ex As Exception
            ExceptionProcess(ex)
        End Try
    End Sub

    ''' <summary>
    ''' Ｃ１ＦｌｅｘＧｒｉｄの初期化
    ''' </summary>
    ''' <remarks></remarks>
    Private Sub ClearC1FlexGridUmaRace(ByVal pCardNo As Integer)
		' Card 1 is the current-race grid and card 2 the past-race grid; any other number returns
		' without touching either grid.
		Dim pC1FlexGridUmaRace As C1.Win.C1FlexGrid.C1FlexGrid
		If pCardNo = 1 Then
			pC1FlexGridUmaRace = Me.C1FlexGridUmaRace1
		ElseIf pCardNo = 2 Then
			pC1FlexGridUmaRace = Me.C1FlexGridUmaRace2
		Else
			Exit Sub
		End If
        Try
            With pC1FlexGridUmaRace
                .ShowButtons = C1.Win.C1FlexGrid.ShowButtonsEnum.Always
                .Styles.Normal.WordWrap = True    'セル内改行

                ' Twenty-one columns, matching column indexes 0 to 20 written by the two read
                ' methods.
                .Cols.Count = 21
                If pCardNo = 1 Then
                    ' Card 2 starts with only the header row; ReadShussoHyo2 later sets its row
                    ' count from the query result.
                    .Rows.Count = 2	'２行目で１行目を描画する
                ElseIf pCardNo = 2 Then
                    .Rows.Count = 1
                End If
                ' Row 0 is the fixed header row, so data rows start at index 1 in both cards.
                .Rows.Fixed = 1
                .Cols.Fixed = 0
				.Cols.Frozen = 0

                .AllowEditing = False
                .AllowMerging = C1.Win.C1FlexGrid.AllowMergingEnum.Custom
                .Styles.Fixed.TextAlign = C1.Win.C1FlexGrid.TextAlignEnum.CenterCenter
                .Styles.Normal.ImageAlign = C1.Win.C1FlexGrid.ImageAlignEnum.CenterCenter
                If pCardNo = 1 Then
                    ' Card 1 never holds more than its one data row, so only card 2 scrolls.
                    .ScrollBars = ScrollBars.None
                ElseIf pCardNo = 2 Then
                    .ScrollBars = ScrollBars.Vertical
                End If

                '## ヘッダー行の設定
                .Rows(0).Height = 60
                If pCardNo = 1 Then
                    .Rows(1).Height = 25
                End If

                '１列目
                Dim lCol As Integer = 0
                If pCardNo = 1 Then
                    .Item(0, lCol) = "今走"
                ElseIf pCardNo = 2 Then
                    .Item(0, lCol) = "過去走"
                End If
                .SetCellStyle(0, lCol, "Title")
                '２列目
                lCol = 1
                .Item(0, lCol) = "開催日"
                .SetCellStyle(0, lCol, "Title")
                '３列目
                lCol = 2
                .Item(0, lCol) = "場"
                .SetCellStyle(0, lCol, "Title")
                '４列目
                lCol = 3
                .Item(0, lCol) = "Ｒ"
                .SetCellStyle(0, lCol, "Title")
                '５列目
                lCol = 4
                ' vbCrLf splits the label over two lines; this relies on the WordWrap set above.
                .Item(0, lCol) = "グレ" + vbCrLf + "ード"
                .SetCellStyle(0, lCol, "Title")
                '６列目
                lCol = 5
                .Item(0, lCol) = "レース名"
                .SetCellStyle(0, lCol, "Title")
                '７列目
                lCol = 6
                .Item(0, lCol) = "トラ" + vbCrLf + "ック"
                .SetCellStyle(0, lCol, "Title")
                '８列目
                lCol = 7
                .Item(0, lCol) = "距離"
                .SetCellStyle(0, lCol, "Title")
                '９列目
                lCol = 8
                .Item(0, lCol) = "走破" + vbCrLf + "タイム"
                .SetCellStyle(0, lCol, "Title")
                '１０列目
                lCol = 9
                .Item(0, lCol) = "重量" + vbCrLf + "種別"
                .SetCellStyle(0, lCol, "Title")
                '１１列目
                lCol = 10
                .Item(0, lCol) = "性別" + vbCrLf + "制限"
                .SetCellStyle(0, lCol, "Title")
                '１２列目
                lCol = 11
                .Item(0, lCol) = "頭" + vbCrLf + "数"
                .SetCellStyle(0, lCol, "Title")
                '１３列目
                lCol = 12
                .Item(0, lCol) = "馬" + vbCrLf + "番"
                .SetCellStyle(0, lCol, "Title")
                '１４列目
                lCol = 13
                .Item(0, lCol) = "斤" + vbCrLf + "量"
                .SetCellStyle(0, lCol, "Title")
                '１５列目
                lCol = 14
                .Item(0, lCol) = "遮" + vbCrLf + "眼" + vbCrLf + "革"
                .SetCellStyle(0, lCol, "Title")
                '１６列目
                lCol = 15
                .Item(0, lCol) = "馬体重"
                .SetCellStyle(0, lCol, "Title")
                '１７列目
                lCol = 16
                .Item(0, lCol) = "増減"
                .SetCellStyle(0, lCol, "Title")
                '１８列目
                lCol = 17
                .Item(0, lCol) = "騎手"
                .SetCellStyle(0, lCol, "Title")
                '１９列目
                lCol = 18
                .Item(0, lCol) = "オッズ"
                .SetCellStyle(0, lCol, "Title")
                '２０列目
                lCol = 19
                .Item(0, lCol) = "人" + vbCrLf + "気"
                .SetCellStyle(0, lCol, "Title")
                '２１列目
                lCol = 20
                .Item(0, lCol) = "着" + vbCrLf + "順"
                .SetCellStyle(0, lCol, "Title")

                '０列目
                .Cols(0).Width = 55
                '１列目
                .Cols(1).Width = 110
                '２列目
                .Cols(2).Width = 50
                '３列目
                .Cols(3).Width = 50
                '４列目
                .Cols(4).Width = 50
                '５列目
                .Cols(5).Width = 165
                '６列目
                .Cols(6).Width = 40
                '７列目
                .Cols(7).Width = 65
                '８列目
                .Cols(8).Width = 65
                '９列目
                .Cols(9).Width = 50
                '１０列目
                .Cols(10).Width = 50
                '１１列目
                .Cols(11).Width = 35
                '１２列目
                .Cols(12).Width = 35
                '１３列目
                .Cols(13).Width = 65
                '１４列目
                .Cols(14).Width = 35
                '１５列目
                .Cols(15).Width = 65
                '１６列目
                .Cols(16).Width = 65
                '１７列目
                .Cols(17).Width = 80
                '１８列目
                .Cols(18).Width = 60
                '１９列目
                .Cols(19).Width = 35
                '２０列目
                .Cols(20).Width = 35


                ' Column widths sum to 1260, so card 1 becomes 1262 wide. Card 2 becomes 1282
                ' wide, 20 more than card 1, and it is the only grid with a vertical scroll bar.
                Dim lWidth As Integer = 0
                For i As Integer = 0 To .Cols.Count - 1
                    lWidth += .Cols(i).Width
                Next
                Dim lHeight As Integer = 0
                For i As Integer = 0 To .Rows.Count - 1
                    lHeight += .Rows(i).Height
                Next
                ' Card 1 height follows its rows (60 + 25 + 2 = 87). Card 2 has a fixed height of
                ' 650 whatever its row count, and rows beyond that are reached by scrolling.
                If pCardNo = 1 Then
                    pC1FlexGridUmaRace.Width = lWidth + 2
                ElseIf pCardNo = 2 Then
                    pC1FlexGridUmaRace.Width = lWidth + 22
                End If
                If pCardNo = 1 Then
                    pC1FlexGridUmaRace.Height = lHeight + 2
                ElseIf pCardNo = 2 Then
                    pC1FlexGridUmaRace.Height = 600 + 50
                End If

                ' With the header at top 10 and height 37, card 1 lands at top 57 and card 2 at 57
                ' + 87 + 10 = 154. This only holds if the header grid and card 1 were already
                ' sized.
                If pCardNo = 1 Then
                    pC1FlexGridUmaRace.Left = Me.C1FlexGridUmaInfo.Left
                    pC1FlexGridUmaRace.Top = Me.C1FlexGridUmaInfo.Top + Me.C1FlexGridUmaInfo.Height + 10
                ElseIf pCardNo = 2 Then
                    pC1FlexGridUmaRace.Left = Me.C1FlexGridUmaRace1.Left
                    pC1FlexGridUmaRace.Top = Me.C1FlexGridUmaRace1.Top + Me.C1FlexGridUmaRace1.Height + 10
                End If
            End With
        Catch ex As Exception
            ExceptionProcess(ex)
        End Try
    End Sub

    ''' <summary>
    ''' 今走を読み込みます
    ''' </summary>
    ''' <remarks></remarks>
    Private Sub ReadShussoHyo1()
		' Values are copied out of the single result row into these locals before the cells are
		' written.
		Dim bUmaban As String
		Dim bKakuteiJyuni As Integer
		Dim bIjyoCD As String
		Dim bGradeCD As String
		Dim bTorokuTosu As Integer
		Dim bShussoTosu As Integer
		Dim bShussoTosu2 As Integer
		Dim bKyosoJyokenCDSaijyakunen As String
		Dim bKyosoMeiRyakusho10 As String
		Dim bKyosoJyokenName As String
		Dim bKyosoShubetuCD As String
		Dim bJyuryoShubetsuCD As String
		Dim bJyuryoShubetsuName As String
		Dim bKyosoKigoCD As String
		Dim bTrackCD As String
		Dim bSohaTime As String
		Dim bBlinker As String
		Dim bBataiju As Integer
		Dim bZogenFugo As String
		Dim bZogenSa As Integer
		Dim Sql As String
		Dim i As Integer
		Dim lCol As Integer

		Try

			' Finds this horse's entry on the race date and joins the race details; the date and
			' the horse number are the only keys used.
			Sql = "SELECT U.*,R.* FROM UMA_RACE U LEFT JOIN RACE R ON (U.Kaisaibi = R.Kaisaibi AND U.KaijyoNo = R.KaijyoNo AND U.RaceNo = R.RaceNo) WHERE U.KettoNo=@KettoNo AND U.Kaisaibi=@Kaisaibi"

			i = 0
			' A new connection is opened for this read and disposed at the end of the Using block.
			Using ConnectDB As SQLite.SQLiteConnection = DBManager.GetConnectDB

			Using DA As New SQLite.SQLiteDataAdapter(Sql.ToString, ConnectDB)
				DA.SelectCommand.Parameters.AddWithValue("@KettoNo", _KettoNo)
				DA.SelectCommand.Parameters.AddWithValue("@Kaisaibi", _Kaisaibi)
				Using DT As New DataTable
					DA.Fill(DT)
					' Only exactly one match fills row 1. With zero or several rows, the row stays
					' blank and the comparison fields used by ReadShussoHyo2 are not set from this
					' race.
					If DT.Rows.Count = 1 Then
						bUmaban = TypeChangeCom.DBNull2Str(DT.Rows(0)("Umaban"))
						bKakuteiJyuni = TypeChangeCom.DBNull2Int(DT.Rows(0)("KakuteiJyuni"))
						bIjyoCD = TypeChangeCom.DBNull2Str(DT.Rows(0)("IjyoCD"))
						bKyosoMeiRyakusho10 = TypeChangeCom.DBNull2Str(DT.Rows(0)("KyosoMeiRyakusho10"))
						bKyosoShubetuCD = TypeChangeCom.DBNull2Str(DT.Rows(0)("KyosoShubetuCD"))
						bJyuryoShubetsuCD = TypeChangeCom.DBNull2Str(DT.Rows(0)("JyuryoShubetsuCD"))
						bJyuryoShubetsuName = KeibaInfo.GetJyuryoName(bJyuryoShubetsuCD)
						bKyosoKigoCD = TypeChangeCom.DBNull2Str(DT.Rows(0)("KyosoKigoCD"))
						bTorokuTosu = TypeChangeCom.DBNull2Int(DT.Rows(0)("TorokuTosu"))
						bShussoTosu = TypeChangeCom.DBNull2Int(DT.Rows(0)("ShussoTosu"))
						' When the starter count is 0, the registered count is shown instead; e.g.
						' ShussoTosu 0 and TorokuTosu 16 shows 16.
						If bShussoTosu = 0 Then bShussoTosu2 = bTorokuTosu Else bShussoTosu2 = bShussoTosu
						bKyosoJyokenCDSaijyakunen = TypeChangeCom.DBNull2Str(DT.Rows(0)("KyosoJyokenCDSaijyakunen"))
						' The short race name wins; the composed race-type and condition text is
						' used only when that name is empty.
						If bKyosoMeiRyakusho10 <> "" Then
							bKyosoJyokenName = bKyosoMeiRyakusho10
						Else
							bKyosoJyokenName = KeibaInfo.GetSyubetuName2(bKyosoShubetuCD) + " " + KeibaInfo.GetJyokenName3(bKyosoJyokenCDSaijyakunen)
						End If

						'タイトル
						lCol = 0
						' Column 0 of the current-race row always shows 1.
						Me.C1FlexGridUmaRace1.Item(1, lCol) = 1
						Me.C1FlexGridUmaRace1.SetCellStyle(1, lCol, "Title")

						'開催日
						lCol = 1
						' Splits the eight-digit date string 4/2/2 into year, month and day parts
						' with Japanese unit characters.
						Me.C1FlexGridUmaRace1.Item(1, lCol) = Mid(_Kaisaibi, 1, 4) + "年" + Mid(_Kaisaibi, 5, 2) + "月" + Mid(_Kaisaibi, 7, 2) + "日"
						Me.C1FlexGridUmaRace1.SetCellStyle(1, lCol, "Output.Center.LightYellow.Black")

						'場
						lCol = 2
						' Replaces the course number passed to the constructor with the one stored
						' for this entry; ReadShussoHyo2 compares against this value.
						_KaijyoNo = TypeChangeCom.DBNull2Str(DT.Rows(0)("KaijyoNo"))
						Me.C1FlexGridUmaRace1.Item(1, lCol) = KeibaInfo.GetKaijyoName(_KaijyoNo)
						Me.C1FlexGridUmaRace1.SetCellStyle(1, lCol, "Output.Center.LightBlue.Black")

						'Ｒ
						lCol = 3
						Me.C1FlexGridUmaRace1.Item(1, lCol) = TypeChangeCom.DBNull2Str(DT.Rows(0)("RaceNo")) + "R"
						Me.C1FlexGridUmaRace1.SetCellStyle(1, lCol, "Output.Center.LightYellow.Black")

						'グレード
						lCol = 4
						bGradeCD = TypeChangeCom.DBNull2Str(DT.Rows(0)("GradeCD"))
						Me.C1FlexGridUmaRace1.Item(1, lCol) = KeibaInfo.GetGradeNameCompact(bGradeCD)
						Me.C1FlexGridUmaRace1.SetCellStyle(1, lCol, "Output.Center.LightYellow.Black")

						'レース名
						lCol = 5
						Me.C1FlexGridUmaRace1.Item(1, lCol) = bKyosoJyokenName
						Me.C1FlexGridUmaRace1.SetCellStyle(1, lCol, "Output.Left.LightYellow.Black")

						'トラック
						lCol = 6
						bTrackCD = TypeChangeCom.DBNull2Str(DT.Rows(0)("TrackCD"))
						Me.C1FlexGridUmaRace1.Item(1, lCol) = KeibaInfo.GetTrackShubetsuName(bTrackCD)
						Me.C1FlexGridUmaRace1.SetCellStyle(1, lCol, "Output.Center.LightBlue.Black")
						' The track kind code, not the detailed track code, is kept so past races
						' on the same kind of surface can be matched.
						_TrackShubetsuCD = KeibaInfo.GetTrackShubetsuCd(bTrackCD)

						'距離
						lCol = 7
						' Saved for the distance comparison in ReadShussoHyo2, and shown here with
						' an "m" suffix.
						_Kyori = TypeChangeCom.DBNull2Str(DT.Rows(0)("Kyori"))
						Me.C1FlexGridUmaRace1.Item(1, lCol) = _Kyori + "m"
						Me.C1FlexGridUmaRace1.SetCellStyle(1, lCol, "Output.Center.LightBlue.Black")

						'走破タイム
						lCol = 8
						bSohaTime = TypeChangeCom.DBNull2Str(DT.Rows(0)("SohaTime"))
						' The four-digit time is shown as minutes.seconds.tenths, e.g. "1345"
						' becomes "1.34.5"; "0000" is shown as a blank cell.
						If bSohaTime <> "0000" Then
							Me.C1FlexGridUmaRace1.Item(1, lCol) = Mid(bSohaTime, 1, 1) + "." + Mid(bSohaTime, 2, 2) + "." + Mid(bSohaTime, 4, 1)
						Else
							Me.C1FlexGridUmaRace1.Item(1, lCol) = ""
						End If
						Me.C1FlexGridUmaRace1.SetCellStyle(1, lCol, "Output.Center.LightYellow.Black")

						'重量種別
						lCol = 9
						Me.C1FlexGridUmaRace1.Item(1, lCol) = bJyuryoShubetsuName
						Me.C1FlexGridUmaRace1.SetCellStyle(1, lCol, "Output.Center.LightYellow.Black")

						'性別制限
						lCol = 10
						' Only the second character of the race symbol code is passed to the
						' sex-restriction lookup.
						Me.C1FlexGridUmaRace1.Item(1, lCol) = KeibaInfo.GetSexSeigenName(Mid(bKyosoKigoCD, 2, 1))
						Me.C1FlexGridUmaRace1.SetCellStyle(1, lCol, "Output.Center.LightYellow.Black")

						'頭数
						lCol = 11
						Me.C1FlexGridUmaRace1.Item(1, lCol) = bShussoTosu2
						Me.C1FlexGridUmaRace1.SetCellStyle(1, lCol, "Output.Center.LightYellow.Black")

						'馬番
						lCol = 12
						Me.C1FlexGridUmaRace1.Item(1, lCol) = bUmaban
						Me.C1FlexGridUmaRace1.SetCellStyle(1, lCol, "Output.Center.LightYellow.Black")

						'斤量
						lCol = 13
						' Futan is stored in tenths of a kilogram: 570 becomes 57.0 and is shown
						' as "57.0Kg"; 0 shows an empty cell.
						_Kinryo = TypeChangeCom.DBNull2Int(DT.Rows(0)("Futan")) / 10.0
						If _Kinryo <> 0 Then
							Me.C1FlexGridUmaRace1.Item(1, lCol) = _Kinryo.ToString("0.0") + "Kg"
						Else
							Me.C1FlexGridUmaRace1.Item(1, lCol) = ""
						End If
						Me.C1FlexGridUmaRace1.SetCellStyle(1, lCol, "Output.Right.LightBlue.Black")

						'遮眼革
						lCol = 14
						bBlinker = TypeChangeCom.DBNull2Str(DT.Rows(0)("Blinker"))
						' A Blinker value of "1" shows a filled circle; any other value leaves the
						' cell empty.
						If bBlinker = "1" Then
							Me.C1FlexGridUmaRace1.Item(1, lCol) = "●"
						Else
							Me.C1FlexGridUmaRace1.Item(1, lCol) = ""
						End If
						Me.C1FlexGridUmaRace1.SetCellStyle(1, lCol, "Output.Center.LightYellow.Black")

						'馬体重
						bBataiju = TypeChangeCom.DBNull2Int(DT.Rows(0)("BaTaijyu"))
						' A body weight of 0 is treated as not announced, so both the weight cell
						' and the change cell are left empty.
						If bBataiju = 0 Then
							lCol = 15
							Me.C1FlexGridUmaRace1.Item(1, lCol) = ""
							Me.C1FlexGridUmaRace1.SetCellStyle(1, lCol, "Output.Right.LightYellow.Black")

							'増減
							lCol = 16
							Me.C1FlexGridUmaRace1.Item(1, lCol) = ""
							Me.C1FlexGridUmaRace1.SetCellStyle(1, lCol, "Output.Right.LightYellow.Black")

						Else
							lCol = 15
							If bBataiju = 0 Then
								Me.C1FlexGridUmaRace1.Item(1, lCol) = ""
							Else
								Me.C1FlexGridUmaRace1.Item(1, lCol) = CType(bBataiju, String) + "Kg"
							End If
							Me.C1FlexGridUmaRace1.SetCellStyle(1, lCol, "Output.Right.LightYellow.Black")

							'増減
							lCol = 16
							bZogenFugo = TypeChangeCom.DBNull2Str(DT.Rows(0)("ZogenFugo"))
							bZogenSa = TypeChangeCom.DBNull2Int(DT.Rows(0)("ZogenSa"))
							' The change amount is unsigned, and its sign comes from ZogenFugo.
							' "-" with 8 shows "-8Kg", 0 shows "±0Kg", and any other sign with 6
							' shows "+6Kg".
							If bZogenFugo = "-" Then bZogenSa = -1 * bZogenSa
							If bZogenSa > 0 Then
								Me.C1FlexGridUmaRace1.Item(1, lCol) = "+" + CType(bZogenSa, String) + "Kg"
							ElseIf bZogenSa = 0 Then
								Me.C1FlexGridUmaRace1.Item(1, lCol) = "±0Kg"
							ElseIf bZogenSa < 0 Then
								Me.C1FlexGridUmaRace1.Item(1, lCol) = CType(bZogenSa, String) + "Kg"
							End If
							Me.C1FlexGridUmaRace1.SetCellStyle(1, lCol, "Output.Right.LightYellow.Black")
						End If

						'騎手
						lCol = 17
						' The jockey code is saved for the jockey comparison in ReadShussoHyo2;
						' the cell shows the short jockey name.
						_KishuCD = TypeChangeCom.DBNull2Str(DT.Rows(0)("KishuCd"))
						Me.C1FlexGridUmaRace1.Item(1, lCol) = TypeChangeCom.DBNull2Str(DT.Rows(0)("KishuRyakusho"))
						Me.C1FlexGridUmaRace1.SetCellStyle(1, lCol, "Output.Left.LightBlue.Black")

						' Looks up this horse's odds by horse number. The first match fills odds
						' and popularity; with no match, columns 18 and 19 stay empty.
						For rCount As Integer = 1 To UBound(_UmaRace)
							If _UmaRace(rCount).umaban = bUmaban Then
								'オッズ
								lCol = 18
								Me.C1FlexGridUmaRace1.Item(1, lCol) = _UmaRace(rCount).oddsTan.ToString("0.0")
								Me.C1FlexGridUmaRace1.SetCellStyle(1, lCol, "Output.Right.LightYellow.Black")

								'人気
								lCol = 19
								Me.C1FlexGridUmaRace1.Item(1, lCol) = _UmaRace(rCount).oddsTanNinki.ToString
								' The popularity rank picks the cell style, e.g. rank 2 uses
								' "Jyuni2".
								Me.C1FlexGridUmaRace1.SetCellStyle(1, lCol, "Jyuni" + _UmaRace(rCount).oddsTanNinki.ToString)
								Exit For
							End If
						Next

						'着順
						lCol = 20
						' A nonzero place is shown with a style chosen by place. Place 0 with an
						' abnormality code other than "0" shows that code's short name in gray,
						' and otherwise the cell is blank.
						If bKakuteiJyuni <> 0 Then
							Me.C1FlexGridUmaRace1.Item(1, lCol) = bKakuteiJyuni.ToString
							Me.C1FlexGridUmaRace1.SetCellStyle(1, lCol, "Chakujyun" + bKakuteiJyuni.ToString)
						Else
							If bIjyoCD <> "0" Then
								Me.C1FlexGridUmaRace1.Item(1, lCol) = KeibaInfo.GetIjyoCompactName(bIjyoCD)
								Me.C1FlexGridUmaRace1.SetCellStyle(1, lCol, "Output.Center.Gray.White")
							Else
								Me.C1FlexGridUmaRace1.Item(1, lCol) = ""
								Me.C1FlexGridUmaRace1.SetCellStyle(1, lCol, "Output.Center.LightYellow.Black")
							End If
						End If
					End If
				End Using
			End Using
			End Using

		Catch ex As Exception
			ExceptionProcess(ex)
		End Try
	End Sub
    ''' <summary>
    ''' 過去走を読み込みます
    ''' </summary>
    ''' <remarks></remarks>
    Private Sub ReadShussoHyo2()
        Dim bBasho As String
        Dim bUmaban As String
        Dim bKakuteiJyuni As Integer
        Dim bIjyoCD As String
        Dim bGradeCD As String
        Dim bTorokuTosu As Integer
        Dim bShussoTosu As Integer
        Dim bShussoTosu2 As Integer
        Dim bKyosoJyokenCDSaijyakunen As String
        Dim bKyosoMeiRyakusho10 As String
        Dim bKyosoJyokenName As String
        Dim bKyosoShubetuCD As String
        Dim bJyuryoShubetsuCD As String
        Dim bJyuryoShubetsuName As String
        Dim bKyosoKigoCD As String
        Dim bSohaTime As String
        Dim bBlinker As String
        Dim bBataiju As Integer
        Dim bZogenFugo As String
        Dim bZogenSa As Integer
		Dim Sql As String
		Dim i As Integer
		Dim lCol As Integer
		Dim lRow As Integer
		Dim bKinryo As Decimal

		Try

			' Earlier runs of the same horse, newest first, excluding races whose DataKbn is '9'.
			' The DataKbn test is not true for NULL, so runs with no matching RACE row are dropped
			' as well.
			Sql = "SELECT U.*,R.* FROM UMA_RACE U LEFT JOIN RACE R ON (U.Kaisaibi = R.Kaisaibi AND U.KaijyoNo = R.KaijyoNo AND U.RaceNo = R.RaceNo) WHERE U.KettoNo=@KettoNo AND U.Kaisaibi<@Kaisaibi AND R.DataKbn<>'9' ORDER BY U.Kaisaibi DESC, U.RaceNo DESC"

			i = 0
			Using ConnectDB As SQLite.SQLiteConnection = DBManager.GetConnectDB

			Using DA As New SQLite.SQLiteDataAdapter(Sql.ToString, ConnectDB)
				DA.SelectCommand.Parameters.AddWithValue("@KettoNo", _KettoNo)
				DA.SelectCommand.Parameters.AddWithValue("@Kaisaibi", _Kaisaibi)
				Using DT As New DataTable
					DA.Fill(DT)
					' One header row plus one row per past run; an empty result leaves only the
					' header row.
					Me.C1FlexGridUmaRace2.Rows.Count = DT.Rows.Count + 1
					For R As Integer = 0 To DT.Rows.Count - 1
						lRow = R + 1

						Me.C1FlexGridUmaRace2.Rows(lRow).Height = 25

						bUmaban = TypeChangeCom.DBNull2Str(DT.Rows(R)("Umaban"))
						bKakuteiJyuni = TypeChangeCom.DBNull2Int(DT.Rows(R)("KakuteiJyuni"))
						bIjyoCD = TypeChangeCom.DBNull2Str(DT.Rows(R)("IjyoCD"))
						bKyosoMeiRyakusho10 = TypeChangeCom.DBNull2Str(DT.Rows(R)("KyosoMeiRyakusho10"))
						bKyosoShubetuCD = TypeChangeCom.DBNull2Str(DT.Rows(R)("KyosoShubetuCD"))
						bJyuryoShubetsuCD = TypeChangeCom.DBNull2Str(DT.Rows(R)("JyuryoShubetsuCD"))
						bJyuryoShubetsuName = KeibaInfo.GetJyuryoName(bJyuryoShubetsuCD)
						bKyosoKigoCD = TypeChangeCom.DBNull2Str(DT.Rows(R)("KyosoKigoCD"))
						bTorokuTosu = TypeChangeCom.DBNull2Int(DT.Rows(R)("TorokuTosu"))
						bShussoTosu = TypeChangeCom.DBNull2Int(DT.Rows(R)("ShussoTosu"))
						If bShussoTosu = 0 Then bShussoTosu2 = bTorokuTosu Else bShussoTosu2 = bShussoTosu
						bKyosoJyokenCDSaijyakunen = TypeChangeCom.DBNull2Str(DT.Rows(R)("KyosoJyokenCDSaijyakunen"))
						If bKyosoMeiRyakusho10 <> "" Then
							bKyosoJyokenName = bKyosoMeiRyakusho10
						Else
							bKyosoJyokenName = KeibaInfo.GetSyubetuName2(bKyosoShubetuCD) + " " + KeibaInfo.GetJyokenName3(bKyosoJyokenCDSaijyakunen)
						End If

						'タイトル
						lCol = 0
						' Past runs are numbered from 1 in query order, so 1 is the most recent
						' earlier run.
						Me.C1FlexGridUmaRace2.Item(lRow, lCol) = R + 1
						Me.C1FlexGridUmaRace2.SetCellStyle(lRow, lCol, "Title")

						'開催日
						lCol = 1
						' bBasho holds this row's race date, not a course; it is formatted the
						' same way as the current-race date.
						bBasho = TypeChangeCom.DBNull2Str(DT.Rows(R)("kaisaibi"))
						Me.C1FlexGridUmaRace2.Item(lRow, lCol) = Mid(bBasho, 1, 4) + "年" + Mid(bBasho, 5, 2) + "月" + Mid(bBasho, 7, 2) + "日"
						Me.C1FlexGridUmaRace2.SetCellStyle(lRow, lCol, "Output.Center.LightYellow.Black")

						'場
						lCol = 2
						Dim bKaijyoNo As String = TypeChangeCom.DBNull2Str(DT.Rows(R)("KaijyoNo"))
						Me.C1FlexGridUmaRace2.Item(lRow, lCol) = KeibaInfo.GetKaijyoName(bKaijyoNo)
						' The course cell turns light blue when this run was at the same course as
						' the current race.
						If Not bKaijyoNo = _KaijyoNo Then
							Me.C1FlexGridUmaRace2.SetCellStyle(lRow, lCol, "Output.Center.LightYellow.Black")
						Else
							Me.C1FlexGridUmaRace2.SetCellStyle(lRow, lCol, "Output.Center.LightBlue.Black")
						End If

						'Ｒ
						lCol = 3
						Me.C1FlexGridUmaRace2.Item(lRow, lCol) = TypeChangeCom.DBNull2Str(DT.Rows(R)("RaceNo")) + "R"
						Me.C1FlexGridUmaRace2.SetCellStyle(lRow, lCol, "Output.Center.LightYellow.Black")

						'グレード
						lCol = 4
						bGradeCD = TypeChangeCom.DBNull2Str(DT.Rows(R)("GradeCD"))
						Me.C1FlexGridUmaRace2.Item(lRow, lCol) = KeibaInfo.GetGradeNameCompact(bGradeCD)
						Me.C1FlexGridUmaRace2.SetCellStyle(lRow, lCol, "Output.Center.LightYellow.Black")

						'レース名
						lCol = 5
						Me.C1FlexGridUmaRace2.Item(lRow, lCol) = bKyosoJyokenName
						Me.C1FlexGridUmaRace2.SetCellStyle(lRow, lCol, "Output.Left.LightYellow.Black")

						'トラック
						lCol = 6
						Dim bTrackCD2 As String = TypeChangeCom.DBNull2Str(DT.Rows(R)("TrackCD"))
						Dim bTrackShubetsuCD2 As String = KeibaInfo.GetTrackShubetsuCd(bTrackCD2)
						Me.C1FlexGridUmaRace2.Item(lRow, lCol) = KeibaInfo.GetTrackShubetsuName(bTrackCD2)
						' Light blue marks the same track kind as the current race.
						If bTrackShubetsuCD2 = _TrackShubetsuCD Then
							Me.C1FlexGridUmaRace2.SetCellStyle(lRow, lCol, "Output.Center.LightBlue.Black")
						Else
							Me.C1FlexGridUmaRace2.SetCellStyle(lRow, lCol, "Output.Center.LightYellow.Black")
						End If

						'距離
						lCol = 7
						Dim bKyori2 As String = TypeChangeCom.DBNull2Str(DT.Rows(R)("Kyori"))
						Me.C1FlexGridUmaRace2.Item(lRow, lCol) = bKyori2 + "m"
						' Distances are compared as strings, so "1600" matches only the identical
						' text.
						If bKyori2 = _Kyori Then
							Me.C1FlexGridUmaRace2.SetCellStyle(lRow, lCol, "Output.Center.LightBlue.Black")
						Else
							Me.C1FlexGridUmaRace2.SetCellStyle(lRow, lCol, "Output.Center.LightYellow.Black")
						End If

						'走破タイム
						lCol = 8
						bSohaTime = TypeChangeCom.DBNull2Str(DT.Rows(R)("SohaTime"))
						' Same time format as the current race: "1345" becomes "1.34.5", and
						' "0000" is blank.
						If bSohaTime <> "0000" Then
							Me.C1FlexGridUmaRace2.Item(lRow, lCol) = Mid(bSohaTime, 1, 1) + "." + Mid(bSohaTime, 2, 2) + "." + Mid(bSohaTime, 4, 1)
						Else
							Me.C1FlexGridUmaRace2.Item(lRow, lCol) = ""
						End If
						Me.C1FlexGridUmaRace2.SetCellStyle(lRow, lCol, "Output.Center.LightYellow.Black")

						'重量種別
						lCol = 9
						Me.C1FlexGridUmaRace2.Item(lRow, lCol) = bJyuryoShubetsuName
						Me.C1FlexGridUmaRace2.SetCellStyle(lRow, lCol, "Output.Center.LightYellow.Black")

						'性別制限
						lCol = 10
						Me.C1FlexGridUmaRace2.Item(lRow, lCol) = KeibaInfo.GetSexSeigenName(Mid(bKyosoKigoCD, 2, 1))
						Me.C1FlexGridUmaRace2.SetCellStyle(lRow, lCol, "Output.Center.LightYellow.Black")

						'頭数
						lCol = 11
						Me.C1FlexGridUmaRace2.Item(lRow, lCol) = bShussoTosu2
						Me.C1FlexGridUmaRace2.SetCellStyle(lRow, lCol, "Output.Center.LightYellow.Black")

						'馬番
						lCol = 12
						Me.C1FlexGridUmaRace2.Item(lRow, lCol) = bUmaban
						Me.C1FlexGridUmaRace2.SetCellStyle(lRow, lCol, "Output.Center.LightYellow.Black")

						'斤量
						lCol = 13
						' Both values are divided by ten the same way, so e.g. Futan 560 here and
						' 560 in the current race both give 56.0 and the cell turns light blue.
						bKinryo = TypeChangeCom.DBNull2Int(DT.Rows(R)("Futan")) / 10.0
						If bKinryo <> 0 Then
							Me.C1FlexGridUmaRace2.Item(lRow, lCol) = bKinryo.ToString("0.0") + "Kg"
						Else
							Me.C1FlexGridUmaRace2.Item(lRow, lCol) = ""
						End If
						If bKinryo = _Kinryo Then
							Me.C1FlexGridUmaRace2.SetCellStyle(lRow, lCol, "Output.Right.LightBlue.Black")
						Else
							Me.C1FlexGridUmaRace2.SetCellStyle(lRow, lCol, "Output.Right.LightYellow.Black")
						End If

						'遮眼革
						lCol = 14
						bBlinker = TypeChangeCom.DBNull2Str(DT.Rows(R)("Blinker"))
						If bBlinker = "1" Then
							Me.C1FlexGridUmaRace2.Item(lRow, lCol) = "●"
						Else
							Me.C1FlexGridUmaRace2.Item(lRow, lCol) = ""
						End If
						Me.C1FlexGridUmaRace2.SetCellStyle(lRow, lCol, "Output.Center.LightYellow.Black")


						'馬体重
						bBataiju = TypeChangeCom.DBNull2Int(DT.Rows(R)("BaTaijyu"))
						If bBataiju = 0 Then
							lCol = 15
							Me.C1FlexGridUmaRace2.Item(lRow, lCol) = ""
							Me.C1FlexGridUmaRace2.SetCellStyle(lRow, lCol, "Output.Right.LightYellow.Black")

							'増減
							lCol = 16
							Me.C1FlexGridUmaRace2.Item(lRow, lCol) = ""
							Me.C1FlexGridUmaRace2.SetCellStyle(lRow, lCol, "Output.Right.LightYellow.Black")
						Else
							lCol = 15
							Me.C1FlexGridUmaRace2.Item(lRow, lCol) = CType(bBataiju, String) + "Kg"
							Me.C1FlexGridUmaRace2.SetCellStyle(lRow, lCol, "Output.Right.LightYellow.Black")

							'増減
							lCol = 16
							bZogenFugo = TypeChangeCom.DBNull2Str(DT.Rows(R)("ZogenFugo"))
							bZogenSa = TypeChangeCom.DBNull2Int(DT.Rows(R)("ZogenSa"))
							If bZogenFugo = "-" Then bZogenSa = -1 * bZogenSa
							If bZogenSa > 0 Then
								Me.C1FlexGridUmaRace2.Item(lRow, lCol) = "+" + CType(bZogenSa, String) + "Kg"
							ElseIf bZogenSa = 0 Then
								Me.C1FlexGridUmaRace2.Item(lRow, lCol) = "±0Kg"
							ElseIf bZogenSa < 0 Then
								Me.C1FlexGridUmaRace2.Item(lRow, lCol) = CType(bZogenSa, String) + "Kg"
							End If
							Me.C1FlexGridUmaRace2.SetCellStyle(lRow, lCol, "Output.Right.LightYellow.Black")
						End If

						'騎手
						lCol = 17
						Dim bKishuCd2 As String = TypeChangeCom.DBNull2Str(DT.Rows(R)("KishuCd"))
						Me.C1FlexGridUmaRace2.Item(lRow, lCol) = TypeChangeCom.DBNull2Str(DT.Rows(R)("KishuRyakusho"))
						' Light blue marks a run with the same jockey as the current race.
						If bKishuCd2 = _KishuCD Then
							Me.C1FlexGridUmaRace2.SetCellStyle(lRow, lCol, "Output.Left.LightBlue.Black")
						Else
							Me.C1FlexGridUmaRace2.SetCellStyle(lRow, lCol, "Output.Left.LightYellow.Black")
						End If

						'オッズ
						lCol = 18
						' Unlike the current race, odds here come from the row itself and are
						' stored in tenths: 35 is shown as "3.5".
						Me.C1FlexGridUmaRace2.Item(lRow, lCol) = CDec(TypeChangeCom.DBNull2Int(DT.Rows(R)("OddsTan")) / 10.0).ToString("0.0")
						Me.C1FlexGridUmaRace2.SetCellStyle(lRow, lCol, "Output.Right.LightYellow.Black")

						'人気
						lCol = 19
						Dim bTanNinki As Integer = TypeChangeCom.DBNull2Int(DT.Rows(R)("oddsTanNinki"))
						' Popularity 0 shows an empty cell, but the style is still chosen from the
						' raw value, e.g. "Jyuni0".
						If bTanNinki <> 0 Then
							Me.C1FlexGridUmaRace2.Item(lRow, lCol) = bTanNinki
						Else
							Me.C1FlexGridUmaRace2.Item(lRow, lCol) = ""
						End If
						Me.C1FlexGridUmaRace2.SetCellStyle(lRow, lCol, "Jyuni" + TypeChangeCom.DBNull2Int(DT.Rows(R)("OddsTanNinki")).ToString)

						'着順
						lCol = 20
						' Same place/abnormality/blank choice as the current-race row.
						If bKakuteiJyuni <> 0 Then
							Me.C1FlexGridUmaRace2.Item(lRow, lCol) = bKakuteiJyuni.ToString
							Me.C1FlexGridUmaRace2.SetCellStyle(lRow, lCol, "Chakujyun" + bKakuteiJyuni.ToString)
						Else
							If bIjyoCD <> "0" Then
								Me.C1FlexGridUmaRace2.Item(lRow, lCol) = KeibaInfo.GetIjyoCompactName(bIjyoCD)
								Me.C1FlexGridUmaRace2.SetCellStyle(lRow, lCol, "Output.Center.Gray.White")
							Else
								Me.C1FlexGridUmaRace2.Item(lRow, lCol) = ""
								Me.C1FlexGridUmaRace2.SetCellStyle(lRow, lCol, "Output.Center.LightYellow.Black")
							End If
						End If
					Next
				End Using
			End Using
			End Using

		Catch ex As Exception
			ExceptionProcess(ex)
		End Try
	End Sub

    ''' <summary>
    ''' Closes only this history window.
    ''' </summary>
    Private Sub BtnClose_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles BtnClose.Click
        Try
            Close()
        Catch ex As Exception
            ExceptionProcess(ex)
        End Try
    End Sub
End Class
