' Three routines rebuild three C1FlexGrid panels that sit side by side on the race card form: an
' eight-row selector hosting radio buttons, an odds table header and a fund allocation table
' header. Each one clears its grid, resets counts and styles, writes a merged title row and a
' column-heading row, sets column widths, then sizes and places the control. Placement is chained:
' the selector is placed from C1FlexGridHaraimodoshi, the odds table from the selector, and the
' allocation table from the odds table. They therefore need to run in that order, after
' C1FlexGridHaraimodoshi is positioned. Any exception goes to ExceptionProcess and leaves the grid
' partly configured.
Imports C1.Win.C1FlexGrid

Partial Friend Class KeibaRaceCardForm
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Builds a one-column, eight-row grid with no scrollbars that holds one radio button per row,
    ''' then places it just right of C1FlexGridHaraimodoshi.
    ''' </summary>
    Private Sub ClearC1FlexGridSelectOddsKachishiki()
        ' A failure at any step skips the remaining steps, so later sizing or placement may not
        ' happen.
        Try
            'FlexGridのクリア
            Me.C1FlexGridSelectOddsKachishiki.Clear()
            'FlexGridの設定
            'スクロールバー
            Me.C1FlexGridSelectOddsKachishiki.ShowButtons = ShowButtonsEnum.Always
            '改行設定
            Me.C1FlexGridSelectOddsKachishiki.Styles.Normal.WordWrap = True
            '列数
            Me.C1FlexGridSelectOddsKachishiki.Cols.Count = 1
            '固定列数0
            Me.C1FlexGridSelectOddsKachishiki.Cols.Fixed = 0
            'フリーズ列数0
            Me.C1FlexGridSelectOddsKachishiki.Cols.Frozen = 0
            '行数
            Me.C1FlexGridSelectOddsKachishiki.Rows.Count = 8
            '固定行数0
            Me.C1FlexGridSelectOddsKachishiki.Rows.Fixed = 0
            'フリーズ行数0
            Me.C1FlexGridSelectOddsKachishiki.Rows.Frozen = 0
            '編集可否
            Me.C1FlexGridSelectOddsKachishiki.AllowEditing = False
            '結合設定
            Me.C1FlexGridSelectOddsKachishiki.AllowMerging = AllowMergingEnum.Custom
            '中央寄せ
            Me.C1FlexGridSelectOddsKachishiki.Styles.Fixed.TextAlign = TextAlignEnum.CenterCenter
            Me.C1FlexGridSelectOddsKachishiki.Styles.Normal.ImageAlign = ImageAlignEnum.CenterCenter
            'スクロールバーなし
            Me.C1FlexGridSelectOddsKachishiki.ScrollBars = ScrollBars.None
            'フォーカス枠
            Me.C1FlexGridSelectOddsKachishiki.FocusRect = FocusRectEnum.Light
            '行単位移動
            Me.C1FlexGridSelectOddsKachishiki.HighLight = HighLightEnum.Never
            'ボーダ
            Me.C1FlexGridSelectOddsKachishiki.BorderStyle = C1.Win.C1FlexGrid.Util.BaseControls.BorderStyleEnum.XpThemes


            '行の高さ
            Dim Row As Integer
            ' Eight rows of 35 pixels come to 280 pixels of content, which is less than the
            ' 405-pixel control height set below.
            For Row = 0 To 7
                Me.C1FlexGridSelectOddsKachishiki.Rows(Row).Height = 35
            Next
            '各コントロールを埋め込み
            Me._OddsKachishiki.Add(New HostedControl(Me.C1FlexGridSelectOddsKachishiki, Me.RdoOddsKachishiki1, 0, 0))
            ' Each HostedControl ties a radio button to a cell given as row then column, so
            ' RdoOddsKachishikiN sits in row N-1, column 0. Each call appends eight more entries
            ' to _OddsKachishiki.
            Me._OddsKachishiki.Add(New HostedControl(Me.C1FlexGridSelectOddsKachishiki, Me.RdoOddsKachishiki2, 1, 0))
            Me._OddsKachishiki.Add(New HostedControl(Me.C1FlexGridSelectOddsKachishiki, Me.RdoOddsKachishiki3, 2, 0))
            Me._OddsKachishiki.Add(New HostedControl(Me.C1FlexGridSelectOddsKachishiki, Me.RdoOddsKachishiki4, 3, 0))
            Me._OddsKachishiki.Add(New HostedControl(Me.C1FlexGridSelectOddsKachishiki, Me.RdoOddsKachishiki5, 4, 0))
            Me._OddsKachishiki.Add(New HostedControl(Me.C1FlexGridSelectOddsKachishiki, Me.RdoOddsKachishiki6, 5, 0))
            Me._OddsKachishiki.Add(New HostedControl(Me.C1FlexGridSelectOddsKachishiki, Me.RdoOddsKachishiki7, 6, 0))
            Me._OddsKachishiki.Add(New HostedControl(Me.C1FlexGridSelectOddsKachishiki, Me.RdoOddsKachishiki8, 7, 0))

            'ラジオボタンのテキスト入力
            RdoOddsKachishiki1.Text = "単勝"
            ' The captions run in row order: win, place, bracket quinella, quinella, wide, exacta,
            ' trio and trifecta.
            RdoOddsKachishiki2.Text = "複勝"
            RdoOddsKachishiki3.Text = "枠連"
            RdoOddsKachishiki4.Text = "馬連"
            RdoOddsKachishiki5.Text = "ワイド"
            RdoOddsKachishiki6.Text = "馬単"
            RdoOddsKachishiki7.Text = "３連複"
            RdoOddsKachishiki8.Text = "３連単"

            '列の幅
            Me.C1FlexGridSelectOddsKachishiki.Cols(0).Width = 75
            'コントロールの幅
            Dim ControlWidth As Integer = 0
            Dim column As Integer
            ' The width loop sums the column widths. With the single 75-pixel column the grid
            ' becomes 77 pixels wide.
            For column = 0 To Me.C1FlexGridSelectOddsKachishiki.Cols.Count - 1
                ControlWidth = ControlWidth + Me.C1FlexGridSelectOddsKachishiki.Cols(column).Width
            Next
            '右のスクロールバーを非表示にするため、＋２
            Me.C1FlexGridSelectOddsKachishiki.Width = ControlWidth + 2
            'コントロールの高さ
            Me.C1FlexGridSelectOddsKachishiki.Height = 405
            '配置
            Me.C1FlexGridSelectOddsKachishiki.Left = Me.C1FlexGridHaraimodoshi.Left + Me.C1FlexGridHaraimodoshi.Width + 5
            ' The selector is top-aligned with C1FlexGridHaraimodoshi and starts 5 pixels past its
            ' right edge.
            Me.C1FlexGridSelectOddsKachishiki.Top = Me.C1FlexGridHaraimodoshi.Top

        Catch ex As Exception
            ' Errors are passed to the form's shared handler instead of being rethrown to the
            ' caller.
            Call ExceptionProcess(ex)
        End Try
    End Sub

    ''' <summary>
    ''' Builds the two-row header of the odds table. Both rows are frozen, so rows added later
    ''' scroll beneath them. Its height and position are taken from the selector, which must already
    ''' be sized and placed.
    ''' </summary>
    Private Sub ClearC1FlexGridOddsHyo()
        Try
            'FlexGridのクリア
            Me.C1FlexGridType1OddsHyo.Clear()
            'FlexGridの設定
            'スクロールバー
            Me.C1FlexGridType1OddsHyo.ShowButtons = ShowButtonsEnum.Always
            '改行設定
            Me.C1FlexGridType1OddsHyo.Styles.Normal.WordWrap = True
            '列数
            Me.C1FlexGridType1OddsHyo.Cols.Count = 12
            '固定列数0
            Me.C1FlexGridType1OddsHyo.Cols.Fixed = 0
            'フリーズ列数0
            Me.C1FlexGridType1OddsHyo.Cols.Frozen = 0
            '行数
            Me.C1FlexGridType1OddsHyo.Rows.Count = 2
            '固定行数0
            Me.C1FlexGridType1OddsHyo.Rows.Fixed = 0
            'フリーズ行数2
            Me.C1FlexGridType1OddsHyo.Rows.Frozen = 2
            '編集可否
            Me.C1FlexGridType1OddsHyo.AllowEditing = False
            '結合設定
            Me.C1FlexGridType1OddsHyo.AllowMerging = AllowMergingEnum.Custom
            '中央寄せ
            Me.C1FlexGridType1OddsHyo.Styles.Fixed.TextAlign = TextAlignEnum.CenterCenter
            Me.C1FlexGridType1OddsHyo.Styles.Normal.ImageAlign = ImageAlignEnum.CenterCenter
            '縦スクロールバーあり
            Me.C1FlexGridType1OddsHyo.ScrollBars = ScrollBars.Vertical
            'フォーカス枠
            Me.C1FlexGridType1OddsHyo.FocusRect = FocusRectEnum.Light
            '行単位移動
            Me.C1FlexGridType1OddsHyo.HighLight = HighLightEnum.Never
            'ボーダ
            Me.C1FlexGridType1OddsHyo.BorderStyle = C1.Win.C1FlexGrid.Util.BaseControls.BorderStyleEnum.XpThemes

            '行の高さ
            Me.C1FlexGridType1OddsHyo.Rows(0).Height = 35
            ' Only the two header rows exist at this point. Each is 35 pixels high.
            Me.C1FlexGridType1OddsHyo.Rows(1).Height = 35

            Dim Col As Integer
            Dim Row As Integer
            Dim Rng As CellRange

            '1行目
            Row = 0
            Col = 0
            Me.C1FlexGridType1OddsHyo(Row, Col) = "オッズ表"
            ' With AllowMergingEnum.Custom, only ranges listed in MergedRanges merge. This range
            ' spans columns 0 to 11, so the title stretches across the whole row.
            Rng = Me.C1FlexGridType1OddsHyo.GetCellRange(Row, Col, Row, Col + 11)
            Me.C1FlexGridType1OddsHyo.MergedRanges.Add(Rng)
            Me.C1FlexGridType1OddsHyo.SetCellStyle(Row, Col, "Big.TitleMain")

            '2行目
            Col = 0
            Me.C1FlexGridType1OddsHyo(1, Col) = "No"
            Me.C1FlexGridType1OddsHyo.SetCellStyle(1, Col, "Title")

            Col = 1
            Me.C1FlexGridType1OddsHyo(1, Col) = "買目"
            Me.C1FlexGridType1OddsHyo.SetCellStyle(1, Col, "Title")
            ' The heading is merged over columns 1 to 6, which are six 12-pixel columns, 72 pixels
            ' in all.
            Rng = Me.C1FlexGridType1OddsHyo.GetCellRange(1, Col, 1, Col + 5)
            Me.C1FlexGridType1OddsHyo.MergedRanges.Add(Rng)
            Me.C1FlexGridType1OddsHyo.SetCellStyle(0, Col, "Title")

            Col = 7
            Me.C1FlexGridType1OddsHyo(1, Col) = "選"
            Me.C1FlexGridType1OddsHyo.SetCellStyle(1, Col, "Title")

            Col = 8
            Me.C1FlexGridType1OddsHyo(1, Col) = "最新" & vbCrLf & "オッズ"
            Me.C1FlexGridType1OddsHyo.SetCellStyle(1, Col, "Title")

            Col = 9
            Me.C1FlexGridType1OddsHyo(1, Col) = "的中率"
            Me.C1FlexGridType1OddsHyo.SetCellStyle(1, Col, "Title")

            Col = 10
            Me.C1FlexGridType1OddsHyo(1, Col) = "期待値"
            Me.C1FlexGridType1OddsHyo.SetCellStyle(1, Col, "Title")

            Col = 11
            Me.C1FlexGridType1OddsHyo(1, Col) = "払戻金"
            Me.C1FlexGridType1OddsHyo.SetCellStyle(1, Col, "Title")

            '列の幅
            Me.C1FlexGridType1OddsHyo.Cols(0).Width = 45
            Me.C1FlexGridType1OddsHyo.Cols(1).Width = 12
            Me.C1FlexGridType1OddsHyo.Cols(2).Width = 12
            Me.C1FlexGridType1OddsHyo.Cols(3).Width = 12
            Me.C1FlexGridType1OddsHyo.Cols(4).Width = 12
            Me.C1FlexGridType1OddsHyo.Cols(5).Width = 12
            Me.C1FlexGridType1OddsHyo.Cols(6).Width = 12
            Me.C1FlexGridType1OddsHyo.Cols(7).Width = 25
            Me.C1FlexGridType1OddsHyo.Cols(8).Width = 70
            ' Columns 9 and 10 get width 0. Their headings are written, but they take no visible
            ' space.
            Me.C1FlexGridType1OddsHyo.Cols(9).Width = 0
            Me.C1FlexGridType1OddsHyo.Cols(10).Width = 0
            Me.C1FlexGridType1OddsHyo.Cols(11).Width = 120

            'コントロールの幅
            Dim ControlWidth As Integer = 0
            Dim column As Integer
            For column = 0 To Me.C1FlexGridType1OddsHyo.Cols.Count - 1
                ControlWidth = ControlWidth + Me.C1FlexGridType1OddsHyo.Cols(column).Width
            Next
            ' The widths sum to 45+72+25+70+0+0+120 = 332, so the control becomes 352 pixels wide.
            Me.C1FlexGridType1OddsHyo.Width = ControlWidth + 20
            'コントロールの高さ
            Dim ControlHeight As Integer = 0
            Dim Row2 As Integer
            For Row2 = 0 To Me.C1FlexGridType1OddsHyo.Rows.Count - 1
                ControlHeight = ControlHeight + Me.C1FlexGridType1OddsHyo.Rows(Row2).Height
            Next
            ' The height follows the selector rather than the row total: 405 - 33 = 372 pixels.
            Me.C1FlexGridType1OddsHyo.Height = Me.C1FlexGridSelectOddsKachishiki.Height - 33
            '配置
            Me.C1FlexGridType1OddsHyo.Left = Me.C1FlexGridSelectOddsKachishiki.Left + Me.C1FlexGridSelectOddsKachishiki.Width
            ' The odds table starts exactly at the selector's right edge, with no gap, and shares
            ' its top.
            Me.C1FlexGridType1OddsHyo.Top = Me.C1FlexGridSelectOddsKachishiki.Top
            'オールオンボタン
            Me.BtnAllOn.Left = Me.C1FlexGridType1OddsHyo.Left + 5
            ' The three buttons form a row from left to right, 5 pixels apart, starting 5 pixels
            ' inside the odds table's left edge.
            Me.BtnAllOff.Left = Me.BtnAllOn.Left + Me.BtnAllOn.Width + 5
            Me.BtnKaimeTenso.Left = Me.BtnAllOff.Left + Me.BtnAllOff.Width + 5
            ' The buttons sit 5 pixels below the odds table's bottom. With the 372-pixel height,
            ' that is 377 pixels below its top.
            Me.BtnAllOn.Top = Me.C1FlexGridType1OddsHyo.Top + Me.C1FlexGridType1OddsHyo.Height + 5
            Me.BtnAllOff.Top = Me.BtnAllOn.Top
            Me.BtnKaimeTenso.Top = Me.BtnAllOn.Top

        Catch ex As Exception
            ' If an exception occurs before this point, the buttons keep their previous positions.
            Call ExceptionProcess(ex)
        End Try
    End Sub

    ''' <summary>
    ''' Builds the two-row header of the fund allocation table. Unlike the other two grids, it
    ''' allows editing. It is placed to the right of the odds table, so the odds table must be laid
    ''' out first.
    ''' </summary>
    Private Sub ClearC1FlexGridKaimeHyo()
        Try
            'FlexGridのクリア
            Me.C1FlexGridKaimeHyo.Clear()
            'FlexGridの設定
            'スクロールバー
            Me.C1FlexGridKaimeHyo.ShowButtons = ShowButtonsEnum.Always
            '改行設定
            Me.C1FlexGridKaimeHyo.Styles.Normal.WordWrap = True
            '列数
            Me.C1FlexGridKaimeHyo.Cols.Count = 16
            '固定列数0
            Me.C1FlexGridKaimeHyo.Cols.Fixed = 0
            'フリーズ列数0
            Me.C1FlexGridKaimeHyo.Rows.Frozen = 0
            '行数
            Me.C1FlexGridKaimeHyo.Rows.Count = 2
            '固定行数0
            Me.C1FlexGridKaimeHyo.Rows.Fixed = 0
            'フリーズ行数2
            Me.C1FlexGridKaimeHyo.Rows.Frozen = 2
            '編集可否
            Me.C1FlexGridKaimeHyo.AllowEditing = True
            '結合設定
            Me.C1FlexGridKaimeHyo.AllowMerging = AllowMergingEnum.Custom
            '中央寄せ
            Me.C1FlexGridKaimeHyo.Styles.Fixed.TextAlign = TextAlignEnum.CenterCenter
            Me.C1FlexGridKaimeHyo.Styles.Normal.ImageAlign = ImageAlignEnum.CenterCenter
            '縦スクロールバーあり
            Me.C1FlexGridKaimeHyo.ScrollBars = ScrollBars.Vertical
            'フォーカス枠
            Me.C1FlexGridKaimeHyo.FocusRect = FocusRectEnum.Light
            '行単位移動
            Me.C1FlexGridKaimeHyo.HighLight = HighLightEnum.Never
            'ボーダ
            Me.C1FlexGridKaimeHyo.BorderStyle = C1.Win.C1FlexGrid.Util.BaseControls.BorderStyleEnum.XpThemes

            '行の高さ
            Me.C1FlexGridKaimeHyo.Rows(0).Height = 35
            Me.C1FlexGridKaimeHyo.Rows(1).Height = 35

            Dim Col As Integer
            Dim Row As Integer
            Dim Rng As CellRange

            '1行目
            Row = 0
            Col = 0
            Me.C1FlexGridKaimeHyo(Row, Col) = "資金配分表"
            ' The title merge covers all 16 columns, 0 to 15.
            Rng = Me.C1FlexGridKaimeHyo.GetCellRange(Row, Col, Row, Col + 15)
            Me.C1FlexGridKaimeHyo.MergedRanges.Add(Rng)
            Me.C1FlexGridKaimeHyo.SetCellStyle(Row, Col, "Big.TitleMain")

            '2行目
            Col = 0
            Me.C1FlexGridKaimeHyo(1, Col) = "No"
            Me.C1FlexGridKaimeHyo.SetCellStyle(1, Col, "Title")

            Col = 1
            Me.C1FlexGridKaimeHyo(1, Col) = "勝式"
            Me.C1FlexGridKaimeHyo.SetCellStyle(1, Col, "Title")

            Col = 2
            Me.C1FlexGridKaimeHyo(1, Col) = "買目"
            ' The heading spans columns 2 to 8, which are six 12-pixel columns and one 25-pixel
            ' column, 97 pixels in all.
            Rng = Me.C1FlexGridKaimeHyo.GetCellRange(1, Col, 1, Col + 6)
            Me.C1FlexGridKaimeHyo.MergedRanges.Add(Rng)
            Me.C1FlexGridKaimeHyo.SetCellStyle(1, Col, "Title")

            Col = 9
            Me.C1FlexGridKaimeHyo(1, Col) = "計算" & vbCrLf & "オッズ"
            Me.C1FlexGridKaimeHyo.SetCellStyle(1, Col, "Title")

            Col = 10
            Me.C1FlexGridKaimeHyo(1, Col) = "調整" & vbCrLf & "オッズ"
            Me.C1FlexGridKaimeHyo.SetCellStyle(1, Col, "Title")

            Col = 11
            Me.C1FlexGridKaimeHyo(1, Col) = "最新" & vbCrLf & "オッズ"
            ' The latest-odds heading covers columns 11 and 12, so the 25-pixel column 12 has no
            ' heading of its own.
            Rng = Me.C1FlexGridKaimeHyo.GetCellRange(1, Col, 1, Col + 1)
            Me.C1FlexGridKaimeHyo.MergedRanges.Add(Rng)
            Me.C1FlexGridKaimeHyo.SetCellStyle(1, Col, "Title")

            Col = 13
            Me.C1FlexGridKaimeHyo(1, Col) = "購入金"
            ' The purchase heading likewise spans columns 13 and 14.
            Rng = Me.C1FlexGridKaimeHyo.GetCellRange(1, Col, 1, Col + 1)
            Me.C1FlexGridKaimeHyo.MergedRanges.Add(Rng)
            Me.C1FlexGridKaimeHyo.SetCellStyle(1, Col, "Title")

            Col = 15
            Me.C1FlexGridKaimeHyo(1, Col) = "払戻金"
            Me.C1FlexGridKaimeHyo.SetCellStyle(1, Col, "Title")


            '列の幅
            Me.C1FlexGridKaimeHyo.Cols(0).Width = 45
            Me.C1FlexGridKaimeHyo.Cols(1).Width = 55
            Me.C1FlexGridKaimeHyo.Cols(2).Width = 12
            Me.C1FlexGridKaimeHyo.Cols(3).Width = 12
            Me.C1FlexGridKaimeHyo.Cols(4).Width = 12
            Me.C1FlexGridKaimeHyo.Cols(5).Width = 12
            Me.C1FlexGridKaimeHyo.Cols(6).Width = 12
            Me.C1FlexGridKaimeHyo.Cols(7).Width = 12
            Me.C1FlexGridKaimeHyo.Cols(8).Width = 25
            Me.C1FlexGridKaimeHyo.Cols(9).Width = 70
            Me.C1FlexGridKaimeHyo.Cols(10).Width = 70
            Me.C1FlexGridKaimeHyo.Cols(11).Width = 70
            Me.C1FlexGridKaimeHyo.Cols(12).Width = 25
            Me.C1FlexGridKaimeHyo.Cols(13).Width = 90
            Me.C1FlexGridKaimeHyo.Cols(14).Width = 25
            Me.C1FlexGridKaimeHyo.Cols(15).Width = 125

            'コントロールの幅
            Dim ControlWidth As Integer = 0
            Dim column As Integer
            For column = 0 To Me.C1FlexGridKaimeHyo.Cols.Count - 1
                ControlWidth = ControlWidth + Me.C1FlexGridKaimeHyo.Cols(column).Width
            Next
            ' The widths sum to 45+55+72+25+210+25+90+25+125 = 672, so the control becomes 691
            ' pixels wide.
            Me.C1FlexGridKaimeHyo.Width = ControlWidth + 19
            'コントロールの高さ
            Dim ControlHeight As Integer = 0
            Dim Row2 As Integer
            For Row2 = 0 To Me.C1FlexGridKaimeHyo.Rows.Count - 1
                ControlHeight = ControlHeight + Me.C1FlexGridKaimeHyo.Rows(Row2).Height
            Next

            ' The height is fixed at 280 pixels and does not depend on the row heights or on the
            ' other grids.
            Me.C1FlexGridKaimeHyo.Height = 280

            '配置
            Me.C1FlexGridKaimeHyo.Left = Me.C1FlexGridType1OddsHyo.Left + Me.C1FlexGridType1OddsHyo.Width + 5
            ' The table starts 5 pixels past the odds table's right edge and shares its top, which
            ' in turn equals the selector's top.
            Me.C1FlexGridKaimeHyo.Top = Me.C1FlexGridType1OddsHyo.Top

        Catch ex As Exception
            ' The shared handler receives the exception, and the grid keeps whatever settings were
            ' applied before the failure.
            Call ExceptionProcess(ex)
        End Try
    End Sub

End Class
