' Keeps the UMA_RACE table of a SQLite database in step with fixed-layout byte records, then fills
' in derived columns afterwards. Each record method reads its key (Kaisaibi, KaijyoNo, RaceNo, and
' Umaban or KettoNo) from the buffer with TypeChangeCom.byte2str. It loads the matching row
' through a SQLiteDataAdapter and writes back only when the record's MakeDate is not older than
' the stored one. EntryUmaRace creates or replaces whole rows, deletes them on the cancel flag,
' and blanks the breeding-horse and previous-run columns; the other record methods only patch a
' few columns of rows that already exist. UpdateKettoInfo and UpdateZensoInfo later refill those
' blanked columns in bulk, showing progress in a borderless status form.
Option Explicit On

''' <summary>
''' UmaRaceテーブルのアクセスクラス
''' </summary>
Public Class DBAccessUmaRace

    ''' <summary>
    ''' [仮] レコード追加・更新（中止の場合は削除）
    ''' </summary>
    Public Sub EntryUmaRace(pbyteData As Byte())
        ' Every Catch in this class rethrows, so callers see any parse or database failure.
        Try
            Dim strUmaban As String
            Dim strKaisaibi As String
            Dim strKaijyoNo As String
            Dim strRaceNo As String
            Dim strKettoNo As String

            ' Umaban is read first because a record with "00" here is dropped before any database
            ' work. The same string is then used in the WHERE clause and stored on inserts.
            strUmaban = TypeChangeCom.byte2str(pbyteData, 29, 2)
            If strUmaban = "00" Then
                Exit Sub
            End If

            ' The other four key parts come from fixed positions in the header. The insert branch
            ' below writes these same strings into the new row, so a layout change here changes
            ' both the lookup and the stored key.
            strKaisaibi = TypeChangeCom.byte2str(pbyteData, 12, 8)
            strKaijyoNo = TypeChangeCom.byte2str(pbyteData, 20, 2)
            strRaceNo = TypeChangeCom.byte2str(pbyteData, 26, 2)
            strKettoNo = TypeChangeCom.byte2str(pbyteData, 31, 10)

            ' SELECT * is needed rather than a column list: the DataTable filled from it supplies
            ' every UMA_RACE column for the row that the adapter's insert, update or delete
            ' command later writes back.
            Dim strSqlSelect As New Text.StringBuilder("")
            strSqlSelect.Append("SELECT * FROM UMA_RACE")
            strSqlSelect.Append(" WHERE Kaisaibi=@kaisaibi")
            strSqlSelect.Append(" AND KaijyoNo=@kaijyoNo")
            strSqlSelect.Append(" AND RaceNo=@raceNo")
            strSqlSelect.Append(" AND UmaBan=@umaban")
            strSqlSelect.Append(" AND KettoNo=@kettoNo")

            ' Set to 1 only by the insert branch and the accepted-update branch. It decides
            ' whether the long column copy and the final Update run, so a cancel or an older
            ' record leaves the table untouched.
            Dim RecCnt As Integer = 0

            Using cn As SQLite.SQLiteConnection = DBManager.GetConnectDB()
                Using da As New SQLite.SQLiteDataAdapter(strSqlSelect.ToString, cn)
                    da.SelectCommand.Parameters.AddWithValue("@kaisaibi", strKaisaibi)
                    da.SelectCommand.Parameters.AddWithValue("@kaijyoNo", strKaijyoNo)
                    da.SelectCommand.Parameters.AddWithValue("@raceNo", strRaceNo)
                    da.SelectCommand.Parameters.AddWithValue("@umaban", strUmaban)
                    da.SelectCommand.Parameters.AddWithValue("@kettoNo", strKettoNo)
                    Using ds As New DataTable
                        ' Fill builds the DataTable's columns from the query result even when no
                        ' row matches. That is why the insert branch can add an empty row and
                        ' assign its columns by name.
                        da.Fill(ds)

                        ' A row exists for this horse in this race, and the single character at
                        ' position 3 of the record decides between deleting it and overwriting it.
                        If ds.Rows.Count = 1 Then
                            If TypeChangeCom.byte2str(pbyteData, 3, 1) = "0" Then
                                '中止の場合
                                'レコードを削除
                                da.DeleteCommand = DBManager.GetSqlDeleteCommand(cn, DBManager.TABLE_UMA_RACE, DBManager.COL_UMA_RACE)
                                ' Delete only marks the row as Deleted; the adapter Update that
                                ' follows sends it through the DeleteCommand assigned just before,
                                ' so the command must be set first.
                                ds.Rows(0).Delete()
                                ' For a cancel record the method ends after this statement,
                                ' because RecCnt stays 0 and the column copy below is skipped.
                                da.Update(ds)
                            Else
                                '中止以外の場合
                                If TypeChangeCom.byte2str(pbyteData, 4, 8) >= TypeChangeCom.DBNull2Str(ds.Rows(0)("MakeDate")) Then    '今回更新のレコードの作成日が新しい場合
                                    ' Only the command is prepared here. The row becomes Modified
                                    ' when the shared block below assigns its columns, and the
                                    ' adapter Update then routes it to this UpdateCommand.
                                    da.UpdateCommand = DBManager.GetSqlUpdateCmd(cn, DBManager.TABLE_UMA_RACE, DBManager.COL_UMA_RACE)
                                    RecCnt = 1
                                End If
                            End If
                        Else
                            '上記以外の場合
                            If TypeChangeCom.byte2str(pbyteData, 3, 1) <> "0" Then
                                da.InsertCommand = DBManager.GetSqlInsertCmd(cn, DBManager.TABLE_UMA_RACE, DBManager.COL_UMA_RACE)
                                ' Rows.Add with no values appends a row in the Added state, and
                                ' with the table empty it is Rows(0), which the shared block
                                ' fills. The adapter Update then sends it through the
                                ' InsertCommand.
                                ds.Rows.Add()
                                ds.Rows(0)("Kaisaibi") = strKaisaibi
                                ds.Rows(0)("KaijyoNo") = strKaijyoNo
                                ds.Rows(0)("RaceNo") = strRaceNo
                                ds.Rows(0)("Umaban") = strUmaban
                                ds.Rows(0)("KettoNo") = strKettoNo
                                RecCnt = 1
                            End If
                        End If

                        If RecCnt = 1 Then
                            ' The same copy serves insert and update, so an existing row is
                            ' overwritten field by field, not merged. Byte ranges such as 229 to
                            ' 288 and 382 to 387 fall between fields and are not read.
                            ds.Rows(0)("DataKbn") = TypeChangeCom.byte2str(pbyteData, 3, 1)
                            ds.Rows(0)("MakeDate") = TypeChangeCom.byte2str(pbyteData, 4, 8)
                            ds.Rows(0)("Wakuban") = TypeChangeCom.byte2str(pbyteData, 28, 1)
                            ds.Rows(0)("Bamei") = TypeChangeCom.byte2str(pbyteData, 41, 36)
                            ds.Rows(0)("UmaKigoCd") = TypeChangeCom.byte2str(pbyteData, 77, 2)
                            ds.Rows(0)("SexCd") = TypeChangeCom.byte2str(pbyteData, 79, 1)
                            ds.Rows(0)("HinshuCd") = TypeChangeCom.byte2str(pbyteData, 80, 1)
                            ds.Rows(0)("KeiroCd") = TypeChangeCom.byte2str(pbyteData, 81, 2)
                            ds.Rows(0)("Barei") = TypeChangeCom.byte2str(pbyteData, 83, 2)
                            ds.Rows(0)("TozaiCd") = TypeChangeCom.byte2str(pbyteData, 85, 1)
                            ds.Rows(0)("ChokyoshiCd") = TypeChangeCom.byte2str(pbyteData, 86, 5)
                            ds.Rows(0)("ChokyoshiRyakusho") = TypeChangeCom.byte2str(pbyteData, 91, 8)
                            ds.Rows(0)("BanushiCd") = TypeChangeCom.byte2str(pbyteData, 99, 6)
                            ds.Rows(0)("BanushiName") = TypeChangeCom.byte2str(pbyteData, 105, 64)
                            ds.Rows(0)("Fukushoku") = TypeChangeCom.byte2str(pbyteData, 169, 60)
                            ds.Rows(0)("Futan") = TypeChangeCom.byte2str(pbyteData, 289, 3)
                            ds.Rows(0)("FutanBefore") = TypeChangeCom.byte2str(pbyteData, 292, 3)
                            ds.Rows(0)("Blinker") = TypeChangeCom.byte2str(pbyteData, 295, 1)
                            ds.Rows(0)("KishuCd") = TypeChangeCom.byte2str(pbyteData, 297, 5)
                            ds.Rows(0)("KishuCdBefore") = TypeChangeCom.byte2str(pbyteData, 302, 5)
                            ds.Rows(0)("KishuRyakusho") = TypeChangeCom.byte2str(pbyteData, 307, 8)
                            ds.Rows(0)("KishuRyakushoBefore") = TypeChangeCom.byte2str(pbyteData, 315, 8)
                            ds.Rows(0)("MinaraiCd") = TypeChangeCom.byte2str(pbyteData, 323, 1)
                            ds.Rows(0)("MinaraiCdBefore") = TypeChangeCom.byte2str(pbyteData, 324, 1)
                            ds.Rows(0)("BaTaijyu") = TypeChangeCom.byte2str(pbyteData, 325, 3)
                            ds.Rows(0)("ZogenFugo") = TypeChangeCom.byte2str(pbyteData, 328, 1)
                            ds.Rows(0)("ZogenSa") = TypeChangeCom.byte2str(pbyteData, 329, 3)
                            ds.Rows(0)("IjyoCd") = TypeChangeCom.byte2str(pbyteData, 332, 1)
                            ds.Rows(0)("NyusenJyuni") = TypeChangeCom.byte2str(pbyteData, 333, 2)
                            ds.Rows(0)("KakuteiJyuni") = TypeChangeCom.byte2str(pbyteData, 335, 2)
                            ds.Rows(0)("DochakuKbn") = TypeChangeCom.byte2str(pbyteData, 337, 1)
                            ds.Rows(0)("DochakuTosu") = TypeChangeCom.byte2str(pbyteData, 338, 1)
                            ds.Rows(0)("SohaTime") = TypeChangeCom.byte2str(pbyteData, 339, 4)
                            ds.Rows(0)("ChakusaCd") = TypeChangeCom.byte2str(pbyteData, 343, 3)
                            ds.Rows(0)("ChakusaCdP") = TypeChangeCom.byte2str(pbyteData, 346, 3)
                            ds.Rows(0)("ChakusaCdPP") = TypeChangeCom.byte2str(pbyteData, 349, 3)
                            ds.Rows(0)("Jyuni1c") = TypeChangeCom.byte2str(pbyteData, 352, 2)
                            ds.Rows(0)("Jyuni2c") = TypeChangeCom.byte2str(pbyteData, 354, 2)
                            ds.Rows(0)("Jyuni3c") = TypeChangeCom.byte2str(pbyteData, 356, 2)
                            ds.Rows(0)("Jyuni4c") = TypeChangeCom.byte2str(pbyteData, 358, 2)
                            ds.Rows(0)("OddsTan") = TypeChangeCom.byte2str(pbyteData, 360, 4)
                            ds.Rows(0)("OddsTanNinki") = TypeChangeCom.byte2str(pbyteData, 364, 2)
                            ds.Rows(0)("Honshokin") = TypeChangeCom.byte2str(pbyteData, 366, 8)
                            ds.Rows(0)("Fukashokin") = TypeChangeCom.byte2str(pbyteData, 374, 8)
                            ds.Rows(0)("Ato4HaronTime") = TypeChangeCom.byte2str(pbyteData, 388, 3)
                            ds.Rows(0)("Ato3HaronTime") = TypeChangeCom.byte2str(pbyteData, 391, 3)
                            ds.Rows(0)("KettoNum1") = TypeChangeCom.byte2str(pbyteData, 394, 10)
                            ds.Rows(0)("Bamei1") = TypeChangeCom.byte2str(pbyteData, 404, 36)
                            ds.Rows(0)("KettoNum2") = TypeChangeCom.byte2str(pbyteData, 440, 10)
                            ds.Rows(0)("Bamei2") = TypeChangeCom.byte2str(pbyteData, 450, 36)
                            ds.Rows(0)("KettoNum3") = TypeChangeCom.byte2str(pbyteData, 486, 10)
                            ds.Rows(0)("Bamei3") = TypeChangeCom.byte2str(pbyteData, 496, 36)
                            ds.Rows(0)("TimeDiff") = TypeChangeCom.byte2str(pbyteData, 532, 4)
                            ds.Rows(0)("RecordKoshinKbn") = TypeChangeCom.byte2str(pbyteData, 536, 1)
                            ds.Rows(0)("DMKbn") = TypeChangeCom.byte2str(pbyteData, 537, 1)
                            ds.Rows(0)("DMTime") = TypeChangeCom.byte2str(pbyteData, 538, 5)
                            ds.Rows(0)("DMGosaP") = TypeChangeCom.byte2str(pbyteData, 543, 4)
                            ds.Rows(0)("DMGosaM") = TypeChangeCom.byte2str(pbyteData, 547, 4)
                            ds.Rows(0)("DMJyuni") = TypeChangeCom.byte2str(pbyteData, 551, 2)
                            ds.Rows(0)("KyakushitsuKbn") = TypeChangeCom.byte2str(pbyteData, 553, 1)
                            ' Both breeding-horse column sets, 1 to 14, are emptied on every
                            ' insert or update. UpdateKettoInfo selects rows whose HanshokuNo1 or
                            ' HanshokuNo2 is empty or NULL, so this puts every written row back
                            ' into its work list.
                            For i As Integer = 1 To 14
                                ds.Rows(0)("HanshokuNo" & i.ToString) = ""
                                ds.Rows(0)("HanshokuBamei" & i.ToString) = ""
                            Next

                            ' An empty ZensoKishuCd likewise returns the row to UpdateZensoInfo's
                            ' selection, which recomputes both previous-run columns.
                            ds.Rows(0)("ZensoKishuCd") = ""
                            ds.Rows(0)("ZensoKaisaibi") = ""

                            ' One Update applies whichever command matches the row state:
                            ' InsertCommand for the added row, UpdateCommand for the modified one.
                            da.Update(ds)
                        End If
                    End Using
                End Using
            End Using
        Catch ex As Exception
            ' By the time the exception reaches here, the Using blocks have already disposed the
            ' table, adapter and connection.
            Throw ex
        End Try
    End Sub

    ''' <summary>
    ''' [0B12] 馬体重・馬体重増減の更新
    ''' </summary>
    Public Sub UpdateBataijyu(pbyteData As Byte())
        ' The record carries one race key in its header and up to 18 per-horse entries of 45 bytes
        ' each. Each entry is matched to its own UMA_RACE row and updated independently.
        Try
            Dim strKaisaibi As String
            Dim strKaijyoNo As String
            Dim strRaceNo As String
            Dim strUmaban As String

            strKaisaibi = TypeChangeCom.byte2str(pbyteData, 12, 8)
            strKaijyoNo = TypeChangeCom.byte2str(pbyteData, 20, 2)
            strRaceNo = TypeChangeCom.byte2str(pbyteData, 26, 2)

            ' One builder is cleared and reused for each entry; the query text is the same every
            ' time, and only the Umaban parameter changes.
            Dim strSqlSelect As New Text.StringBuilder("")

            ' A single connection serves all 18 lookups and updates.
            Using cn As SQLite.SQLiteConnection = DBManager.GetConnectDB()
                ' All 18 entry positions are always visited; the last read is entry 18's ZogenSa
                ' at 78 + 17 * 45 = 843, length 3.
                For i As Integer = 1 To 18
                    ' Entry i starts at 36 + (i - 1) * 45, so Umaban is read at 36 for entry 1, 81
                    ' for entry 2 and 801 for entry 18; "00" marks an unused entry, which is
                    ' skipped.
                    strUmaban = TypeChangeCom.byte2str(pbyteData, 36 + (i - 1) * 45, 2)
                    If strUmaban <> "00" Then
                        strSqlSelect.Clear()
                        strSqlSelect.Append("SELECT * FROM UMA_RACE WHERE Kaisaibi = @kaisaibi")
                        strSqlSelect.Append(" AND KaijyoNo = @kaijyoNo")
                        strSqlSelect.Append(" AND RaceNo = @raceNo")
                        strSqlSelect.Append(" AND Umaban = @umaban")

                        Using da As New SQLite.SQLiteDataAdapter(strSqlSelect.ToString, cn)
                            da.SelectCommand.Parameters.AddWithValue("@kaisaibi", strKaisaibi)
                            da.SelectCommand.Parameters.AddWithValue("@kaijyoNo", strKaijyoNo)
                            da.SelectCommand.Parameters.AddWithValue("@raceNo", strRaceNo)
                            da.SelectCommand.Parameters.AddWithValue("@umaban", strUmaban)
                            Using ds As New DataTable
                                da.Fill(ds)

                                ' Rows are only patched, never created, so a horse without a
                                ' UMA_RACE row is skipped and the rows must be loaded by
                                ' EntryUmaRace first.
                                If ds.Rows.Count = 1 Then
                                    ' A record with "0" at position 3 changes nothing here; unlike
                                    ' EntryUmaRace, it does not delete the row.
                                    If TypeChangeCom.byte2str(pbyteData, 3, 1) <> "0" Then
                                        If TypeChangeCom.byte2str(pbyteData, 4, 8) >= TypeChangeCom.DBNull2Str(ds.Rows(0)("MakeDate")) Then    '今回更新のレコードの作成日が新しい場合
                                            da.UpdateCommand = DBManager.GetSqlUpdateCmd(cn, DBManager.TABLE_UMA_RACE, DBManager.COL_UMA_RACE)
                                            ' Within entry i, the weight is at 74, the sign at 77
                                            ' and the difference at 78, each plus (i - 1) * 45;
                                            ' for entry 2 that gives 119, 122 and 123.
                                            ds.Rows(0)("BaTaijyu") = TypeChangeCom.byte2str(pbyteData, 74 + (i - 1) * 45, 3)
                                            ds.Rows(0)("ZogenFugo") = TypeChangeCom.byte2str(pbyteData, 77 + (i - 1) * 45, 1)
                                            ds.Rows(0)("ZogenSa") = TypeChangeCom.byte2str(pbyteData, 78 + (i - 1) * 45, 3)
                                            ' Advancing MakeDate means any later record older than
                                            ' this one, whether a weight record or an EntryUmaRace
                                            ' record, fails the >= test and cannot overwrite this
                                            ' row.
                                            ds.Rows(0)("MakeDate") = TypeChangeCom.byte2str(pbyteData, 4, 8)
                                            ' Each horse is written by its own Update, so an
                                            ' exception partway through leaves the earlier horses
                                            ' already updated.
                                            da.Update(ds)
                                        End If
                                    End If
                                End If
                            End Using
                        End Using
                    End If
                Next

            End Using
        Catch ex As Exception
            Throw ex
        End Try
    End Sub

    ''' <summary>
    ''' [0B30] 異常区分などの更新
    ''' </summary>
    Public Sub UpdateIjyoCd(pbyteData As Byte())
        ' Handles a single horse: the race key from the header plus the Umaban at position 36,
        ' looked up without KettoNo.
        Try
            Dim strKaisaibi As String
            Dim strKaijyoNo As String
            Dim strRaceNo As String
            Dim strUmaban As String

            strKaisaibi = TypeChangeCom.byte2str(pbyteData, 12, 8)
            strKaijyoNo = TypeChangeCom.byte2str(pbyteData, 20, 2)
            strRaceNo = TypeChangeCom.byte2str(pbyteData, 26, 2)
            strUmaban = TypeChangeCom.byte2str(pbyteData, 36, 2)

            Dim strSqlSelect As New Text.StringBuilder("")
            strSqlSelect.Append("SELECT * FROM UMA_RACE WHERE Kaisaibi = @kaisaibi")
            strSqlSelect.Append(" AND KaijyoNo = @kaijyoNo")
            strSqlSelect.Append(" AND RaceNo = @raceNo")
            strSqlSelect.Append(" AND Umaban = @umaban")

            Using cn As SQLite.SQLiteConnection = DBManager.GetConnectDB()
                Using da As New SQLite.SQLiteDataAdapter(strSqlSelect.ToString, cn)
                    da.SelectCommand.Parameters.AddWithValue("@kaisaibi", strKaisaibi)
                    da.SelectCommand.Parameters.AddWithValue("@kaijyoNo", strKaijyoNo)
                    da.SelectCommand.Parameters.AddWithValue("@raceNo", strRaceNo)
                    da.SelectCommand.Parameters.AddWithValue("@umaban", strUmaban)
                    Using ds As New DataTable
                        da.Fill(ds)
                        ' The row must already exist and match the key exactly once; otherwise the
                        ' record is ignored without error.
                        If ds.Rows.Count = 1 Then
                            If TypeChangeCom.byte2str(pbyteData, 3, 1) <> "0" Then
                                If TypeChangeCom.byte2str(pbyteData, 4, 8) >= TypeChangeCom.DBNull2Str(ds.Rows(0)("MakeDate")) Then    '今回更新のレコードの作成日が新しい場合
                                    da.UpdateCommand = DBManager.GetSqlUpdateCmd(cn, DBManager.TABLE_UMA_RACE, DBManager.COL_UMA_RACE)
                                    ' IjyoCd takes the single character at position 3, the same
                                    ' position the other methods test against "0".
                                    ds.Rows(0)("IjyoCd") = TypeChangeCom.byte2str(pbyteData, 3, 1)
                                    ' Stamping MakeDate makes this row refuse any later record,
                                    ' from any method here, whose MakeDate is older.
                                    ds.Rows(0)("MakeDate") = TypeChangeCom.byte2str(pbyteData, 4, 8)
                                    da.Update(ds)
                                End If
                            End If
                        End If
                    End Using
                End Using
            End Using
        Catch ex As Exception
            Throw ex
        End Try
    End Sub

    ''' <summary>
    ''' [0B13] DM情報の更新
    ''' </summary>
    Public Sub UpdateDM(pbyteData As Byte())
        ' Each of up to 18 entries of 15 bytes holds an Umaban, a 5-character DM time and two
        ' 4-character values. Each horse's rank among the entries is derived before its row is
        ' written.
        Try
            Dim strKaisaibi As String
            Dim strKaijyoNo As String
            Dim strRaceNo As String
            Dim strUmaban As String
            Dim intJyuni As Integer
            Dim k As Integer
            Dim strUmaban2 As String
            Dim strDMTime As String
            Dim strDMTime2 As String

            strKaisaibi = TypeChangeCom.byte2str(pbyteData, 12, 8)
            strKaijyoNo = TypeChangeCom.byte2str(pbyteData, 20, 2)
            strRaceNo = TypeChangeCom.byte2str(pbyteData, 26, 2)

            Dim strSqlSelect As New Text.StringBuilder("")
            Using cn As SQLite.SQLiteConnection = DBManager.GetConnectDB()
                For i As Integer = 1 To 18
                    ' Entry i starts at 32 + (i - 1) * 15. For entry 1, Umaban is at 32, the DM
                    ' time at 34, DMGosaP at 39 and DMGosaM at 43, and each later entry shifts all
                    ' of these by 15.
                    strUmaban = TypeChangeCom.byte2str(pbyteData, 32 + (i - 1) * 15, 2)
                    ' Unlike UpdateBataijyu, unused entries are recognised by a blank Umaban
                    ' rather than by "00".
                    If strUmaban.Trim <> "" Then
                        strSqlSelect.Clear()
                        strSqlSelect.Append("SELECT * FROM UMA_RACE WHERE Kaisaibi = @kaisaibi")
                        strSqlSelect.Append(" AND KaijyoNo = @kaijyoNo")
                        strSqlSelect.Append(" AND RaceNo = @raceNo")
                        strSqlSelect.Append(" AND Umaban = @umaban")

                        strDMTime = TypeChangeCom.byte2str(pbyteData, 34 + (i - 1) * 15, 5)
                        ' The rank is 1 plus the number of other non-blank entries with a smaller
                        ' DM time. With times "01234", "01198" and "01250" for entries 1 to 3,
                        ' entry 1 gets rank 2, entry 2 rank 1 and entry 3 rank 3, and equal times
                        ' share a rank.
                        intJyuni = 1
                        For k = 1 To 18
                            ' Skipping k = i keeps a horse from counting against its own time.
                            If k <> i Then
                                strUmaban2 = Trim(TypeChangeCom.byte2str(pbyteData, 32 + (k - 1) * 15, 2))
                                If strUmaban2 <> "" Then
                                    strDMTime2 = TypeChangeCom.byte2str(pbyteData, 34 + (k - 1) * 15, 5)
                                    ' Times are compared as strings, which follows numeric order
                                    ' for same-width digit strings such as these 5-character
                                    ' fields. The rank comes from the record alone, not from
                                    ' values already in the table.
                                    If strDMTime > strDMTime2 Then
                                        intJyuni = intJyuni + 1
                                    End If
                                End If
                            End If
                        Next

                        ' The rank is computed before the lookup, so the work is also done for
                        ' horses whose row is missing or whose update is refused.
                        Using da As New SQLite.SQLiteDataAdapter(strSqlSelect.ToString, cn)
                            da.SelectCommand.Parameters.AddWithValue("@kaisaibi", strKaisaibi)
                            da.SelectCommand.Parameters.AddWithValue("@kaijyoNo", strKaijyoNo)
                            da.SelectCommand.Parameters.AddWithValue("@raceNo", strRaceNo)
                            da.SelectCommand.Parameters.AddWithValue("@umaban", strUmaban)
                            Using ds As New DataTable
                                da.Fill(ds)
                                If ds.Rows.Count = 1 Then
                                    If TypeChangeCom.byte2str(pbyteData, 3, 1) <> "0" Then
                                        If TypeChangeCom.byte2str(pbyteData, 4, 8) >= TypeChangeCom.DBNull2Str(ds.Rows(0)("MakeDate")) Then    '今回更新のレコードの作成日が新しい場合
                                            da.UpdateCommand = DBManager.GetSqlUpdateCmd(cn, DBManager.TABLE_UMA_RACE, DBManager.COL_UMA_RACE)
                                            ' DMKbn stores the character at position 3, and
                                            ' DMJyuni is zero-padded to two characters, so rank 3
                                            ' is stored as "03".
                                            ds.Rows(0)("DMKbn") = TypeChangeCom.byte2str(pbyteData, 3, 1)
                                            ds.Rows(0)("DMTime") = strDMTime
                                            ds.Rows(0)("DMGosaP") = TypeChangeCom.byte2str(pbyteData, 39 + (i - 1) * 15, 4)
                                            ds.Rows(0)("DMGosaM") = TypeChangeCom.byte2str(pbyteData, 43 + (i - 1) * 15, 4)
                                            ds.Rows(0)("DMJyuni") = intJyuni.ToString.PadLeft(2, "0"c)
                                            da.Update(ds)
                                        End If
                                    End If
                                End If
                            End Using
                        End Using
                    End If
                Next
            End Using
        Catch ex As Exception
            Throw ex
        End Try
    End Sub

    ''' <summary>
    ''' UMAテーブルから血統情報を取得し、UMA_RACEの繁殖馬情報を更新します。
    ''' </summary>
    ''' <param name="pParent">親フォーム</param>
    Public Sub UpdateKettoInfo(ByRef pParent As Form)
        ' Runs on the calling UI thread. A borderless status form owned by pParent is shown, and
        ' Application.DoEvents after each label change lets it repaint while the loop below
        ' blocks.
        Try
            Using frmWork As New Form
                frmWork.StartPosition = FormStartPosition.CenterScreen
                frmWork.Height = 120
                frmWork.Width = 400
                frmWork.ShowIcon = True
                frmWork.ControlBox = False
                frmWork.ShowInTaskbar = False
                frmWork.BackColor = Color.Yellow
                frmWork.FormBorderStyle = FormBorderStyle.None
                Dim lblWork As New Label
                lblWork.Name = "lblMsg"
                lblWork.Text = ""
                lblWork.TextAlign = ContentAlignment.MiddleCenter
                lblWork.Location = New Point(20, 20)
                lblWork.AutoSize = True
                lblWork.TextAlign = ContentAlignment.MiddleLeft
                lblWork.Font = New Font("ＭＳ ゴシック", 11, FontStyle.Regular)
                lblWork.ForeColor = Color.Black
                lblWork.BackColor = Color.Yellow
                frmWork.Controls.Add(lblWork)
                ' Showing the form with an owner keeps it above pParent. It is modeless, and the
                ' Using block disposes it when the work ends or fails.
                frmWork.Show(pParent)
                lblWork.Text = "血統情報の整理中です・・・"
                Application.DoEvents()

                Dim stKaisaibi As String = ""
                Dim strKaijyoNo As String = ""
                Dim strRaceNo As String = ""
                Dim strKettoNo As String
                Dim strKetto3Info As String = ""
                ' The arrays have indexes 0 to 14, but only 1 to 14 are used, matching the
                ' HanshokuNo1 to HanshokuNo14 columns.
                Dim strHanshokuNos(14) As String
                Dim strHanshokuBameis(14) As String
                Dim byteWork() As Byte

                '文字列作成用ワーク
                Dim strWork1 As New Text.StringBuilder("")
                Dim strWork2 As New Text.StringBuilder("")
                Dim strWork3 As New Text.StringBuilder("")
                Dim strWork4 As New Text.StringBuilder("")

                'Update文の作成
                strWork4.Clear()
                ' The UPDATE text is built once, with a pair of parameters per index. For i = 2 it
                ' adds ",HanshokuNo2 = @hanshokuNo2,HanshokuBamei2 = @hanshokuBamei2", and the
                ' space used for i = 1 keeps a comma from following SET.
                strWork4.Append("UPDATE UMA_RACE SET")
                For i As Integer = 1 To 14
                    If i = 1 Then
                        strWork4.Append(" ")
                    Else
                        strWork4.Append(",")
                    End If
                    strWork4.Append("HanshokuNo" & i.ToString & " = @hanshokuNo" & i.ToString)
                    strWork4.Append(",HanshokuBamei" & i.ToString & " = @hanshokuBamei" & i.ToString)
                Next
                ' Rows are matched by race key and KettoNo rather than Umaban, because the
                ' selection below returns only those four columns.
                strWork4.Append(" WHERE Kaisaibi = @kaisaibi")
                strWork4.Append(" AND KaijyoNo = @kaijyoNo")
                strWork4.Append(" AND RaceNo = @raceNo")
                strWork4.Append(" AND KettoNo = @kettoNo")

                Using cn As SQLite.SQLiteConnection = DBManager.GetConnectDB()

                    strWork2.Clear()
                    strWork2.Append("SELECT Kaisaibi,KaijyoNo,RaceNo,KettoNo FROM UMA_RACE")
                    ' Candidates are rows where HanshokuNo1 or HanshokuNo2 is empty or NULL, which
                    ' includes every row EntryUmaRace has just written; the KaijyoNo range and
                    ' DataKbn filter narrow the set further.
                    strWork2.Append(" WHERE (HanshokuNo1 = '' OR HanshokuNo1 IS NULL OR HanshokuNo2 = '' OR HanshokuNo2 IS NULL)")
                    strWork2.Append(" AND KaijyoNo >= '01' AND KaijyoNo <= '10' AND DataKbn <> '9'")

                    Using da As New SQLite.SQLiteDataAdapter(strWork2.ToString, cn)
                        Using ds As New DataTable
                            da.Fill(ds)
                            ' The count is taken once and used as the total in the progress text.
                            Dim cntMax As Integer = ds.Rows.Count
                            For i As Integer = 0 To ds.Rows.Count - 1
                                stKaisaibi = TypeChangeCom.DBNull2Str(ds.Rows(i)("Kaisaibi"))
                                strKaijyoNo = TypeChangeCom.DBNull2Str(ds.Rows(i)("KaijyoNo"))
                                strRaceNo = TypeChangeCom.DBNull2Str(ds.Rows(i)("RaceNo"))
                                strKettoNo = TypeChangeCom.DBNull2Str(ds.Rows(i)("KettoNo"))

                                'レコード更新中メッセージの表示
                                strWork1.Clear()
                                strWork1.Append("血統情報の整理中です・・・")
                                strWork1.Append(vbNewLine)
                                strWork1.Append(vbNewLine)
                                strWork1.Append("開催日:")
                                ' Kaisaibi is shown split 4/2/2 with slashes; Mid returns shorter
                                ' pieces rather than failing if the value is shorter than 8
                                ' characters.
                                strWork1.Append(Mid(stKaisaibi, 1, 4))
                                strWork1.Append("/")
                                strWork1.Append(Mid(stKaisaibi, 5, 2))
                                strWork1.Append("/")
                                strWork1.Append(Mid(stKaisaibi, 7, 2))
                                strWork1.Append(":")
                                strWork1.Append(KeibaInfo.GetKaijyoName(strKaijyoNo))
                                strWork1.Append(":")
                                strWork1.Append(strRaceNo)
                                strWork1.Append("R")
                                strWork1.Append(vbNewLine)
                                strWork1.Append("血統登録番号:")
                                strWork1.Append(strKettoNo)
                                strWork1.Append(vbNewLine)
                                strWork1.Append(String.Format("({0} 件目／{1} 処理中)", i + 1, cntMax))
                                lblWork.Text = strWork1.ToString
                                Application.DoEvents()

                                '血統情報の退避
                                strWork3.Clear()
                                strWork3.Append("SELECT Ketto3Info FROM UMA WHERE KettoNo = @kettoNo")

                                ' The holders are reset for every row so that a horse missing from
                                ' UMA does not inherit the previous horse's values.
                                strKetto3Info = ""
                                For j As Integer = 1 To 14
                                    strHanshokuNos(j) = ""
                                    strHanshokuBameis(j) = ""
                                Next
                                Using da2 As SQLite.SQLiteDataAdapter = New SQLite.SQLiteDataAdapter(strWork3.ToString, cn)
                                    da2.SelectCommand.Parameters.AddWithValue("@kettoNo", strKettoNo)
                                    Using ds2 As DataTable = New DataTable
                                        da2.Fill(ds2)
                                        ' Only a single UMA row for the KettoNo is used. With
                                        ' none, strKetto3Info stays empty and the update below is
                                        ' skipped.
                                        If ds2.Rows.Count = 1 Then
                                            strKetto3Info = TypeChangeCom.DBNull2Str(ds2.Rows(0)("Ketto3Info"))
                                            ' Ketto3Info is converted back into Shift-JIS bytes so
                                            ' that the fixed byte offsets below apply.
                                            byteWork = System.Text.Encoding.GetEncoding("shift-jis").GetBytes(strKetto3Info)
                                            For j As Integer = 1 To 14
                                                ' Block j is 46 bytes: a 10-byte number at 46 * (j -
                                                ' 1) + 1 and a trimmed 36-byte name 10 bytes later.
                                                ' Block 2 reads from 47 and 57, and block 14 from
                                                ' 599 and 609.
                                                strHanshokuNos(j) = TypeChangeCom.byte2str(byteWork, (46 * (j - 1)) + 1, 10)
                                                strHanshokuBameis(j) = TypeChangeCom.byte2str(byteWork, (46 * (j - 1)) + 11, 36).Trim
                                            Next
                                        End If
                                    End Using
                                End Using

                                ' A row whose UMA entry is missing or empty keeps its empty
                                ' columns and is selected again on the next run.
                                If strKetto3Info <> "" Then
                                    ' A new command per row keeps parameter names from piling up
                                    ' in one collection across iterations.
                                    Using cmd As New SQLite.SQLiteCommand(strWork4.ToString, cn)
                                        For k As Integer = 1 To 14
                                            cmd.Parameters.AddWithValue("@hanshokuNo" & k.ToString, strHanshokuNos(k))
                                            cmd.Parameters.AddWithValue("@hanshokuBamei" & k.ToString, strHanshokuBameis(k))
                                        Next
                                        cmd.Parameters.AddWithValue("@kaisaibi", stKaisaibi)
                                        cmd.Parameters.AddWithValue("@kaijyoNo", strKaijyoNo)
                                        cmd.Parameters.AddWithValue("@raceNo", strRaceNo)
                                        cmd.Parameters.AddWithValue("@kettoNo", strKettoNo)
                                        Dim rowsAffected As Integer = cmd.ExecuteNonQuery()
                                        ' Whenever no row matched, a modal warning halts the loop
                                        ' until it is dismissed.
                                        If rowsAffected = 0 Then
                                            MessageBox.Show("更新対象のレコードが見つかりませんでした。", "警告", MessageBoxButtons.OK, MessageBoxIcon.Warning)
                                        End If
                                    End Using
                                End If

                            Next
                        End Using
                    End Using
                End Using
            End Using
        Catch ex As Exception
            Throw ex
        End Try
    End Sub

    ''' <summary>
    ''' 各馬の前走情報の整理を行います。
    ''' </summary>
    ''' <param name="pParent">親フォーム</param>
    Public Sub UpdateZensoInfo(ByRef pParent As Form)
        ' Follows the same status-form pattern as UpdateKettoInfo. It fills ZensoKishuCd and
        ' ZensoKaisaibi with the KishuCd and Kaisaibi of each horse's most recent earlier run.
        Try
            Using frmWork As New Form
                frmWork.StartPosition = FormStartPosition.CenterScreen
                frmWork.Height = 120
                frmWork.Width = 400
                frmWork.ShowIcon = True
                frmWork.ControlBox = False
                frmWork.ShowInTaskbar = False
                frmWork.BackColor = Color.Yellow
                frmWork.FormBorderStyle = FormBorderStyle.None
                Dim lblWork As New Label
                lblWork.Name = "lblMsg"
                lblWork.Text = ""
                lblWork.TextAlign = ContentAlignment.MiddleCenter
                lblWork.Location = New Point(20, 20)
                lblWork.AutoSize = True
                lblWork.TextAlign = ContentAlignment.MiddleLeft
                lblWork.Font = New Font("ＭＳ ゴシック", 11, FontStyle.Regular)
                lblWork.ForeColor = Color.Black
                lblWork.BackColor = Color.Yellow
                frmWork.Controls.Add(lblWork)
                frmWork.Show(pParent)
                lblWork.Text = "前走情報の整理中です・・・"
                Application.DoEvents()

                '文字列作成用ワーク
                Dim strWork1 As New Text.StringBuilder("")
                Dim strWork2 As New Text.StringBuilder("")
                Dim strWork3 As New Text.StringBuilder("")
                Dim strWork4 As New Text.StringBuilder("")

                Dim strKaisaibi As String = ""
                Dim strKaijyoNo As String = ""
                Dim strRaceNo As String = ""
                Dim strKettoNo As String = ""
                Dim strZensoKishuCd As String = ""
                Dim strZensoKaisaibi As String = ""

                Using cn As SQLite.SQLiteConnection = DBManager.GetConnectDB()

                    '対象レコードの基本情報を取得します。
                    strWork2.Clear()
                    ' The inner join with RACE limits the work to rows whose race also exists
                    ' there. Candidates are rows with an empty or NULL ZensoKishuCd, processed in
                    ' ascending Kaisaibi order.
                    strWork2.Append("SELECT U.Kaisaibi,U.KaijyoNo,U.RaceNo,U.KettoNo")
                    strWork2.Append(" From UMA_RACE U INNER JOIN RACE R ON ")
                    strWork2.Append("U.Kaisaibi = R.Kaisaibi AND U.KaijyoNo = R.KaijyoNo AND U.RaceNo = R.RaceNo")
                    strWork2.Append(" WHERE ")
                    strWork2.Append("(ZensoKishuCd = '' OR ZensoKishuCd IS NULL)")
                    strWork2.Append(" AND U.KaijyoNo >= '01' AND U.KaijyoNo <= '10' AND U.DataKbn <> '9'")
                    strWork2.Append(" ORDER BY U.Kaisaibi ASC")

                    Using da As New SQLite.SQLiteDataAdapter(strWork2.ToString, cn)
                        Using ds As New DataTable
                            da.Fill(ds)
                            Dim cntMax As Integer = ds.Rows.Count
                            ' The loop walks the already filled DataTable, so the updates below do
                            ' not change which rows this run visits.
                            For i As Integer = 0 To ds.Rows.Count - 1
                                strKaisaibi = TypeChangeCom.DBNull2Str(ds.Rows(i)("Kaisaibi"))
                                strKaijyoNo = TypeChangeCom.DBNull2Str(ds.Rows(i)("KaijyoNo"))
                                strRaceNo = TypeChangeCom.DBNull2Str(ds.Rows(i)("RaceNo"))
                                strKettoNo = TypeChangeCom.DBNull2Str(ds.Rows(i)("KettoNo"))

                                'レコード更新中メッセージの表示
                                strWork1.Clear()
                                strWork1.Append("前走情報の整理中です・・・")
                                strWork1.Append(vbNewLine)
                                strWork1.Append(vbNewLine)
                                strWork1.Append("開催日:")
                                strWork1.Append(Mid(strKaisaibi, 1, 4))
                                strWork1.Append("/")
                                strWork1.Append(Mid(strKaisaibi, 5, 2))
                                strWork1.Append("/")
                                strWork1.Append(Mid(strKaisaibi, 7, 2))
                                strWork1.Append(":")
                                strWork1.Append(KeibaInfo.GetKaijyoName(strKaijyoNo))
                                strWork1.Append(":")
                                strWork1.Append(strRaceNo)
                                strWork1.Append("R")
                                strWork1.Append(vbNewLine)
                                strWork1.Append("血統登録番号:")
                                strWork1.Append(strKettoNo)
                                strWork1.Append(vbNewLine)
                                strWork1.Append(String.Format("({0} 件目／{1} 処理中)", i + 1, cntMax))
                                lblWork.Text = strWork1.ToString
                                Application.DoEvents()

                                '前走情報の取得
                                strWork3.Clear()
                                ' The previous run is the latest row of the same KettoNo with a
                                ' strictly earlier Kaisaibi, so another row on the same day is
                                ' never taken. The DataKbn and KaijyoNo filters match those of the
                                ' outer query.
                                strWork3.Append("SELECT KishuCd,Kaisaibi FROM UMA_RACE")
                                strWork3.Append(" WHERE DataKbn <> '9'")
                                strWork3.Append(" AND KettoNo = @kettoNo")
                                strWork3.Append(" AND Kaisaibi < @kaisaibi")
                                strWork3.Append(" AND KaijyoNo >= '01' AND KaijyoNo <= '10'")
                                strWork3.Append(" ORDER BY Kaisaibi DESC LIMIT 1")

                                Using da2 As SQLite.SQLiteDataAdapter = New SQLite.SQLiteDataAdapter(strWork3.ToString, cn)
                                    da2.SelectCommand.Parameters.AddWithValue("@kettoNo", strKettoNo)
                                    da2.SelectCommand.Parameters.AddWithValue("@kaisaibi", strKaisaibi)
                                    Using ds2 As DataTable = New DataTable
                                        da2.Fill(ds2)
                                        If ds2.Rows.Count = 1 Then
                                            strZensoKishuCd = TypeChangeCom.DBNull2Str(ds2.Rows(0)("KishuCd"))
                                            strZensoKaisaibi = TypeChangeCom.DBNull2Str(ds2.Rows(0)("Kaisaibi"))
                                        Else
                                            ' With no earlier run, zero-filled values are stored
                                            ' instead of empty ones, so the row no longer matches
                                            ' the empty-or-NULL selection and is not reprocessed
                                            ' on every run.
                                            strZensoKishuCd = "00000"
                                            strZensoKaisaibi = "00000000"
                                        End If
                                    End Using
                                End Using

                                '前走情報の更新
                                strWork4.Clear()
                                strWork4.Append("UPDATE UMA_RACE SET")
                                strWork4.Append(" ZensoKishuCd = @zensoKishuCd")
                                strWork4.Append(",ZensoKaisaibi = @zensoKaisaibi")
                                strWork4.Append(" WHERE Kaisaibi = @kaisaibi")
                                strWork4.Append(" AND KaijyoNo = @kaijyoNo")
                                strWork4.Append(" AND RaceNo = @raceNo")
                                strWork4.Append(" AND KettoNo = @kettoNo")

                                ' CreateCommand ties the update to the same connection the outer
                                ' adapter used, and since the outer rows are already in the
                                ' DataTable, writing while iterating is fine.
                                Using cmd As SQLite.SQLiteCommand = cn.CreateCommand
                                    cmd.CommandText = strWork4.ToString
                                    cmd.Parameters.AddWithValue("@zensoKishuCd", strZensoKishuCd)
                                    cmd.Parameters.AddWithValue("@zensoKaisaibi", strZensoKaisaibi)
                                    cmd.Parameters.AddWithValue("@kaisaibi", strKaisaibi)
                                    cmd.Parameters.AddWithValue("@kaijyoNo", strKaijyoNo)
                                    cmd.Parameters.AddWithValue("@raceNo", strRaceNo)
                                    cmd.Parameters.AddWithValue("@kettoNo", strKettoNo)
                                    ' Matching uses race key and KettoNo, and only a zero count is
                                    ' treated specially; any non-zero count passes silently.
                                    Dim rowsAffected As Integer = cmd.ExecuteNonQuery()
                                    If rowsAffected = 0 Then
                                        MessageBox.Show("更新対象のレコードが見つかりませんでした。", "警告", MessageBoxButtons.OK, MessageBoxIcon.Warning)
                                    End If
                                End Using

                            Next
                        End Using
                    End Using
                End Using
            End Using
        Catch ex As Exception
            Throw ex
        End Try
    End Sub

End Class
