' Turns the horse-number checkbox selections on KaimeAddForm into a fresh array of bet entries in
' the shared _Addkaime field, using one of three combination rules. Each function follows the same
' path. It copies 18 checkboxes per selection group into "1"/"0" flag arrays. A first loop counts
' the qualifying combinations so _Addkaime can be sized, and a second loop with the same
' conditions fills entries from index 1 with the kachishiki code and its text, a zero-padded kaime
' string and an odds value looked up through _OddsMoji. The result is 1 when at least one entry
' was built, and 0 after a warning for an empty result or after an exception.
Option Explicit On

Imports KeibaCom.KaimeCom
Imports KeibaCom.TanshoKaimeCom
Imports KeibaCom.Wide5KaimeCom
Imports KeibaCom.Umaren7KaimeCom
Imports KeibaCom.Fukushoren5KaimeCom
Imports KeibaCom.Tan12KaimeCom
Imports KeibaCom.Fuku16KaimeCom
Imports KeibaCom.ShikibetsuCom
Imports KeibaCom.OddsCom

Partial Friend Class KaimeAddForm
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Builds every ordered triple i-j-k of distinct horse numbers up to GetMaxKyosoSu in which
    ''' only the middle horse j must be checked in the ChkNagashi2Umaban group. The first and third
    ''' horses range over all horse numbers. For example, with 18 horses and only box 5 checked, i
    ''' takes the 17 numbers other than 5 and k the 16 numbers other than i and 5, giving 272
    ''' entries. The result defaults to 0, so any early exit or exception reports failure.
    ''' </summary>
    Private Function Nagashi2Tenkai3T() As Integer
        Nagashi2Tenkai3T = 0
        Try
            ' Slots 1 to 18 match horse numbers, and slot 0 is never set. The loops below read
            ' these slots up to GetMaxKyosoSu, so that value is expected to stay within 1..18.
            ' Checked boxes above that value are never looked at.
            Dim sSanshutsuFlag(18) As String '出走馬フラグ
            Dim i, j, k As Integer
            Dim IdxWork As Integer

            ' Checkbox N sets slot N to "1" when checked and "0" otherwise. The loops compare
            ' against the string "1", so any other value counts as unchecked.
            If ChkNagashi2Umaban1.CheckState = System.Windows.Forms.CheckState.Checked Then
                sSanshutsuFlag(1) = "1"
            Else
                sSanshutsuFlag(1) = "0"
            End If
            If ChkNagashi2Umaban2.CheckState = System.Windows.Forms.CheckState.Checked Then
                sSanshutsuFlag(2) = "1"
            Else
                sSanshutsuFlag(2) = "0"
            End If
            If ChkNagashi2Umaban3.CheckState = System.Windows.Forms.CheckState.Checked Then
                sSanshutsuFlag(3) = "1"
            Else
                sSanshutsuFlag(3) = "0"
            End If
            If ChkNagashi2Umaban4.CheckState = System.Windows.Forms.CheckState.Checked Then
                sSanshutsuFlag(4) = "1"
            Else
                sSanshutsuFlag(4) = "0"
            End If
            If ChkNagashi2Umaban5.CheckState = System.Windows.Forms.CheckState.Checked Then
                sSanshutsuFlag(5) = "1"
            Else
                sSanshutsuFlag(5) = "0"
            End If
            If ChkNagashi2Umaban6.CheckState = System.Windows.Forms.CheckState.Checked Then
                sSanshutsuFlag(6) = "1"
            Else
                sSanshutsuFlag(6) = "0"
            End If
            If ChkNagashi2Umaban7.CheckState = System.Windows.Forms.CheckState.Checked Then
                sSanshutsuFlag(7) = "1"
            Else
                sSanshutsuFlag(7) = "0"
            End If
            If ChkNagashi2Umaban8.CheckState = System.Windows.Forms.CheckState.Checked Then
                sSanshutsuFlag(8) = "1"
            Else
                sSanshutsuFlag(8) = "0"
            End If
            If ChkNagashi2Umaban9.CheckState = System.Windows.Forms.CheckState.Checked Then
                sSanshutsuFlag(9) = "1"
            Else
                sSanshutsuFlag(9) = "0"
            End If
            If ChkNagashi2Umaban10.CheckState = System.Windows.Forms.CheckState.Checked Then
                sSanshutsuFlag(10) = "1"
            Else
                sSanshutsuFlag(10) = "0"
            End If
            If ChkNagashi2Umaban11.CheckState = System.Windows.Forms.CheckState.Checked Then
                sSanshutsuFlag(11) = "1"
            Else
                sSanshutsuFlag(11) = "0"
            End If
            If ChkNagashi2Umaban12.CheckState = System.Windows.Forms.CheckState.Checked Then
                sSanshutsuFlag(12) = "1"
            Else
                sSanshutsuFlag(12) = "0"
            End If
            If ChkNagashi2Umaban13.CheckState = System.Windows.Forms.CheckState.Checked Then
                sSanshutsuFlag(13) = "1"
            Else
                sSanshutsuFlag(13) = "0"
            End If
            If ChkNagashi2Umaban14.CheckState = System.Windows.Forms.CheckState.Checked Then
                sSanshutsuFlag(14) = "1"
            Else
                sSanshutsuFlag(14) = "0"
            End If
            If ChkNagashi2Umaban15.CheckState = System.Windows.Forms.CheckState.Checked Then
                sSanshutsuFlag(15) = "1"
            Else
                sSanshutsuFlag(15) = "0"
            End If
            If ChkNagashi2Umaban16.CheckState = System.Windows.Forms.CheckState.Checked Then
                sSanshutsuFlag(16) = "1"
            Else
                sSanshutsuFlag(16) = "0"
            End If
            If ChkNagashi2Umaban17.CheckState = System.Windows.Forms.CheckState.Checked Then
                sSanshutsuFlag(17) = "1"
            Else
                sSanshutsuFlag(17) = "0"
            End If
            If ChkNagashi2Umaban18.CheckState = System.Windows.Forms.CheckState.Checked Then
                sSanshutsuFlag(18) = "1"
            Else
                sSanshutsuFlag(18) = "0"
            End If

            ' This counting pass only sizes the array before filling. Its conditions must stay
            ' identical to those of the filling pass below. If they differ, the fill either writes
            ' past the end of _Addkaime or leaves empty slots at the end.
            IdxWork = 0
            ' Shrinking _Addkaime to a single slot first drops whatever a previous expansion left
            ' in the shared field. If the count fails, no stale entries remain.
            ReDim _Addkaime(0)
            For i = 1 To KeibaInfo.GetMaxKyosoSu() '１頭目
                For j = 1 To KeibaInfo.GetMaxKyosoSu() '２頭目
                    ' Both sides of And are evaluated. The test filters the middle horse by its
                    ' flag and rules out i = j, but it never checks whether the first horse i is
                    ' flagged.
                    If i <> j And sSanshutsuFlag(j) = "1" Then
                        '１・２頭目が出走している
                        For k = 1 To KeibaInfo.GetMaxKyosoSu() '３頭目
                            ' The third horse only has to differ from the other two. Its own flag
                            ' is not consulted, which matches the filling pass.
                            If i <> k AndAlso j <> k Then
                                IdxWork = IdxWork + 1
                            End If
                        Next
                    End If
                Next
            Next

            ' Index 0 stays unused, and the entries occupy 1..IdxWork. This lets UBound equal the
            ' number of combinations.
            ReDim _Addkaime(IdxWork)
            ' The counter restarts so that the filling pass writes from index 1 up to the size
            ' just allocated.
            IdxWork = 0
            For i = 1 To KeibaInfo.GetMaxKyosoSu() '１頭目
                For j = 1 To KeibaInfo.GetMaxKyosoSu() '２頭目
                    If i <> j And sSanshutsuFlag(j) = "1" Then
                        '１・２頭目が出走している
                        For k = 1 To KeibaInfo.GetMaxKyosoSu() '３頭目
                            If i <> k AndAlso j <> k Then
                                '１・２・３頭目がいずれも異なっている時、買い目文字列(1-2-3)を作成します。
                                IdxWork = IdxWork + 1
                                ' The kachishiki code 8 is the same code that Formation1Tenkai3T
                                ' assigns to its triples. The same code also selects the _OddsMoji
                                ' element used for the odds lookup.
                                _Addkaime(IdxWork).kachishiki = 8
                                _Addkaime(IdxWork).kachishikiMoji = KeibaInfo.GetKachishikiMoji(_Addkaime(IdxWork).kachishiki)
                                ' Each horse number is padded to two digits and concatenated in
                                ' position order. For example, i=1, j=5, k=12 gives "010512".
                                ' Order is significant, so 1-5-12 and 12-5-1 are separate entries.
                                _Addkaime(IdxWork).kaime = i.ToString.PadLeft(2, "0"c) & j.ToString.PadLeft(2, "0"c) & k.ToString.PadLeft(2, "0"c)
                                ' The odds come from OddsCom.GetOddsValue, keyed by the kachishiki
                                ' code and the six-character kaime. The _OddsMoji element for that
                                ' code is passed as the third argument.
                                _Addkaime(IdxWork).choseimaeKonyuOdds = OddsCom.GetOddsValue(_Addkaime(IdxWork).kachishiki, _Addkaime(IdxWork).kaime, _OddsMoji(_Addkaime(IdxWork).kachishiki))
                            End If
                        Next
                    End If
                Next
            Next

            ' UBound is 0 only when the count was zero. Here that happens when no box up to
            ' GetMaxKyosoSu is checked, or when GetMaxKyosoSu is below 3, since three distinct
            ' horses are needed.
            If UBound(_Addkaime) = 0 Then
                ' The failure path leaves _Addkaime as a single unused slot and shows a warning
                ' asking the user to choose a valid combination.
                Nagashi2Tenkai3T = 0
                MessageBox.Show(Me, "正しい組合せを選択してください。", APP_TITLE, MessageBoxButtons.OK, MessageBoxIcon.Warning)
                Exit Function
            End If

            ' Success is reported only after the array holds at least one entry.
            Nagashi2Tenkai3T = 1
        Catch ex As Exception
            ' The exception goes to ExceptionProcess, and the function returns the 0 set at entry.
            ' _Addkaime may be left sized but only partly filled.
            ExceptionProcess(ex)
        End Try
    End Function
    ''' <summary>
    ''' Builds ordered pairs i-j in which i is checked in the first ChkF1Chaku1 group, j is checked
    ''' in the second ChkF1Chaku2 group, and i differs from j. For example, first group {1,2} and
    ''' second group {2,3} give the pairs 1-2, 1-3 and 2-3. The pair 2-2 is dropped. The result
    ''' defaults to 0 until the array holds at least one entry.
    ''' </summary>
    Private Function Formation1Tenkai2T() As Integer
        Formation1Tenkai2T = 0
        Try
            ' Both flag arrays use slots 1 to 18 for horse numbers and leave slot 0 unset. Their
            ' loops read only up to GetMaxKyosoSu.
            Dim sSanshutsuChaku1(18) As String '出走馬フラグ(1着)
            Dim sSanshutsuChaku2(18) As String '出走馬フラグ(2着)
            Dim i, j As Integer
            Dim IdxWork As Integer

            ' The first group's checkbox N fills slot N of the first flag array. These are the
            ' same checkboxes that Formation1Tenkai3T reads, so one selection feeds both
            ' expansions.
            If ChkF1Chaku1Umaban1.CheckState = System.Windows.Forms.CheckState.Checked Then
                sSanshutsuChaku1(1) = "1"
            Else
                sSanshutsuChaku1(1) = "0"
            End If
            If ChkF1Chaku1Umaban2.CheckState = System.Windows.Forms.CheckState.Checked Then
                sSanshutsuChaku1(2) = "1"
            Else
                sSanshutsuChaku1(2) = "0"
            End If
            If ChkF1Chaku1Umaban3.CheckState = System.Windows.Forms.CheckState.Checked Then
                sSanshutsuChaku1(3) = "1"
            Else
                sSanshutsuChaku1(3) = "0"
            End If
            If ChkF1Chaku1Umaban4.CheckState = System.Windows.Forms.CheckState.Checked Then
                sSanshutsuChaku1(4) = "1"
            Else
                sSanshutsuChaku1(4) = "0"
            End If
            If ChkF1Chaku1Umaban5.CheckState = System.Windows.Forms.CheckState.Checked Then
                sSanshutsuChaku1(5) = "1"
            Else
                sSanshutsuChaku1(5) = "0"
            End If
            If ChkF1Chaku1Umaban6.CheckState = System.Windows.Forms.CheckState.Checked Then
                sSanshutsuChaku1(6) = "1"
            Else
                sSanshutsuChaku1(6) = "0"
            End If
            If ChkF1Chaku1Umaban7.CheckState = System.Windows.Forms.CheckState.Checked Then
                sSanshutsuChaku1(7) = "1"
            Else
                sSanshutsuChaku1(7) = "0"
            End If
            If ChkF1Chaku1Umaban8.CheckState = System.Windows.Forms.CheckState.Checked Then
                sSanshutsuChaku1(8) = "1"
            Else
                sSanshutsuChaku1(8) = "0"
            End If
            If ChkF1Chaku1Umaban9.CheckState = System.Windows.Forms.CheckState.Checked Then
                sSanshutsuChaku1(9) = "1"
            Else
                sSanshutsuChaku1(9) = "0"
            End If
            If ChkF1Chaku1Umaban10.CheckState = System.Windows.Forms.CheckState.Checked Then
                sSanshutsuChaku1(10) = "1"
            Else
                sSanshutsuChaku1(10) = "0"
            End If
            If ChkF1Chaku1Umaban11.CheckState = System.Windows.Forms.CheckState.Checked Then
                sSanshutsuChaku1(11) = "1"
            Else
                sSanshutsuChaku1(11) = "0"
            End If
            If ChkF1Chaku1Umaban12.CheckState = System.Windows.Forms.CheckState.Checked Then
                sSanshutsuChaku1(12) = "1"
            Else
                sSanshutsuChaku1(12) = "0"
            End If
            If ChkF1Chaku1Umaban13.CheckState = System.Windows.Forms.CheckState.Checked Then
                sSanshutsuChaku1(13) = "1"
            Else
                sSanshutsuChaku1(13) = "0"
            End If
            If ChkF1Chaku1Umaban14.CheckState = System.Windows.Forms.CheckState.Checked Then
                sSanshutsuChaku1(14) = "1"
            Else
                sSanshutsuChaku1(14) = "0"
            End If
            If ChkF1Chaku1Umaban15.CheckState = System.Windows.Forms.CheckState.Checked Then
                sSanshutsuChaku1(15) = "1"
            Else
                sSanshutsuChaku1(15) = "0"
            End If
            If ChkF1Chaku1Umaban16.CheckState = System.Windows.Forms.CheckState.Checked Then
                sSanshutsuChaku1(16) = "1"
            Else
                sSanshutsuChaku1(16) = "0"
            End If
            If ChkF1Chaku1Umaban17.CheckState = System.Windows.Forms.CheckState.Checked Then
                sSanshutsuChaku1(17) = "1"
            Else
                sSanshutsuChaku1(17) = "0"
            End If
            If ChkF1Chaku1Umaban18.CheckState = System.Windows.Forms.CheckState.Checked Then
                sSanshutsuChaku1(18) = "1"
            Else
                sSanshutsuChaku1(18) = "0"
            End If

            ' A horse may be checked in both groups at once. The i <> j test below is what keeps
            ' such a horse from being paired with itself.
            If ChkF1Chaku2Umaban1.CheckState = System.Windows.Forms.CheckState.Checked Then
                sSanshutsuChaku2(1) = "1"
            Else
                sSanshutsuChaku2(1) = "0"
            End If
            If ChkF1Chaku2Umaban2.CheckState = System.Windows.Forms.CheckState.Checked Then
                sSanshutsuChaku2(2) = "1"
            Else
                sSanshutsuChaku2(2) = "0"
            End If
            If ChkF1Chaku2Umaban3.CheckState = System.Windows.Forms.CheckState.Checked Then
                sSanshutsuChaku2(3) = "1"
            Else
                sSanshutsuChaku2(3) = "0"
            End If
            If ChkF1Chaku2Umaban4.CheckState = System.Windows.Forms.CheckState.Checked Then
                sSanshutsuChaku2(4) = "1"
            Else
                sSanshutsuChaku2(4) = "0"
            End If
            If ChkF1Chaku2Umaban5.CheckState = System.Windows.Forms.CheckState.Checked Then
                sSanshutsuChaku2(5) = "1"
            Else
                sSanshutsuChaku2(5) = "0"
            End If
            If ChkF1Chaku2Umaban6.CheckState = System.Windows.Forms.CheckState.Checked Then
                sSanshutsuChaku2(6) = "1"
            Else
                sSanshutsuChaku2(6) = "0"
            End If
            If ChkF1Chaku2Umaban7.CheckState = System.Windows.Forms.CheckState.Checked Then
                sSanshutsuChaku2(7) = "1"
            Else
                sSanshutsuChaku2(7) = "0"
            End If
            If ChkF1Chaku2Umaban8.CheckState = System.Windows.Forms.CheckState.Checked Then
                sSanshutsuChaku2(8) = "1"
            Else
                sSanshutsuChaku2(8) = "0"
            End If
            If ChkF1Chaku2Umaban9.CheckState = System.Windows.Forms.CheckState.Checked Then
                sSanshutsuChaku2(9) = "1"
            Else
                sSanshutsuChaku2(9) = "0"
            End If
            If ChkF1Chaku2Umaban10.CheckState = System.Windows.Forms.CheckState.Checked Then
                sSanshutsuChaku2(10) = "1"
            Else
                sSanshutsuChaku2(10) = "0"
            End If
            If ChkF1Chaku2Umaban11.CheckState = System.Windows.Forms.CheckState.Checked Then
                sSanshutsuChaku2(11) = "1"
            Else
                sSanshutsuChaku2(11) = "0"
            End If
            If ChkF1Chaku2Umaban12.CheckState = System.Windows.Forms.CheckState.Checked Then
                sSanshutsuChaku2(12) = "1"
            Else
                sSanshutsuChaku2(12) = "0"
            End If
            If ChkF1Chaku2Umaban13.CheckState = System.Windows.Forms.CheckState.Checked Then
                sSanshutsuChaku2(13) = "1"
            Else
                sSanshutsuChaku2(13) = "0"
            End If
            If ChkF1Chaku2Umaban14.CheckState = System.Windows.Forms.CheckState.Checked Then
                sSanshutsuChaku2(14) = "1"
            Else
                sSanshutsuChaku2(14) = "0"
            End If
            If ChkF1Chaku2Umaban15.CheckState = System.Windows.Forms.CheckState.Checked Then
                sSanshutsuChaku2(15) = "1"
            Else
                sSanshutsuChaku2(15) = "0"
            End If
            If ChkF1Chaku2Umaban16.CheckState = System.Windows.Forms.CheckState.Checked Then
                sSanshutsuChaku2(16) = "1"
            Else
                sSanshutsuChaku2(16) = "0"
            End If
            If ChkF1Chaku2Umaban17.CheckState = System.Windows.Forms.CheckState.Checked Then
                sSanshutsuChaku2(17) = "1"
            Else
                sSanshutsuChaku2(17) = "0"
            End If
            If ChkF1Chaku2Umaban18.CheckState = System.Windows.Forms.CheckState.Checked Then
                sSanshutsuChaku2(18) = "1"
            Else
                sSanshutsuChaku2(18) = "0"
            End If

            IdxWork = 0
            ' The shared _Addkaime is cut back to one slot, so nothing from an earlier expansion
            ' survives. The count below then decides the real size.
            ReDim _Addkaime(0)

            ' The count is the number of (first, second) flag pairs minus the pairs that use the
            ' same horse. For example, 3 horses checked in the first group and 4 in the second,
            ' with 2 horses checked in both, give 3×4−2 = 10 entries.
            For i = 1 To KeibaInfo.GetMaxKyosoSu() '１着馬
                If sSanshutsuChaku1(i) = "1" Then
                    For j = 1 To KeibaInfo.GetMaxKyosoSu() '２着馬
                        ' AndAlso skips the flag lookup when i equals j. The same combined
                        ' condition must also be used in the filling pass.
                        If i <> j AndAlso sSanshutsuChaku2(j) = "1" Then
                            IdxWork = IdxWork + 1
                        End If
                    Next
                End If
            Next

            ' The array is sized to the counted pairs. Index 0 is left empty, so the entries run
            ' from 1 to UBound.
            ReDim _Addkaime(IdxWork)
            IdxWork = 0
            For i = 1 To KeibaInfo.GetMaxKyosoSu() '１着馬
                If sSanshutsuChaku1(i) = "1" Then
                    For j = 1 To KeibaInfo.GetMaxKyosoSu() '２着馬
                        If i <> j AndAlso sSanshutsuChaku2(j) = "1" Then
                            IdxWork = IdxWork + 1
                            ' Pairs use kachishiki code 6. That code also picks the _OddsMoji
                            ' element for the odds lookup.
                            _Addkaime(IdxWork).kachishiki = 6
                            _Addkaime(IdxWork).kachishikiMoji = KeibaInfo.GetKachishikiMoji(_Addkaime(IdxWork).kachishiki)
                            ' Two zero-padded numbers make a four-character kaime, first-group
                            ' horse first. For example, i=3, j=11 gives "0311". If both horses are
                            ' checked in both groups, the pairs 3-11 and 11-3 both appear.
                            _Addkaime(IdxWork).kaime = i.ToString.PadLeft(2, "0"c) & j.ToString.PadLeft(2, "0"c)
                            ' The odds are looked up the same way as for the triples, with the
                            ' code-6 _OddsMoji element and the four-character kaime.
                            _Addkaime(IdxWork).choseimaeKonyuOdds = OddsCom.GetOddsValue(_Addkaime(IdxWork).kachishiki, _Addkaime(IdxWork).kaime, _OddsMoji(_Addkaime(IdxWork).kachishiki))
                        End If
                    Next
                End If
            Next

            ' The count is zero when either group has no checked horse up to GetMaxKyosoSu, or
            ' when both groups contain only the same single horse.
            If UBound(_Addkaime) = 0 Then
                Formation1Tenkai2T = 0
                MessageBox.Show(Me, "正しい組合せを選択してください。", APP_TITLE, MessageBoxButtons.OK, MessageBoxIcon.Warning)
                Exit Function
            End If

            ' 1 tells the caller that _Addkaime now holds at least one pair.
            Formation1Tenkai2T = 1

        Catch ex As Exception
            ' After the exception goes to ExceptionProcess, the return value stays at the 0 set on
            ' entry. _Addkaime may be sized but only partly filled.
            ExceptionProcess(ex)
        End Try
    End Function
    ''' <summary>
    ''' Builds ordered triples i-j-k of three distinct horses, each drawn from its own checkbox
    ''' group (ChkF1Chaku1, ChkF1Chaku2, ChkF1Chaku3). Unlike Nagashi2Tenkai3T, every position must
    ''' be flagged. The entries get kachishiki code 8 and a six-character kaime. The result defaults
    ''' to 0 until at least one triple is built.
    ''' </summary>
    Private Function Formation1Tenkai3T() As Integer
        Formation1Tenkai3T = 0
        Try
            Dim sSanshutsuChaku1(18) As String '出走馬フラグ(1着)
            Dim sSanshutsuChaku2(18) As String '出走馬フラグ(2着)
            Dim sSanshutsuChaku3(18) As String '出走馬フラグ(3着)
            Dim i, j, k As Integer
            Dim IdxWork As Integer

            ' The first two groups reuse the checkboxes that Formation1Tenkai2T reads. Only the
            ' third group below is specific to this function.
            If ChkF1Chaku1Umaban1.CheckState = System.Windows.Forms.CheckState.Checked Then
                sSanshutsuChaku1(1) = "1"
            Else
                sSanshutsuChaku1(1) = "0"
            End If
            If ChkF1Chaku1Umaban2.CheckState = System.Windows.Forms.CheckState.Checked Then
                sSanshutsuChaku1(2) = "1"
            Else
                sSanshutsuChaku1(2) = "0"
            End If
            If ChkF1Chaku1Umaban3.CheckState = System.Windows.Forms.CheckState.Checked Then
                sSanshutsuChaku1(3) = "1"
            Else
                sSanshutsuChaku1(3) = "0"
            End If
            If ChkF1Chaku1Umaban4.CheckState = System.Windows.Forms.CheckState.Checked Then
                sSanshutsuChaku1(4) = "1"
            Else
                sSanshutsuChaku1(4) = "0"
            End If
            If ChkF1Chaku1Umaban5.CheckState = System.Windows.Forms.CheckState.Checked Then
                sSanshutsuChaku1(5) = "1"
            Else
                sSanshutsuChaku1(5) = "0"
            End If
            If ChkF1Chaku1Umaban6.CheckState = System.Windows.Forms.CheckState.Checked Then
                sSanshutsuChaku1(6) = "1"
            Else
                sSanshutsuChaku1(6) = "0"
            End If
            If ChkF1Chaku1Umaban7.CheckState = System.Windows.Forms.CheckState.Checked Then
                sSanshutsuChaku1(7) = "1"
            Else
                sSanshutsuChaku1(7) = "0"
            End If
            If ChkF1Chaku1Umaban8.CheckState = System.Windows.Forms.CheckState.Checked Then
                sSanshutsuChaku1(8) = "1"
            Else
                sSanshutsuChaku1(8) = "0"
            End If
            If ChkF1Chaku1Umaban9.CheckState = System.Windows.Forms.CheckState.Checked Then
                sSanshutsuChaku1(9) = "1"
            Else
                sSanshutsuChaku1(9) = "0"
            End If
            If ChkF1Chaku1Umaban10.CheckState = System.Windows.Forms.CheckState.Checked Then
                sSanshutsuChaku1(10) = "1"
            Else
                sSanshutsuChaku1(10) = "0"
            End If
            If ChkF1Chaku1Umaban11.CheckState = System.Windows.Forms.CheckState.Checked Then
                sSanshutsuChaku1(11) = "1"
            Else
                sSanshutsuChaku1(11) = "0"
            End If
            If ChkF1Chaku1Umaban12.CheckState = System.Windows.Forms.CheckState.Checked Then
                sSanshutsuChaku1(12) = "1"
            Else
                sSanshutsuChaku1(12) = "0"
            End If
            If ChkF1Chaku1Umaban13.CheckState = System.Windows.Forms.CheckState.Checked Then
                sSanshutsuChaku1(13) = "1"
            Else
                sSanshutsuChaku1(13) = "0"
            End If
            If ChkF1Chaku1Umaban14.CheckState = System.Windows.Forms.CheckState.Checked Then
                sSanshutsuChaku1(14) = "1"
            Else
                sSanshutsuChaku1(14) = "0"
            End If
            If ChkF1Chaku1Umaban15.CheckState = System.Windows.Forms.CheckState.Checked Then
                sSanshutsuChaku1(15) = "1"
            Else
                sSanshutsuChaku1(15) = "0"
            End If
            If ChkF1Chaku1Umaban16.CheckState = System.Windows.Forms.CheckState.Checked Then
                sSanshutsuChaku1(16) = "1"
            Else
                sSanshutsuChaku1(16) = "0"
            End If
            If ChkF1Chaku1Umaban17.CheckState = System.Windows.Forms.CheckState.Checked Then
                sSanshutsuChaku1(17) = "1"
            Else
                sSanshutsuChaku1(17) = "0"
            End If
            If ChkF1Chaku1Umaban18.CheckState = System.Windows.Forms.CheckState.Checked Then
                sSanshutsuChaku1(18) = "1"
            Else
                sSanshutsuChaku1(18) = "0"
            End If

            If ChkF1Chaku2Umaban1.CheckState = System.Windows.Forms.CheckState.Checked Then
                sSanshutsuChaku2(1) = "1"
            Else
                sSanshutsuChaku2(1) = "0"
            End If
            If ChkF1Chaku2Umaban2.CheckState = System.Windows.Forms.CheckState.Checked Then
                sSanshutsuChaku2(2) = "1"
            Else
                sSanshutsuChaku2(2) = "0"
            End If
            If ChkF1Chaku2Umaban3.CheckState = System.Windows.Forms.CheckState.Checked Then
                sSanshutsuChaku2(3) = "1"
            Else
                sSanshutsuChaku2(3) = "0"
            End If
            If ChkF1Chaku2Umaban4.CheckState = System.Windows.Forms.CheckState.Checked Then
                sSanshutsuChaku2(4) = "1"
            Else
                sSanshutsuChaku2(4) = "0"
            End If
            If ChkF1Chaku2Umaban5.CheckState = System.Windows.Forms.CheckState.Checked Then
                sSanshutsuChaku2(5) = "1"
            Else
                sSanshutsuChaku2(5) = "0"
            End If
            If ChkF1Chaku2Umaban6.CheckState = System.Windows.Forms.CheckState.Checked Then
                sSanshutsuChaku2(6) = "1"
            Else
                sSanshutsuChaku2(6) = "0"
            End If
            If ChkF1Chaku2Umaban7.CheckState = System.Windows.Forms.CheckState.Checked Then
                sSanshutsuChaku2(7) = "1"
            Else
                sSanshutsuChaku2(7) = "0"
            End If
            If ChkF1Chaku2Umaban8.CheckState = System.Windows.Forms.CheckState.Checked Then
                sSanshutsuChaku2(8) = "1"
            Else
                sSanshutsuChaku2(8) = "0"
            End If
            If ChkF1Chaku2Umaban9.CheckState = System.Windows.Forms.CheckState.Checked Then
                sSanshutsuChaku2(9) = "1"
            Else
                sSanshutsuChaku2(9) = "0"
            End If
            If ChkF1Chaku2Umaban10.CheckState = System.Windows.Forms.CheckState.Checked Then
                sSanshutsuChaku2(10) = "1"
            Else
                sSanshutsuChaku2(10) = "0"
            End If
            If ChkF1Chaku2Umaban11.CheckState = System.Windows.Forms.CheckState.Checked Then
                sSanshutsuChaku2(11) = "1"
            Else
                sSanshutsuChaku2(11) = "0"
            End If
            If ChkF1Chaku2Umaban12.CheckState = System.Windows.Forms.CheckState.Checked Then
                sSanshutsuChaku2(12) = "1"
            Else
                sSanshutsuChaku2(12) = "0"
            End If
            If ChkF1Chaku2Umaban13.CheckState = System.Windows.Forms.CheckState.Checked Then
                sSanshutsuChaku2(13) = "1"
            Else
                sSanshutsuChaku2(13) = "0"
            End If
            If ChkF1Chaku2Umaban14.CheckState = System.Windows.Forms.CheckState.Checked Then
                sSanshutsuChaku2(14) = "1"
            Else
                sSanshutsuChaku2(14) = "0"
            End If
            If ChkF1Chaku2Umaban15.CheckState = System.Windows.Forms.CheckState.Checked Then
                sSanshutsuChaku2(15) = "1"
            Else
                sSanshutsuChaku2(15) = "0"
            End If
            If ChkF1Chaku2Umaban16.CheckState = System.Windows.Forms.CheckState.Checked Then
                sSanshutsuChaku2(16) = "1"
            Else
                sSanshutsuChaku2(16) = "0"
            End If
            If ChkF1Chaku2Umaban17.CheckState = System.Windows.Forms.CheckState.Checked Then
                sSanshutsuChaku2(17) = "1"
            Else
                sSanshutsuChaku2(17) = "0"
            End If
            If ChkF1Chaku2Umaban18.CheckState = System.Windows.Forms.CheckState.Checked Then
                sSanshutsuChaku2(18) = "1"
            Else
                sSanshutsuChaku2(18) = "0"
            End If

            ' The third group's checkbox N fills slot N of the third flag array. Slot 0 is unused,
            ' as in the other two arrays.
            If ChkF1Chaku3Umaban1.CheckState = System.Windows.Forms.CheckState.Checked Then
                sSanshutsuChaku3(1) = "1"
            Else
                sSanshutsuChaku3(1) = "0"
            End If
            If ChkF1Chaku3Umaban2.CheckState = System.Windows.Forms.CheckState.Checked Then
                sSanshutsuChaku3(2) = "1"
            Else
                sSanshutsuChaku3(2) = "0"
            End If
            If ChkF1Chaku3Umaban3.CheckState = System.Windows.Forms.CheckState.Checked Then
                sSanshutsuChaku3(3) = "1"
            Else
                sSanshutsuChaku3(3) = "0"
            End If
            If ChkF1Chaku3Umaban4.CheckState = System.Windows.Forms.CheckState.Checked Then
                sSanshutsuChaku3(4) = "1"
            Else
                sSanshutsuChaku3(4) = "0"
            End If
            If ChkF1Chaku3Umaban5.CheckState = System.Windows.Forms.CheckState.Checked Then
                sSanshutsuChaku3(5) = "1"
            Else
                sSanshutsuChaku3(5) = "0"
            End If
            If ChkF1Chaku3Umaban6.CheckState = System.Windows.Forms.CheckState.Checked Then
                sSanshutsuChaku3(6) = "1"
            Else
                sSanshutsuChaku3(6) = "0"
            End If
            If ChkF1Chaku3Umaban7.CheckState = System.Windows.Forms.CheckState.Checked Then
                sSanshutsuChaku3(7) = "1"
            Else
                sSanshutsuChaku3(7) = "0"
            End If
            If ChkF1Chaku3Umaban8.CheckState = System.Windows.Forms.CheckState.Checked Then
                sSanshutsuChaku3(8) = "1"
            Else
                sSanshutsuChaku3(8) = "0"
            End If
            If ChkF1Chaku3Umaban9.CheckState = System.Windows.Forms.CheckState.Checked Then
                sSanshutsuChaku3(9) = "1"
            Else
                sSanshutsuChaku3(9) = "0"
            End If
            If ChkF1Chaku3Umaban10.CheckState = System.Windows.Forms.CheckState.Checked Then
                sSanshutsuChaku3(10) = "1"
            Else
                sSanshutsuChaku3(10) = "0"
            End If
            If ChkF1Chaku3Umaban11.CheckState = System.Windows.Forms.CheckState.Checked Then
                sSanshutsuChaku3(11) = "1"
            Else
                sSanshutsuChaku3(11) = "0"
            End If
            If ChkF1Chaku3Umaban12.CheckState = System.Windows.Forms.CheckState.Checked Then
                sSanshutsuChaku3(12) = "1"
            Else
                sSanshutsuChaku3(12) = "0"
            End If
            If ChkF1Chaku3Umaban13.CheckState = System.Windows.Forms.CheckState.Checked Then
                sSanshutsuChaku3(13) = "1"
            Else
                sSanshutsuChaku3(13) = "0"
            End If
            If ChkF1Chaku3Umaban14.CheckState = System.Windows.Forms.CheckState.Checked Then
                sSanshutsuChaku3(14) = "1"
            Else
                sSanshutsuChaku3(14) = "0"
            End If
            If ChkF1Chaku3Umaban15.CheckState = System.Windows.Forms.CheckState.Checked Then
                sSanshutsuChaku3(15) = "1"
            Else
                sSanshutsuChaku3(15) = "0"
            End If
            If ChkF1Chaku3Umaban16.CheckState = System.Windows.Forms.CheckState.Checked Then
                sSanshutsuChaku3(16) = "1"
            Else
                sSanshutsuChaku3(16) = "0"
            End If
            If ChkF1Chaku3Umaban17.CheckState = System.Windows.Forms.CheckState.Checked Then
                sSanshutsuChaku3(17) = "1"
            Else
                sSanshutsuChaku3(17) = "0"
            End If
            If ChkF1Chaku3Umaban18.CheckState = System.Windows.Forms.CheckState.Checked Then
                sSanshutsuChaku3(18) = "1"
            Else
                sSanshutsuChaku3(18) = "0"
            End If

            IdxWork = 0
            ' Resetting the shared _Addkaime to one slot clears previous entries before the count.
            ' An empty selection therefore leaves no stale bets behind.
            ReDim _Addkaime(0)

            ' For example, first group {1}, second group {1,2} and third group {2,3} give one
            ' triple. j=1 is skipped because it equals i, and k=2 is skipped because it equals j,
            ' leaving only 1-2-3.
            For i = 1 To KeibaInfo.GetMaxKyosoSu() '１着馬
                If sSanshutsuChaku1(i) = "1" Then
                    For j = 1 To KeibaInfo.GetMaxKyosoSu() '２着馬
                        If i <> j AndAlso sSanshutsuChaku2(j) = "1" Then
                            For k = 1 To KeibaInfo.GetMaxKyosoSu() '３着馬
                                ' The third horse must differ from both earlier horses and be
                                ' flagged in the third group. These are the same tests the filling
                                ' pass applies through nested Ifs.
                                If k <> i AndAlso k <> j AndAlso sSanshutsuChaku3(k) = "1" Then
                                    IdxWork = IdxWork + 1
                                End If
                            Next
                        End If
                    Next
                End If
            Next

            ' The array is sized to the counted triples. Entries run from 1 to IdxWork, and slot 0
            ' is left empty.
            ReDim _Addkaime(IdxWork)
            IdxWork = 0
            ' This pass splits the counting conditions into nested Ifs with the same meaning. Any
            ' change to one pass has to be mirrored in the other, or the writes overrun or
            ' under-fill the array.
            For i = 1 To KeibaInfo.GetMaxKyosoSu() '１着馬
                If sSanshutsuChaku1(i) = "1" Then
                    For j = 1 To KeibaInfo.GetMaxKyosoSu() '２着馬
                        If i <> j Then
                            If sSanshutsuChaku2(j) = "1" Then
                                For k = 1 To KeibaInfo.GetMaxKyosoSu() '３着馬
                                    If k <> i AndAlso k <> j Then
                                        If sSanshutsuChaku3(k) = "1" Then
                                            IdxWork = IdxWork + 1
                                            ' Code 8 is the same kachishiki code that
                                            ' Nagashi2Tenkai3T uses. It also selects the _OddsMoji
                                            ' element passed to the odds lookup.
                                            _Addkaime(IdxWork).kachishiki = 8
                                            _Addkaime(IdxWork).kachishikiMoji = KeibaInfo.GetKachishikiMoji(_Addkaime(IdxWork).kachishiki)
                                            ' The kaime is the first-, second- and third-group
                                            ' horses, each padded to two digits. For example,
                                            ' 1-2-3 becomes "010203".
                                            _Addkaime(IdxWork).kaime = i.ToString.PadLeft(2, "0"c) & j.ToString.PadLeft(2, "0"c) & k.ToString.PadLeft(2, "0"c)
                                            _Addkaime(IdxWork).choseimaeKonyuOdds = OddsCom.GetOddsValue(_Addkaime(IdxWork).kachishiki, _Addkaime(IdxWork).kaime, _OddsMoji(_Addkaime(IdxWork).kachishiki))
                                        End If
                                    End If
                                Next
                            End If
                        End If
                    Next
                End If
            Next

            ' The count is zero when any group is empty, or when the groups overlap so that no
            ' three distinct horses can be chosen, for example when all three groups contain only
            ' the same two horses.
            If UBound(_Addkaime) = 0 Then
                Formation1Tenkai3T = 0
                MessageBox.Show(Me, "正しい組合せを選択してください。", APP_TITLE, MessageBoxButtons.OK, MessageBoxIcon.Warning)
                Exit Function
            End If

            ' 1 is returned only once at least one triple has been written to _Addkaime.
            Formation1Tenkai3T = 1

        Catch ex As Exception
            ' The exception goes to ExceptionProcess, and the function still returns the 0
            ' assigned on entry. Any partly filled _Addkaime is left in place.
            ExceptionProcess(ex)
        End Try
    End Function
End Class
