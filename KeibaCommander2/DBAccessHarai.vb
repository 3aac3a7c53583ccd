''' <summary>
''' HARAIテーブルアクセスクラス
''' </summary>
Public Class DBAccessHarai
    ''' <summary>
    ''' HARAI(払戻)テーブルへの登録処理
    ''' </summary>
    ''' <param name="pbyteData">登録データ</param>
    Public Sub EntryHarai(pbyteData() As Byte)

        ' EntryHarai turns one fixed-layout record into a single HARAI row keyed by Kaisaibi,
        ' KaijyoNo and RaceNo. It chooses delete, update, insert or nothing from the record's
        ' DataKbn character and its MakeDate. Any failure is caught and rethrown, so the caller
        ' sees it.
        Try
            '開催日、開催場所、レース番号を退避
            Dim vKaisaibi As String = TypeChangeCom.byte2str(pbyteData, 12, 8)
            ' Each key value is a fixed-width slice passed as-is, with no Trim, so it must equal
            ' the stored value character for character to match.
            Dim vKaijyoNo As String = TypeChangeCom.byte2str(pbyteData, 20, 2)
            Dim vRaceNo As String = TypeChangeCom.byte2str(pbyteData, 26, 2)

            'SQLの生成
            Dim sql As New System.Text.StringBuilder("")
            ' The query is built from literal text and named placeholders only; the record values
            ' reach SQLite solely as the parameters bound below.
            sql.Append("SELECT * FROM HARAI WHERE Kaisaibi = ")
            sql.Append("@Kaisaibi")
            sql.Append(" AND KaijyoNo = ")
            sql.Append("@KaijyoNo")
            sql.Append(" AND  RaceNo = ")
            sql.Append("@RaceNo")

            ' vUpdateFlag becomes 1 only on the insert path or an accepted update. It stays 0 for
            ' a delete (finished inside its own branch), for a record older than the stored row,
            ' and for a delete request when no row exists, so the field-copy block and the final
            ' Update are skipped in those cases.
            Dim vUpdateFlag As Integer = 0
            'DB接続の生成
            Using connection As SQLite.SQLiteConnection = DBManager.GetConnectDB()

                'データアダプタの生成
                Using adapter As New SQLite.SQLiteDataAdapter(sql.ToString(), connection)
                    ' The names given to AddWithValue must match the placeholders appended above,
                    ' or the select fails.
                    adapter.SelectCommand.Parameters.AddWithValue("@Kaisaibi", vKaisaibi)
                    adapter.SelectCommand.Parameters.AddWithValue("@KaijyoNo", vKaijyoNo)
                    adapter.SelectCommand.Parameters.AddWithValue("@RaceNo", vRaceNo)

                    '取得したテーブルの生成
                    Using table As New DataTable()

                        'データの抽出
                        adapter.Fill(table)

                        ' Only exactly one existing row takes the delete/update path; any other
                        ' count goes to the insert branch. Fill ran SELECT *, so the table already
                        ' has the full HARAI column schema even when no row came back.
                        If table.Rows.Count = 1 Then
                            ' DataKbn is the single character at (3,1): "0" deletes, and any other
                            ' value inserts or updates.
                            If TypeChangeCom.byte2str(pbyteData, 3, 1) = "0" Then
                                '対象データの加工区分が「0:削除」の場合、削除処理
                                adapter.DeleteCommand = DBManager.GetSqlDeleteCommand(connection, DBManager.TABLE_HARAI, DBManager.COL_HARAI)
                                ' Delete only marks the row as Deleted; the Update that follows
                                ' sends it through the DeleteCommand assigned just before, which
                                ' must be set first.
                                table.Rows(0).Delete()
                                adapter.Update(table)
                            Else
                                '対象データの作成日時が登録データの作成日時より新しい場合、処理を中断
                                If TypeChangeCom.byte2str(pbyteData, 4, 8) >=
                                    TypeChangeCom.DBNull2Str(table.Rows(0).Item("MakeDate")) Then

                                    ' Only the command is prepared here; the row's values are
                                    ' overwritten in the shared block below and sent by the final
                                    ' Update. Because of >=, an equal MakeDate still updates; the
                                    ' comparison is on strings, which gives chronological order
                                    ' only for equal-length digit text.
                                    adapter.UpdateCommand = DBManager.GetSqlUpdateCmd(connection, DBManager.TABLE_HARAI, DBManager.COL_HARAI)
                                    vUpdateFlag = 1
                                End If
                            End If
                        Else
                            If TypeChangeCom.byte2str(pbyteData, 3, 1) <> "0" Then
                                '対象データの加工区分が「0:削除」でない場合、追加処理
                                adapter.InsertCommand = DBManager.GetSqlInsertCmd(connection, DBManager.TABLE_HARAI, DBManager.COL_HARAI)
                                ' Rows.Add() with no values appends an empty row; since the select
                                ' returned nothing, it becomes Rows(0), and its key columns are
                                ' filled before the shared block writes the rest.
                                table.Rows.Add()
                                table.Rows(0).Item("Kaisaibi") = vKaisaibi
                                table.Rows(0).Item("KaijyoNo") = vKaijyoNo
                                table.Rows(0).Item("RaceNo") = vRaceNo
                                vUpdateFlag = 1
                            End If
                        End If

                        ' Writes every non-key column from fixed slices of the record, for a new
                        ' row and an accepted update alike; key columns are not touched here.
                        If vUpdateFlag = 1 Then
                            table.Rows(0).Item("DataKbn") = TypeChangeCom.byte2str(pbyteData, 3, 1)
                            table.Rows(0).Item("MakeDate") = TypeChangeCom.byte2str(pbyteData, 4, 8)
                            ' Every value is stored as the text byte2str returns, without numeric
                            ' conversion.
                            table.Rows(0).Item("TorokuTosu") = TypeChangeCom.byte2str(pbyteData, 28, 2)
                            table.Rows(0).Item("ShussoTosu") = TypeChangeCom.byte2str(pbyteData, 30, 2)

                            For i As Integer = 1 To 5
                                ' Flag groups are split 5+3 with a one-position jump:
                                ' FuseiritsuFlag1–5 read 32–36 (31+i), and 6–8 read 38–40 (32+i),
                                ' so position 37 is not read.
                                table.Rows(0).Item("FuseiritsuFlag" & i.ToString) = TypeChangeCom.byte2str(pbyteData, 31 + i, 1)
                            Next

                            For i As Integer = 6 To 8
                                table.Rows(0).Item("FuseiritsuFlag" & i.ToString) = TypeChangeCom.byte2str(pbyteData, 32 + i, 1)
                            Next

                            For i As Integer = 1 To 5
                                ' Same 5+3 split: TokubaraiFlag1–5 read 41–45 and 6–8 read 47–49,
                                ' skipping 46.
                                table.Rows(0).Item("TokubaraiFlag" & i.ToString) = TypeChangeCom.byte2str(pbyteData, 40 + i, 1)
                            Next

                            For i As Integer = 6 To 8
                                table.Rows(0).Item("TokubaraiFlag" & i.ToString) = TypeChangeCom.byte2str(pbyteData, 41 + i, 1)
                            Next

                            For i As Integer = 1 To 5
                                ' HenkanFlag1–5 read 50–54 and 6–8 read 56–58, skipping 55.
                                table.Rows(0).Item("HenkanFlag" & i.ToString) = TypeChangeCom.byte2str(pbyteData, 49 + i, 1)
                            Next

                            For i As Integer = 6 To 8
                                table.Rows(0).Item("HenkanFlag" & i.ToString) = TypeChangeCom.byte2str(pbyteData, 50 + i, 1)
                            Next

                            For i As Integer = 1 To 28
                                ' HenkanUma1–28 take one position each from 59 through 86,
                                ' followed directly by HenkanWaku at 87–94 and HenkanDoWaku at
                                ' 95–102.
                                table.Rows(0).Item("HenkanUma" & i.ToString) = TypeChangeCom.byte2str(pbyteData, 58 + i, 1)
                            Next

                            For i As Integer = 1 To 8
                                table.Rows(0).Item("HenkanWaku" & i.ToString) = TypeChangeCom.byte2str(pbyteData, 86 + i, 1)
                            Next

                            For i As Integer = 1 To 8
                                table.Rows(0).Item("HenkanDoWaku" & i.ToString) = TypeChangeCom.byte2str(pbyteData, 94 + i, 1)
                            Next

                            For i As Integer = 1 To 3
                                ' Payout entries repeat with a stride equal to the entry width.
                                ' Tansho is 2+9+2 = 13, so entry i starts at 103+13(i-1). Entry 3
                                ' starts at 129, with Pay at 131 and Ninki at 140, and ends at
                                ' 141, just before fukusho at 142.
                                table.Rows(0).Item("PayTanshoUmaban" & i.ToString) = TypeChangeCom.byte2str(pbyteData, 103 + 13 * (i - 1), 2)
                                table.Rows(0).Item("PayTanshoPay" & i.ToString) = TypeChangeCom.byte2str(pbyteData, 105 + 13 * (i - 1), 9)
                                table.Rows(0).Item("PayTanshoNinki" & i.ToString) = TypeChangeCom.byte2str(pbyteData, 114 + 13 * (i - 1), 2)
                            Next

                            For i As Integer = 1 To 5
                                ' Fukusho has five 13-wide entries from 142; entry 5 starts at 194
                                ' and ends at 206, so wakuren begins at 207.
                                table.Rows(0).Item("PayFukushoUmaban" & i.ToString) = TypeChangeCom.byte2str(pbyteData, 142 + 13 * (i - 1), 2)
                                table.Rows(0).Item("PayFukushoPay" & i.ToString) = TypeChangeCom.byte2str(pbyteData, 144 + 13 * (i - 1), 9)
                                table.Rows(0).Item("PayFukushoNinki" & i.ToString) = TypeChangeCom.byte2str(pbyteData, 153 + 13 * (i - 1), 2)
                            Next

                            For i As Integer = 1 To 3
                                ' Wakuren keeps the 13-wide layout; entry 3 starts at 233 and ends
                                ' at 245, right before umaren at 246.
                                table.Rows(0).Item("PayWakurenKumi" & i.ToString) = TypeChangeCom.byte2str(pbyteData, 207 + 13 * (i - 1), 2)
                                table.Rows(0).Item("PayWakurenPay" & i.ToString) = TypeChangeCom.byte2str(pbyteData, 209 + 13 * (i - 1), 9)
                                table.Rows(0).Item("PayWakurenNinki" & i.ToString) = TypeChangeCom.byte2str(pbyteData, 218 + 13 * (i - 1), 2)
                            Next

                            For i As Integer = 1 To 3
                                ' Umaren entries are 4+9+3 = 16 wide; entry 3 starts at 278, with
                                ' Ninki at 291 ending at 293, so wide begins at 294.
                                table.Rows(0).Item("PayUmarenKumi" & i.ToString) = TypeChangeCom.byte2str(pbyteData, 246 + 16 * (i - 1), 4)
                                table.Rows(0).Item("PayUmarenPay" & i.ToString) = TypeChangeCom.byte2str(pbyteData, 250 + 16 * (i - 1), 9)
                                table.Rows(0).Item("PayUmarenNinki" & i.ToString) = TypeChangeCom.byte2str(pbyteData, 259 + 16 * (i - 1), 3)
                            Next

                            For i As Integer = 1 To 7
                                ' Wide has seven 16-wide entries; entry 7 starts at 390 and ends
                                ' at 405. Umatan then starts at 454, not 406, so positions 406–453
                                ' are not read.
                                table.Rows(0).Item("PayWideKumi" & i.ToString) = TypeChangeCom.byte2str(pbyteData, 294 + 16 * (i - 1), 4)
                                table.Rows(0).Item("PayWidePay" & i.ToString) = TypeChangeCom.byte2str(pbyteData, 298 + 16 * (i - 1), 9)
                                table.Rows(0).Item("PayWideNinki" & i.ToString) = TypeChangeCom.byte2str(pbyteData, 307 + 16 * (i - 1), 3)
                            Next

                            '馬単
                            For i As Integer = 1 To 6
                                ' Umatan entries are also 16 wide; entry 6 starts at 534 and ends
                                ' at 549, just before sanrenpuku at 550.
                                table.Rows(0).Item("PayUmatanKumi" & i.ToString) = TypeChangeCom.byte2str(pbyteData, 454 + 16 * (i - 1), 4)
                                table.Rows(0).Item("PayUmatanPay" & i.ToString) = TypeChangeCom.byte2str(pbyteData, 458 + 16 * (i - 1), 9)
                                table.Rows(0).Item("PayUmatanNinki" & i.ToString) = TypeChangeCom.byte2str(pbyteData, 467 + 16 * (i - 1), 3)
                            Next

                            '3連複
                            For i As Integer = 1 To 3
                                ' Sanrenpuku entries are 6+9+3 = 18 wide; entry 3 starts at 586
                                ' and ends at 603, just before sanrentan at 604.
                                table.Rows(0).Item("PaySanrenpukuKumi" & i.ToString) = TypeChangeCom.byte2str(pbyteData, 550 + 18 * (i - 1), 6)
                                table.Rows(0).Item("PaySanrenpukuPay" & i.ToString) = TypeChangeCom.byte2str(pbyteData, 556 + 18 * (i - 1), 9)
                                table.Rows(0).Item("PaySanrenpukuNinki" & i.ToString) = TypeChangeCom.byte2str(pbyteData, 565 + 18 * (i - 1), 3)
                            Next

                            '3連単
                            For i As Integer = 1 To 6
                                ' Sanrentan widens Ninki to 4, giving 6+9+4 = 19. Entry 6 starts
                                ' at 699, with Pay at 705 and Ninki at 714, so the last position
                                ' read is 717.
                                table.Rows(0).Item("PaySanrentanKumi" & i.ToString) = TypeChangeCom.byte2str(pbyteData, 604 + 19 * (i - 1), 6)
                                table.Rows(0).Item("PaySanrentanPay" & i.ToString) = TypeChangeCom.byte2str(pbyteData, 610 + 19 * (i - 1), 9)
                                table.Rows(0).Item("PaySanrentanNinki" & i.ToString) = TypeChangeCom.byte2str(pbyteData, 619 + 19 * (i - 1), 4)
                            Next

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
