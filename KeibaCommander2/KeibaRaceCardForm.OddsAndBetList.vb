' Part of the race card form that lays out and fills three C1FlexGrid tables: a one-row totals
' grid placed under the bet list, the odds table for the chosen bet type, and the bet list itself.
' A bet-type radio change saves the choice to the current-user registry, reloads _Odds from the
' database and redraws through SetOdds; sorting saves the sort order, reorders _Odds and redraws
' the same way. SetOdds and KaimeSet read their arrays from index 1 and write element n into grid
' row n+1. They turn Redraw off while filling and restore it in a Finally. Exceptions go to
' ErrorModule.ExceptionProcess rather than propagating.
Imports C1.Win.C1FlexGrid
Imports KeibaCom

Partial Friend Class KeibaRaceCardForm
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' 買い目結果表 結果表の初期設定を行う
    ''' </summary>
    Private Sub ClearC1FlexGridKaimeHyoTotal()

        ' Everything below sits in one Try, so an exception part way through leaves the grid and
        ' the buttons only partly laid out.
        Try

            With C1FlexGridKaimeHyoTotal

                '表示内容をクリア
                .Clear()

                '表示設定
                .ShowButtons = ShowButtonsEnum.Always       '常にボタンを表示する
                .Styles.Normal.WordWrap = True              '折り返し
                ' The grid is 7 columns by 2 rows: row 0 holds the headers and row 1 the totals.
                .Cols.Count = 7
                .Rows.Count = 2
                ' With no fixed rows or columns, the header row gets its look from the "Title"
                ' style set below, not from the grid's fixed style.
                .Rows.Fixed = 0                             '固定行なし
                .Cols.Fixed = 0                             '固定列なし
                .Cols.Frozen = 0                            '固定桁列
                .AllowEditing = False                       '編集不可
                ' Custom merging merges only the ranges added to MergedRanges.
                .AllowMerging = AllowMergingEnum.Custom
                .Styles.Fixed.TextAlign = TextAlignEnum.CenterCenter
                .Styles.Normal.ImageAlign = ImageAlignEnum.CenterCenter
                .ScrollBars = ScrollBars.None
                .FocusRect = FocusRectEnum.Light            'フォーカス矩形を表示するかどうかを指定します。
                .HighLight = HighLightEnum.Never            'フォーカス矩形が表示されているセルを強調表示するかを指定します。
                .BorderStyle = C1.Win.C1FlexGrid.Util.BaseControls.BorderStyleEnum.XpThemes

                '行の高さを設定
                .Rows(0).Height = 35
                .Rows(1).Height = 25

                'ヘッダーを設定
                .Item(0, 0) = "点数"
                ' The vbCrLf line breaks work with WordWrap and the 35-pixel header row to show
                ' these headers on two lines.
                .Item(0, 1) = "計算平均" & vbCrLf & "回収率"
                .Item(0, 2) = "調整平均" & vbCrLf & "回収率"
                .Item(0, 3) = "最新平均" & vbCrLf & "回収率"
                .Item(0, 4) = "購入金額合計"
                .Item(0, 5) = "払戻金額合計"
                .Item(0, 6) = "収支金額合計"

                For intColIndex As Integer = 0 To 6
                    .SetCellStyle(0, intColIndex, "Title")
                Next

                For intColIndex As Integer = 0 To 6
                    ' Row 1 starts blank and keeps the right-aligned output style for whatever
                    ' values are later written there.
                    .Item(1, intColIndex) = ""
                    .SetCellStyle(1, intColIndex, "Output.Right.LightYellow.Black")
                Next

                ' The column widths add up to 4 x 80 + 3 x 120 = 680 pixels, which the sizing loop
                ' below relies on.
                .Cols(0).Width = 80
                .Cols(1).Width = 80
                .Cols(2).Width = 80
                .Cols(3).Width = 80
                .Cols(4).Width = 120
                .Cols(5).Width = 120
                .Cols(6).Width = 120

                'コントロール位置・大きさ調整
                .Left = C1FlexGridKaimeHyo.Left
                ' The grid sits 1 pixel below the bet list grid and shares its left edge, so it
                ' must be laid out after that grid has its final size.
                .Top = C1FlexGridKaimeHyo.Top + C1FlexGridKaimeHyo.Height + 1

                Dim intTotalWidth As Integer = 0  'グリッド全体の幅
                Dim intTotalHeight As Integer = 0 '            〃     高さ

                ' Width and height are summed from the columns and rows so that no scroll bars are
                ' needed, since ScrollBars is None.
                For intColIndex As Integer = 0 To .Cols.Count - 1
                    intTotalWidth = intTotalWidth + .Cols(intColIndex).Width
                Next

                For intRowIndex As Integer = 0 To .Rows.Count - 1
                    intTotalHeight = intTotalHeight + .Rows(intRowIndex).Height
                Next

                ' With the widths and heights above, this gives 680 + 2 = 682 wide and 35 + 25 + 2
                ' = 62 high.
                .Width = intTotalWidth + 2
                .Height = intTotalHeight + 2

                ' The four buttons share one row 5 pixels below this grid, and the order of these
                ' lines matters because each button's Left depends on the previous button's Left
                ' and Width, spaced 10 pixels apart.
                BtnKaimeHyoClear.Top = (.Top + .Height) + 5
                BtnKaimeAdd.Top = BtnKaimeHyoClear.Top
                BtnShikinhaibun.Top = BtnKaimeHyoClear.Top
                BtnTohyo.Top = BtnKaimeHyoClear.Top
                BtnKaimeHyoClear.Left = .Left
                BtnKaimeAdd.Left = (BtnKaimeHyoClear.Left + BtnKaimeHyoClear.Width) + 10
                BtnShikinhaibun.Left = (BtnKaimeAdd.Left + BtnKaimeAdd.Width) + 10
                BtnTohyo.Left = (BtnShikinhaibun.Left + BtnShikinhaibun.Width) + 10

            End With

        Catch ex As Exception
            ErrorModule.ExceptionProcess(ex)
        End Try

    End Sub

    ''' <summary>
    ''' 勝式ラジオボタンのCheckedChanged
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    Public Sub RdoOddsKachishiki_CheckedChanged(sender As Object, e As EventArgs)

        ' Runs for both checking and unchecking, so the color always follows the state, and the
        ' save and reload below happen on each call.
        Try

            ' If sender is not a RadioButton, DirectCast throws and the Catch reports it, so
            ' nothing is saved or reloaded.
            Dim rdoSet As RadioButton = DirectCast(sender, RadioButton)
            Dim intKachishiki As Integer

            If rdoSet.Checked Then
                rdoSet.ForeColor = FR_COLOR_CHK_ON
            Else
                rdoSet.ForeColor = FR_COLOR_CHK_OFF

            End If

            '勝式を取得
            intKachishiki = GetOddsKachishiki()

            'ラジオボタンの状態を保存
            RegistryCom.SaveCurrentUserRegistry(REG_ODDS_HYO_SUBKEY, "Kachishiki", intKachishiki.ToString)

            'オッズを取得
            _Odds = DBAccess.GetOddsInfo(_Kaisaibi, _KaijyoNo, _RaceNo, intKachishiki, _OddsSort)

            'オッズを設定
            SetOdds()

        Catch ex As Exception
            ' If the database call fails, _Odds keeps its previous contents and the grid is not
            ' redrawn.
            ErrorModule.ExceptionProcess(ex)
        End Try

    End Sub

    ''' <summary>
    ''' オッズ表のソート
    ''' </summary>
    ''' <param name="pSortJyun">整列順(0:馬番順,1:票数順)</param>
    Private Sub OddsSort(pSortJyun As Integer)

        ' The sort order is written to the registry before sorting, so it is kept even if the sort
        ' or the redraw fails.
        Try

            '整列順をレジストリ保存
            RegistryCom.SaveCurrentUserRegistry(REG_ODDS_HYO_SUBKEY, "Sort", pSortJyun.ToString)

            Dim sortOdds As KeibaCom.OddsCom.OddsStruct() = OddsCom.GetSortOdds(pSortJyun, _Odds)

            ' When GetSortOdds returns Nothing, _Odds keeps its old order but SetOdds still
            ' redraws it.
            If Not IsNothing(sortOdds) Then
                ' Clone gives _Odds its own array object instead of the one GetSortOdds returned.
                _Odds = DirectCast(sortOdds.Clone, KeibaCom.OddsCom.OddsStruct())
            End If

            'オッズを設定
            SetOdds()

        Catch ex As Exception
            ErrorModule.ExceptionProcess(ex)
        End Try

    End Sub

    ''' <summary>
    ''' オッズをセットする
    ''' </summary>
    Private Sub SetOdds()
        ' The outer Try has only a Finally, so Redraw is always switched back on, while the inner
        ' Try reports errors.
        Try

            With C1FlexGridType1OddsHyo

                ' Redraw stays off from the clear through the whole fill, so the grid repaints
                ' once when the Finally restores it.
                Try

                    '再描画OFF
                    .Redraw = False

                    'オッズ表をクリア
                    ClearC1FlexGridOddsHyo()

                    Dim intKachishiki As Integer = GetOddsKachishiki()
                    Dim myCellRange As CellRange
                    Dim intRowIndex As Integer

                    ' Row 0 column 0 gets the title; the loop never writes rows 0 and 1.
                    .Item(0, 0) = " オッズ表"

                    ' One extra row per element from index 1 plus the two top rows: UBound 3 gives
                    ' 5 rows, with elements 1 to 3 in rows 2 to 4. If _Odds is Nothing, UBound
                    ' throws, the inner Catch reports it, and the grid stays cleared.
                    .Rows.Count = UBound(_Odds) + 2
                    For rowIndx As Integer = 1 To UBound(_Odds)

                        intRowIndex = rowIndx + 1

                        .Rows(intRowIndex).Height = 23

                        .Item(intRowIndex, 0) = rowIndx.ToString
                        .Item(intRowIndex, 1) = _Odds(rowIndx).kaimeMoji

                        ' Columns 1 to 6 become one merged cell showing kaimeMoji, so only column
                        ' 1 of that span is styled.
                        myCellRange = .GetCellRange(intRowIndex, 1, intRowIndex, 6)
                        C1FlexGridType1OddsHyo.MergedRanges.Add(myCellRange)
                        .SetCellStyle(intRowIndex, 1, "Output.Center.LightYellow.Black")

                        ' A selectFlg of 1 shows a filled square and any other value shows an
                        ' empty one.
                        If _Odds(rowIndx).selectFlg = 1 Then
                            .Item(intRowIndex, 7) = "■"
                        Else
                            .Item(intRowIndex, 7) = "□"
                        End If

                        ' One decimal place: 12.34 shows as "12.3".
                        .Item(intRowIndex, 8) = _Odds(rowIndx).odds.ToString("0.0")

                        .Item(intRowIndex, 9) = ""
                        .Item(intRowIndex, 10) = ""

                        ' Thousands separators with no decimals: 12340 shows as "12,340", and 0
                        ' shows as "0".
                        .Item(intRowIndex, 11) = _Odds(rowIndx).haraimodoshiUnit.ToString("#,##0")

                        ' The row color depends on haraimodoshiUnit and henkanFlg. A nonzero unit
                        ' with henkanFlg 0 gives pink, a nonzero unit with any other henkanFlg
                        ' gives light blue, and a zero unit gives light yellow.
                        If _Odds(rowIndx).haraimodoshiUnit <> 0 Then
                            If _Odds(rowIndx).henkanFlg = 0 Then
                                .SetCellStyle(intRowIndex, 0, "Title")
                                .SetCellStyle(intRowIndex, 1, "Output.Center.Pink.Black")
                                .SetCellStyle(intRowIndex, 7, "Output.Center.Pink.Black")
                                .SetCellStyle(intRowIndex, 8, "Output.Right.Pink.Black")
                                .SetCellStyle(intRowIndex, 9, "Output.Right.Pink.Black")
                                .SetCellStyle(intRowIndex, 10, "Output.Right.Pink.Black")
                                .SetCellStyle(intRowIndex, 11, "Output.Right.Pink.Black")
                            Else
                                .SetCellStyle(intRowIndex, 0, "Title")
                                .SetCellStyle(intRowIndex, 1, "Output.Center.LightBlue.Black")
                                .SetCellStyle(intRowIndex, 7, "Output.Center.LightBlue.Black")
                                .SetCellStyle(intRowIndex, 8, "Output.Right.LightBlue.Black")
                                .SetCellStyle(intRowIndex, 9, "Output.Right.LightBlue.Black")
                                .SetCellStyle(intRowIndex, 10, "Output.Right.LightBlue.Black")
                                .SetCellStyle(intRowIndex, 11, "Output.Right.LightBlue.Black")
                            End If
                        Else
                            .SetCellStyle(intRowIndex, 0, "Title")
                            .SetCellStyle(intRowIndex, 1, "Output.Center.LightYellow.Black")
                            .SetCellStyle(intRowIndex, 7, "Output.Center.LightYellow.Black")
                            .SetCellStyle(intRowIndex, 8, "Output.Right.LightYellow.Black")
                            .SetCellStyle(intRowIndex, 9, "Output.Right.LightYellow.Black")
                            .SetCellStyle(intRowIndex, 10, "Output.Right.LightYellow.Black")
                            .SetCellStyle(intRowIndex, 11, "Output.Right.LightYellow.Black")
                        End If
                    Next

                Catch ex As Exception
                    ErrorModule.ExceptionProcess(ex)
                End Try

            End With

        Finally

            C1FlexGridType1OddsHyo.Redraw = True

        End Try

    End Sub

    ''' <summary>
    ''' 閉じるボタン
    ''' </summary>
    ''' <param name="eventSender"></param>
    ''' <param name="eventArgs"></param>
    Private Sub BtnClose_Click(eventSender As Object, eventArgs As EventArgs) Handles BtnClose.Click

        ' Any exception raised while the form closes is reported here instead of escaping the
        ' click handler.
        Try
            Me.Close()
        Catch ex As Exception
            ErrorModule.ExceptionProcess(ex)
        End Try

    End Sub

    ''' <summary>
    ''' 買い目の設定
    ''' </summary>
    Private Sub KaimeSet()

        ' Same Redraw and error scheme as SetOdds, but with no clearing step: setting Rows.Count
        ' trims or extends the grid and each row is rewritten.
        Try

            With C1FlexGridKaimeHyo

                Try

                    '再描画OFF
                    .Redraw = False

                    Dim myCellRange As CellRange
                    Dim intRowIndex As Integer

                    ' As in SetOdds, _Kaime element n goes to row n+1 and index 0 is never read.
                    .Rows.Count = UBound(_Kaime) + 2
                    For rowIndx As Integer = 1 To UBound(_Kaime)

                        intRowIndex = rowIndx + 1

                        .Rows(intRowIndex).Height = 23

                        .Item(intRowIndex, 0) = rowIndx.ToString
                        .Item(intRowIndex, 1) = _Kaime(rowIndx).kachishikiMoji
                        ' The style name is built from the bet type number, so kachishiki 3 looks
                        ' up the style "Kachishiki3".
                        .SetCellStyle(intRowIndex, 1, "Kachishiki" & _Kaime(rowIndx).kachishiki.ToString)

                        .Item(intRowIndex, 2) = _Kaime(rowIndx).kaimeMoji
                        ' Columns 2 to 7 merge into one cell holding kaimeMoji, styled through
                        ' column 2.
                        myCellRange = .GetCellRange(intRowIndex, 2, intRowIndex, 7)
                        C1FlexGridKaimeHyo.MergedRanges.Add(myCellRange)
                        .SetCellStyle(intRowIndex, 2, "Output.Center.LightYellow.Black")

                        ' Column 8 has no text and gets the "DelNormalBtn" style below; column 14
                        ' does the same with "RefNormalBtn".
                        .Item(intRowIndex, 8) = ""

                        ' Columns 9 to 11 show choseimaeKonyuOdds, choseiatoKonyuOdds and odds,
                        ' each with one decimal.
                        .Item(intRowIndex, 9) = _Kaime(rowIndx).choseimaeKonyuOdds.ToString("0.0")
                        .Item(intRowIndex, 10) = _Kaime(rowIndx).choseiatoKonyuOdds.ToString("0.0")
                        .Item(intRowIndex, 11) = _Kaime(rowIndx).odds.ToString("0.0")

                        ' The arrow compares only choseimaeKonyuOdds with odds. For example, 5.0
                        ' against 6.2 shows "▲", 7.0 against 6.2 shows "▽", and equal values leave
                        ' the cell blank; column 10 plays no part.
                        If _Kaime(rowIndx).choseimaeKonyuOdds < _Kaime(rowIndx).odds Then
                            .Item(intRowIndex, 12) = "▲"
                        ElseIf _Kaime(rowIndx).choseimaeKonyuOdds > _Kaime(rowIndx).odds Then
                            .Item(intRowIndex, 12) = "▽"
                        Else
                            .Item(intRowIndex, 12) = ""
                        End If

                        ' "#,0" adds thousands separators, so 1500 shows as "1,500".
                        .Item(intRowIndex, 13) = _Kaime(rowIndx).konyuKin.ToString("#,0")
                        .Item(intRowIndex, 14) = ""
                        .Item(intRowIndex, 15) = _Kaime(rowIndx).haraimodoshiKin.ToString("#,0")

                        ' Same color rule as the odds table. Columns 8 and 14 keep their button
                        ' styles whatever the color.
                        If _Kaime(rowIndx).haraimodoshiUnit <> 0 Then
                            If _Kaime(rowIndx).henkanFlg = 0 Then
                                .SetCellStyle(intRowIndex, 0, "Title")
                                .SetCellStyle(intRowIndex, 2, "Output.Center.Pink.Black")
                                .SetCellStyle(intRowIndex, 8, "DelNormalBtn")
                                .SetCellStyle(intRowIndex, 9, "Output.Right.Pink.Black")
                                .SetCellStyle(intRowIndex, 10, "Output.Right.Pink.Black")
                                .SetCellStyle(intRowIndex, 11, "Output.Right.Pink.Black")
                                .SetCellStyle(intRowIndex, 12, "Output.Center.Pink.Black")
                                .SetCellStyle(intRowIndex, 13, "Output.Right.Pink.Black")
                                .SetCellStyle(intRowIndex, 14, "RefNormalBtn")
                                .SetCellStyle(intRowIndex, 15, "Output.Right.Pink.Black")
                            Else
                                .SetCellStyle(intRowIndex, 0, "Title")
                                .SetCellStyle(intRowIndex, 2, "Output.Center.LightBlue.Black")
                                .SetCellStyle(intRowIndex, 8, "DelNormalBtn")
                                .SetCellStyle(intRowIndex, 9, "Output.Right.LightBlue.Black")
                                .SetCellStyle(intRowIndex, 10, "Output.Right.LightBlue.Black")
                                .SetCellStyle(intRowIndex, 11, "Output.Right.LightBlue.Black")
                                .SetCellStyle(intRowIndex, 12, "Output.Center.LightBlue.Black")
                                .SetCellStyle(intRowIndex, 13, "Output.Right.LightBlue.Black")
                                .SetCellStyle(intRowIndex, 14, "RefNormalBtn")
                                .SetCellStyle(intRowIndex, 15, "Output.Right.LightBlue.Black")
                            End If
                        Else
                            .SetCellStyle(intRowIndex, 0, "Title")
                            .SetCellStyle(intRowIndex, 2, "Output.Center.LightYellow.Black")
                            .SetCellStyle(intRowIndex, 8, "DelNormalBtn")
                            .SetCellStyle(intRowIndex, 9, "Output.Right.LightYellow.Black")
                            .SetCellStyle(intRowIndex, 10, "Output.Right.LightYellow.Black")
                            .SetCellStyle(intRowIndex, 11, "Output.Right.LightYellow.Black")
                            .SetCellStyle(intRowIndex, 12, "Output.Center.LightYellow.Black")
                            .SetCellStyle(intRowIndex, 13, "Output.Right.LightYellow.Black")
                            .SetCellStyle(intRowIndex, 14, "RefNormalBtn")
                            .SetCellStyle(intRowIndex, 15, "Output.Right.LightYellow.Black")
                        End If
                    Next

                Catch ex As Exception
                    ErrorModule.ExceptionProcess(ex)
                End Try

            End With

        Finally

            ' Runs even when the inner Catch has reported an error, so the bet list grid is never
            ' left with painting switched off.
            C1FlexGridKaimeHyo.Redraw = True

        End Try

    End Sub

End Class
