' Builds lists of bets to add from the form's horse-number check boxes. A selection is expanded
' into every two-horse or three-horse combination, either as a box of checked horses or with
' checked horses fixed in one position. Each function first copies one set of 18 check boxes into
' a "1"/"0" flag array indexed by horse number, then makes two passes over horse numbers 1 to
' KeibaInfo.GetMaxKyosoSu(). The counting pass sizes the shared _Addkaime array, and the filling
' pass writes bet type, label, bet text and odds into slots 1 upward. Combinations are ordered, so
' each permutation of the same horses is a separate entry. When nothing is produced the user sees
' a warning and the function returns 0; otherwise it returns 1.
Imports KeibaCom.KaimeCom
Imports Kcommon

Partial Friend Class KaimeAddForm
    Inherits System.Windows.Forms.Form

	'########################################################################################
	'機能      : ボックス展開２頭軸の場合の買い目を設定する
	'返り値    : 正常終了の場合、1
	'　　　　　：異常終了の場合、0
	'########################################################################################
	Private Function BoxTenkai2T() As Integer

		Dim loopCnt1, loopCnt2 As Integer
		Dim umaban1, umaban2 As String
		Dim kaime As String

		Try
			'↓2016.02.17 Add
			Const ret As Long = 18
			' umaInf has slots 0 to 18 and is indexed by horse number, so slot 0 stays unused and
			' the loops below rely on KeibaInfo.GetMaxKyosoSu() returning at most 18.
			Dim umaInf(ret) As String

			' Each of the 18 box check boxes sets the flag of the same horse number to "1" when
			' checked and to "0" otherwise, so the indeterminate state counts as unchecked.
			If ChklBoxUmaban1.CheckState = CheckState.Checked Then
				umaInf(1) = "1"
			Else
				umaInf(1) = "0"
			End If

			If ChklBoxUmaban2.CheckState = CheckState.Checked Then
				umaInf(2) = "1"
			Else
				umaInf(2) = "0"
			End If

			If ChklBoxUmaban3.CheckState = CheckState.Checked Then
				umaInf(3) = "1"
			Else
				umaInf(3) = "0"
			End If

			If ChklBoxUmaban4.CheckState = CheckState.Checked Then
				umaInf(4) = "1"
			Else
				umaInf(4) = "0"
			End If

			If ChklBoxUmaban5.CheckState = CheckState.Checked Then
				umaInf(5) = "1"
			Else
				umaInf(5) = "0"
			End If

			If ChklBoxUmaban6.CheckState = CheckState.Checked Then
				umaInf(6) = "1"
			Else
				umaInf(6) = "0"
			End If

			If ChklBoxUmaban7.CheckState = CheckState.Checked Then
				umaInf(7) = "1"
			Else
				umaInf(7) = "0"
			End If

			If ChklBoxUmaban8.CheckState = CheckState.Checked Then
				umaInf(8) = "1"
			Else
				umaInf(8) = "0"
			End If

			If ChklBoxUmaban9.CheckState = CheckState.Checked Then
				umaInf(9) = "1"
			Else
				umaInf(9) = "0"
			End If

			If ChklBoxUmaban10.CheckState = CheckState.Checked Then
				umaInf(10) = "1"
			Else
				umaInf(10) = "0"
			End If

			If ChklBoxUmaban11.CheckState = CheckState.Checked Then
				umaInf(11) = "1"
			Else
				umaInf(11) = "0"
			End If

			If ChklBoxUmaban12.CheckState = CheckState.Checked Then
				umaInf(12) = "1"
			Else
				umaInf(12) = "0"
			End If

			If ChklBoxUmaban13.CheckState = CheckState.Checked Then
				umaInf(13) = "1"
			Else
				umaInf(13) = "0"
			End If

			If ChklBoxUmaban14.CheckState = CheckState.Checked Then
				umaInf(14) = "1"
			Else
				umaInf(14) = "0"
			End If

			If ChklBoxUmaban15.CheckState = CheckState.Checked Then
				umaInf(15) = "1"
			Else
				umaInf(15) = "0"
			End If

			If ChklBoxUmaban16.CheckState = CheckState.Checked Then
				umaInf(16) = "1"
			Else
				umaInf(16) = "0"
			End If

			If ChklBoxUmaban17.CheckState = CheckState.Checked Then
				umaInf(17) = "1"
			Else
				umaInf(17) = "0"
			End If

			If ChklBoxUmaban18.CheckState = CheckState.Checked Then
				umaInf(18) = "1"
			Else
				umaInf(18) = "0"
			End If
			'↑2016.02.17 Add

			Dim Cnt As Integer = 0
			ReDim _Addkaime(Cnt)
			' Counting pass over ordered pairs of two different checked horses; it must use
			' exactly the same condition as the filling pass so that every slot from 1 to Cnt is
			' written and none is out of range. With horses 1, 3 and 5 checked this gives 3 × 2 =
			' 6.
			For loopCnt1 = 1 To KeibaInfo.GetMaxKyosoSu()
				If umaInf(loopCnt1) = "1" Then
					For loopCnt2 = 1 To KeibaInfo.GetMaxKyosoSu()
						If loopCnt1 <> loopCnt2 AndAlso umaInf(loopCnt2) = "1" Then
							Cnt = Cnt + 1
						End If
					Next
				End If
			Next
			' ReDim without Preserve discards the earlier array and gives slots 0 to Cnt; slot 0
			' is never filled and entries start at 1.
			ReDim _Addkaime(Cnt)

			Cnt = 0
			'軸馬を選ぶ
			For loopCnt1 = 1 To KeibaInfo.GetMaxKyosoSu()

				' The outer horse takes the first position of the bet and the inner horse the
				' second, so each pair appears in both orders.
				If umaInf(loopCnt1) = "1" Then
					'相手馬を選ぶ
					For loopCnt2 = 1 To KeibaInfo.GetMaxKyosoSu()

						If loopCnt1 <> loopCnt2 AndAlso umaInf(loopCnt2) = "1" Then

							Cnt = Cnt + 1
							' Bet type code 6 is also passed to GetKachishikiMoji for its label
							' and used to pick the odds text from _OddsMoji.
							_Addkaime(Cnt).kachishiki = 6 'バーグ
							_Addkaime(Cnt).kachishikiMoji = KeibaCommander2.KeibaInfo.GetKachishikiMoji(_Addkaime(Cnt).kachishiki)

							' Horse numbers are zero-padded to two digits so the bet text has a
							' fixed width; with horses 1, 3 and 5 checked the entries come out as
							' 0103, 0105, 0301, 0305, 0501, 0503 in that order.
							umaban1 = loopCnt1.ToString.PadLeft(2, CChar("0"))
							umaban2 = loopCnt2.ToString.PadLeft(2, CChar("0"))

							kaime = umaban1 & umaban2 '買い目を求める
							_Addkaime(Cnt).kaime = kaime
							_Addkaime(Cnt).choseimaeKonyuOdds = OddsCom.GetOddsValue(_Addkaime(Cnt).kachishiki, _Addkaime(Cnt).kaime, _OddsMoji(_Addkaime(Cnt).kachishiki))
						End If
					Next loopCnt2

				End If

			Next loopCnt1


			' UBound is 0 only when the counting pass found no pair, meaning fewer than two horses
			' are checked among numbers 1 to GetMaxKyosoSu(); the warning is shown and 0 returned,
			' leaving _Addkaime with only its unfilled slot 0.
			If UBound(_Addkaime) = 0 Then
				BoxTenkai2T = 0
				MessageBox.Show(Me, "正しい組合せを選択してください。", APP_TITLE, System.Windows.Forms.MessageBoxButtons.OK, System.Windows.Forms.MessageBoxIcon.Exclamation)
				Exit Function
			End If

			BoxTenkai2T = 1

		Catch ex As Exception
			' The return value is never assigned on this path, so the function returns 0 after the
			' exception is handed to ErrorModule.ExceptionProcess; _Addkaime may then be only
			' partly filled.
			ErrorModule.ExceptionProcess(ex)
		End Try

	End Function

	'########################################################################################
	'機能      : ボックス展開３頭軸の場合の買い目を設定する
	'返り値    : 正常終了の場合、1
	'　　　　　：異常終了の場合、0
	'########################################################################################
	Private Function BoxTenkai3T() As Integer

		Dim loopCnt1, loopCnt2, loopCnt3 As Integer
		Dim umaban1, umaban2, umaban3 As String
		Dim kaime As String

		Try
			'↓2016.02.17 Add
			Const ret As Long = 18
			' Same flag array as in the two-horse box: slots 1 to 18 hold "1" or "0" and slot 0 is
			' unused.
			Dim umaInf(ret) As String

			If ChklBoxUmaban1.CheckState = CheckState.Checked Then
				umaInf(1) = "1"
			Else
				umaInf(1) = "0"
			End If

			If ChklBoxUmaban2.CheckState = CheckState.Checked Then
				umaInf(2) = "1"
			Else
				umaInf(2) = "0"
			End If

			If ChklBoxUmaban3.CheckState = CheckState.Checked Then
				umaInf(3) = "1"
			Else
				umaInf(3) = "0"
			End If

			If ChklBoxUmaban4.CheckState = CheckState.Checked Then
				umaInf(4) = "1"
			Else
				umaInf(4) = "0"
			End If

			If ChklBoxUmaban5.CheckState = CheckState.Checked Then
				umaInf(5) = "1"
			Else
				umaInf(5) = "0"
			End If

			If ChklBoxUmaban6.CheckState = CheckState.Checked Then
				umaInf(6) = "1"
			Else
				umaInf(6) = "0"
			End If

			If ChklBoxUmaban7.CheckState = CheckState.Checked Then
				umaInf(7) = "1"
			Else
				umaInf(7) = "0"
			End If

			If ChklBoxUmaban8.CheckState = CheckState.Checked Then
				umaInf(8) = "1"
			Else
				umaInf(8) = "0"
			End If

			If ChklBoxUmaban9.CheckState = CheckState.Checked Then
				umaInf(9) = "1"
			Else
				umaInf(9) = "0"
			End If

			If ChklBoxUmaban10.CheckState = CheckState.Checked Then
				umaInf(10) = "1"
			Else
				umaInf(10) = "0"
			End If

			If ChklBoxUmaban11.CheckState = CheckState.Checked Then
				umaInf(11) = "1"
			Else
				umaInf(11) = "0"
			End If

			If ChklBoxUmaban12.CheckState = CheckState.Checked Then
				umaInf(12) = "1"
			Else
				umaInf(12) = "0"
			End If

			If ChklBoxUmaban13.CheckState = CheckState.Checked Then
				umaInf(13) = "1"
			Else
				umaInf(13) = "0"
			End If

			If ChklBoxUmaban14.CheckState = CheckState.Checked Then
				umaInf(14) = "1"
			Else
				umaInf(14) = "0"
			End If

			If ChklBoxUmaban15.CheckState = CheckState.Checked Then
				umaInf(15) = "1"
			Else
				umaInf(15) = "0"
			End If

			If ChklBoxUmaban16.CheckState = CheckState.Checked Then
				umaInf(16) = "1"
			Else
				umaInf(16) = "0"
			End If

			If ChklBoxUmaban17.CheckState = CheckState.Checked Then
				umaInf(17) = "1"
			Else
				umaInf(17) = "0"
			End If

			If ChklBoxUmaban18.CheckState = CheckState.Checked Then
				umaInf(18) = "1"
			Else
				umaInf(18) = "0"
			End If

			'↑2016.02.17 Add

			ReDim _Addkaime(0)
			Dim Cnt As Integer = 0
			' Counting pass over ordered triples of three different checked horses; n checked
			' horses give n × (n − 1) × (n − 2) entries, so 4 checked give 24 and fewer than three
			' give 0.
			For loopCnt1 = 1 To KeibaInfo.GetMaxKyosoSu()

				If umaInf(loopCnt1) = "1" Then
					'相手馬を選ぶ
					For loopCnt2 = 1 To KeibaInfo.GetMaxKyosoSu()

						If loopCnt1 <> loopCnt2 AndAlso umaInf(loopCnt2) = "1" Then
							'３頭目馬を選ぶ
							For loopCnt3 = 1 To KeibaInfo.GetMaxKyosoSu()

								If loopCnt1 <> loopCnt3 AndAlso loopCnt2 <> loopCnt3 AndAlso umaInf(loopCnt3) = "1" Then
									Cnt += 1
								End If
							Next loopCnt3
						End If
					Next loopCnt2
				End If

			Next loopCnt1

			' Sized after counting so the filling pass below, which repeats the same three
			' conditions, writes exactly slots 1 to Cnt.
			ReDim _Addkaime(Cnt)

			Cnt = 0
			For loopCnt1 = 1 To KeibaInfo.GetMaxKyosoSu()

				If umaInf(loopCnt1) = "1" Then
					'相手馬を選ぶ
					For loopCnt2 = 1 To KeibaInfo.GetMaxKyosoSu()

						If loopCnt1 <> loopCnt2 AndAlso umaInf(loopCnt2) = "1" Then
							'３頭目馬を選ぶ
							For loopCnt3 = 1 To KeibaInfo.GetMaxKyosoSu()

								If loopCnt1 <> loopCnt3 AndAlso loopCnt2 <> loopCnt3 AndAlso umaInf(loopCnt3) = "1" Then

									Cnt += 1
									' Bet type code 8 for every triple; the first, second and
									' third loop horses become the first, second and third parts
									' of the bet text.
									_Addkaime(Cnt).kachishiki = 8 '３連
									_Addkaime(Cnt).kachishikiMoji = KeibaCommander2.KeibaInfo.GetKachishikiMoji(_Addkaime(Cnt).kachishiki)

									umaban1 = loopCnt1.ToString.PadLeft(2, CChar("0"))
									umaban2 = loopCnt2.ToString.PadLeft(2, CChar("0"))
									umaban3 = loopCnt3.ToString.PadLeft(2, CChar("0"))

									' Six-digit bet text: loop horses 2, 10 and 7 give 021007, and
									' the other orders of the same three horses are separate
									' entries.
									kaime = umaban1 & umaban2 & umaban3 '買い目を求める
									_Addkaime(Cnt).kaime = kaime
									_Addkaime(Cnt).choseimaeKonyuOdds = OddsCom.GetOddsValue(_Addkaime(Cnt).kachishiki, _Addkaime(Cnt).kaime, _OddsMoji(_Addkaime(Cnt).kachishiki))
								End If
							Next loopCnt3
						End If
					Next loopCnt2
				End If

			Next loopCnt1

			' Fewer than three checked horses leave only slot 0, which triggers the warning and a
			' return of 0.
			If UBound(_Addkaime) = 0 Then
				BoxTenkai3T = 0
				MessageBox.Show(Me, "正しい組合せを選択してください。", APP_TITLE, System.Windows.Forms.MessageBoxButtons.OK, System.Windows.Forms.MessageBoxIcon.Exclamation)
				Exit Function
			End If

			BoxTenkai3T = 1

		Catch ex As Exception
			' As in the two-horse box, an exception leaves the result at 0 because the return
			' value is never assigned.
			ErrorModule.ExceptionProcess(ex)
		End Try

	End Function

	''' <summary>
	''' Builds two-horse bets of type 6 in which a horse checked in the ChkNagashi1 set takes the
	''' first position and every other horse, checked or not, takes the second. It returns 1 when at
	''' least one bet is produced and 0 when none is produced or an exception occurs.
	''' </summary>
	Private Function Nagashi1Tenkai2T() As Integer

		Dim loopCnt1, loopCnt2 As Integer
		Dim umaban1, umaban2 As String
		Dim kaime As String

		Try
			'↓2016.02.17 Add
			Const ret As Long = 18
			Dim umaInf(ret) As String

			' Flags come from the ChkNagashi1 check boxes rather than the box set and mark only
			' the horses allowed in the first position.
			If ChkNagashi1Umaban1.CheckState = CheckState.Checked Then
				umaInf(1) = "1"
			Else
				umaInf(1) = "0"
			End If

			If ChkNagashi1Umaban2.CheckState = CheckState.Checked Then
				umaInf(2) = "1"
			Else
				umaInf(2) = "0"
			End If

			If ChkNagashi1Umaban3.CheckState = CheckState.Checked Then
				umaInf(3) = "1"
			Else
				umaInf(3) = "0"
			End If

			If ChkNagashi1Umaban4.CheckState = CheckState.Checked Then
				umaInf(4) = "1"
			Else
				umaInf(4) = "0"
			End If

			If ChkNagashi1Umaban5.CheckState = CheckState.Checked Then
				umaInf(5) = "1"
			Else
				umaInf(5) = "0"
			End If

			If ChkNagashi1Umaban6.CheckState = CheckState.Checked Then
				umaInf(6) = "1"
			Else
				umaInf(6) = "0"
			End If

			If ChkNagashi1Umaban7.CheckState = CheckState.Checked Then
				umaInf(7) = "1"
			Else
				umaInf(7) = "0"
			End If

			If ChkNagashi1Umaban8.CheckState = CheckState.Checked Then
				umaInf(8) = "1"
			Else
				umaInf(8) = "0"
			End If

			If ChkNagashi1Umaban9.CheckState = CheckState.Checked Then
				umaInf(9) = "1"
			Else
				umaInf(9) = "0"
			End If

			If ChkNagashi1Umaban10.CheckState = CheckState.Checked Then
				umaInf(10) = "1"
			Else
				umaInf(10) = "0"
			End If

			If ChkNagashi1Umaban11.CheckState = CheckState.Checked Then
				umaInf(11) = "1"
			Else
				umaInf(11) = "0"
			End If

			If ChkNagashi1Umaban12.CheckState = CheckState.Checked Then
				umaInf(12) = "1"
			Else
				umaInf(12) = "0"
			End If

			If ChkNagashi1Umaban13.CheckState = CheckState.Checked Then
				umaInf(13) = "1"
			Else
				umaInf(13) = "0"
			End If

			If ChkNagashi1Umaban14.CheckState = CheckState.Checked Then
				umaInf(14) = "1"
			Else
				umaInf(14) = "0"
			End If

			If ChkNagashi1Umaban15.CheckState = CheckState.Checked Then
				umaInf(15) = "1"
			Else
				umaInf(15) = "0"
			End If

			If ChkNagashi1Umaban16.CheckState = CheckState.Checked Then
				umaInf(16) = "1"
			Else
				umaInf(16) = "0"
			End If

			If ChkNagashi1Umaban17.CheckState = CheckState.Checked Then
				umaInf(17) = "1"
			Else
				umaInf(17) = "0"
			End If

			If ChkNagashi1Umaban18.CheckState = CheckState.Checked Then
				umaInf(18) = "1"
			Else
				umaInf(18) = "0"
			End If

			'↑2016.02.17 Add
			Dim Cnt As Integer = 0
			ReDim _Addkaime(Cnt)
			' Counting pass where only the first horse is tested against the flags, so each
			' checked horse contributes GetMaxKyosoSu() − 1 pairs; with 18 horses and horse 5
			' checked that is 17.
			For loopCnt1 = 1 To KeibaInfo.GetMaxKyosoSu()

				If umaInf(loopCnt1) = "1" Then
					For loopCnt2 = 1 To KeibaInfo.GetMaxKyosoSu()

						If loopCnt1 <> loopCnt2 Then
							Cnt = Cnt + 1
						End If
					Next
				End If
			Next

			' Sized from the same condition the filling pass uses; changing one loop without the
			' other breaks the slot count.
			ReDim _Addkaime(Cnt)
			Cnt = 0
			'軸馬を選ぶ
			For loopCnt1 = 1 To KeibaInfo.GetMaxKyosoSu()

				If umaInf(loopCnt1) = "1" Then
					'相手馬を選ぶ
					For loopCnt2 = 1 To KeibaInfo.GetMaxKyosoSu()

						' The second horse is any other number up to the maximum, so horse 5
						' checked with 18 horses gives 0501 to 0518, skipping 0505.
						If loopCnt1 <> loopCnt2 Then
							Cnt = Cnt + 1
							_Addkaime(Cnt).kachishiki = 6 'バーグ
							_Addkaime(Cnt).kachishikiMoji = KeibaCommander2.KeibaInfo.GetKachishikiMoji(_Addkaime(Cnt).kachishiki)

							umaban1 = loopCnt1.ToString.PadLeft(2, CChar("0"))
							umaban2 = loopCnt2.ToString.PadLeft(2, CChar("0"))

							kaime = umaban1 & umaban2 '買い目を求める
							_Addkaime(Cnt).kaime = kaime
							_Addkaime(Cnt).choseimaeKonyuOdds = OddsCom.GetOddsValue(_Addkaime(Cnt).kachishiki, _Addkaime(Cnt).kaime, _OddsMoji(_Addkaime(Cnt).kachishiki))
						End If
					Next loopCnt2

				End If

			Next loopCnt1


			' Reached when no horse in this set is checked, since one checked horse already yields
			' pairs whenever GetMaxKyosoSu() is at least 2.
			If UBound(_Addkaime) = 0 Then
				Nagashi1Tenkai2T = 0
				MessageBox.Show(Me, "正しい組合せを選択してください。", APP_TITLE, System.Windows.Forms.MessageBoxButtons.OK, System.Windows.Forms.MessageBoxIcon.Exclamation)
				Exit Function
			End If

			Nagashi1Tenkai2T = 1

		Catch ex As Exception
			ErrorModule.ExceptionProcess(ex)
		End Try

	End Function

	''' <summary>
	''' Builds three-horse bets of type 8 with a checked ChkNagashi1 horse first and any two other
	''' distinct horses second and third, in both orders. It returns 1 on success and 0 when nothing
	''' is produced or an exception occurs.
	''' </summary>
	Private Function Nagashi1Tenkai3T() As Integer

		Dim loopCnt1, loopCnt2, loopCnt3 As Integer
		Dim umaban1, umaban2, umaban3 As String
		Dim kaime As String

		Try
			'↓2016.02.17 Add
			Const ret As Long = 18
			Dim umaInf(ret) As String

			If ChkNagashi1Umaban1.CheckState = CheckState.Checked Then
				umaInf(1) = "1"
			Else
				umaInf(1) = "0"
			End If

			If ChkNagashi1Umaban2.CheckState = CheckState.Checked Then
				umaInf(2) = "1"
			Else
				umaInf(2) = "0"
			End If

			If ChkNagashi1Umaban3.CheckState = CheckState.Checked Then
				umaInf(3) = "1"
			Else
				umaInf(3) = "0"
			End If

			If ChkNagashi1Umaban4.CheckState = CheckState.Checked Then
				umaInf(4) = "1"
			Else
				umaInf(4) = "0"
			End If

			If ChkNagashi1Umaban5.CheckState = CheckState.Checked Then
				umaInf(5) = "1"
			Else
				umaInf(5) = "0"
			End If

			If ChkNagashi1Umaban6.CheckState = CheckState.Checked Then
				umaInf(6) = "1"
			Else
				umaInf(6) = "0"
			End If

			If ChkNagashi1Umaban7.CheckState = CheckState.Checked Then
				umaInf(7) = "1"
			Else
				umaInf(7) = "0"
			End If

			If ChkNagashi1Umaban8.CheckState = CheckState.Checked Then
				umaInf(8) = "1"
			Else
				umaInf(8) = "0"
			End If

			If ChkNagashi1Umaban9.CheckState = CheckState.Checked Then
				umaInf(9) = "1"
			Else
				umaInf(9) = "0"
			End If

			If ChkNagashi1Umaban10.CheckState = CheckState.Checked Then
				umaInf(10) = "1"
			Else
				umaInf(10) = "0"
			End If

			If ChkNagashi1Umaban11.CheckState = CheckState.Checked Then
				umaInf(11) = "1"
			Else
				umaInf(11) = "0"
			End If

			If ChkNagashi1Umaban12.CheckState = CheckState.Checked Then
				umaInf(12) = "1"
			Else
				umaInf(12) = "0"
			End If

			If ChkNagashi1Umaban13.CheckState = CheckState.Checked Then
				umaInf(13) = "1"
			Else
				umaInf(13) = "0"
			End If

			If ChkNagashi1Umaban14.CheckState = CheckState.Checked Then
				umaInf(14) = "1"
			Else
				umaInf(14) = "0"
			End If

			If ChkNagashi1Umaban15.CheckState = CheckState.Checked Then
				umaInf(15) = "1"
			Else
				umaInf(15) = "0"
			End If

			If ChkNagashi1Umaban16.CheckState = CheckState.Checked Then
				umaInf(16) = "1"
			Else
				umaInf(16) = "0"
			End If

			If ChkNagashi1Umaban17.CheckState = CheckState.Checked Then
				umaInf(17) = "1"
			Else
				umaInf(17) = "0"
			End If

			If ChkNagashi1Umaban18.CheckState = CheckState.Checked Then
				umaInf(18) = "1"
			Else
				umaInf(18) = "0"
			End If
			'↑2016.02.17 Add

			Dim Cnt As Integer = 0
			ReDim _Addkaime(Cnt)
			' Counting pass: each checked horse gives (GetMaxKyosoSu() − 1) × (GetMaxKyosoSu() −
			' 2) triples, so one checked horse among 18 gives 17 × 16 = 272 entries, each needing
			' an odds lookup below.
			For loopCnt1 = 1 To KeibaInfo.GetMaxKyosoSu()

				If umaInf(loopCnt1) = "1" Then
					For loopCnt2 = 1 To KeibaInfo.GetMaxKyosoSu()

						If loopCnt1 <> loopCnt2 Then
							For loopCnt3 = 1 To KeibaInfo.GetMaxKyosoSu()

								If loopCnt1 <> loopCnt3 AndAlso loopCnt2 <> loopCnt3 Then
									Cnt = Cnt + 1
								End If
							Next
						End If
					Next
				End If
			Next
			ReDim _Addkaime(Cnt)
			Cnt = 0
			For loopCnt1 = 1 To KeibaInfo.GetMaxKyosoSu()

				If umaInf(loopCnt1) = "1" Then

					For loopCnt2 = 1 To KeibaInfo.GetMaxKyosoSu()

						If loopCnt1 <> loopCnt2 Then

							For loopCnt3 = 1 To KeibaInfo.GetMaxKyosoSu()

								' Only distinctness is tested for the second and third horses;
								' their check boxes play no part.
								If loopCnt1 <> loopCnt3 AndAlso loopCnt2 <> loopCnt3 Then
									Cnt = Cnt + 1
									_Addkaime(Cnt).kachishiki = 8 '３連
									_Addkaime(Cnt).kachishikiMoji = KeibaCommander2.KeibaInfo.GetKachishikiMoji(_Addkaime(Cnt).kachishiki)

									umaban1 = loopCnt1.ToString.PadLeft(2, CChar("0"))
									umaban2 = loopCnt2.ToString.PadLeft(2, CChar("0"))
									umaban3 = loopCnt3.ToString.PadLeft(2, CChar("0"))

									' With horse 3 checked the first entries are 030102, 030104
									' and 030105, skipping any third number equal to 3 or to the
									' second horse.
									kaime = umaban1 & umaban2 & umaban3 '買い目を求める

									_Addkaime(Cnt).kaime = kaime
									_Addkaime(Cnt).choseimaeKonyuOdds = OddsCom.GetOddsValue(_Addkaime(Cnt).kachishiki, _Addkaime(Cnt).kaime, _OddsMoji(_Addkaime(Cnt).kachishiki))

								End If
							Next loopCnt3

						End If

					Next loopCnt2
				End If
			Next loopCnt1


			' Zero entries here means no ChkNagashi1 box was checked among numbers 1 to
			' GetMaxKyosoSu().
			If UBound(_Addkaime) = 0 Then
				Nagashi1Tenkai3T = 0
				MessageBox.Show(Me, "正しい組合せを選択してください。", APP_TITLE, System.Windows.Forms.MessageBoxButtons.OK, System.Windows.Forms.MessageBoxIcon.Exclamation)
				Exit Function
			End If

			Nagashi1Tenkai3T = 1

		Catch ex As Exception
			ErrorModule.ExceptionProcess(ex)
		End Try

	End Function
	'########################################################################################
	'機能      : 2頭軸流し展開の場合の買い目を設定する
	'返り値    : 正常終了の場合、1
	'　　　　　：異常終了の場合、0
	'########################################################################################
	Private Function Nagashi2Tenkai2T() As Integer

		Dim loopCnt1, loopCnt2 As Integer
		Dim umaban1, umaban2 As String
		Dim kaime As String

		Try
			Const ret As Long = 18
			' Flags from the ChkNagashi2 check boxes mark the horses allowed in the second
			' position of the bet.
			Dim umaInf(ret) As String

			If ChkNagashi2Umaban1.CheckState = CheckState.Checked Then
				umaInf(1) = "1"
			Else
				umaInf(1) = "0"
			End If

			If ChkNagashi2Umaban2.CheckState = CheckState.Checked Then
				umaInf(2) = "1"
			Else
				umaInf(2) = "0"
			End If

			If ChkNagashi2Umaban3.CheckState = CheckState.Checked Then
				umaInf(3) = "1"
			Else
				umaInf(3) = "0"
			End If

			If ChkNagashi2Umaban4.CheckState = CheckState.Checked Then
				umaInf(4) = "1"
			Else
				umaInf(4) = "0"
			End If

			If ChkNagashi2Umaban5.CheckState = CheckState.Checked Then
				umaInf(5) = "1"
			Else
				umaInf(5) = "0"
			End If

			If ChkNagashi2Umaban6.CheckState = CheckState.Checked Then
				umaInf(6) = "1"
			Else
				umaInf(6) = "0"
			End If

			If ChkNagashi2Umaban7.CheckState = CheckState.Checked Then
				umaInf(7) = "1"
			Else
				umaInf(7) = "0"
			End If

			If ChkNagashi2Umaban8.CheckState = CheckState.Checked Then
				umaInf(8) = "1"
			Else
				umaInf(8) = "0"
			End If

			If ChkNagashi2Umaban9.CheckState = CheckState.Checked Then
				umaInf(9) = "1"
			Else
				umaInf(9) = "0"
			End If

			If ChkNagashi2Umaban10.CheckState = CheckState.Checked Then
				umaInf(10) = "1"
			Else
				umaInf(10) = "0"
			End If

			If ChkNagashi2Umaban11.CheckState = CheckState.Checked Then
				umaInf(11) = "1"
			Else
				umaInf(11) = "0"
			End If

			If ChkNagashi2Umaban12.CheckState = CheckState.Checked Then
				umaInf(12) = "1"
			Else
				umaInf(12) = "0"
			End If

			If ChkNagashi2Umaban13.CheckState = CheckState.Checked Then
				umaInf(13) = "1"
			Else
				umaInf(13) = "0"
			End If

			If ChkNagashi2Umaban14.CheckState = CheckState.Checked Then
				umaInf(14) = "1"
			Else
				umaInf(14) = "0"
			End If

			If ChkNagashi2Umaban15.CheckState = CheckState.Checked Then
				umaInf(15) = "1"
			Else
				umaInf(15) = "0"
			End If

			If ChkNagashi2Umaban16.CheckState = CheckState.Checked Then
				umaInf(16) = "1"
			Else
				umaInf(16) = "0"
			End If

			If ChkNagashi2Umaban17.CheckState = CheckState.Checked Then
				umaInf(17) = "1"
			Else
				umaInf(17) = "0"
			End If

			If ChkNagashi2Umaban18.CheckState = CheckState.Checked Then
				umaInf(18) = "1"
			Else
				umaInf(18) = "0"
			End If

			Dim Cnt As Integer = 0
			ReDim _Addkaime(Cnt)

			' Counting pass: the first horse runs over every number and only the second is tested
			' against the flags, so k checked horses give k × (GetMaxKyosoSu() − 1) pairs.
			For loopCnt1 = 1 To KeibaInfo.GetMaxKyosoSu()
				For loopCnt2 = 1 To KeibaInfo.GetMaxKyosoSu()

					' This must match the fill condition below. Both operands of And are
					' evaluated, which is harmless here because loopCnt2 is always a valid index.
					If loopCnt1 <> loopCnt2 And umaInf(loopCnt2) = "1" Then
						Cnt = Cnt + 1
					End If

				Next
			Next

			ReDim _Addkaime(Cnt)
			Cnt = 0

			'軸２頭目の開始
			For loopCnt1 = 1 To KeibaInfo.GetMaxKyosoSu()
				'相手馬を選ぶ
				For loopCnt2 = 1 To KeibaInfo.GetMaxKyosoSu()

					' Mirror of the ChkNagashi1 two-horse case with the roles of the positions
					' swapped: with 18 horses and horse 7 checked this yields 0107, 0207 through
					' 1807, skipping 0707, 17 entries in all.
					If loopCnt1 <> loopCnt2 And umaInf(loopCnt2) = "1" Then
						Cnt = Cnt + 1
						_Addkaime(Cnt).kachishiki = 6 'バーグ
						_Addkaime(Cnt).kachishikiMoji = KeibaCommander2.KeibaInfo.GetKachishikiMoji(_Addkaime(Cnt).kachishiki)

						umaban1 = loopCnt1.ToString.PadLeft(2, CChar("0"))
						umaban2 = loopCnt2.ToString.PadLeft(2, CChar("0"))

						kaime = umaban1 & umaban2 '買い目を求める
						_Addkaime(Cnt).kaime = kaime
						_Addkaime(Cnt).choseimaeKonyuOdds = OddsCom.GetOddsValue(_Addkaime(Cnt).kachishiki, _Addkaime(Cnt).kaime, _OddsMoji(_Addkaime(Cnt).kachishiki))

					End If

				Next loopCnt2

			Next loopCnt1

			' Empty only when no ChkNagashi2 box is checked among numbers 1 to GetMaxKyosoSu().
			If UBound(_Addkaime) = 0 Then
				Nagashi2Tenkai2T = 0
				MessageBox.Show(Me, "正しい組合せを選択してください。", APP_TITLE, System.Windows.Forms.MessageBoxButtons.OK, System.Windows.Forms.MessageBoxIcon.Exclamation)
				Exit Function
			End If

			Nagashi2Tenkai2T = 1

		Catch ex As Exception
			' An exception returns 0 through the unassigned return value and may leave _Addkaime
			' partly filled.
			ErrorModule.ExceptionProcess(ex)
		End Try

	End Function
End Class
