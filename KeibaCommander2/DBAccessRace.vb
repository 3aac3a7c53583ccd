''' <summary>
''' レースのDBアクセスクラス
''' </summary>
''' <remarks></remarks>
Public Class DBAccessRace

    ''' <summary>
    ''' DBにレースデータを格納する
    ''' </summary>
    ''' <param name="pbyteData">データ格納先</param>
    ''' <remarks></remarks>
    Public Sub EntryRace(pbyteData() As Byte)

        ' The record is read at fixed positions with byte2str(data, start, length). The seven key
        ' columns come from positions 12 to 27, the one-character data kind from position 3, and
        ' the eight-character creation date from position 4. Together these values decide whether
        ' the race row is deleted, updated or inserted.
        Try
            '開催日を作成
            Dim strKaisaibiYYYY As String = TypeChangeCom.byte2str(pbyteData, 12, 4)
            Dim strKaisaibiMMDD As String = TypeChangeCom.byte2str(pbyteData, 16, 4)
            ' Kaisaibi is the four year characters followed by the four month-day characters, so
            ' it is eight characters long. It is stored alongside its two halves, and all three
            ' are part of the lookup.
            Dim strKaisaibi As String = strKaisaibiYYYY + strKaisaibiMMDD

            'キーの情報をセット
            Dim strKaijyoNo As String = TypeChangeCom.byte2str(pbyteData, 20, 2)
            Dim strKaijyoKai As String = TypeChangeCom.byte2str(pbyteData, 22, 2)
            Dim strKaijyoNichime As String = TypeChangeCom.byte2str(pbyteData, 24, 2)
            ' The key fields sit back to back at 20, 22, 24 and 26, each two characters long. They
            ' end just before the day-of-week code read from 28 below.
            Dim strRaceNo As String = TypeChangeCom.byte2str(pbyteData, 26, 2)

            'Select文を作成
            Dim sbSQL As New System.Text.StringBuilder("")
            ' Matching on all seven key columns narrows the search to one race. The values are
            ' bound as parameters rather than written into the SQL text.
            sbSQL.Append("SELECT * FROM RACE WHERE Kaisaibiyyyy = @Kaisaibiyyyy")
            sbSQL.Append(" AND Kaisaibimmdd = @Kaisaibimmdd")
            sbSQL.Append(" AND Kaisaibi = @Kaisaibi")
            sbSQL.Append(" AND KaijyoNo = @KaijyoNo")
            sbSQL.Append(" AND KaijyoKai = @KaijyoKai")
            sbSQL.Append(" AND KaijyoNichime = @KaijyoNichime")
            sbSQL.Append(" AND RaceNo = @RaceNo")


            '更新フラグ設定
            Dim intUpdateFlg As Integer = 0

            'DBにデータを格納
            Using cnDB As SQLite.SQLiteConnection = DBManager.GetConnectDB()
                ' The adapter's select both fills the table and gives the row shape that
                ' DBManager's delete, update and insert commands work against. Leaving these Using
                ' blocks disposes the connection, adapter and table, including when an exception
                ' is thrown.
                Using daDB As New SQLite.SQLiteDataAdapter(sbSQL.ToString, cnDB)
                    daDB.SelectCommand.Parameters.AddWithValue("@Kaisaibiyyyy", strKaisaibiYYYY)
                    daDB.SelectCommand.Parameters.AddWithValue("@Kaisaibimmdd", strKaisaibiMMDD)
                    daDB.SelectCommand.Parameters.AddWithValue("@Kaisaibi", strKaisaibi)
                    daDB.SelectCommand.Parameters.AddWithValue("@KaijyoNo", strKaijyoNo)
                    daDB.SelectCommand.Parameters.AddWithValue("@KaijyoKai", strKaijyoKai)
                    daDB.SelectCommand.Parameters.AddWithValue("@KaijyoNichime", strKaijyoNichime)
                    daDB.SelectCommand.Parameters.AddWithValue("@RaceNo", strRaceNo)
                    Using dt As New DataTable
                        ''データティーブルに入れる
                        daDB.Fill(dt)
                        'レースニデータティーブルの設定
                        If dt.Rows.Count = 1 Then
                            'データ区分が"0"は該当行を削除
                            If TypeChangeCom.byte2str(pbyteData, 3, 1) = "0" Then
                                ' Delete path: it is reached only when exactly one row matched and
                                ' the data kind is "0". The row is marked deleted and Update sends
                                ' it through DeleteCommand at once. intUpdateFlg stays 0, so the
                                ' field copy below is skipped. A "0" record with no matching row
                                ' changes nothing.
                                daDB.DeleteCommand = DBManager.GetSqlDeleteCommand(cnDB, DBManager.TABLE_RACE, DBManager.COL_RACE)
                                dt.Rows(0).Delete()
                                daDB.Update(dt)
                            Else
                                'Updateの設定
                                '対象データの作成年月日がDBより
                                'もと作成年月日より新しい場合更新する
                                If TypeChangeCom.byte2str(pbyteData, 4, 8) >= TypeChangeCom.DBNull2Str(dt.Rows(0)("MakeDate")) Then
                                    ' The row is overwritten only when the incoming creation date
                                    ' is not older than the stored one. The two are compared as
                                    ' strings, and equal-width digit strings order as their
                                    ' numbers do. An equal date still rewrites the row; an older
                                    ' one leaves the flag at 0 and the row untouched.
                                    daDB.UpdateCommand = DBManager.GetSqlUpdateCmd(cnDB, DBManager.TABLE_RACE, DBManager.COL_RACE)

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
                                daDB.InsertCommand = DBManager.GetSqlInsertCmd(cnDB, DBManager.TABLE_RACE, DBManager.COL_RACE)

                                'データティーブルに行を追加
                                dt.Rows.Add()

                                'キー情報を設定する
                                dt.Rows(0)("Kaisaibiyyyy") = strKaisaibiYYYY
                                ' Any match count other than one, including zero, reaches this
                                ' branch. The added row gets its key columns here, and because it
                                ' is in the Added state the later Update writes it through
                                ' InsertCommand.
                                dt.Rows(0)("Kaisaibimmdd") = strKaisaibiMMDD
                                dt.Rows(0)("Kaisaibi") = strKaisaibi
                                dt.Rows(0)("KaijyoNo") = strKaijyoNo
                                dt.Rows(0)("KaijyoKai") = strKaijyoKai
                                dt.Rows(0)("KaijyoNichime") = strKaijyoNichime
                                dt.Rows(0)("RaceNo") = strRaceNo

                                '更新フラグを立てる
                                intUpdateFlg = 1

                            End If
                        End If
                        '更新対象データがあったらデータを設定する
                        If intUpdateFlg = 1 Then
                            'レコード区分を設定
                            dt.Rows(0)("DataKbn") = TypeChangeCom.byte2str(pbyteData, 3, 1)
                            ' Shared by the update and insert paths: every non-key column is
                            ' overwritten from the record, including DataKbn and MakeDate. The
                            ' next record for this race is therefore compared against the MakeDate
                            ' written here.
                            dt.Rows(0)("MakeDate") = TypeChangeCom.byte2str(pbyteData, 4, 8)
                            dt.Rows(0)("YoubiCd") = TypeChangeCom.byte2str(pbyteData, 28, 1)
                            dt.Rows(0)("TokubetsuKyosoBango") = TypeChangeCom.byte2str(pbyteData, 29, 4)
                            ' The three race-name fields are 60 characters each, from 33 to 93 to
                            ' 153. The three English names that follow are 120 characters each,
                            ' from 213 to 333 to 453.
                            dt.Rows(0)("KyosoMeiHondai") = TypeChangeCom.byte2str(pbyteData, 33, 60)
                            dt.Rows(0)("KyosoMeiFukudai") = TypeChangeCom.byte2str(pbyteData, 93, 60)
                            dt.Rows(0)("KyosoMeiKakko") = TypeChangeCom.byte2str(pbyteData, 153, 60)
                            dt.Rows(0)("KyosoMeiHondaiEng") = TypeChangeCom.byte2str(pbyteData, 213, 120)
                            dt.Rows(0)("KyosoMeiFukudaiEng") = TypeChangeCom.byte2str(pbyteData, 333, 120)
                            dt.Rows(0)("KyosoMeiKakkoEng") = TypeChangeCom.byte2str(pbyteData, 453, 120)
                            dt.Rows(0)("KyosoMeiRyakusho10") = TypeChangeCom.byte2str(pbyteData, 573, 20)
                            dt.Rows(0)("KyosoMeiRyakusho6") = TypeChangeCom.byte2str(pbyteData, 593, 12)
                            dt.Rows(0)("KyosoMeiRyakusho3") = TypeChangeCom.byte2str(pbyteData, 605, 6)
                            dt.Rows(0)("KyosoMeiKbn") = TypeChangeCom.byte2str(pbyteData, 611, 1)
                            dt.Rows(0)("JyushoKai") = TypeChangeCom.byte2str(pbyteData, 612, 3)
                            dt.Rows(0)("GradeCd") = TypeChangeCom.byte2str(pbyteData, 615, 1)
                            ' The offsets are not all contiguous. GradeCd is one character at 615,
                            ' but KyosoShubetuCd starts at 617, so each offset must be set from
                            ' the record layout and not derived from the previous field.
                            dt.Rows(0)("KyosoShubetuCd") = TypeChangeCom.byte2str(pbyteData, 617, 2)
                            dt.Rows(0)("KyosoKigoCd") = TypeChangeCom.byte2str(pbyteData, 619, 3)
                            dt.Rows(0)("JyuryoShubetsuCd") = TypeChangeCom.byte2str(pbyteData, 622, 1)
                            dt.Rows(0)("KyosoJyokenCd2") = TypeChangeCom.byte2str(pbyteData, 623, 3)
                            dt.Rows(0)("KyosoJyokenCd3") = TypeChangeCom.byte2str(pbyteData, 626, 3)
                            dt.Rows(0)("KyosoJyokenCd4") = TypeChangeCom.byte2str(pbyteData, 629, 3)
                            dt.Rows(0)("KyosoJyokenCd5") = TypeChangeCom.byte2str(pbyteData, 632, 3)
                            dt.Rows(0)("KyosoJyokenCdSaijyakunen") = TypeChangeCom.byte2str(pbyteData, 635, 3)
                            dt.Rows(0)("KyosoJyokenMeisho") = TypeChangeCom.byte2str(pbyteData, 638, 60)
                            dt.Rows(0)("Kyori") = TypeChangeCom.byte2str(pbyteData, 698, 4)
                            ' Kyori ends at 702 but TrackCd starts at 706. Similar unread gaps
                            ' come before CorseKbn, Honshokin, Fukushokin and HassoTime.
                            dt.Rows(0)("TrackCd") = TypeChangeCom.byte2str(pbyteData, 706, 2)
                            dt.Rows(0)("CorseKbn") = TypeChangeCom.byte2str(pbyteData, 710, 2)
                            dt.Rows(0)("Honshokin") = TypeChangeCom.byte2str(pbyteData, 714, 56)
                            dt.Rows(0)("Fukushokin") = TypeChangeCom.byte2str(pbyteData, 810, 40)
                            dt.Rows(0)("HassoTime") = TypeChangeCom.byte2str(pbyteData, 874, 4)
                            dt.Rows(0)("HassoTimeBefore") = TypeChangeCom.byte2str(pbyteData, 878, 4)
                            dt.Rows(0)("TorokuTosu") = TypeChangeCom.byte2str(pbyteData, 882, 2)
                            dt.Rows(0)("ShussoTosu") = TypeChangeCom.byte2str(pbyteData, 884, 2)
                            dt.Rows(0)("NyusenTosu") = TypeChangeCom.byte2str(pbyteData, 886, 2)
                            dt.Rows(0)("TenkoCD") = TypeChangeCom.byte2str(pbyteData, 888, 1)
                            dt.Rows(0)("ShibaBabaCd") = TypeChangeCom.byte2str(pbyteData, 889, 1)
                            dt.Rows(0)("DirtBabaCd") = TypeChangeCom.byte2str(pbyteData, 890, 1)
                            dt.Rows(0)("LapTime") = TypeChangeCom.byte2str(pbyteData, 891, 75)
                            dt.Rows(0)("ShogaiMileTime") = TypeChangeCom.byte2str(pbyteData, 966, 4)
                            dt.Rows(0)("Mae3HaronTime") = TypeChangeCom.byte2str(pbyteData, 970, 3)
                            dt.Rows(0)("Mae4HaronTime") = TypeChangeCom.byte2str(pbyteData, 973, 3)
                            dt.Rows(0)("Ato3HaronTime") = TypeChangeCom.byte2str(pbyteData, 976, 3)
                            dt.Rows(0)("Ato4HaronTime") = TypeChangeCom.byte2str(pbyteData, 979, 3)
                            'コーナー通過順位
                            For iCnt As Integer = 1 To 4
                                ' The four columns Corner1Tsuka to Corner4Tsuka read 72 characters
                                ' each. iCnt 1 reads from 982, 2 from 1054, 3 from 1126 and 4 from
                                ' 1198, ending at 1270.
                                dt.Rows(0)("Corner" + iCnt.ToString + "Tsuka") = TypeChangeCom.byte2str(pbyteData, 982 + (iCnt - 1) * 72, 72)
                            Next
                            ' RecordKoshinKbn is the last field read. The single Update that
                            ' follows picks the command by row state: UpdateCommand for the
                            ' modified existing row, InsertCommand for the added one.
                            dt.Rows(0)("RecordKoshinKbn") = TypeChangeCom.byte2str(pbyteData, 1270, 1)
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

End Class
