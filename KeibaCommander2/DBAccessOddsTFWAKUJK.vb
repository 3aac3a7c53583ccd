''' <summary>
''' Saves one byte record into three tables, ODDS_TAN, ODDS_FUKU and ODDS_WAKU, each keyed by the
''' same four fields from fixed offsets. EntryOddsTFWAKUJK opens one connection and then runs the
''' same cycle once per table, in that order: select by key, choose delete, update, insert or skip,
''' then send the change with adapter Update. The tables share the key values, the flag byte and
''' MakeDate, but each takes its own Odds and Hyosu slice of the buffer. Each table is written by
''' its own Update call, and nothing here rolls back an earlier table if a later one throws.
''' Exceptions go to ErrorModule.ExceptionProcess and are not rethrown.
''' </summary>
Public Class DBAccessOddsTFWAKUJK

	Public Sub New()
	End Sub

	Public Sub EntryOddsTFWAKUJK(pbyteData() As Byte)
		Try
			' The key is read once and reused for all three tables.
			Dim strKaisaibi As String = TypeChangeCom.byte2str(pbyteData, 12, 8)					' 開催日(8桁) yyyymmdd
			Dim strKaijyoNo As String = TypeChangeCom.byte2str(pbyteData, 20, 2)				' 開催場所コード(2桁) 01～09, 場外発売場等
			Dim strRaceNo As String = TypeChangeCom.byte2str(pbyteData, 26, 2)				' レース番号(2桁) 01～12
			Dim strHappyommddjjff As String = TypeChangeCom.byte2str(pbyteData, 28, 8)
			' One builder is shared by the three SELECTs; it is cleared before each so the earlier
			' SQL text is not carried over.
			Dim strSQL As New Text.StringBuilder("")
			' One write flag is shared by all three tables, so it is reset to 0 before each table.
			Dim iRepd_Flag As Integer = 0
			'SQLiteConnection クラスのインスタンス化
			Using mySqlConnection As SQLite.SQLiteConnection =
				DBManager.GetConnectDB
				' SQLiteDataAdapter クラスのインスタンス化
				' ODDS_TAN
				' SELECT文(キー検索)
				strSQL.Clear()
				' ODDS_TAN is handled first.
				strSQL.Append("SELECT * FROM ODDS_TAN WHERE Kaisaibi=@Kaisaibi")
				strSQL.Append(" AND KaijyoNo=@KaijyoNo")
				strSQL.Append(" AND RaceNo=@RaceNo")
				strSQL.Append(" AND Happyommddjjff=@Happyommddjjff")
				' The reset keeps a write decision from one table from carrying over to the next.
				iRepd_Flag = 0
				' Each table needs its own adapter, because the SELECT text and the attached
				' commands differ.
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
						' Exactly one stored row takes the delete or update path; any other count
						' goes to the insert branch.
						If myDataTable.Rows.Count = 1 Then
							' A "0" flag byte marks the row Deleted, and Update sends the DELETE;
							' the Odds and Hyosu slices are not read.
							If TypeChangeCom.byte2str(pbyteData, 3, 1) = "0" Then						 ' 0：レース削除
								' DELETE文の生成
								mySqlDataAdapter.DeleteCommand = DBManager.GetSqlDeleteCommand(mySqlConnection, DBManager.TABLE_ODDS_TAN, DBManager.COL_ODDS_TAN)
								myDataTable.Rows(0).Delete()													' 行を削除対象とする
								' DELETE文の実行
								mySqlDataAdapter.Update(myDataTable)
							Else
								' The MakeDate strings are compared as text, so with 8 digits
								' each, "12345679" replaces stored "12345678", an equal value also
								' rewrites the row, and an older one leaves the flag at 0.
								If Not (TypeChangeCom.byte2str(pbyteData, 4, 8) < TypeChangeCom.DBNull2Str(myDataTable.Rows(0).Item("MakeDate"))) Then
									' UPDATE文の生成
									mySqlDataAdapter.UpdateCommand = DBManager.GetSqlUpdateCmd(mySqlConnection, DBManager.TABLE_ODDS_TAN, DBManager.COL_ODDS_TAN)
									iRepd_Flag = 1
								End If
							End If
						Else
							' When no row is stored, a "0" record is skipped for this table.
							If TypeChangeCom.byte2str(pbyteData, 3, 1) <> "0" Then						' 0：レース削除以外
								' INSERT文の生成
								mySqlDataAdapter.InsertCommand = DBManager.GetSqlInsertCmd(mySqlConnection, DBManager.TABLE_ODDS_TAN, DBManager.COL_ODDS_TAN)
								' The empty Fill still created the columns, so the added row is
								' Rows(0) with every column, and its Added state selects the
								' INSERT.
								myDataTable.Rows.Add()														' 行を追加対象とする
								myDataTable.Rows(0).Item("Kaisaibi") = strKaisaibi							' 開催日(8桁) yyyymmdd
								myDataTable.Rows(0).Item("KaijyoNo") = strKaijyoNo							' 開催場所コード(2桁) 01～09, 場外発売場等
								myDataTable.Rows(0).Item("RaceNo") = strRaceNo								' レース番号(2桁) 01～12
								myDataTable.Rows(0).Item("Happyommddjjff") = strHappyommddjjff
								iRepd_Flag = 1
							End If
						End If
						' The loaded row becomes Modified and the new row stays Added, so this one
						' Update sends whichever command was attached.
						If iRepd_Flag = 1 Then
							' データセット(データソース[mySqlDataTable]にデータを保持する)
							myDataTable.Rows(0).Item("DataKbn") = TypeChangeCom.byte2str(pbyteData, 3, 1)
							myDataTable.Rows(0).Item("MakeDate") = TypeChangeCom.byte2str(pbyteData, 4, 8)
							' The three Odds slices lie back to back: TAN 44 to 268, FUKU 268 to
							' 604 (268 + 336), and WAKU 604 to 928 (604 + 324).
							myDataTable.Rows(0).Item("Odds") = TypeChangeCom.byte2str(pbyteData, 44, 224)
							' The three Hyosu fields start where the WAKU odds end, at 928, and
							' each is 11 characters long.
							myDataTable.Rows(0).Item("Hyosu") = TypeChangeCom.byte2str(pbyteData, 928, 11)
							' UPDATE文の実行
							mySqlDataAdapter.Update(myDataTable)
						End If
					End Using
				End Using
				' ODDS_FUKU
				' SELECT文(キー検索)
				strSQL.Clear()
				' ODDS_FUKU is handled second, with the same key, flag and MakeDate rules as
				' ODDS_TAN.
				strSQL.Append("SELECT * FROM ODDS_FUKU WHERE Kaisaibi=@Kaisaibi")
				strSQL.Append(" AND KaijyoNo=@KaijyoNo")
				strSQL.Append(" AND RaceNo=@RaceNo")
				strSQL.Append(" AND Happyommddjjff=@Happyommddjjff")
				' Without this reset, a write to ODDS_TAN would leave the flag at 1 and make
				' ODDS_FUKU write even when its stored MakeDate is newer.
				iRepd_Flag = 0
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
						' This table's branch is chosen by its own stored row, so the three tables
						' can take different paths for the same record.
						If myDataTable.Rows.Count = 1 Then
							If TypeChangeCom.byte2str(pbyteData, 3, 1) = "0" Then						 ' 0：レース削除
								' DELETE文の生成
								mySqlDataAdapter.DeleteCommand = DBManager.GetSqlDeleteCommand(mySqlConnection, DBManager.TABLE_ODDS_FUKU, DBManager.COL_ODDS_FUKU)
								myDataTable.Rows(0).Delete()													' 行を削除対象とする
								' DELETE文の実行
								mySqlDataAdapter.Update(myDataTable)
							Else
								' The stored MakeDate compared here is ODDS_FUKU's own value, not
								' the one just written to ODDS_TAN.
								If Not (TypeChangeCom.byte2str(pbyteData, 4, 8) < TypeChangeCom.DBNull2Str(myDataTable.Rows(0).Item("MakeDate"))) Then
									' UPDATE文の生成
									mySqlDataAdapter.UpdateCommand = DBManager.GetSqlUpdateCmd(mySqlConnection, DBManager.TABLE_ODDS_FUKU, DBManager.COL_ODDS_FUKU)
									iRepd_Flag = 1
								End If
							End If
						Else
							If TypeChangeCom.byte2str(pbyteData, 3, 1) <> "0" Then						' 0：レース削除以外
								' INSERT文の生成
								mySqlDataAdapter.InsertCommand = DBManager.GetSqlInsertCmd(mySqlConnection, DBManager.TABLE_ODDS_FUKU, DBManager.COL_ODDS_FUKU)
								myDataTable.Rows.Add()														' 行を追加対象とする
								myDataTable.Rows(0).Item("Kaisaibi") = strKaisaibi							' 開催日(8桁) yyyymmdd
								myDataTable.Rows(0).Item("KaijyoNo") = strKaijyoNo							' 開催場所コード(2桁) 01～09, 場外発売場等
								myDataTable.Rows(0).Item("RaceNo") = strRaceNo								' レース番号(2桁) 01～12
								myDataTable.Rows(0).Item("Happyommddjjff") = strHappyommddjjff
								iRepd_Flag = 1
							End If
						End If
						If iRepd_Flag = 1 Then
							' データセット(データソース[mySqlDataTable]にデータを保持する)
							myDataTable.Rows(0).Item("DataKbn") = TypeChangeCom.byte2str(pbyteData, 3, 1)
							myDataTable.Rows(0).Item("MakeDate") = TypeChangeCom.byte2str(pbyteData, 4, 8)
							' FUKU odds start at 268, where the TAN slice (44 + 224) ends.
							myDataTable.Rows(0).Item("Odds") = TypeChangeCom.byte2str(pbyteData, 268, 336)
							' This Hyosu starts at 939, the next 11 characters after the TAN Hyosu
							' (928 + 11).
							myDataTable.Rows(0).Item("Hyosu") = TypeChangeCom.byte2str(pbyteData, 939, 11)
							' UPDATE文の実行
							mySqlDataAdapter.Update(myDataTable)
						End If
					End Using
				End Using
				' ODDS_WAKU
				' SELECT文(キー検索)
				strSQL.Clear()
				' ODDS_WAKU is handled last, on the same open connection.
				strSQL.Append("SELECT * FROM ODDS_WAKU WHERE Kaisaibi=@Kaisaibi")
				strSQL.Append(" AND KaijyoNo=@KaijyoNo")
				strSQL.Append(" AND RaceNo=@RaceNo")
				strSQL.Append(" AND Happyommddjjff=@Happyommddjjff")
				' The reset clears any decision made for ODDS_FUKU.
				iRepd_Flag = 0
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
						' A missing or duplicated key in this table goes to the insert branch, as
						' in the other two tables.
						If myDataTable.Rows.Count = 1 Then
							If TypeChangeCom.byte2str(pbyteData, 3, 1) = "0" Then						 ' 0：レース削除
								' DELETE文の生成
								mySqlDataAdapter.DeleteCommand = DBManager.GetSqlDeleteCommand(mySqlConnection, DBManager.TABLE_ODDS_WAKU, DBManager.COL_ODDS_WAKU)
								myDataTable.Rows(0).Delete()													' 行を削除対象とする
								' DELETE文の実行
								mySqlDataAdapter.Update(myDataTable)
							Else
								If Not (TypeChangeCom.byte2str(pbyteData, 4, 8) < TypeChangeCom.DBNull2Str(myDataTable.Rows(0).Item("MakeDate"))) Then
									' UPDATE文の生成
									mySqlDataAdapter.UpdateCommand = DBManager.GetSqlUpdateCmd(mySqlConnection, DBManager.TABLE_ODDS_WAKU, DBManager.COL_ODDS_WAKU)
									iRepd_Flag = 1
								End If
							End If
						Else
							If TypeChangeCom.byte2str(pbyteData, 3, 1) <> "0" Then						' 0：レース削除以外
								' INSERT文の生成
								mySqlDataAdapter.InsertCommand = DBManager.GetSqlInsertCmd(mySqlConnection, DBManager.TABLE_ODDS_WAKU, DBManager.COL_ODDS_WAKU)
								myDataTable.Rows.Add()														' 行を追加対象とする
								myDataTable.Rows(0).Item("Kaisaibi") = strKaisaibi							' 開催日(8桁) yyyymmdd
								myDataTable.Rows(0).Item("KaijyoNo") = strKaijyoNo							' 開催場所コード(2桁) 01～09, 場外発売場等
								myDataTable.Rows(0).Item("RaceNo") = strRaceNo								' レース番号(2桁) 01～12
								myDataTable.Rows(0).Item("Happyommddjjff") = strHappyommddjjff
								iRepd_Flag = 1
							End If
						End If
						If iRepd_Flag = 1 Then
							' データセット(データソース[mySqlDataTable]にデータを保持する)
							myDataTable.Rows(0).Item("DataKbn") = TypeChangeCom.byte2str(pbyteData, 3, 1)
							myDataTable.Rows(0).Item("MakeDate") = TypeChangeCom.byte2str(pbyteData, 4, 8)
							' WAKU odds start at 604, where the FUKU slice (268 + 336) ends.
							myDataTable.Rows(0).Item("Odds") = TypeChangeCom.byte2str(pbyteData, 604, 324)
							' This Hyosu starts at 950, right after the FUKU Hyosu (939 + 11).
							myDataTable.Rows(0).Item("Hyosu") = TypeChangeCom.byte2str(pbyteData, 950, 11)
							' UPDATE文の実行
							mySqlDataAdapter.Update(myDataTable)
						End If
					End Using
				End Using
			End Using
		Catch ex As Exception
			' By the time this runs, tables already sent by Update keep their writes, and the
			' Using blocks have disposed of the connection.
			ErrorModule.ExceptionProcess(ex)
		End Try
	End Sub
End Class
