' Builds the empty layouts of two grids on the race card form: the per-runner card grid and the
' payout grid below it. Each builder clears its grid, sets fixed row and column counts, writes
' header captions into ordinary cells, merges them through custom merging and applies named cell
' styles. It then adds up row heights, and for the payout grid also column widths, to size and
' place controls. The card builder sizes and positions C1DockingTab1, and the payout builder reads
' that tab's Top and Height, so the card layout must run first for the payout grid to land just
' under it. Errors in either builder go to ExceptionProcess rather than propagating to the caller.
Partial Class KeibaRaceCardForm
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Resets the runner grid for the given card number to an empty frame of 21 rows and 22
    ''' columns, with header captions and widths. Only card 1 is handled; any other value returns
    ''' before the Try block, so the grid and the docking tab keep their previous state.
    ''' </summary>
    Private Sub ClearC1FlexGridRaceCard(ByVal pCardNo As Integer)
        Dim c1Fg As C1.Win.C1FlexGrid.C1FlexGrid
        Dim mr As C1.Win.C1FlexGrid.CellRange

        Dim iCol, iRow As Integer

        If pCardNo = 1 Then
            c1Fg = Me.C1FlexGridRaceCard1
        ElseIf pCardNo = 2 Then
            Return
        Else
            Return
        End If

        Try
            ' Clear runs before Redraw is turned off, and the Finally block turns Redraw back on
            ' even when a later step throws, so the grid is not left frozen.
            c1Fg.Clear()
            c1Fg.Redraw = False

            '!!!!!!! ContextMenuを解除する！！！！
            'このプロパティを設定しないと、ContextMenu表示時に他のコントロールに当たった際、編集モードに入る
            c1Fg.ShowButtons = C1.Win.C1FlexGrid.ShowButtonsEnum.Never
            c1Fg.Styles.Normal.WordWrap = True

            ' Rows 0 to 2 form a three-row header and rows 3 to 20 give eighteen runner rows. With
            ' no fixed rows, the headers are plain cells that look like titles only through the
            ' Title style. Freezing 19 columns keeps those columns in place while the columns to
            ' their right scroll horizontally.
            c1Fg.Cols.Count = 22
            c1Fg.Rows.Count = 21
            c1Fg.Rows.Fixed = 0
            c1Fg.Rows.Frozen = 0
            c1Fg.Cols.Fixed = 0
            c1Fg.Cols.Frozen = 19
            ' オーナー編集不可
            c1Fg.AllowEditing = False
            ' Custom merging means only the ranges added to MergedRanges below are merged; cells
            ' with equal content are not joined automatically.
            c1Fg.AllowMerging = C1.Win.C1FlexGrid.AllowMergingEnum.Custom
            c1Fg.Styles.Fixed.TextAlign = C1.Win.C1FlexGrid.TextAlignEnum.CenterCenter

            c1Fg.Styles.Normal.ImageAlign = C1.Win.C1FlexGrid.ImageAlignEnum.CenterCenter
            c1Fg.ScrollBars = ScrollBars.Horizontal

            c1Fg.FocusRect = C1.Win.C1FlexGrid.FocusRectEnum.Light
            c1Fg.HighLight = C1.Win.C1FlexGrid.HighLightEnum.Never
            c1Fg.BorderStyle = C1.Win.C1FlexGrid.Util.BaseControls.BorderStyleEnum.XpThemes

            '列高さ設定
            c1Fg.Rows(0).Height = 25
            c1Fg.Rows(1).Height = 25
            c1Fg.Rows(2).Height = 25
            ' Header rows are 25 pixels high and the 18 data rows 20 pixels, so the grid height is
            ' 3 × 25 + 18 × 20 = 435, which the sizing step below uses.
            For iRow = 3 To 20
                c1Fg.Rows(iRow).Height = 20
            Next

            iCol = _COL_UMABAN
            c1Fg(0, iCol) = "馬" & vbCrLf & "番"
            ' Each single-column caption is merged down rows 0 to 2 so it fills the whole header
            ' height; the style goes on the top-left cell, which is the cell the merged range
            ' displays.
            mr = c1Fg.GetCellRange(0, iCol, 2, iCol)
            c1Fg.MergedRanges.Add(mr)
            c1Fg.SetCellStyle(0, iCol, "Title")

            iCol = _COL_WAKUBAN
            c1Fg(0, iCol) = "枠" & vbCrLf & "番"
            mr = c1Fg.GetCellRange(0, iCol, 2, iCol)
            c1Fg.MergedRanges.Add(mr)
            c1Fg.SetCellStyle(0, iCol, "Title")

            iCol = _COL_NYUSEN
            c1Fg(0, iCol) = "入" & vbCrLf & "線" & vbCrLf & "順" & vbCrLf & "位"
            mr = c1Fg.GetCellRange(0, iCol, 2, iCol)
            c1Fg.MergedRanges.Add(mr)
            c1Fg.SetCellStyle(0, iCol, "Title")

            iCol = _COL_KAKUTEI
            c1Fg(0, iCol) = "確" & vbCrLf & "定" & vbCrLf & "順" & vbCrLf & "位"
            mr = c1Fg.GetCellRange(0, iCol, 2, iCol)
            c1Fg.MergedRanges.Add(mr)
            c1Fg.SetCellStyle(0, iCol, "Title")

            iCol = _COL_BAMEI
            c1Fg(0, iCol) = "馬名"
            ' The horse-name caption spans rows 0 to 2 and two columns, iCol and iCol + 1, so the
            ' column right after _COL_BAMEI shares this header.
            mr = c1Fg.GetCellRange(0, iCol, 2, iCol + 1)
            c1Fg.MergedRanges.Add(mr)
            c1Fg.SetCellStyle(0, iCol, "Title")

            iCol = _COL_SEIREI
            c1Fg(0, iCol) = "性" & vbCrLf & "齢"
            mr = c1Fg.GetCellRange(0, iCol, 2, iCol)
            c1Fg.MergedRanges.Add(mr)
            c1Fg.SetCellStyle(0, iCol, "Title")

            iCol = _COL_KINRYO
            c1Fg(0, iCol) = "斤" & vbCrLf & "量"
            mr = c1Fg.GetCellRange(0, iCol, 2, iCol)
            c1Fg.MergedRanges.Add(mr)
            c1Fg.SetCellStyle(0, iCol, "Title")

            iCol = _COL_BLINKER
            c1Fg(0, iCol) = "遮" & vbCrLf & "眼" & vbCrLf & "革"
            mr = c1Fg.GetCellRange(0, iCol, 2, iCol)
            c1Fg.MergedRanges.Add(mr)
            c1Fg.SetCellStyle(0, iCol, "Title")

            iCol = _COL_BATAIJYU
            c1Fg(0, iCol) = "馬体重"
            mr = c1Fg.GetCellRange(0, iCol, 2, iCol)
            c1Fg.MergedRanges.Add(mr)
            c1Fg.SetCellStyle(0, iCol, "Title")

            iCol = _COL_BATAIJYU_ZOGEN
            c1Fg(0, iCol) = "増減"
            mr = c1Fg.GetCellRange(0, iCol, 2, iCol)
            c1Fg.MergedRanges.Add(mr)
            c1Fg.SetCellStyle(0, iCol, "Title")

            iCol = _COL_KISHU
            c1Fg(0, iCol) = "騎手"
            ' Like the horse name, the jockey caption covers _COL_KISHU and the column right after
            ' it.
            mr = c1Fg.GetCellRange(0, iCol, 2, iCol + 1)
            c1Fg.MergedRanges.Add(mr)
            c1Fg.SetCellStyle(0, iCol, "Title")

            ' Title Row 1
            iCol = _COL_ODDS_TAN
            c1Fg(0, iCol) = "オッズ"
            ' The odds header has two levels: row 0 carries one caption merged across the six
            ' columns from _COL_ODDS_TAN to _COL_ODDS_TAN + 5, and rows 1 and 2 carry one caption
            ' per bet type. This layout lines up only while the six odds column constants sit next
            ' to each other in this order.
            mr = c1Fg.GetCellRange(0, iCol, 0, iCol + 5)
            c1Fg.MergedRanges.Add(mr)
            c1Fg.SetCellStyle(0, iCol, "Title")

            ' Title Row 2
            iCol = _COL_ODDS_TAN
            c1Fg(1, iCol) = "単勝"
            ' Each bet-type caption starts on row 1 and merges down to row 2, under the shared
            ' odds caption in row 0.
            mr = c1Fg.GetCellRange(1, iCol, 2, iCol)
            c1Fg.MergedRanges.Add(mr)
            c1Fg.SetCellStyle(1, iCol, "Title")

            iCol = _COL_ODDS_FUKU
            c1Fg(1, iCol) = "複勝"
            mr = c1Fg.GetCellRange(1, iCol, 2, iCol)
            c1Fg.MergedRanges.Add(mr)
            c1Fg.SetCellStyle(1, iCol, "Title")

            iCol = _COL_ODDS_UMAREN
            c1Fg(1, iCol) = "馬連"
            mr = c1Fg.GetCellRange(1, iCol, 2, iCol)
            c1Fg.MergedRanges.Add(mr)
            c1Fg.SetCellStyle(1, iCol, "Title")

            iCol = _COL_ODDS_UMATAN
            c1Fg(1, iCol) = "馬単"
            mr = c1Fg.GetCellRange(1, iCol, 2, iCol)
            c1Fg.MergedRanges.Add(mr)
            c1Fg.SetCellStyle(1, iCol, "Title")

            iCol = _COL_ODDS_SANRENFUKU
            c1Fg(1, iCol) = "３連複"
            mr = c1Fg.GetCellRange(1, iCol, 2, iCol)
            c1Fg.MergedRanges.Add(mr)
            c1Fg.SetCellStyle(1, iCol, "Title")

            iCol = _COL_ODDS_SANRENTAN
            c1Fg(1, iCol) = "３連単"
            mr = c1Fg.GetCellRange(1, iCol, 2, iCol)
            c1Fg.MergedRanges.Add(mr)
            c1Fg.SetCellStyle(1, iCol, "Title")

            iCol = _COL_CHOKYOSHI
            c1Fg(0, iCol) = "調教師"
            mr = c1Fg.GetCellRange(0, iCol, 2, iCol)
            c1Fg.MergedRanges.Add(mr)
            c1Fg.SetCellStyle(0, iCol, "Title")

            iCol = _COL_BANUSHI
            c1Fg(0, iCol) = "馬主"
            mr = c1Fg.GetCellRange(0, iCol, 2, iCol)
            c1Fg.MergedRanges.Add(mr)
            c1Fg.SetCellStyle(0, iCol, "Title")

            iCol = _COL_ROTATION
            c1Fg(0, iCol) = "間隔"
            mr = c1Fg.GetCellRange(0, iCol, 2, iCol)
            c1Fg.MergedRanges.Add(mr)
            c1Fg.SetCellStyle(0, iCol, "Title")

            '列幅設定
            c1Fg.Cols(_COL_UMABAN).Width = 25      '馬番
            c1Fg.Cols(_COL_WAKUBAN).Width = 25     '枠番
            c1Fg.Cols(_COL_NYUSEN).Width = 30      '入線
            c1Fg.Cols(_COL_KAKUTEI).Width = 40      '確定
            c1Fg.Cols(_COL_BAMEI).Width = 145       '馬名
            c1Fg.Cols(_COL_KETTONO).Width = 40    '血統登録番号
            c1Fg.Cols(_COL_SEIREI).Width = 50       '性齢
            c1Fg.Cols(_COL_KINRYO).Width = 50     '斤量
            c1Fg.Cols(_COL_BLINKER).Width = 30     'ブリンカー
            c1Fg.Cols(_COL_BATAIJYU).Width = 50   '馬体重
            c1Fg.Cols(_COL_BATAIJYU_ZOGEN).Width = 50        '馬体重増減
            c1Fg.Cols(_COL_KISHU).Width = 80      '騎手
            c1Fg.Cols(_COL_KISHUCD).Width = 40      '騎手
            c1Fg.Cols(_COL_ODDS_TAN).Width = 50        'オッズ単勝
            c1Fg.Cols(_COL_ODDS_FUKU).Width = 50        'オッズ複勝
            ' A width of 0 hides these four odds columns, so only the 単勝 and 複勝 odds are visible,
            ' although all six keep their header captions.
            c1Fg.Cols(_COL_ODDS_UMAREN).Width = 0      'オッズ馬連
            c1Fg.Cols(_COL_ODDS_UMATAN).Width = 0      'オッズ馬単
            c1Fg.Cols(_COL_ODDS_SANRENFUKU).Width = 0      'オッズ3連複
            c1Fg.Cols(_COL_ODDS_SANRENTAN).Width = 0      'オッズ3連単
            c1Fg.Cols(_COL_CHOKYOSHI).Width = 80      '調教師
            c1Fg.Cols(_COL_ROTATION).Width = 80      '間隔

            '幅高さの実測
            Dim iFgWidth, iFgHeight As Integer
            ' Measures the grid by adding up column widths and row heights; the height total, 435
            ' with the heights set above, drives the docking tab size below.
            iFgWidth = 0
            For iCol = 0 To c1Fg.Cols.Count - 1
                iFgWidth += c1Fg.Cols(iCol).Width
            Next
            iFgHeight = 0
            For iRow = 0 To c1Fg.Rows.Count - 1
                iFgHeight += c1Fg.Rows(iRow).Height
            Next

            If pCardNo = 1 Then
                ' The docking tab is made 54 pixels taller than the grid (435 + 54 = 489) and is
                ' placed 3 pixels under C1FlexGridRaceInfo1, so that grid should already be laid
                ' out. The payout grid later positions itself from these values.
                C1DockingTab1.Height = iFgHeight + 54
                C1DockingTab1.Top = C1FlexGridRaceInfo1.Top + C1FlexGridRaceInfo1.Height + 3
                C1DockingTab1.Left = 5
                C1DockingTab1.Width = 1875
            ElseIf pCardNo = 2 Then
                c1Fg.Width = 930
                c1Fg.Height = iFgHeight + 2
            End If

            If pCardNo = 1 Then
                ' For card 1 the grid sits at 0,0 within its parent container.
                c1Fg.Left = 0
                c1Fg.Top = 0
            ElseIf pCardNo = 2 Then
                c1Fg.Left = C1DockingTab1.Left
                c1Fg.Top = C1DockingTab1.Top + C1DockingTab1.Height + 1
            End If
        Catch ex As Exception
            ' Any layout error is passed to ExceptionProcess, and the Finally block still restores
            ' Redraw.
            ExceptionProcess(ex)
        Finally
            c1Fg.Redraw = True
        End Try
    End Sub


    ''' <summary>
    ''' 払い戻し情報クリア
    ''' </summary>
    ''' <remarks></remarks>
    Private Sub ClearC1FlexGridHaraimodoshi()

        Dim mr As C1.Win.C1FlexGrid.CellRange
        Dim iCol As Integer
        Dim iTmpRow As Integer

        Try

            ' Lays out the payout grid as two bands of four bet types each, rows 1 to 8 and rows 9
            ' to 16, between title row 0 and the refund-information row 17.
            Me.C1FlexGridHaraimodoshi.Clear()

            '!!!!!!! ContextMenuを解除する！！！！
            'このプロパティを設定しないと、ContextMenu表示時に他のコントロールに当たった際、編集モードに入る
            Me.C1FlexGridHaraimodoshi.ShowButtons = C1.Win.C1FlexGrid.ShowButtonsEnum.Never
            Me.C1FlexGridHaraimodoshi.Styles.Normal.WordWrap = True

            ' Eight columns form four pairs (0-1, 2-3, 4-5, 6-7), one pair per bet type in each
            ' band. Scroll bars are off, so the control is sized below to show every cell.
            Me.C1FlexGridHaraimodoshi.Cols.Count = 8
            Me.C1FlexGridHaraimodoshi.Rows.Count = 18
            Me.C1FlexGridHaraimodoshi.Rows.Fixed = 0
            Me.C1FlexGridHaraimodoshi.Rows.Frozen = 0
            Me.C1FlexGridHaraimodoshi.Cols.Fixed = 0
            Me.C1FlexGridHaraimodoshi.Cols.Frozen = 0
            ' オーナー編集不可
            Me.C1FlexGridHaraimodoshi.AllowEditing = False
            Me.C1FlexGridHaraimodoshi.AllowMerging = C1.Win.C1FlexGrid.AllowMergingEnum.Custom
            Me.C1FlexGridHaraimodoshi.Styles.Fixed.TextAlign = C1.Win.C1FlexGrid.TextAlignEnum.CenterCenter

            Me.C1FlexGridHaraimodoshi.Styles.Normal.ImageAlign = C1.Win.C1FlexGrid.ImageAlignEnum.CenterCenter
            Me.C1FlexGridHaraimodoshi.ScrollBars = ScrollBars.None

            Me.C1FlexGridHaraimodoshi.FocusRect = C1.Win.C1FlexGrid.FocusRectEnum.Light
            Me.C1FlexGridHaraimodoshi.HighLight = C1.Win.C1FlexGrid.HighLightEnum.Never
            Me.C1FlexGridHaraimodoshi.BorderStyle = C1.Win.C1FlexGrid.Util.BaseControls.BorderStyleEnum.XpThemes

            '列高さ設定
            Me.C1FlexGridHaraimodoshi.Rows(0).Height = 35

            ' The title row is 35 pixels high, each band's caption row (1 and 9) is 25, the seven
            ' rows under each caption are 20 and row 17 is 35. That totals 35 + 25 + 140 + 25 +
            ' 140 + 35 = 400.
            Me.C1FlexGridHaraimodoshi.Rows(1).Height = 25
            For iTmpRow = 2 To 8
                Me.C1FlexGridHaraimodoshi.Rows(iTmpRow).Height = 20
            Next
            Me.C1FlexGridHaraimodoshi.Rows(9).Height = 25
            For iTmpRow = 10 To 16
                Me.C1FlexGridHaraimodoshi.Rows(iTmpRow).Height = 20
            Next
            Me.C1FlexGridHaraimodoshi.Rows(17).Height = 35

            '間のタイトル
            Me.C1FlexGridHaraimodoshi(0, 0) = "払戻情報"
            ' The title is merged across all eight columns, 0 through 7, and gets the large title
            ' style.
            mr = Me.C1FlexGridHaraimodoshi.GetCellRange(0, 0, 0, 7)
            Me.C1FlexGridHaraimodoshi.MergedRanges.Add(mr)
            Me.C1FlexGridHaraimodoshi.SetCellStyle(0, 0, "Big.TitleMain")

            ' 開始行、列、行外！
            Dim iTopIkatomeRow As Integer = 18

            ' Each band caption fills its pair's two columns in row 1 or row 9. The first band
            ' holds 単勝, 枠連, ワイド and ３連複, and the second holds 複勝, 馬連, 馬単 and ３連単.
            iTmpRow = 1
            Me.C1FlexGridHaraimodoshi(iTmpRow, 0) = "単勝"
            mr = Me.C1FlexGridHaraimodoshi.GetCellRange(iTmpRow, 0, iTmpRow, 1)
            Me.C1FlexGridHaraimodoshi.MergedRanges.Add(mr)

            iTmpRow = 9
            Me.C1FlexGridHaraimodoshi(iTmpRow, 0) = "複勝"
            mr = Me.C1FlexGridHaraimodoshi.GetCellRange(iTmpRow, 0, iTmpRow, 1)
            Me.C1FlexGridHaraimodoshi.MergedRanges.Add(mr)


            iTmpRow = 1
            Me.C1FlexGridHaraimodoshi(iTmpRow, 2) = "枠連"
            mr = Me.C1FlexGridHaraimodoshi.GetCellRange(iTmpRow, 2, iTmpRow, 3)
            Me.C1FlexGridHaraimodoshi.MergedRanges.Add(mr)

            iTmpRow = 9
            Me.C1FlexGridHaraimodoshi(iTmpRow, 2) = "馬連"
            mr = Me.C1FlexGridHaraimodoshi.GetCellRange(iTmpRow, 2, iTmpRow, 3)
            Me.C1FlexGridHaraimodoshi.MergedRanges.Add(mr)


            iTmpRow = 1
            Me.C1FlexGridHaraimodoshi(iTmpRow, 4) = "ワイド"
            mr = Me.C1FlexGridHaraimodoshi.GetCellRange(iTmpRow, 4, iTmpRow, 5)
            Me.C1FlexGridHaraimodoshi.MergedRanges.Add(mr)

            iTmpRow = 9
            Me.C1FlexGridHaraimodoshi(iTmpRow, 4) = "馬単"
            mr = Me.C1FlexGridHaraimodoshi.GetCellRange(iTmpRow, 4, iTmpRow, 5)
            Me.C1FlexGridHaraimodoshi.MergedRanges.Add(mr)


            iTmpRow = 1
            Me.C1FlexGridHaraimodoshi(iTmpRow, 6) = "３連複"
            mr = Me.C1FlexGridHaraimodoshi.GetCellRange(iTmpRow, 6, iTmpRow, 7)
            Me.C1FlexGridHaraimodoshi.MergedRanges.Add(mr)

            iTmpRow = 9
            Me.C1FlexGridHaraimodoshi(iTmpRow, 6) = "３連単"
            mr = Me.C1FlexGridHaraimodoshi.GetCellRange(iTmpRow, 6, iTmpRow, 7)
            Me.C1FlexGridHaraimodoshi.MergedRanges.Add(mr)


            ' Column widths add up to 30 + 80 + 60 + 80 + 60 + 80 + 80 + 100 = 570.
            Me.C1FlexGridHaraimodoshi.Cols(0).Width = 30
            Me.C1FlexGridHaraimodoshi.Cols(1).Width = 80      'スプレッドだと100表示でも帯に短く表示される。故にFlexGrid移管からの流用
            Me.C1FlexGridHaraimodoshi.Cols(2).Width = 60    'スプレッドだと100表示でも帯に短く表示される。故にFlexGrid移管からの流用
            Me.C1FlexGridHaraimodoshi.Cols(3).Width = 80    'スプレッドだと100表示でも帯に短く表示される。故にFlexGrid移管からの流用
            Me.C1FlexGridHaraimodoshi.Cols(4).Width = 60
            Me.C1FlexGridHaraimodoshi.Cols(5).Width = 80
            Me.C1FlexGridHaraimodoshi.Cols(6).Width = 80
            Me.C1FlexGridHaraimodoshi.Cols(7).Width = 100

            ' In every row of a band, each even column gets a Kachishiki style numbered by pair:
            ' odd numbers in the first band and even numbers in the second. Each odd column gets
            ' the right-aligned output style. Caption rows 1 and 9 are included, so each merged
            ' caption shows its pair's Kachishiki style.
            For iTmpRow = 1 To 8
                Me.C1FlexGridHaraimodoshi.SetCellStyle(iTmpRow, 0, "Kachishiki1")
                Me.C1FlexGridHaraimodoshi.SetCellStyle(iTmpRow, 2, "Kachishiki3")
                Me.C1FlexGridHaraimodoshi.SetCellStyle(iTmpRow, 4, "Kachishiki5")
                Me.C1FlexGridHaraimodoshi.SetCellStyle(iTmpRow, 6, "Kachishiki7")

                Me.C1FlexGridHaraimodoshi.SetCellStyle(iTmpRow, 1, "Output.Right.White.Black")
                Me.C1FlexGridHaraimodoshi.SetCellStyle(iTmpRow, 3, "Output.Right.White.Black")
                Me.C1FlexGridHaraimodoshi.SetCellStyle(iTmpRow, 5, "Output.Right.White.Black")
                Me.C1FlexGridHaraimodoshi.SetCellStyle(iTmpRow, 7, "Output.Right.White.Black")
            Next
            For iTmpRow = 9 To 16
                Me.C1FlexGridHaraimodoshi.SetCellStyle(iTmpRow, 0, "Kachishiki2")
                Me.C1FlexGridHaraimodoshi.SetCellStyle(iTmpRow, 2, "Kachishiki4")
                Me.C1FlexGridHaraimodoshi.SetCellStyle(iTmpRow, 4, "Kachishiki6")
                Me.C1FlexGridHaraimodoshi.SetCellStyle(iTmpRow, 6, "Kachishiki8")

                Me.C1FlexGridHaraimodoshi.SetCellStyle(iTmpRow, 1, "Output.Right.White.Black")
                Me.C1FlexGridHaraimodoshi.SetCellStyle(iTmpRow, 3, "Output.Right.White.Black")
                Me.C1FlexGridHaraimodoshi.SetCellStyle(iTmpRow, 5, "Output.Right.White.Black")
                Me.C1FlexGridHaraimodoshi.SetCellStyle(iTmpRow, 7, "Output.Right.White.Black")
            Next


            ' Row 17 is a single cell merged across all eight columns and styled for large
            ' left-aligned text.
            Me.C1FlexGridHaraimodoshi(17, 0) = "返還情報"
            mr = Me.C1FlexGridHaraimodoshi.GetCellRange(17, 0, 17, 7)
            Me.C1FlexGridHaraimodoshi.MergedRanges.Add(mr)
            Me.C1FlexGridHaraimodoshi.SetCellStyle(17, 0, "Big.Output.Left.Black.White")

            ' サイズ調整
            Dim iFgWidth, iFgHeight As Integer
            iFgWidth = 0
            For iCol = 0 To Me.C1FlexGridHaraimodoshi.Cols.Count - 1
                iFgWidth += Me.C1FlexGridHaraimodoshi.Cols(iCol).Width
            Next
            iFgHeight = 0
            For iTmpRow = 0 To Me.C1FlexGridHaraimodoshi.Rows.Count - 1
                iFgHeight += Me.C1FlexGridHaraimodoshi.Rows(iTmpRow).Height
            Next

            ' The control is sized 2 pixels beyond the measured totals, 572 by 402. It is placed 5
            ' pixels below C1DockingTab1 and flush with its left edge, which relies on the card
            ' grid layout having set those tab values first.
            Me.C1FlexGridHaraimodoshi.Width = iFgWidth + 2
            Me.C1FlexGridHaraimodoshi.Height = iFgHeight + 2
            Me.C1FlexGridHaraimodoshi.Left = C1DockingTab1.Left
            Me.C1FlexGridHaraimodoshi.Top = C1DockingTab1.Top + C1DockingTab1.Height + 5

        Catch ex As Exception
            ' Errors are handed to ExceptionProcess and the method returns normally, leaving the
            ' grid partly built.
            ExceptionProcess(ex)
        End Try
    End Sub

End Class
