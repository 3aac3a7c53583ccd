' Reads a fixed-layout record from a byte array and upserts its contents into the SQLite tables
' TENKO and BABA, keyed by Kaisaibi, KaijyoNo and Happyommddjjff. The character at position 34
' chooses the targets: "1" writes both tables, "2" only TENKO, "3" only BABA, and any other value
' writes neither. Each table pass opens its own connection and fills a DataTable with the matching
' row. It then deletes, updates or inserts that row through commands from DBManager and sends the
' change with the adapter's Update. A failure in the BABA pass leaves an already written TENKO
' change in place.
Imports System.Data.SQLite
Imports System.Text
Public Class DBAccessWeather
    Public Sub EntryWeather(ByVal pbyteData As Byte())
        Try
            ' Each byte2str call takes a start position and a length; here positions 12 (8 long),
            ' 20 (2) and 26 (8) give the three key values used by both table passes.
            Dim strKaisaibi As String = TypeChangeCom.byte2str(pbyteData, 12, 8)
            Dim strKaijyoNo As String = TypeChangeCom.byte2str(pbyteData, 20, 2)
            Dim strHappyoMd As String = TypeChangeCom.byte2str(pbyteData, 26, 8)
            Dim strTenkoKbn As String = TypeChangeCom.byte2str(pbyteData, 34, 1)
            Dim sql As New StringBuilder("")
            ' A value of 1 means a row has been staged, so the shared field assignments and Update
            ' further down must run.
            Dim updFlg As Integer = 0

            ' For example, a value of "3" skips this block and runs only the BABA block below.
            If strTenkoKbn = "1" OrElse strTenkoKbn = "2" Then
                sql.Clear()
                sql.Append("SELECT * FROM TENKO WHERE Kaisaibi=@Kaisaibi")
                sql.Append(" AND KaijyoNo=@KaijyoNo")
                sql.Append(" AND Happyommddjjff=@Happyommddjjff")
                updFlg = 0
                Using dbConnection As SQLiteConnection = DBManager.GetConnectDB()
                    Using sdAdapter As New SQLiteDataAdapter(sql.ToString, dbConnection)
                        sdAdapter.SelectCommand.Parameters.AddWithValue("@Kaisaibi", strKaisaibi)
                        sdAdapter.SelectCommand.Parameters.AddWithValue("@KaijyoNo", strKaijyoNo)
                        sdAdapter.SelectCommand.Parameters.AddWithValue("@Happyommddjjff", strHappyoMd)
                        Using dtTable As New DataTable
                            sdAdapter.Fill(dtTable)
                            ' Only exactly one matching row counts as an existing record; any
                            ' other count takes the new-record branch.
                            If dtTable.Rows.Count = 1 Then '継続
                                ' A "0" at position 3 means delete; Delete only marks the row, and
                                ' Update then runs the DeleteCommand against the database.
                                If TypeChangeCom.byte2str(pbyteData, 3, 1) = "0" Then '削除
                                    sdAdapter.DeleteCommand = DBManager.GetSqlDeleteCommand(dbConnection, DBManager.TABLE_TENKO, DBManager.COL_TENKO)
                                    dtTable.Rows(0).Delete()
                                    sdAdapter.Update(dtTable)
                                Else
                                    ' Compares the 8-character value at position 4 with the stored
                                    ' MakeDate as strings, so an equal value also rewrites the row
                                    ' and an older one is ignored. This works as an age check only
                                    ' while both sides are digit strings of the same width.
                                    If TypeChangeCom.byte2str(pbyteData, 4, 8) >= TypeChangeCom.DBNull2Str(dtTable.Rows(0)("MakeDate")) Then
                                        ' This only prepares the command; the row is written in
                                        ' the shared block below.
                                        sdAdapter.UpdateCommand = DBManager.GetSqlUpdateCmd(dbConnection, DBManager.TABLE_TENKO, DBManager.COL_TENKO)
                                        updFlg = 1
                                    End If
                                End If
                            Else '新規
                                ' With no existing row, a delete record ("0") has nothing to
                                ' remove and is dropped.
                                If TypeChangeCom.byte2str(pbyteData, 3, 1) <> "0" Then '作成以外は無視
                                    sdAdapter.InsertCommand = DBManager.GetSqlInsertCmd(dbConnection, DBManager.TABLE_TENKO, DBManager.COL_TENKO)
                                    ' The table is empty here, so the new row is Rows(0); its
                                    ' Added state makes Update use the InsertCommand.
                                    dtTable.Rows.Add()
                                    dtTable.Rows(0)("Kaisaibi") = strKaisaibi
                                    dtTable.Rows(0)("KaijyoNo") = strKaijyoNo
                                    dtTable.Rows(0)("Happyommddjjff") = strHappyoMd
                                    updFlg = 1
                                End If
                            End If
                            ' These fields apply to both updates and inserts; Update sends a
                            ' modified row through UpdateCommand and an added row through
                            ' InsertCommand.
                            If updFlg = 1 Then
                                dtTable.Rows(0)("DataKbn") = TypeChangeCom.byte2str(pbyteData, 3, 1)
                                dtTable.Rows(0)("MakeDate") = TypeChangeCom.byte2str(pbyteData, 4, 8)
                                dtTable.Rows(0)("TenkoCD") = TypeChangeCom.byte2str(pbyteData, 35, 1)
                                sdAdapter.Update(dtTable)
                            End If
                        End Using
                    End Using
                End Using
            End If
            ' Runs after the TENKO pass for a value of "1", on a new connection, and follows the
            ' same delete, newer-or-equal update and insert rules.
            If strTenkoKbn = "1" OrElse strTenkoKbn = "3" Then
                sql.Clear()
                sql.Append("SELECT * FROM BABA WHERE Kaisaibi=@Kaisaibi")
                sql.Append(" AND KaijyoNo=@KaijyoNo")
                sql.Append(" AND Happyommddjjff=@Happyommddjjff")
                updFlg = 0
                Using dbConnection As SQLiteConnection = DBManager.GetConnectDB()
                    Using sdAdapter As New SQLiteDataAdapter(sql.ToString, dbConnection)
                        sdAdapter.SelectCommand.Parameters.AddWithValue("@Kaisaibi", strKaisaibi)
                        sdAdapter.SelectCommand.Parameters.AddWithValue("@KaijyoNo", strKaijyoNo)
                        sdAdapter.SelectCommand.Parameters.AddWithValue("@Happyommddjjff", strHappyoMd)
                        Using dtTable As New DataTable
                            sdAdapter.Fill(dtTable)
                            ' Same rules as in the TENKO pass: a delete needs an existing row, and
                            ' an update needs a MakeDate at least as new as the stored one.
                            If dtTable.Rows.Count = 1 Then '継続
                                If TypeChangeCom.byte2str(pbyteData, 3, 1) = "0" Then '削除
                                    sdAdapter.DeleteCommand = DBManager.GetSqlDeleteCommand(dbConnection, DBManager.TABLE_BABA, DBManager.COL_BABA)
                                    dtTable.Rows(0).Delete()
                                    sdAdapter.Update(dtTable)
                                Else
                                    If TypeChangeCom.byte2str(pbyteData, 4, 8) >= TypeChangeCom.DBNull2Str(dtTable.Rows(0)("MakeDate")) Then
                                        sdAdapter.UpdateCommand = DBManager.GetSqlUpdateCmd(dbConnection, DBManager.TABLE_BABA, DBManager.COL_BABA)
                                        updFlg = 1
                                    End If
                                End If
                            Else '新規
                                If TypeChangeCom.byte2str(pbyteData, 3, 1) <> "0" Then '作成以外は無視
                                    sdAdapter.InsertCommand = DBManager.GetSqlInsertCmd(dbConnection, DBManager.TABLE_BABA, DBManager.COL_BABA)
                                    dtTable.Rows.Add()
                                    dtTable.Rows(0)("Kaisaibi") = strKaisaibi
                                    dtTable.Rows(0)("KaijyoNo") = strKaijyoNo
                                    dtTable.Rows(0)("Happyommddjjff") = strHappyoMd
                                    updFlg = 1
                                End If
                            End If
                            If updFlg = 1 Then
                                dtTable.Rows(0)("DataKbn") = TypeChangeCom.byte2str(pbyteData, 3, 1)
                                dtTable.Rows(0)("MakeDate") = TypeChangeCom.byte2str(pbyteData, 4, 8)
                                ' BABA holds two codes, taken from positions 36 and 37, where
                                ' TENKO holds a single code from position 35.
                                dtTable.Rows(0)("ShibaBabaCD") = TypeChangeCom.byte2str(pbyteData, 36, 1)
                                dtTable.Rows(0)("DirtBabaCD") = TypeChangeCom.byte2str(pbyteData, 37, 1)
                                sdAdapter.Update(dtTable)
                            End If
                        End Using
                    End Using
                End Using
            End If
        Catch ex As Exception
            ' The exception is handled here and not rethrown, so the caller gets no sign that
            ' either table write failed.
            ErrorModule.ExceptionProcess(ex)
        End Try
    End Sub

End Class
