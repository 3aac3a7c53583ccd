' Event handlers for the form's buttons and for its closing. The four formation buttons call
' methods that return an Integer, and close the dialog with OK only when that value is 1. The
' odds-border, odds-range and rank buttons each follow the same path. They read their conditions
' from the controls, fetch odds rows for the race in _Kaisaibi, _KaijyoNo and _RaceNo through
' DBAccess.GetOddsInfo, and make two passes over the rows. The first pass counts the matches and
' sizes _Addkaime. The second fills slots from index 1 with the same test. On closing, the
' condition controls are written to the current-user registry under REG_KAIME_ADD_SUBKEY, and
' exceptions go to ErrorModule.ExceptionProcess.
Imports KeibaCom
Partial Friend Class KaimeAddForm
    Inherits System.Windows.Forms.Form

    Private Sub BtnF1Tenkai2RT_Click(sender As Object, e As EventArgs) Handles BtnF1Tenkai2RT.Click
        Try
            ' Any return value other than 1 leaves the form open with its DialogResult unchanged.
            If Me.Formation1Tenkai2T() = 1 Then
                DialogResult = DialogResult.OK
                Me.Close()
            End If
        Catch ex As Exception
            ErrorModule.ExceptionProcess(ex)
        End Try
    End Sub

    Private Sub BtnF1Tenkai3RT_Click(sender As Object, e As EventArgs) Handles BtnF1Tenkai3RT.Click
        Try
            If Me.Formation1Tenkai3T() = 1 Then
                DialogResult = DialogResult.OK
                Me.Close()
            End If
        Catch ex As Exception
            ErrorModule.ExceptionProcess(ex)
        End Try
    End Sub

    Private Sub BtnF1Tenkai3RF_Click(sender As Object, e As EventArgs) Handles BtnF1Tenkai3RF.Click
        Try
            If Me.Formation1Tenkai3F() = 1 Then
                DialogResult = DialogResult.OK
                Me.Close()
            End If
        Catch ex As Exception
            ErrorModule.ExceptionProcess(ex)
        End Try
    End Sub

    Private Sub BtnF2Tenkai3RF_Click(sender As Object, e As EventArgs) Handles BtnF2Tenkai3RF.Click
        Try
            If Me.Formation2Tenkai3F() = 1 Then
                DialogResult = DialogResult.OK
                Me.Close()
            End If
        Catch ex As Exception
            ErrorModule.ExceptionProcess(ex)
        End Try
    End Sub

    ''' <summary>
    ''' This runs on every close, whether a button set OK or the user cancelled, so the last
    ''' conditions are saved either way. Combo boxes store their 0-based SelectedIndex, not the item
    ''' text. The click handlers add 1 to that index to get kachishiki.
    ''' </summary>
    Private Sub KaimeAddForm_FormClosing(sender As Object, e As FormClosingEventArgs) Handles Me.FormClosing
        Try
            'パラメータをレジストリに書き込む
            RegistryCom.SaveCurrentUserRegistry(REG_KAIME_ADD_SUBKEY, "NinkiKakeshiki", CboNinkiKakeshiki.SelectedIndex.ToString())
            RegistryCom.SaveCurrentUserRegistry(REG_KAIME_ADD_SUBKEY, "NinkiNinkiF", NumericUpDownNinkiNinkiF.Value.ToString())
            RegistryCom.SaveCurrentUserRegistry(REG_KAIME_ADD_SUBKEY, "NinkiNinkiT", NumericUpDownNinkiNinkiT.Value.ToString())
            RegistryCom.SaveCurrentUserRegistry(REG_KAIME_ADD_SUBKEY, "OddsHaniKakeshiki", CboOddsHaniKakeshiki.SelectedIndex.ToString())
            RegistryCom.SaveCurrentUserRegistry(REG_KAIME_ADD_SUBKEY, "OddsHaniOddsF", NumericUpDownOddsHaniOddsF.Value.ToString())
            RegistryCom.SaveCurrentUserRegistry(REG_KAIME_ADD_SUBKEY, "OddsHaniOddsT", NumericUpDownOddsHaniOddsT.Value.ToString())
            RegistryCom.SaveCurrentUserRegistry(REG_KAIME_ADD_SUBKEY, "OddsBorderKaimeKakeshiki", CboOddsBorderKaimeKakeshiki.SelectedIndex.ToString())
            RegistryCom.SaveCurrentUserRegistry(REG_KAIME_ADD_SUBKEY, "OddsBorderOdds", NumericUpDownOddsBorderOdds.Value.ToString())
            RegistryCom.SaveCurrentUserRegistry(REG_KAIME_ADD_SUBKEY, "OddsBorderTensu", NumericUpDownOddsBorderTensu.Value.ToString())
        Catch ex As Exception
            ErrorModule.ExceptionProcess(ex)
        End Try
    End Sub

    Private Sub BtnOddsBorderTenkai_Click(sender As Object, e As EventArgs) Handles BtnOddsBorderTenkai.Click
        Try
            ' Resets the result first, so an exception before the final ReDim leaves only slot 0
            ' and no stale rows from an earlier click.
            ReDim _Addkaime(0)

            'コントロールから条件を取得
            Dim odds As Decimal = NumericUpDownOddsBorderOdds.Value
            Dim nm As Integer = CInt(NumericUpDownOddsBorderTensu.Value)
            ' SelectedIndex is 0-based, so the first combo item gives kachishiki 1.
            Dim kachishiki As Integer = CboOddsBorderKaimeKakeshiki.SelectedIndex + 1

            'Oddsの取得
            Dim row() As OddsCom.OddsStruct
            Dim oddsDB As DBAccess = New DBAccess()
            row = oddsDB.GetOddsInfo(_Kaisaibi, _KaijyoNo, _RaceNo, kachishiki, 3)

            'オッズ点数ループ
            Dim tensu As Integer = 0
            ' Rows are read from index 1, and slot 0 of row is never examined. This pass only
            ' counts rows whose odds are at or above the border, and it stops once nm of them are
            ' found. For example, with nm = 5 and only 3 qualifying rows, tensu ends at 3.
            For i As Integer = 1 To UBound(row)
                If row(i).odds >= odds Then
                    tensu += 1
                    If tensu = nm Then
                        Exit For
                    End If
                End If
            Next

            '点数分の配列取得
            ReDim _Addkaime(tensu)
            ' Both passes use the same test and the same stop, so the second pass writes exactly
            ' slots 1 to tensu of the array sized above.
            tensu = 0

            '点数ループ
            For i As Integer = 1 To UBound(row)
                If row(i).odds >= odds Then
                    tensu += 1
                    _Addkaime(tensu).kachishiki = kachishiki
                    _Addkaime(tensu).kachishikiMoji = KeibaInfo.GetKachishikiMoji(kachishiki)
                    _Addkaime(tensu).kaime = row(i).kaime
                    _Addkaime(tensu).choseimaeKonyuOdds = row(i).odds
                    ' The same early exit as in the counting pass keeps the index within the
                    ' array's bounds.
                    If tensu = nm Then
                        Exit For
                    End If
                End If
            Next

            ' Closing here raises FormClosing, so the conditions are also saved to the registry.
            DialogResult = DialogResult.OK
            Me.Close()

        Catch ex As Exception
            ErrorModule.ExceptionProcess(ex)
        End Try

    End Sub

    Private Sub BtnOddsHaniTenkai_Click(sender As Object, e As EventArgs) Handles BtnOddsHaniTenkai.Click
        Try
            ' This clears _Addkaime for the same reason as the border handler.
            ReDim _Addkaime(0)

            'コントロールから条件を取得
            Dim oddsF As Decimal = NumericUpDownOddsHaniOddsF.Value
            Dim oddsT As Decimal = NumericUpDownOddsHaniOddsT.Value
            Dim kachishiki As Integer = CboOddsHaniKakeshiki.SelectedIndex + 1

            'Oddsの取得
            Dim row() As OddsCom.OddsStruct
            Dim oddsDB As DBAccess = New DBAccess()
            row = oddsDB.GetOddsInfo(_Kaisaibi, _KaijyoNo, _RaceNo, kachishiki, 3)

            'オッズ点数ループ
            Dim tensu As Integer = 0
            For i As Integer = 1 To UBound(row)
                ' Both ends of the range are inclusive. With oddsF 5.0 and oddsT 10.0, a row at
                ' exactly 10.0 is taken. If oddsF is greater than oddsT, nothing matches:
                ' _Addkaime keeps only slot 0, yet the dialog still closes with OK.
                If row(i).odds >= oddsF And row(i).odds <= oddsT Then
                    tensu += 1
                End If
            Next

            '点数分の配列取得
            ReDim _Addkaime(tensu)
            tensu = 0

            '点数ループ
            For i As Integer = 1 To UBound(row)
                ' This test must match the counting pass exactly, or tensu would run past the
                ' array sized from that count.
                If row(i).odds >= oddsF And row(i).odds <= oddsT Then
                    tensu += 1
                    _Addkaime(tensu).kachishiki = kachishiki
                    _Addkaime(tensu).kachishikiMoji = KeibaInfo.GetKachishikiMoji(kachishiki)
                    _Addkaime(tensu).kaime = row(i).kaime
                    _Addkaime(tensu).choseimaeKonyuOdds = row(i).odds
                End If
            Next

            DialogResult = DialogResult.OK
            Me.Close()

        Catch ex As Exception
            ErrorModule.ExceptionProcess(ex)
        End Try

    End Sub

    Private Sub BtnNinkiTenkai_Click(sender As Object, e As EventArgs) Handles BtnNinkiTenkai.Click
        Try
            'コントロールから条件を取得
            Dim N1 As Decimal = NumericUpDownNinkiNinkiF.Value
            Dim N2 As Decimal = NumericUpDownNinkiNinkiT.Value
            Dim kachishiki As Integer = CboNinkiKakeshiki.SelectedIndex + 1

            'Oddsの取得
            Dim row() As OddsCom.OddsStruct
            Dim oddsDB As DBAccess = New DBAccess()
            row = oddsDB.GetOddsInfo(_Kaisaibi, _KaijyoNo, _RaceNo, kachishiki, 3)

            'オッズ点数ループ
            Dim tensu As Integer = 0
            Dim rank As Integer = 0
            ' rank counts rows from 1 at row(1), so it always equals i. The range therefore picks
            ' rows by their position in the order GetOddsInfo returns them. For example, N1 = 2
            ' and N2 = 4 take rows 2, 3 and 4, giving tensu 3.
            For i As Integer = 1 To UBound(row)
                rank += 1
                If rank >= N1 And rank <= N2 Then
                    tensu += 1
                End If
            Next

            'オッズから配列取得
            ReDim _Addkaime(tensu)
            ' Both counters are reset so the fill pass reproduces the same positions that the
            ' count pass selected.
            tensu = 0
            rank = 0
            For i As Integer = 1 To UBound(row)
                rank += 1
                If rank >= N1 And rank <= N2 Then
                    tensu += 1
                    _Addkaime(tensu).kachishiki = kachishiki
                    _Addkaime(tensu).kachishikiMoji = KeibaInfo.GetKachishikiMoji(kachishiki)
                    _Addkaime(tensu).kaime = row(i).kaime
                    _Addkaime(tensu).choseimaeKonyuOdds = row(i).odds
                End If
            Next

            DialogResult = DialogResult.OK
            ' As in the other handlers, a range that selects nothing still returns OK with only
            ' slot 0 allocated.
            Me.Close()

        Catch ex As Exception
            ErrorModule.ExceptionProcess(ex)
        End Try

    End Sub
End Class
