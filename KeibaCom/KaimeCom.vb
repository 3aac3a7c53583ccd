' Computes stake amounts for a list of bets and sorts bet lists by a chosen key. Bet arrays are
' 1-based: slot 0 is never sorted, funded or numbered, and every loop runs from 1 to UBound.
' GetSortKaime copies the input array and passes the copy to one of eleven recursive merge sorts,
' which share a scratch array of the same size. ShikinHaibun picks one of four allocation methods
' from the condition record, scales each bet's odds by a per-type percentage and clamps them
' against MAX_ODDS, then sets konyuKin and the two payout fields. Its Finally block caps every
' stake at maxBetKingaku and renumbers noId. Only method 2 calls GetSortKaime, so it returns a new
' array in adjusted-odds order; the other methods write into and return the caller's array.
Imports System.Windows.Forms
Imports Kcommon

''' <summary>買目共通クラス</summary>
Public Class KaimeCom
    ''' <summary>式別毎の最大オッズ</summary>
    Private MAX_ODDS() As Decimal = {0, 999.9@, 999.9@, 9999.9@, 99999.9@, 9999.9@, 99999.9@, 99999.9@, 999999.9@}

#Region "資金配分条件構造体"
    ''' <summary>資金配分条件</summary>
    Structure ShikinHaibunConditionStruct
        ''' <summary>配分方式No</summary>
        Dim methodNo As Integer
        ''' <summary>最大ベット金額</summary>
        Dim maxBetKingaku As Integer
        ''' <summary>配分方式１用金額</summary>
        Dim method1Kin As Integer
        ''' <summary>配分方式２用損金額</summary>
        Dim method2Sonkin As Integer
        ''' <summary>配分方式２用利益額</summary>
        Dim method2Rieki As Integer
        ''' <summary>配分方式２オプション設定有無(0:なし、1:あり)</summary>
        Dim method2Option As Integer
        ''' <summary>配分方式２オプション用累積回収率</summary>
        Dim method2OptionKaishuritsu As Decimal
        ''' <summary>配分方式２オプション用平均金額</summary>
        Dim method2OptionAveKin As Integer
        ''' <summary>配分方式３用総額</summary>
        Dim method3Sogaku As Integer
        ''' <summary>配分方式４用メビウス配分率</summary>
        Dim method4MebiusRatio As Decimal
        ''' <summary>配分方式４用損金額</summary>
        Dim method4Sonkin As Integer
        ''' <summary>オッズ調整率</summary>
        <VBFixedArray(8)> Dim oddsChoseiRitsu() As Integer

        ''' <summary>
        ''' Call this before the record's adjustment rates are used: ShikinHaibun indexes
        ''' oddsChoseiRitsu by kachishiki, and a default-constructed structure has no array. ReDim
        ''' (8) gives indexes 0 to 8, all zero, matching the nine entries of MAX_ODDS. Each rate is
        ''' a percentage applied to the pre-adjustment odds, so 100 leaves odds unchanged and 80
        ''' turns 5.0 into 4.0. A rate left at 0 yields adjusted odds of 0, which ShikinHaibun then
        ''' replaces with that type's MAX_ODDS entry.
        ''' </summary>
        Sub Initialize()
            '配列の初期化
            ReDim oddsChoseiRitsu(8)
        End Sub
    End Structure
#End Region

#Region "買目構造体"
    ''' <summary>買目構造体</summary>
    Structure KaimeStruct
        ''' <summary>No Id</summary>
        Dim noId As Integer
        ''' <summary>買い目式</summary>
        Dim kachishiki As Integer
        ''' <summary>方式</summary>
        Dim system As Integer
        ''' <summary>マルチフラグ</summary>
        Dim multiFlg As Integer
        ''' <summary>買目</summary>
        Dim kaime As String
        ''' <summary>買目組１</summary>
        Dim kaimeKumi1 As String
        ''' <summary>買目組２</summary>
        Dim kaimeKumi2 As String
        ''' <summary>買目組３</summary>
        Dim kaimeKumi3 As String
        ''' <summary>購入金額</summary>
        Dim konyuKin As Integer
        ''' <summary>購入金額合計</summary>
        Dim konyuKinTotal As Integer
        ''' <summary>買い目式文字列</summary>
        Dim kachishikiMoji As String
        ''' <summary>買目文字列</summary>
        Dim kaimeMoji As String
        ''' <summary>調整前購入オッズ</summary>
        Dim choseimaeKonyuOdds As Decimal
        ''' <summary>調整後購入オッズ(資金配分後オッズ)</summary>
        Dim choseiatoKonyuOdds As Decimal
        ''' <summary>オッズ</summary>
        Dim odds As Decimal
        ''' <summary>人気</summary>
        Dim ninki As Integer
        ''' <summary>オッズ変動</summary>
        Dim oddsHendo As String
        ''' <summary>払戻予定</summary>
        Dim haraimodoshiYotei As Integer
        ''' <summary>集 指数1</summary>
        Dim shushiYotei As Integer
        ''' <summary>全体集 指数2</summary>
        Dim zentaiShushiYotei As Integer
        ''' <summary>回収率予定</summary>
        Dim kaishuritsuYotei As Decimal
        ''' <summary>累積回収率</summary>
        Dim ruisekiKaishuritsu As Decimal
        ''' <summary>払戻単位</summary>
        Dim haraimodoshiUnit As Integer
        ''' <summary>払戻金額</summary>
        Dim haraimodoshiKin As Integer
        ''' <summary>集</summary>
        Dim shushi As Integer
        ''' <summary>的中フラグ</summary>
        Dim hitFlg As Integer
        ''' <summary>返還フラグ</summary>
        Dim henkanFlg As Integer
        ''' <summary>投票フラグ</summary>
        Dim tohyoFlg As Integer
        ''' <summary>保険フラグ</summary>
        Dim hokenFlg As Integer
        ''' <summary>的中率</summary>
        Dim tekichuRitsu As Decimal
        ''' <summary>期待値</summary>
        Dim kitaichi As Decimal
        ''' <summary>指数１合計</summary>
        Dim indexNumberSum As Decimal
        ''' <summary>指数１順位合計</summary>
        Dim indexNumberJyuniSum As Integer
        ''' <summary>単勝人気合計</summary>
        Dim tanshoNinkiSum As Integer
        ''' <summary>選択フラグ</summary>
        Dim selectFlg As String
        ''' <summary>買目予定リスト</summary>
        Dim KaimeTenkaiList() As KaimeTenkaiStruct
        ''' <summary>買目展開フラグ</summary>
        Dim KaimeTenkaiFlg As Integer
        ''' <summary>投資金額に合わせた投票金額(最適化)</summary>
        Dim saitekikaFlg As Integer
        ''' <summary>会場No</summary>
        Dim kaijyoNo As String
        ''' <summary>会場名</summary>
        Dim kaijyoName As String
        ''' <summary>レース番号</summary>
        Dim raceNo As String
    End Structure
#End Region

#Region "買目予定構造体"
    ''' <summary>
    ''' Element type of KaimeStruct.KaimeTenkaiList. It repeats a subset of KaimeStruct's per-bet
    ''' fields, but here the odds field is saishinOdds and hitFlg and henkanFlg are String rather
    ''' than Integer. KaimeTenkaiList is an array reference inside a value-type structure, so the
    ''' copies made by GetSortKaime still share each bet's list with the caller's array.
    ''' </summary>
    Structure KaimeTenkaiStruct
        ''' <summary>買目</summary>
        Dim kaime As String
        ''' <summary>買目文字列</summary>
        Dim kaimeMoji As String
        ''' <summary>オッズ</summary>
        Dim saishinOdds As Decimal
        ''' <summary>払戻予定</summary>
        Dim haraimodoshiYotei As Integer
        ''' <summary>集 指数1</summary>
        Dim shushiYotei As Integer
        ''' <summary>全体集 指数2</summary>
        Dim zentaiShushiYotei As Integer
        ''' <summary>回収率予定</summary>
        Dim kaishuritsuYotei As Decimal
        ''' <summary>払戻単位</summary>
        Dim haraimodoshiUnit As Integer
        ''' <summary>払戻金額</summary>
        Dim haraimodoshiKin As Integer
        ''' <summary>集</summary>
        Dim shushi As Integer
        ''' <summary>的中フラグ</summary>
        Dim hitFlg As String
        ''' <summary>返還フラグ</summary>
        Dim henkanFlg As String
        ''' <summary>単勝人気合計</summary>
        Dim tanshoNinkiSum As Integer
        ''' <summary>選択フラグ</summary>
        Dim selectFlg As String
    End Structure
#End Region

    ''' <summary>
    ''' 指定されたソートで買目を並べ替える
    ''' </summary>
    ''' <param name="pSort">ソートNo</param>
    ''' <param name="pKaime">買目</param>
    ''' <returns>並べ替えた結果</returns>
    Public Function GetSortKaime(ByVal pSort As Integer, ByVal pKaime() As KaimeStruct) As KaimeStruct()
        ' mInKaime is the working copy that is sorted in place and returned. mKaime is only
        ' scratch space for the merge steps, sized to the same upper bound so that every index a
        ' merge writes exists.
        Dim mInKaime() As KaimeStruct
        Dim mKaime() As KaimeStruct

        'ローカル変数を初期化
        mInKaime = pKaime.Clone
        ' Clone copies the array of structures, so the caller's array and its order stay
        ' untouched; only reference fields such as KaimeTenkaiList are shared. The result is set
        ' before the Try, so an unrecognised pSort still returns the unsorted copy.
        GetSortKaime = mInKaime

        Try
            ' mKaime gets the same index range 0 to UBound. The sorts start at index 1, so element
            ' 0 keeps its position and is never compared.
            ReDim mKaime(UBound(mInKaime))

            ' Sorts 1 to 4 are ascending on their key and sorts 5 to 11 are descending on it. Sort
            ' 1 orders by kachishiki and then the kaime string. Every other sort breaks ties by
            ' kachishiki ascending and then kaime ascending. Any other pSort value leaves the copy
            ' in input order.
            Select Case pSort
                Case 1
                    '的中式、金額
                    KaimeMergeSort1(mInKaime, mKaime, 1, UBound(mInKaime))
                Case 2
                    '配分前オッズ、的中式
                    KaimeMergeSort2(mInKaime, mKaime, 1, UBound(mInKaime))
                Case 3
                    '配分後オッズ、的中式
                    KaimeMergeSort3(mInKaime, mKaime, 1, UBound(mInKaime))
                Case 4
                    'オッズ
                    KaimeMergeSort4(mInKaime, mKaime, 1, UBound(mInKaime))
                ' From here on the main key is compared with >, so larger values come first; for
                ' example, stakes 300, 1000 and 500 come out as 1000, 500, 300.
                Case 5
                    '購入金額
                    KaimeMergeSort5(mInKaime, mKaime, 1, UBound(mInKaime))
                Case 6
                    '払戻予定
                    KaimeMergeSort6(mInKaime, mKaime, 1, UBound(mInKaime))
                Case 7
                    '全体集（指数２）
                    KaimeMergeSort7(mInKaime, mKaime, 1, UBound(mInKaime))
                Case 8
                    '回収率予定
                    KaimeMergeSort8(mInKaime, mKaime, 1, UBound(mInKaime))
                Case 9
                    '払戻単位
                    KaimeMergeSort9(mInKaime, mKaime, 1, UBound(mInKaime))
                Case 10
                    '払戻金額
                    KaimeMergeSort10(mInKaime, mKaime, 1, UBound(mInKaime))
                ' Sort 11 compares the shushi field, not shushiYotei.
                Case 11
                    '集（指数１）
                    KaimeMergeSort11(mInKaime, mKaime, 1, UBound(mInKaime))
            End Select

            ' Returns the same array object that was set above, now sorted in place by the merge
            ' routine.
            GetSortKaime = mInKaime

        Catch exp As Exception
            Throw exp

        End Try

    End Function

#Region "ソートマージ関数"
    ''' <summary>
    ''' マージソート作成（的中式、金額）
    ''' </summary>
    ''' <param name="pData"></param>
    ''' <param name="pTmp"></param>
    ''' <param name="pStart"></param>
    ''' <param name="pEnd"></param>
    Public Sub KaimeMergeSort1(ByRef pData() As KaimeStruct, ByRef pTmp() As KaimeStruct, ByVal pStart As Integer, ByVal pEnd As Integer)

        Try
            ' A range of zero or one element is already sorted and ends the recursion. For a call
            ' over 1 to UBound, an array holding only slot 0, or only slots 0 and 1, therefore
            ' comes back unchanged.
            If pStart < pEnd Then
                Dim mHalfIdx As Integer
                Dim mLeftIdx As Integer
                Dim mRightIdx As Integer
                Dim i As Integer
                ' Integer division splits the range into pStart to mHalfIdx and the rest. For 1 to
                ' 5 the midpoint is 3, giving 1-3 and 4-5, so the left half gets the extra
                ' element.
                mHalfIdx = (pStart + pEnd) \ 2
                ' Both halves are sorted in place in pData before merging. They reuse the same
                ' pTmp safely, because each call copies its merged range back into pData before
                ' its caller merges.
                KaimeMergeSort1(pData, pTmp, pStart, mHalfIdx)
                KaimeMergeSort1(pData, pTmp, mHalfIdx + 1, pEnd)
                ' mLeftIdx walks the left half and mRightIdx the right half; each one reaches one
                ' past its half's end when that half is used up.
                mLeftIdx = pStart
                mRightIdx = mHalfIdx + 1
                For i = pStart To pEnd

                    ' The left element is taken when the right half is used up, or when the left
                    ' half still has elements and its element is strictly smaller: lower
                    ' kachishiki first, then the lower kaime string. Once the left half is used up
                    ' the condition is false and the right element is taken. OrElse/AndAlso
                    ' short-circuiting keeps the code from reading pData(pEnd + 1) or comparing
                    ' past the left half. When both keys are equal the right element goes first,
                    ' so the merge is not stable for bets that are equal on every key.
                    If mRightIdx = pEnd + 1 OrElse (mLeftIdx < mHalfIdx + 1 AndAlso (pData(mLeftIdx).kachishiki < pData(mRightIdx).kachishiki OrElse (pData(mLeftIdx).kachishiki = pData(mRightIdx).kachishiki AndAlso pData(mLeftIdx).kaime < pData(mRightIdx).kaime))) Then
                        pTmp(i) = pData(mLeftIdx)
                        mLeftIdx = mLeftIdx + 1
                    Else
                        pTmp(i) = pData(mRightIdx)
                        mRightIdx = mRightIdx + 1
                    End If

                Next

                ' Copies the merged run from pTmp back into the same index range of pData, so the
                ' enclosing merge reads sorted halves from pData.
                For mLeftIdx = pStart To pEnd
                    pData(mLeftIdx) = pTmp(mLeftIdx)
                Next
            End If

        Catch exp As Exception
            ' A bare Throw rethrows the caught exception with its original stack trace, so a
            ' failure deep in the recursion reaches GetSortKaime unchanged.
            Throw

        End Try

    End Sub

    ''' <summary>
    ''' マージソート作成（配分前オッズ、的中式）
    ''' </summary>
    ''' <param name="pData"></param>
    ''' <param name="pTmp"></param>
    ''' <param name="pStart"></param>
    ''' <param name="pEnd"></param>
    Public Sub KaimeMergeSort2(ByRef pData() As KaimeStruct, ByRef pTmp() As KaimeStruct, ByVal pStart As Integer, ByVal pEnd As Integer)

        Try
            If pStart < pEnd Then
                Dim mHalfIdx As Integer
                Dim mLeftIdx As Integer
                Dim mRightIdx As Integer
                Dim i As Integer
                mHalfIdx = (pStart + pEnd) \ 2
                KaimeMergeSort2(pData, pTmp, pStart, mHalfIdx)
                KaimeMergeSort2(pData, pTmp, mHalfIdx + 1, pEnd)
                mLeftIdx = pStart
                mRightIdx = mHalfIdx + 1
                For i = pStart To pEnd

                    ' Uses the same merge as KaimeMergeSort1, keyed on choseimaeKonyuOdds
                    ' ascending with kachishiki and then kaime as tie-breakers. For example, odds
                    ' 3.2, 1.8 and 3.2 with kachishiki 2, 5 and 1 come out as 1.8, then 3.2 of
                    ' type 1, then 3.2 of type 2.
                    If mRightIdx = pEnd + 1 OrElse (mLeftIdx < mHalfIdx + 1 AndAlso (pData(mLeftIdx).choseimaeKonyuOdds < pData(mRightIdx).choseimaeKonyuOdds OrElse (pData(mLeftIdx).choseimaeKonyuOdds = pData(mRightIdx).choseimaeKonyuOdds AndAlso pData(mLeftIdx).kachishiki < pData(mRightIdx).kachishiki) OrElse (pData(mLeftIdx).choseimaeKonyuOdds = pData(mRightIdx).choseimaeKonyuOdds AndAlso pData(mLeftIdx).kachishiki = pData(mRightIdx).kachishiki AndAlso pData(mLeftIdx).kaime < pData(mRightIdx).kaime))) Then
                        pTmp(i) = pData(mLeftIdx)
                        mLeftIdx = mLeftIdx + 1
                    Else
                        pTmp(i) = pData(mRightIdx)
                        mRightIdx = mRightIdx + 1
                    End If

                Next

                For mLeftIdx = pStart To pEnd
                    pData(mLeftIdx) = pTmp(mLeftIdx)
                Next
            End If

        Catch exp As Exception
            Throw

        End Try

    End Sub

    ''' <summary>
    ''' マージソート作成（配分後オッズ、的中式）
    ''' </summary>
    ''' <param name="pData"></param>
    ''' <param name="pTmp"></param>
    ''' <param name="pStart"></param>
    ''' <param name="pEnd"></param>
    Public Sub KaimeMergeSort3(ByRef pData() As KaimeStruct, ByRef pTmp() As KaimeStruct, ByVal pStart As Integer, ByVal pEnd As Integer)

        Try
            If pStart < pEnd Then
                Dim mHalfIdx As Integer
                Dim mLeftIdx As Integer
                Dim mRightIdx As Integer
                Dim i As Integer
                mHalfIdx = (pStart + pEnd) \ 2
                KaimeMergeSort3(pData, pTmp, pStart, mHalfIdx)
                KaimeMergeSort3(pData, pTmp, mHalfIdx + 1, pEnd)
                mLeftIdx = pStart
                mRightIdx = mHalfIdx + 1
                For i = pStart To pEnd

                    ' Keyed on choseiatoKonyuOdds ascending. ShikinHaibun method 2 relies on this
                    ' order so that its running sum of inverse odds adds the lowest odds first.
                    If mRightIdx = pEnd + 1 OrElse (mLeftIdx < mHalfIdx + 1 AndAlso (pData(mLeftIdx).choseiatoKonyuOdds < pData(mRightIdx).choseiatoKonyuOdds OrElse (pData(mLeftIdx).choseiatoKonyuOdds = pData(mRightIdx).choseiatoKonyuOdds AndAlso pData(mLeftIdx).kachishiki < pData(mRightIdx).kachishiki) OrElse (pData(mLeftIdx).choseiatoKonyuOdds = pData(mRightIdx).choseiatoKonyuOdds AndAlso pData(mLeftIdx).kachishiki = pData(mRightIdx).kachishiki AndAlso pData(mLeftIdx).kaime < pData(mRightIdx).kaime))) Then
                        pTmp(i) = pData(mLeftIdx)
                        mLeftIdx = mLeftIdx + 1
                    Else
                        pTmp(i) = pData(mRightIdx)
                        mRightIdx = mRightIdx + 1
                    End If

                Next

                For mLeftIdx = pStart To pEnd
                    pData(mLeftIdx) = pTmp(mLeftIdx)
                Next
            End If

        Catch exp As Exception
            Throw

        End Try

    End Sub

    ''' <summary>
    ''' マージソート作成（オッズ）
    ''' </summary>
    ''' <param name="pData"></param>
    ''' <param name="pTmp"></param>
    ''' <param name="pStart"></param>
    ''' <param name="pEnd"></param>
    Public Sub KaimeMergeSort4(ByRef pData() As KaimeStruct, ByRef pTmp() As KaimeStruct, ByVal pStart As Integer, ByVal pEnd As Integer)

        Try
            If pStart < pEnd Then
                Dim mHalfIdx As Integer
                Dim mLeftIdx As Integer
                Dim mRightIdx As Integer
                Dim i As Integer
                mHalfIdx = (pStart + pEnd) \ 2
                KaimeMergeSort4(pData, pTmp, pStart, mHalfIdx)
                KaimeMergeSort4(pData, pTmp, mHalfIdx + 1, pEnd)
                mLeftIdx = pStart
                mRightIdx = mHalfIdx + 1
                For i = pStart To pEnd

                    ' Keyed on the odds field ascending. This field is separate from both the
                    ' pre-adjustment and adjusted odds that the allocation methods use.
                    If mRightIdx = pEnd + 1 OrElse (mLeftIdx < mHalfIdx + 1 AndAlso (pData(mLeftIdx).odds < pData(mRightIdx).odds OrElse (pData(mLeftIdx).odds = pData(mRightIdx).odds AndAlso pData(mLeftIdx).kachishiki < pData(mRightIdx).kachishiki) OrElse (pData(mLeftIdx).odds = pData(mRightIdx).odds AndAlso pData(mLeftIdx).kachishiki = pData(mRightIdx).kachishiki AndAlso pData(mLeftIdx).kaime < pData(mRightIdx).kaime))) Then
                        pTmp(i) = pData(mLeftIdx)
                        mLeftIdx = mLeftIdx + 1
                    Else
                        pTmp(i) = pData(mRightIdx)
                        mRightIdx = mRightIdx + 1
                    End If

                Next

                For mLeftIdx = pStart To pEnd
                    pData(mLeftIdx) = pTmp(mLeftIdx)
                Next
            End If

        Catch exp As Exception
            Throw

        End Try

    End Sub

    ''' <summary>
    ''' マージソート作成（購入金額）
    ''' </summary>
    ''' <param name="pData"></param>
    ''' <param name="pTmp"></param>
    ''' <param name="pStart"></param>
    ''' <param name="pEnd"></param>
    Public Sub KaimeMergeSort5(ByRef pData() As KaimeStruct, ByRef pTmp() As KaimeStruct, ByVal pStart As Integer, ByVal pEnd As Integer)

        Try
            If pStart < pEnd Then
                Dim mHalfIdx As Integer
                Dim mLeftIdx As Integer
                Dim mRightIdx As Integer
                Dim i As Integer
                mHalfIdx = (pStart + pEnd) \ 2
                KaimeMergeSort5(pData, pTmp, pStart, mHalfIdx)
                KaimeMergeSort5(pData, pTmp, mHalfIdx + 1, pEnd)
                mLeftIdx = pStart
                mRightIdx = mHalfIdx + 1
                For i = pStart To pEnd

                    ' Uses > on konyuKin, so the largest stakes come first while the tie-breakers
                    ' stay ascending.
                    If mRightIdx = pEnd + 1 OrElse (mLeftIdx < mHalfIdx + 1 AndAlso (pData(mLeftIdx).konyuKin > pData(mRightIdx).konyuKin OrElse (pData(mLeftIdx).konyuKin = pData(mRightIdx).konyuKin AndAlso pData(mLeftIdx).kachishiki < pData(mRightIdx).kachishiki) OrElse (pData(mLeftIdx).konyuKin = pData(mRightIdx).konyuKin AndAlso pData(mLeftIdx).kachishiki = pData(mRightIdx).kachishiki AndAlso pData(mLeftIdx).kaime < pData(mRightIdx).kaime))) Then
                        pTmp(i) = pData(mLeftIdx)
                        mLeftIdx = mLeftIdx + 1
                    Else
                        pTmp(i) = pData(mRightIdx)
                        mRightIdx = mRightIdx + 1
                    End If

                Next

                For mLeftIdx = pStart To pEnd
                    pData(mLeftIdx) = pTmp(mLeftIdx)
                Next
            End If

        Catch exp As Exception
            Throw

        End Try

    End Sub

    ''' <summary>
    ''' マージソート作成（払戻予定）
    ''' </summary>
    ''' <param name="pData"></param>
    ''' <param name="pTmp"></param>
    ''' <param name="pStart"></param>
    ''' <param name="pEnd"></param>
    Public Sub KaimeMergeSort6(ByRef pData() As KaimeStruct, ByRef pTmp() As KaimeStruct, ByVal pStart As Integer, ByVal pEnd As Integer)

        Try
            If pStart < pEnd Then
                Dim mHalfIdx As Integer
                Dim mLeftIdx As Integer
                Dim mRightIdx As Integer
                Dim i As Integer
                mHalfIdx = (pStart + pEnd) \ 2
                KaimeMergeSort6(pData, pTmp, pStart, mHalfIdx)
                KaimeMergeSort6(pData, pTmp, mHalfIdx + 1, pEnd)
                mLeftIdx = pStart
                mRightIdx = mHalfIdx + 1
                For i = pStart To pEnd

                    ' Descending on haraimodoshiYotei. ShikinHaibun fills this field from
                    ' choseimaeKonyuOdds times konyuKin, so the order reflects new stakes only if
                    ' the list is sorted again after allocation.
                    If mRightIdx = pEnd + 1 OrElse (mLeftIdx < mHalfIdx + 1 AndAlso (pData(mLeftIdx).haraimodoshiYotei > pData(mRightIdx).haraimodoshiYotei OrElse (pData(mLeftIdx).haraimodoshiYotei = pData(mRightIdx).haraimodoshiYotei AndAlso pData(mLeftIdx).kachishiki < pData(mRightIdx).kachishiki) OrElse (pData(mLeftIdx).haraimodoshiYotei = pData(mRightIdx).haraimodoshiYotei AndAlso pData(mLeftIdx).kachishiki = pData(mRightIdx).kachishiki AndAlso pData(mLeftIdx).kaime < pData(mRightIdx).kaime))) Then
                        pTmp(i) = pData(mLeftIdx)
                        mLeftIdx = mLeftIdx + 1
                    Else
                        pTmp(i) = pData(mRightIdx)
                        mRightIdx = mRightIdx + 1
                    End If

                Next

                For mLeftIdx = pStart To pEnd
                    pData(mLeftIdx) = pTmp(mLeftIdx)
                Next
            End If

        Catch exp As Exception
            Throw

        End Try

    End Sub

    ''' <summary>
    ''' マージソート作成（全体集 指数２）
    ''' </summary>
    ''' <param name="pData"></param>
    ''' <param name="pTmp"></param>
    ''' <param name="pStart"></param>
    ''' <param name="pEnd"></param>
    Public Sub KaimeMergeSort7(ByRef pData() As KaimeStruct, ByRef pTmp() As KaimeStruct, ByVal pStart As Integer, ByVal pEnd As Integer)

        Try
            If pStart < pEnd Then
                Dim mHalfIdx As Integer
                Dim mLeftIdx As Integer
                Dim mRightIdx As Integer
                Dim i As Integer
                mHalfIdx = (pStart + pEnd) \ 2
                KaimeMergeSort7(pData, pTmp, pStart, mHalfIdx)
                KaimeMergeSort7(pData, pTmp, mHalfIdx + 1, pEnd)
                mLeftIdx = pStart
                mRightIdx = mHalfIdx + 1
                For i = pStart To pEnd

                    ' Descending on zentaiShushiYotei, with the shared ascending tie-breakers.
                    If mRightIdx = pEnd + 1 OrElse (mLeftIdx < mHalfIdx + 1 AndAlso (pData(mLeftIdx).zentaiShushiYotei > pData(mRightIdx).zentaiShushiYotei OrElse (pData(mLeftIdx).zentaiShushiYotei = pData(mRightIdx).zentaiShushiYotei AndAlso pData(mLeftIdx).kachishiki < pData(mRightIdx).kachishiki) OrElse (pData(mLeftIdx).zentaiShushiYotei = pData(mRightIdx).zentaiShushiYotei AndAlso pData(mLeftIdx).kachishiki = pData(mRightIdx).kachishiki AndAlso pData(mLeftIdx).kaime < pData(mRightIdx).kaime))) Then
                        pTmp(i) = pData(mLeftIdx)
                        mLeftIdx = mLeftIdx + 1
                    Else
                        pTmp(i) = pData(mRightIdx)
                        mRightIdx = mRightIdx + 1
                    End If

                Next

                For mLeftIdx = pStart To pEnd
                    pData(mLeftIdx) = pTmp(mLeftIdx)
                Next
            End If

        Catch exp As Exception
            Throw

        End Try

    End Sub

    ''' <summary>
    ''' マージソート作成（回収率予定）
    ''' </summary>
    ''' <param name="pData"></param>
    ''' <param name="pTmp"></param>
    ''' <param name="pStart"></param>
    ''' <param name="pEnd"></param>
    Public Sub KaimeMergeSort8(ByRef pData() As KaimeStruct, ByRef pTmp() As KaimeStruct, ByVal pStart As Integer, ByVal pEnd As Integer)

        Try
            If pStart < pEnd Then
                Dim mHalfIdx As Integer
                Dim mLeftIdx As Integer
                Dim mRightIdx As Integer
                Dim i As Integer
                mHalfIdx = (pStart + pEnd) \ 2
                KaimeMergeSort8(pData, pTmp, pStart, mHalfIdx)
                KaimeMergeSort8(pData, pTmp, mHalfIdx + 1, pEnd)
                mLeftIdx = pStart
                mRightIdx = mHalfIdx + 1
                For i = pStart To pEnd

                    ' Descending on the Decimal kaishuritsuYotei, so rates that differ only after
                    ' the decimal point still order correctly.
                    If mRightIdx = pEnd + 1 OrElse (mLeftIdx < mHalfIdx + 1 AndAlso (pData(mLeftIdx).kaishuritsuYotei > pData(mRightIdx).kaishuritsuYotei OrElse (pData(mLeftIdx).kaishuritsuYotei = pData(mRightIdx).kaishuritsuYotei AndAlso pData(mLeftIdx).kachishiki < pData(mRightIdx).kachishiki) OrElse (pData(mLeftIdx).kaishuritsuYotei = pData(mRightIdx).kaishuritsuYotei AndAlso pData(mLeftIdx).kachishiki = pData(mRightIdx).kachishiki AndAlso pData(mLeftIdx).kaime < pData(mRightIdx).kaime))) Then
                        pTmp(i) = pData(mLeftIdx)
                        mLeftIdx = mLeftIdx + 1
                    Else
                        pTmp(i) = pData(mRightIdx)
                        mRightIdx = mRightIdx + 1
                    End If

                Next

                For mLeftIdx = pStart To pEnd
                    pData(mLeftIdx) = pTmp(mLeftIdx)
                Next
            End If

        Catch exp As Exception
            Throw

        End Try

    End Sub

    ''' <summary>
    ''' マージソート作成（払戻単位）
    ''' </summary>
    ''' <param name="pData"></param>
    ''' <param name="pTmp"></param>
    ''' <param name="pStart"></param>
    ''' <param name="pEnd"></param>
    Public Sub KaimeMergeSort9(ByRef pData() As KaimeStruct, ByRef pTmp() As KaimeStruct, ByVal pStart As Integer, ByVal pEnd As Integer)

        Try
            If pStart < pEnd Then
                Dim mHalfIdx As Integer
                Dim mLeftIdx As Integer
                Dim mRightIdx As Integer
                Dim i As Integer
                mHalfIdx = (pStart + pEnd) \ 2
                KaimeMergeSort9(pData, pTmp, pStart, mHalfIdx)
                KaimeMergeSort9(pData, pTmp, mHalfIdx + 1, pEnd)
                mLeftIdx = pStart
                mRightIdx = mHalfIdx + 1
                For i = pStart To pEnd

                    ' Descending on haraimodoshiUnit. haraimodoshiKin is this unit scaled by
                    ' konyuKin / 100, so this order differs from sort 10 whenever stakes differ.
                    If mRightIdx = pEnd + 1 OrElse (mLeftIdx < mHalfIdx + 1 AndAlso (pData(mLeftIdx).haraimodoshiUnit > pData(mRightIdx).haraimodoshiUnit OrElse (pData(mLeftIdx).haraimodoshiUnit = pData(mRightIdx).haraimodoshiUnit AndAlso pData(mLeftIdx).kachishiki < pData(mRightIdx).kachishiki) OrElse (pData(mLeftIdx).haraimodoshiUnit = pData(mRightIdx).haraimodoshiUnit AndAlso pData(mLeftIdx).kachishiki = pData(mRightIdx).kachishiki AndAlso pData(mLeftIdx).kaime < pData(mRightIdx).kaime))) Then
                        pTmp(i) = pData(mLeftIdx)
                        mLeftIdx = mLeftIdx + 1
                    Else
                        pTmp(i) = pData(mRightIdx)
                        mRightIdx = mRightIdx + 1
                    End If

                Next

                For mLeftIdx = pStart To pEnd
                    pData(mLeftIdx) = pTmp(mLeftIdx)
                Next
            End If

        Catch exp As Exception
            Throw

        End Try

    End Sub

    ''' <summary>
    ''' マージソート作成（払戻金額）
    ''' </summary>
    ''' <param name="pData"></param>
    ''' <param name="pTmp"></param>
    ''' <param name="pStart"></param>
    ''' <param name="pEnd"></param>
    Public Sub KaimeMergeSort10(ByRef pData() As KaimeStruct, ByRef pTmp() As KaimeStruct, ByVal pStart As Integer, ByVal pEnd As Integer)

        Try
            If pStart < pEnd Then
                Dim mHalfIdx As Integer
                Dim mLeftIdx As Integer
                Dim mRightIdx As Integer
                Dim i As Integer
                mHalfIdx = (pStart + pEnd) \ 2
                KaimeMergeSort10(pData, pTmp, pStart, mHalfIdx)
                KaimeMergeSort10(pData, pTmp, mHalfIdx + 1, pEnd)
                mLeftIdx = pStart
                mRightIdx = mHalfIdx + 1
                For i = pStart To pEnd

                    ' Descending on haraimodoshiKin. For example, unit 530 at stake 200 (1060)
                    ' sorts ahead of unit 900 at stake 100 (900).
                    If mRightIdx = pEnd + 1 OrElse (mLeftIdx < mHalfIdx + 1 AndAlso (pData(mLeftIdx).haraimodoshiKin > pData(mRightIdx).haraimodoshiKin OrElse (pData(mLeftIdx).haraimodoshiKin = pData(mRightIdx).haraimodoshiKin AndAlso pData(mLeftIdx).kachishiki < pData(mRightIdx).kachishiki) OrElse (pData(mLeftIdx).haraimodoshiKin = pData(mRightIdx).haraimodoshiKin AndAlso pData(mLeftIdx).kachishiki = pData(mRightIdx).kachishiki AndAlso pData(mLeftIdx).kaime < pData(mRightIdx).kaime))) Then
                        pTmp(i) = pData(mLeftIdx)
                        mLeftIdx = mLeftIdx + 1
                    Else
                        pTmp(i) = pData(mRightIdx)
                        mRightIdx = mRightIdx + 1
                    End If

                Next

                For mLeftIdx = pStart To pEnd
                    pData(mLeftIdx) = pTmp(mLeftIdx)
                Next
            End If

        Catch exp As Exception
            Throw

        End Try

    End Sub

    ''' <summary>
    ''' マージソート作成（集（指数１））
    ''' </summary>
    ''' <param name="pData"></param>
    ''' <param name="pTmp"></param>
    ''' <param name="pStart"></param>
    ''' <param name="pEnd"></param>
    Public Sub KaimeMergeSort11(ByRef pData() As KaimeStruct, ByRef pTmp() As KaimeStruct, ByVal pStart As Integer, ByVal pEnd As Integer)

        Try
            If pStart < pEnd Then
                Dim mHalfIdx As Integer
                Dim mLeftIdx As Integer
                Dim mRightIdx As Integer
                Dim i As Integer

                mHalfIdx = (pStart + pEnd) \ 2
                KaimeMergeSort11(pData, pTmp, pStart, mHalfIdx)
                KaimeMergeSort11(pData, pTmp, mHalfIdx + 1, pEnd)
                mLeftIdx = pStart
                mRightIdx = mHalfIdx + 1

                For i = pStart To pEnd
                    ' Descending on shushi with the shared tie-breakers. The structure matches the
                    ' other ten merges, so a change to the merge logic has to be made in all
                    ' eleven.
                    If mRightIdx = pEnd + 1 OrElse (mLeftIdx < mHalfIdx + 1 AndAlso (pData(mLeftIdx).shushi > pData(mRightIdx).shushi OrElse (pData(mLeftIdx).shushi = pData(mRightIdx).shushi AndAlso pData(mLeftIdx).kachishiki < pData(mRightIdx).kachishiki) OrElse (pData(mLeftIdx).shushi = pData(mRightIdx).shushi AndAlso pData(mLeftIdx).kachishiki = pData(mRightIdx).kachishiki AndAlso pData(mLeftIdx).kaime < pData(mRightIdx).kaime))) Then
                        pTmp(i) = pData(mLeftIdx)
                        mLeftIdx = mLeftIdx + 1
                    Else
                        pTmp(i) = pData(mRightIdx)
                        mRightIdx = mRightIdx + 1
                    End If
                Next i

                For mLeftIdx = pStart To pEnd
                    pData(mLeftIdx) = pTmp(mLeftIdx)
                Next mLeftIdx
            End If

        Catch exp As Exception
            Throw

        End Try

    End Sub
#End Region

    ''' <summary>
    ''' 資金配分
    ''' </summary>
    ''' <param name="pKaime">[I]買目</param>
    ''' <returns>買目</returns>
    Public Function ShikinHaibun(ByVal pShikinHaibunCondition As ShikinHaibunConditionStruct, ByVal pKaime() As KaimeStruct, ByVal pMsgDisplayKbn As String) As KaimeStruct()
        ' mTotalKonyuKin is reused: in method 2 it first holds the base total and then the running
        ' sum of stakes, and in method 3 it sums the rounded stakes.
        Dim i As Integer    'Loop counter
        Dim mTotalKonyuKin As Integer

        'ローカル変数を初期化
        ShikinHaibun = pKaime

        Try
            ' Slot 0 is a placeholder, so an upper bound of 0 means there are no bets. Nothing is
            ' allocated, the Finally loop does no work, and the caller's array is returned as is.
            If UBound(pKaime) <> 0 Then
                ' An unrecognised methodNo leaves all amounts as passed in, apart from the
                ' maxBetKingaku cap and the noId renumbering in Finally.
                Select Case pShikinHaibunCondition.methodNo
                    Case 1
                        '①指定された金額を購入金額とする
                        For i = 1 To UBound(pKaime)
                            ' Every bet gets the same fixed stake. choseiatoKonyuOdds is not
                            ' recalculated in this method, so it keeps whatever value came in.
                            pKaime(i).konyuKin = pShikinHaibunCondition.method1Kin
                            ' The expected payout uses the pre-adjustment odds and is converted to
                            ' Integer on assignment; for example, odds 5.3 at stake 500 give 2650.
                            pKaime(i).haraimodoshiYotei = pKaime(i).choseimaeKonyuOdds * pKaime(i).konyuKin
                            ' haraimodoshiUnit is scaled by stake / 100 with floating division, so
                            ' a stake of 150 counts as 1.5 units; for example, unit 530 at stake
                            ' 500 gives 2650.
                            pKaime(i).haraimodoshiKin = pKaime(i).haraimodoshiUnit * (pKaime(i).konyuKin / 100)
                        Next i

                    Case 2
                        '②累積回収率が指定された割合になるように金額を配分する
                        Dim mKasanFlg As Integer
                        ' Despite its name, mRuisekiKaishuritsu holds a running sum of inverse
                        ' odds, not a rate. mShikinHaibunOdds ends up as the inverse-odds sum used
                        ' to size the bets: the whole list, or with the option only the leading
                        ' prefix.
                        Dim mRuisekiKaishuritsu As Decimal
                        Dim mShikinHaibunOdds As Decimal
                        Dim j As Integer
                        Dim mHaraimodoshiKin As Integer

                        '配分後オッズの低い順に並べ替え
                        pKaime = GetSortKaime(3, pKaime)

                        ' Starts the sum of 1 / adjusted odds. The loop below sets it to the
                        ' whole-list value, and the option loop may later replace it with a prefix
                        ' sum.
                        mShikinHaibunOdds = 0

                        '配分後オッズを調整する
                        For i = 1 To UBound(pKaime)
                            ' Adjusted odds are the pre-adjustment odds times the percentage for
                            ' the bet's kachishiki, divided by 100. A result of 0, or one above
                            ' the type's MAX_ODDS entry, becomes that entry, and anything still
                            ' below 1 becomes 1, so later divisions by these odds never see zero.
                            ' A kachishiki outside 0 to 8 raises IndexOutOfRangeException here.
                            pKaime(i).choseiatoKonyuOdds = pKaime(i).choseimaeKonyuOdds * (pShikinHaibunCondition.oddsChoseiRitsu(pKaime(i).kachishiki) / 100)
                            '調整オッズが0または、式別別の最大オッズより大きい場合、最大オッズ設定
                            If pKaime(i).choseiatoKonyuOdds = 0 OrElse pKaime(i).choseiatoKonyuOdds > MAX_ODDS(pKaime(i).kachishiki) Then pKaime(i).choseiatoKonyuOdds = MAX_ODDS(pKaime(i).kachishiki)
                            '調整オッズが1未満の場合、1とする
                            If pKaime(i).choseiatoKonyuOdds < 1 Then pKaime(i).choseiatoKonyuOdds = 1
                        Next i

                        '配分後オッズの低い順に並べ替え
                        pKaime = GetSortKaime(3, pKaime)

                        ' Entries are now in ascending adjusted odds, so each step of the running
                        ' sum adds the next-higher odds.
                        For i = 1 To UBound(pKaime)
                            mShikinHaibunOdds = mShikinHaibunOdds + (1 / pKaime(i).choseiatoKonyuOdds)
                            ' Each bet's ruisekiKaishuritsu is the truncated value of 100 /
                            ' running sum, the combined return rate of all bets up to it. With
                            ' odds 2, 4 and 8 the sums are 0.5, 0.75 and 0.875, and the rates are
                            ' 200, 133 and 114. It is filled for every bet whether or not the
                            ' option is on.
                            If mShikinHaibunOdds <> 0 Then pKaime(i).ruisekiKaishuritsu = CInt(Math.Truncate((1 / mShikinHaibunOdds) * 100)) Else pKaime(i).ruisekiKaishuritsu = 0
                        Next i

                        mRuisekiKaishuritsu = 0

                        ' With the option on, only the leading bets whose cumulative rate stays at
                        ' or above method2OptionKaishuritsu are sized by the formula; the rest get
                        ' method2OptionAveKin. With threshold 150 and odds 2, 4 and 8, only the
                        ' first bet qualifies (200 ≥ 150, then 133 < 150), so mShikinHaibunOdds
                        ' becomes 0.5.
                        If pShikinHaibunCondition.method2Option = 1 Then
                            'オプション設定がある場合
                            For i = 1 To UBound(pKaime)
                                mRuisekiKaishuritsu = mRuisekiKaishuritsu + (1 / pKaime(i).choseiatoKonyuOdds)
                                ' Entries are in ascending adjusted-odds order, so the running sum
                                ' only grows and the truncated rate only falls. The first entry
                                ' below the threshold ends the prefix used for the combined odds.
                                ' If even the first entry falls below, mShikinHaibunOdds keeps the
                                ' full sum from the loop above.
                                If CInt(Math.Truncate((1 / mRuisekiKaishuritsu) * 100)) < pShikinHaibunCondition.method2OptionKaishuritsu Then
                                    '累積回収率が回収率オプション以下の場合
                                    Exit For
                                End If
                                mShikinHaibunOdds = mRuisekiKaishuritsu
                            Next
                        End If

                        ' Allocation goes ahead only when the inverse-odds sum is below 1, meaning
                        ' the combined return is above 100%. The base total T satisfies T × (1/sum
                        ' − 1) = sonkin + rieki, so the common payout T / sum exceeds T by that
                        ' target. With odds 2, 4 and 8, sum 0.875, sonkin 1000 and rieki 0, T is
                        ' 1000 / 0.142857 = 7000. A sum close to 1 can make T overflow CInt; the
                        ' OverflowException handler then zeroes all stakes.
                        If mShikinHaibunOdds <> 0 AndAlso ((1 / mShikinHaibunOdds) > 1) Then
                            '配分後オッズの逆数（回収率）が１より大きい場合

                            '1倍の資金を求める
                            mTotalKonyuKin = CInt((pShikinHaibunCondition.method2Sonkin + pShikinHaibunCondition.method2Rieki) / ((1 / mShikinHaibunOdds) - 1))

                            ' Each qualifying bet gets T times its share of the inverse-odds sum,
                            ' in whole hundreds via CInt of the hundreds count. With T 7000 and
                            ' odds 2, 4 and 8 the stakes are 4000, 2000 and 1000, and each would
                            ' pay 8000. CInt rounds half to even, so a share of 12.5 hundreds
                            ' becomes 1200.
                            For i = 1 To UBound(pKaime)
                                ' With the option on, bets outside the qualifying prefix get the
                                ' flat average stake. That stake is counted in the total below but
                                ' is never topped up.
                                If pShikinHaibunCondition.method2Option = 1 Then
                                    'オプション設定がある場合
                                    If Not (pKaime(i).ruisekiKaishuritsu < pShikinHaibunCondition.method2OptionKaishuritsu) Then
                                        '累積回収率オプション以下の場合
                                        ' 1倍の資金 * リスク度(回収率)の逆数 / 資金配分後オッズ逆数 の合計
                                        pKaime(i).konyuKin = CInt(((mTotalKonyuKin / 100) * (1 / pKaime(i).choseiatoKonyuOdds) / mShikinHaibunOdds)) * 100
                                    Else
                                        '平均金額を設定
                                        pKaime(i).konyuKin = pShikinHaibunCondition.method2OptionAveKin
                                    End If
                                Else
                                    ' 1倍の資金 * リスク度(回収率)の逆数 / 資金配分後オッズ逆数 の合計
                                    pKaime(i).konyuKin = CInt(((mTotalKonyuKin / 100) * (1 / pKaime(i).choseiatoKonyuOdds) / mShikinHaibunOdds)) * 100
                                End If
                                pKaime(i).haraimodoshiKin = pKaime(i).haraimodoshiUnit * (pKaime(i).konyuKin / 100)
                            Next i

                            'すべての購入金額の合計を求める
                            mTotalKonyuKin = 0
                            ' The total is rebuilt from the actual stakes, because rounding and
                            ' the average stakes make it differ from the base total.
                            For j = 1 To UBound(pKaime)
                                mTotalKonyuKin = mTotalKonyuKin + pKaime(j).konyuKin
                            Next j

                            ' Top-up loop. Each pass scans the sized bets in ascending odds order
                            ' and adds 100 to the first one whose payout at adjusted odds, minus
                            ' the current total, falls short of sonkin + rieki. It then starts
                            ' over, because a larger total can make an earlier bet fall short
                            ' again. The loop ends after a pass with no shortfall. In the 2, 4, 8
                            ' example every bet pays 8000 − 7000 = 1000, exactly the target, so
                            ' nothing is added.
                            mKasanFlg = 1

                            While mKasanFlg <> 0
                                mKasanFlg = 0
                                For j = 1 To UBound(pKaime)
                                    If pShikinHaibunCondition.method2Option = 0 OrElse (pShikinHaibunCondition.method2Option = 1 AndAlso Not (pKaime(j).ruisekiKaishuritsu < pShikinHaibunCondition.method2OptionKaishuritsu)) Then
                                        '払戻額
                                        mHaraimodoshiKin = pKaime(j).choseiatoKonyuOdds * pKaime(j).konyuKin
                                        '払戻額-購入金額 < 損+利益　の場合、購入金額 + 100
                                        If mHaraimodoshiKin - mTotalKonyuKin < pShikinHaibunCondition.method2Sonkin + pShikinHaibunCondition.method2Rieki Then
                                            ' The stake and the running total grow together, so
                                            ' mTotalKonyuKin stays equal to the sum of all stakes.
                                            pKaime(j).konyuKin = pKaime(j).konyuKin + 100
                                            mTotalKonyuKin = mTotalKonyuKin + 100
                                            mKasanFlg = 1
                                            Exit For
                                        End If
                                    End If
                                Next j
                            End While

                            ' Final expected payouts use the pre-adjustment odds, while the sizing
                            ' and top-up above used the adjusted odds, so haraimodoshiYotei can
                            ' differ from the payout the top-up loop checked.
                            For j = 1 To UBound(pKaime)
                                pKaime(j).haraimodoshiYotei = pKaime(j).choseimaeKonyuOdds * pKaime(j).konyuKin
                                pKaime(j).haraimodoshiKin = pKaime(j).haraimodoshiUnit * (pKaime(j).konyuKin / 100)
                            Next j
                        Else
                            ' This branch runs when the inverse-odds sum is 1 or more, where the
                            ' formula would give no positive base total. With the option on, every
                            ' bet, qualifying or not, gets the flat average stake.
                            If pShikinHaibunCondition.method2Option = 1 Then
                                For i = 1 To UBound(pKaime)
                                    ' 購入金額 = 回収率オプション設定の平均金額
                                    pKaime(i).konyuKin = pShikinHaibunCondition.method2OptionAveKin
                                    '払戻予想を再計算
                                    pKaime(i).haraimodoshiYotei = pKaime(i).choseimaeKonyuOdds * pKaime(i).konyuKin
                                    pKaime(i).haraimodoshiKin = pKaime(i).haraimodoshiUnit * (pKaime(i).konyuKin / 100)
                                Next i
                            Else
                                ' A pMsgDisplayKbn of "1" shows a warning box; any other value
                                ' zeroes the stakes without a message.
                                If pMsgDisplayKbn = "1" Then MessageBox.Show("合成オッズ回収率が100％以下のため、計算できません。" & vbCrLf & "ベットする買目を調整してください。", "メッセージ", MessageBoxButtons.OK, MessageBoxIcon.Warning)
                                For i = 1 To UBound(pKaime)
                                    '金額を0に設定
                                    pKaime(i).konyuKin = 0
                                    pKaime(i).haraimodoshiYotei = 0
                                    pKaime(i).haraimodoshiKin = 0
                                Next
                            End If

                            ' Exit Function leaves through the Finally block, so the cap and noId
                            ' numbering still apply and the sorted copy is what gets returned.
                            Exit Function
                        End If

                    Case 3
                        '③指定された金額を配分する（払戻が同じになるように）
                        Dim mOdds As Decimal
                        Dim mMaxKonyuKin As Integer
                        Dim mMinHaraimodoshiYotei As Integer
                        ' An index of 0 means no bet was found; because slot 0 is the unused
                        ' placeholder, 0 can serve as that marker.
                        Dim mMinHaraimodoshiYoteiIdx As Integer

                        ' mOdds collects the sum of inverse adjusted odds over all bets. Stakes
                        ' proportional to 1/odds give equal payouts.
                        mOdds = 0

                        '配分後オッズを調整する
                        For i = 1 To UBound(pKaime)
                            pKaime(i).choseiatoKonyuOdds = pKaime(i).choseimaeKonyuOdds * (pShikinHaibunCondition.oddsChoseiRitsu(pKaime(i).kachishiki) / 100)
                            '調整オッズが0または、式別別の最大オッズより大きい場合、最大オッズ設定
                            If pKaime(i).choseiatoKonyuOdds = 0 OrElse pKaime(i).choseiatoKonyuOdds > MAX_ODDS(pKaime(i).kachishiki) Then pKaime(i).choseiatoKonyuOdds = MAX_ODDS(pKaime(i).kachishiki)
                            '調整オッズが1未満の場合、1とする
                            If pKaime(i).choseiatoKonyuOdds < 1 Then pKaime(i).choseiatoKonyuOdds = 1
                            mOdds = mOdds + (1 / pKaime(i).choseiatoKonyuOdds)
                        Next i

                        ' 100 per bet is held back first, because each bet later receives its
                        ' formula share plus 100. With a budget of 10000 and two bets, 9800 is
                        ' shared out.
                        mMaxKonyuKin = pShikinHaibunCondition.method3Sogaku - UBound(pKaime) * 100

                        ' A budget below 100 per bet cannot give every bet its minimum, so all
                        ' stakes are zeroed, a warning is shown when pMsgDisplayKbn is "1", and
                        ' the method ends through Finally.
                        If mMaxKonyuKin < 0 Then
                            If pMsgDisplayKbn = "1" Then MessageBox.Show("買目の数が金額より多いので指定額以内で配分できません。" & vbCrLf & "ベットする買目の数を調整してください。", "メッセージ", MessageBoxButtons.OK, MessageBoxIcon.Warning)
                            For i = 1 To UBound(pKaime)
                                '金額を0に設定
                                pKaime(i).konyuKin = 0
                                pKaime(i).haraimodoshiYotei = 0
                                pKaime(i).haraimodoshiKin = 0
                            Next
                            Exit Function
                        End If

                        ' Adjusted odds are at least 1, so mOdds is positive whenever there is a
                        ' bet; the guard prevents a division by zero.
                        If mOdds <> 0 Then
                            Dim mMaxHaraimodoshiYotei2 As Integer
                            Dim mObjRounding As RoundingCom

                            '計算した金額を四捨五入
                            mObjRounding = New RoundingCom

                            mTotalKonyuKin = 0
                            mMaxHaraimodoshiYotei2 = 0

                            For i = 1 To UBound(pKaime)
                                ' Before rounding, a bet's stake is the remaining budget ×
                                ' (1/odds) / mOdds + 100. With 9800 remaining and adjusted odds 2
                                ' and 4 (mOdds 0.75), that is about 6633 and 3367, and the formula
                                ' parts pay about 13067 each. GetBetMarumekin with mode 0 turns
                                ' each value into the stake actually used.
                                pKaime(i).konyuKin = mObjRounding.GetBetMarumekin(0, ((mMaxKonyuKin / pKaime(i).choseiatoKonyuOdds) / mOdds) + 100)
                                mTotalKonyuKin = mTotalKonyuKin + pKaime(i).konyuKin
                                '払戻額
                                pKaime(i).haraimodoshiKin = pKaime(i).haraimodoshiUnit * (pKaime(i).konyuKin / 100)
                                pKaime(i).haraimodoshiYotei = pKaime(i).choseimaeKonyuOdds * pKaime(i).konyuKin
                                ' Tracks the largest expected payout. The fill loop starts its
                                ' minimum search from this value, so at least one bet always
                                ' qualifies.
                                If pKaime(i).haraimodoshiYotei > mMaxHaraimodoshiYotei2 Then mMaxHaraimodoshiYotei2 = pKaime(i).haraimodoshiYotei
                            Next i

                            ' This is the budget left after rounding. If rounding pushed the total
                            ' over method3Sogaku, the value is negative and nothing is taken back.
                            mMaxKonyuKin = pShikinHaibunCondition.method3Sogaku - mTotalKonyuKin

                            'まだ合計金額が指定額より一定以上低い場合、払戻額の最も小さい物から100円ずつ加算
                            mMinHaraimodoshiYotei = 0
                            mMinHaraimodoshiYoteiIdx = 0

                            ' Each remaining 100 goes to the bet with the lowest expected payout,
                            ' found again after every step, which evens out payouts. When several
                            ' bets share the lowest value, <= picks the last of them.
                            While mMaxKonyuKin >= 100
                                mMinHaraimodoshiYotei = mMaxHaraimodoshiYotei2
                                mMinHaraimodoshiYoteiIdx = 0

                                For i = 1 To UBound(pKaime)
                                    If pKaime(i).haraimodoshiYotei <= mMinHaraimodoshiYotei Then
                                        mMinHaraimodoshiYotei = pKaime(i).haraimodoshiYotei
                                        mMinHaraimodoshiYoteiIdx = i
                                    End If
                                Next

                                If mMinHaraimodoshiYoteiIdx <> 0 Then
                                    pKaime(mMinHaraimodoshiYoteiIdx).konyuKin = pKaime(mMinHaraimodoshiYoteiIdx).konyuKin + 100
                                    '払戻額
                                    pKaime(mMinHaraimodoshiYoteiIdx).haraimodoshiKin = pKaime(mMinHaraimodoshiYoteiIdx).haraimodoshiUnit * (pKaime(mMinHaraimodoshiYoteiIdx).konyuKin / 100)
                                    pKaime(mMinHaraimodoshiYoteiIdx).haraimodoshiYotei = pKaime(mMinHaraimodoshiYoteiIdx).choseimaeKonyuOdds * pKaime(mMinHaraimodoshiYoteiIdx).konyuKin
                                    ' Keeps the tracked maximum current, so the next scan's
                                    ' starting point still covers every bet.
                                    If pKaime(mMinHaraimodoshiYoteiIdx).haraimodoshiYotei > mMaxHaraimodoshiYotei2 Then mMaxHaraimodoshiYotei2 = pKaime(mMinHaraimodoshiYoteiIdx).haraimodoshiYotei
                                    mMaxKonyuKin = mMaxKonyuKin - 100
                                End If
                            End While
                        End If

                    Case 4
                        '④メビウス配分法（純正メビウス）
                        Dim mObjRounding As RoundingCom 'RoundingComオブジェクト
                        Dim mOddsMin As Decimal
                        Dim mRatio As Decimal
                        Dim mKinTemp As Integer
                        Dim mTotalKonyuKin2 As Integer
                        Dim mOddsMinIdx As Integer

                        'RoundingComオブジェクトの作成(金額を四捨五入するため)
                        mObjRounding = New RoundingCom

                        ' MAX_ODDS(8) is the largest entry in the table. Every adjusted odds value
                        ' is clamped to its own type's entry, so this starting value bounds every
                        ' bet and a minimum is always found.
                        mOddsMin = MAX_ODDS(8)

                        '配分後オッズを調整する
                        For i = 1 To UBound(pKaime)
                            pKaime(i).choseiatoKonyuOdds = pKaime(i).choseimaeKonyuOdds * (pShikinHaibunCondition.oddsChoseiRitsu(pKaime(i).kachishiki) / 100)
                            '調整オッズが0または、式別別の最大オッズより大きい場合、最大オッズ設定
                            If pKaime(i).choseiatoKonyuOdds = 0 OrElse pKaime(i).choseiatoKonyuOdds > MAX_ODDS(pKaime(i).kachishiki) Then pKaime(i).choseiatoKonyuOdds = MAX_ODDS(pKaime(i).kachishiki)
                            '調整オッズが1未満の場合、1とする
                            If pKaime(i).choseiatoKonyuOdds < 1 Then pKaime(i).choseiatoKonyuOdds = 1
                        Next i

                        '買目が複数の場合
                        If UBound(pKaime) >= 1 Then
                            '最小オッズを求める。
                            For i = 1 To UBound(pKaime)
                                ' Because of <=, when several bets share the lowest odds, the last
                                ' of them becomes the reference bet.
                                If pKaime(i).choseiatoKonyuOdds <= mOddsMin Then
                                    mOddsMin = pKaime(i).choseiatoKonyuOdds
                                    mOddsMinIdx = i
                                End If
                            Next i

                            'メビウス比を求める
                            mRatio = 1
                            ' mRatio is 1 for the reference bet plus min / odds for each other
                            ' bet, which is total stake divided by the reference stake. With odds
                            ' 5 and 10 it is 1 + 0.5 = 1.5.
                            For i = 1 To UBound(pKaime)
                                If i <> mOddsMinIdx Then
                                    mRatio = mRatio + (mOddsMin / pKaime(i).choseiatoKonyuOdds)
                                End If
                            Next i
                            ' With reference stake x, every bet pays mOddsMin × x and the total
                            ' stake is x × mRatio, so the profit is x × (mOddsMin − mRatio). With
                            ' that denominator at least 1, x is at most method4Sonkin ×
                            ' method4MebiusRatio. With odds 5 and 10 the denominator is 3.5, so
                            ' sonkin 1000 and ratio 1 give x ≈ 286 before rounding. Below 1 no
                            ' stakes are assigned and the incoming konyuKin values are kept.
                            If (mOddsMin - mRatio) >= 1 Then
                                '分母 >= 1 の場合

                                '損金額を1倍にする場合の金額を求める。
                                mTotalKonyuKin2 = CInt(pShikinHaibunCondition.method4Sonkin * (pShikinHaibunCondition.method4MebiusRatio / (mOddsMin - mRatio)))
                                ' 計算した金額を四捨五入
                                mTotalKonyuKin2 = mObjRounding.GetBetMarumekin(1, mTotalKonyuKin2)

                                ' Other bets get the reference stake scaled by min / odds, so each
                                ' pays the same as the reference bet. With x 300, the odds-10 bet
                                ' gets 150 before rounding, and both bets pay 1500. The product is
                                ' converted to Integer when assigned to mKinTemp, then rounded by
                                ' GetBetMarumekin with mode 1.
                                For i = 1 To UBound(pKaime)
                                    If i = mOddsMinIdx Then
                                        '最小オッズの場合
                                        pKaime(i).konyuKin = mTotalKonyuKin2
                                    Else
                                        '最小オッズ以外の場合
                                        '最小オッズ金額 * (オッズ(最小オッズ)/オッズ）
                                        mKinTemp = mTotalKonyuKin2 * (mOddsMin / pKaime(i).choseiatoKonyuOdds)
                                        ' 計算した金額を四捨五入
                                        pKaime(i).konyuKin = mObjRounding.GetBetMarumekin(1, mKinTemp)
                                    End If
                                Next i
                            Else
                                '分母 < 1 の場合
                            End If

                            '払戻額
                            For i = 1 To UBound(pKaime)
                                ' Payouts are recomputed for every bet even when the denominator
                                ' branch assigned nothing, so they match whatever stakes the bets
                                ' now hold.
                                pKaime(i).haraimodoshiYotei = pKaime(i).choseimaeKonyuOdds * pKaime(i).konyuKin
                                pKaime(i).haraimodoshiKin = pKaime(i).haraimodoshiUnit * (pKaime(i).konyuKin / 100)
                            Next i
                        End If

                End Select
            End If
        Catch exp As OverflowException
            'おそらくオーバーフローのため、すべてのベット金額を0に設定
            For i = 1 To UBound(pKaime)
                '金額を0に設定
                pKaime(i).konyuKin = 0
                ' An OverflowException from any conversion above, such as a CInt of a very large
                ' base total, zeroes all stakes and payouts. In method 2, pKaime may already be
                ' the sorted copy, and that copy is what gets returned.
                pKaime(i).haraimodoshiYotei = 0
                pKaime(i).haraimodoshiKin = 0
            Next
        Catch exp As Exception
            ' Other exceptions propagate, but only after Finally has applied the cap and
            ' renumbering to pKaime.
            Throw exp

        Finally
            'ベット金額が最大金額を上回る場合、最大にする。
            For i = 1 To UBound(pKaime)
                ' The cap applies to every bet after any method, including the zeroing paths. Only
                ' haraimodoshiKin is recomputed, so haraimodoshiYotei keeps the uncapped figure. A
                ' maxBetKingaku left at 0 caps every positive stake to 0.
                If pKaime(i).konyuKin > pShikinHaibunCondition.maxBetKingaku Then
                    pKaime(i).konyuKin = pShikinHaibunCondition.maxBetKingaku
                    pKaime(i).haraimodoshiKin = pKaime(i).haraimodoshiUnit * (pKaime(i).konyuKin / 100)
                End If

                '買目のNoIDセット
                pKaime(i).noId = i
            Next
            ' noId has been renumbered 1 to UBound in the final array order, which for method 2 is
            ' ascending adjusted odds.
            ShikinHaibun = pKaime

        End Try
    End Function
End Class
