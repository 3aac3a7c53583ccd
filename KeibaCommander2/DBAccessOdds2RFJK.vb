''' <summary>
'''  ODDS2RFテーブルアクセスクラス
''' </summary>
Public Class DBAccessOdds2RFJK

    ''' <summary>
    ''' ODDS_2RF(オッズ2連複)テーブルへの登録処理
    ''' </summary>
    ''' <param name="pbyteData">登録データ</param>
    Sub EntryOdds2RFJK(pbyteData() As Byte)

        ' The key here includes Happyommddjjff as well as the race, so each distinct value of that
        ' slice gets its own row for the same race. Errors go to ErrorModule.ExceptionProcess
        ' instead of being rethrown, so what the caller sees depends on that routine.
        Try
            '開催日、開催場所、レース番号を退避
            Dim vKaisaibi As String = TypeChangeCom.byte2str(pbyteData, 12, 8)
            Dim vKaijyoNo As String = TypeChangeCom.byte2str(pbyteData, 20, 2)
            Dim vRaceNo As String = TypeChangeCom.byte2str(pbyteData, 26, 2)
            ' The fourth key part comes from (28,8). It is bound as a query parameter and also
            ' written into a newly inserted row.
            Dim vHappyommddjjff As String = TypeChangeCom.byte2str(pbyteData, 28, 8)

            'SQLの生成
            Dim sql As New System.Text.StringBuilder("")
            sql.Append("SELECT * FROM ODDS_2RF WHERE Kaisaibi=")
            sql.Append("@Kaisaibi")
            sql.Append(" AND KaijyoNo=")
            sql.Append("@KaijyoNo")
            sql.Append(" AND RaceNo=")
            sql.Append("@RaceNo")
            sql.Append(" AND Happyommddjjff=")
            sql.Append("@Happyommddjjff")

            ' Set to 1 only for an insert or an accepted update. A delete finishes in its own
            ' branch, and a stale record or a delete of a missing row does nothing.
            Dim vUpdateFlag As Integer = 0
            'DB接続の生成
            Using connection As SQLite.SQLiteConnection = DBManager.GetConnectDB()

                'データアダプタの生成
                Using adapter As New SQLite.SQLiteDataAdapter(sql.ToString(), connection)
                    adapter.SelectCommand.Parameters.AddWithValue("@Kaisaibi", vKaisaibi)
                    adapter.SelectCommand.Parameters.AddWithValue("@KaijyoNo", vKaijyoNo)
                    adapter.SelectCommand.Parameters.AddWithValue("@RaceNo", vRaceNo)
                    adapter.SelectCommand.Parameters.AddWithValue("@Happyommddjjff", vHappyommddjjff)

                    '取得したテーブルの生成
                    Using table As New DataTable()

                        'データの抽出
                        adapter.Fill(table)

                        ' Any count other than one takes the insert branch; the schema from SELECT
                        ' * is present even with no rows.
                        If table.Rows.Count = 1 Then
                            If TypeChangeCom.byte2str(pbyteData, 3, 1) = "0" Then
                                '対象データの加工区分が「0:削除」の場合、削除処理
                                adapter.DeleteCommand = DBManager.GetSqlDeleteCommand(connection, DBManager.TABLE_ODDS_2RF, DBManager.COL_ODDS_2RF)
                                ' The row is marked Deleted and then removed through the
                                ' DeleteCommand by the next Update.
                                table.Rows(0).Delete()
                                adapter.Update(table)
                            Else
                                '登録データの作成日時が対象データの作成日時以降の場合
                                If TypeChangeCom.byte2str(pbyteData, 4, 8) >=
                                    TypeChangeCom.DBNull2Str(table.Rows(0).Item("MakeDate")) Then

                                    ' Because of >=, a record with the same MakeDate overwrites
                                    ' the stored one; no other field is compared.
                                    adapter.UpdateCommand = DBManager.GetSqlUpdateCmd(connection, DBManager.TABLE_ODDS_2RF, DBManager.COL_ODDS_2RF)
                                    vUpdateFlag = 1
                                End If
                            End If
                        Else
                            If TypeChangeCom.byte2str(pbyteData, 3, 1) <> "0" Then
                                '対象データの加工区分が「0:削除」でない場合、追加処理
                                adapter.InsertCommand = DBManager.GetSqlInsertCmd(connection, DBManager.TABLE_ODDS_2RF, DBManager.COL_ODDS_2RF)
                                ' With no matching row, the added row is Rows(0), and it receives
                                ' all four key columns.
                                table.Rows.Add()
                                table.Rows(0).Item("Kaisaibi") = vKaisaibi
                                table.Rows(0).Item("KaijyoNo") = vKaijyoNo
                                table.Rows(0).Item("RaceNo") = vRaceNo
                                table.Rows(0).Item("Happyommddjjff") = vHappyommddjjff
                                vUpdateFlag = 1
                            End If
                        End If

                        If vUpdateFlag = 1 Then
                            table.Rows(0).Item("DataKbn") = TypeChangeCom.byte2str(pbyteData, 3, 1)
                            table.Rows(0).Item("MakeDate") = TypeChangeCom.byte2str(pbyteData, 4, 8)
                            ' Odds holds the whole block at (41,1989) as one text value, without
                            ' parsing it. Hyosu follows immediately at 41+1989 = 2030, with width
                            ' 11.
                            table.Rows(0).Item("Odds") = TypeChangeCom.byte2str(pbyteData, 41, 1989)
                            table.Rows(0).Item("Hyosu") = TypeChangeCom.byte2str(pbyteData, 2030, 11)

                            'データの更新
                            adapter.Update(table)
                        End If

                    End Using
                End Using
            End Using
        Catch ex As Exception
            '例外が発生した時の処理
            ErrorModule.ExceptionProcess(ex)
        End Try
    End Sub

End Class
