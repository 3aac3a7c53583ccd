' Stores horse records from a fixed-layout byte record into the UMA table, keyed by the ten
' characters of KettoNo. It follows the same fetch, then delete, update or insert flow as the race
' and schedule imports. Only DataKbn, MakeDate and one 644-character block are copied into the
' row. A failure is rethrown to the caller instead of going to ExceptionProcess.
Imports System.Data.SqlClient
''' <summary>
''' 馬のDBアクセッククラス
''' </summary>
''' <remarks></remarks>
Public Class DBAccessUma

    ''' <summary>
    ''' DBに馬データを格納する
    ''' </summary>
    ''' <param name="pbyteData">データ格納先</param>
    ''' <remarks></remarks>
    Sub EntryUma(pbyteData() As Byte)
        ' The key is the ten characters at position 12. The data kind is at 3 and the creation
        ' date at 4, the same positions as in the race and schedule records.
        Try
            'レースキーをセット
            Dim strKettoNo As String = TypeChangeCom.byte2str(pbyteData, 12, 10)

            'Select文を作成
            Dim sbSQL As New System.Text.StringBuilder("")
            sbSQL.Append("SELECT * FROM UMA WHERE KettoNo = @KettoNo")

            'アップデートフラグ初期化
            Dim intUpdateFlg As Integer = 0


            'DBにデータを格納
            Using cnDB As SQLite.SQLiteConnection = DBManager.GetConnectDB()
                Using daDB As New SQLite.SQLiteDataAdapter(sbSQL.ToString, cnDB)
                    daDB.SelectCommand.Parameters.AddWithValue("@KettoNo", strKettoNo)
                    Using dt As New DataTable
                        ''データティーブルに入れる
                        daDB.Fill(dt)
                        'レースニデータティーブルの設定
                        If dt.Rows.Count = 1 Then
                            'データ区分が"0"は該当行を削除
                            If TypeChangeCom.byte2str(pbyteData, 3, 1) = "0" Then
                                ' Data kind "0" with exactly one match deletes the row
                                ' immediately. The flag stays 0, so no fields are copied
                                ' afterwards.
                                daDB.DeleteCommand = DBManager.GetSqlDeleteCommand(cnDB, DBManager.TABLE_UMA, DBManager.COL_UMA)
                                dt.Rows(0).Delete()
                                daDB.Update(dt)
                            Else
                                'Updateの設定
                                '対象データの作成年月日がDBより
                                'もと作成年月日より新しい場合更新する
                                If TypeChangeCom.byte2str(pbyteData, 4, 8) >= TypeChangeCom.DBNull2Str(dt.Rows(0)("MakeDate")) Then
                                    ' An incoming creation date equal to or later than the stored
                                    ' string triggers the rewrite; an older one leaves the row as
                                    ' it is.
                                    daDB.UpdateCommand = DBManager.GetSqlUpdateCmd(cnDB, DBManager.TABLE_UMA, DBManager.COL_UMA)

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
                                daDB.InsertCommand = DBManager.GetSqlInsertCmd(cnDB, DBManager.TABLE_UMA, DBManager.COL_UMA)

                                'データティーブルに行を追加
                                dt.Rows.Add()

                                'キー情報を設定する
                                dt.Rows(0)("KettoNo") = strKettoNo

                                '更新フラグを立てる
                                intUpdateFlg = 1

                            End If
                        End If

                        '更新対象データがあったらデータを設定する
                        If intUpdateFlg = 1 Then
                            'レコード区分を設定
                            dt.Rows(0)("DataKbn") = TypeChangeCom.byte2str(pbyteData, 3, 1)
                            dt.Rows(0)("MakeDate") = TypeChangeCom.byte2str(pbyteData, 4, 8)

                            ' Ketto3Info takes 644 characters starting at 205. Nothing from
                            ' positions 22 to 204 is copied by this method.
                            dt.Rows(0)("Ketto3Info") = TypeChangeCom.byte2str(pbyteData, 205, 644)
                            '更新を行う
                            daDB.Update(dt)
                        End If
                    End Using
                End Using
            End Using

        Catch ex As Exception
            ' Failures from Fill, Update or the field reads all end up here and reach the caller.
            ' Callers of EntryUma must handle them.
            Throw ex
        End Try
    End Sub

End Class
