''' <summary>
''' Stores one wood-chip course training record into the WOOD_CHOKYO table, keyed by trecen
''' division, training date, time and pedigree number. EntryData selects the matching row and picks
''' a path. A DataKbn of "0" deletes an existing row. Other values update that row when the incoming
''' MakeDate is not older, or insert a new row when none matched. The chosen path's command comes
''' from DBManager and is assigned to the adapter before the single Update call that saves the
''' table. Exceptions are handed to ExceptionProcess.
''' </summary>
Public Class DBAccessChokyoWood
    Public Sub New()
    End Sub
    Public Sub EntryData(ByVal pbyteData() As Byte)
        Try
            ' Positions 12, 13, 21 and 25 hold the key fields, with lengths 1, 8, 4 and 10. Their
            ' values are used both to search and, on insert, to fill the new row.
            Dim Trecen As String = TypeChangeCom.byte2str(pbyteData, 12, 1)
            Dim ChokyoYmd As String = TypeChangeCom.byte2str(pbyteData, 13, 8)
            Dim ChokyoHHMM As String = TypeChangeCom.byte2str(pbyteData, 21, 4)
            Dim KettoNo As String = TypeChangeCom.byte2str(pbyteData, 25, 10)
            '対象レコードが存在するか確認する
            Dim sql As New Text.StringBuilder("")
            sql.Append("SELECT * FROM WOOD_CHOKYO WHERE TrecenKbn = @TrecenKbn")
            sql.Append(" AND ChokyoYYYYMMDD = @ChokyoYYYYMMDD")
            sql.Append(" AND ChokyoHHMM = @ChokyoHHMM")
            sql.Append(" AND KettoNo = @KettoNo")
            ' updflg is raised by the update and insert branches only. The delete branch saves on
            ' its own and leaves updflg at 0.
            Dim updflg As Integer = 0
            Using dbcon As SQLite.SQLiteConnection = DBManager.GetConnectDB()
                Using da As New SQLite.SQLiteDataAdapter(sql.ToString, dbcon)
                    da.SelectCommand.Parameters.AddWithValue("@TrecenKbn", Trecen)
                    da.SelectCommand.Parameters.AddWithValue("@ChokyoYYYYMMDD", ChokyoYmd)
                    da.SelectCommand.Parameters.AddWithValue("@ChokyoHHMM", ChokyoHHMM)
                    da.SelectCommand.Parameters.AddWithValue("@KettoNo", KettoNo)
                    Using dt As New DataTable
                        da.Fill(dt)
                        ' Only an exact single match counts as existing. Any other row count takes
                        ' the insert branch.
                        If dt.Rows.Count = 1 Then
                            '削除区分がオンの場合、レコード削除をする
                            If TypeChangeCom.byte2str(pbyteData, 3, 1) = "0" Then
                                ' The DeleteCommand has to be on the adapter before Update, or the
                                ' row marked deleted cannot be sent to the database.
                                da.DeleteCommand = DBManager.GetSqlDeleteCommand(dbcon, DBManager.TABLE_WOOD_CHOKYO, DBManager.COL_WOOD_CHOKYO)
                                dt.Rows(0).Delete()
                                da.Update(dt)
                            Else
                                'テーブルに登録された日付が同じかより新しい場合はUPDATEする
                                If Not TypeChangeCom.byte2str(pbyteData, 4, 8) < TypeChangeCom.DBNull2Str(dt.Rows(0)("MakeDate")) Then
                                    da.UpdateCommand = DBManager.GetSqlUpdateCmd(dbcon, DBManager.TABLE_WOOD_CHOKYO, DBManager.COL_WOOD_CHOKYO)
                                    updflg = 1
                                End If
                            End If
                        Else
                            '取消しデータではない場合はInsert
                            If TypeChangeCom.byte2str(pbyteData, 3, 1) <> "0" Then
                                da.InsertCommand = DBManager.GetSqlInsertCmd(dbcon, DBManager.TABLE_WOOD_CHOKYO, DBManager.COL_WOOD_CHOKYO)
                                ' The new row is Added, so Update uses the InsertCommand. The key
                                ' columns are filled here because the shared block below sets only
                                ' non-key columns.
                                dt.Rows.Add()
                                dt.Rows(0)("TrecenKbn") = Trecen
                                dt.Rows(0)("ChokyoYYYYMMDD") = ChokyoYmd
                                dt.Rows(0)("ChokyoHHMM") = ChokyoHHMM
                                dt.Rows(0)("KettoNo") = KettoNo
                                updflg = 1
                            End If
                        End If
                        ' Both the insert and update paths run this block. On update, the same
                        ' assignments mark the existing row Modified.
                        If updflg = 1 Then
                            dt.Rows(0)("DataKbn") = TypeChangeCom.byte2str(pbyteData, 3, 1)
                            dt.Rows(0)("MakeDate") = TypeChangeCom.byte2str(pbyteData, 4, 8)
                            ' Corse, BabaMawari and Yobi take one character each at positions 35
                            ' to 37, so the timing fields start at 38.
                            dt.Rows(0)("Corse") = TypeChangeCom.byte2str(pbyteData, 35, 1)
                            dt.Rows(0)("BabaMawari") = TypeChangeCom.byte2str(pbyteData, 36, 1)
                            dt.Rows(0)("Yobi") = TypeChangeCom.byte2str(pbyteData, 37, 1)
                            ' The timings go from 2000 down to 200 as pairs of a 4-character
                            ' cumulative time and a 3-character lap. Each pair advances the
                            ' position by 7: 38, 45, 52 and so on to 94, and the last lap sits at
                            ' 101.
                            dt.Rows(0)("Time0_2000") = TypeChangeCom.byte2str(pbyteData, 38, 4)
                            dt.Rows(0)("LapTime1800_2000") = TypeChangeCom.byte2str(pbyteData, 42, 3)
                            dt.Rows(0)("Time0_1800") = TypeChangeCom.byte2str(pbyteData, 45, 4)
                            dt.Rows(0)("LapTime1600_1800") = TypeChangeCom.byte2str(pbyteData, 49, 3)
                            dt.Rows(0)("Time0_1600") = TypeChangeCom.byte2str(pbyteData, 52, 4)
                            dt.Rows(0)("LapTime1400_1600") = TypeChangeCom.byte2str(pbyteData, 56, 3)
                            dt.Rows(0)("Time0_1400") = TypeChangeCom.byte2str(pbyteData, 59, 4)
                            dt.Rows(0)("LapTime1200_1400") = TypeChangeCom.byte2str(pbyteData, 63, 3)
                            dt.Rows(0)("Time0_1200") = TypeChangeCom.byte2str(pbyteData, 66, 4)
                            dt.Rows(0)("LapTime1000_1200") = TypeChangeCom.byte2str(pbyteData, 70, 3)
                            dt.Rows(0)("Time0_1000") = TypeChangeCom.byte2str(pbyteData, 73, 4)
                            dt.Rows(0)("LapTime800_1000") = TypeChangeCom.byte2str(pbyteData, 77, 3)
                            dt.Rows(0)("Time0_800") = TypeChangeCom.byte2str(pbyteData, 80, 4)
                            dt.Rows(0)("LapTime600_800") = TypeChangeCom.byte2str(pbyteData, 84, 3)
                            dt.Rows(0)("Time0_600") = TypeChangeCom.byte2str(pbyteData, 87, 4)
                            dt.Rows(0)("LapTime400_600") = TypeChangeCom.byte2str(pbyteData, 91, 3)
                            dt.Rows(0)("Time0_400") = TypeChangeCom.byte2str(pbyteData, 94, 4)
                            dt.Rows(0)("LapTime200_400") = TypeChangeCom.byte2str(pbyteData, 98, 3)
                            dt.Rows(0)("LapTime0_200") = TypeChangeCom.byte2str(pbyteData, 101, 3)
                            da.Update(dt)
                        End If
                    End Using
                End Using
            End Using
        Catch ex As Exception
            ExceptionProcess(ex)
        End Try
    End Sub
End Class
