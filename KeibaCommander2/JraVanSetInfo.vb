''' <summary>
''' Lays a WinForms control over one C1FlexGrid cell and keeps it there, and holds shared import
''' settings in a module. The constructor adds the control to the grid and stores the grid's Row and
''' Column objects. Each call to UpdatePosition or UpdatePosition1 reads their current Index, so the
''' control follows its cell after rows or columns shift. Both methods hide the control when the
''' cell is out of view. Both return False only when the row or column has a negative Index.
''' UpdatePosition1 also applies a bold font and a back colour chosen from the control's text. The
''' module exposes public flags, data spec strings and starting timestamps that any code can read or
''' overwrite.
''' </summary>
Class HostedControl
	Friend _flex As C1.Win.C1FlexGrid.C1FlexGrid
	Friend _ctl As Control
	Friend _row As C1.Win.C1FlexGrid.Row
	Friend _col As C1.Win.C1FlexGrid.Column

	Friend Sub New(flex As C1.Win.C1FlexGrid.C1FlexGrid, hosted As Control, row As Integer, col As Integer)
		_flex = flex
		_ctl = hosted
		' Storing the Row and Column objects instead of the numbers passed in lets later updates
		' track the cell when rows or columns are inserted or removed.
		_row = flex.Rows(row)
		_col = flex.Cols(col)
		' As a child of the grid, the control's Bounds are in grid client coordinates, which is
		' the space GetCellRect returns.
		_flex.Controls.Add(_ctl)
	End Sub

	''' <summary>
	''' Only UpdatePosition uses these fields; UpdatePosition1 builds its bold font from literal
	''' values, so editing them does not change it.
	''' </summary>
	Dim FONT_FAMILY As String = "游ゴシック"
	Dim FONT_SIZE As Single = 9
	Dim FONT_STYLE As Drawing.FontStyle = FontStyle.Regular
	''' <summary>
	''' Each font is created on the first visible update and then reused on every later call.
	''' </summary>
	Private _font As Font
	Private _fontBold As Font

	Friend Function UpdatePosition() As Boolean

		Dim row As Integer = _row.Index
		Dim col As Integer = _col.Index

		' A negative index means the row or column is no longer in the grid; the method returns
		' False and leaves the control's visibility unchanged.
		If row < 0 OrElse col < 0 Then
			Return False
		End If

		' Passing False means finding the rectangle never scrolls the grid.
		Dim rc As Rectangle = _flex.GetCellRect(row, col, False)

		If rc.Width <= 0 OrElse rc.Height <= 0 OrElse
			rc.IntersectsWith(_flex.ClientRectangle) = False Then

			' 見えない場合
			_ctl.Visible = False
		Else
			' 見える場合
			rc.Height -= 1
			' Trimming one pixel on each axis keeps the cell's right and bottom grid lines
			' visible; a 100x20 cell gives a 99x19 control.
			rc.Width -= 1
			If _font Is Nothing Then _font = New Font(FONT_FAMILY, FONT_SIZE, FONT_STYLE)
			_ctl.Font = _font
			_ctl.Bounds = rc
			_ctl.Padding = New Padding(5, 0, 0, 0)
			_ctl.BackColor = SystemColors.Control
			_ctl.Visible = True
		End If
		' True is returned whether the control ended up shown or hidden.
		Return True
	End Function

	Friend Function UpdatePosition1() As Boolean
		Dim row As Integer = _row.Index
		Dim col As Integer = _col.Index

		If row < 0 OrElse col < 0 Then
			Return False
		End If

		Dim rc As Rectangle = _flex.GetCellRect(row, col, False)

		If rc.Width <= 0 OrElse rc.Height <= 0 OrElse
			rc.IntersectsWith(_flex.ClientRectangle) = False Then

			' 見えない場合
			_ctl.Visible = False
		Else
			' 見える場合
			rc.Height -= 1
			rc.Width -= 1
			' The font is bold here and uses its own literal family and size.
			If _fontBold Is Nothing Then _fontBold = New Font("游ゴシック", 9, FontStyle.Bold)
			_ctl.Font = _fontBold
			_ctl.Bounds = rc
			_ctl.Padding = New Padding(5, 0, 0, 0)
			_ctl.BackColor = SystemColors.Control
			_ctl.Visible = True
			' Text is compared exactly, so labels with other spellings or digit widths keep the
			' SystemColors.Control back colour set above; "単勝", for example, becomes RGB
			' 255,128,0.
			If _ctl.Text = "単勝" Then
				_ctl.BackColor = Color.FromArgb(255, 128, 0)
			ElseIf _ctl.Text = "複勝" Then
				_ctl.BackColor = Color.FromArgb(255, 192, 128)
			ElseIf _ctl.Text = "枠連" Then
				_ctl.BackColor = Color.FromArgb(255, 255, 128)
			ElseIf _ctl.Text = "馬連" Then
				_ctl.BackColor = Color.FromArgb(128, 255, 128)
			ElseIf _ctl.Text = "ワイド" Then
				_ctl.BackColor = Color.FromArgb(128, 255, 255)
			ElseIf _ctl.Text = "馬単" Then
				_ctl.BackColor = Color.FromArgb(192, 192, 255)
			ElseIf _ctl.Text = "３連単" Then
				_ctl.BackColor = Color.FromArgb(255, 128, 255)
			ElseIf _ctl.Text = "３連複" Then
				_ctl.BackColor = Color.FromArgb(255, 128, 128)
			End If
		End If
		Return True
	End Function
End Class

''' <summary>
''' All members are public mutable fields, so any code may change them at run time.
''' </summary>
Module JraVanSetInfo
    Public SCHEDULE_MIN As String = "2020"
    ''' <summary>
    ''' Fields initialise in declaration order, so SCHEDULE_MIN must stay above this line; "2020"
    ''' plus "0101000000" gives "20200101000000". Later changes to SCHEDULE_MIN do not update this
    ''' value.
    ''' </summary>
    Public REG_JRAVAN_FIRST_FROMTIME As String = SCHEDULE_MIN + "0101000000"      '   遡り取得開始年月日
    '2015.07.04 Add↓
    Public KAIGAI_CHIHO_TorikomiFlg As Integer = 0  ' 0:取込み無し  1:取込み有り　海外地方競馬データ取込みフラグ
    '2015.07.04 Add↑

    Public HR_TorikomiFlg As Integer = 1    '払戻データ取込みフラグ
    Public HYOSU_TorikomiFlg As Integer = 0  '票数データ取込みフラグ
    Public H1_TorikomiFlg As Integer = 0  'H1データ取込みフラグ
    Public H6_TorikomiFlg As Integer = 0  'H6データ取込みフラグ
    Public ODDS_TorikomiFlg As Integer = 1  'オッズデータ取込みフラグ
    Public O1_TorikomiFlg As Integer = 1  'O1データ取込みフラグ
    Public O2_TorikomiFlg As Integer = 1  'O2データ取込みフラグ
    Public O3_TorikomiFlg As Integer = 1   'O3データ取込みフラグ
    Public O4_TorikomiFlg As Integer = 1   'O4データ取込みフラグ
    Public O5_TorikomiFlg As Integer = 1   'O5データ取込みフラグ
    Public O6_TorikomiFlg As Integer = 1   'O6データ取込みフラグ
    Public YSCH_TorikomiFlg As Integer = 1  '開催スケジュールデータ取込みフラグ
    Public TOKU_TorikomiFlg As Integer = 0  '特別競走馬データ取込みフラグ
    Public RACE_TorikomiFlg As Integer = 1  '競走成績データ取込みフラグ
    Public RACE_WF_TorikomiFlg As Integer = 0  ''競走成績データ(WF)データ取込みフラグ
    Public RACE_JG_TorikomiFlg As Integer = 0  '競走成績データ取込みフラグ（ステップレース予想）
    Public DIFN_TorikomiFlg As Integer = 1  '競走馬マスタ取込みフラグ
    Public DIFN_UM_TorikomiFlg As Integer = 0  '競走馬マスタ（UM以外）取込みフラグ
    Public DIFN_KS_TorikomiFlg As Integer = 0    '競走馬マスタ(KS)取込みフラグ
    Public DIFN_CH_TorikomiFlg As Integer = 0    '競走馬マスタ(CH)取込みフラグ
    Public DIFN_BR_TorikomiFlg As Integer = 0    '生産馬マスタ(BR)取込みフラグ
    Public DIFN_BN_TorikomiFlg As Integer = 0    '馬主マスタ(BN)取込みフラグ
    Public DIFN_RC_TorikomiFlg As Integer = 0    '競走馬マスタ(RC)取込みフラグ
    Public DIFN_RA_TorikomiFlg As Integer = 0    '競走成績データ(RA)取込みフラグ
    Public DIFN_SE_TorikomiFlg As Integer = 0    '競走成績データ(SE)取込みフラグ
    Public BLDN_TorikomiFlg As Integer = 1  '繁殖馬マスタ取込みフラグ
    Public MING_TorikomiFlg As Integer = 0  '調教同期データ取込みフラグ
    Public SNPN_TorikomiFlg As Integer = 0  '馬体重データ取り込みフラグ
    Public SLOP_TorikomiFlg As Integer = 0  '坂路調教データ取り込みフラグ
    Public HOSN_TorikomiFlg As Integer = 0  '競走馬市場取引価格情報取り込みフラグ
    Public HOYU_TorikomiFlg As Integer = 0  '馬名の意味由来の情報
    Public COMM_TorikomiFlg As Integer = 0  'コメントの情報
    Public WOOD_TorikomiFlg As Integer = 0  'ウッドチップコースの調教坂路の情報
    Public TCVN_TorikomiFlg As Integer = 0  '美浦トレーニングセンターのコースの情報
    Public RCVN_TorikomiFlg As Integer = 0  '栗東トレーニングセンターのコースの情報

    Public RACE_UpdateKettoInfoFlg As Integer = 0  '最新の競走成績データを競走馬マスタ（現在のみ）に取り込む
    Public RACE_UpdateZensoInfoFlg As Integer = 0  '最新の競走成績データを競走馬マスタ（全て）に取り込む

    ''' <summary>
    ''' Each spec string pairs with the _LastTime field of the same suffix below.
    ''' </summary>
    Public _DataSpecYSCH As String = "YSCH"
    Public _DataSpecTOKU As String = "TOKU"
    Public _DataSpecRACE As String = "RACE"
    Public _DataSpecDIFN As String = "DIFN"
    Public _DataSpecBLDN As String = "BLDN"
    Public _DataSpecMING As String = "MING"
    Public _DataSpecSNPN As String = "SNPN"
    Public _DataSpecSLOP As String = "SLOP"
    Public _DataSpecHOSN As String = "HOSN"
    Public _DataSpecHOYU As String = "HOYU"
    Public _DataSpecCOMM As String = "COMM"
    Public _DataSpecWOOD As String = "WOOD"
    Public _DataSpecTCVN As String = "TCVN"
    Public _DataSpecRCVN As String = "RCVN"

    ''' <summary>
    ''' These start from REG_JRAVAN_FIRST_FROMTIME, which must already be set because it is declared
    ''' earlier.
    ''' </summary>
    Public _LastTimeYSCH As String = REG_JRAVAN_FIRST_FROMTIME
    Public _LastTimeTOKU As String = REG_JRAVAN_FIRST_FROMTIME
    Public _LastTimeRACE As String = REG_JRAVAN_FIRST_FROMTIME
    Public _LastTimeDIFN As String = REG_JRAVAN_FIRST_FROMTIME
    Public _LastTimeBLDN As String = REG_JRAVAN_FIRST_FROMTIME
    Public _LastTimeMING As String = REG_JRAVAN_FIRST_FROMTIME
    Public _LastTimeSNPN As String = REG_JRAVAN_FIRST_FROMTIME
    Public _LastTimeSLOP As String = REG_JRAVAN_FIRST_FROMTIME
    Public _LastTimeHOSN As String = REG_JRAVAN_FIRST_FROMTIME
    Public _LastTimeHOYU As String = REG_JRAVAN_FIRST_FROMTIME
    ''' <summary>
    ''' This one field is not derived from REG_JRAVAN_FIRST_FROMTIME, so changing SCHEDULE_MIN does
    ''' not move it.
    ''' </summary>
    Public _LastTimeCOMM As String = "00000000000000"
    Public _LastTimeWOOD As String = REG_JRAVAN_FIRST_FROMTIME
    Public _LastTimeTCVN As String = REG_JRAVAN_FIRST_FROMTIME
    Public _LastTimeRCVN As String = REG_JRAVAN_FIRST_FROMTIME
End Module
