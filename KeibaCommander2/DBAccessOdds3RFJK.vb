''' <summary>
''' Saves one fixed-layout byte record into the ODDS_3RF table, keyed by four fields read from fixed
''' offsets. EntryOdds3RFJK loads any stored row with that key, then chooses to delete, update,
''' insert or do nothing, based on the flag byte and the stored MakeDate. The change is staged on a
''' DataTable, and one adapter Update call sends it with whichever command was attached. Any
''' exception goes to ErrorModule.ExceptionProcess and is not rethrown.
''' </summary>
Public Class DBAccessOdds3RFJK

	Public Sub New()
	End Sub

	Public Sub EntryOdds3RFJK(pbyteData() As Byte)
		Try
			' These four key fields fill the SELECT parameters and, on insert, the key columns of
			' the new row.
			Dim strKaisaibi As String = TypeChangeCom.byte2str(pbyteData, 12, 8)					' 開催日(8桁) yyyymmdd
			Dim strKaijyoNo As String = TypeChangeCom.byte2str(pbyteData, 20, 2)				' 開催場所コード(2桁) 01～09, 場外発売場等
			Dim strRaceNo As String = TypeChangeCom.byte2str(pbyteData, 26, 2)				' レース番号(2桁) 01～12
			Dim strHappyommddjjff As String = TypeChangeCom.byte2str(pbyteData, 28, 8)
			Dim strSQL As New Text.StringBuilder("")
			' SELECT文(キー検索)
			strSQL.Append("SELECT * FROM ODDS_3RF WHERE Kaisaibi=@Kaisaibi")
			strSQL.Append(" AND KaijyoNo=@KaijyoNo")
			strSQL.Append(" AND RaceNo=@RaceNo")
			strSQL.Append(" AND Happyommddjjff=@Happyommddjjff")
			Dim iRepd_Flag As Integer = 0
			'SQLiteConnection クラスのインスタンス化
			Using mySqlConnection As SQLite.SQLiteConnection =
				DBManager.GetConnectDB
				'SQLiteDataAdapter クラスのインスタンス化
				Using mySqlDataAdapter As SQLite.SQLiteDataAdapter =
				New SQLite.SQLiteDataAdapter(strSQL.ToString, mySqlConnection)
					mySqlDataAdapter.SelectCommand.Parameters.AddWithValue("@Kaisaibi", strKaisaibi)
					mySqlDataAdapter.SelectCommand.Parameters.AddWithValue("@KaijyoNo", strKaijyoNo)
					mySqlDataAdapter.SelectCommand.Parameters.AddWithValue("@RaceNo", strRaceNo)
					mySqlDataAdapter.SelectCommand.Parameters.AddWithValue("@Happyommddjjff", strHappyommddjjff)
					'DataTable クラスのインスタンス化
					Using myDataTable As New DataTable
						'SELECT文の実行(データ取得)
						mySqlDataAdapter.Fill(myDataTable)
						' The key counts as present only when exactly one row is loaded; any other
						' count goes to the insert branch.
						If myDataTable.Rows.Count = 1 Then
							' The byte at offset 3 is also stored as DataKbn; when it is "0", the
							' stored row is removed and no other field is written.
							If TypeChangeCom.byte2str(pbyteData, 3, 1) = "0" Then						 ' 0：レース削除
								' DELETE文の生成
								mySqlDataAdapter.DeleteCommand = DBManager.GetSqlDeleteCommand(mySqlConnection, DBManager.TABLE_ODDS_3RF, DBManager.COL_ODDS_3RF)
								myDataTable.Rows(0).Delete()													' 行を削除対象とする
								' DELETE文の実行
								mySqlDataAdapter.Update(myDataTable)
							Else
								' MakeDate is compared as a string, which orders equal-length
								' digit strings like numbers: incoming "12345679" over stored
								' "12345678" updates, an equal value also updates, and an older
								' one leaves the flag at 0, so nothing is written.
								If Not (TypeChangeCom.byte2str(pbyteData, 4, 8) < TypeChangeCom.DBNull2Str(myDataTable.Rows(0).Item("MakeDate"))) Then
									' UPDATE文の生成
									mySqlDataAdapter.UpdateCommand = DBManager.GetSqlUpdateCmd(mySqlConnection, DBManager.TABLE_ODDS_3RF, DBManager.COL_ODDS_3RF)
									iRepd_Flag = 1
								End If
							End If
						Else
							' A "0" record with no stored row has nothing to delete and is
							' dropped.
							If TypeChangeCom.byte2str(pbyteData, 3, 1) <> "0" Then						' 0：レース削除以外
								' INSERT文の生成
								mySqlDataAdapter.InsertCommand = DBManager.GetSqlInsertCmd(mySqlConnection, DBManager.TABLE_ODDS_3RF, DBManager.COL_ODDS_3RF)
								' Fill took the columns from the SELECT even with no rows, so the
								' new row has every column; its Added state makes Update run the
								' INSERT.
								myDataTable.Rows.Add()														' 行を追加対象とする
								myDataTable.Rows(0).Item("Kaisaibi") = strKaisaibi							' 開催日(8桁) yyyymmdd
								myDataTable.Rows(0).Item("KaijyoNo") = strKaijyoNo							' 開催場所コード(2桁) 01～09, 場外発売場等
								myDataTable.Rows(0).Item("RaceNo") = strRaceNo								' レース番号(2桁) 01～12
								myDataTable.Rows(0).Item("Happyommddjjff") = strHappyommddjjff
								iRepd_Flag = 1
							End If
						End If
						' Editing a loaded row marks it Modified, so this single Update runs the
						' UPDATE or INSERT attached above.
						If iRepd_Flag = 1 Then
							' データセット(データソース[mySqlDataTable]にデータを保持する)
							myDataTable.Rows(0).Item("DataKbn") = TypeChangeCom.byte2str(pbyteData, 3, 1)
							myDataTable.Rows(0).Item("MakeDate") = TypeChangeCom.byte2str(pbyteData, 4, 8)
							' Odds is 12240 characters from offset 41, and Hyosu starts right
							' after it, at 41 + 12240 = 12281.
							myDataTable.Rows(0).Item("Odds") = TypeChangeCom.byte2str(pbyteData, 41, 12240)
							myDataTable.Rows(0).Item("Hyosu") = TypeChangeCom.byte2str(pbyteData, 12281, 11)
							' UPDATE文の実行
							mySqlDataAdapter.Update(myDataTable)
						End If
					End Using
				End Using
			End Using
		Catch ex As Exception
			ErrorModule.ExceptionProcess(ex)
		End Try
	End Sub
End Class
