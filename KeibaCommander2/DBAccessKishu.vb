''' <summary>
''' KISHUテーブルアクセスクラス
''' </summary>
Public Class DBAccessKishu
    ''' <summary>
    ''' KISHU(騎手マスタ)テーブルへの登録処理
    ''' </summary>
    ''' <param name="pbyteData">登録データ</param>
    Public Sub EntryKishu(pbyteData() As Byte)

        ' Keyed only by KishuCd. The other fields are sliced before any database work, but they
        ' are written only when an insert or an accepted update sets vUpdateFlag. Failures are
        ' rethrown to the caller.
        Try
            '騎手コードを退避
            Dim vKishuCd As String = TypeChangeCom.byte2str(pbyteData, 12, 5)
            ' The name slice (42,34) is the only field trimmed, which removes its surrounding
            ' padding; the code and date slices keep their full width.
            Dim vKishuName As String = TypeChangeCom.byte2str(pbyteData, 42, 34).Trim
            Dim vKishuMasshoKbn As String = TypeChangeCom.byte2str(pbyteData, 17, 1)
            Dim vMenkyoKofubi As String = TypeChangeCom.byte2str(pbyteData, 18, 8)
            Dim vMenkyoMasshobi As String = TypeChangeCom.byte2str(pbyteData, 26, 8)
            Dim vBirthday As String = TypeChangeCom.byte2str(pbyteData, 34, 8)

            'SQLの生成
            Dim sql As New System.Text.StringBuilder("")
            ' Single-parameter lookup; the placeholder must match the AddWithValue call below.
            sql.Append("SELECT * FROM KISHU WHERE KishuCd = ")
            sql.Append("@KishuCd")

            ' Stays 0 for a delete, a record older than the stored MakeDate, or a delete request
            ' for a code that has no row.
            Dim vUpdateFlag As Integer = 0
            'DB接続の生成
            Using connection As SQLite.SQLiteConnection = DBManager.GetConnectDB()

                'データアダプタの生成
                Using adapter As New SQLite.SQLiteDataAdapter(sql.ToString(), connection)
                    adapter.SelectCommand.Parameters.AddWithValue("@KishuCd", vKishuCd)

                    '取得したテーブルの生成
                    Using table As New DataTable()

                        'データの抽出
                        adapter.Fill(table)

                        ' Zero rows, or any count other than one, go to the insert branch; Fill
                        ' has already built the column schema from SELECT *.
                        If table.Rows.Count = 1 Then
                            If TypeChangeCom.byte2str(pbyteData, 3, 1) = "0" Then
                                '対象データの加工区分が「0:削除」の場合、削除処理
                                adapter.DeleteCommand = DBManager.GetSqlDeleteCommand(connection, DBManager.TABLE_KISHU, DBManager.COL_KISHU)
                                ' Marks the row Deleted so the Update just below runs the
                                ' DeleteCommand assigned before it.
                                table.Rows(0).Delete()
                                adapter.Update(table)
                            Else
                                '登録データの作成日時が対象データの作成日時以降の場合
                                If TypeChangeCom.byte2str(pbyteData, 4, 8) >=
                                    TypeChangeCom.DBNull2Str(table.Rows(0).Item("MakeDate")) Then

                                    ' Because of >=, an equal MakeDate still updates; string order
                                    ' matches date order only for same-width digit text.
                                    adapter.UpdateCommand = DBManager.GetSqlUpdateCmd(connection, DBManager.TABLE_KISHU, DBManager.COL_KISHU)
                                    vUpdateFlag = 1
                                End If
                            End If
                        Else
                            If TypeChangeCom.byte2str(pbyteData, 3, 1) <> "0" Then
                                '対象データの加工区分が「0:削除」でない場合、追加処理
                                adapter.InsertCommand = DBManager.GetSqlInsertCmd(connection, DBManager.TABLE_KISHU, DBManager.COL_KISHU)
                                ' The added row is Rows(0) because the lookup found none; only
                                ' KishuCd is set here.
                                table.Rows.Add()
                                table.Rows(0).Item("KishuCd") = vKishuCd
                                vUpdateFlag = 1
                            End If
                        End If

                        If vUpdateFlag = 1 Then
                            table.Rows(0).Item("DataKbn") = TypeChangeCom.byte2str(pbyteData, 3, 1)
                            table.Rows(0).Item("MakeDate") = TypeChangeCom.byte2str(pbyteData, 4, 8)
                            ' Every data column is overwritten, so an accepted update replaces all
                            ' stored fields with this record's values.
                            table.Rows(0).Item("KishuName") = vKishuName
                            table.Rows(0).Item("KishuMasshoKbn") = vKishuMasshoKbn
                            table.Rows(0).Item("MenkyoKofubi") = vMenkyoKofubi
                            table.Rows(0).Item("MenkyoMasshobi") = vMenkyoMasshobi
                            table.Rows(0).Item("Birthday") = vBirthday

                            'データの更新
                            adapter.Update(table)
                        End If

                    End Using
                End Using
            End Using

        Catch ex As Exception
            '例外が発生した時の処理
            '発生した例外をスロー
            Throw ex
        End Try

    End Sub

End Class
