''' <summary>
''' Stores one Hanro training record into the HANRO_CHOKYO table. The record is a fixed-layout byte
''' array, and its key is the trecen division, training date, training time and pedigree number.
''' EntryData first looks up the matching row with a parameterised SELECT. It then deletes, updates
''' or inserts, depending on the DataKbn character and on how the MakeDate values compare, and
''' writes the change back through the same SQLiteDataAdapter. DBManager supplies the connection and
''' the delete, update and insert commands. Errors go to ExceptionProcess rather than to the caller.
''' </summary>
Public Class DBAccessChokyoHanro
    Public Sub New()
    End Sub
    Public Sub EntryData(ByVal pbyteData() As Byte)
        Try
            ' The four key fields come from fixed positions and lengths in pbyteData. They feed
            ' the SELECT parameters and, on insert, the new row's key columns.
            Dim Trecen As String = TypeChangeCom.byte2str(pbyteData, 12, 1)
            Dim ChokyoYmd As String = TypeChangeCom.byte2str(pbyteData, 13, 8)
            Dim ChokyoHHMM As String = TypeChangeCom.byte2str(pbyteData, 21, 4)
            Dim KettoNo As String = TypeChangeCom.byte2str(pbyteData, 25, 10)
            '対象レコードが存在するか確認する
            Dim sql As New Text.StringBuilder("")
            sql.Append("SELECT * FROM HANRO_CHOKYO WHERE TrecenKbn = @TrecenKbn")
            sql.Append(" AND ChokyoYYYYMMDD = @ChokyoYYYYMMDD")
            sql.Append(" AND ChokyoHHMM = @ChokyoHHMM")
            sql.Append(" AND KettoNo = @KettoNo")
            ' updflg becomes 1 only on the update and insert paths. It gates the shared block
            ' below that fills the data columns and saves.
            Dim updflg As Integer = 0
            Using dbcon As SQLite.SQLiteConnection = DBManager.GetConnectDB()
                Using da As New SQLite.SQLiteDataAdapter(sql.ToString, dbcon)
                    da.SelectCommand.Parameters.AddWithValue("@TrecenKbn", Trecen)
                    da.SelectCommand.Parameters.AddWithValue("@ChokyoYYYYMMDD", ChokyoYmd)
                    da.SelectCommand.Parameters.AddWithValue("@ChokyoHHMM", ChokyoHHMM)
                    da.SelectCommand.Parameters.AddWithValue("@KettoNo", KettoNo)
                    Using dt As New DataTable
                        da.Fill(dt)
                        ' With one matching row, DataKbn "0" deletes it and any other value may
                        ' update it. Otherwise control goes to the insert path.
                        If dt.Rows.Count = 1 Then
                            '削除区分がオンの場合、レコード削除をする
                            If TypeChangeCom.byte2str(pbyteData, 3, 1) = "0" Then
                                ' The DeleteCommand must be assigned before Update, because the
                                ' adapter runs it for the row that Delete marks as deleted.
                                da.DeleteCommand = DBManager.GetSqlDeleteCommand(dbcon, DBManager.TABLE_HANRO_CHOKYO, DBManager.COL_HANRO_CHOKYO)
                                dt.Rows(0).Delete()
                                da.Update(dt)
                            Else
                                'テーブルに登録された日付が同じかより新しい場合はUPDATEする
                                If Not TypeChangeCom.byte2str(pbyteData, 4, 8) < TypeChangeCom.DBNull2Str(dt.Rows(0)("MakeDate")) Then
                                    da.UpdateCommand = DBManager.GetSqlUpdateCmd(dbcon, DBManager.TABLE_HANRO_CHOKYO, DBManager.COL_HANRO_CHOKYO)
                                    updflg = 1
                                End If
                            End If
                        Else
                            '取消しデータではない場合はInsert
                            If TypeChangeCom.byte2str(pbyteData, 3, 1) <> "0" Then
                                da.InsertCommand = DBManager.GetSqlInsertCmd(dbcon, DBManager.TABLE_HANRO_CHOKYO, DBManager.COL_HANRO_CHOKYO)
                                ' Rows.Add() appends a row in Added state to the empty table, so
                                ' the later Update sends it through the InsertCommand.
                                dt.Rows.Add()
                                dt.Rows(0)("TrecenKbn") = Trecen
                                dt.Rows(0)("ChokyoYYYYMMDD") = ChokyoYmd
                                dt.Rows(0)("ChokyoHHMM") = ChokyoHHMM
                                dt.Rows(0)("KettoNo") = KettoNo
                                updflg = 1
                            End If
                        End If
                        ' Both update and insert use this block. On update, overwriting the
                        ' existing row's columns marks it Modified, so Update runs the
                        ' UpdateCommand.
                        If updflg = 1 Then
                            dt.Rows(0)("DataKbn") = TypeChangeCom.byte2str(pbyteData, 3, 1)
                            dt.Rows(0)("MakeDate") = TypeChangeCom.byte2str(pbyteData, 4, 8)
                            ' Timings are stored as the raw text from the record: cumulative times
                            ' are 4 characters and lap times are 3.
                            dt.Rows(0)("Time0_800") = TypeChangeCom.byte2str(pbyteData, 35, 4)
                            dt.Rows(0)("LapTime600_800") = TypeChangeCom.byte2str(pbyteData, 39, 3)
                            dt.Rows(0)("Time0_600") = TypeChangeCom.byte2str(pbyteData, 42, 4)
                            dt.Rows(0)("LapTime400_600") = TypeChangeCom.byte2str(pbyteData, 46, 3)
                            dt.Rows(0)("Time0_400") = TypeChangeCom.byte2str(pbyteData, 49, 4)
                            dt.Rows(0)("LapTime200_400") = TypeChangeCom.byte2str(pbyteData, 53, 3)
                            dt.Rows(0)("LapTime0_200") = TypeChangeCom.byte2str(pbyteData, 56, 3)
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
