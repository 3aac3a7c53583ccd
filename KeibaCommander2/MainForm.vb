' Main window that shows one race day's program in a grid and colors each row by how close its
' phone-betting deadline is. The constructor and several toolbar handlers run the same sequence:
' ReadSchedule picks the day into _Kaisaibi, KaisaiJyoSet fills the venue tree, ReadRaceInfo loads
' rows from SQLite into the shared _RaceInfo array, and SetRaceInfo writes that array into
' C1FlexGridProgram before SetTimeColor styles it. Two timers keep it live: Timer1 refreshes the
' clock label, and Timer2 re-runs SetTimeColor so rows change color and blink as deadlines
' approach. Clicking a venue node or the card column, or closing a race card, reloads the array
' from the database and redraws the grid.
Option Strict On
Option Explicit On

Imports System.Text
Imports System.Threading.Thread
Imports System.Runtime.InteropServices
Imports System.Data
Imports System.Data.SQLite
Imports JVDTLabLib

Imports KeibaCom
Imports KeibaCommander2.KeibaInfo
Imports KeibaCommander2.MainForm

Partial Friend Class MainForm
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Signature used by SetMsg to marshal itself onto the UI thread through Invoke; it must keep a
    ''' single String parameter to match SetMsg.
    ''' </summary>
    Delegate Sub Delegate11(ByVal pPar1 As String)

    ''' <summary>
    ''' One race's display data, built by ReadRaceInfo and read by SetRaceInfo and SetTimeColor.
    ''' Entries are stored from index 1; index 0 is always left empty, so grid row r shows entry r -
    ''' 1.
    ''' </summary>
    Private Structure _RaceInfoStruct
        ''' <summary>
        ''' Last style band SetTimeColor applied to this row: 1 cancelled, 2 past deadline, 3 at
        ''' least the first alert threshold away, 4 between the first and second thresholds, 5 to 8
        ''' the two blinking bands in their On/Off phases. A fresh entry starts at 0, so any reload
        ''' forces every row to be restyled.
        ''' </summary>
        Public drawStatus As Integer
        ''' <summary>
        ''' "1" only when the payout data marks the race as cancelled; otherwise it stays Nothing,
        ''' which compares unequal to "1".
        ''' </summary>
        Public chushiFlg As String
        Public kaijyoNo As String
        Public kaijyoName As String
        Public raceNo As String
        Public raceName As String
        ''' <summary>
        ''' Deadline as the day string followed by HHMM, e.g. day digits then "1525"; positions 9 to
        ''' 12 are sliced out for denwaShimekiriMoji.
        ''' </summary>
        Public denwaShimekiri As String
        Public denwaShimekiriMoji As String
        ''' <summary>
        ''' Deadline as a DateTime with minute precision; SetTimeColor compares it with the clock on
        ''' every tick.
        ''' </summary>
        Public denwaShimekiriDateTime As DateTime
        Public hassoTime As String
        Public kyosoMeiHondai As String
        Public kyosoMeiRyakusho10 As String
        Public kyosoMeiRyakusho6 As String
        Public kyosoMeiRyakusho3 As String
        Public gradeCD As String
        Public gradeName As String
        Public kyosoShubetuCD As String
        Public kyosoKigoCD As String
        Public TorokuTosu As Integer
        Public ShussoTosu As Integer
        ''' <summary>
        ''' Count shown in the grid: ShussoTosu when it is non-zero, otherwise TorokuTosu.
        ''' </summary>
        Public Tosu As Integer
        Public jyuryoShubetsuCD As String
        Public jyuryoShubetsuName As String
        Public kyosoJyokenCDSaijyakunen As String
        Public kyori As String
        Public trackCD As String
        Public trackName As String
        Public trackShubetsuName As String
        Public sexSeigen As String
        Public tenkoCD As String
        Public shibaBabaCD As String
        Public dirtBabaCD As String
        ''' <summary>
        ''' Win-bet result fields; each may hold several values joined by vbCrLf so a dead heat
        ''' shows as stacked lines in one cell.
        ''' </summary>
        Public kekka1Kaime As String
        Public kekka1Harai As String
        Public kekka1Ninki As String
        ''' <summary>
        ''' Trifecta result fields, built the same way as the kekka1 fields from up to six payout
        ''' slots.
        ''' </summary>
        Public kekka8Kaime As String
        Public kekka8Harai As String
        Public kekka8Ninki As String
        ''' <summary>
        ''' Per-race card window cached by OpenRaceCard so a second request reactivates it instead
        ''' of opening a duplicate.
        ''' </summary>
        Public RaceCardForm As System.Windows.Forms.Form
    End Structure

    ''' <summary>
    ''' Builds the form and runs the startup load; the order matters because each step reads what
    ''' the one before wrote.
    ''' </summary>
    Public Sub New()
        ' この呼び出しは、Windows フォーム デザイナーで必要です。 
        InitializeComponent()
        ' Both timers stay off until _RaceInfo has been filled, so neither Tick handler runs
        ' against an array that does not exist yet.
        Timer1.Enabled = False
        Timer2.Enabled = False

        ' Double buffering plus user painting reduces flicker when the tiled background image is
        ' redrawn.
        SetStyle(ControlStyles.OptimizedDoubleBuffer, True)
        SetStyle(ControlStyles.AllPaintingInWmPaint, True)
        SetStyle(ControlStyles.UserPaint, True)

        Me.Icon = My.Resources.softicon


        Text = APP_TITLE + " Version " + My.Application.Info.Version.Major.ToString _
            + "." + My.Application.Info.Version.Minor.ToString _
            + "." + My.Application.Info.Version.Build.ToString _
            + "." + My.Application.Info.Version.Revision.ToString

        Me.BackgroundImage = My.Resources.titleBack3
        Me.BackgroundImageLayout = ImageLayout.Tile

        ToolStripLabelTime.Text = ""

        ' Runs the data setup dialog in mode 0 before anything reads the database, so the schedule
        ' and race tables are in place for the queries below.
        Using nForm As JraVanSetupDataForm = New JraVanSetupDataForm(0)
            nForm.ShowDialog(Me)
        End Using

        ' Starts with an empty venue tree; KaisaiJyoSet rebuilds it once a day is known.
        ClearKaijyoInfo()

        ' The grid's hover and owner-draw handlers live in FlexGridCom and are shared with other
        ' grids; OwnerDraw mode is needed for OwnerDrawCell to fire.
        ControlCom.EnableDoubleBuffering(C1FlexGridProgram)
        FlexGridCom.SetFlexGridCellStyle(C1FlexGridProgram)
        ' Header rows, merges and column widths must exist before SetRaceInfo sizes and fills the
        ' data rows.
        ClearC1FlexGridProgram()
        AddHandler C1FlexGridProgram.MouseEnterCell, AddressOf FlexGridCom.C1FlexGrid_MouseEnterCell
        AddHandler C1FlexGridProgram.MouseLeaveCell, AddressOf FlexGridCom.C1FlexGrid_MouseLeaveCell
        C1FlexGridProgram.DrawMode = C1.Win.C1FlexGrid.DrawModeEnum.OwnerDraw
        AddHandler C1FlexGridProgram.OwnerDrawCell, AddressOf FlexGridCom.C1FlexGrid_OwnerDrawCell

        ' ReadSchedule sets _Kaisaibi to the latest scheduled day on or before today, or to ""
        ' when none is found.
        ReadSchedule()
        If _Kaisaibi <> "" Then
            ' Fetches the quick-update data for the whole day (empty venue and race) before the
            ' race rows are read, so the first display is current.
            Using nForm As JraVanSokuhoDataForm = New JraVanSokuhoDataForm(_Kaisaibi, "", "")
                nForm.ShowDialog(Me)
            End Using

            KaisaiJyoSet(_Kaisaibi)
            ReadRaceInfo(_Kaisaibi, "")
            SetRaceInfo()

            ' Timer1 at 500 ms drives the clock label; Timer2 at 1000 ms drives SetTimeColor, so
            ' each blink phase lasts about one second.
            Timer1.Interval = 500
            Timer2.Interval = 1000
            Timer1.Enabled = True
            Timer2.Enabled = True
        Else
            ' With no day found, the timers stay off and the grid keeps only its two header rows.
            MessageBox.Show(Me, "開催日付が不明です。", APP_TITLE, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End If

    End Sub

    ''' <summary>
    ''' Database helper held for the form's lifetime.
    ''' </summary>
    Private DBAccessSchedule As New DBAccessSchedule()
    ''' <summary>
    ''' Selected race day as an eight-character yyyyMMdd string; every loader slices it with Mid, so
    ''' it must keep that width.
    ''' </summary>
    Private _Kaisaibi As String
    ''' <summary>
    ''' Two-character venue code of the selected tree node, or "" for all venues; reloads after a
    ''' card closes or after a refresh reuse it.
    ''' </summary>
    Private _tvwSelectKaijyoNo As String = ""
    ''' <summary>
    ''' Race rows for the current day and filter, indexed from 1; rebuilt whole by ReadRaceInfo and
    ''' updated in place by SetTimeColor.
    ''' </summary>
    Private _RaceInfo As _RaceInfoStruct()
    ''' <summary>
    ''' Set to 1 once BtnClose has confirmed exit, so FormClosing does not ask a second time.
    ''' </summary>
    Private _EndFlg As Integer = 0

    ''' <summary>
    ''' Blink phase; SetTimeColor appends it to the style name for the two closest bands, then flips
    ''' it between "On" and "Off" at the end of every call.
    ''' </summary>
    Private _DenwaShimekiriAlertColor As String = "On"
    ''' <summary>
    ''' Seconds before the deadline at which the row leaves the normal band; the checks in
    ''' SetTimeColor assume _TimeAlertSecond1 &gt; _TimeAlertSecond2 &gt; _TimeAlertSecond3.
    ''' </summary>
    Private _TimeAlertSecond1 As Integer = 300
    Private _TimeAlertSecond2 As Integer = 120
    Private _TimeAlertSecond3 As Integer = 60

    ''' <summary>
    ''' Grid column indexes, 0 to 18. They must stay contiguous and match Cols.Count = 19 in
    ''' ClearC1FlexGridProgram, and each one is used both for headers and for every data row.
    ''' </summary>
    Private _ColKaijyoName As Integer = 0
    Private _ColRaceNo As Integer = 1
    Private _ColDeadLine As Integer = 2
    Private _ColYomikomi As Integer = 3
    Private _ColGrade As Integer = 4
    Private _ColRaceName As Integer = 5
    Private _ColTrackShubetsu As Integer = 6
    Private _ColKyori As Integer = 7
    Private _ColJyuryoShubetsu As Integer = 8
    Private _ColSexSeigen As Integer = 9
    Private _ColTosu As Integer = 10
    ''' <summary>
    ''' The four win-bet columns start here; the header merge spans _ColTKekka to _ColTKekka + 3, so
    ''' these four indexes must stay consecutive.
    ''' </summary>
    Private _ColTKekka As Integer = 11
    Private _ColTHaraimodoshi As Integer = 12
    Private _ColTHaraimodoshiNinki As Integer = 13
    Private _ColTHyosu As Integer = 14
    ''' <summary>
    ''' The four trifecta columns start here and are merged the same way as the win-bet group.
    ''' </summary>
    Private _Col3RTKekka As Integer = 15
    Private _Col3RTHaraimodoshi As Integer = 16
    Private _Col3RTHaraimodoshiNinki As Integer = 17
    Private _Col3RTHyosu As Integer = 18

    ''' <summary>
    ''' JV-Link COM object, used only to open its settings dialog from the toolbar.
    ''' </summary>
    Private _AxJVLink As New JVLink


    ''' <summary>
    ''' Empties the venue tree; exceptions go to ExceptionProcess instead of stopping the
    ''' constructor.
    ''' </summary>
    Private Sub ClearKaijyoInfo()
        Try

            tvwKaijyo.Nodes.Clear()

        Catch ex As Exception
            ExceptionProcess(ex)
        End Try
    End Sub

    ''' <summary>
    ''' Sets up the grid's fixed layout: 19 columns, two fixed header rows, merged headings and
    ''' widths. SetRaceInfo later only changes the row count above the headers.
    ''' </summary>
    Private Sub ClearC1FlexGridProgram()

        Try

            ' Painting is suspended while the layout changes and restored in Finally, so a failure
            ' part way through still leaves the grid drawing.
            C1FlexGridProgram.Redraw = False

            ' Always showing buttons lets the "Big.NormalBtn" style on the card column look like a
            ' button without the cell being selected.
            C1FlexGridProgram.ShowButtons = C1.Win.C1FlexGrid.ShowButtonsEnum.Always
            ' auto-wrap text in all cells
            C1FlexGridProgram.Styles.Normal.WordWrap = True

            C1FlexGridProgram.Cols.Count = 19 '列数の設定
            ' Both rows are fixed header rows; data rows are added after them from row index 2.
            C1FlexGridProgram.Rows.Count = 2 '行数の設定
            C1FlexGridProgram.Rows.Fixed = 2 '固定行数の設定
            C1FlexGridProgram.Cols.Fixed = 0 '固定列数の設定
            C1FlexGridProgram.Cols.Frozen = 0

            C1FlexGridProgram.AllowEditing = False 'セルを編集不可にする
            ' Custom merging means only the ranges added to MergedRanges below are joined, never
            ' cells that happen to hold equal text.
            C1FlexGridProgram.AllowMerging = C1.Win.C1FlexGrid.AllowMergingEnum.Custom 'セルの結合を可能にする
            C1FlexGridProgram.Styles.Fixed.TextAlign = C1.Win.C1FlexGrid.TextAlignEnum.CenterCenter 'セル内の文字の配置を「中央中央」にする

            C1FlexGridProgram.Styles.Normal.ImageAlign = C1.Win.C1FlexGrid.ImageAlignEnum.CenterCenter


            ' 2行目
            C1FlexGridProgram(0, _ColKaijyoName) = "場"
            ' The first eleven headings each span both header rows, merged as a vertical range
            ' from row 0 to row 1 in the same column.
            Dim nRange As C1.Win.C1FlexGrid.CellRange = C1FlexGridProgram.GetCellRange(0, _ColKaijyoName, 1, _ColKaijyoName)
            C1FlexGridProgram.MergedRanges.Add(nRange)
            C1FlexGridProgram(0, _ColRaceNo) = "Ｒ"
            nRange = C1FlexGridProgram.GetCellRange(0, _ColRaceNo, 1, _ColRaceNo)
            C1FlexGridProgram.MergedRanges.Add(nRange)
            C1FlexGridProgram(0, _ColDeadLine) = "電投締切"
            nRange = C1FlexGridProgram.GetCellRange(0, _ColDeadLine, 1, _ColDeadLine)
            C1FlexGridProgram.MergedRanges.Add(nRange)
            C1FlexGridProgram(0, _ColYomikomi) = "レース" + vbCrLf + "カード"
            nRange = C1FlexGridProgram.GetCellRange(0, _ColYomikomi, 1, _ColYomikomi)
            C1FlexGridProgram.MergedRanges.Add(nRange)
            C1FlexGridProgram(0, _ColGrade) = "グレ" + vbCrLf + "ード"
            nRange = C1FlexGridProgram.GetCellRange(0, _ColGrade, 1, _ColGrade)
            C1FlexGridProgram.MergedRanges.Add(nRange)
            C1FlexGridProgram(0, _ColRaceName) = "レース名"
            nRange = C1FlexGridProgram.GetCellRange(0, _ColRaceName, 1, _ColRaceName)
            C1FlexGridProgram.MergedRanges.Add(nRange)
            C1FlexGridProgram(0, _ColTrackShubetsu) = "トラ" + vbCrLf + "ック"
            nRange = C1FlexGridProgram.GetCellRange(0, _ColTrackShubetsu, 1, _ColTrackShubetsu)
            C1FlexGridProgram.MergedRanges.Add(nRange)
            C1FlexGridProgram(0, _ColKyori) = "距離"
            nRange = C1FlexGridProgram.GetCellRange(0, _ColKyori, 1, _ColKyori)
            C1FlexGridProgram.MergedRanges.Add(nRange)
            C1FlexGridProgram(0, _ColJyuryoShubetsu) = "重量" + vbCrLf + "種別"
            nRange = C1FlexGridProgram.GetCellRange(0, _ColJyuryoShubetsu, 1, _ColJyuryoShubetsu)
            C1FlexGridProgram.MergedRanges.Add(nRange)
            C1FlexGridProgram(0, _ColSexSeigen) = "性別" + vbCrLf + "制限"
            nRange = C1FlexGridProgram.GetCellRange(0, _ColSexSeigen, 1, _ColSexSeigen)
            C1FlexGridProgram.MergedRanges.Add(nRange)
            C1FlexGridProgram(0, _ColTosu) = "頭数"
            nRange = C1FlexGridProgram.GetCellRange(0, _ColTosu, 1, _ColTosu)
            C1FlexGridProgram.MergedRanges.Add(nRange)
            C1FlexGridProgram(0, _ColTKekka) = "単勝"
            ' The win-bet heading spans four columns in row 0, and row 1 holds the sub-headings;
            ' the trifecta group below repeats this pattern.
            nRange = C1FlexGridProgram.GetCellRange(0, _ColTKekka, 0, _ColTKekka + 3)
            C1FlexGridProgram.MergedRanges.Add(nRange)
            C1FlexGridProgram(1, _ColTKekka) = "結果"
            C1FlexGridProgram(1, _ColTHaraimodoshi) = "払戻金額"
            C1FlexGridProgram(1, _ColTHaraimodoshiNinki) = "人気"
            C1FlexGridProgram(1, _ColTHyosu) = "票数"
            C1FlexGridProgram(0, _Col3RTKekka) = "３連単"
            nRange = C1FlexGridProgram.GetCellRange(0, _Col3RTKekka, 0, _Col3RTKekka + 3)
            C1FlexGridProgram.MergedRanges.Add(nRange)
            C1FlexGridProgram(1, _Col3RTKekka) = "結果"
            C1FlexGridProgram(1, _Col3RTHaraimodoshi) = "払戻金額"
            C1FlexGridProgram(1, _Col3RTHaraimodoshiNinki) = "人気"
            C1FlexGridProgram(1, _Col3RTHyosu) = "票数"

            '列幅の設定
            C1FlexGridProgram.Cols(_ColKaijyoName).Width = 65
            C1FlexGridProgram.Cols(_ColRaceNo).Width = 45
            C1FlexGridProgram.Cols(_ColDeadLine).Width = 85
            C1FlexGridProgram.Cols(_ColYomikomi).Width = 55
            C1FlexGridProgram.Cols(_ColGrade).Width = 65
            C1FlexGridProgram.Cols(_ColRaceName).Width = 165
            C1FlexGridProgram.Cols(_ColTrackShubetsu).Width = 65
            C1FlexGridProgram.Cols(_ColKyori).Width = 65
            C1FlexGridProgram.Cols(_ColJyuryoShubetsu).Width = 65
            C1FlexGridProgram.Cols(_ColSexSeigen).Width = 65
            C1FlexGridProgram.Cols(_ColTosu).Width = 65
            C1FlexGridProgram.Cols(_ColTKekka).Width = 65
            C1FlexGridProgram.Cols(_ColTHaraimodoshi).Width = 110
            C1FlexGridProgram.Cols(_ColTHaraimodoshiNinki).Width = 55
            ' Width 0 hides the vote-count columns; SetRaceInfo always writes "" into them.
            C1FlexGridProgram.Cols(_ColTHyosu).Width = 0
            C1FlexGridProgram.Cols(_Col3RTKekka).Width = 100
            C1FlexGridProgram.Cols(_Col3RTHaraimodoshi).Width = 110
            C1FlexGridProgram.Cols(_Col3RTHaraimodoshiNinki).Width = 55
            C1FlexGridProgram.Cols(_Col3RTHyosu).Width = 0

            '行の高さの設定
            C1FlexGridProgram.Rows(0).Height = 25
            C1FlexGridProgram.Rows(1).Height = 25

            ' Adds up the column widths, here 1325 pixels including the two hidden columns.
            Dim nGridWidth As Integer = 0
            For ii As Integer = 0 To C1FlexGridProgram.Cols.Count - 1
                nGridWidth += C1FlexGridProgram.Cols(ii).Width
            Next

            ' The "Title" style is applied to the anchor cell of each merged header and to every
            ' row-1 sub-heading.
            C1FlexGridProgram.SetCellStyle(0, _ColKaijyoName, "Title")
            C1FlexGridProgram.SetCellStyle(0, _ColRaceNo, "Title")
            C1FlexGridProgram.SetCellStyle(0, _ColDeadLine, "Title")
            C1FlexGridProgram.SetCellStyle(0, _ColYomikomi, "Title")
            C1FlexGridProgram.SetCellStyle(0, _ColGrade, "Title")
            C1FlexGridProgram.SetCellStyle(0, _ColRaceName, "Title")
            C1FlexGridProgram.SetCellStyle(0, _ColTrackShubetsu, "Title")
            C1FlexGridProgram.SetCellStyle(0, _ColKyori, "Title")
            C1FlexGridProgram.SetCellStyle(0, _ColJyuryoShubetsu, "Title")
            C1FlexGridProgram.SetCellStyle(0, _ColSexSeigen, "Title")
            C1FlexGridProgram.SetCellStyle(0, _ColTosu, "Title")
            C1FlexGridProgram.SetCellStyle(0, _ColTKekka, "Title")
            C1FlexGridProgram.SetCellStyle(1, _ColTKekka, "Title")
            C1FlexGridProgram.SetCellStyle(1, _ColTHaraimodoshi, "Title")
            C1FlexGridProgram.SetCellStyle(1, _ColTHaraimodoshiNinki, "Title")
            C1FlexGridProgram.SetCellStyle(1, _ColTHyosu, "Title")
            C1FlexGridProgram.SetCellStyle(0, _Col3RTKekka, "Title")
            C1FlexGridProgram.SetCellStyle(1, _Col3RTKekka, "Title")
            C1FlexGridProgram.SetCellStyle(1, _Col3RTHaraimodoshi, "Title")
            C1FlexGridProgram.SetCellStyle(1, _Col3RTHaraimodoshiNinki, "Title")
            C1FlexGridProgram.SetCellStyle(1, _Col3RTHyosu, "Title")


        Catch ex As Exception
            ExceptionProcess(ex)
        Finally

            C1FlexGridProgram.Redraw = True

        End Try

    End Sub

    ''' <summary>
    ''' A click on the card column of a data row opens that race's card in a separate form while a
    ''' borderless "loading" window is shown.
    ''' </summary>
    Private Sub C1FlexGridProgram_MouseClick(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles C1FlexGridProgram.MouseClick

        Try

            Dim nMouseCol As Integer = C1FlexGridProgram.MouseCol
            Dim nMouseRow As Integer = C1FlexGridProgram.MouseRow
            ' MouseRow is below 2 for the two header rows, and -1 when the click is outside any
            ' row.
            If nMouseRow < 2 Then
                'フォーカスを行、タイトル行を除外
                Exit Sub
            End If

            If nMouseCol = _ColYomikomi Then

                ' The borderless notice window exists only for this Using block and is disposed as
                ' soon as the card form has been created and shown.
                Using nForm As New Form()
                    nForm.StartPosition = FormStartPosition.CenterScreen
                    nForm.ShowIcon = False
                    nForm.ControlBox = False
                    nForm.MinimizeBox = False
                    nForm.MaximizeBox = False
                    nForm.FormBorderStyle = Windows.Forms.FormBorderStyle.None
                    nForm.ShowInTaskbar = False
                    nForm.Height = 75
                    nForm.Width = 350
                    nForm.BackgroundImageLayout = ImageLayout.Stretch
                    nForm.BackColor = Color.DarkBlue

                    Dim nLabel As Label = New Label()
                    nLabel.BackColor = Color.Transparent
                    nLabel.ForeColor = Color.White
                    nForm.Controls.Add(nLabel)
                    nLabel.Dock = DockStyle.Fill
                    nLabel.TextAlign = ContentAlignment.MiddleCenter
                    nLabel.Font = New Font("游ゴシック", 10, FontStyle.Bold, GraphicsUnit.Point, 128)
                    nLabel.Text = "レースカードの読み込み中です・・・"

                    nForm.Show()
                    ' DoEvents lets the notice paint before the card form's constructor does its
                    ' slow loading on the same thread.
                    System.Windows.Forms.Application.DoEvents()

                    ' Grid rows start at 2 while entries start at 1, so grid row r maps to
                    ' _RaceInfo(r - 1); for example, grid row 2 is the first race.
                    nMouseRow = nMouseRow - 1
                    Dim nCardForm As New KeibaRaceCardForm(_Kaisaibi, _RaceInfo(nMouseRow).kaijyoNo, _RaceInfo(nMouseRow).raceNo)
                    ' The card form is not modal and is owned by this form; its FormClosed handler
                    ' reloads the grid, so payouts recorded while it was open appear.
                    nCardForm.Show(Me)
                    AddHandler nCardForm.FormClosed, AddressOf KeibaRaceCardForm_FormClosed

                End Using

            End If


        Catch ex As Exception
            ExceptionProcess(ex)
        End Try


    End Sub

    ''' <summary>
    ''' Runs when a card form closes; reloads with the current venue filter so the grid keeps what
    ''' the user had chosen.
    ''' </summary>
    Private Sub KeibaRaceCardForm_FormClosed(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosedEventArgs)

        ReadRaceInfo(_Kaisaibi, _tvwSelectKaijyoNo)
        SetRaceInfo()

    End Sub

    ''' <summary>
    ''' Styles each data row by its deadline and advances the blink phase; both Timer2 and
    ''' SetRaceInfo call it.
    ''' </summary>
    Private Sub SetTimeColor()
        Try

            Dim nRowCount As Integer
            Dim kk As Long
            Dim nNow As DateTime = Now
            ' Fixed-width "yyyyMMddHHmmss" strings sort in the same order as the times they stand
            ' for, so the string comparison below works as a time comparison.
            Dim nNowStr As String = nNow.ToString("yyyyMMddHHmmss")
            With C1FlexGridProgram
                ' Starts at 1 because index 0 is always empty; when nothing was loaded UBound is 0
                ' and the loop does not run.
                For nRow As Integer = 1 To UBound(_RaceInfo)
                    nRowCount = nRow + 1

                    ' Cancelled races get the cancel style once; the drawStatus check skips the 18
                    ' SetCellStyle calls on later ticks.
                    If _RaceInfo(nRow).chushiFlg = "1" Then
                        If _RaceInfo(nRow).drawStatus <> 1 Then
                            ' The card column _ColYomikomi is never restyled here, so it keeps the
                            ' button style set in SetRaceInfo.
                            .SetCellStyle(nRowCount, _ColKaijyoName, "Big.TimeCancel.Center")
                            .SetCellStyle(nRowCount, _ColRaceNo, "Big.TimeCancel.Center")
                            .SetCellStyle(nRowCount, _ColDeadLine, "Big.TimeCancel.Center")
                            .SetCellStyle(nRowCount, _ColGrade, "Big.TimeCancel.Center")
                            .SetCellStyle(nRowCount, _ColRaceName, "Big.TimeCancel.Left")
                            .SetCellStyle(nRowCount, _ColTrackShubetsu, "Big.TimeCancel.Center")
                            .SetCellStyle(nRowCount, _ColKyori, "Big.TimeCancel.Center")
                            .SetCellStyle(nRowCount, _ColJyuryoShubetsu, "Big.TimeCancel.Center")
                            .SetCellStyle(nRowCount, _ColSexSeigen, "Big.TimeCancel.Center")
                            .SetCellStyle(nRowCount, _ColTosu, "Big.TimeCancel.Center")
                            .SetCellStyle(nRowCount, _ColTKekka, "Big.TimeCancel.Center")
                            .SetCellStyle(nRowCount, _ColTHaraimodoshi, "Big.TimeCancel.Center")
                            .SetCellStyle(nRowCount, _ColTHaraimodoshiNinki, "Big.TimeCancel.Center")
                            .SetCellStyle(nRowCount, _ColTHyosu, "Big.TimeCancel.Right")
                            .SetCellStyle(nRowCount, _Col3RTKekka, "Big.TimeCancel.Center")
                            .SetCellStyle(nRowCount, _Col3RTHaraimodoshi, "Big.TimeCancel.Center")
                            .SetCellStyle(nRowCount, _Col3RTHaraimodoshiNinki, "Big.TimeCancel.Center")
                            .SetCellStyle(nRowCount, _Col3RTHyosu, "Big.TimeCancel.Right")
                            _RaceInfo(nRow).drawStatus = 1
                        End If
                    Else
                        ' A deadline already in the past takes priority over the countdown bands
                        ' below.
                        If _RaceInfo(nRow).denwaShimekiriDateTime.ToString("yyyyMMddHHmmss") < nNowStr Then
                            If _RaceInfo(nRow).drawStatus <> 2 Then
                                .SetCellStyle(nRowCount, _ColKaijyoName, "Big.TimeOver.Center")
                                .SetCellStyle(nRowCount, _ColRaceNo, "Big.TimeOver.Center")
                                .SetCellStyle(nRowCount, _ColDeadLine, "Big.TimeOver.Center")
                                .SetCellStyle(nRowCount, _ColGrade, "Big.TimeOver.Center")
                                .SetCellStyle(nRowCount, _ColRaceName, "Big.TimeOver.Left")
                                .SetCellStyle(nRowCount, _ColTrackShubetsu, "Big.TimeOver.Center")
                                .SetCellStyle(nRowCount, _ColKyori, "Big.TimeOver.Center")
                                .SetCellStyle(nRowCount, _ColJyuryoShubetsu, "Big.TimeOver.Center")
                                .SetCellStyle(nRowCount, _ColSexSeigen, "Big.TimeOver.Center")
                                .SetCellStyle(nRowCount, _ColTosu, "Big.TimeOver.Center")
                                .SetCellStyle(nRowCount, _ColTKekka, "Big.TimeOver.Center")
                                .SetCellStyle(nRowCount, _ColTHaraimodoshi, "Big.TimeOver.Right")
                                .SetCellStyle(nRowCount, _ColTHaraimodoshiNinki, "Big.TimeOver.Right")
                                .SetCellStyle(nRowCount, _ColTHyosu, "Big.TimeOver.Right")
                                .SetCellStyle(nRowCount, _Col3RTKekka, "Big.TimeOver.Center")
                                .SetCellStyle(nRowCount, _Col3RTHaraimodoshi, "Big.TimeOver.Right")
                                .SetCellStyle(nRowCount, _Col3RTHaraimodoshiNinki, "Big.TimeOver.Right")
                                .SetCellStyle(nRowCount, _Col3RTHyosu, "Big.TimeOver.Right")
                                _RaceInfo(nRow).drawStatus = 2
                            End If
                        Else
                            ' Whole seconds from now until the deadline. For example, with the
                            ' deadline at 15:30:00 and the clock at 15:27:30, kk is 150, which
                            ' falls in the band between 120 and 300 and gives drawStatus 4.
                            kk = DateDiff(DateInterval.Second, nNow, _RaceInfo(nRow).denwaShimekiriDateTime)
                            ' Deadline still far away; this band and the next are static, so they
                            ' are applied only when the status changes.
                            If kk >= _TimeAlertSecond1 Then
                                If _RaceInfo(nRow).drawStatus <> 3 Then
                                    .SetCellStyle(nRowCount, _ColKaijyoName, "Big.TimeBefore.Center")
                                    .SetCellStyle(nRowCount, _ColRaceNo, "Big.TimeBefore.Center")
                                    .SetCellStyle(nRowCount, _ColDeadLine, "Big.TimeBefore.Center")
                                    .SetCellStyle(nRowCount, _ColGrade, "Big.TimeBefore.Center")
                                    .SetCellStyle(nRowCount, _ColRaceName, "Big.TimeBefore.Left")
                                    .SetCellStyle(nRowCount, _ColTrackShubetsu, "Big.TimeBefore.Center")
                                    .SetCellStyle(nRowCount, _ColKyori, "Big.TimeBefore.Center")
                                    .SetCellStyle(nRowCount, _ColJyuryoShubetsu, "Big.TimeBefore.Center")
                                    .SetCellStyle(nRowCount, _ColSexSeigen, "Big.TimeBefore.Center")
                                    .SetCellStyle(nRowCount, _ColTosu, "Big.TimeBefore.Center")
                                    .SetCellStyle(nRowCount, _ColTKekka, "Big.TimeBefore.Center")
                                    .SetCellStyle(nRowCount, _ColTHaraimodoshi, "Big.TimeBefore.Right")
                                    .SetCellStyle(nRowCount, _ColTHaraimodoshiNinki, "Big.TimeBefore.Right")
                                    .SetCellStyle(nRowCount, _ColTHyosu, "Big.TimeBefore.Right")
                                    .SetCellStyle(nRowCount, _Col3RTKekka, "Big.TimeBefore.Center")
                                    .SetCellStyle(nRowCount, _Col3RTHaraimodoshi, "Big.TimeBefore.Right")
                                    .SetCellStyle(nRowCount, _Col3RTHaraimodoshiNinki, "Big.TimeBefore.Right")
                                    .SetCellStyle(nRowCount, _Col3RTHyosu, "Big.TimeBefore.Right")
                                    _RaceInfo(nRow).drawStatus = 3

                                End If
                            ElseIf kk < _TimeAlertSecond1 AndAlso kk > _TimeAlertSecond2 Then
                                If _RaceInfo(nRow).drawStatus <> 4 Then
                                    .SetCellStyle(nRowCount, _ColKaijyoName, "Big.TimeBefore1Off.Center")
                                    .SetCellStyle(nRowCount, _ColRaceNo, "Big.TimeBefore1Off.Center")
                                    .SetCellStyle(nRowCount, _ColDeadLine, "Big.TimeBefore1Off.Center")
                                    .SetCellStyle(nRowCount, _ColGrade, "Big.TimeBefore1Off.Center")
                                    .SetCellStyle(nRowCount, _ColRaceName, "Big.TimeBefore1Off.Left")
                                    .SetCellStyle(nRowCount, _ColTrackShubetsu, "Big.TimeBefore1Off.Center")
                                    .SetCellStyle(nRowCount, _ColKyori, "Big.TimeBefore1Off.Center")
                                    .SetCellStyle(nRowCount, _ColJyuryoShubetsu, "Big.TimeBefore1Off.Center")
                                    .SetCellStyle(nRowCount, _ColSexSeigen, "Big.TimeBefore1Off.Center")
                                    .SetCellStyle(nRowCount, _ColTosu, "Big.TimeBefore1Off.Center")
                                    .SetCellStyle(nRowCount, _ColTKekka, "Big.TimeBefore1Off.Center")
                                    .SetCellStyle(nRowCount, _ColTHaraimodoshi, "Big.TimeBefore1Off.Right")
                                    .SetCellStyle(nRowCount, _ColTHaraimodoshiNinki, "Big.TimeBefore1Off.Right")
                                    .SetCellStyle(nRowCount, _ColTHyosu, "Big.TimeBefore1Off.Right")
                                    .SetCellStyle(nRowCount, _Col3RTKekka, "Big.TimeBefore1Off.Center")
                                    .SetCellStyle(nRowCount, _Col3RTHaraimodoshi, "Big.TimeBefore1Off.Right")
                                    .SetCellStyle(nRowCount, _Col3RTHaraimodoshiNinki, "Big.TimeBefore1Off.Right")
                                    .SetCellStyle(nRowCount, _Col3RTHyosu, "Big.TimeBefore1Off.Right")
                                    _RaceInfo(nRow).drawStatus = 4
                                End If
                            ElseIf kk <= _TimeAlertSecond2 AndAlso kk > _TimeAlertSecond3 Then
                                .SetCellStyle(nRowCount, _ColKaijyoName, "Big.TimeBefore1" + _DenwaShimekiriAlertColor + ".Center")
                                .SetCellStyle(nRowCount, _ColRaceNo, "Big.TimeBefore1" + _DenwaShimekiriAlertColor + ".Center")
                                .SetCellStyle(nRowCount, _ColDeadLine, "Big.TimeBefore1" + _DenwaShimekiriAlertColor + ".Center")
                                .SetCellStyle(nRowCount, _ColGrade, "Big.TimeBefore1" + _DenwaShimekiriAlertColor + ".Center")
                                .SetCellStyle(nRowCount, _ColRaceName, "Big.TimeBefore1" + _DenwaShimekiriAlertColor + ".Left")
                                .SetCellStyle(nRowCount, _ColTrackShubetsu, "Big.TimeBefore1" + _DenwaShimekiriAlertColor + ".Center")
                                .SetCellStyle(nRowCount, _ColKyori, "Big.TimeBefore1" + _DenwaShimekiriAlertColor + ".Center")
                                .SetCellStyle(nRowCount, _ColJyuryoShubetsu, "Big.TimeBefore1" + _DenwaShimekiriAlertColor + ".Center")
                                .SetCellStyle(nRowCount, _ColSexSeigen, "Big.TimeBefore1" + _DenwaShimekiriAlertColor + ".Center")
                                .SetCellStyle(nRowCount, _ColTosu, "Big.TimeBefore1" + _DenwaShimekiriAlertColor + ".Center")
                                .SetCellStyle(nRowCount, _ColTKekka, "Big.TimeBefore1" + _DenwaShimekiriAlertColor + ".Center")
                                .SetCellStyle(nRowCount, _ColTHaraimodoshi, "Big.TimeBefore1" + _DenwaShimekiriAlertColor + ".Right")
                                .SetCellStyle(nRowCount, _ColTHaraimodoshiNinki, "Big.TimeBefore1" + _DenwaShimekiriAlertColor + ".Right")
                                .SetCellStyle(nRowCount, _ColTHyosu, "Big.TimeBefore1" + _DenwaShimekiriAlertColor + ".Right")
                                .SetCellStyle(nRowCount, _Col3RTKekka, "Big.TimeBefore1" + _DenwaShimekiriAlertColor + ".Center")
                                .SetCellStyle(nRowCount, _Col3RTHaraimodoshi, "Big.TimeBefore1" + _DenwaShimekiriAlertColor + ".Right")
                                .SetCellStyle(nRowCount, _Col3RTHaraimodoshiNinki, "Big.TimeBefore1" + _DenwaShimekiriAlertColor + ".Right")
                                .SetCellStyle(nRowCount, _Col3RTHyosu, "Big.TimeBefore1" + _DenwaShimekiriAlertColor + ".Right")
                                If _DenwaShimekiriAlertColor = "On" Then
                                    _RaceInfo(nRow).drawStatus = 5
                                Else
                                    _RaceInfo(nRow).drawStatus = 6
                                End If
                            ElseIf kk <= _TimeAlertSecond3 Then
                                .SetCellStyle(nRowCount, _ColKaijyoName, "Big.TimeBefore2" + _DenwaShimekiriAlertColor + ".Center")
                                .SetCellStyle(nRowCount, _ColRaceNo, "Big.TimeBefore2" + _DenwaShimekiriAlertColor + ".Center")
                                .SetCellStyle(nRowCount, _ColDeadLine, "Big.TimeBefore2" + _DenwaShimekiriAlertColor + ".Center")
                                .SetCellStyle(nRowCount, _ColGrade, "Big.TimeBefore2" + _DenwaShimekiriAlertColor + ".Center")
                                .SetCellStyle(nRowCount, _ColRaceName, "Big.TimeBefore2" + _DenwaShimekiriAlertColor + ".Left")
                                .SetCellStyle(nRowCount, _ColTrackShubetsu, "Big.TimeBefore2" + _DenwaShimekiriAlertColor + ".Center")
                                .SetCellStyle(nRowCount, _ColKyori, "Big.TimeBefore2" + _DenwaShimekiriAlertColor + ".Center")
                                .SetCellStyle(nRowCount, _ColJyuryoShubetsu, "Big.TimeBefore2" + _DenwaShimekiriAlertColor + ".Center")
                                .SetCellStyle(nRowCount, _ColSexSeigen, "Big.TimeBefore2" + _DenwaShimekiriAlertColor + ".Center")
                                .SetCellStyle(nRowCount, _ColTosu, "Big.TimeBefore2" + _DenwaShimekiriAlertColor + ".Center")
                                .SetCellStyle(nRowCount, _ColTKekka, "Big.TimeBefore2" + _DenwaShimekiriAlertColor + ".Center")
                                .SetCellStyle(nRowCount, _ColTHaraimodoshi, "Big.TimeBefore2" + _DenwaShimekiriAlertColor + ".Right")
                                .SetCellStyle(nRowCount, _ColTHaraimodoshiNinki, "Big.TimeBefore2" + _DenwaShimekiriAlertColor + ".Right")
                                .SetCellStyle(nRowCount, _ColTHyosu, "Big.TimeBefore2" + _DenwaShimekiriAlertColor + ".Right")
                                .SetCellStyle(nRowCount, _Col3RTKekka, "Big.TimeBefore2" + _DenwaShimekiriAlertColor + ".Center")
                                .SetCellStyle(nRowCount, _Col3RTHaraimodoshi, "Big.TimeBefore2" + _DenwaShimekiriAlertColor + ".Right")
                                .SetCellStyle(nRowCount, _Col3RTHaraimodoshiNinki, "Big.TimeBefore2" + _DenwaShimekiriAlertColor + ".Right")
                                .SetCellStyle(nRowCount, _Col3RTHyosu, "Big.TimeBefore2" + _DenwaShimekiriAlertColor + ".Right")
                                If _DenwaShimekiriAlertColor = "On" Then
                                    _RaceInfo(nRow).drawStatus = 7
                                Else
                                    _RaceInfo(nRow).drawStatus = 8
                                End If
                            End If
                        End If
                    End If
                Next
            End With

            ' Flipping once per call makes the blinking rows alternate between On and Off styles
            ' on each Timer2 tick. An extra call from SetRaceInfo shifts the phase by one step.
            If _DenwaShimekiriAlertColor = "On" Then
                _DenwaShimekiriAlertColor = "Off"
            Else
                _DenwaShimekiriAlertColor = "On"
            End If

        Catch ex As Exception
            ExceptionProcess(ex)
        End Try

    End Sub

    ''' <summary>
    ''' Rebuilds _RaceInfo for one day, either for a single venue code or for all venues, from the
    ''' RACE table joined to payouts, then applies any recorded post-time change to compute each
    ''' deadline.
    ''' </summary>
    Private Sub ReadRaceInfo(ByVal pKaisaibi As String, ByVal pKaijyoNo As String)

        Try
            ' Resetting to a single empty slot first means an empty day or a failed query leaves
            ' no stale rows, and SetRaceInfo then shows only the headers.
            ReDim _RaceInfo(0)

            If pKaisaibi = "" Then
                Exit Sub
            End If

            Dim nSQL As New System.Text.StringBuilder("")
            If pKaijyoNo <> "" Then
                '単一競馬場取得
                nSQL.Clear()
                ' The LEFT JOIN keeps races that have no payout row yet; their HARAI columns come
                ' back empty, and the result columns then stay blank.
                nSQL.Append("SELECT RACE.*,HARAI.* FROM RACE LEFT JOIN HARAI ON (RACE.kaisaibi = HARAI.kaisaibi) AND (RACE.kaijyoNo = HARAI.kaijyoNo) AND (RACE.raceNo = HARAI.raceNo)")
                nSQL.Append(" WHERE RACE.kaisaibi=@Kaisaibi")
                nSQL.Append(" AND RACE.kaijyoNo=@KaijyoNo")
                ' Venue codes are compared as strings, so only codes from "01" to "10" inclusive
                ' are listed; rows are ordered by post time, not by venue.
                nSQL.Append(" AND RACE.kaijyoNo>='01'  AND RACE.kaijyoNo<='10'  ORDER BY RACE.HassoTime ASC")
            Else
                '全競馬場取得
                nSQL.Clear()
                nSQL.Append("SELECT RACE.*,HARAI.* FROM RACE LEFT JOIN HARAI ON (RACE.kaisaibi = HARAI.kaisaibi) AND (RACE.kaijyoNo = HARAI.kaijyoNo) AND (RACE.raceNo = HARAI.raceNo)")
                nSQL.Append(" WHERE RACE.kaisaibi=@Kaisaibi")
                nSQL.Append(" AND RACE.kaijyoNo>='01'  AND RACE.kaijyoNo<='10' ORDER BY RACE.HassoTime ASC")
            End If

            Dim nKaijyoNo As String
            Dim nRaceNo As String
            Dim nCnt As Integer = 0
            Dim nTemp As String

            ' One connection serves both the main query and the per-race post-time lookup inside
            ' the loop.
            Using nConnect As SQLite.SQLiteConnection = DBManager.GetConnectDB()
                Using nAdap As SQLiteDataAdapter = New SQLiteDataAdapter(nSQL.ToString(), nConnect)
                    nAdap.SelectCommand.Parameters.AddWithValue("@Kaisaibi", pKaisaibi)
                    If pKaijyoNo <> "" Then
                        nAdap.SelectCommand.Parameters.AddWithValue("@KaijyoNo", pKaijyoNo)
                    End If
                    Using nTable As DataTable = New DataTable()
                        nAdap.Fill(nTable)

                        ' Upper bound equals the row count, so N rows fill entries 1 to N and
                        ' entry 0 stays unused.
                        ReDim _RaceInfo(nTable.Rows.Count)

                        For ii As Integer = 0 To nTable.Rows.Count - 1
                            nCnt = ii + 1
                            nKaijyoNo = TypeChangeCom.DBNull2Str(nTable.Rows(ii)!kaijyoNo)
                            nRaceNo = TypeChangeCom.DBNull2Str(nTable.Rows(ii)!raceNo)
                            With _RaceInfo(nCnt)
                                .kaijyoNo = nKaijyoNo
                                .kaijyoName = KeibaInfo.GetKaijyoName(nKaijyoNo)
                                .raceNo = nRaceNo
                                .kyosoMeiHondai = TypeChangeCom.DBNull2Str(nTable.Rows(ii)!KyosoMeiHondai)
                                .kyosoMeiRyakusho10 = TypeChangeCom.DBNull2Str(nTable.Rows(ii)!KyosoMeiRyakusho10)
                                .kyosoMeiRyakusho6 = TypeChangeCom.DBNull2Str(nTable.Rows(ii)!KyosoMeiRyakusho6)
                                .kyosoMeiRyakusho3 = TypeChangeCom.DBNull2Str(nTable.Rows(ii)!KyosoMeiRyakusho3)
                                .gradeCD = TypeChangeCom.DBNull2Str(nTable.Rows(ii)!GradeCD)
                                .gradeName = KeibaInfo.GetGradeNameCompact(.gradeCD)
                                .kyosoShubetuCD = TypeChangeCom.DBNull2Str(nTable.Rows(ii)!KyosoShubetuCD)
                                .jyuryoShubetsuCD = TypeChangeCom.DBNull2Str(nTable.Rows(ii)!JyuryoShubetsuCD)
                                .jyuryoShubetsuName = KeibaInfo.GetJyuryoName(.jyuryoShubetsuCD)
                                .kyosoKigoCD = TypeChangeCom.DBNull2Str(nTable.Rows(ii)!KyosoKigoCD)
                                .TorokuTosu = TypeChangeCom.DBNull2Int(nTable.Rows(ii)!TorokuTosu)
                                .ShussoTosu = TypeChangeCom.DBNull2Int(nTable.Rows(ii)!ShussoTosu)
                                ' A ShussoTosu of 0 is treated as not yet set, and TorokuTosu is
                                ' shown instead.
                                If .ShussoTosu = 0 Then
                                    .Tosu = .TorokuTosu
                                Else
                                    .Tosu = .ShussoTosu
                                End If
                                .kyosoJyokenCDSaijyakunen = TypeChangeCom.DBNull2Str(nTable.Rows(ii)!KyosoJyokenCDSaijyakunen)
                                .kyori = TypeChangeCom.DBNull2Str(nTable.Rows(ii)!Kyori)
                                .trackCD = TypeChangeCom.DBNull2Str(nTable.Rows(ii)!TrackCD)
                                ' The track name is looked up with the fixed first argument "4"
                                ' passed to GetTrackName.
                                .trackShubetsuName = KeibaInfo.GetTrackName("4", .trackCD)
                                .tenkoCD = TypeChangeCom.DBNull2Str(nTable.Rows(ii)!TenkoCD)
                                .shibaBabaCD = TypeChangeCom.DBNull2Str(nTable.Rows(ii)!ShibaBabaCD)
                                .dirtBabaCD = TypeChangeCom.DBNull2Str(nTable.Rows(ii)!DirtBabaCD)
                                ' Uses the ten-character short name when present; otherwise builds
                                ' a label from the race-type and condition names joined by a
                                ' space.
                                If .kyosoMeiRyakusho10 <> "" Then
                                    .raceName = .kyosoMeiRyakusho10
                                Else
                                    .raceName = KeibaInfo.GetSyubetuName2(.kyosoShubetuCD) + " " + KeibaInfo.GetJyokenName3(.kyosoJyokenCDSaijyakunen)

                                End If

                                '払戻
                                If TypeChangeCom.DBNull2Str(nTable.Rows(ii)!DataKbn) = "9" Then
                                    '中止
                                    _RaceInfo(nCnt).chushiFlg = "1"
                                    ' A cancelled race shows "中止" in both result columns and "-"
                                    ' for payout and popularity; SetTimeColor then keeps it in the
                                    ' cancel style.
                                    _RaceInfo(nCnt).kekka1Kaime = "中止"
                                    _RaceInfo(nCnt).kekka1Harai = "-"
                                    _RaceInfo(nCnt).kekka1Ninki = "-"
                                    _RaceInfo(nCnt).kekka8Kaime = "中止"
                                    _RaceInfo(nCnt).kekka8Harai = "-"
                                    _RaceInfo(nCnt).kekka8Ninki = "-"
                                Else
                                    _RaceInfo(nCnt).kekka1Kaime = ""
                                    _RaceInfo(nCnt).kekka1Harai = ""
                                    _RaceInfo(nCnt).kekka1Ninki = ""
                                    Dim nPayCombination As String
                                    If TypeChangeCom.DBNull2Str(nTable.Rows(ii)!TokubaraiFlag1) = "1" Then
                                        ' When the flag is "1", a fixed special-payout text
                                        ' replaces the per-horse payout values and the horse and
                                        ' popularity fields stay empty.
                                        _RaceInfo(nCnt).kekka1Harai = "特払: 70円"
                                    Else
                                        ' Scans win-bet slots 1 to 3 and skips any slot that is
                                        ' empty or "00". Values from the filled slots are stacked
                                        ' with vbCrLf in slot order, so line n of each field
                                        ' belongs to the same horse.
                                        For jj As Integer = 1 To 3
                                            nPayCombination = TypeChangeCom.DBNull2Str(nTable.Rows(ii)("PayTanshoUmaban" + jj.ToString))
                                            If nPayCombination <> "00" AndAlso nPayCombination <> "" Then
                                                If _RaceInfo(nCnt).kekka1Kaime = "" Then
                                                    _RaceInfo(nCnt).kekka1Kaime = TypeChangeCom.DBNull2Str(nTable.Rows(ii)("PayTanshoUmaban" + jj.ToString))
                                                Else
                                                    _RaceInfo(nCnt).kekka1Kaime &= vbCrLf & TypeChangeCom.DBNull2Str(nTable.Rows(ii)("PayTanshoUmaban" + jj.ToString))
                                                End If
                                                nTemp = TypeChangeCom.DBNull2Str(nTable.Rows(ii)("PayTanshoPay" + jj.ToString))
                                                If nTemp <> "" Then
                                                    If _RaceInfo(nCnt).kekka1Harai = "" Then
                                                        ' "#,0" adds thousands separators and no decimals;
                                                        ' for example, 12345 becomes "12,345円".
                                                        _RaceInfo(nCnt).kekka1Harai = TypeChangeCom.DBNull2Int(nTable.Rows(ii)("PayTanshoPay" + jj.ToString)).ToString("#,0") + "円"
                                                    Else
                                                        _RaceInfo(nCnt).kekka1Harai &= vbCrLf & TypeChangeCom.DBNull2Int(nTable.Rows(ii)("PayTanshoPay" + jj.ToString)).ToString("#,0") + "円"
                                                    End If
                                                End If
                                                nTemp = TypeChangeCom.DBNull2Str(nTable.Rows(ii)("PayTanshoNinki" + jj.ToString))
                                                If nTemp <> "" Then
                                                    If _RaceInfo(nCnt).kekka1Ninki = "" Then
                                                        _RaceInfo(nCnt).kekka1Ninki = TypeChangeCom.DBNull2Int(nTable.Rows(ii)("PayTanshoNinki" + jj.ToString)).ToString()
                                                    Else
                                                        _RaceInfo(nCnt).kekka1Ninki &= vbCrLf & TypeChangeCom.DBNull2Int(nTable.Rows(ii)("PayTanshoNinki" + jj.ToString)).ToString()
                                                    End If
                                                End If
                                            End If
                                        Next
                                    End If

                                    _RaceInfo(nCnt).kekka8Kaime = ""
                                    _RaceInfo(nCnt).kekka8Harai = ""
                                    _RaceInfo(nCnt).kekka8Ninki = ""
                                    If TypeChangeCom.DBNull2Str(nTable.Rows(ii)!TokubaraiFlag8) = "1" Then
                                        _RaceInfo(nCnt).kekka8Harai = "特払:70円"
                                    Else
                                        ' Scans trifecta slots 1 to 6 and skips "000000" and "".
                                        ' Declaring kk here limits this loop variable to the loop
                                        ' body.
                                        For kk As Integer = 1 To 6
                                            nPayCombination = TypeChangeCom.DBNull2Str(nTable.Rows(ii)("PaySanrentanKumi" + kk.ToString))
                                            If nPayCombination <> "000000" AndAlso nPayCombination <> "" Then
                                                If _RaceInfo(nCnt).kekka8Kaime = "" Then
                                                    ' The six-digit combination is split into three
                                                    ' two-digit horse numbers; for example, "030712"
                                                    ' becomes "03-07-12".
                                                    _RaceInfo(nCnt).kekka8Kaime = Mid(nPayCombination, 1, 2) + "-" + Mid(nPayCombination, 3, 2) + "-" + Mid(nPayCombination, 5, 2)
                                                Else
                                                    _RaceInfo(nCnt).kekka8Kaime &= vbCrLf & Mid(nPayCombination, 1, 2) + "-" + Mid(nPayCombination, 3, 2) + "-" + Mid(nPayCombination, 5, 2)
                                                End If
                                                nTemp = TypeChangeCom.DBNull2Str(nTable.Rows(ii)("PaySanrentanPay" + kk.ToString))
                                                If nTemp <> "" Then
                                                    If _RaceInfo(nCnt).kekka8Harai = "" Then
                                                        _RaceInfo(nCnt).kekka8Harai = TypeChangeCom.DBNull2Int(nTable.Rows(ii)("PaySanrentanPay" + kk.ToString)).ToString("#,0") + "円"
                                                    Else
                                                        _RaceInfo(nCnt).kekka8Harai &= vbCrLf & TypeChangeCom.DBNull2Int(nTable.Rows(ii)("PaySanrentanPay" + kk.ToString)).ToString("#,0") + "円"
                                                    End If
                                                End If
                                                nTemp = TypeChangeCom.DBNull2Str(nTable.Rows(ii)("PaySanrentanNinki" + kk.ToString))
                                                If nTemp <> "" Then
                                                    If _RaceInfo(nCnt).kekka8Ninki = "" Then
                                                        _RaceInfo(nCnt).kekka8Ninki = TypeChangeCom.DBNull2Int(nTable.Rows(ii)("PaySanrentanNinki" + kk.ToString)).ToString()
                                                    Else
                                                        _RaceInfo(nCnt).kekka8Ninki &= vbCrLf & TypeChangeCom.DBNull2Int(nTable.Rows(ii)("PaySanrentanNinki" + kk.ToString)).ToString()
                                                    End If
                                                End If

                                            End If
                                        Next
                                    End If
                                End If

                                ' Reuses the builder for the post-time change lookup; the outer
                                ' adapter has already read its own SQL text, so clearing it here
                                ' is harmless.
                                nSQL.Clear()
                                nSQL.Append("SELECT * from HASSOU_TIME_CHANGE WHERE kaisaibi=@Kaisaibi")
                                nSQL.Append(" AND kaijyoNo=@KaijyoNo")
                                nSQL.Append(" AND raceNo=@RaceNo")
                                Using nAdap2 As SQLiteDataAdapter = New SQLiteDataAdapter(nSQL.ToString(), nConnect)
                                    nAdap2.SelectCommand.Parameters.AddWithValue("@Kaisaibi", pKaisaibi)
                                    nAdap2.SelectCommand.Parameters.AddWithValue("@KaijyoNo", nKaijyoNo)
                                    nAdap2.SelectCommand.Parameters.AddWithValue("@RaceNo", nRaceNo)
                                    Using nTable2 As DataTable = New DataTable()
                                        nAdap2.Fill(nTable2)
                                        ' Exactly one change row replaces the scheduled post time
                                        ' with its hour and minute fields joined; with zero rows,
                                        ' or more than one, the RACE post time is kept.
                                        If nTable2.Rows.Count = 1 Then
                                            .hassoTime = TypeChangeCom.DBNull2Str(nTable2.Rows(0)!AtoJi) + TypeChangeCom.DBNull2Str(nTable2.Rows(0)!AtoFun)
                                        Else
                                            .hassoTime = TypeChangeCom.DBNull2Str(nTable.Rows(ii)!HassoTime)
                                        End If
                                        Dim nDeadLine As String
                                        ' The deadline is derived from the post time by
                                        ' GetDeadLineHHMM, and the Mid calls below read its result
                                        ' as HHMM.
                                        nDeadLine = KeibaInfo.GetDeadLineHHMM(_RaceInfo(nCnt).hassoTime)

                                        .denwaShimekiri = pKaisaibi + nDeadLine
                                        ' For example, a deadline of "1525" gives positions 9 to
                                        ' 12 of the combined string and the text "15時25分".
                                        .denwaShimekiriMoji = Mid(_RaceInfo(nCnt).denwaShimekiri, 9, 2) + "時" + Mid(_RaceInfo(nCnt).denwaShimekiri, 11, 2) + "分"
                                        ' Builds "yyyy/MM/dd HH:mm" from the day and the deadline
                                        ' and parses it with CDate; text that does not parse
                                        ' throws and sends the whole load to ExceptionProcess.
                                        .denwaShimekiriDateTime = CDate(Mid(pKaisaibi, 1, 4) + "/" + Mid(pKaisaibi, 5, 2) + "/" + Mid(pKaisaibi, 7, 2) + " " + Mid(nDeadLine, 1, 2) + ":" + Mid(nDeadLine, 3, 2))

                                    End Using
                                End Using
                            End With

                        Next

                    End Using
                End Using
            End Using


        Catch ex As Exception
            ExceptionProcess(ex)
        Finally
            ' Repaints the form whether or not the load succeeded.
            Me.Invalidate()
        End Try

    End Sub

    ''' <summary>
    ''' Rebuilds the venue tree for a day from the SCHEDULE table: a root node keyed "r" with one
    ''' child per scheduled venue code, keyed "k" plus the code.
    ''' </summary>
    Private Sub KaisaiJyoSet(ByVal pKaisaibi As String)

        Try

            tvwKaijyo.Nodes.Clear()
            tvwKaijyo.ImageList = ImageList1

            Dim nNodeTop As TreeNode
            Dim nKaijyoNo As String
            ' The root node exists even when no day is set, so clicking it always resets the
            ' filter to all venues.
            nNodeTop = tvwKaijyo.Nodes.Add("r", "競馬場", 0, 1)

            ' With no day, the method returns before Expand, leaving only the collapsed root.
            If pKaisaibi = "" Then
                Exit Sub
            End If

            Dim nSQL As New System.Text.StringBuilder("")
            nSQL.Append("SELECT * from SCHEDULE WHERE kaisaibiyyyy=@KaisaibiYYYY")
            nSQL.Append(" AND kaisaibimmdd=@KaisaibiMMDD")
            nSQL.Append("  AND kaijyoNo>='01' AND kaijyoNo<='10' ORDER BY kaijyoNo ASC")

            Using nConnect As SQLite.SQLiteConnection = DBManager.GetConnectDB()
                Using nAdap As SQLiteDataAdapter = New SQLiteDataAdapter(nSQL.ToString(), nConnect)
                    ' SCHEDULE stores the year and month-day separately; Mid(…, 5, 4) takes MMDD
                    ' from the yyyyMMdd string.
                    nAdap.SelectCommand.Parameters.AddWithValue("@KaisaibiYYYY", Mid(pKaisaibi, 1, 4))
                    nAdap.SelectCommand.Parameters.AddWithValue("@KaisaibiMMDD", Mid(pKaisaibi, 5, 4))
                    Using nTable As DataTable = New DataTable()
                        nAdap.Fill(nTable)
                        For ii As Integer = 0 To nTable.Rows.Count - 1
                            nKaijyoNo = TypeChangeCom.DBNull2Str(nTable.Rows(ii)!kaijyoNo)

                            ' Status "1" or "2" adds a plain node, "3" adds the "(終了)" suffix and
                            ' "9" adds the "(中止)" suffix; any other value adds no node, so that
                            ' venue cannot be chosen from the tree.
                            Select Case TypeChangeCom.DBNull2Str(nTable.Rows(ii)!DataKbn)
                                Case "1", "2"
                                    ' The "k" prefix plus a two-character code is what
                                    ' tvwKaijyo_NodeMouseClick reads back with Substring(1, 2).
                                    nNodeTop = tvwKaijyo.Nodes.Find("r", True)(0).Nodes.Add("k" + nKaijyoNo, KeibaInfo.GetKaijyoName(nKaijyoNo), 0, 1)
                                Case "3"
                                    nNodeTop = tvwKaijyo.Nodes.Find("r", True)(0).Nodes.Add("k" + nKaijyoNo, KeibaInfo.GetKaijyoName(nKaijyoNo) + "(終了)", 0, 1)
                                Case "9"
                                    nNodeTop = tvwKaijyo.Nodes.Find("r", True)(0).Nodes.Add("k" + nKaijyoNo, KeibaInfo.GetKaijyoName(nKaijyoNo) + "(中止)", 0, 1)
                            End Select
                        Next
                    End Using
                End Using
            End Using

            tvwKaijyo.Nodes(0).Expand()

        Catch ex As Exception
            ExceptionProcess(ex)
        End Try

    End Sub

    ''' <summary>
    ''' Copies _RaceInfo into the grid, one row per entry from row 2 down, then applies the deadline
    ''' colors. Call it after ReadRaceInfo, since it trusts the array as it is.
    ''' </summary>
    Private Sub SetRaceInfo()

        C1FlexGridProgram.Redraw = False

        Try

            With C1FlexGridProgram

                ' Two header rows plus one row per entry: with N races UBound is N, giving N + 2
                ' rows; with none, only the headers remain.
                .Rows.Count = UBound(_RaceInfo) + 2

                Dim nRow As Integer
                Dim nRowCount As Integer

                For nRow = 1 To UBound(_RaceInfo)
                    nRowCount = nRow + 1
                    .Rows(nRowCount).Height = 30

                    .Item(nRowCount, _ColKaijyoName) = _RaceInfo(nRow).kaijyoName
                    ' CInt removes leading zeros, so "05" becomes "5R"; a race number that is not
                    ' numeric throws and is handled by ExceptionProcess.
                    .Item(nRowCount, _ColRaceNo) = CStr(CInt(_RaceInfo(nRow).raceNo)) + "R"
                    .Item(nRowCount, _ColDeadLine) = _RaceInfo(nRow).denwaShimekiriMoji
                    .Item(nRowCount, _ColYomikomi) = "表示"
                    .Item(nRowCount, _ColGrade) = _RaceInfo(nRow).gradeName
                    .Item(nRowCount, _ColRaceName) = _RaceInfo(nRow).raceName
                    .Item(nRowCount, _ColTrackShubetsu) = _RaceInfo(nRow).trackShubetsuName
                    .Item(nRowCount, _ColKyori) = _RaceInfo(nRow).kyori + "m"
                    .Item(nRowCount, _ColJyuryoShubetsu) = _RaceInfo(nRow).jyuryoShubetsuName
                    ' Only the second character of the race-symbol code is passed to
                    ' GetSexSeigenName.
                    .Item(nRowCount, _ColSexSeigen) = KeibaInfo.GetSexSeigenName(Mid(_RaceInfo(nRow).kyosoKigoCD, 2, 1))

                    .Item(nRowCount, _ColTosu) = CStr(_RaceInfo(nRow).Tosu) + "頭"
                    ' Cancelled rows show "中止" and blank the payout and popularity cells.
                    If _RaceInfo(nRow).chushiFlg = "1" Then
                        .Item(nRowCount, _ColTKekka) = "中止"
                        .Item(nRowCount, _ColTHaraimodoshi) = ""
                        .Item(nRowCount, _ColTHaraimodoshiNinki) = ""
                        .Item(nRowCount, _ColTHyosu) = ""
                        .Item(nRowCount, _Col3RTKekka) = "中止"
                        .Item(nRowCount, _Col3RTHaraimodoshi) = ""
                        .Item(nRowCount, _Col3RTHaraimodoshiNinki) = ""
                        .Item(nRowCount, _Col3RTHyosu) = ""
                    Else
                        .Item(nRowCount, _ColTKekka) = _RaceInfo(nRow).kekka1Kaime
                        .Item(nRowCount, _ColTHaraimodoshi) = _RaceInfo(nRow).kekka1Harai
                        .Item(nRowCount, _ColTHaraimodoshiNinki) = _RaceInfo(nRow).kekka1Ninki
                        .Item(nRowCount, _ColTHyosu) = ""
                        .Item(nRowCount, _Col3RTKekka) = _RaceInfo(nRow).kekka8Kaime
                        .Item(nRowCount, _Col3RTHaraimodoshi) = _RaceInfo(nRow).kekka8Harai
                        .Item(nRowCount, _Col3RTHaraimodoshiNinki) = _RaceInfo(nRow).kekka8Ninki
                        .Item(nRowCount, _Col3RTHyosu) = ""
                    End If

                    ' Each row's card cell gets the button style that SetTimeColor leaves alone.
                    .SetCellStyle(nRowCount, _ColYomikomi, "Big.NormalBtn")
                Next

                ' Called inside the Redraw-off block so the new values and their colors appear in
                ' a single repaint.
                SetTimeColor()

            End With

        Catch ex As Exception
            ExceptionProcess(ex)
        Finally
            C1FlexGridProgram.Redraw = True
        End Try

    End Sub

    ''' <summary>
    ''' Turns the date, refresh and close buttons on or off together.
    ''' </summary>
    Private Sub ButtonStatus(ByVal pEnable As Boolean)
        Try

            BtnDate.Enabled = pEnable
            BtnSaishin.Enabled = pEnable
            BtnClose.Enabled = pEnable

        Catch ex As Exception
            ExceptionProcess(ex)
        End Try
    End Sub

    ''' <summary>
    ''' Lets the user choose another day; it reloads and restarts the timers only when the chosen
    ''' day differs from the current one.
    ''' </summary>
    Private Sub BtnDate_Click(ByVal sender As Object, ByVal e As EventArgs) Handles BtnDate.Click

        Using nForm As SelectDateForm = New SelectDateForm(_Kaisaibi)
            If nForm.ShowDialog(Me) = DialogResult.OK Then
                ' GetDate returns the day as a string, and an empty result is ignored.
                Dim nKaisai = nForm.GetDate
                If nKaisai <> "" Then
                    If _Kaisaibi <> nKaisai Then
                        _Kaisaibi = nKaisai
                        ' Button text shows the day as "yyyy年MM月dd日", sliced from the yyyyMMdd
                        ' string.
                        BtnDate.Text = Mid(_Kaisaibi, 1, 4) + "年" + Mid(_Kaisaibi, 5, 2) + "月" + Mid(_Kaisaibi, 7, 2) + "日"
                        KaisaiJyoSet(_Kaisaibi)
                        ReadRaceInfo(_Kaisaibi, "")
                        SetRaceInfo()
                        Timer1.Interval = 500
                        Timer2.Interval = 1000
                        Timer1.Enabled = True
                        Timer2.Enabled = True
                        System.Windows.Forms.Application.DoEvents()
                    End If
                End If
            End If
        End Using

    End Sub

    ''' <summary>
    ''' Picks the latest SCHEDULE day not after today and shows it on the date button.
    ''' </summary>
    Private Sub ReadSchedule()

        Try
            Dim nKaisaibi As String = ""
            _Kaisaibi = ""

            Dim nSQL As New System.Text.StringBuilder("")
            ' The date is compared as a yyyyMMdd string, which orders the same way as the
            ' calendar.
            nSQL.Append("SELECT MAX(Kaisaibi) AS Kaisaibi FROM SCHEDULE WHERE Kaisaibi <='")
            nSQL.Append(Now.ToString("yyyyMMdd"))
            nSQL.Append("'")

            Using nConnect As SQLite.SQLiteConnection = DBManager.GetConnectDB()
                Using nAdap As SQLiteDataAdapter = New SQLiteDataAdapter(nSQL.ToString(), nConnect)
                    Using nTable As DataTable = New DataTable()
                        nAdap.Fill(nTable)

                        ' An aggregate without GROUP BY always returns one row, whose value is
                        ' NULL when no day matches; DBNull2Str turns that into the empty-day case.
                        If nTable.Rows.Count = 1 Then
                            nKaisaibi = TypeChangeCom.DBNull2Str(nTable.Rows(0)!Kaisaibi)
                        Else
                            nKaisaibi = ""
                        End If

                    End Using
                End Using
            End Using

            ' An empty day also clears the button text, and callers check _Kaisaibi for "" before
            ' loading.
            If nKaisaibi = "" Then
                _Kaisaibi = ""
                BtnDate.Text = ""
            Else
                _Kaisaibi = nKaisaibi
                BtnDate.Text = Mid(_Kaisaibi, 1, 4) + "年" + Mid(_Kaisaibi, 5, 2) + "月" + Mid(_Kaisaibi, 7, 2) + "日"
            End If

        Catch ex As Exception
            ExceptionProcess(ex)
        End Try
    End Sub

    ''' <summary>
    ''' Every 500 ms: lets pending messages run, then updates the clock label.
    ''' </summary>
    Private Sub Timer1_Tick(ByVal sender As Object, ByVal e As EventArgs) Handles Timer1.Tick

        System.Windows.Forms.Application.DoEvents()
        DateTimeHyouji("", "")

    End Sub

    ''' <summary>
    ''' Shows a six-digit time as "HH:mm:ss", using the current time when the argument is empty; for
    ''' example, "153005" becomes "15:30:05".
    ''' </summary>
    Private Sub DateTimeHyouji(ByVal pKaisaibi As String, ByVal pJikan As String)

        If pKaisaibi = "" Then
            pKaisaibi = Now.ToString("yyyyMMdd")
        End If
        If pJikan = "" Then
            pJikan = Now.ToString("HHmmss")
        End If

        ToolStripLabelTime.Text = Mid(pJikan, 1, 2) + ":" + Mid(pJikan, 3, 2) + ":" + Mid(pJikan, 5, 2)

    End Sub

    ''' <summary>
    ''' Opens or reactivates the card form cached in a race entry; the first open first pulls that
    ''' race's quick-update data in a modal dialog.
    ''' </summary>
    Private Sub OpenRaceCard(ByVal pIndex As Integer)

        Try
            ' No cached form means create one and subscribe to Closed; otherwise a minimized
            ' window is restored before Activate.
            If IsNothing(_RaceInfo(pIndex).RaceCardForm) Then

                Using nForm As JraVanSokuhoDataForm = New JraVanSokuhoDataForm(_Kaisaibi, _RaceInfo(pIndex).kaijyoNo, _RaceInfo(pIndex).raceNo)
                    nForm.ShowDialog(Me)
                End Using

                _RaceInfo(pIndex).RaceCardForm = New KeibaRaceCardForm(_Kaisaibi, _RaceInfo(pIndex).kaijyoNo, _RaceInfo(pIndex).raceNo)
                ' Closing the card reloads the grid through BunsekiForm_Closed.
                AddHandler _RaceInfo(pIndex).RaceCardForm.Closed, AddressOf BunsekiForm_Closed
                _RaceInfo(pIndex).RaceCardForm.Show()
            Else
                If _RaceInfo(pIndex).RaceCardForm.WindowState = FormWindowState.Minimized Then
                    _RaceInfo(pIndex).RaceCardForm.WindowState = FormWindowState.Normal
                End If
            End If
            _RaceInfo(pIndex).RaceCardForm.Activate()

        Catch ex As Exception
            ExceptionProcess(ex)
        End Try

    End Sub

    ''' <summary>
    ''' Clicking the root shows all venues; clicking a venue node filters the grid to that venue's
    ''' code.
    ''' </summary>
    Private Sub tvwKaijyo_NodeMouseClick(ByVal sender As Object, ByVal e As TreeNodeMouseClickEventArgs) Handles tvwKaijyo.NodeMouseClick

        Try

            Dim nNodeKeibajyo As TreeNode = e.Node
            If nNodeKeibajyo.Name = "r" Then
                _tvwSelectKaijyoNo = ""
            Else
                ' Node names are "k" followed by the two-character code, so Substring(1, 2)
                ' returns the code; for example, "k05" gives "05".
                _tvwSelectKaijyoNo = nNodeKeibajyo.Name.Substring(1, 2)
            End If

            ReadRaceInfo(_Kaisaibi, _tvwSelectKaijyoNo)
            SetRaceInfo()

        Catch ex As Exception
            ExceptionProcess(ex)
        End Try

    End Sub

    ''' <summary>
    ''' Every second: restyles rows whose deadline band changed and advances the blink on the two
    ''' closest bands.
    ''' </summary>
    Private Sub Timer2_Tick(ByVal sender As Object, ByVal e As EventArgs) Handles Timer2.Tick

        SetTimeColor()

    End Sub

    ''' <summary>
    ''' Closed handler for cached card forms; it reloads with the current venue filter, like
    ''' KeibaRaceCardForm_FormClosed.
    ''' </summary>
    Private Sub BunsekiForm_Closed(ByVal sender As Object, ByVal e As EventArgs)

        ReadRaceInfo(_Kaisaibi, _tvwSelectKaijyoNo)
        SetRaceInfo()

    End Sub


    ''' <summary>
    ''' After database maintenance returns OK, reruns the full setup and refresh sequence, as at
    ''' startup, with the setup dialog in mode 1.
    ''' </summary>
    Private Sub ToolStripButtonDataBaseMaintenance_Click(ByVal sender As Object, ByVal e As EventArgs) Handles ToolStripButtonDataBaseMaintenance.Click

        Try

            Using nForm As DataBaseMaintenanceForm = New DataBaseMaintenanceForm()
                If nForm.ShowDialog(Me) = DialogResult.OK Then

                    Using nF2 As JraVanSetupDataForm = New JraVanSetupDataForm(1)
                        nF2.ShowDialog(Me)
                    End Using

                    ' The schedule is read again after setup and again after the quick-update
                    ' download, so _Kaisaibi reflects what each step stored.
                    ReadSchedule()

                    If _Kaisaibi <> "" Then
                        Using nF3 As JraVanSokuhoDataForm = New JraVanSokuhoDataForm(_Kaisaibi, "", "")
                            nF3.ShowDialog(Me)
                        End Using

                        ReadSchedule()

                        KaisaiJyoSet(_Kaisaibi)
                        ReadRaceInfo(_Kaisaibi, "")
                        SetRaceInfo()
                        Timer1.Interval = 500
                        Timer2.Interval = 1000
                        Timer1.Enabled = True
                        Timer2.Enabled = True
                    Else
                        ' The error is shown when no day is found, and the grid keeps its previous
                        ' contents.
                        MessageBox.Show(Me, "開催日付が不明です。", APP_TITLE, MessageBoxButtons.OK, MessageBoxIcon.Error)
                    End If
                End If
            End Using

        Catch ex As Exception
            ExceptionProcess(ex)
        Finally
            ' Re-enables the date, refresh and close buttons whatever happened above.
            ButtonStatus(True)
        End Try

    End Sub

    Private Sub ToolStripButtonLoginSet_Click(ByVal sender As Object, ByVal e As EventArgs) Handles ToolStripButtonLoginSet.Click

        Try

            Using nForm As IPATSetForm = New IPATSetForm()
                nForm.ShowDialog(Me)
            End Using

        Catch ex As Exception
            ExceptionProcess(ex)
        End Try

    End Sub

    Private Sub ToolStripButtonZandaka_Click(ByVal sender As Object, ByVal e As EventArgs) Handles ToolStripButtonZandaka.Click

        Try

            Using nForm As ZandakaForm = New ZandakaForm()
                nForm.ShowDialog(Me)
            End Using

        Catch ex As Exception
            ExceptionProcess(ex)
        End Try

    End Sub

    Private Sub ToolStripButtonNyukin_Click(ByVal sender As Object, ByVal e As EventArgs) Handles ToolStripButtonNyukin.Click

        Try

            Using nForm As NyukinForm = New NyukinForm()
                nForm.ShowDialog(Me)
            End Using

        Catch ex As Exception
            ExceptionProcess(ex)
        End Try

    End Sub

    Private Sub ToolStripButtonSeisan_Click(ByVal sender As Object, ByVal e As EventArgs) Handles ToolStripButtonSeisan.Click

        Try

            Using nForm As ShukkinForm = New ShukkinForm()
                nForm.ShowDialog(Me)
            End Using

        Catch ex As Exception
            ExceptionProcess(ex)
        End Try

    End Sub

    ''' <summary>
    ''' Chooses the login slot from the "LoginInfo" registry value ("1", "2" or "3"; any other value
    ''' falls back to "1"), reads that slot's four values and passes them to IPAT.IPATLogin.
    ''' </summary>
    Private Sub ToolStripButtonWebLogin_Click(ByVal sender As Object, ByVal e As EventArgs) Handles ToolStripButtonWebLogin.Click

        Try

            Dim nDriverNo As String = "1"
            ' The default "1" also covers a missing registry value.
            If RegistryCom.GetCurrentUserRegistry(REG_LOGIN_SUBKEY, "LoginInfo", "1") = "1" Then
                nDriverNo = "1"
            ElseIf RegistryCom.GetCurrentUserRegistry(REG_LOGIN_SUBKEY, "LoginInfo", "1") = "2" Then
                nDriverNo = "2"
            ElseIf RegistryCom.GetCurrentUserRegistry(REG_LOGIN_SUBKEY, "LoginInfo", "1") = "3" Then
                nDriverNo = "3"
            End If

            Dim nIPATLoginInfo As KeibaCom.IPAT.LoginInfoStruct

            ' Each value name takes the slot number as a suffix, for example "NetId2" for slot 2;
            ' missing values come back as "".
            nIPATLoginInfo.netId = RegistryCom.GetCurrentUserRegistry(REG_LOGIN_SUBKEY, "NetId" + nDriverNo, "")
            nIPATLoginInfo.kanyuNo = RegistryCom.GetCurrentUserRegistry(REG_LOGIN_SUBKEY, "KanyuNo" + nDriverNo, "")
            nIPATLoginInfo.anshoNo = RegistryCom.GetCurrentUserRegistry(REG_LOGIN_SUBKEY, "AnshoNo" + nDriverNo, "")
            nIPATLoginInfo.p_arsNo = RegistryCom.GetCurrentUserRegistry(REG_LOGIN_SUBKEY, "P_ArsNo" + nDriverNo, "")

            IPAT.IPATLogin(nIPATLoginInfo)

        Catch ex As Exception
            ' Login errors are shown directly as a message box instead of going through
            ' ExceptionProcess.
            MessageBox.Show(ex.Message, APP_TITLE, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try

    End Sub

    Private Sub ToolStripButtonJVLink_Click(ByVal sender As Object, ByVal e As EventArgs) Handles ToolStripButtonJVLink.Click

        Try

            ' Opens the JV-Link library's own settings dialog.
            _AxJVLink.JVSetUIProperties()

        Catch ex As Exception
            ExceptionProcess(ex)
        End Try

    End Sub

    Private Sub ToolStripLabelTime_Click(ByVal sender As Object, ByVal e As EventArgs) Handles ToolStripLabelTime.Click

        ' Clicking the clock opens the Windows Date and Time control panel applet.
        Process.Start("timedate.cpl")

    End Sub

    ''' <summary>
    ''' Downloads the whole day's quick-update data, then reloads with the current venue filter so
    ''' the selection is kept.
    ''' </summary>
    Private Sub BtnSaishin_Click(ByVal sender As Object, ByVal e As EventArgs) Handles BtnSaishin.Click

        Try

            Using nForm As JraVanSokuhoDataForm = New JraVanSokuhoDataForm(_Kaisaibi, "", "")
                nForm.ShowDialog(Me)
            End Using

            ReadRaceInfo(_Kaisaibi, _tvwSelectKaijyoNo)
            SetRaceInfo()

        Catch ex As Exception
            ExceptionProcess(ex)
        End Try

    End Sub

    Private Sub ToolStripButtonJRA_Click(ByVal sender As Object, ByVal e As EventArgs) Handles ToolStripButtonJRA.Click
        ' Passes a fixed web address to WebCom.WebNavigate1.
        WebCom.WebNavigate1("http://www.jra.go.jp/")

    End Sub

    ''' <summary>
    ''' Reruns the data setup in mode 1 and then reloads the current day for all venues without
    ''' re-reading the schedule; with an empty day, KaisaiJyoSet and ReadRaceInfo return early.
    ''' </summary>
    Private Sub ToolStripButtonDBUpdate_Click(ByVal sender As Object, ByVal e As EventArgs) Handles ToolStripButtonDBUpdate.Click

        Try
            Using nForm As JraVanSetupDataForm = New JraVanSetupDataForm(1)
                nForm.ShowDialog(Me)
            End Using

            KaisaiJyoSet(_Kaisaibi)
            ReadRaceInfo(_Kaisaibi, "")
            SetRaceInfo()
            System.Windows.Forms.Application.DoEvents()

        Catch ex As Exception
            ExceptionProcess(ex)
        End Try

    End Sub

    ''' <summary>
    ''' Sets the status label from any thread: a call from a worker thread is re-sent to the UI
    ''' thread with Invoke and blocks until the label is set.
    ''' </summary>
    Private Sub SetMsg(ByVal pValue As String)

        If Me.InvokeRequired Then
            Me.Invoke(New Delegate11(AddressOf SetMsg), New Object() {pValue})
        Else
            LblMsg.Text = pValue
            Application.DoEvents()
        End If

    End Sub

    ''' <summary>
    ''' Confirms exit here and sets _EndFlg so FormClosing does not ask again.
    ''' </summary>
    Private Sub BtnClose_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles BtnClose.Click

        If MessageBox.Show(Me, "終了しますか？", APP_TITLE, MessageBoxButtons.OKCancel, MessageBoxIcon.Question) = DialogResult.OK Then
            _EndFlg = 1
            Me.Close()
        End If

    End Sub

    ''' <summary>
    ''' Any close that BtnClose did not start, such as the window's close box, asks for
    ''' confirmation; Cancel keeps the form open and skips the driver shutdown.
    ''' </summary>
    Private Sub MainForm_FormClosing(sender As Object, e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing

        If _EndFlg = 0 Then
            If MessageBox.Show(Me, "終了しますか？", APP_TITLE, MessageBoxButtons.OKCancel, MessageBoxIcon.Question) = DialogResult.Cancel Then
                _EndFlg = 0
                e.Cancel = True
                Exit Sub
            End If
        End If

        ' Both drivers are ended on every close that goes ahead, whichever way it was started.
        IPAT.Driver1End()
        IPAT.Driver2End()

    End Sub

    Private Sub ToolStripButtonEnvSet_Click(ByVal sender As Object, ByVal e As EventArgs) Handles ToolStripButtonEnvSet.Click
        Try
            Using nForm As New EnvSetForm()
                ' Shown without an owner, unlike the other dialogs, which pass Me.
                nForm.ShowDialog()
            End Using
        Catch ex As Exception
            ExceptionProcess(ex)
        End Try
    End Sub


End Class
