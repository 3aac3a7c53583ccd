' Turns checkbox grids on KaimeAddForm into three-number combinations and stores them in the
' form's shared _Addkaime array. Each entry gets kachishiki 7, its display text and an odds value
' from OddsCom. Formation1Tenkai3F takes each of the three numbers from its own row of eighteen
' boxes. Formation2Tenkai3F takes the first number from one row and the other two as a pair from a
' second row. Both read the boxes into 1-based flag arrays, count the matches in a first pass,
' size _Addkaime to that count and fill it in an identical second pass, leaving slot 0 unused;
' each returns 1 when at least one entry was built, otherwise 0.
Option Strict Off
Option Explicit On
Imports KeibaCom.Common
Imports KeibaCom.KaimeCom
Imports KeibaCom.KeibajoCom
Imports Microsoft.VisualBasic
Imports System.Data.SQLite

Partial Class KaimeAddForm
    Inherits System.Windows.Forms.Form


    ''' <summary>
    ''' Builds _Addkaime from three separate rows of boxes (ChkF1Chaku1, ChkF1Chaku2, ChkF1Chaku3),
    ''' one number per row. The three numbers in each combination must all differ.
    ''' </summary>
    Private Function Formation1Tenkai3F() As Integer

        ' Set to 0 first, so that both the no-combination exit and the Catch path return 0 without
        ' assigning it again.
        Formation1Tenkai3F = 0

        Try

            ' Each array has indexes 0 to 18, and the index is the box number. Index 0 is never
            ' set or read, so a box number can be used directly as the index.
            Dim Chaku1(18) As String
            Dim Chaku2(18) As String
            Dim Chaku3(18) As String

            ' Row one flags: each box writes "1" when checked and "0" otherwise to the
            ' same-numbered index. The loops below test for the string "1", so any other value
            ' counts as unchecked.
            If ChkF1Chaku1Umaban1.CheckState = CheckState.Checked Then
                Chaku1(1) = "1"
            Else
                Chaku1(1) = "0"
            End If
            If ChkF1Chaku1Umaban2.CheckState = CheckState.Checked Then
                Chaku1(2) = "1"
            Else
                Chaku1(2) = "0"
            End If
            If ChkF1Chaku1Umaban3.CheckState = CheckState.Checked Then
                Chaku1(3) = "1"
            Else
                Chaku1(3) = "0"
            End If
            If ChkF1Chaku1Umaban4.CheckState = CheckState.Checked Then
                Chaku1(4) = "1"
            Else
                Chaku1(4) = "0"
            End If
            If ChkF1Chaku1Umaban5.CheckState = CheckState.Checked Then
                Chaku1(5) = "1"
            Else
                Chaku1(5) = "0"
            End If
            If ChkF1Chaku1Umaban6.CheckState = CheckState.Checked Then
                Chaku1(6) = "1"
            Else
                Chaku1(6) = "0"
            End If
            If ChkF1Chaku1Umaban7.CheckState = CheckState.Checked Then
                Chaku1(7) = "1"
            Else
                Chaku1(7) = "0"
            End If
            If ChkF1Chaku1Umaban8.CheckState = CheckState.Checked Then
                Chaku1(8) = "1"
            Else
                Chaku1(8) = "0"
            End If
            If ChkF1Chaku1Umaban9.CheckState = CheckState.Checked Then
                Chaku1(9) = "1"
            Else
                Chaku1(9) = "0"
            End If
            If ChkF1Chaku1Umaban10.CheckState = CheckState.Checked Then
                Chaku1(10) = "1"
            Else
                Chaku1(10) = "0"
            End If
            If ChkF1Chaku1Umaban11.CheckState = CheckState.Checked Then
                Chaku1(11) = "1"
            Else
                Chaku1(11) = "0"
            End If
            If ChkF1Chaku1Umaban12.CheckState = CheckState.Checked Then
                Chaku1(12) = "1"
            Else
                Chaku1(12) = "0"
            End If
            If ChkF1Chaku1Umaban13.CheckState = CheckState.Checked Then
                Chaku1(13) = "1"
            Else
                Chaku1(13) = "0"
            End If
            If ChkF1Chaku1Umaban14.CheckState = CheckState.Checked Then
                Chaku1(14) = "1"
            Else
                Chaku1(14) = "0"
            End If
            If ChkF1Chaku1Umaban15.CheckState = CheckState.Checked Then
                Chaku1(15) = "1"
            Else
                Chaku1(15) = "0"
            End If
            If ChkF1Chaku1Umaban16.CheckState = CheckState.Checked Then
                Chaku1(16) = "1"
            Else
                Chaku1(16) = "0"
            End If
            If ChkF1Chaku1Umaban17.CheckState = CheckState.Checked Then
                Chaku1(17) = "1"
            Else
                Chaku1(17) = "0"
            End If
            If ChkF1Chaku1Umaban18.CheckState = CheckState.Checked Then
                Chaku1(18) = "1"
            Else
                Chaku1(18) = "0"
            End If

            ' Row two flags, filled the same way as row one.
            If ChkF1Chaku2Umaban1.CheckState = CheckState.Checked Then
                Chaku2(1) = "1"
            Else
                Chaku2(1) = "0"
            End If
            If ChkF1Chaku2Umaban2.CheckState = CheckState.Checked Then
                Chaku2(2) = "1"
            Else
                Chaku2(2) = "0"
            End If
            If ChkF1Chaku2Umaban3.CheckState = CheckState.Checked Then
                Chaku2(3) = "1"
            Else
                Chaku2(3) = "0"
            End If
            If ChkF1Chaku2Umaban4.CheckState = CheckState.Checked Then
                Chaku2(4) = "1"
            Else
                Chaku2(4) = "0"
            End If
            If ChkF1Chaku2Umaban5.CheckState = CheckState.Checked Then
                Chaku2(5) = "1"
            Else
                Chaku2(5) = "0"
            End If
            If ChkF1Chaku2Umaban6.CheckState = CheckState.Checked Then
                Chaku2(6) = "1"
            Else
                Chaku2(6) = "0"
            End If
            If ChkF1Chaku2Umaban7.CheckState = CheckState.Checked Then
                Chaku2(7) = "1"
            Else
                Chaku2(7) = "0"
            End If
            If ChkF1Chaku2Umaban8.CheckState = CheckState.Checked Then
                Chaku2(8) = "1"
            Else
                Chaku2(8) = "0"
            End If
            If ChkF1Chaku2Umaban9.CheckState = CheckState.Checked Then
                Chaku2(9) = "1"
            Else
                Chaku2(9) = "0"
            End If
            If ChkF1Chaku2Umaban10.CheckState = CheckState.Checked Then
                Chaku2(10) = "1"
            Else
                Chaku2(10) = "0"
            End If
            If ChkF1Chaku2Umaban11.CheckState = CheckState.Checked Then
                Chaku2(11) = "1"
            Else
                Chaku2(11) = "0"
            End If
            If ChkF1Chaku2Umaban12.CheckState = CheckState.Checked Then
                Chaku2(12) = "1"
            Else
                Chaku2(12) = "0"
            End If
            If ChkF1Chaku2Umaban13.CheckState = CheckState.Checked Then
                Chaku2(13) = "1"
            Else
                Chaku2(13) = "0"
            End If
            If ChkF1Chaku2Umaban14.CheckState = CheckState.Checked Then
                Chaku2(14) = "1"
            Else
                Chaku2(14) = "0"
            End If
            If ChkF1Chaku2Umaban15.CheckState = CheckState.Checked Then
                Chaku2(15) = "1"
            Else
                Chaku2(15) = "0"
            End If
            If ChkF1Chaku2Umaban16.CheckState = CheckState.Checked Then
                Chaku2(16) = "1"
            Else
                Chaku2(16) = "0"
            End If
            If ChkF1Chaku2Umaban17.CheckState = CheckState.Checked Then
                Chaku2(17) = "1"
            Else
                Chaku2(17) = "0"
            End If
            If ChkF1Chaku2Umaban18.CheckState = CheckState.Checked Then
                Chaku2(18) = "1"
            Else
                Chaku2(18) = "0"
            End If

            ' Row three flags, filled the same way as row one.
            If ChkF1Chaku3Umaban1.CheckState = CheckState.Checked Then
                Chaku3(1) = "1"
            Else
                Chaku3(1) = "0"
            End If
            If ChkF1Chaku3Umaban2.CheckState = CheckState.Checked Then
                Chaku3(2) = "1"
            Else
                Chaku3(2) = "0"
            End If
            If ChkF1Chaku3Umaban3.CheckState = CheckState.Checked Then
                Chaku3(3) = "1"
            Else
                Chaku3(3) = "0"
            End If
            If ChkF1Chaku3Umaban4.CheckState = CheckState.Checked Then
                Chaku3(4) = "1"
            Else
                Chaku3(4) = "0"
            End If
            If ChkF1Chaku3Umaban5.CheckState = CheckState.Checked Then
                Chaku3(5) = "1"
            Else
                Chaku3(5) = "0"
            End If
            If ChkF1Chaku3Umaban6.CheckState = CheckState.Checked Then
                Chaku3(6) = "1"
            Else
                Chaku3(6) = "0"
            End If
            If ChkF1Chaku3Umaban7.CheckState = CheckState.Checked Then
                Chaku3(7) = "1"
            Else
                Chaku3(7) = "0"
            End If
            If ChkF1Chaku3Umaban8.CheckState = CheckState.Checked Then
                Chaku3(8) = "1"
            Else
                Chaku3(8) = "0"
            End If
            If ChkF1Chaku3Umaban9.CheckState = CheckState.Checked Then
                Chaku3(9) = "1"
            Else
                Chaku3(9) = "0"
            End If
            If ChkF1Chaku3Umaban10.CheckState = CheckState.Checked Then
                Chaku3(10) = "1"
            Else
                Chaku3(10) = "0"
            End If
            If ChkF1Chaku3Umaban11.CheckState = CheckState.Checked Then
                Chaku3(11) = "1"
            Else
                Chaku3(11) = "0"
            End If
            If ChkF1Chaku3Umaban12.CheckState = CheckState.Checked Then
                Chaku3(12) = "1"
            Else
                Chaku3(12) = "0"
            End If
            If ChkF1Chaku3Umaban13.CheckState = CheckState.Checked Then
                Chaku3(13) = "1"
            Else
                Chaku3(13) = "0"
            End If
            If ChkF1Chaku3Umaban14.CheckState = CheckState.Checked Then
                Chaku3(14) = "1"
            Else
                Chaku3(14) = "0"
            End If
            If ChkF1Chaku3Umaban15.CheckState = CheckState.Checked Then
                Chaku3(15) = "1"
            Else
                Chaku3(15) = "0"
            End If
            If ChkF1Chaku3Umaban16.CheckState = CheckState.Checked Then
                Chaku3(16) = "1"
            Else
                Chaku3(16) = "0"
            End If
            If ChkF1Chaku3Umaban17.CheckState = CheckState.Checked Then
                Chaku3(17) = "1"
            Else
                Chaku3(17) = "0"
            End If
            If ChkF1Chaku3Umaban18.CheckState = CheckState.Checked Then
                Chaku3(18) = "1"
            Else
                Chaku3(18) = "0"
            End If

            ' ReDim without Preserve discards entries left by an earlier call before anything new
            ' is counted.
            ReDim _Addkaime(0)
            Dim KaimeCount1 As Integer = 0
            Dim i1 As Integer
            Dim i2 As Integer
            Dim i3 As Integer
            Dim Kaime As String

            ' The first pass only counts. The upper bound comes from GetMaxKyosoSu and must not
            ' exceed 18, the last index of the flag arrays; a larger value would index past them
            ' and end in the Catch block. Boxes numbered above the bound are ignored.
            For i1 = 1 To KeibaInfo.GetMaxKyosoSu()
                If Chaku1(i1) = "1" Then
                    For i2 = 1 To KeibaInfo.GetMaxKyosoSu()
                        ' Requiring i2 to differ from i1 stops one number from filling two places
                        ' when it is checked in both rows.
                        If i1 <> i2 AndAlso Chaku2(i2) = "1" Then
                            For i3 = 1 To KeibaInfo.GetMaxKyosoSu()
                                If i3 <> i1 AndAlso i3 <> i2 AndAlso Chaku3(i3) = "1" Then
                                    KaimeCount1 = KaimeCount1 + 1
                                End If
                            Next
                        End If
                    Next
                End If
            Next

            ' Sized to the count so that entries go in slots 1 to KaimeCount1, with slot 0 left
            ' unused. For example, two matches give UBound 2.
            ReDim _Addkaime(KaimeCount1)
            ' The counter is reused as the write index in the second pass. Both passes must test
            ' exactly the same conditions, or writes would run past the end of the array or leave
            ' trailing slots empty.
            KaimeCount1 = 0

            For i1 = 1 To KeibaInfo.GetMaxKyosoSu()
                If Chaku1(i1) = "1" Then
                    For i2 = 1 To KeibaInfo.GetMaxKyosoSu()
                        If i1 <> i2 AndAlso Chaku2(i2) = "1" Then
                            For i3 = 1 To KeibaInfo.GetMaxKyosoSu()
                                If i3 <> i1 AndAlso i3 <> i2 AndAlso Chaku3(i3) = "1" Then
                                    ' The counter is incremented before writing, so the first
                                    ' entry lands in slot 1.
                                    KaimeCount1 = KaimeCount1 + 1

                                    ' The key lists the three numbers in ascending order, each
                                    ' padded to two digits, whichever row supplied it. For
                                    ' example, i1=5, i2=2, i3=9 matches the i2<i1<i3 branch and
                                    ' gives "020509"; i1=5, i2=2, i3=1 matches i3<i2<i1 and gives
                                    ' "010205".
                                    If i1 < i2 AndAlso i2 < i3 Then
                                        Kaime = i1.ToString.PadLeft(2, "0"c) & i2.ToString.PadLeft(2, "0"c) & i3.ToString.PadLeft(2, "0"c)
                                    ElseIf i1 < i3 AndAlso i3 < i2 Then
                                        Kaime = i1.ToString.PadLeft(2, "0"c) & i3.ToString.PadLeft(2, "0"c) & i2.ToString.PadLeft(2, "0"c)
                                    ElseIf i2 < i1 AndAlso i1 < i3 Then
                                        Kaime = i2.ToString.PadLeft(2, "0"c) & i1.ToString.PadLeft(2, "0"c) & i3.ToString.PadLeft(2, "0"c)
                                    ElseIf i2 < i3 AndAlso i3 < i1 Then
                                        Kaime = i2.ToString.PadLeft(2, "0"c) & i3.ToString.PadLeft(2, "0"c) & i1.ToString.PadLeft(2, "0"c)
                                    ElseIf i3 < i1 AndAlso i1 < i2 Then
                                        Kaime = i3.ToString.PadLeft(2, "0"c) & i1.ToString.PadLeft(2, "0"c) & i2.ToString.PadLeft(2, "0"c)
                                    ElseIf i3 < i2 AndAlso i2 < i1 Then
                                        Kaime = i3.ToString.PadLeft(2, "0"c) & i2.ToString.PadLeft(2, "0"c) & i1.ToString.PadLeft(2, "0"c)
                                    Else
                                        Kaime = ""
                                    End If

                                    ' kachishiki is assigned first because the next two statements
                                    ' read it back from the element to get the display text and
                                    ' the odds.
                                    _Addkaime(KaimeCount1).kachishiki = 7
                                    _Addkaime(KaimeCount1).kachishikiMoji = KeibaInfo.GetKachishikiMoji(_Addkaime(KaimeCount1).kachishiki)
                                    _Addkaime(KaimeCount1).kaime = Kaime
                                    ' The odds lookup passes the bet type, the sorted key and the
                                    ' _OddsMoji entry at index 7. The _OddsMoji entry for that
                                    ' index must therefore exist before this method runs.
                                    _Addkaime(KaimeCount1).choseimaeKonyuOdds = OddsCom.GetOddsValue(_Addkaime(KaimeCount1).kachishiki, _Addkaime(KaimeCount1).kaime, _OddsMoji(_Addkaime(KaimeCount1).kachishiki))

                                End If
                            Next
                        End If
                    Next
                End If
            Next

            ' Slot 0 is never filled, so an upper bound of 0 means no combination passed the
            ' checks, for example when a row has no box checked. The warning asks the user to
            ' choose a valid combination, and 0 is returned with only the empty slot left.
            If UBound(_Addkaime) = 0 Then
                Formation1Tenkai3F = 0
                MessageBox.Show(Me, "正しい組合せを選択してください。", APP_TITLE, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                Exit Function
            End If

            ' A return of 1 means _Addkaime holds filled entries from slot 1 to UBound(_Addkaime).
            Formation1Tenkai3F = 1

        Catch ex As Exception
            ' ExceptionProcess handles the error and the return value stays 0. _Addkaime may be
            ' left holding only slot 0 or a partly filled array, depending on where the error
            ' occurred.
            ExceptionProcess(ex)
        End Try

    End Function


    ''' <summary>
    ''' Builds _Addkaime from two rows: the first number comes from ChkF2Chaku1, and the second and
    ''' third form an unordered pair from ChkF2Chaku2. For example, row one {3} and row two {1,5,7}
    ''' give three entries: "010305", "010307" and "030507".
    ''' </summary>
    Private Function Formation2Tenkai3F() As Integer

        Formation2Tenkai3F = 0

        Try

            ' There are only two rows. Chaku2 supplies both the second and the third number of
            ' each combination.
            Dim Chaku1(18) As String
            Dim Chaku2(18) As String

            ' Row one flags: each box writes "1" when checked and "0" otherwise to the
            ' same-numbered index, and index 0 stays unused.
            If ChkF2Chaku1Umaban1.CheckState = CheckState.Checked Then
                Chaku1(1) = "1"
            Else
                Chaku1(1) = "0"
            End If
            If ChkF2Chaku1Umaban2.CheckState = CheckState.Checked Then
                Chaku1(2) = "1"
            Else
                Chaku1(2) = "0"
            End If
            If ChkF2Chaku1Umaban3.CheckState = CheckState.Checked Then
                Chaku1(3) = "1"
            Else
                Chaku1(3) = "0"
            End If
            If ChkF2Chaku1Umaban4.CheckState = CheckState.Checked Then
                Chaku1(4) = "1"
            Else
                Chaku1(4) = "0"
            End If
            If ChkF2Chaku1Umaban5.CheckState = CheckState.Checked Then
                Chaku1(5) = "1"
            Else
                Chaku1(5) = "0"
            End If
            If ChkF2Chaku1Umaban6.CheckState = CheckState.Checked Then
                Chaku1(6) = "1"
            Else
                Chaku1(6) = "0"
            End If
            If ChkF2Chaku1Umaban7.CheckState = CheckState.Checked Then
                Chaku1(7) = "1"
            Else
                Chaku1(7) = "0"
            End If
            If ChkF2Chaku1Umaban8.CheckState = CheckState.Checked Then
                Chaku1(8) = "1"
            Else
                Chaku1(8) = "0"
            End If
            If ChkF2Chaku1Umaban9.CheckState = CheckState.Checked Then
                Chaku1(9) = "1"
            Else
                Chaku1(9) = "0"
            End If
            If ChkF2Chaku1Umaban10.CheckState = CheckState.Checked Then
                Chaku1(10) = "1"
            Else
                Chaku1(10) = "0"
            End If
            If ChkF2Chaku1Umaban11.CheckState = CheckState.Checked Then
                Chaku1(11) = "1"
            Else
                Chaku1(11) = "0"
            End If
            If ChkF2Chaku1Umaban12.CheckState = CheckState.Checked Then
                Chaku1(12) = "1"
            Else
                Chaku1(12) = "0"
            End If
            If ChkF2Chaku1Umaban13.CheckState = CheckState.Checked Then
                Chaku1(13) = "1"
            Else
                Chaku1(13) = "0"
            End If
            If ChkF2Chaku1Umaban14.CheckState = CheckState.Checked Then
                Chaku1(14) = "1"
            Else
                Chaku1(14) = "0"
            End If
            If ChkF2Chaku1Umaban15.CheckState = CheckState.Checked Then
                Chaku1(15) = "1"
            Else
                Chaku1(15) = "0"
            End If
            If ChkF2Chaku1Umaban16.CheckState = CheckState.Checked Then
                Chaku1(16) = "1"
            Else
                Chaku1(16) = "0"
            End If
            If ChkF2Chaku1Umaban17.CheckState = CheckState.Checked Then
                Chaku1(17) = "1"
            Else
                Chaku1(17) = "0"
            End If
            If ChkF2Chaku1Umaban18.CheckState = CheckState.Checked Then
                Chaku1(18) = "1"
            Else
                Chaku1(18) = "0"
            End If

            ' Row two flags, filled the same way. This one row supplies the pair.
            If ChkF2Chaku2Umaban1.CheckState = CheckState.Checked Then
                Chaku2(1) = "1"
            Else
                Chaku2(1) = "0"
            End If
            If ChkF2Chaku2Umaban2.CheckState = CheckState.Checked Then
                Chaku2(2) = "1"
            Else
                Chaku2(2) = "0"
            End If
            If ChkF2Chaku2Umaban3.CheckState = CheckState.Checked Then
                Chaku2(3) = "1"
            Else
                Chaku2(3) = "0"
            End If
            If ChkF2Chaku2Umaban4.CheckState = CheckState.Checked Then
                Chaku2(4) = "1"
            Else
                Chaku2(4) = "0"
            End If
            If ChkF2Chaku2Umaban5.CheckState = CheckState.Checked Then
                Chaku2(5) = "1"
            Else
                Chaku2(5) = "0"
            End If
            If ChkF2Chaku2Umaban6.CheckState = CheckState.Checked Then
                Chaku2(6) = "1"
            Else
                Chaku2(6) = "0"
            End If
            If ChkF2Chaku2Umaban7.CheckState = CheckState.Checked Then
                Chaku2(7) = "1"
            Else
                Chaku2(7) = "0"
            End If
            If ChkF2Chaku2Umaban8.CheckState = CheckState.Checked Then
                Chaku2(8) = "1"
            Else
                Chaku2(8) = "0"
            End If
            If ChkF2Chaku2Umaban9.CheckState = CheckState.Checked Then
                Chaku2(9) = "1"
            Else
                Chaku2(9) = "0"
            End If
            If ChkF2Chaku2Umaban10.CheckState = CheckState.Checked Then
                Chaku2(10) = "1"
            Else
                Chaku2(10) = "0"
            End If
            If ChkF2Chaku2Umaban11.CheckState = CheckState.Checked Then
                Chaku2(11) = "1"
            Else
                Chaku2(11) = "0"
            End If
            If ChkF2Chaku2Umaban12.CheckState = CheckState.Checked Then
                Chaku2(12) = "1"
            Else
                Chaku2(12) = "0"
            End If
            If ChkF2Chaku2Umaban13.CheckState = CheckState.Checked Then
                Chaku2(13) = "1"
            Else
                Chaku2(13) = "0"
            End If
            If ChkF2Chaku2Umaban14.CheckState = CheckState.Checked Then
                Chaku2(14) = "1"
            Else
                Chaku2(14) = "0"
            End If
            If ChkF2Chaku2Umaban15.CheckState = CheckState.Checked Then
                Chaku2(15) = "1"
            Else
                Chaku2(15) = "0"
            End If
            If ChkF2Chaku2Umaban16.CheckState = CheckState.Checked Then
                Chaku2(16) = "1"
            Else
                Chaku2(16) = "0"
            End If
            If ChkF2Chaku2Umaban17.CheckState = CheckState.Checked Then
                Chaku2(17) = "1"
            Else
                Chaku2(17) = "0"
            End If
            If ChkF2Chaku2Umaban18.CheckState = CheckState.Checked Then
                Chaku2(18) = "1"
            Else
                Chaku2(18) = "0"
            End If

            ' Discards any earlier result before counting, just as in the three-row method.
            ReDim _Addkaime(0)
            Dim KaimeCount1 As Integer = 0
            ' In Visual Basic this single As clause makes all three variables Integer.
            Dim i1, i2, i3 As Integer
            Dim Kaime As String

            For i1 = 1 To KeibaInfo.GetMaxKyosoSu()
                If Chaku1(i1) = "1" Then
                    For i2 = 1 To KeibaInfo.GetMaxKyosoSu()
                        If i1 <> i2 AndAlso Chaku2(i2) = "1" Then
                            ' Starting i3 at i2 + 1 counts each pair from row two only once, with
                            ' i2 < i3. With row two {1,5,7} the pairs are (1,5), (1,7) and (5,7),
                            ' never (5,1). The GetMaxKyosoSu bound must not exceed 18 here either.
                            For i3 = i2 + 1 To KeibaInfo.GetMaxKyosoSu()
                                ' i3 needs checking only against i1, because the loop start
                                ' already makes it greater than, and so different from, i2.
                                If i3 <> i1 AndAlso Chaku2(i3) = "1" Then
                                    KaimeCount1 = KaimeCount1 + 1
                                End If
                            Next
                        End If
                    Next
                End If
            Next

            ' Slots 1 to KaimeCount1 will be filled and slot 0 stays unused, so the second pass
            ' must repeat the counting conditions exactly.
            ReDim _Addkaime(KaimeCount1)
            KaimeCount1 = 0

            For i1 = 1 To KeibaInfo.GetMaxKyosoSu()
                If Chaku1(i1) = "1" Then
                    For i2 = 1 To KeibaInfo.GetMaxKyosoSu()
                        If i1 <> i2 AndAlso Chaku2(i2) = "1" Then
                            For i3 = i2 + 1 To KeibaInfo.GetMaxKyosoSu()
                                If i3 <> i1 AndAlso Chaku2(i3) = "1" Then
                                    ' The counter is incremented before writing, so the first
                                    ' entry lands in slot 1.
                                    KaimeCount1 = KaimeCount1 + 1

                                    ' Because i2 < i3 always holds here, only the three branches
                                    ' that put i2 before i3 can match. For example, i1=3, i2=1,
                                    ' i3=5 gives "010305", and i1=3, i2=5, i3=7 gives "030507".
                                    If i1 < i2 AndAlso i2 < i3 Then
                                        Kaime = i1.ToString.PadLeft(2, "0"c) & i2.ToString.PadLeft(2, "0"c) & i3.ToString.PadLeft(2, "0"c)
                                    ElseIf i1 < i3 AndAlso i3 < i2 Then
                                        Kaime = i1.ToString.PadLeft(2, "0"c) & i3.ToString.PadLeft(2, "0"c) & i2.ToString.PadLeft(2, "0"c)
                                    ElseIf i2 < i1 AndAlso i1 < i3 Then
                                        Kaime = i2.ToString.PadLeft(2, "0"c) & i1.ToString.PadLeft(2, "0"c) & i3.ToString.PadLeft(2, "0"c)
                                    ElseIf i2 < i3 AndAlso i3 < i1 Then
                                        Kaime = i2.ToString.PadLeft(2, "0"c) & i3.ToString.PadLeft(2, "0"c) & i1.ToString.PadLeft(2, "0"c)
                                    ElseIf i3 < i1 AndAlso i1 < i2 Then
                                        Kaime = i3.ToString.PadLeft(2, "0"c) & i1.ToString.PadLeft(2, "0"c) & i2.ToString.PadLeft(2, "0"c)
                                    ElseIf i3 < i2 AndAlso i2 < i1 Then
                                        Kaime = i3.ToString.PadLeft(2, "0"c) & i2.ToString.PadLeft(2, "0"c) & i1.ToString.PadLeft(2, "0"c)
                                    Else
                                        Kaime = ""
                                    End If

                                    ' Each entry gets the same fields as in the three-row method.
                                    ' kachishiki is set first because the display text and the
                                    ' odds lookup read it from the element.
                                    _Addkaime(KaimeCount1).kachishiki = 7
                                    _Addkaime(KaimeCount1).kachishikiMoji = KeibaInfo.GetKachishikiMoji(_Addkaime(KaimeCount1).kachishiki)
                                    _Addkaime(KaimeCount1).kaime = Kaime
                                    _Addkaime(KaimeCount1).choseimaeKonyuOdds = OddsCom.GetOddsValue(_Addkaime(KaimeCount1).kachishiki, _Addkaime(KaimeCount1).kaime, _OddsMoji(_Addkaime(KaimeCount1).kachishiki))

                                End If
                            Next
                        End If
                    Next
                End If
            Next

            ' An upper bound of 0 means no valid combination was found. For example, the only pair
            ' in row two might include the row-one number. The user is warned and 0 is returned.
            If UBound(_Addkaime) = 0 Then
                Formation2Tenkai3F = 0
                MessageBox.Show(Me, "正しい組合せを選択してください。", APP_TITLE, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                Exit Function
            End If

            ' A return of 1 means slots 1 to UBound(_Addkaime) are filled.
            Formation2Tenkai3F = 1

        Catch ex As Exception
            ' The return value stays at the 0 assigned on entry, and _Addkaime may be left partly
            ' filled.
            ExceptionProcess(ex)
        End Try

    End Function


End Class
