''' <summary>
''' スケジュールのDBアクセスクラス
''' </summary>
''' <remarks></remarks>
Public Class DBAccessSchedule

    ''' <summary>
    ''' DBにスケジュールデータを格納する
    ''' </summary>
    ''' <param name="pbyteData">データ格納先</param>
    ''' <remarks></remarks>
    Sub EntrySchedule(pbyteData() As Byte)
        ' This follows the same flow as the race import, but keyed on six columns with no race
        ' number. The data kind at position 3 chooses delete or insert/update, and the creation
        ' date at position 4 decides whether an existing row is overwritten.
        Try
            '開催日を作成
            Dim strKaisaibiYYYY As String = TypeChangeCom.byte2str(pbyteData, 12, 4)
            Dim strKaisaibiMMDD As String = TypeChangeCom.byte2str(pbyteData, 16, 4)
            ' This eight-character date is stored in Kaisaibi here and by
            ' CreateScheduleDaigaeData. That method later searches SCHEDULE by Kaisaibi and
            ' KaijyoNo alone.
            Dim strKaisaibi As String = strKaisaibiYYYY + strKaisaibiMMDD

            'キーの情報をセット
            Dim strKaijyoNo As String = TypeChangeCom.byte2str(pbyteData, 20, 2)
            Dim strKaijyoKai As String = TypeChangeCom.byte2str(pbyteData, 22, 2)
            Dim strKaijyoNichime As String = TypeChangeCom.byte2str(pbyteData, 24, 2)

            'Select文を作成
            Dim sbSQL As New System.Text.StringBuilder("")
            ' Because all six key columns must match, a row inserted by CreateScheduleDaigaeData
            ' is found here only if its KaijyoKai and KaijyoNichime also agree with this record.
            sbSQL.Append("SELECT * FROM SCHEDULE WHERE Kaisaibiyyyy = @Kaisaibiyyyy")
            sbSQL.Append(" AND Kaisaibimmdd = @Kaisaibimmdd")
            sbSQL.Append(" AND Kaisaibi = @Kaisaibi")
            sbSQL.Append(" AND KaijyoNo = @KaijyoNo")
            sbSQL.Append(" AND KaijyoKai = @KaijyoKai")
            sbSQL.Append(" AND KaijyoNichime = @KaijyoNichime")

            '更新フラグ設定
            Dim intUpdateFlg As Integer = 0

            'DBにデータを格納
            Using cnDB As SQLite.SQLiteConnection = DBManager.GetConnectDB()
                Using daDB As New SQLite.SQLiteDataAdapter(sbSQL.ToString, cnDB)
                    daDB.SelectCommand.Parameters.AddWithValue("@Kaisaibiyyyy", strKaisaibiYYYY)
                    daDB.SelectCommand.Parameters.AddWithValue("@Kaisaibimmdd", strKaisaibiMMDD)
                    daDB.SelectCommand.Parameters.AddWithValue("@Kaisaibi", strKaisaibi)
                    daDB.SelectCommand.Parameters.AddWithValue("@KaijyoNo", strKaijyoNo)
                    daDB.SelectCommand.Parameters.AddWithValue("@KaijyoKai", strKaijyoKai)
                    daDB.SelectCommand.Parameters.AddWithValue("@KaijyoNichime", strKaijyoNichime)
                    Using dt As New DataTable
                        ''データティーブルに入れる
                        daDB.Fill(dt)
                        'レースニデータティーブルの設定
                        If dt.Rows.Count = 1 Then
                            'データ区分が"0"は該当行を削除
                            If TypeChangeCom.byte2str(pbyteData, 3, 1) = "0" Then
                                ' Data kind "0" with one matching row deletes it at once through
                                ' DeleteCommand. The flag stays 0, so no fields are copied
                                ' afterwards.
                                daDB.DeleteCommand = DBManager.GetSqlDeleteCommand(cnDB, DBManager.TABLE_SCHEDULE, DBManager.COL_SCHEDULE)
                                dt.Rows(0).Delete()
                                daDB.Update(dt)
                            Else
                                'Updateの設定
                                '対象データの作成年月日がDBより
                                'もと作成年月日より新しい場合更新する
                                If TypeChangeCom.byte2str(pbyteData, 4, 8) >= TypeChangeCom.DBNull2Str(dt.Rows(0)("MakeDate")) Then
                                    ' A tie on creation date still updates, so feeding the same
                                    ' record twice rewrites the row with identical values.
                                    daDB.UpdateCommand = DBManager.GetSqlUpdateCmd(cnDB, DBManager.TABLE_SCHEDULE, DBManager.COL_SCHEDULE)

                                    '更新フラグを立てる
                                    intUpdateFlg = 1
                                End If
                            End If
                        Else
                            'insertの設定
                            'データ区分が"０"でなかったら
                            'データの作成年月日がDBより
                            'DBにデータがない
                            If TypeChangeCom.byte2str(pbyteData, 3, 1) <> "0" Then
                                'insertの設定を行う
                                daDB.InsertCommand = DBManager.GetSqlInsertCmd(cnDB, DBManager.TABLE_SCHEDULE, DBManager.COL_SCHEDULE)

                                'データティーブルに行を追加
                                dt.Rows.Add()

                                'キー情報を設定する
                                dt.Rows(0)("Kaisaibiyyyy") = strKaisaibiYYYY
                                ' Zero or several matches lead here. The added row is later
                                ' written by InsertCommand.
                                dt.Rows(0)("Kaisaibimmdd") = strKaisaibiMMDD
                                dt.Rows(0)("Kaisaibi") = strKaisaibi
                                dt.Rows(0)("KaijyoNo") = strKaijyoNo
                                dt.Rows(0)("KaijyoKai") = strKaijyoKai
                                dt.Rows(0)("KaijyoNichime") = strKaijyoNichime

                                '更新フラグを立てる
                                intUpdateFlg = 1

                            End If
                        End If
                        '更新対象データがあったらデータを設定する
                        If intUpdateFlg = 1 Then
                            'レコード区分を設定
                            dt.Rows(0)("DataKbn") = TypeChangeCom.byte2str(pbyteData, 3, 1)
                            dt.Rows(0)("MakeDate") = TypeChangeCom.byte2str(pbyteData, 4, 8)
                            ' After the day-of-week code at 26, the schedule record is read as one
                            ' 354-character block from 27, stored whole in JyushoAnnai.
                            dt.Rows(0)("YoubiCd") = TypeChangeCom.byte2str(pbyteData, 26, 1)
                            dt.Rows(0)("JyushoAnnai") = TypeChangeCom.byte2str(pbyteData, 27, 354)

                            '更新を行う
                            daDB.Update(dt)
                        End If
                    End Using
                End Using
            End Using

        Catch ex As Exception

            '共通のExceptionProcess呼び出し
            ExceptionProcess(ex)

        End Try
    End Sub

    ''' <summary>
    ''' スケジュールの代替える情報を生成
    ''' </summary>
    ''' <remarks></remarks>
    Public Sub CreateScheduleDaigaeData()
        ' For every race date and venue found in RACE from today on that has no SCHEDULE row yet,
        ' this adds a minimal schedule row. Afterwards each such venue day has an entry even
        ' before a real schedule record arrives.
        Try
            '今日の年月日を取得
            Dim strKaisaibiYYYYMMDD As String

            '日付を取り出す
            strKaisaibiYYYYMMDD = DateTimeCom.GetNowFormat("yyyyMMdd")

            'レースニデータティーブルの設定
            Dim sbSQL As New System.Text.StringBuilder("")
            ' The bound value is the string from GetNowFormat("yyyyMMdd"), and Kaisaibi is
            ' compared against it as a string. That works because both have the same eight-digit
            ' shape. DISTINCT still includes YoubiCd and the meeting counters, so one date and
            ' venue can yield several rows.
            sbSQL.Append("SELECT DISTINCT Kaisaibi,KaijyoNo,KaijyoKai,KaijyoNichime,YoubiCd FROM RACE WHERE Kaisaibi >= @Kaisaibi")
            ' Venue codes are compared as strings. With two-character codes, this range admits
            ' exactly '01' through '10'.
            sbSQL.Append(" AND KaijyoNo >= '01' AND KaijyoNo <= '10'")

            Dim strKaisaibi As String
            Dim strKaijyoNo As String
            Dim strYoubiCd As String
            Dim strKaijyoKai As String
            Dim strKaijyoNichime As String

            '関数内Sql作成変数
            Dim sbSQL2 As New System.Text.StringBuilder("")

            'スケジュールの検索用
            Dim sbSQL3 As New System.Text.StringBuilder("")

            ' The whole RACE result is filled into dt before the loop, so inserts made inside it
            ' do not change what is iterated. Every query and insert in the loop shares the one
            ' connection cnDB.
            Using cnDB As SQLite.SQLiteConnection = DBManager.GetConnectDB()
                Using daDB As New SQLite.SQLiteDataAdapter(sbSQL.ToString, cnDB)
                    daDB.SelectCommand.Parameters.AddWithValue("@Kaisaibi", strKaisaibiYYYYMMDD)
                    Using dt As New DataTable

                        ''データティーブルに入れる
                        daDB.Fill(dt)

                        '日付会場の数繰り返し
                        For ilcnt As Integer = 0 To dt.Rows.Count() - 1

                            '対象年月日を取得
                            strKaisaibi = TypeChangeCom.DBNull2Str(dt.Rows(ilcnt)("Kaisaibi"))

                            '競馬場を取得
                            strKaijyoNo = TypeChangeCom.DBNull2Str(dt.Rows(ilcnt)("KaijyoNo"))
                            strKaijyoKai = TypeChangeCom.DBNull2Str(dt.Rows(ilcnt)("KaijyoKai"))
                            strKaijyoNichime = TypeChangeCom.DBNull2Str(dt.Rows(ilcnt)("KaijyoNichime"))
                            strYoubiCd = TypeChangeCom.DBNull2Str(dt.Rows(ilcnt)("YoubiCd"))

                            'Select文を作成
                            sbSQL3.Clear()
                            ' Existence is checked only by date and venue, not by KaijyoKai or
                            ' KaijyoNichime. The insert below runs on the same connection, so a
                            ' later loop row with the same date and venue finds the just-inserted
                            ' row and is skipped; the first such row wins.
                            sbSQL3.Append("SELECT * FROM SCHEDULE WHERE Kaisaibi = @Kaisaibi")
                            sbSQL3.Append(" AND KaijyoNo = @KaijyoNo")

                            Using daDB2 As New SQLite.SQLiteDataAdapter(sbSQL3.ToString, cnDB)
                                daDB2.SelectCommand.Parameters.AddWithValue("@Kaisaibi", strKaisaibi)
                                daDB2.SelectCommand.Parameters.AddWithValue("@KaijyoNo", strKaijyoNo)
                                Using dt2 As New DataTable
                                    'データーテーブルに入れる
                                    daDB2.Fill(dt2)

                                    'スケジュールのデーター個数が0件だったら
                                    If dt2.Rows.Count = 0 Then

                                        'データの登録
                                        sbSQL2.Clear()
                                        ' The text is rebuilt after Clear on every pass, so
                                        ' nothing accumulates from earlier iterations. DataKbn is
                                        ' the literal '2' inside the SQL, MakeDate is today's
                                        ' string rather than a date from any record, and
                                        ' JyushoAnnai is left unset.
                                        sbSQL2.Append("INSERT INTO SCHEDULE (DataKbn,MakeDate,Kaisaibiyyyy,Kaisaibimmdd,Kaisaibi,KaijyoNo,KaijyoKai,KaijyoNichime,YoubiCd) VALUES(")
                                        sbSQL2.Append("'2',")
                                        sbSQL2.Append("@MakeDate")
                                        sbSQL2.Append(",")
                                        sbSQL2.Append("@Kaisaibiyyyy")
                                        sbSQL2.Append(",")
                                        sbSQL2.Append("@Kaisaibimmdd")
                                        sbSQL2.Append(",")
                                        sbSQL2.Append("@Kaisaibi")
                                        sbSQL2.Append(",")
                                        sbSQL2.Append("@KaijyoNo")
                                        sbSQL2.Append(",")
                                        sbSQL2.Append("@KaijyoKai")
                                        sbSQL2.Append(",")
                                        sbSQL2.Append("@KaijyoNichime")
                                        sbSQL2.Append(",")
                                        sbSQL2.Append("@YoubiCd")
                                        sbSQL2.Append(")")

                                        ' The row is written directly with ExecuteNonQuery,
                                        ' outside any DataTable, and the command is disposed right
                                        ' after.
                                        Using cmdDB As SQLite.SQLiteCommand = cnDB.CreateCommand()

                                            cmdDB.CommandText = sbSQL2.ToString()
                                            cmdDB.Parameters.AddWithValue("@MakeDate", strKaisaibiYYYYMMDD)
                                            ' Mid is 1-based: characters 1 to 4 of the
                                            ' eight-character Kaisaibi give the year half and 5 to
                                            ' 8 the month-day half. This is the same split that
                                            ' EntrySchedule stores.
                                            cmdDB.Parameters.AddWithValue("@Kaisaibiyyyy", Mid(strKaisaibi, 1, 4))
                                            cmdDB.Parameters.AddWithValue("@Kaisaibimmdd", Mid(strKaisaibi, 5, 4))
                                            cmdDB.Parameters.AddWithValue("@Kaisaibi", strKaisaibi)
                                            cmdDB.Parameters.AddWithValue("@KaijyoNo", strKaijyoNo)
                                            cmdDB.Parameters.AddWithValue("@KaijyoKai", strKaijyoKai)
                                            cmdDB.Parameters.AddWithValue("@KaijyoNichime", strKaijyoNichime)
                                            cmdDB.Parameters.AddWithValue("@YoubiCd", strYoubiCd)
                                            cmdDB.ExecuteNonQuery()

                                        End Using
                                    End If
                                End Using
                            End Using
                        Next

                    End Using
                End Using
            End Using

        Catch ex As Exception
            '共通のExceptionProcess呼び出し
            ExceptionProcess(ex)

        End Try
    End Sub

End Class
