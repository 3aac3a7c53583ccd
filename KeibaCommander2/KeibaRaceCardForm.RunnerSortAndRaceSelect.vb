' Sorts a race's runner rows by a chosen display column and reloads the whole race card when the
' user picks a different race. The sort is a recursive top-down merge sort over an inclusive index
' range of the caller's array, using a caller-supplied scratch array of the same length. Each
' column has its own comparison key, and ties fall back to umaban ascending. Race selection opens
' a dialog for the current _Kaisaibi. It then refreshes, in order, the title, the odds labels, the
' race info, the runners, the odds grid, the kaime list and its totals, and the payouts, all
' through the form's shared fields.
Partial Class KeibaRaceCardForm
    Inherits Form


    ''' <summary>
    ''' Sorts pData(pStart..pEnd) in place, inclusive at both ends, ascending by the key of column
    ''' pColIndex. The one exception is _COL_BLINKER, which sorts descending. pTmp is the merge
    ''' buffer and must reach index pEnd. Only that slice of pTmp is written, and its contents are
    ''' overwritten. An unmatched column falls back to sorting by umaban.
    ''' </summary>
    Public Sub ShussohyoMergeSort1(ByVal pColIndex As Integer, ByRef pData() As DBAccess.UmaRaceStruct, ByRef pTmp() As DBAccess.UmaRaceStruct, ByVal pStart As Integer, ByVal pEnd As Integer)
        Try
            ' A range of zero or one element is already sorted, so recursion stops here; pStart >
            ' pEnd also does nothing.
            If pStart < pEnd Then

                ' Integer division splits the range so that the left half holds the extra element.
                ' For example, pStart=0 and pEnd=4 give lMid=2, so the halves are 0..2 and 3..4.
                Dim lMid As Integer = (pStart + pEnd) \ 2

                ' Both halves are sorted before merging, so each merge below reads two
                ' already-ordered runs in pData.
                ShussohyoMergeSort1(pColIndex, pData, pTmp, pStart, lMid)
                ShussohyoMergeSort1(pColIndex, pData, pTmp, lMid + 1, pEnd)

                ' lIndexI walks the left run up to lMid, and lIndexJ walks the right run up to
                ' pEnd. Each merge loop fills pTmp(pStart..pEnd) one slot per pass.
                Dim lIndexI As Integer = pStart
                Dim lIndexJ As Integer = lMid + 1

                Dim lColIndex As Integer = pColIndex
                If lColIndex = _COL_UMABAN Then
                    For lIndexK = pStart To pEnd
                        ' The left element is taken when the right run is spent (lIndexJ =
                        ' pEnd+1), or when the left run still has items and its key is smaller.
                        ' Otherwise the right element is taken, including on equal keys. With left
                        ' umaban {2,5} and right umaban {3}, the output order is 2, 3, 5.
                        If (lIndexJ = pEnd + 1) OrElse ((lIndexI < lMid + 1) AndAlso (pData(lIndexI).umaban < pData(lIndexJ).umaban)) Then
                            pTmp(lIndexK) = pData(lIndexI)
                            lIndexI += 1
                        Else
                            pTmp(lIndexK) = pData(lIndexJ)
                            lIndexJ += 1
                        End If
                    Next

                ElseIf lColIndex = _COL_WAKUBAN Then
                    For lIndexK = pStart To pEnd
                        ' The key is wakuban, and horses in the same wakuban are ordered by
                        ' umaban.
                        If (lIndexJ = pEnd + 1) OrElse ((lIndexI < lMid + 1) AndAlso ((pData(lIndexI).wakuban < pData(lIndexJ).wakuban) OrElse ((pData(lIndexI).wakuban = pData(lIndexJ).wakuban) AndAlso (pData(lIndexI).umaban < pData(lIndexJ).umaban)))) Then
                            pTmp(lIndexK) = pData(lIndexI)
                            lIndexI += 1
                        Else
                            pTmp(lIndexK) = pData(lIndexJ)
                            lIndexJ += 1
                        End If
                    Next

                ElseIf lColIndex = _COL_NYUSEN Then
                    For lIndexK = pStart To pEnd
                        ' UmaZeroToMax turns a zero nyusenJyuni into 18 before comparing. A zero
                        ' therefore sorts after rankings 1 to 17, and umaban decides ties,
                        ' including ties with a real 18.
                        If (lIndexJ = pEnd + 1) OrElse ((lIndexI < lMid + 1) AndAlso ((UmaZeroToMax(pData(lIndexI).nyusenJyuni) < UmaZeroToMax(pData(lIndexJ).nyusenJyuni)) OrElse ((UmaZeroToMax(pData(lIndexI).nyusenJyuni) = UmaZeroToMax(pData(lIndexJ).nyusenJyuni)) AndAlso (pData(lIndexI).umaban < pData(lIndexJ).umaban)))) Then
                            pTmp(lIndexK) = pData(lIndexI)
                            lIndexI += 1
                        Else
                            pTmp(lIndexK) = pData(lIndexJ)
                            lIndexJ += 1
                        End If
                    Next

                ElseIf lColIndex = _COL_KAKUTEI Then
                    For lIndexK = pStart To pEnd
                        ' The same zero-to-18 mapping as the nyusen column is applied to
                        ' kakuteiJyuni, with umaban as the tiebreak.
                        If (lIndexJ = pEnd + 1) OrElse ((lIndexI < lMid + 1) AndAlso ((UmaZeroToMax(pData(lIndexI).kakuteiJyuni) < UmaZeroToMax(pData(lIndexJ).kakuteiJyuni)) OrElse ((UmaZeroToMax(pData(lIndexI).kakuteiJyuni) = UmaZeroToMax(pData(lIndexJ).kakuteiJyuni)) AndAlso (pData(lIndexI).umaban < pData(lIndexJ).umaban)))) Then
                            pTmp(lIndexK) = pData(lIndexI)
                            lIndexI += 1
                        Else
                            pTmp(lIndexK) = pData(lIndexJ)
                            lIndexJ += 1
                        End If
                    Next

                ElseIf lColIndex = _COL_BAMEI Then
                    For lIndexK = pStart To pEnd
                        ' The bamei strings are compared with VB's < operator, so their order
                        ' follows the file's Option Compare setting. Equal names are ordered by
                        ' umaban.
                        If (lIndexJ = pEnd + 1) OrElse ((lIndexI < lMid + 1) AndAlso ((pData(lIndexI).bamei < pData(lIndexJ).bamei) OrElse ((pData(lIndexI).bamei = pData(lIndexJ).bamei) AndAlso (pData(lIndexI).umaban < pData(lIndexJ).umaban)))) Then
                            pTmp(lIndexK) = pData(lIndexI)
                            lIndexI += 1
                        Else
                            pTmp(lIndexK) = pData(lIndexJ)
                            lIndexJ += 1
                        End If
                    Next

                ElseIf lColIndex = _COL_SEIREI Then
                    For lIndexK = pStart To pEnd
                        ' This is a three-level key: sexCd first, then barei within the same
                        ' sexCd, then umaban when both match.
                        If (lIndexJ = pEnd + 1) OrElse ((lIndexI < lMid + 1) AndAlso ((pData(lIndexI).sexCd < pData(lIndexJ).sexCd) OrElse ((pData(lIndexI).sexCd = pData(lIndexJ).sexCd) AndAlso (pData(lIndexI).barei < pData(lIndexJ).barei)) OrElse ((pData(lIndexI).sexCd = pData(lIndexJ).sexCd) AndAlso (pData(lIndexI).barei = pData(lIndexJ).barei) AndAlso (pData(lIndexI).umaban < pData(lIndexJ).umaban)))) Then
                            pTmp(lIndexK) = pData(lIndexI)
                            lIndexI += 1
                        Else
                            pTmp(lIndexK) = pData(lIndexJ)
                            lIndexJ += 1
                        End If
                    Next

                ElseIf lColIndex = _COL_KINRYO Then
                    For lIndexK = pStart To pEnd
                        ' The key is futan ascending, with ties broken by umaban.
                        If (lIndexJ = pEnd + 1) OrElse ((lIndexI < lMid + 1) AndAlso ((pData(lIndexI).futan < pData(lIndexJ).futan) OrElse ((pData(lIndexI).futan = pData(lIndexJ).futan) AndAlso (pData(lIndexI).umaban < pData(lIndexJ).umaban)))) Then
                            pTmp(lIndexK) = pData(lIndexI)
                            lIndexI += 1
                        Else
                            pTmp(lIndexK) = pData(lIndexJ)
                            lIndexJ += 1
                        End If
                    Next

                ElseIf lColIndex = _COL_BLINKER Then
                    For lIndexK = pStart To pEnd
                        ' This column uses > rather than <, so larger blinker values come first.
                        ' Ties are still ordered by umaban ascending.
                        If (lIndexJ = pEnd + 1) OrElse ((lIndexI < lMid + 1) AndAlso ((pData(lIndexI).blinker > pData(lIndexJ).blinker) OrElse ((pData(lIndexI).blinker = pData(lIndexJ).blinker) AndAlso (pData(lIndexI).umaban < pData(lIndexJ).umaban)))) Then
                            pTmp(lIndexK) = pData(lIndexI)
                            lIndexI += 1
                        Else
                            pTmp(lIndexK) = pData(lIndexJ)
                            lIndexJ += 1
                        End If
                    Next

                ElseIf lColIndex = _COL_BATAIJYU Then
                    For lIndexK = pStart To pEnd
                        ' The key is baTaijyu ascending, with umaban as the tiebreak.
                        If (lIndexJ = pEnd + 1) OrElse ((lIndexI < lMid + 1) AndAlso ((pData(lIndexI).baTaijyu < pData(lIndexJ).baTaijyu) OrElse ((pData(lIndexI).baTaijyu = pData(lIndexJ).baTaijyu) AndAlso (pData(lIndexI).umaban < pData(lIndexJ).umaban)))) Then
                            pTmp(lIndexK) = pData(lIndexI)
                            lIndexI += 1
                        Else
                            pTmp(lIndexK) = pData(lIndexJ)
                            lIndexJ += 1
                        End If
                    Next

                ElseIf lColIndex = _COL_BATAIJYU_ZOGEN Then
                    For lIndexK = pStart To pEnd
                        ' zogenSa ascending puts the largest loss first when the values are
                        ' signed, and umaban breaks ties.
                        If (lIndexJ = pEnd + 1) OrElse ((lIndexI < lMid + 1) AndAlso ((pData(lIndexI).zogenSa < pData(lIndexJ).zogenSa) OrElse ((pData(lIndexI).zogenSa = pData(lIndexJ).zogenSa) AndAlso (pData(lIndexI).umaban < pData(lIndexJ).umaban)))) Then
                            pTmp(lIndexK) = pData(lIndexI)
                            lIndexI += 1
                        Else
                            pTmp(lIndexK) = pData(lIndexJ)
                            lIndexJ += 1
                        End If
                    Next

                ElseIf (lColIndex = _COL_KISHU) OrElse (lColIndex = _COL_KISHUCD) Then
                    For lIndexK = pStart To pEnd
                        ' Both jockey columns sort by the same kishuRyakusho string, so choosing
                        ' either one gives the same order.
                        If (lIndexJ = pEnd + 1) OrElse ((lIndexI < lMid + 1) AndAlso ((pData(lIndexI).kishuRyakusho < pData(lIndexJ).kishuRyakusho) OrElse ((pData(lIndexI).kishuRyakusho = pData(lIndexJ).kishuRyakusho) AndAlso (pData(lIndexI).umaban < pData(lIndexJ).umaban)))) Then
                            pTmp(lIndexK) = pData(lIndexI)
                            lIndexI += 1
                        Else
                            pTmp(lIndexK) = pData(lIndexJ)
                            lIndexJ += 1
                        End If
                    Next

                ElseIf lColIndex = _COL_ODDS_TAN Then
                    For lIndexK = pStart To pEnd
                        ' The key is oddsTan ascending, so the lowest win odds come first, with
                        ' umaban as the tiebreak.
                        If (lIndexJ = pEnd + 1) OrElse ((lIndexI < lMid + 1) AndAlso ((pData(lIndexI).oddsTan < pData(lIndexJ).oddsTan) OrElse ((pData(lIndexI).oddsTan = pData(lIndexJ).oddsTan) AndAlso (pData(lIndexI).umaban < pData(lIndexJ).umaban)))) Then
                            pTmp(lIndexK) = pData(lIndexI)
                            lIndexI += 1
                        Else
                            pTmp(lIndexK) = pData(lIndexJ)
                            lIndexJ += 1
                        End If
                    Next

                ElseIf lColIndex = _COL_ODDS_FUKU Then
                    For lIndexK = pStart To pEnd
                        ' The key is oddsFuku ascending, with ties ordered by umaban.
                        If (lIndexJ = pEnd + 1) OrElse ((lIndexI < lMid + 1) AndAlso ((pData(lIndexI).oddsFuku < pData(lIndexJ).oddsFuku) OrElse ((pData(lIndexI).oddsFuku = pData(lIndexJ).oddsFuku) AndAlso (pData(lIndexI).umaban < pData(lIndexJ).umaban)))) Then
                            pTmp(lIndexK) = pData(lIndexI)
                            lIndexI += 1
                        Else
                            pTmp(lIndexK) = pData(lIndexJ)
                            lIndexJ += 1
                        End If
                    Next

                ElseIf lColIndex = _COL_ODDS_UMATAN Then
                    For lIndexK = pStart To pEnd
                        If (lIndexJ = pEnd + 1) OrElse ((lIndexI < lMid + 1) AndAlso ((pData(lIndexI).oddsTan < pData(lIndexJ).oddsTan) OrElse ((pData(lIndexI).oddsTan = pData(lIndexJ).oddsTan) AndAlso (pData(lIndexI).umaban < pData(lIndexJ).umaban)))) Then
                            pTmp(lIndexK) = pData(lIndexI)
                            lIndexI += 1
                        Else
                            pTmp(lIndexK) = pData(lIndexJ)
                            lIndexJ += 1
                        End If
                    Next

                ElseIf lColIndex = _COL_ODDS_SANRENFUKU Then
                    For lIndexK = pStart To pEnd
                        If (lIndexJ = pEnd + 1) OrElse ((lIndexI < lMid + 1) AndAlso ((pData(lIndexI).oddsTan < pData(lIndexJ).oddsTan) OrElse ((pData(lIndexI).oddsTan = pData(lIndexJ).oddsTan) AndAlso (pData(lIndexI).umaban < pData(lIndexJ).umaban)))) Then
                            pTmp(lIndexK) = pData(lIndexI)
                            lIndexI += 1
                        Else
                            pTmp(lIndexK) = pData(lIndexJ)
                            lIndexJ += 1
                        End If
                    Next

                ElseIf lColIndex = _COL_ODDS_SANRENTAN Then
                    For lIndexK = pStart To pEnd
                        If (lIndexJ = pEnd + 1) OrElse ((lIndexI < lMid + 1) AndAlso ((pData(lIndexI).oddsTan < pData(lIndexJ).oddsTan) OrElse ((pData(lIndexI).oddsTan = pData(lIndexJ).oddsTan) AndAlso (pData(lIndexI).umaban < pData(lIndexJ).umaban)))) Then
                            pTmp(lIndexK) = pData(lIndexI)
                            lIndexI += 1
                        Else
                            pTmp(lIndexK) = pData(lIndexJ)
                            lIndexJ += 1
                        End If
                    Next

                ElseIf lColIndex = _COL_CHOKYOSHI Then
                    For lIndexK = pStart To pEnd
                        ' The key is the chokyoshiRyakusho string, with ties broken by umaban.
                        If (lIndexJ = pEnd + 1) OrElse ((lIndexI < lMid + 1) AndAlso ((pData(lIndexI).chokyoshiRyakusho < pData(lIndexJ).chokyoshiRyakusho) OrElse ((pData(lIndexI).chokyoshiRyakusho = pData(lIndexJ).chokyoshiRyakusho) AndAlso (pData(lIndexI).umaban < pData(lIndexJ).umaban)))) Then
                            pTmp(lIndexK) = pData(lIndexI)
                            lIndexI += 1
                        Else
                            pTmp(lIndexK) = pData(lIndexJ)
                            lIndexJ += 1
                        End If
                    Next

                ElseIf lColIndex = _COL_BANUSHI Then
                    For lIndexK = pStart To pEnd
                        ' The key is the banushiName string, with ties broken by umaban.
                        If (lIndexJ = pEnd + 1) OrElse ((lIndexI < lMid + 1) AndAlso ((pData(lIndexI).banushiName < pData(lIndexJ).banushiName) OrElse ((pData(lIndexI).banushiName = pData(lIndexJ).banushiName) AndAlso (pData(lIndexI).umaban < pData(lIndexJ).umaban)))) Then
                            pTmp(lIndexK) = pData(lIndexI)
                            lIndexI += 1
                        Else
                            pTmp(lIndexK) = pData(lIndexJ)
                            lIndexJ += 1
                        End If
                    Next

                Else
                    For lIndexK = pStart To pEnd
                        ' Any column not matched above sorts by umaban alone.
                        If (lIndexJ = pEnd + 1) OrElse ((lIndexI < lMid + 1) AndAlso (pData(lIndexI).umaban < pData(lIndexJ).umaban)) Then
                            pTmp(lIndexK) = pData(lIndexI)
                            lIndexI += 1
                        Else
                            pTmp(lIndexK) = pData(lIndexJ)
                            lIndexJ += 1
                        End If

                    Next
                End If

                ' The merged run is copied back so that the caller's pData, passed ByRef, holds
                ' the sorted slice. The parent call's merge also reads this slice from pData.
                For lIndexI = pStart To pEnd
                    pData(lIndexI) = pTmp(lIndexI)
                Next
            End If

        Catch exception As Exception
            ' Any exception is passed on to the caller unchanged in type.
            Throw exception
        End Try
    End Sub

    ''' <summary>
    ''' Opens the race picker. The card is reloaded only when the user confirms, both returned
    ''' values are non-empty, and the venue or the race number differs from the one shown now.
    ''' </summary>
    Private Sub BtnRaceSelect_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtnRaceSelect.Click

        Try
            ' The Using block disposes the dialog after its values are read, on every path,
            ' including when an exception is thrown.
            Using form As SelectRaceForm = New SelectRaceForm(_Kaisaibi)
                If form.ShowDialog = DialogResult.OK Then
                    Dim lKaijyoNo As String = form.GetKaijyoNo()
                    Dim lRaceNo As String = form.GetRaceNo()

                    ' An empty venue or race number means nothing usable was chosen, so the
                    ' current card stays as it is.
                    If lKaijyoNo <> "" AndAlso lRaceNo <> "" Then
                        ' Re-selecting the race already shown skips the reload and keeps the
                        ' current grids.
                        If _KaijyoNo <> lKaijyoNo OrElse _RaceNo <> lRaceNo Then
                            _KaijyoNo = lKaijyoNo
                            _RaceNo = lRaceNo

                            ' The title takes characters 1–4, 5–6 and 7–8 of _Kaisaibi as year,
                            ' month and day. This assumes an eight-digit date string, followed by
                            ' the venue name and the race number with "R".
                            Me.Text = Mid(_Kaisaibi, 1, 4) & "年" & Mid(_Kaisaibi, 5, 2) & "月" & Mid(_Kaisaibi, 7, 2) & "日 " & KeibaInfo.GetKaijyoName(_KaijyoNo) & " " & _RaceNo & "R"

                            Dim lCount As Integer

                            ' Slots 1 to 8 of _OddsMoji are filled, one per number passed to
                            ' GetOddsMoji, for the newly chosen race.
                            For lCount = 1 To 8
                                _OddsMoji(lCount) = DBAccess.GetOddsMoji(_Kaisaibi, _KaijyoNo, _RaceNo, lCount)
                            Next

                            ' The race info is read before the runners are loaded. UmaRaceSet(1)
                            ' then fills the runner grid from the new _UmaRace.
                            ReadRaceInfo()
                            _UmaRace = DBAccess.GetUmaRace(_Kaisaibi, _KaijyoNo, _RaceNo)
                            UmaRaceSet(1)

                            ' The odds type comes from the form's current selection, and the rows
                            ' come back already ordered by _OddsSort. SetOdds must run after _Odds
                            ' is replaced.
                            Dim lKachishiki As Integer = GetOddsKachishiki()
                            _Odds = DBAccess.GetOddsInfo(_Kaisaibi, _KaijyoNo, _RaceNo, lKachishiki, _OddsSort)
                            SetOdds()

                            ' The kaime are fetched for the new race and re-sorted with the
                            ' current _KaimeSort before KaimeSet shows them and KaimeTotalSet
                            ' totals them.
                            _Kaime = GetKaime(_Kaisaibi, _KaijyoNo, _RaceNo)
                            _Kaime = KaimeCom.GetSortKaime(_KaimeSort, _Kaime)

                            KaimeSet()
                            KaimeTotalSet()
                            HaraimodoshiSet(_Kaisaibi, _KaijyoNo, _RaceNo)
                        End If
                    End If
                End If
            End Using

        Catch exception As Exception
            ' Exceptions are routed to ErrorModule.ExceptionProcess instead of escaping the click
            ' event.
            ErrorModule.ExceptionProcess(exception)
        End Try

    End Sub

    ''' <summary>
    ''' Maps a value of 0 to 18 and returns every other value unchanged. In ascending sorts this
    ''' places zero rankings after rankings 1 to 17.
    ''' </summary>
    Private Function UmaZeroToMax(ByVal pVal As Integer) As Integer
        If pVal = 0 Then
            Return 18
        End If
        Return pVal
    End Function

End Class
