''' <summary>
''' HASSOU_TIME_CHANGEテーブルアクセスクラス
''' </summary>
Public Class DBAccessHassouTimeChange
    ''' <summary>
    ''' HASSOU_TIME_CHANGE(発走時刻変更)テーブルへの登録処理
    ''' </summary>
    ''' <param name="pbyteData">登録データ</param>
    Public Sub EntryHassouTimeChange(pbyteData() As Byte)

        ' Uses the same delete/update/insert decision as the other race-keyed tables, keyed by
        ' Kaisaibi, KaijyoNo and RaceNo, with one extra gate: an update also needs a strictly
        ' greater changed start time. Failures are rethrown to the caller.
        Try
            '開催日、開催場所、レース番号を退避
            Dim vKaisaibi As String = TypeChangeCom.byte2str(pbyteData, 12, 8)
            Dim vKaijyoNo As String = TypeChangeCom.byte2str(pbyteData, 20, 2)
            Dim vRaceNo As String = TypeChangeCom.byte2str(pbyteData, 26, 2)

            'SQLの生成
            Dim sql As New System.Text.StringBuilder("")
            ' The placeholder names here must match the AddWithValue calls below.
            sql.Append("SELECT * FROM HASSOU_TIME_CHANGE WHERE Kaisaibi = ")
            sql.Append("@Kaisaibi")
            sql.Append(" AND KaijyoNo = ")
            sql.Append("@KaijyoNo")
            sql.Append(" AND RaceNo = ")
            sql.Append("@RaceNo")

            ' Stays 0 when the record is a delete (handled in its own branch), is older than the
            ' stored row, carries a start time not greater than the stored one, or asks to delete
            ' a row that does not exist.
            Dim vUpdateFlag As Integer = 0
            'DB接続の生成
            Using connection As SQLite.SQLiteConnection = DBManager.GetConnectDB()

                'データアダプタの生成
                Using adapter As New SQLite.SQLiteDataAdapter(sql.ToString(), connection)
                    adapter.SelectCommand.Parameters.AddWithValue("@Kaisaibi", vKaisaibi)
                    adapter.SelectCommand.Parameters.AddWithValue("@KaijyoNo", vKaijyoNo)
                    adapter.SelectCommand.Parameters.AddWithValue("@RaceNo", vRaceNo)

                    '取得したテーブルの生成
                    Using table As New DataTable()

                        'データの抽出
                        adapter.Fill(table)

                        ' Any count other than one takes the insert branch. SELECT * has already
                        ' given the table its columns through Fill, so an empty result can still
                        ' receive a new row.
                        If table.Rows.Count = 1 Then
                            If TypeChangeCom.byte2str(pbyteData, 3, 1) = "0" Then
                                '対象データの加工区分が「0:削除」の場合、削除処理
                                adapter.DeleteCommand = DBManager.GetSqlDeleteCommand(connection, DBManager.TABLE_HASSOU_TIME_CHANGE, DBManager.COL_HASSOU_TIME_CHANGE)
                                ' The row is only marked Deleted; Update then issues the
                                ' DeleteCommand set just above.
                                table.Rows(0).Delete()
                                adapter.Update(table)
                            Else
                                '登録データの作成日時が対象データの作成日時以降の場合
                                If TypeChangeCom.byte2str(pbyteData, 4, 8) >=
                                    TypeChangeCom.DBNull2Str(table.Rows(0).Item("MakeDate")) Then
                                    '変更後発走時刻(年月日時分)が対象データの変更後発走時刻(発走時刻)より新しい場合
                                    If TypeChangeCom.byte2str(pbyteData, 28, 8) >
                                        TypeChangeCom.DBNull2Str(table.Rows(0).Item("Happyommddjjff")) Then

                                        ' Both checks compare fixed-width strings. MakeDate may be
                                        ' equal (>=), but the 8-character value at (28,8) must be
                                        ' strictly greater, so a record repeating the stored value
                                        ' is ignored even when its MakeDate is newer.
                                        adapter.UpdateCommand = DBManager.GetSqlUpdateCmd(connection, DBManager.TABLE_HASSOU_TIME_CHANGE, DBManager.COL_HASSOU_TIME_CHANGE)
                                        vUpdateFlag = 1
                                    End If
                                End If
                            End If
                        Else
                            If TypeChangeCom.byte2str(pbyteData, 3, 1) <> "0" Then
                                '登録データの加工区分が「0:削除」でない場合、追加処理
                                adapter.InsertCommand = DBManager.GetSqlInsertCmd(connection, DBManager.TABLE_HASSOU_TIME_CHANGE, DBManager.COL_HASSOU_TIME_CHANGE)
                                ' The new row is Rows(0) because the select returned none; its key
                                ' columns are set here and the rest below.
                                table.Rows.Add()
                                table.Rows(0).Item("Kaisaibi") = vKaisaibi
                                table.Rows(0).Item("KaijyoNo") = vKaijyoNo
                                table.Rows(0).Item("RaceNo") = vRaceNo
                                vUpdateFlag = 1
                            End If
                        End If

                        If vUpdateFlag = 1 Then
                            table.Rows(0).Item("DataKbn") = TypeChangeCom.byte2str(pbyteData, 3, 1)
                            table.Rows(0).Item("MakeDate") = TypeChangeCom.byte2str(pbyteData, 4, 8)
                            ' Stores the same slice that was compared above, so a later record
                            ' must exceed this value to update the row again.
                            table.Rows(0).Item("Happyommddjjff") = TypeChangeCom.byte2str(pbyteData, 28, 8)
                            ' AtoJi, AtoFun, MaeJi and MaeFun are consecutive 2-wide slices from
                            ' 36 to 43, stored as text.
                            table.Rows(0).Item("AtoJi") = TypeChangeCom.byte2str(pbyteData, 36, 2)
                            table.Rows(0).Item("AtoFun") = TypeChangeCom.byte2str(pbyteData, 38, 2)
                            table.Rows(0).Item("MaeJi") = TypeChangeCom.byte2str(pbyteData, 40, 2)
                            table.Rows(0).Item("MaeFun") = TypeChangeCom.byte2str(pbyteData, 42, 2)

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
