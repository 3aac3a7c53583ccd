''' <summary>
''' Registers a breeding record in the HANSHOKU table, keyed solely by HanshokuNo. EntryHanshoku
''' fetches the matching row, deletes it when DataKbn is "0", and otherwise updates it if the
''' incoming MakeDate is not older, or inserts a new row when none exists. Both update and insert
''' write DataKbn, MakeDate and KettoNo, then save through the SQLiteDataAdapter with a command from
''' DBManager. Exceptions go to ExceptionProcess.
''' </summary>
Public Class DBAccessHanshoku

    Public Sub New()

    End Sub
    ''' <summary>
    ''' 繁殖情報をデータベースに登録する
    ''' </summary>
    ''' <param name="pbyteData"></param>
    ''' <remarks></remarks>
    Public Sub EntryHanshoku(ByVal pbyteData() As Byte)
        Try
            ' HanshokuNo is 10 characters at position 12 and is the only key column searched.
            Dim HanshokuNo As String = TypeChangeCom.byte2str(pbyteData, 12, 10)
            '登録データのレコードが存在するか確認する
            Dim sql As New Text.StringBuilder("")
            sql.Append("SELECT * From HANSHOKU WHERE HanshokuNo = @HanshokuNo")
            Dim updflg As Integer = 0
            Using dbcon As SQLite.SQLiteConnection = DBManager.GetConnectDB()
                Using da As New SQLite.SQLiteDataAdapter(sql.ToString, dbcon)
                    da.SelectCommand.Parameters.AddWithValue("@HanshokuNo", HanshokuNo)
                    Using dt As New DataTable
                        da.Fill(dt)
                        ' Only exactly one match is treated as existing. Any other count goes to
                        ' the insert branch.
                        If dt.Rows.Count = 1 Then
                            '削除区分がオンの場合、レコード削除をする
                            If TypeChangeCom.byte2str(pbyteData, 3, 1) = "0" Then
                                da.DeleteCommand = DBManager.GetSqlDeleteCommand(dbcon, DBManager.TABLE_HANSHOKU, DBManager.COL_HANSHOKU)
                                dt.Rows(0).Delete()
                                da.Update(dt)
                            Else
                                'テーブルに登録された日付が同じかより新しい場合はUPDATEする
                                If Not TypeChangeCom.byte2str(pbyteData, 4, 8) < TypeChangeCom.DBNull2Str(dt.Rows(0)("MakeDate")) Then
                                    da.UpdateCommand = DBManager.GetSqlUpdateCmd(dbcon, DBManager.TABLE_HANSHOKU, DBManager.COL_HANSHOKU)
                                    updflg = 1
                                End If
                            End If
                        Else
                            '取消しデータではない場合はInsert
                            If TypeChangeCom.byte2str(pbyteData, 3, 1) <> "0" Then
                                da.InsertCommand = DBManager.GetSqlInsertCmd(dbcon, DBManager.TABLE_HANSHOKU, DBManager.COL_HANSHOKU)
                                dt.Rows.Add()
                                dt.Rows(0)("HanshokuNo") = HanshokuNo
                                updflg = 1
                            End If
                        End If
                        If updflg = 1 Then
                            dt.Rows(0)("DataKbn") = TypeChangeCom.byte2str(pbyteData, 3, 1)
                            dt.Rows(0)("MakeDate") = TypeChangeCom.byte2str(pbyteData, 4, 8)
                            ' KettoNo is 10 characters from position 30. It is written on update
                            ' as well as insert, so an update can change the linked pedigree
                            ' number.
                            dt.Rows(0)("KettoNo") = TypeChangeCom.byte2str(pbyteData, 30, 10)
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
