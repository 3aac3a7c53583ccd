''' <summary>
''' Maps bet combinations to 1-based positions in fixed-width odds strings and sorts arrays of
''' OddsStruct records. The position functions turn the runner or frame numbers of a combination
''' into the index of its record. Every type except frames uses the count N returned by
''' KeibaInfo.GetMaxKyosoSu(). GetOddsValue and GetOddsNinki split the kaime string, call the
''' matching position function and cut the odds or popularity field out of the record at that index.
''' GetSortOdds copies an array, fills the derived sort keys where needed and dispatches to one of
''' five recursive merge sorts that share a scratch array and order elements 1 through UBound.
''' </summary>
Public Class OddsCom
    Public Structure OddsStruct
        Dim kaime As String '買い目（314で1-3-4）
        Dim kaimeMoji As String '買い目の文字（1-3-4）
        Dim konyuOdds As Decimal '購入時オッズ
        Dim konyuSortOdds As Decimal '購入時ソートオッズ
        Dim konyuNinki As Integer '購入時人気
        Dim odds As Decimal 'オッズ
        Dim sortOdds As Decimal 'ソートオッズ
        Dim ninki As Integer '人気
        Dim haraimodoshiUnit As Integer '払戻単位
        Dim henkanFlg As Integer
        Dim tokubarai As Integer
        Dim selectFlg As Integer '選択（1：選択、0:選択外）
    End Structure
    ''' <summary>
    ''' Sort key given to zero odds so that combinations without odds land after every real value in
    ''' the ascending odds sorts.
    ''' </summary>
    Public SORT_MAX_ODDS As Decimal = 9999999.9D 'オッズのソート時の最大値
    Private KeibaInfo As KeibaInfo = New KeibaInfo
    Private TypeChangeCom As Kcommon.TypeChangeCom = New Kcommon.TypeChangeCom
    'オッズの枠情報を配列③⑤番相当に変換する(⑤は"0"始まり）
    Public Function GetWakuPos(ByVal pA As Integer, ByVal pB As Integer) As Integer
        ' Counts pairs a<=b over eight frames as (17a - a²)/2 - 8 + b, so (1,1)=1, (1,8)=8,
        ' (2,2)=9 and (8,8)=36; a and 17-a have opposite parity, so the Double result converts to
        ' an exact Integer.
        If pA <= pB Then
            Return ((-1 * pA ^ 2 + 17 * pA) / 2) + pB - 8
        Else
            MessageBox.Show("GetWakuPos：パラメータが不正です", "メッセージ", MessageBoxButtons.OK, MessageBoxIcon.Error)
            Return 0
        End If
    End Function
    '2連単のオッズ位置を算出する
    Public Function Get2RTPos(ByVal pA As Integer, ByVal pB As Integer) As Integer
        Dim iA As Integer
        ' iA skips the slot where the second runner would equal the first, so each first runner
        ' owns N-1 consecutive slots.
        If pA < pB Then
            iA = 0
        Else
            iA = 1
        End If
        ' With N = 18: (1,2)=1, (1,18)=17, (2,1)=17+0+1=18, and (18,17)=306, which is 18×17.
        Return (KeibaInfo.GetMaxKyosoSu() - 1) * (pA - 1) + pB - 1 + iA
    End Function
    '2連複のオッズ位置を算出する
    Public Function Get2RFPos(ByVal pA As Integer, ByVal pB As Integer) As Integer
        If pA < pB Then
            ' Equals a(2N-1-a)/2 - N + b, the count of pairs before first runner a plus the offset
            ' of b; with N = 18, (1,2)=1, (1,18)=17, (2,3)=18 and (17,18)=153.
            Return ((-1 * pA ^ 2) / 2) + (((2 * KeibaInfo.GetMaxKyosoSu() - 1) * pA) / 2) + pB - KeibaInfo.GetMaxKyosoSu()
        Else
            MessageBox.Show("Get2RFPos：パラメータが不正です", "メッセージ", MessageBoxButtons.OK, MessageBoxIcon.Error)
            Return 0
        End If
    End Function
    'ワイドのオッズ位置を算出する
    Public Function GetWidePos(ByVal pA As Integer, ByVal pB As Integer) As Integer
        If pA < pB Then
            ' Same formula and accepted input as Get2RFPos, so a pair gets the same index in both
            ' tables.
            Return ((-1 * pA ^ 2) / 2) + (((2 * KeibaInfo.GetMaxKyosoSu() - 1) * pA) / 2) + pB - KeibaInfo.GetMaxKyosoSu()
        Else
            MessageBox.Show("GetWidePos：パラメータが不正です", "メッセージ", MessageBoxButtons.OK, MessageBoxIcon.Error)
            Return 0
        End If
    End Function
    '3連単のオッズ位置を算出する
    Public Function Get3RTPos(ByVal pA As Integer, ByVal pB As Integer, ByVal pC As Integer) As Integer
        ' iA corrects the rank of the second runner for the first; iB and iC correct the rank of
        ' the third runner for the first and second.
        Dim iA As Integer
        If pA < pB Then
            iA = 0
        Else
            iA = 1
        End If
        Dim iB As Integer
        If pA < pC Then
            iB = 0
        Else
            iB = 1
        End If
        Dim iC As Integer
        If pB < pC Then
            iC = 0
        Else
            iC = 1
        End If
        ' Each first runner owns (N-1)(N-2) slots and each second runner N-2; with N = 18,
        ' (1,2,3)=1, (1,3,2)=17, (2,1,3)=273 and (18,17,16)=4896, which is 18×17×16.
        Return (KeibaInfo.GetMaxKyosoSu() - 1) * (KeibaInfo.GetMaxKyosoSu() - 2) * (pA - 1) +
                        (KeibaInfo.GetMaxKyosoSu() - 2) * (pB - 2 + iA) + pC - 2 + iB + iC
    End Function
    '3連複のオッズ位置を算出する
    Public Function Get3RFPos(ByVal pA As Integer, ByVal pB As Integer, ByVal pC As Integer) As Integer
        If pA < pB And pB < pC Then
            ' Closed form of the number of triples before (a,b), plus c; with N = 18, (1,2,3)
            ' gives -12/6+3 = 1 and (16,17,18) gives 4788/6+18 = 816, the count of all triples.
            Return (pA ^ 3 + 3 * (1 - KeibaInfo.GetMaxKyosoSu) * pA ^ 2 + (3 * KeibaInfo.GetMaxKyosoSu() ^ 2 - 6 * KeibaInfo.GetMaxKyosoSu() + 2) * pA - 3 * pB ^ 2 + 3 * (2 * KeibaInfo.GetMaxKyosoSu() - 1) * pB - 3 * KeibaInfo.GetMaxKyosoSu() ^ 2 - 3 * KeibaInfo.GetMaxKyosoSu()) / 6 + pC
        Else
            MessageBox.Show("Get3RFPos：パラメータが不正です", "メッセージ", MessageBoxButtons.OK, MessageBoxIcon.Error)
            Return 0
        End If
    End Function
    'オッズ配列から購入時オッズを取得する（pOddsMoji："1210110まで)
    Public Function GetOddsValue(ByVal pKachishiki As Integer, ByVal pKaime As String, ByVal pOddsMoji As String) As Decimal
        ' Record k of a bet type starts at (k-1)×width+1; the odds field is read at a fixed offset
        ' inside it, converted by str2Int and divided by 10 for one implied decimal place.
        Dim wRet As Decimal
        wRet = 0
        ' An empty odds string, like an unknown pKachishiki, yields 0.
        If pOddsMoji = "" Then
            Return wRet
        End If
        Select Case pKachishiki
            Case 1
                '単勝オッズ
                Dim index As Integer = TypeChangeCom.str2Int(pKaime)
                ' Type 1: 8-character records with odds in characters 3-6, so runner 3 reads
                ' characters 19-22.
                wRet = TypeChangeCom.str2Int(Mid(pOddsMoji, (index - 1) * 8 + 3, 4)) / 10
            Case 2
                '複勝オッズ
                Dim index As Integer = TypeChangeCom.str2Int(pKaime)
                ' Type 2: 12-character records, odds read from characters 3-6.
                wRet = TypeChangeCom.str2Int(Mid(pOddsMoji, (index - 1) * 12 + 3, 4)) / 10
            Case 3
                '枠連オッズ
                Dim wIndex As Integer = GetWakuPos(TypeChangeCom.str2Int(Mid(pKaime, 1, 1)),
                                                            TypeChangeCom.str2Int(Mid(pKaime, 2, 1)))
                ' Type 3: two one-digit frames, 9-character records, 5-digit odds at 3-7. A
                ' rejected pair returns 0, giving start -6, and Mid raises an ArgumentException
                ' for a start below 1.
                wRet = TypeChangeCom.str2Int(Mid(pOddsMoji, (wIndex - 1) * 9 + 3, 5)) / 10
            Case 4
                '馬連オッズ
                Dim wIndex As Integer = Get2RFPos(TypeChangeCom.str2Int(Mid(pKaime, 1, 2)),
                                                            TypeChangeCom.str2Int(Mid(pKaime, 3, 2)))
                ' Type 4: two 2-digit runners, 13-character records, odds at 5-10; with N = 18,
                ' "0103" is index 2 and reads characters 18-23.
                wRet = TypeChangeCom.str2Int(Mid(pOddsMoji, (wIndex - 1) * 13 + 5, 6)) / 10
            Case 5
                'ワイドオッズ
                Dim wIndex As Integer = GetWidePos(TypeChangeCom.str2Int(Mid(pKaime, 1, 2)),
                                                            TypeChangeCom.str2Int(Mid(pKaime, 3, 2)))
                ' Type 5: 17-character records with odds at 5-9.
                wRet = TypeChangeCom.str2Int(Mid(pOddsMoji, (wIndex - 1) * 17 + 5, 5)) / 10
            Case 6
                '馬単オッズ
                Dim wIndex As Integer = Get2RTPos(TypeChangeCom.str2Int(Mid(pKaime, 1, 2)),
                                                            TypeChangeCom.str2Int(Mid(pKaime, 3, 2)))
                ' Type 6: same layout as type 4, indexed from the ordered-pair table.
                wRet = TypeChangeCom.str2Int(Mid(pOddsMoji, (wIndex - 1) * 13 + 5, 6)) / 10
            Case 7
                '3連複オッズ
                Dim wIndex As Integer = Get3RFPos(TypeChangeCom.str2Int(Mid(pKaime, 1, 2)),
                                                            TypeChangeCom.str2Int(Mid(pKaime, 3, 2)),
                                                            TypeChangeCom.str2Int(Mid(pKaime, 5, 2)))
                ' Type 7: three 2-digit runners, 15-character records, odds at 7-12.
                wRet = TypeChangeCom.str2Int(Mid(pOddsMoji, (wIndex - 1) * 15 + 7, 6)) / 10
            Case 8
                '3連単オッズ
                Dim wIndex As Integer = Get3RTPos(TypeChangeCom.str2Int(Mid(pKaime, 1, 2)),
                                                            TypeChangeCom.str2Int(Mid(pKaime, 3, 2)),
                                                            TypeChangeCom.str2Int(Mid(pKaime, 5, 2)))
                ' Type 8: 17-character records with 7-digit odds at 7-13.
                wRet = TypeChangeCom.str2Int(Mid(pOddsMoji, (wIndex - 1) * 17 + 7, 7)) / 10
            Case Else
        End Select
        Return wRet
    End Function
    'オッズ配列から購入時人気を取得する（pOddsMoji："1210110まで)
    Public Function GetOddsNinki(ByVal pKachishiki As Integer, ByVal pKaime As String, ByVal pOddsMoji As String) As Integer
        ' Reads the popularity rank from the same records as GetOddsValue, at another offset and
        ' without scaling.
        Dim wRet As Integer = 0
        If pOddsMoji = "" Then
            Return wRet
        End If

        Select Case pKachishiki
            Case 1
                '単勝オッズ
                Dim wIndex As Integer = TypeChangeCom.str2Int(pKaime)
                ' Type 1: characters 7-8, right after the odds and ending the 8-character record.
                wRet = TypeChangeCom.str2Int(Mid(pOddsMoji, (wIndex - 1) * 8 + 7, 2))
            Case 2
                '複勝オッズ
                Dim wIndex As Integer = TypeChangeCom.str2Int(pKaime)
                ' Type 2: characters 11-12 of the 12-character record.
                wRet = TypeChangeCom.str2Int(Mid(pOddsMoji, (wIndex - 1) * 12 + 11, 2))
            Case 3
                '枠連オッズ
                Dim wIndex As Integer = GetWakuPos(TypeChangeCom.str2Int(Mid(pKaime, 1, 1)),
                                                            TypeChangeCom.str2Int(Mid(pKaime, 2, 1)))
                ' Type 3: characters 8-9, right after the 5-digit odds.
                wRet = TypeChangeCom.str2Int(Mid(pOddsMoji, (wIndex - 1) * 9 + 8, 2))
            Case 4
                '馬連オッズ
                Dim wIndex As Integer = Get2RFPos(TypeChangeCom.str2Int(Mid(pKaime, 1, 2)),
                                                            TypeChangeCom.str2Int(Mid(pKaime, 3, 2)))
                ' Type 4: characters 11-13, right after the 6-digit odds, ending the record; type
                ' 6 uses the same place.
                wRet = TypeChangeCom.str2Int(Mid(pOddsMoji, (wIndex - 1) * 13 + 11, 3))
            Case 5
                'ワイドオッズ
                Dim wIndex As Integer = GetWidePos(TypeChangeCom.str2Int(Mid(pKaime, 1, 2)),
                                                            TypeChangeCom.str2Int(Mid(pKaime, 3, 2)))
                ' Type 5: characters 15-17, the end of the 17-character record.
                wRet = TypeChangeCom.str2Int(Mid(pOddsMoji, (wIndex - 1) * 17 + 15, 3))
            Case 6
                '馬単オッズ
                Dim wIndex As Integer = Get2RTPos(TypeChangeCom.str2Int(Mid(pKaime, 1, 2)),
                                                            TypeChangeCom.str2Int(Mid(pKaime, 3, 2)))
                wRet = TypeChangeCom.str2Int(Mid(pOddsMoji, (wIndex - 1) * 13 + 11, 3))
            Case 7
                '3連複オッズ
                Dim wIndex As Integer = Get3RFPos(TypeChangeCom.str2Int(Mid(pKaime, 1, 2)),
                                                            TypeChangeCom.str2Int(Mid(pKaime, 3, 2)),
                                                            TypeChangeCom.str2Int(Mid(pKaime, 5, 2)))
                ' Type 7: characters 13-15, ending the 15-character record.
                wRet = TypeChangeCom.str2Int(Mid(pOddsMoji, (wIndex - 1) * 15 + 13, 3))
            Case 8
                '3連単オッズ
                Dim wIndex As Integer = Get3RTPos(TypeChangeCom.str2Int(Mid(pKaime, 1, 2)),
                                                            TypeChangeCom.str2Int(Mid(pKaime, 3, 2)),
                                                            TypeChangeCom.str2Int(Mid(pKaime, 5, 2)))
                ' Type 8: characters 14-17, right after the 7-digit odds.
                wRet = TypeChangeCom.str2Int(Mid(pOddsMoji, (wIndex - 1) * 17 + 14, 4))
            Case Else
        End Select
        Return wRet
    End Function
    'オッズ配列をソートする
    Public Function GetSortOdds(ByVal pSort As Integer, ByVal pOdds() As OddsStruct) As OddsStruct()
        ' Clone copies the structures, so filling sort keys and reordering leave the caller's
        ' array untouched; a Nothing array fails here, outside the Try.
        Dim wOdds() As OddsStruct = pOdds.Clone
        GetSortOdds = wOdds
        Try
            ' Scratch array with the same bounds, shared by every recursion level of the merge
            ' sort.
            Dim wTmp(UBound(wOdds)) As OddsStruct

            ' Only indexes 1 to UBound are sorted, so element 0 stays in place; an unknown pSort
            ' returns the unsorted copy.
            Select Case pSort
                Case 1
                    '馬券ソート
                    OddsMergeSort1(wOdds, wTmp, 1, UBound(wOdds))
                Case 2
                    '購入オッズソート
                    For ix As Integer = 1 To UBound(wOdds)
                        ' Zero odds get the maximum key so they sort after every combination with
                        ' odds.
                        If wOdds(ix).konyuOdds = 0 Then
                            wOdds(ix).konyuSortOdds = SORT_MAX_ODDS
                        Else
                            wOdds(ix).konyuSortOdds = wOdds(ix).konyuOdds
                        End If
                    Next
                    OddsMergeSort2(wOdds, wTmp, 1, UBound(wOdds))
                Case 3
                    'オッズソート
                    For ix As Integer = 1 To UBound(wOdds)
                        If wOdds(ix).odds = 0 Then
                            wOdds(ix).sortOdds = SORT_MAX_ODDS
                        Else
                            wOdds(ix).sortOdds = wOdds(ix).odds
                        End If
                    Next
                    OddsMergeSort3(wOdds, wTmp, 1, UBound(wOdds))
                Case 4
                    '払戻単位ソート
                    OddsMergeSort4(wOdds, wTmp, 1, UBound(wOdds))
                Case 5
                    '選択ソート
                    OddsMergeSort5(wOdds, wTmp, 1, UBound(wOdds))
            End Select

            GetSortOdds = wOdds

        Catch ex As Exception
            Throw ex
        End Try
    End Function
    'オッズ配列をマージソートする



    Public Sub OddsMergeSort1(ByRef pData() As OddsStruct, ByRef pTmp() As OddsStruct, pStart As Integer, pEnd As Integer)
        '指定した配列pData()のpStartからpEndまでを並び替える
        Dim ix As Integer
        Dim jx As Integer
        Dim wK As Integer
        Dim wL As Integer
        Try
            ' Each half is sorted recursively in pData, then merged through pTmp and copied back;
            ' a range of one element or an empty range is left unchanged.
            If pStart < pEnd Then
                ix = (pStart + pEnd) \ 2
                Call OddsMergeSort1(pData, pTmp, pStart, ix)
                Call OddsMergeSort1(pData, pTmp, ix + 1, pEnd)

                wK = pStart
                wL = ix + 1
                For jx = pStart To pEnd
                    ' The left item is taken when the right half is used up, or when the left
                    ' still has items and a strictly smaller kaime. The OrElse order keeps
                    ' pData(wL) from being read at pEnd+1, past the array when pEnd is UBound. On
                    ' equal kaime the right item goes first.
                    If wL = pEnd + 1 OrElse (wK < ix + 1 AndAlso pData(wK).kaime < pData(wL).kaime) Then
                        pTmp(jx) = pData(wK)
                        wK = wK + 1
                    Else
                        pTmp(jx) = pData(wL)
                        wL = wL + 1
                    End If
                Next

                ' Copying back is needed because the parent merge reads both halves from pData;
                ' pTmp holds only this range and only until then.
                For wK = pStart To pEnd
                    pData(wK) = pTmp(wK)
                Next
            End If
        Catch ex As Exception
            Throw
        End Try
    End Sub

    Public Sub OddsMergeSort2(ByRef pData() As OddsStruct, ByRef pTmp() As OddsStruct, pStart As Integer, pEnd As Integer)
        '指定した配列pData()のpStartからpEndまでを並び替える
        Dim ix As Integer
        Dim jx As Integer
        Dim wK As Integer
        Dim wL As Integer
        Try
            If pStart < pEnd Then
                ix = (pStart + pEnd) \ 2
                Call OddsMergeSort2(pData, pTmp, pStart, ix)
                Call OddsMergeSort2(pData, pTmp, ix + 1, pEnd)

                wK = pStart
                wL = ix + 1
                For jx = pStart To pEnd
                    ' Ascending by konyuSortOdds, ties ascending by kaime; relies on the keys
                    ' GetSortOdds fills. Left keys 2.5, 8.0 and right 3.1, 9999999.9 merge to 2.5,
                    ' 3.1, 8.0, 9999999.9.
                    If wL = pEnd + 1 OrElse (wK < ix + 1 AndAlso
                                            (pData(wK).konyuSortOdds < pData(wL).konyuSortOdds OrElse
                                            (pData(wK).konyuSortOdds = pData(wL).konyuSortOdds AndAlso pData(wK).kaime < pData(wL).kaime))) Then
                        pTmp(jx) = pData(wK)
                        wK = wK + 1
                    Else
                        pTmp(jx) = pData(wL)
                        wL = wL + 1
                    End If
                Next

                For wK = pStart To pEnd
                    pData(wK) = pTmp(wK)
                Next
            End If
        Catch ex As Exception
            Throw
        End Try
    End Sub

    Public Sub OddsMergeSort3(ByRef pData() As OddsStruct, ByRef pTmp() As OddsStruct, pStart As Integer, pEnd As Integer)
        '指定した配列pData()のpStartからpEndまでを並び替える
        Dim ix As Integer
        Dim jx As Integer
        Dim wK As Integer
        Dim wL As Integer
        Try
            If pStart < pEnd Then
                ix = (pStart + pEnd) \ 2
                Call OddsMergeSort3(pData, pTmp, pStart, ix)
                Call OddsMergeSort3(pData, pTmp, ix + 1, pEnd)

                wK = pStart
                wL = ix + 1
                For jx = pStart To pEnd
                    ' Same merge as OddsMergeSort2, on sortOdds, the key GetSortOdds fills from
                    ' odds.
                    If wL = pEnd + 1 OrElse (wK < ix + 1 AndAlso
                                            (pData(wK).sortOdds < pData(wL).sortOdds OrElse
                                            (pData(wK).sortOdds = pData(wL).sortOdds AndAlso pData(wK).kaime < pData(wL).kaime))) Then
                        pTmp(jx) = pData(wK)
                        wK = wK + 1
                    Else
                        pTmp(jx) = pData(wL)
                        wL = wL + 1
                    End If
                Next

                For wK = pStart To pEnd
                    pData(wK) = pTmp(wK)
                Next
            End If
        Catch ex As Exception
            Throw
        End Try
    End Sub

    Public Sub OddsMergeSort4(ByRef pData() As OddsStruct, ByRef pTmp() As OddsStruct, pStart As Integer, pEnd As Integer)
        '指定した配列pData()のpStartからpEndまでを並び替える
        Dim ix As Integer
        Dim jx As Integer
        Dim wK As Integer
        Dim wL As Integer
        Try
            If pStart < pEnd Then
                ix = (pStart + pEnd) \ 2
                Call OddsMergeSort4(pData, pTmp, pStart, ix)
                Call OddsMergeSort4(pData, pTmp, ix + 1, pEnd)

                wK = pStart
                wL = ix + 1
                For jx = pStart To pEnd
                    ' Descending: the larger haraimodoshiUnit is taken first, ties ascending by
                    ' kaime; units 1, 0, 1 with kaime 03, 01, 02 end as 02, 03, 01.
                    If wL = pEnd + 1 OrElse (wK < ix + 1 AndAlso
                                            (pData(wK).haraimodoshiUnit > pData(wL).haraimodoshiUnit OrElse
                                            (pData(wK).haraimodoshiUnit = pData(wL).haraimodoshiUnit AndAlso pData(wK).kaime < pData(wL).kaime))) Then
                        pTmp(jx) = pData(wK)
                        wK = wK + 1
                    Else
                        pTmp(jx) = pData(wL)
                        wL = wL + 1
                    End If
                Next

                For wK = pStart To pEnd
                    pData(wK) = pTmp(wK)
                Next
            End If
        Catch ex As Exception
            Throw
        End Try
    End Sub

    Public Sub OddsMergeSort5(ByRef pData() As OddsStruct, ByRef pTmp() As OddsStruct, pStart As Integer, pEnd As Integer)
        '指定した配列pData()のpStartからpEndまでを並び替える
        Dim ix As Integer
        Dim jx As Integer
        Dim wK As Integer
        Dim wL As Integer
        Try
            If pStart < pEnd Then
                ix = (pStart + pEnd) \ 2
                Call OddsMergeSort5(pData, pTmp, pStart, ix)
                Call OddsMergeSort5(pData, pTmp, ix + 1, pEnd)

                wK = pStart
                wL = ix + 1
                For jx = pStart To pEnd
                    ' Descending on selectFlg, so with values 1 and 0 the selected entries come
                    ' first, each group in ascending kaime order.
                    If wL = pEnd + 1 OrElse (wK < ix + 1 AndAlso
                                            (pData(wK).selectFlg > pData(wL).selectFlg OrElse
                                            (pData(wK).selectFlg = pData(wL).selectFlg AndAlso pData(wK).kaime < pData(wL).kaime))) Then
                        pTmp(jx) = pData(wK)
                        wK = wK + 1
                    Else
                        pTmp(jx) = pData(wL)
                        wL = wL + 1
                    End If
                Next

                For wK = pStart To pEnd
                    pData(wK) = pTmp(wK)
                Next
            End If
        Catch ex As Exception
            Throw
        End Try
    End Sub

End Class
