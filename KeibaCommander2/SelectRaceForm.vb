Imports System.Data.SQLite
Imports System.Text

''' <summary>
''' Lists the race numbers for one date, grouped by venue, and lets the user pick a venue and then a
''' race from two combo boxes.
''' </summary>
Friend Class SelectRaceForm

    ''' <summary>
    ''' The venues and races of the day, "KaijyoNo" to the race numbers in order.
    ''' </summary>
    Private _Races As New Dictionary(Of String, List(Of String))

    '------------------------------------------------------------
    ' コンストラクタ
    '------------------------------------------------------------
    Public Sub New(ByVal pKaisaibi As String)

        ' このコンストラクタは、Windows フォーム デザイナで必要です。
        InitializeComponent()

        'アイコン
        Me.Icon = My.Resources.softicon

        'タイトルセット
        Me.Text = "レース選択"

        '初期表示のための読込
        ReadRace(pKaisaibi)
    End Sub

    ''' <summary>
    ''' The query's ORDER BY yields each venue's rows together, so venues enter the combo box in
    ''' sorted order and each race list is already sorted.
    ''' </summary>
    Private Sub ReadRace(ByVal pKaisaibi As String)
        Try
            Dim mSqlString As New StringBuilder("")
            mSqlString.Append("SELECT KaijyoNo,RaceNo FROM RACE ")
            mSqlString.Append("WHERE Kaisaibi=@Kaisaibi ")
            mSqlString.Append("ORDER BY KaijyoNo,RaceNo")

            Using mConnection = DBManager.GetConnectDB
                Using mDataAdapter = New SQLiteDataAdapter(mSqlString.ToString, mConnection)
                    ' The date is bound as a parameter, not joined into the SQL text.
                    mDataAdapter.SelectCommand.Parameters.AddWithValue("@Kaisaibi", pKaisaibi)
                    Using mDataTable As New DataTable
                        mDataAdapter.Fill(mDataTable)
                        For i = 0 To mDataTable.Rows.Count - 1
                            Dim sKaijyoNo As String = TypeChangeCom.DBNull2Str(mDataTable.Rows(i).Item("KaijyoNo"))
                            ' A venue is added to the dictionary and the combo box only at its
                            ' first row; later rows only append race numbers.
                            If Not _Races.ContainsKey(sKaijyoNo) Then
                                _Races.Add(sKaijyoNo, New List(Of String))
                                CboKaijyo.Items.Add(sKaijyoNo & " " & KeibaInfo.GetKaijyoName(sKaijyoNo))
                            End If
                            _Races(sKaijyoNo).Add(TypeChangeCom.DBNull2Str(mDataTable.Rows(i).Item("RaceNo")))
                        Next
                    End Using
                End Using
            End Using

            ' Setting SelectedIndex raises CboKaijyo_SelectedIndexChanged, which fills the race
            ' list. With no rows, both combo boxes stay empty.
            If CboKaijyo.Items.Count > 0 Then CboKaijyo.SelectedIndex = 0

        Catch ex As Exception
            ' The error is reported and not rethrown, so the form still opens with whatever rows
            ' were read.
            ExceptionProcess(ex)
        End Try
    End Sub

    Private Sub CboKaijyo_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CboKaijyo.SelectedIndexChanged
        CboRace.Items.Clear()
        ' The dictionary key is read back from the first two characters of the combo text, which
        ' begins with the venue number.
        For Each sRaceNo As String In _Races(GetKaijyoNo())
            CboRace.Items.Add(sRaceNo & "R")
        Next
        If CboRace.Items.Count > 0 Then CboRace.SelectedIndex = 0
    End Sub

    Private Sub BtnClose_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtnClose.Click
        ' Callers must check for OK before calling GetKaijyoNo and GetRaceNo.
        Me.DialogResult = DialogResult.No

        Me.Close()
    End Sub

    Private Sub BtnOK_Click(sender As Object, e As EventArgs) Handles BtnOK.Click
        Me.DialogResult = DialogResult.OK

        Me.Close()
    End Sub

    '戻り値　選択された競馬場Noを"01"の形式で返す。未選択は""
    Public Function GetKaijyoNo() As String
        ' For example, "05 …" gives "05", and empty text gives "".
        Return Mid(CboKaijyo.Text, 1, 2)
    End Function

    '戻り値　選択されたレースNoを"01"の形式で返す。未選択は""
    Public Function GetRaceNo() As String
        ' For example, the entry "11R" gives "11".
        Return Mid(CboRace.Text, 1, 2)
    End Function
End Class
