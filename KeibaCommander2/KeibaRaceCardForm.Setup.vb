' Sets up a race card window for one race, identified by meeting date, venue code and race number.
' The constructor first stops both timers and stores the race keys. It then prepares the grids
' (double buffering, owner drawing, hover handlers, base styles) and resets each one through its
' Clear method. Next it restores the saved calculation method from the registry and loads odds for
' it. Finally it reads eight adjustment percentages, loads the race card and colours the start
' time. Only after all of that are the timers switched back on, so their ticks always see filled
' arrays and laid-out grids.
Option Strict Off
Option Explicit On

Imports KeibaCom.ErrorCom

Imports KeibaCom.OddsCom
Imports KeibaCom.KaimeCom
Imports C1.Win.C1FlexGrid
Imports C1.Win.C1Command

Partial Friend Class KeibaRaceCardForm
    Inherits System.Windows.Forms.Form

    '横幅
    Private _WidthChakuRitsu As Integer = 40
    Private _WidthShijiRitsu As Integer = 40

    '各ListViewの科目インデックス
    Private _ColIndex1 As Integer = 6
    ''' <summary>
    ''' Column indexes into the list views, kept as fields rather than literals so every lookup
    ''' shares one set of numbers.
    ''' </summary>
    Private _ColIndex2 As Integer = 7
    Private _ColIndex3 As Integer = 8

    '時間アラート音　0：出走予定時刻（15分前）、1：発走時刻（５分前）

    Private FR_COLOR_CHK_ON As Color = System.Drawing.SystemColors.Highlight
    Private FR_COLOR_CHK_OFF As Color = System.Drawing.SystemColors.ControlText

    ''' <summary>
    ''' Drawing state counter, starting at zero.
    ''' </summary>
    Private _DrawStatus As Integer = 0

    '時間アラート秒数初期値　アラート１（初期値300秒＝５分）、アラート２（初期値120秒＝２分）、アラート３（初期値60秒＝１分）
    Private _TimeAlertSecond1 As Integer = 300
    Private _TimeAlertSecond2 As Integer = 120
    Private _TimeAlertSecond3 As Integer = 60

    Private _DenwaShimekiriAlertColor As String = "Off"

    Private _ChushiFlg As Integer = 0

    ''' <summary>
    ''' Nine slots so the registry keys Odds1 to Odds8 map directly to indexes 1 to 8; the
    ''' constructor fills exactly those eight.
    ''' </summary>
    Private _OddsAdjustmentPercentage(8) As Decimal       '表示調整係数　0は使用せず

    Private _KaimeSort As Integer = 1       ' 1:枠
    ''' <summary>
    ''' Sort order handed to GetOddsInfo together with the calculation method when the odds are
    ''' loaded.
    ''' </summary>
    Private _OddsSort As Integer = 3


    ''' <summary>
    ''' Nine slots, matching the index range of _OddsAdjustmentPercentage.
    ''' </summary>
    Private _OddsMoji(8) As String

    '時間アラートの表示・非表示を格納
    Private _TimeAlertFlg As String = "0"

    'KEIBA.mdbから取得した馬毎レース情報
    'KEIBA.mdbから取得した馬毎レース結果情報

    '1:出馬表の項目インデックス
    Private _COL_UMABAN As Integer = 0
    ''' <summary>
    ''' Column order of the race card grid, from 0 to 21; these numbers must stay in step with the
    ''' columns the grid is built with.
    ''' </summary>
    Private _COL_WAKUBAN As Integer = 1
    Private _COL_NYUSEN As Integer = 2
    Private _COL_KAKUTEI As Integer = 3
    Private _COL_BAMEI As Integer = 4
    Private _COL_KETTONO As Integer = 5
    Private _COL_SEIREI As Integer = 6
    Private _COL_KINRYO As Integer = 7
    Private _COL_BLINKER As Integer = 8
    Private _COL_BATAIJYU As Integer = 9
    Private _COL_BATAIJYU_ZOGEN As Integer = 10
    Private _COL_KISHU As Integer = 11
    Private _COL_KISHUCD As Integer = 12
    Private _COL_ODDS_TAN As Integer = 13
    Private _COL_ODDS_FUKU As Integer = 14
    Private _COL_ODDS_UMAREN As Integer = 15
    Private _COL_ODDS_UMATAN As Integer = 16
    Private _COL_ODDS_SANRENFUKU As Integer = 17
    Private _COL_ODDS_SANRENTAN As Integer = 18
    Private _COL_CHOKYOSHI As Integer = 19
    Private _COL_BANUSHI As Integer = 20
    Private _COL_ROTATION As Integer = 21

    '算出方式選択肢
    Private _OddsKachishiki As New ArrayList()

    ''' <summary>
    ''' The eight method choices are created in code, not by the designer, and the constructor wires
    ''' all of them to one shared CheckedChanged handler.
    ''' </summary>
    Private RdoOddsKachishiki1 As New System.Windows.Forms.RadioButton()
    Private RdoOddsKachishiki2 As New System.Windows.Forms.RadioButton()
    Private RdoOddsKachishiki3 As New System.Windows.Forms.RadioButton()
    Private RdoOddsKachishiki4 As New System.Windows.Forms.RadioButton()
    Private RdoOddsKachishiki5 As New System.Windows.Forms.RadioButton()
    Private RdoOddsKachishiki6 As New System.Windows.Forms.RadioButton()
    Private RdoOddsKachishiki7 As New System.Windows.Forms.RadioButton()
    Private RdoOddsKachishiki8 As New System.Windows.Forms.RadioButton()

    ''' <summary>
    ''' Database helper; the constructor uses it to load the odds for the chosen method.
    ''' </summary>
    Private DBAccess As New DBAccess

#Region " Windows フォーム デザイナで生成されたコード "

#End Region

    '-------------------------------------------------------------------------------
    '   機能  : コンストラクタ
    ' 
    '   返り値:None
    '   機能  :None
    ' 
    '   備考  :None
    '-------------------------------------------------------------------------------
    Public Sub New(ByVal pKaisaibi As String, ByVal pKaijyoNo As String, ByVal pRaceNo As String)

        'この呼び出しは Windows フォーム デザイナで必要です。
        InitializeComponent()

        'コントロールのタイマーイベントを停止
        Me.Timer1.Enabled = False
        ' Keeps either timer from ticking while the fields and grids below are still half set up;
        ' both are turned back on at the very end.
        Me.Timer2.Enabled = False


        '開催日、会場コード、レース番号を保持
        _Kaisaibi = pKaisaibi
        ' These three keys drive the window title and the odds query.
        _KaijyoNo = pKaijyoNo
        _RaceNo = pRaceNo

        '描画のチラツキを抑止
        Me.SetStyle(System.Windows.Forms.ControlStyles.OptimizedDoubleBuffer, True)
        ' Together these styles make the form paint everything itself into an off-screen buffer,
        ' which removes flicker.
        Me.SetStyle(System.Windows.Forms.ControlStyles.AllPaintingInWmPaint, True)
        Me.SetStyle(System.Windows.Forms.ControlStyles.UserPaint, True)


        ' The title that follows slices _Kaisaibi with Mid at characters 1-4, 5-6 and 7-8, so an
        ' eight-digit year-month-day string is expected; a shorter string leaves the missing parts
        ' empty rather than failing.
        Me.Icon = Global.KeibaCommander2.My.Resources.softicon

        'フォームのタイトルを設定
        Me.Text = Mid(_Kaisaibi, 1, 4) & "年" & Mid(_Kaisaibi, 5, 2) & "月" & Mid(_Kaisaibi, 7, 2) & "日 " & KeibaInfo.GetKaijyoName(_KaijyoNo) & " " & _RaceNo & "R"

        '背景イメージを設定
        Me.BackgroundImage = My.Resources.titleBack3
        Me.BackgroundImageLayout = ImageLayout.Tile

        '背景イメージを設定
        C1DockingTab1.BackgroundImage = My.Resources.titleBack3
        C1DockingTab1.BackgroundImageLayout = ImageLayout.Tile


        '配列を初期化
        ReDim _Odds(0)
        ' One-element arrays give later code a non-Nothing array even before any data has been
        ' read; _Odds is replaced by the database result further down.
        ReDim _Kaime(0)

        ReDim _UmaRace(0)
        ReDim _UmaRaceKekka(0)

        '================================================================================
        'グリッドコントロールのダブルバッファを有効化
        ControlCom.EnableDoubleBuffering(Me.C1FlexGridRaceInfo1)
        ControlCom.EnableDoubleBuffering(Me.C1FlexGridRaceCard1)
        ControlCom.EnableDoubleBuffering(Me.C1FlexGridHaraimodoshi)
        ControlCom.EnableDoubleBuffering(Me.C1FlexGridSelectOddsKachishiki)
        ControlCom.EnableDoubleBuffering(Me.C1FlexGridType1OddsHyo)
        ControlCom.EnableDoubleBuffering(Me.C1FlexGridKaimeHyo)
        ControlCom.EnableDoubleBuffering(Me.C1FlexGridKaimeHyoTotal)


        'ラジオボタンのイベントハンドラを追加
        AddHandler RdoOddsKachishiki1.CheckedChanged, AddressOf RdoOddsKachishiki_CheckedChanged
        ' These handlers are attached before the saved method is applied. Setting Checked = True
        ' below therefore already raises CheckedChanged for the initial choice.
        AddHandler RdoOddsKachishiki2.CheckedChanged, AddressOf RdoOddsKachishiki_CheckedChanged
        AddHandler RdoOddsKachishiki3.CheckedChanged, AddressOf RdoOddsKachishiki_CheckedChanged
        AddHandler RdoOddsKachishiki4.CheckedChanged, AddressOf RdoOddsKachishiki_CheckedChanged
        AddHandler RdoOddsKachishiki5.CheckedChanged, AddressOf RdoOddsKachishiki_CheckedChanged
        AddHandler RdoOddsKachishiki6.CheckedChanged, AddressOf RdoOddsKachishiki_CheckedChanged
        AddHandler RdoOddsKachishiki7.CheckedChanged, AddressOf RdoOddsKachishiki_CheckedChanged
        AddHandler RdoOddsKachishiki8.CheckedChanged, AddressOf RdoOddsKachishiki_CheckedChanged

        'マウスが行に移動したことを通知する
        AddHandler C1FlexGridRaceInfo1.MouseEnterCell, AddressOf FlexGridCom.C1FlexGrid_MouseEnterCell
        ' Both information grids report when the mouse enters and leaves a cell, through shared
        ' handlers in FlexGridCom.
        AddHandler C1FlexGridRaceCard1.MouseEnterCell, AddressOf FlexGridCom.C1FlexGrid_MouseEnterCell

        AddHandler C1FlexGridRaceInfo1.MouseLeaveCell, AddressOf FlexGridCom.C1FlexGrid_MouseLeaveCell
        AddHandler C1FlexGridRaceCard1.MouseLeaveCell, AddressOf FlexGridCom.C1FlexGrid_MouseLeaveCell



        'セル描画のイベントを許可する
        C1FlexGridRaceInfo1.DrawMode = DrawModeEnum.OwnerDraw
        ' OwnerDraw is what makes the grid raise OwnerDrawCell; without it the handlers added next
        ' would never run.
        C1FlexGridRaceCard1.DrawMode = DrawModeEnum.OwnerDraw

        'イベントハンドラを追加
        AddHandler C1FlexGridRaceInfo1.OwnerDrawCell, AddressOf FlexGridCom.C1FlexGrid_OwnerDrawCell
        AddHandler C1FlexGridRaceCard1.OwnerDrawCell, AddressOf FlexGridCom.C1FlexGrid_OwnerDrawCell


        'グリッドの基本設定
        FlexGridCom.SetFlexGridCellStyle(Me.C1FlexGridRaceInfo1)
        ' Base styles are applied before the Clear methods below, which then set layout on top of
        ' them.
        FlexGridCom.SetFlexGridCellStyle(Me.C1FlexGridRaceCard1)
        FlexGridCom.SetFlexGridCellStyle(Me.C1FlexGridSelectOddsKachishiki)
        FlexGridCom.SetFlexGridCellStyle(Me.C1FlexGridType1OddsHyo)
        FlexGridCom.SetFlexGridCellStyle(Me.C1FlexGridKaimeHyo)
        FlexGridCom.SetFlexGridCellStyle(Me.C1FlexGridKaimeHyoTotal)
        FlexGridCom.SetFlexGridCellStyle(Me.C1FlexGridHaraimodoshi)


        ' Lays out the nine-column header strip at the top of the form.
        ClearC1FlexGridRaceInfo1()

        '1:出馬表のグリッドをクリア
        ClearC1FlexGridRaceCard(1)

        '2:払戻金表のグリッドをクリア
        ClearC1FlexGridRaceCard(2)

        '弊社払い戻し表をクリア
        ClearC1FlexGridHaraimodoshi()

        '算出方式選択をクリア
        ClearC1FlexGridSelectOddsKachishiki()

        '1:オッズ表のグリッドをクリア
        ClearC1FlexGridOddsHyo()

        'グリッドをクリア　展開馬情報１：鞍上（騎手）
        ClearC1FlexGridKaimeHyo()
        'グリッドをクリア　展開馬情報２：枠番
        ClearC1FlexGridKaimeHyoTotal()

        '---------------------------------------------------------------------------
        'イベントハンドラに登録
        AddHandler C1FlexGridKaimeHyo.BeforeEdit, AddressOf FlexGridCom.FlexGrid_BeforeEdit

        '算出方式を表示
        Dim kachishiki As Integer

        ' The default of "1" applies when the value is not stored. A stored value that is not
        ' numeric makes the Integer conversion throw.
        kachishiki = CType(RegistryCom.GetCurrentUserRegistry(REG_ODDS_HYO_SUBKEY,
                                  "Kachishiki", "1"), Integer)

        ' Maps 1 to 8 onto the matching radio button. Any other number checks none, yet it is
        ' still passed to GetOddsInfo unchanged.
        If kachishiki = 1 Then

            '単複・枠連・ワイド等算出方式
            RdoOddsKachishiki1.Checked = True

        ElseIf kachishiki = 2 Then

            '馬単算出方式
            RdoOddsKachishiki2.Checked = True

        ElseIf kachishiki = 3 Then

            '３連複算出方式
            RdoOddsKachishiki3.Checked = True

        ElseIf kachishiki = 4 Then

            '３連単算出方式
            RdoOddsKachishiki4.Checked = True
        ElseIf kachishiki = 5 Then

            '単勝算出方式
            RdoOddsKachishiki5.Checked = True
        ElseIf kachishiki = 6 Then

            '複勝算出方式
            RdoOddsKachishiki6.Checked = True
        ElseIf kachishiki = 7 Then

            '枠連算出方式
            RdoOddsKachishiki7.Checked = True

        ElseIf kachishiki = 8 Then

            'ワイド方式
            RdoOddsKachishiki8.Checked = True

        End If

        'オッズを取得
        _Odds = Me.DBAccess.GetOddsInfo(_Kaisaibi, _KaijyoNo, _RaceNo, kachishiki, _OddsSort)
        ' _Odds has just been reloaded for the chosen method and _OddsSort, so SetOdds shows that
        ' result.
        Call SetOdds()

        'オッズ率を設定
        For i As Integer = 1 To 8
            ' Reads keys Odds1AdjustmentPercentage to Odds8AdjustmentPercentage; for i = 3 the key
            ' is Odds3AdjustmentPercentage. A missing key falls back to
            ' REG_INI_ODDS_ADJUSTMENT_PERCENTAGE. Each value is converted to Integer first, then
            ' widened to Decimal.
            _OddsAdjustmentPercentage(i) = New Decimal(CType(RegistryCom.GetCurrentUserRegistry(REG_SHIKINHAIBUN_SUBKEY,
                                          "Odds" & i.ToString & "AdjustmentPercentage", REG_INI_ODDS_ADJUSTMENT_PERCENTAGE.ToString), Integer))
        Next i


        'レースカード情報を読込
        Call ReadRaceInfo()

        '出馬表の発走時刻色を設定
        Call SetTimeColor()

        'タイマーのタイマーイベントを許可
        Me.Timer1.Interval = 500       '500/mSec毎
        ' Timer1 ticks twice a second, Timer2 once a second.
        Me.Timer2.Interval = 1000       '1000/mSec毎
        ' Turned on last, so the first ticks already find the race data and odds in place.
        Me.Timer1.Enabled = True
        Me.Timer2.Enabled = True


    End Sub

    '-------------------------------------------------------------------------------
    '   機能  : レース情報を格納するグリッドをクリア
    ' 
    '   返り値:None
    '   機能  :None
    ' 
    '   備考  :None
    '-------------------------------------------------------------------------------
    Private Sub ClearC1FlexGridRaceInfo1()

        ' The Finally block restores Redraw even when a layout step throws.
        Try
            'グリッドのテキストを削除
            C1FlexGridRaceInfo1.Clear()

            ' Redraw is suspended so the many property changes below cause one repaint instead of
            ' one each.
            C1FlexGridRaceInfo1.Redraw = False
            C1FlexGridRaceInfo1.ShowButtons = ShowButtonsEnum.Never
            C1FlexGridRaceInfo1.Styles.Normal.WordWrap = True


            ' A single row with no fixed rows or columns, so row 0 is an ordinary cell row used as
            ' a header strip.
            C1FlexGridRaceInfo1.Cols.Count = 9
            C1FlexGridRaceInfo1.Rows.Count = 1

            C1FlexGridRaceInfo1.Rows.Fixed = 0
            C1FlexGridRaceInfo1.Rows.Frozen = 0


            'ヘッダー列無し
            C1FlexGridRaceInfo1.Cols.Fixed = 0
            C1FlexGridRaceInfo1.Cols.Frozen = 0

            '編集不可
            C1FlexGridRaceInfo1.AllowEditing = False

            'セル結合を許可
            C1FlexGridRaceInfo1.AllowMerging = AllowMergingEnum.Custom

            'テキストの水平位置を中央に設定
            C1FlexGridRaceInfo1.Styles.Fixed.TextAlign = TextAlignEnum.CenterCenter

            'イメージの水平配置を中央に設定
            C1FlexGridRaceInfo1.Styles.Normal.ImageAlign = ImageAlignEnum.CenterCenter

            '水平スクロールバー
            C1FlexGridRaceInfo1.ScrollBars = System.Windows.Forms.ScrollBars.None

            'フォーカス矩形を細線に設定　ＣＯＭＫＢ
            C1FlexGridRaceInfo1.FocusRect = FocusRectEnum.Light

            'セル選択表示を無効　ＣＯＭＫＢ
            C1FlexGridRaceInfo1.HighLight = HighLightEnum.Never

            '罫線　ＣＯＭＫＢ
            C1FlexGridRaceInfo1.BorderStyle = C1.Win.C1FlexGrid.Util.BaseControls.BorderStyleEnum.XpThemes

            ' Widths sum to 1875 pixels (115+200+70+70+580+70+230+310+230); the sizing loop below
            ' depends on these values.
            C1FlexGridRaceInfo1.Rows(0).Height = 30

            C1FlexGridRaceInfo1.Cols(0).Width = 115
            C1FlexGridRaceInfo1.Cols(1).Width = 200
            C1FlexGridRaceInfo1.Cols(2).Width = 70
            C1FlexGridRaceInfo1.Cols(3).Width = 70
            C1FlexGridRaceInfo1.Cols(4).Width = 580
            C1FlexGridRaceInfo1.Cols(5).Width = 70
            C1FlexGridRaceInfo1.Cols(6).Width = 230
            C1FlexGridRaceInfo1.Cols(7).Width = 310
            C1FlexGridRaceInfo1.Cols(8).Width = 230

            ' Each of the nine cells starts out empty, to be filled later with race details.
            C1FlexGridRaceInfo1(0, 0) = ""
            C1FlexGridRaceInfo1(0, 1) = ""
            C1FlexGridRaceInfo1(0, 2) = ""
            C1FlexGridRaceInfo1(0, 3) = ""
            C1FlexGridRaceInfo1(0, 4) = ""
            C1FlexGridRaceInfo1(0, 5) = ""
            C1FlexGridRaceInfo1(0, 6) = ""
            C1FlexGridRaceInfo1(0, 7) = ""
            C1FlexGridRaceInfo1(0, 8) = ""
            '------------------------
            'グリッドのサイズ変更
            '------------------------
            Dim i, j As Integer
            ' Adds up the column widths and row heights so the control fits its cells exactly.
            ' With the values above, w = 1875 and h = 30, so the grid becomes 1877 by 32 pixels,
            ' the extra 2 leaving room for the border. This is also why the scroll bars can stay
            ' off.
            Dim w As Integer = 0
            For j = 0 To C1FlexGridRaceInfo1.Cols.Count - 1

                w = w + C1FlexGridRaceInfo1.Cols(j).Width

            Next

            Dim h As Integer = 0
            For i = 0 To C1FlexGridRaceInfo1.Rows.Count - 1

                h = h + C1FlexGridRaceInfo1.Rows(i).Height

            Next

            'グリッドサイズを変更
            C1FlexGridRaceInfo1.Width = w + 2
            C1FlexGridRaceInfo1.Height = h + 2


            ' Fixed position near the form's top left corner.
            C1FlexGridRaceInfo1.Left = 5
            C1FlexGridRaceInfo1.Top = 40

        Catch ex As Exception
            ' Exceptions are passed to ErrorModule.ExceptionProcess and are not rethrown, so the
            ' constructor keeps going after a layout failure.
            ErrorModule.ExceptionProcess(ex)

        Finally
            ' Always restores painting, including after an exception.
            C1FlexGridRaceInfo1.Redraw = True

        End Try

    End Sub

End Class
