' Fills a payout grid for one race from the HARAI table, sorts horse race records with a merge
' sort, and handles clicks on the odds and purchased-ticket grids. Header-row clicks store a sort
' key in _OddsSort or _KaimeSort and redraw, so the chosen order persists across later refreshes.
' Data-row clicks toggle odds selections, delete a ticket, or change its purchase amount. The
' ticket arrays are 1-based, so grid row r maps to array element r-1, because grid rows 0 and 1
' are headers. Ticket edits are recorded, reloaded with _Kaisaibi, _KaijyoNo and _RaceNo,
' re-sorted with the saved key, and redrawn in that order.
Partial Class KeibaRaceCardForm
    Inherits System.Windows.Forms.Form

#Region " 払戻情報表示処理 "
    ''' <summary>
    ''' Reads the single HARAI row for the race and writes into fixed grid blocks: refund text goes
    ''' in row 17, column 0, and each bet type uses a column pair. The pairs are (0,1) win and
    ''' place, (2,3) bracket quinella and quinella, (4,5) wide and exacta, and (6,7) trio and
    ''' trifecta. Upper-block payouts start at row 2 and lower-block payouts at row 10.
    ''' </summary>
    Private Sub HaraimodoshiSet(ByVal pKaisaibi As String, ByVal pKaijyoNo As String, ByVal pRaceNo As String)

        Try

            Dim i As Integer

            ' text gathers refunded horse numbers, and text2 gathers refunded brackets and
            ' same-bracket entries, so they can be joined into one line later.
            Dim text As New System.Text.StringBuilder("")
            Dim text2 As New System.Text.StringBuilder("")

            Dim Row As Integer


            ' The three keys are bound as parameters rather than concatenated into the SQL text.
            Dim cSQL As New System.Text.StringBuilder("")
            cSQL.Append("SELECT * FROM HARAI WHERE Kaisaibi=@Kaisaibi")
            cSQL.Append(" AND KaijyoNo=@KaijyoNo")
            cSQL.Append(" AND RaceNo=@RaceNo")

            Using Conn As SQLite.SQLiteConnection = DBManager.GetConnectDB
                Using AdapterOpen As New SQLite.SQLiteDataAdapter(cSQL.ToString, Conn)

                    ' A parameter that is Nothing is bound as an empty string instead.
                    AdapterOpen.SelectCommand.Parameters.AddWithValue("@Kaisaibi", If(pKaisaibi, ""))
                    AdapterOpen.SelectCommand.Parameters.AddWithValue("@KaijyoNo", If(pKaijyoNo, ""))
                    AdapterOpen.SelectCommand.Parameters.AddWithValue("@RaceNo", If(pRaceNo, ""))

                    Using HaraiDt As New Data.DataTable

                        AdapterOpen.Fill(HaraiDt)

                        ' Only an exact single match fills the grid. With no row or several rows
                        ' nothing is written here, and the grid stays as ReadRaceInfo cleared it.
                        If HaraiDt.Rows.Count = 1 Then

                            text.Clear()
                            ' Checks the columns HenkanUma1 to HenkanUma28, where a value of "1"
                            ' marks a refunded horse. The prefix is written only on the first hit
                            ' and a separator before each later one, so flags on 3 and 7 give
                            ' "返還馬番：3番、7番".
                            For i = 1 To 28
                                If DBNull2Str(HaraiDt.Rows(0).Item("HenkanUma" & i.ToString)) = "1" Then
                                    If text.ToString = "" Then
                                        text.Append("返還馬番：")
                                    Else
                                        text.Append("、")
                                    End If
                                    text.Append(i.ToString & "番")
                                End If
                            Next i

                            text2.Clear()
                            ' Checks the bracket flags 1 to 8 with the same prefix-then-separator
                            ' pattern as the horse loop.
                            For i = 1 To 8
                                If DBNull2Str(HaraiDt.Rows(0).Item("HenkanWaku" & i.ToString)) = "1" Then
                                    If text2.ToString = "" Then
                                        text2.Append("返還枠番：")
                                    Else
                                        text2.Append("、")
                                    End If
                                    text2.Append(i.ToString & "枠")
                                End If
                            Next

                            ' Same-bracket flags append to the same text2, so the prefix appears
                            ' once across both loops; for example, HenkanWaku2 and HenkanDoWaku5
                            ' give "返還枠番：2枠、5枠同枠".
                            For i = 1 To 8
                                If DBNull2Str(HaraiDt.Rows(0).Item("HenkanDoWaku" & i.ToString)) = "1" Then
                                    If text2.ToString = "" Then
                                        text2.Append("返還枠番：")
                                    Else
                                        text2.Append("、")
                                    End If
                                    text2.Append(i.ToString & "枠同枠")
                                End If
                            Next

                            ' The four branches cover every empty/non-empty combination, and "、"
                            ' joins the two parts only when both have content.
                            If text.ToString = "" AndAlso text2.ToString = "" Then
                                C1FlexGridHaraimodoshi(17, 0) = "返還情報:なし"
                            ElseIf text.ToString <> "" AndAlso text2.ToString <> "" Then
                                C1FlexGridHaraimodoshi(17, 0) = "返還情報:" & text.ToString & "、" & text2.ToString
                            ElseIf text.ToString <> "" AndAlso text2.ToString = "" Then
                                C1FlexGridHaraimodoshi(17, 0) = "返還情報:" & text.ToString
                            ElseIf text.ToString = "" AndAlso text2.ToString <> "" Then
                                C1FlexGridHaraimodoshi(17, 0) = "返還情報:" & text2.ToString
                            End If

                            '◎単勝
                            If DBNull2Str(HaraiDt.Rows(0).Item("TokubaraiFlag1")) = "1" Then
                                Row = 2
                                C1FlexGridHaraimodoshi(Row, 1) = "特払:70円"
                            Else
                                ' Row starts one above the block and is incremented before each
                                ' write, so filled slots pack without gaps. For example, if slots
                                ' 1 and 3 are filled and slot 2 is "00", the payouts land in rows
                                ' 2 and 3.
                                Row = 1
                                For i = 1 To 3
                                    Dim work As String = DBNull2Str(HaraiDt.Rows(0).Item("PayTanshoUmaban" & i.ToString))
                                    ' "00" or an empty string marks an unused slot, and that slot
                                    ' is skipped without advancing Row.
                                    If work <> "00" AndAlso work <> "" Then
                                        Row = Row + 1
                                        C1FlexGridHaraimodoshi(Row, 0) = work
                                        ' The amount is formatted with thousands separators, so
                                        ' 1234 becomes "1,234円".
                                        C1FlexGridHaraimodoshi(Row, 1) = DBNull2Int(HaraiDt.Rows(0).Item("PayTanshoPay" & i.ToString)).ToString("#,0") & "円"
                                    End If
                                Next
                            End If

                            '◎複勝
                            If DBNull2Str(HaraiDt.Rows(0).Item("TokubaraiFlag2")) = "1" Then
                                Row = 10
                                C1FlexGridHaraimodoshi(Row, 1) = "特払:70円"
                            Else
                                Row = 9
                                ' Place has up to five slots, which fill rows 10 to 14 of the
                                ' lower block.
                                For i = 1 To 5
                                    Dim work As String = DBNull2Str(HaraiDt.Rows(0).Item("PayFukushoUmaban" & i.ToString))
                                    If work <> "00" AndAlso work <> "" Then
                                        Row = Row + 1
                                        C1FlexGridHaraimodoshi(Row, 0) = work
                                        C1FlexGridHaraimodoshi(Row, 1) = DBNull2Int(HaraiDt.Rows(0).Item("PayFukushoPay" & i.ToString)).ToString("#,0") & "円"
                                    End If
                                Next i
                            End If

                            '◎枠連
                            If DBNull2Str(HaraiDt.Rows(0).Item("TokubaraiFlag3")) = "1" Then
                                Row = 2
                                C1FlexGridHaraimodoshi(Row, 3) = "特払:70円"
                            Else
                                Row = 1
                                For i = 1 To 3
                                    Dim work As String = DBNull2Str(HaraiDt.Rows(0).Item("PayWakurenKumi" & i.ToString))
                                    If work <> "00" AndAlso work <> "" Then
                                        Row = Row + 1
                                        ' The bracket pair is stored as two single-digit
                                        ' characters, so "36" is shown as "3-6".
                                        C1FlexGridHaraimodoshi(Row, 2) = Mid(work, 1, 1) & "-" & Mid(work, 2, 1)
                                        C1FlexGridHaraimodoshi(Row, 3) = DBNull2Int(HaraiDt.Rows(0).Item("PayWakurenPay" & i.ToString)).ToString("#,0") & "円"
                                    End If
                                Next i
                            End If

                            '●馬連
                            If DBNull2Str(HaraiDt.Rows(0).Item("TokubaraiFlag4")) = "1" Then
                                Row = 10
                                C1FlexGridHaraimodoshi(Row, 3) = "特払:70円"
                            Else
                                Row = 9
                                For i = 1 To 3
                                    Dim work As String = DBNull2Str(HaraiDt.Rows(0).Item("PayUmarenKumi" & i.ToString))
                                    ' Horse-pair codes are four characters, so the empty marker
                                    ' here is "0000" rather than "00".
                                    If work <> "0000" AndAlso work <> "" Then
                                        Row = Row + 1
                                        ' Each horse takes two digits, so "0712" is shown as
                                        ' "07-12".
                                        C1FlexGridHaraimodoshi(Row, 2) = Mid(work, 1, 2) & "-" & Mid(work, 3, 2)
                                        C1FlexGridHaraimodoshi(Row, 3) = DBNull2Int(HaraiDt.Rows(0).Item("PayUmarenPay" & i.ToString)).ToString("#,0") & "円"
                                    End If
                                Next i
                            End If
                            '◎ワイド
                            If DBNull2Str(HaraiDt.Rows(0).Item("TokubaraiFlag5")) = "1" Then
                                Row = 2
                                C1FlexGridHaraimodoshi(Row, 5) = "特払:70円"
                            Else
                                Row = 1
                                ' Wide has up to seven slots, which fill rows 2 to 8 and stop just
                                ' above the lower block that starts at row 10.
                                For i = 1 To 7
                                    Dim work As String = DBNull2Str(HaraiDt.Rows(0).Item("PayWideKumi" & i.ToString))
                                    If work <> "0000" AndAlso work <> "" Then
                                        Row = Row + 1
                                        C1FlexGridHaraimodoshi(Row, 4) = Mid(work, 1, 2) & "-" & Mid(work, 3, 2)
                                        C1FlexGridHaraimodoshi(Row, 5) = DBNull2Int(HaraiDt.Rows(0).Item("PayWidePay" & i.ToString)).ToString("#,0") & "円"
                                    End If
                                Next
                            End If

                            '◎馬単
                            If DBNull2Str(HaraiDt.Rows(0).Item("TokubaraiFlag6")) = "1" Then
                                Row = 10
                                C1FlexGridHaraimodoshi(Row, 5) = "特払:70円"
                            Else
                                Row = 9
                                ' Exacta has up to six slots, which fill rows 10 to 15 and stay
                                ' below the refund line in row 17.
                                For i = 1 To 6
                                    Dim work As String = DBNull2Str(HaraiDt.Rows(0).Item("PayUmatanKumi" & i.ToString))
                                    If work <> "0000" AndAlso work <> "" Then
                                        Row = Row + 1
                                        C1FlexGridHaraimodoshi(Row, 4) = Mid(work, 1, 2) & "-" & Mid(work, 3, 2)
                                        C1FlexGridHaraimodoshi(Row, 5) = DBNull2Int(HaraiDt.Rows(0).Item("PayUmatanPay" & i.ToString)).ToString("#,0") & "円"
                                    End If
                                Next
                            End If

                            '◎三連複
                            If DBNull2Str(HaraiDt.Rows(0).Item("TokubaraiFlag7")) = "1" Then
                                Row = 2
                                C1FlexGridHaraimodoshi(Row, 7) = "特払:70円"
                            Else
                                Row = 1
                                For i = 1 To 3
                                    Dim work As String = DBNull2Str(HaraiDt.Rows(0).Item("PaySanrenpukuKumi" & i.ToString))
                                    ' Trio and trifecta codes are six characters, two per horse,
                                    ' with "000000" marking an unused slot.
                                    If work <> "000000" AndAlso work <> "" Then
                                        Row = Row + 1
                                        ' A code of "010512" is shown as "01-05-12".
                                        C1FlexGridHaraimodoshi(Row, 6) = Mid(work, 1, 2) & "-" & Mid(work, 3, 2) & "-" & Mid(work, 5, 2)
                                        C1FlexGridHaraimodoshi(Row, 7) = DBNull2Int(HaraiDt.Rows(0).Item("PaySanrenpukuPay" & i.ToString)).ToString("#,0") & "円"
                                    End If
                                Next

                            End If

                            '◎三連単
                            If DBNull2Str(HaraiDt.Rows(0).Item("TokubaraiFlag8")) = "1" Then
                                Row = 10
                                C1FlexGridHaraimodoshi(Row, 7) = "特払:70円"
                            Else
                                Row = 9
                                ' Trifecta has up to six slots in rows 10 to 15, using the same
                                ' layout as exacta but in columns 6 and 7.
                                For i = 1 To 6
                                    Dim work As String = DBNull2Str(HaraiDt.Rows(0).Item("PaySanrentanKumi" & i.ToString))
                                    If work <> "000000" AndAlso work <> "" Then
                                        Row = Row + 1
                                        C1FlexGridHaraimodoshi(Row, 6) = Mid(work, 1, 2) & "-" & Mid(work, 3, 2) & "-" & Mid(work, 5, 2)
                                        C1FlexGridHaraimodoshi(Row, 7) = DBNull2Int(HaraiDt.Rows(0).Item("PaySanrentanPay" & i.ToString)).ToString("#,0") & "円"
                                    End If
                                Next
                            End If

                        End If

                    End Using
                End Using
            End Using

        Catch ex As Exception
            ' Any failure, including a missing column name, is handed to ExceptionProcess, and
            ' cells already written stay on the grid.
            Call ExceptionProcess(ex)
        End Try
    End Sub
#End Region

#Region " マージソート処理（レース結果状態表示変更ボタンクリック時）"
    ''' <summary>
    ''' Recursive top-down merge sort over the inclusive range pStart..pEnd, ordering by
    ''' kakuteiJyuni ascending and then by umaban ascending. pTmp must cover every index up to pEnd.
    ''' A range with pStart &gt;= pEnd is already sorted and is returned untouched.
    ''' </summary>
    Sub UmaRaceMergeSortKekka(ByRef pData() As DBAccess.UmaRaceStruct, ByRef pTmp() As DBAccess.UmaRaceStruct, ByVal pStart As Integer, ByVal pEnd As Integer)

        Try

            If pStart < pEnd Then
                ' Integer division splits the range, so 1..5 gives mid 3 with halves 1..3 and
                ' 4..5.
                Dim mid As Integer = (pStart + pEnd) \ 2

                '再起的にマージソートをおこなっている
                Call UmaRaceMergeSortKekka(pData, pTmp, pStart, mid)
                Call UmaRaceMergeSortKekka(pData, pTmp, mid + 1, pEnd)

                'マージソートがおわったら、結果をマージしていく。
                '前段は(start ～ mid)、後段は(mid + 1 ～ end)

                Dim i1 As Integer = pStart
                ' i1 walks the front half and i2 walks the back half, and each half is already
                ' sorted by the recursive calls above.
                Dim i2 As Integer = mid + 1

                Dim i As Integer

                'tmpに両者を見比べながらデータを格納する
                For i = pStart To pEnd
                    ' The front element is taken when the back half is exhausted, or when the
                    ' front half still has data and its element comes first by rank and then horse
                    ' number. For example, merging front (2,5),(3,1) with back (1,4) yields
                    ' (1,4),(2,5),(3,1).
                    If i2 = pEnd + 1 OrElse (i1 < mid + 1 AndAlso (pData(i1).kakuteiJyuni < pData(i2).kakuteiJyuni OrElse (pData(i1).kakuteiJyuni = pData(i2).kakuteiJyuni AndAlso pData(i1).umaban < pData(i2).umaban))) Then
                        '・前段にデータが残っているかつ(後段のデータがなくなった、または比較して前段の方の値が小さい)
                        '　なら前段のデータをコピー

                        pTmp(i) = pData(i1)
                        i1 = i1 + 1
                    Else
                        '・後段にデータが残っているかつ(前段のデータがなくなった、または比較して後段の方の値が小さい)
                        '　なら後段のデータをコピー

                        pTmp(i) = pData(i2)
                        i2 = i2 + 1
                    End If
                Next i

                'コピー完了したら、メインのデータにコピーする
                For i = pStart To pEnd
                    ' Copying back is needed because the caller's next merge level reads its
                    ' sorted halves from pData, not from pTmp.
                    pData(i) = pTmp(i)
                Next i
            End If

        Catch ex As Exception
            ' Exceptions are passed up so that the recursion stops at the first failure and the
            ' caller decides how to report it.
            Throw ex
        End Try

    End Sub
#End Region

#Region " 馬情報表示（１）_オッズ処理 "
    Private Sub C1FlexGridSelectOddsKachishiki_Paint(sender As Object, e As PaintEventArgs) Handles C1FlexGridSelectOddsKachishiki.Paint
        ' On each repaint of the grid, every HostedControl in _OddsKachishiki is asked to update
        ' its position.
        For Each item As HostedControl In _OddsKachishiki
            item.UpdatePosition1()
        Next
    End Sub

    ''' <summary>
    ''' Returns 1 to 8 for the first checked radio button, tested in order, and returns 0 when none
    ''' is checked.
    ''' </summary>
    Private Function GetOddsKachishiki() As Integer

        Dim ret As Integer

        ret = 0
        If RdoOddsKachishiki1.Checked = True Then
            ret = 1
        ElseIf RdoOddsKachishiki2.Checked = True Then
            ret = 2
        ElseIf RdoOddsKachishiki3.Checked = True Then
            ret = 3
        ElseIf RdoOddsKachishiki4.Checked = True Then
            ret = 4
        ElseIf RdoOddsKachishiki5.Checked = True Then
            ret = 5
        ElseIf RdoOddsKachishiki6.Checked = True Then
            ret = 6
        ElseIf RdoOddsKachishiki7.Checked = True Then
            ret = 7
        ElseIf RdoOddsKachishiki8.Checked = True Then
            ret = 8
        End If

        Return ret

    End Function

    Private Sub C1FlexGridType1OddsHyo_MouseClick(sender As Object, e As MouseEventArgs) Handles C1FlexGridType1OddsHyo.MouseClick
        Try

            Dim row As Integer, col As Integer, i As Integer
            col = C1FlexGridType1OddsHyo.MouseCol
            row = C1FlexGridType1OddsHyo.MouseRow

            ' Header clicks map columns to sort keys: columns 1 to 6 give 1, column 7 gives 5,
            ' column 8 gives 3, and column 11 gives 4. The key is stored in _OddsSort before
            ' OddsSort reorders the data and SetOdds redraws; other columns do nothing.
            If row = 1 Then
                Dim kachishiki As Integer
                kachishiki = GetOddsKachishiki()
                If col >= 1 AndAlso col <= 6 Then
                    _OddsSort = 1
                    OddsSort(_OddsSort)
                    SetOdds()
                ElseIf col = 7 Then
                    _OddsSort = 5
                    OddsSort(_OddsSort)
                    SetOdds()
                ElseIf col = 8 Then
                    _OddsSort = 3
                    OddsSort(_OddsSort)
                    SetOdds()
                ElseIf col = 11 Then
                    _OddsSort = 4
                    OddsSort(_OddsSort)
                    SetOdds()
                End If
            ElseIf row >= 2 Then
                ' Column 7 is the selection mark, and grid row r maps to _Odds(r-1).
                If col = 7 Then
                    ' A left click toggles a single row, updating both the cell glyph and
                    ' selectFlg directly, so no redraw is needed.
                    If e.Button = MouseButtons.Left Then
                        If C1FlexGridType1OddsHyo(row, col).ToString = "□" Then
                            C1FlexGridType1OddsHyo(row, col) = "■"
                            _Odds(row - 1).selectFlg = 1
                        Else
                            C1FlexGridType1OddsHyo(row, col) = "□"
                            _Odds(row - 1).selectFlg = 0
                        End If
                    Else
                        ' Any other button on an unmarked cell marks this row and then walks
                        ' upward, stopping at the first record already selected, and SetOdds then
                        ' redraws. For example, clicking row 6 when _Odds(2) is already selected
                        ' sets indexes 5, 4 and 3. The loop never goes below index 1.
                        If C1FlexGridType1OddsHyo(row, col).ToString = "□" Then
                            For i = row - 1 To 1 Step -1
                                If Not _Odds(i).selectFlg = 1 Then
                                    _Odds(i).selectFlg = 1
                                Else
                                    Exit For
                                End If
                            Next
                            SetOdds()
                        End If
                    End If
                End If
            End If

        Catch ex As Exception
            Call ExceptionProcess(ex)
        End Try
    End Sub

#End Region

#Region " 馬情報表示（２）_回目処理 "
    Private Sub C1FlexGridKaimeHyo_MouseClick(sender As Object, e As MouseEventArgs) Handles C1FlexGridKaimeHyo.MouseClick

        Try

            Dim row As Integer, col As Integer
            row = C1FlexGridKaimeHyo.MouseRow
            col = C1FlexGridKaimeHyo.MouseCol

            ' Header columns 1 to 8 give key 1, 9 gives 2, 10 gives 3, 11 gives 4, 13 or 14 give
            ' 5, and 15 gives 10. The key is saved in _KaimeSort, GetSortKaime returns the
            ' reordered array, and KaimeSet redraws it.
            If row = 1 Then

                If col >= 1 AndAlso col <= 8 Then
                    _KaimeSort = 1
                    _Kaime = KaimeCom.GetSortKaime(_KaimeSort, _Kaime)
                    KaimeSet()
                ElseIf col = 9 Then
                    _KaimeSort = 2
                    _Kaime = KaimeCom.GetSortKaime(_KaimeSort, _Kaime)
                    KaimeSet()
                ElseIf col = 10 Then
                    _KaimeSort = 3
                    _Kaime = KaimeCom.GetSortKaime(_KaimeSort, _Kaime)
                    KaimeSet()
                ElseIf col = 11 Then
                    _KaimeSort = 4
                    _Kaime = KaimeCom.GetSortKaime(_KaimeSort, _Kaime)
                    KaimeSet()
                ElseIf col = 13 OrElse col = 14 Then
                    _KaimeSort = 5
                    _Kaime = KaimeCom.GetSortKaime(_KaimeSort, _Kaime)
                    KaimeSet()
                ElseIf col = 15 Then
                    _KaimeSort = 10
                    _Kaime = KaimeCom.GetSortKaime(_KaimeSort, _Kaime)
                    KaimeSet()
                End If

            ElseIf row >= 2 Then

                ' Column 8 deletes the ticket shown on this row. The edited array is recorded,
                ' reloaded for the current race, re-sorted with the saved key, and redrawn along
                ' with the totals, so the grid order stays consistent with the header choice.
                If C1FlexGridKaimeHyo.MouseCol = 8 Then
                    Call DeleteKaime(row - 1)
                    Call KaimeRecord()
                    _Kaime = GetKaime(_Kaisaibi, _KaijyoNo, _RaceNo)
                    _Kaime = KaimeCom.GetSortKaime(_KaimeSort, _Kaime)

                    Call KaimeSet()
                    Call KaimeTotalSet()

                ElseIf C1FlexGridKaimeHyo.MouseCol = 14 Then
                    Dim cost As Integer

                    ' Column 13 holds the current amount, which becomes the dialog's starting
                    ' value, while column 14 acts as the change button.
                    cost = FlexGridCom.GetCellValue(C1FlexGridKaimeHyo, row, 13)

                    Using frm As New KonyuKinChangeForm(cost)
                        ' The amount is updated and re-recorded only when the dialog returns OK;
                        ' cancelling leaves the array and the grid unchanged.
                        If frm.ShowDialog = Windows.Forms.DialogResult.OK Then
                            cost = frm.GetKonyuKin

                            _Kaime(row - 1).konyuKin = cost

                            Call KaimeRecord()
                            _Kaime = GetKaime(_Kaisaibi, _KaijyoNo, _RaceNo)
                            _Kaime = KaimeCom.GetSortKaime(_KaimeSort, _Kaime)

                            Call KaimeSet()
                            Call KaimeTotalSet()
                        End If
                    End Using
                End If
            End If

        Catch ex As Exception
            Call ExceptionProcess(ex)
        End Try

    End Sub

    Private Sub C1FlexGridKaimeHyo_MouseEnterCell(sender As Object, e As C1.Win.C1FlexGrid.RowColEventArgs) Handles C1FlexGridKaimeHyo.MouseEnterCell

        Dim col As Integer = e.Col
        Dim row As Integer = e.Row

        ' Hover styling applies only to data rows within the grid and only to the delete column
        ' (8) and the change column (14), matching the two clickable columns in MouseClick.
        If row >= 2 AndAlso row <= C1FlexGridKaimeHyo.Rows.Count - 1 AndAlso col.Equals(8) Then
            C1FlexGridKaimeHyo.SetCellStyle(row, col, "DelFocusBtn")
        End If
        If row >= 2 AndAlso row <= C1FlexGridKaimeHyo.Rows.Count - 1 AndAlso col.Equals(14) Then
            C1FlexGridKaimeHyo.SetCellStyle(row, col, "RefFocusBtn")
        End If

    End Sub

    Private Sub C1FlexGridKaimeHyo_MouseLeaveCell(sender As Object, e As C1.Win.C1FlexGrid.RowColEventArgs) Handles C1FlexGridKaimeHyo.MouseLeaveCell

        Dim col As Integer = e.Col
        Dim row As Integer = e.Row

        ' Restores the normal styles when the pointer leaves, pairing with MouseEnterCell so a
        ' button never stays highlighted.
        If row >= 2 AndAlso row <= C1FlexGridKaimeHyo.Rows.Count - 1 AndAlso col.Equals(8) Then
            C1FlexGridKaimeHyo.SetCellStyle(row, col, "DelNormalBtn")
        End If
        If row >= 2 AndAlso row <= C1FlexGridKaimeHyo.Rows.Count - 1 AndAlso col.Equals(14) Then
            C1FlexGridKaimeHyo.SetCellStyle(row, col, "RefNormalBtn")
        End If

    End Sub

    ''' <summary>
    ''' Removes one element from the 1-based _Kaime, whose index 0 is not used for data, and expects
    ''' pDelDataIndex to be between 1 and UBound(_Kaime).
    ''' </summary>
    Private Sub DeleteKaime(ByVal pDelDataIndex As Integer)

        Try

            Dim i As Integer
            Dim n As Integer

            Dim w() As KeibaCom.KaimeCom.KaimeStruct

            Dim max As Integer

            max = UBound(_Kaime)

            ' With a single ticket, the array shrinks to index 0 only, which leaves no ticket
            ' data.
            If max = 1 Then
                ReDim _Kaime(0)
            Else
                'ワークDBにデータを作成
                ReDim w(max - 1)

                n = 0
                ' Copies every element except the deleted one into w, packed from index 1. For
                ' example, with max 4 and index 2 deleted, w(1), w(2) and w(3) receive the old
                ' elements 1, 3 and 4.
                For i = 1 To UBound(_Kaime)

                    If i = pDelDataIndex Then
                        'skip
                    Else
                        n = n + 1
                        w(n) = _Kaime(i)
                    End If

                Next i

                'データベースを再作成
                ReDim _Kaime(max - 1)

                For i = 1 To max - 1

                    _Kaime(i) = w(i)

                Next i
            End If

        Catch ex As Exception
            Call ExceptionProcess(ex)
        End Try

    End Sub

#End Region

End Class
