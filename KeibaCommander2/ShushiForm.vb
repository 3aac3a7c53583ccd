' Shows the stored income-and-expense table (ShushiHyo in SQLite) as a grid, with a totals grid
' beneath it. From it the user can record the race figures passed in, delete one row or all rows,
' or pick a race to move to. The constructor reads every table row into the one-based _Shushi
' array, and SetShushiHyo then paints both grids from that array; every later change rewrites the
' array and calls SetShushiHyo again. Each write holds a named cross-process mutex and a
' transaction, and also removes matching purchase history through DBManager. After the dialog
' closes, the caller reads the chosen race and the loss figure through the getter functions.
Imports C1.Win.C1FlexGrid
Imports System.Data.SQLite

Friend Class ShushiForm

    ''' <summary>
    ''' 0 is the display mode and 1 is the selection mode, as the constructor's comments say; it
    ''' picks the visible buttons and the width of the move column.
    ''' </summary>
    Private _Mode As Integer
    ''' <summary>
    ''' Set only when a move cell is clicked, so it keeps its default until then; the caller reads
    ''' it through GetKaisaibi after the dialog returns OK.
    ''' </summary>
    Private _Kaisaibi As String
    Private _KaijyoNo As String
    Private _RaceNo As String
    ''' <summary>
    ''' Loss as a positive number: the negated grand total when that total is below zero, else 0. It
    ''' is recomputed on every SetShushiHyo call.
    ''' </summary>
    Private _Sonkin As Integer
    ''' <summary>
    ''' Race figures handed in by the caller; RecordShushi writes them to the table as an insert or
    ''' an update keyed on date, venue and race number.
    ''' </summary>
    Private _UketoriShushi As ShushiStruct
    ''' <summary>
    ''' One-based list of table rows. Element 0 is never filled, so UBound equals the record count
    ''' and grid row r shows element r.
    ''' </summary>
    Private _Shushi() As ShushiStruct

    '=================================================================================
    ' Sub New
    '
    ' 機能：コンストラクタ
    '
    ' 戻値：なし
    '
    ' 備考：
    '=================================================================================
    Public Sub New(pMode As Integer, pUketoriShushi As ShushiStruct)

        ' この呼び出しは、Windows フォーム デザイナで必要です。
        InitializeComponent()

        ' InitializeComponent() 呼び出しの後で初期化を追加します。
        Me.Icon = My.Resources.softicon
        Me.BackgroundImage = My.Resources.titleBack3
        Me.BackgroundImageLayout = ImageLayout.Tile

        ' _Mode must be set before ClearC1FlexGridShushiHyo runs, because that method sizes the
        ' move column from it.
        _Mode = pMode
        _UketoriShushi = pUketoriShushi

        'コントロールのスタイル設定
        SetFlexGridCellStyle(C1FlexGridShushiHyo)
        ' Cell styles are registered before the clear methods run, because those methods apply the
        ' "Title" and "Output..." styles by name.
        SetFlexGridCellStyle(C1FlexGridShushiHyoTotal)

        '馬券C1FlexGridクリア（タイトル行の設定）
        ClearC1FlexGridShushiHyo()
        ' The totals grid is placed from the main grid's Left, Top and Height, so the main grid
        ' must already be laid out.
        ClearC1FlexGridShushiHyoTotal()

        '収支表DB読込
        ReadShushiHyo()

        '収支表表示
        SetShushiHyo()

        'モード設定（表示モード）
        If _Mode = 0 Then
            ' The display mode offers record and clear, and the close button only closes; in the
            ' selection mode OK returns a result and close cancels.
            BtnOK.Visible = False
            BtnRecord.Visible = True
            BtnClear.Visible = True
            BtnClose.Text = "閉じる"
            '（選択モード）
        ElseIf _Mode = 1 Then
            BtnOK.Visible = True
            BtnRecord.Visible = False
            BtnClear.Visible = False
            BtnClose.Text = "キャンセル"
        End If

        '閉じるときのデフォルトの戻り値をキャンセルにしておく
        Me.DialogResult = DialogResult.Cancel

    End Sub

    '=================================================================================
    ' ClearC1FlexGridShushiHyo
    '
    ' 機能：購入馬券データグリッドをクリアする
    '
    ' 戻値：なし
    '
    ' 備考：
    '=================================================================================
    Private Sub ClearC1FlexGridShushiHyo()

        Try

            With C1FlexGridShushiHyo
                ' Sets up nine columns with one fixed header row and read-only cells; rows for
                ' data are added later by SetShushiHyo.
                .ShowButtons = CType(2, ShowButtonsEnum)
                .Styles.Normal.WordWrap = True
                .Cols.Count = 9
                .Rows.Count = 1
                .Rows.Fixed = 1
                .Cols.Fixed = 0
                .Cols.Frozen = 0
                .AllowEditing = False

                .AllowMerging = CType(8, AllowMergingEnum)
                .Styles.Fixed.TextAlign = TextAlignEnum.CenterCenter
                .Styles.Normal.ImageAlign = ImageAlignEnum.CenterCenter

                .Rows.DefaultSize = 25
                .Rows(0).Height = 25

                '馬券表タイトル設定
                Dim c As Integer = 0
                ' Columns 4 and 8 hold the move and delete buttons; the mouse handlers act on
                ' these two column numbers, so reordering the titles also means changing those
                ' handlers.
                .Item(0, c) = "No" : .SetCellStyle(0, c, "Title")
                c = 1
                .Item(0, c) = "開催日" : .SetCellStyle(0, c, "Title")
                c = 2
                .Item(0, c) = "開催場" : .SetCellStyle(0, c, "Title")
                c = 3
                .Item(0, c) = "Ｒ" : .SetCellStyle(0, c, "Title")
                c = 4
                .Item(0, c) = "移動" : .SetCellStyle(0, c, "Title")
                c = 5
                .Item(0, c) = "購入金額" : .SetCellStyle(0, c, "Title")
                c = 6
                .Item(0, c) = "払戻金額" : .SetCellStyle(0, c, "Title")
                c = 7
                .Item(0, c) = "収支金額" : .SetCellStyle(0, c, "Title")
                c = 8
                .Item(0, c) = "×" : .SetCellStyle(0, c, "Title")

                '列幅設定
                .Cols(0).Width = 50
                .Cols(1).Width = 80
                .Cols(2).Width = 70
                .Cols(3).Width = 50
                ' In mode 1 the move column gets zero width, which keeps it out of view while the
                ' columns on its right keep their indexes.
                If _Mode = 0 Then
                    .Cols(4).Width = 50
                ElseIf _Mode = 1 Then
                    .Cols(4).Width = 0
                End If
                .Cols(5).Width = 90
                .Cols(6).Width = 90
                .Cols(7).Width = 90
                .Cols(8).Width = 25

            End With

        Catch ex As Exception
            ExceptionProcess(ex)
        End Try

    End Sub

    '=================================================================================
    ' ClearC1FlexGridShushiHyoTotal
    '
    ' 機能：収支表合計データグリッドをクリアする
    '
    ' 戻値：なし
    '
    ' 備考：
    '=================================================================================
    Private Sub ClearC1FlexGridShushiHyoTotal()

        Try

            ' Clear empties the grid before it is rebuilt as two rows by three columns: titles on
            ' row 0 and totals on row 1.
            C1FlexGridShushiHyoTotal.Clear()

            With C1FlexGridShushiHyoTotal
                .ShowButtons = CType(2, ShowButtonsEnum)
                .Styles.Normal.WordWrap = True
                .Cols.Count = 3
                .Rows.Count = 2
                .Rows.Fixed = 0
                .Cols.Fixed = 0
                .Cols.Frozen = 0
                .AllowEditing = False

                .AllowMerging = CType(8, AllowMergingEnum)
                .Styles.Fixed.TextAlign = TextAlignEnum.CenterCenter
                .Styles.Normal.ImageAlign = ImageAlignEnum.CenterCenter

                .ScrollBars = ScrollBars.None
                .FocusRect = FocusRectEnum.Light
                .HighLight = HighLightEnum.Never
                .BorderStyle = CType(4, C1.Win.C1FlexGrid.Util.BaseControls.BorderStyleEnum)

                .Rows(0).Height = 35
                .Rows(1).Height = 25

                .Item(0, 0) = "購入金額合計"
                .Item(0, 1) = "払戻金額合計"
                .Item(0, 2) = "収支金額合計"


                For c As Integer = 0 To 2
                    .SetCellStyle(0, c, "Title")
                Next c

                For c As Integer = 0 To 2
                    ' Row 1 starts blank; SetShushiHyo fills in the three totals.
                    .Item(1, c) = ""
                    .SetCellStyle(1, c, "Output.Right.LightYellow.Black")
                Next c

                '列幅設定
                .Cols(0).Width = 150
                .Cols(1).Width = 150
                .Cols(2).Width = 150

                'サイズ調整
                C1FlexGridShushiHyoTotal.Left = C1FlexGridShushiHyo.Left
                ' Puts the totals grid 5 pixels below the main grid, lined up with its left edge.
                C1FlexGridShushiHyoTotal.Top = C1FlexGridShushiHyo.Top + C1FlexGridShushiHyo.Height + 5
                Dim totalWidth As Integer = 0
                For c As Integer = 0 To .Cols.Count - 1
                    totalWidth = totalWidth + .Cols(c).Width
                Next c
                Dim totalHeight As Integer = 0
                For r As Integer = 0 To .Rows.Count - 1
                    totalHeight = totalHeight + .Rows(r).Height
                Next r

                ' The size is taken from the cell sizes: 3 × 150 = 450 wide and 35 + 25 = 60 high,
                ' each plus 2, so 452 × 62. With scroll bars turned off, this is the space the
                ' cells get.
                C1FlexGridShushiHyoTotal.Width = totalWidth + 2
                C1FlexGridShushiHyoTotal.Height = totalHeight + 2
            End With

        Catch ex As Exception
            ExceptionProcess(ex)
        End Try

    End Sub

    '=================================================================================
    ' DeleteShushiAll
    '
    ' 機能：DBの収支表を全消去する
    '
    ' 戻値：なし
    '
    ' 備考：
    '=================================================================================
    Private Sub DeleteShushiAll()

        Dim sql As String

        Try

            ' Deletes every row of the table, with no WHERE clause.
            sql = "DELETE FROM ShushiHyo"

            ' The named mutex is shared across processes, so writes from several windows of the
            ' application run one after another. ReleaseMutex in Finally frees it even when a step
            ' throws.
            Using mt As New System.Threading.Mutex(False, APP_NAME & "UPDATE")
                Try
                    mt.WaitOne()

                    '------------------------------
                    ' DELETE文の実行
                    '------------------------------
                    Using con As SQLiteConnection = DBManager.GetConnectDB()
                        Using trn As SQLiteTransaction = con.BeginTransaction()
                            Try
                                Using cmd As SQLiteCommand = con.CreateCommand
                                    cmd.CommandText = sql.ToString()
                                    cmd.ExecuteNonQuery()
                                End Using

                                '馬券購入履歴の削除
                                DBManager.KonyuRirekiSakujo(con, "", "", "")

                                trn.Commit()

                            Catch ex As Exception
                                trn.Rollback()
                                ' Errors are rethrown rather than handled here, so BtnClear_Click
                                ' sees the failure and skips clearing the array and the screen.
                                Throw ex
                            End Try
                        End Using
                    End Using
                Catch ex As Exception
                    Throw ex
                Finally
                    mt.ReleaseMutex()
                End Try
            End Using

        Catch ex As Exception
            Throw ex
        End Try

    End Sub

    '=================================================================================
    ' SetShushiHyo
    '
    ' 機能：収支表を表示する
    '
    ' 戻値：なし
    '
    ' 備考：
    '=================================================================================
    Private Sub SetShushiHyo()

        Dim i As Integer
        Dim r As Integer
        Dim konyuTotal As Integer
        Dim haraimodoshiTotal As Integer
        Dim shushiTotal As Integer

        Try

            '行数
            C1FlexGridShushiHyo.Rows.Count = UBound(_Shushi) + 1

            For r = 1 To UBound(_Shushi)
                i = r

                C1FlexGridShushiHyo.Rows(i).Height = 25

                C1FlexGridShushiHyo.Item(i, 0) = r.ToString
                ' Expects an 8-character date string and cuts it into 4, 2 and 2 characters joined
                ' with slashes.
                C1FlexGridShushiHyo.Item(i, 1) = Mid(_Shushi(r).kaisaibi, 1, 4) & "/" & Mid(_Shushi(r).kaisaibi, 5, 2) & "/" & Mid(_Shushi(r).kaisaibi, 7, 2)
                ' The venue code is shown through KeibaInfo.GetKaijyoName; the raw code stays in
                ' _Shushi for the delete and move actions.
                C1FlexGridShushiHyo.Item(i, 2) = KeibaInfo.GetKaijyoName(_Shushi(r).kaijyoNo)
                C1FlexGridShushiHyo.Item(i, 3) = _Shushi(r).raceNo & "R"
                C1FlexGridShushiHyo.Item(i, 4) = "移動"
                C1FlexGridShushiHyo.Item(i, 5) = _Shushi(r).konyuKin.ToString("#,##0")
                C1FlexGridShushiHyo.Item(i, 6) = _Shushi(r).haraimodoshiKin.ToString("#,##0")
                C1FlexGridShushiHyo.Item(i, 7) = _Shushi(r).shushiKin.ToString("#,##0")
                C1FlexGridShushiHyo.Item(i, 8) = ""

                ' Row styles are set again for every row on each repaint, because a row can now
                ' show a different record after a delete, and the hover handlers swap the button
                ' styles.
                C1FlexGridShushiHyo.SetCellStyle(i, 0, "Title")
                C1FlexGridShushiHyo.SetCellStyle(i, 1, "Output.Center.LightYellow.Black")
                C1FlexGridShushiHyo.SetCellStyle(i, 2, "Output.Center.LightYellow.Black")
                C1FlexGridShushiHyo.SetCellStyle(i, 3, "Output.Center.LightYellow.Black")
                C1FlexGridShushiHyo.SetCellStyle(i, 4, "NormalBtn")
                C1FlexGridShushiHyo.SetCellStyle(i, 5, "Output.Right.LightYellow.Black")
                C1FlexGridShushiHyo.SetCellStyle(i, 6, "Output.Right.LightYellow.Black")
                C1FlexGridShushiHyo.SetCellStyle(i, 7, "Output.Right.LightYellow.Black")
                C1FlexGridShushiHyo.SetCellStyle(i, 8, "DelNormalBtn")
            Next r

            '合計表示
            konyuTotal = 0
            haraimodoshiTotal = 0
            shushiTotal = 0
            ' Totals are summed from the array, not from the grid text, so they match the records
            ' the grid was just painted from.
            For i = 1 To UBound(_Shushi)
                konyuTotal = konyuTotal + _Shushi(i).konyuKin
                haraimodoshiTotal = haraimodoshiTotal + _Shushi(i).haraimodoshiKin
                shushiTotal = shushiTotal + _Shushi(i).shushiKin
            Next i

            ' For example, a grand total of -3,500 gives _Sonkin = 3500, and a total of +1,200
            ' gives 0.
            If shushiTotal < 0 Then
                _Sonkin = -1 * shushiTotal
            Else
                _Sonkin = 0
            End If

            C1FlexGridShushiHyoTotal.Item(1, 0) = konyuTotal.ToString("#,##0")
            C1FlexGridShushiHyoTotal.Item(1, 1) = haraimodoshiTotal.ToString("#,##0")
            C1FlexGridShushiHyoTotal.Item(1, 2) = shushiTotal.ToString("#,##0")

        Catch ex As Exception
            ExceptionProcess(ex)
        End Try

    End Sub

    '=================================================================================
    ' ReadShushiHyo
    '
    ' 機能：ShushiHyoテーブルから収支表一覧を読込む
    '
    ' 戻値：なし
    '
    ' 備考：
    '=================================================================================
    Private Sub ReadShushiHyo()

        Try
            'DB→DataTable
            Dim sql As String = "SELECT * from ShushiHyo ORDER BY kaisaibi ASC,denwashimekiri ASC,kaijyoNo ASC,raceNo ASC"
            Dim su As Integer = 0

            '最初はReDim
            ReDim _Shushi(0)

            Using con As SQLiteConnection = DBManager.GetConnectDB()

                Using da As New SQLiteDataAdapter(sql.ToString, con)

                    Using dt As New DataTable
                        da.Fill(dt)
                        ' One more slot than rows, because element 0 stays unused; su counts from
                        ' 1 while r counts from 0.
                        ReDim _Shushi(dt.Rows.Count)

                        For r As Integer = 0 To dt.Rows.Count - 1
                            su = su + 1
                            _Shushi(su).kaisaibi = TypeChangeCom.DBNull2Str(dt.Rows(r)("kaisaibi"))
                            _Shushi(su).kaijyoNo = TypeChangeCom.DBNull2Str(dt.Rows(r)("kaijyoNo"))
                            _Shushi(su).raceNo = TypeChangeCom.DBNull2Str(dt.Rows(r)("raceNo"))
                            _Shushi(su).denwashimekiri = TypeChangeCom.DBNull2Str(dt.Rows(r)("denwashimekiri"))
                            ' Table columns toshiKin, haraimodoshi and rieki map to the struct
                            ' fields konyuKin, haraimodoshiKin and shushiKin.
                            _Shushi(su).konyuKin = TypeChangeCom.DBNull2Int(dt.Rows(r)("toshiKin"))
                            _Shushi(su).haraimodoshiKin = TypeChangeCom.DBNull2Int(dt.Rows(r)("haraimodoshi"))
                            _Shushi(su).shushiKin = TypeChangeCom.DBNull2Int(dt.Rows(r)("rieki"))
                        Next r
                    End Using
                End Using
            End Using

        Catch ex As Exception
            ExceptionProcess(ex)
        End Try

    End Sub

    '=================================================================================
    ' DeleteShushi
    '
    ' 機能：収支表から1件削除し、再表示する
    '
    ' 戻値：なし
    '
    ' 備考：
    '=================================================================================
    Private Sub DeleteShushi(pDelDataIndex As Integer)

        Try

            Dim sql As New System.Text.StringBuilder("")
            Dim item_su As Integer
            Dim i As Integer
            Dim idx As Integer
            Dim org_shushi() As ShushiStruct

            'データベース処理
            Using mt As New System.Threading.Mutex(False, APP_NAME & "UPDATE")
                Try
                    mt.WaitOne()

                    Using con As SQLiteConnection = DBManager.GetConnectDB()
                        Using trn As SQLiteTransaction = con.BeginTransaction()
                            Try
                                '------------------------------
                                ' DELETE文の実行
                                '------------------------------
                                item_su = UBound(_Shushi)
                                ' With more than one record, the survivors are copied into
                                ' org_shushi and the picked one is deleted. For example, with 3
                                ' records and index 2 deleted, org_shushi(1) = record 1 and
                                ' org_shushi(2) = record 3, and _Shushi is resized to 2.
                                If item_su <> 1 Then
                                    '該当レコードを削除
                                    ReDim org_shushi(item_su - 1)
                                    idx = 0
                                    For i = 1 To UBound(_Shushi)
                                        If i <> pDelDataIndex Then
                                            idx = idx + 1
                                            org_shushi(idx) = _Shushi(i)
                                        Else
                                            sql.Clear()
                                            ' The key is date, venue and race number, so every
                                            ' table row sharing that key is removed, whatever its
                                            ' other columns hold.
                                            sql.Append("DELETE FROM ShushiHyo WHERE kaisaibi=@kaisaibi AND kaijyoNo=@kaijyoNo AND raceNo=@raceNo")

                                            Using cmd As SQLiteCommand = con.CreateCommand
                                                cmd.CommandText = sql.ToString()
                                                cmd.Parameters.AddWithValue("@kaisaibi", _Shushi(i).kaisaibi)
                                                cmd.Parameters.AddWithValue("@kaijyoNo", _Shushi(i).kaijyoNo)
                                                cmd.Parameters.AddWithValue("@raceNo", _Shushi(i).raceNo)
                                                cmd.ExecuteNonQuery()
                                            End Using

                                            '馬券購入履歴の削除
                                            DBManager.KonyuRirekiSakujo(con, _Shushi(i).kaisaibi, _Shushi(i).kaijyoNo, _Shushi(i).raceNo)
                                        End If
                                    Next i

                                    '配列再編成
                                    ReDim _Shushi(item_su - 1)
                                    For j As Integer = 1 To item_su - 1
                                        _Shushi(j) = org_shushi(j)
                                    Next j
                                Else
                                    '全レコードを削除
                                    sql.Clear()
                                    sql.Append("DELETE FROM ShushiHyo WHERE kaisaibi=@kaisaibi And kaijyoNo =@kaijyoNo AND raceNo=@raceNo")

                                    Using cmd As SQLiteCommand = con.CreateCommand
                                        cmd.CommandText = sql.ToString()
                                        cmd.Parameters.AddWithValue("@kaisaibi", _Shushi(1).kaisaibi)
                                        cmd.Parameters.AddWithValue("@kaijyoNo", _Shushi(1).kaijyoNo)
                                        cmd.Parameters.AddWithValue("@raceNo", _Shushi(1).raceNo)
                                        cmd.ExecuteNonQuery()
                                    End Using

                                    '馬券購入履歴の削除
                                    DBManager.KonyuRirekiSakujo(con, _Shushi(1).kaisaibi, _Shushi(1).kaijyoNo, _Shushi(1).raceNo)

                                    ReDim _Shushi(0)
                                End If

                                trn.Commit()

                            Catch ex As Exception
                                trn.Rollback()
                                Throw ex
                            End Try
                        End Using
                    End Using
                Catch ex As Exception
                    Throw ex
                Finally
                    mt.ReleaseMutex()
                End Try
            End Using

            '収支表表示
            SetShushiHyo()

        Catch ex As Exception
            ExceptionProcess(ex)
        Finally
        End Try

    End Sub

    '=================================================================================
    ' RecordShushi
    '
    ' 機能：受取った収支表データをデータベースに記録する
    '
    ' 戻値：なし
    '
    ' 備考：
    '=================================================================================
    Private Sub RecordShushi()

        Try
            Dim sqlSelect As New System.Text.StringBuilder("")

            '------------------------------
            ' 更新 0：データを取得するSQL文の作成
            '------------------------------
            sqlSelect.Append("SELECT * FROM ShushiHyo WHERE kaisaibi=@kaisaibi AND kaijyoNo=@kaijyoNo AND raceNo=@raceNo")

            '排他制御（マルチウインドウで起動した時の同時書き込み回避）
            Using mt As New System.Threading.Mutex(False, APP_NAME & "UPDATE")
                Try
                    'ミューテックスの所有権を要求する
                    mt.WaitOne()

                    '------------------------------
                    ' Insert/Update 1：データベースへの接続開始
                    '------------------------------
                    Using con As SQLiteConnection = DBManager.GetConnectDB()
                        '------------------------------
                        ' Insert/Update 2：トランザクションスタート
                        '------------------------------
                        Using trn As SQLiteTransaction = con.BeginTransaction()
                            Try
                                '------------------------------
                                ' 更新 3：データを取得する
                                '------------------------------
                                Using da0 As New SQLiteDataAdapter(sqlSelect.ToString(), con)
                                    da0.SelectCommand.Parameters.AddWithValue("@kaisaibi", _UketoriShushi.kaisaibi)
                                    da0.SelectCommand.Parameters.AddWithValue("@kaijyoNo", _UketoriShushi.kaijyoNo)
                                    da0.SelectCommand.Parameters.AddWithValue("@raceNo", _UketoriShushi.raceNo)

                                    Using dt0 As New DataTable()
                                        da0.Fill(dt0)

                                        '------------------------------
                                        ' Update or Insert 5：データがある場合は更新処理、ない場合は追加処理
                                        '------------------------------
                                        If dt0.Rows.Count = 1 Then
                                            '既存データ更新設定
                                            da0.UpdateCommand = DBManager.GetSqlUpdateCmd(con, DBManager.TABLE_SHUSHIHYO, DBManager.COL_SHUSHIHYO)
                                        Else
                                            '未登録データのインサート設定
                                            da0.InsertCommand = DBManager.GetSqlInsertCmd(con, DBManager.TABLE_SHUSHIHYO, DBManager.COL_SHUSHIHYO)

                                            '行追加
                                            dt0.Rows.Add()
                                            dt0.Rows(0)("kaisaibi") = _UketoriShushi.kaisaibi
                                            dt0.Rows(0)("kaijyoNo") = _UketoriShushi.kaijyoNo
                                            dt0.Rows(0)("raceNo") = _UketoriShushi.raceNo

                                        End If

                                        '項目更新
                                        dt0.Rows(0)("toshikin") = _UketoriShushi.konyuKin
                                        dt0.Rows(0)("haraimodoshi") = _UketoriShushi.haraimodoshiKin
                                        dt0.Rows(0)("rieki") = _UketoriShushi.shushiKin

                                        da0.Update(dt0)
                                    End Using
                                End Using

                                '------------------------------
                                ' Insert or Update 8：トランザクションコミット
                                '------------------------------
                                trn.Commit()

                            Catch ex As Exception
                                trn.Rollback()
                                Throw ex
                            End Try
                        End Using
                    End Using
                Catch ex As Exception
                    Throw ex
                Finally
                    mt.ReleaseMutex()
                End Try
            End Using

        Catch ex As Exception
            ExceptionProcess(ex)
        End Try

    End Sub

    ''' <summary>
    ''' Returns the loss worked out by the most recent SetShushiHyo call.
    ''' </summary>
    Public Function GetSonkin() As Integer
        Return _Sonkin
    End Function
    Public Function GetKaisaibi() As String
        Return _Kaisaibi
    End Function
    Public Function GetKaijyoNo() As String
        Return _KaijyoNo
    End Function
    Public Function GetRaceNo() As String
        Return _RaceNo
    End Function

    '=================================================================================
    ' FgdShushiHyo_MouseEnterCell
    '
    ' 機能：グリッドのカレントセルが変わった時の処理
    '
    ' 戻値：なし
    '
    ' 備考：
    '=================================================================================
    Private Sub FgdShushiHyo_MouseEnterCell(sender As Object, e As RowColEventArgs) Handles C1FlexGridShushiHyo.MouseEnterCell

        ' The event can name a cell past the current grid size, so such calls are ignored before
        ' any cell style is changed.
        If e.Row >= CType(sender, C1FlexGridBase).Rows.Count OrElse e.Col >= CType(sender, C1FlexGridBase).Cols.Count Then
            Exit Sub
        End If

        Dim sCol As Integer = e.Col
        Dim sRow As Integer = e.Row

        ' Row 0 is the header, so hovering over it never swaps a style.
        If sRow < 1 Then
            Exit Sub
        End If

        ' Only the move and delete button columns change to their focus style while the mouse is
        ' over them; MouseLeaveCell sets them back.
        If sCol.Equals(4) Then
            C1FlexGridShushiHyo.SetCellStyle(sRow, sCol, "FocusBtn")
        ElseIf sCol.Equals(8) Then
            C1FlexGridShushiHyo.SetCellStyle(sRow, sCol, "DelFocusBtn")
        End If

    End Sub

    '=================================================================================
    ' FgdShushiHyo_MouseLeaveCell
    '
    ' 機能：グリッドのカレントセルが変わった時の処理
    '
    ' 戻値：なし
    '
    ' 備考：
    '=================================================================================
    Private Sub FgdShushiHyo_MouseLeaveCell(sender As Object, e As RowColEventArgs) Handles C1FlexGridShushiHyo.MouseLeaveCell

        Dim sCol As Integer = e.Col
        Dim sRow As Integer = e.Row

        If sRow < 1 Then
            Exit Sub
        End If

        If sCol.Equals(4) Then
            C1FlexGridShushiHyo.SetCellStyle(sRow, sCol, "NormalBtn")
        ElseIf sCol.Equals(8) Then
            ' Checks the row against the current row count before restoring the delete button
            ' style, since a delete can shrink the grid while the mouse is still over the cell.
            If sRow <= C1FlexGridShushiHyo.Rows.Count - 1 Then
                C1FlexGridShushiHyo.SetCellStyle(sRow, sCol, "DelNormalBtn")
            End If
        End If

    End Sub


    '=================================================================================
    ' FgdShushiHyo_MouseClick
    '
    ' 機能：グリッドをマウスクリックした時の処理
    '       収支表画面上で過去レースの収支表に移動する
    '
    ' 戻値：なし
    '
    ' 備考：
    '=================================================================================
    Private Sub FgdShushiHyo_MouseClick(sender As Object, e As System.Windows.Forms.MouseEventArgs) Handles C1FlexGridShushiHyo.MouseClick

        Dim sCol As Integer
        Dim sRow As Integer

        Try
            ' MouseRow and MouseCol give the cell under the pointer; grid row r is _Shushi(r)
            ' because SetShushiHyo paints them in the same order.
            sCol = C1FlexGridShushiHyo.MouseCol
            sRow = C1FlexGridShushiHyo.MouseRow

            If sRow < 1 Then
                Exit Sub
            End If

            If sCol = 4 Then
                ' Saves the chosen race for the getters and closes with OK, so the caller can move
                ' to that race.
                _Kaisaibi = _Shushi(sRow).kaisaibi
                _KaijyoNo = _Shushi(sRow).kaijyoNo
                _RaceNo = _Shushi(sRow).raceNo
                DialogResult = DialogResult.OK
                Me.Close()
            ElseIf sCol = 8 Then
                'クリックした行の該当データを削除して再表示
                DeleteShushi(sRow)
            End If

        Catch ex As Exception
            ExceptionProcess(ex)
        End Try

    End Sub

    '=================================================================================
    ' BtnClose_Click
    '
    ' 機能：ボタンクリック時の処理・閉じるボタン押下時の処理
    '
    ' 戻値：なし
    '
    ' 備考：
    '=================================================================================
    Private Sub BtnClose_Click(sender As Object, e As EventArgs) Handles BtnClose.Click

        Try
            'データは記録せず終了する
            Me.Close()

            'ダイアログボックスとして起動された場合、戻り値＝キャンセル
        Catch ex As Exception
            ExceptionProcess(ex)
        End Try

    End Sub

    '=================================================================================
    ' BtnOK_Click
    '
    ' 機能：ボタンクリック時の処理・登録ボタン押下時の処理
    '
    ' 戻値：なし
    '
    ' 備考：
    '=================================================================================
    Private Sub BtnOK_Click(sender As Object, e As EventArgs) Handles BtnOK.Click

        ' OK is returned with none of the race fields set, so the caller sees the getters'
        ' defaults.
        DialogResult = DialogResult.OK
        Me.Close()

    End Sub

    '=================================================================================
    ' BtnClear_Click
    '
    ' 機能：ボタンクリック時の処理・クリアボタン押下時の処理
    '
    ' 戻値：なし
    '
    ' 備考：
    '=================================================================================
    Private Sub BtnClear_Click(sender As Object, e As EventArgs) Handles BtnClear.Click

        Try

            '収支表データベースから全削除
            DeleteShushiAll()

            '収支表配列から全削除
            ReDim _Shushi(0)

            '画面をクリア
            SetShushiHyo()

        Catch ex As Exception
            ExceptionProcess(ex)
        End Try

    End Sub

    '=================================================================================
    ' BtnRecord_Click
    '
    ' 機能：ボタンクリック時の処理・記録ボタン押下時の処理
    '
    ' 戻値：なし
    '
    ' 備考：
    '=================================================================================
    Private Sub BtnRecord_Click(sender As Object, e As EventArgs) Handles BtnRecord.Click

        Try
            'データベースに記録
            RecordShushi()

            'データベースから読込
            ReadShushiHyo()

            'データベースから読込んだデータで画面を再描画
            SetShushiHyo()

        Catch ex As Exception
            ExceptionProcess(ex)
        End Try

    End Sub

End Class
