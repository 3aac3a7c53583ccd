' Lets the user pick a date stored in the SCHEDULE table through two combo boxes, one for the year
' and one for the month and day, and hands it back as a YYYYMMDD string. The constructor calls
' ReadSchedule to fill the year list and the dates of the year in pKaisaibi, preselecting that
' date. Only after that load does it attach the year handler. Changing the year later reloads the
' date list for that year. The caller checks DialogResult (OK or No) and then reads the choice
' with GetDate, which parses the combo texts back into digits.
Imports System.Data.SQLite
Imports System.Text

Friend Class SelectDateForm

    '------------------------------------------------------------
    ' コンストラクタ
    '------------------------------------------------------------
    Public Sub New(ByVal pKaisaibi As String)

        ' このコンストラクタは、Windows フォーム デザイナで必要です。
        InitializeComponent()

        'アイコン
        Me.Icon = My.Resources.softicon

        'タイトルセット
        Me.Text = "開催日選択"

        '初期表示のための読込
        ReadSchedule(pKaisaibi)
        ' The handler is attached only after ReadSchedule has set the year selection, so the
        ' initial load does not run this reload a second time.
        AddHandler CboYear.SelectedIndexChanged, AddressOf CboYear_SelectedIndexChanged
    End Sub

    ''' <summary>
    ''' Rebuilds CboMMDD for the newly selected year and picks a default date. WCnt holds the chosen
    ''' index, and CmbCnt counts the rows added.
    ''' </summary>
    Private Sub CboYear_SelectedIndexChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs)
        Try
            Dim WCnt As Integer = -1
            Dim CmbCnt As Integer = 0

            ' Year items look like "YYYY年", so the first four characters give the year used as the
            ' query parameter.
            Dim sKaisaibiYYYY As String = Mid(CboYear.SelectedItem.ToString, 1, 4)

            CboMMDD.Items.Clear()

            Dim mSqlString As New StringBuilder("")
            mSqlString.Append("SELECT distinct kaisaibimmdd as MMDD,YoubiCD FROM SCHEDULE ")
            mSqlString.Append("WHERE kaisaibiyyyy=@KaisaibiYYYY ")
            mSqlString.Append("ORDER BY kaisaibimmdd DESC")

            Dim sKaisaibiMMDD As String
            Dim sYoubiCD As String

            Using mConnection = DBManager.GetConnectDB
                Using mDataAdapter = New SQLiteDataAdapter(mSqlString.ToString, mConnection)
                    mDataAdapter.SelectCommand.Parameters.AddWithValue("@KaisaibiYYYY", sKaisaibiYYYY)
                    Using mDataTable As New DataTable
                        mDataAdapter.Fill(mDataTable)
                        For i = 0 To mDataTable.Rows.Count - 1
                            CmbCnt = CmbCnt + 1
                            sKaisaibiMMDD = TypeChangeCom.DBNull2Str(mDataTable.Rows(i).Item("MMDD"))
                            sYoubiCD = TypeChangeCom.DBNull2Str(mDataTable.Rows(i).Item("YoubiCD"))
                            ' Rows with an empty YoubiCD get their label from the code
                            ' KeibaInfo.GetYobiCd derives from the full YYYYMMDD string. Other
                            ' rows use the stored code directly.
                            If sYoubiCD = "" Then
                                CboMMDD.Items.Add(Mid(sKaisaibiMMDD, 1, 2) + "月" + Mid(sKaisaibiMMDD, 3, 2) + "日 (" + KeibaInfo.GetYobiName(KeibaInfo.GetYobiCd(sKaisaibiYYYY & sKaisaibiMMDD)) + ")")
                            Else
                                CboMMDD.Items.Add(Mid(sKaisaibiMMDD, 1, 2) + "月" + Mid(sKaisaibiMMDD, 3, 2) + "日 (" + KeibaInfo.GetYobiName(sYoubiCD) + ")")
                            End If

                            ' Rows arrive newest first, and fixed-width yyyyMMdd strings compare
                            ' correctly as text. The first row not after today is therefore the
                            ' most recent past or current date, and WCnt is fixed to it.
                            If WCnt = -1 AndAlso (sKaisaibiYYYY & sKaisaibiMMDD) <= Now.ToString("yyyyMMdd") Then
                                WCnt = CmbCnt - 1
                            End If
                        Next
                    End Using
                End Using
            End Using

            ' If every date lies after today, the first item, which is the latest date, is
            ' selected. With no rows, WCnt stays -1 and the date box is left with no selection.
            If WCnt = -1 And CmbCnt <> 0 Then
                WCnt = 0
            End If

            CboMMDD.SelectedIndex = WCnt

        Catch ex As Exception
            ExceptionProcess(ex)
        End Try
    End Sub

    Private Sub ReadSchedule(ByVal pKaisaibi As String)
        Try
            ' Index 0 is never filled. Years are stored from index 1, so UBound equals the number
            ' of years.
            Dim sKaisaibiYYYY(0) As String
            Dim YYCnt As Integer = 0

            Dim mSqlString As New StringBuilder("")
            mSqlString.Append("SELECT DISTINCT(kaisaibiyyyy) AS YYYY FROM SCHEDULE ")
            mSqlString.Append("ORDER BY YYYY DESC")

            Dim sKaisaibiMMDD As String
            Dim sYoubiCD As String

            Using mConnection = DBManager.GetConnectDB
                Using mDataAdapter = New SQLiteDataAdapter(mSqlString.ToString, mConnection)
                    Using mDataTable As New DataTable
                        mDataAdapter.Fill(mDataTable)

                        ' With an empty table the array has only index 0, and the later loop adds
                        ' nothing.
                        ReDim sKaisaibiYYYY(mDataTable.Rows.Count)
                        For i = 0 To mDataTable.Rows.Count - 1
                            YYCnt = i + 1
                            sKaisaibiYYYY(YYCnt) = TypeChangeCom.DBNull2Str(mDataTable.Rows(i).Item("YYYY"))
                        Next
                    End Using
                End Using
            End Using

            'コンボクリア
            CboYear.Items.Clear()
            CboMMDD.Items.Clear()
            'ロードした日程をセット
            For i = 1 To UBound(sKaisaibiYYYY)
                CboYear.Items.Add(sKaisaibiYYYY(i) + "年")
                'パラメータに応じて先頭を選択に
                If Mid(pKaisaibi, 1, 4) = sKaisaibiYYYY(i) Then
                    ' The loop counts from 1 but combo indexes start at 0, hence i - 1.
                    CboYear.SelectedIndex = i - 1
                End If
            Next

            mSqlString.Clear()
            mSqlString.Append("SELECT distinct kaisaibimmdd as MMDD,YoubiCD FROM SCHEDULE ")
            mSqlString.Append("WHERE kaisaibiyyyy=@KaisaibiYYYY ")
            mSqlString.Append("ORDER BY kaisaibimmdd DESC")

            YYCnt = 0
            Using mConnection = DBManager.GetConnectDB
                Using mDataAdapter = New SQLiteDataAdapter(mSqlString.ToString, mConnection)
                    ' The date list is queried for the year taken from pKaisaibi, not read back
                    ' from CboYear.
                    mDataAdapter.SelectCommand.Parameters.AddWithValue("@KaisaibiYYYY", Mid(pKaisaibi, 1, 4))
                    Using mDataTable As New DataTable
                        mDataAdapter.Fill(mDataTable)
                        For i = 0 To mDataTable.Rows.Count - 1
                            YYCnt = i + 1
                            sKaisaibiMMDD = TypeChangeCom.DBNull2Str(mDataTable.Rows(i).Item("MMDD"))
                            sYoubiCD = TypeChangeCom.DBNull2Str(mDataTable.Rows(i).Item("YoubiCD"))
                            If sYoubiCD = "" Then
                                CboMMDD.Items.Add(Mid(sKaisaibiMMDD, 1, 2) + "月" + Mid(sKaisaibiMMDD, 3, 2) + "日 (" + KeibaInfo.GetYobiName(KeibaInfo.GetYobiCd(Mid(pKaisaibi, 1, 4) & sKaisaibiMMDD)) + ")")
                            Else
                                CboMMDD.Items.Add(Mid(sKaisaibiMMDD, 1, 2) + "月" + Mid(sKaisaibiMMDD, 3, 2) + "日 (" + KeibaInfo.GetYobiName(sYoubiCD) + ")")
                            End If

                            ' The date whose MMDD equals characters 5–8 of pKaisaibi is
                            ' preselected. YYCnt counts from 1, so one is subtracted.
                            If sKaisaibiMMDD = Mid(pKaisaibi, 5, 4) Then
                                CboMMDD.SelectedIndex = YYCnt - 1
                            End If
                        Next
                    End Using
                End Using
            End Using

        Catch ex As Exception
            ExceptionProcess(ex)
        End Try
    End Sub

    Private Sub BtnClose_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtnClose.Click
        ' No, rather than Cancel, tells the caller the dialog was closed without a choice.
        Me.DialogResult = DialogResult.No

        Me.Close()
    End Sub

    Private Sub BtnOK_Click(sender As Object, e As EventArgs) Handles BtnOK.Click
        Try
            ' After OK, the caller is expected to read the selection through GetDate.
            Me.DialogResult = DialogResult.OK

            Me.Close()
        Catch ex As Exception
            ExceptionProcess(ex)
        End Try
    End Sub

    '戻り値　選択された開催日を"YYYYMMDD"の形式の文字列で返す
    Public Function GetDate() As String
        Dim sKaisaibiYYYY As String
        Dim sKaisaibiMMDD As String

        sKaisaibiYYYY = Mid(CboYear.Text, 1, 4)
        ' Date items look like "MM月DD日 (…)". Characters 1–2 give MM and characters 4–5 give DD,
        ' skipping the 月 at position 3, so that item yields "MMDD".
        sKaisaibiMMDD = Mid(CboMMDD.Text, 1, 2) + Mid(CboMMDD.Text, 4, 2)

        Return sKaisaibiYYYY & sKaisaibiMMDD
    End Function
End Class
