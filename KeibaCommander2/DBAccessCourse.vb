''' <summary>
''' Registers one course record in the COURSE table, keyed by venue code, distance, track code and
''' KaishuDate. EntryData searches for the key and deletes the row when DataKbn is "0". Otherwise it
''' updates an existing row when its MakeDate is not newer than the incoming one, or inserts a new
''' row. Apart from the key, only DataKbn and MakeDate are written. DBManager provides the
''' connection and per-action commands, and failures go to ExceptionProcess.
''' </summary>
Public Class DBAccessCourse
    Public Sub New()
    End Sub
    Public Sub EntryData(ByVal pbyteData() As Byte)
        Try
            ' KaishuDate is part of the key, so each distinct value for the same venue, distance
            ' and track makes a separate row.
            Dim kaijyoNo As String = TypeChangeCom.byte2str(pbyteData, 12, 2)            '開催場所コード
            Dim Kyori As String = TypeChangeCom.byte2str(pbyteData, 14, 4)               '距離
            Dim TrackCd As String = TypeChangeCom.byte2str(pbyteData, 18, 2)             '芝ダート直線区分
            Dim KaishuDate As String = TypeChangeCom.byte2str(pbyteData, 20, 8)          '改修施行日時

            '登録データのレコードが存在するか確認する
            Dim sql As New Text.StringBuilder("")
            sql.Append("SELECT * FROM COURSE WHERE KaijyoNo = @KaijyoNo")
            sql.Append(" AND Kyori = @Kyori")
            sql.Append(" AND TrackCd = @TrackCd")
            sql.Append(" AND KaishuDate = @KaishuDate")
            Dim updflg As Integer = 0
            Using dbcon As SQLite.SQLiteConnection = DBManager.GetConnectDB()
                Using da As New SQLite.SQLiteDataAdapter(sql.ToString, dbcon)
                    da.SelectCommand.Parameters.AddWithValue("@KaijyoNo", kaijyoNo)
                    da.SelectCommand.Parameters.AddWithValue("@Kyori", Kyori)
                    da.SelectCommand.Parameters.AddWithValue("@TrackCd", TrackCd)
                    da.SelectCommand.Parameters.AddWithValue("@KaishuDate", KaishuDate)
                    Using dt As New DataTable
                        da.Fill(dt)
                        ' A single match goes to delete or update. Any other count goes to insert.
                        If dt.Rows.Count = 1 Then
                            '削除区分がオンの場合、レコード削除をする
                            If TypeChangeCom.byte2str(pbyteData, 3, 1) = "0" Then
                                da.DeleteCommand = DBManager.GetSqlDeleteCommand(dbcon, DBManager.TABLE_COURSE, DBManager.COL_COURSE)
                                dt.Rows(0).Delete()
                                da.Update(dt)
                            Else
                                'テーブルに登録された日付が同じかより新しい場合はUPDATEする
                                If Not TypeChangeCom.byte2str(pbyteData, 4, 8) < TypeChangeCom.DBNull2Str(dt.Rows(0)("MakeDate")) Then
                                    da.UpdateCommand = DBManager.GetSqlUpdateCmd(dbcon, DBManager.TABLE_COURSE, DBManager.COL_COURSE)
                                    updflg = 1
                                End If
                            End If
                        Else
                            '取消しデータではない場合はInsert
                            If TypeChangeCom.byte2str(pbyteData, 3, 1) <> "0" Then
                                da.InsertCommand = DBManager.GetSqlInsertCmd(dbcon, DBManager.TABLE_COURSE, DBManager.COL_COURSE)
                                ' This adds a row in Added state so that Update issues the
                                ' InsertCommand. The four key columns are filled directly because
                                ' the later block does not set them.
                                dt.Rows.Add()
                                dt.Rows(0)("KaijyoNo") = kaijyoNo
                                dt.Rows(0)("Kyori") = Kyori
                                dt.Rows(0)("TrackCd") = TrackCd
                                dt.Rows(0)("KaishuDate") = KaishuDate
                                updflg = 1
                            End If
                        End If
                        ' On update only DataKbn and MakeDate change, so an update just refreshes
                        ' those two columns.
                        If updflg = 1 Then
                            dt.Rows(0)("DataKbn") = TypeChangeCom.byte2str(pbyteData, 3, 1)
                            dt.Rows(0)("MakeDate") = TypeChangeCom.byte2str(pbyteData, 4, 8)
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
