' Reads a race's stored bets and its payout record from the local SQLite database and works out
' what each bet returns. GetKaime loads the KAIME rows for the race into a 1-based KaimeStruct
' array, adding display text and odds to each. GetKonyuRirekiShushi totals the stake and return
' over the purchase history. Both pass each bet through HaraiUnitSet with the single matching
' HARAI row. HaraiUnitSet fills haraimodoshiUnit, the amount returned per 100 staked, and the
' caller multiplies it by the stake.
Option Explicit On

Imports System.Runtime.InteropServices
Imports System.Security.Cryptography
Imports C1.Win.C1FlexGrid
Imports System.Drawing.Printing
Imports System.Data.SQLite
Imports KeibaCom.KaimeCom

Partial Friend Class KeibaRaceCardForm
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' 買い目データを取得
    ''' </summary>
    ''' <param name="pKaisaibi"></param>
    ''' <param name="pKaijyoNo"></param>
    ''' <param name="pRaceNo"></param>
    Private Function GetKaime(ByVal pKaisaibi As String, ByVal pKaijyoNo As String, ByVal pRaceNo As String) As KaimeStruct()
        ' Starts with one element so that a failure before the ReDim still returns an array. Index
        ' 0 is never filled, so callers read from 1 to UBound.
        Dim ReturnKaimeData(0) As KaimeStruct

        Try
            Dim SelectText As New System.Text.StringBuilder("")
            ' Both queries filter on the form's _Kaisaibi, _KaijyoNo and _RaceNo fields, not on
            ' the pKaisaibi, pKaijyoNo and pRaceNo arguments.
            SelectText.Append("SELECT * FROM HARAI WHERE Kaisaibi=@kaisaibi")
            SelectText.Append(" AND KaijyoNo=@kaijyoNo")
            SelectText.Append(" AND RaceNo=@raceNo")
            ' One connection serves both queries. The HARAI table is kept open in dt_harai while
            ' the bet rows are built, so each bet can look up its payout.
            Using conSQLite As SQLiteConnection = GetConnectDB()
                Using adapter As New SQLiteDataAdapter(SelectText.ToString(), conSQLite)
                    adapter.SelectCommand.Parameters.AddWithValue("@kaisaibi", Me._Kaisaibi)
                    adapter.SelectCommand.Parameters.AddWithValue("@kaijyoNo", Me._KaijyoNo)
                    adapter.SelectCommand.Parameters.AddWithValue("@raceNo", Me._RaceNo)
                    Using dt_harai As New DataTable
                        adapter.Fill(dt_harai)
                        ' The same builder is reused for the second query. Clear is needed, or the
                        ' KAIME text would be appended to the HARAI query.
                        SelectText.Clear()
                        SelectText.Append("SELECT * FROM KAIME WHERE Kaisaibi=@kaisaibi")
                        SelectText.Append(" AND KaijyoNo=@kaijyoNo")
                        SelectText.Append(" AND RaceNo =@raceNo")
                        ' Sorting by the two odds columns and then by kachishiki and kaime puts
                        ' the lowest odds first. This fixes the order of the returned array.
                        SelectText.Append(" ORDER BY ChoseiatoKonyuOdds ASC,ChoseimaeKonyuOdds ASC,Kachishiki ASC,Kaime ASC")
                        Using adapterKaime As New SQLiteDataAdapter(SelectText.ToString(), conSQLite)
                            adapterKaime.SelectCommand.Parameters.AddWithValue("@kaisaibi", Me._Kaisaibi)
                            adapterKaime.SelectCommand.Parameters.AddWithValue("@kaijyoNo", Me._KaijyoNo)
                            adapterKaime.SelectCommand.Parameters.AddWithValue("@raceNo", Me._RaceNo)
                            Using dt_kaime As New DataTable
                                adapterKaime.Fill(dt_kaime)
                                ' ReDim to Rows.Count gives indices 0..Count, which is one more
                                ' than the row count. Data row r is stored at r+1, so an empty
                                ' result yields a one-element array with nothing in it.
                                ReDim ReturnKaimeData(dt_kaime.Rows.Count)
                                For r As Integer = 0 To dt_kaime.Rows.Count - 1
                                    Dim r2 As Integer = r + 1
                                    With ReturnKaimeData(r2)
                                        .kachishiki = DBNull2Int(dt_kaime.Rows(r)("kachishiki"))
                                        .kachishikiMoji = KeibaInfo.GetKachishikiMoji(.kachishiki)
                                        .kaime = DBNull2Str(dt_kaime.Rows(r)("kaime"))
                                        ' Values 1 and 2 hold a single entry and are shown as
                                        ' stored. Any kachishiki outside 1–8 leaves kaimeMoji at
                                        ' its default.
                                        If .kachishiki = 1 OrElse .kachishiki = 2 Then
                                            .kaimeMoji = .kaime
                                        ElseIf .kachishiki = 3 Then
                                            ' Value 3 packs two single-digit numbers, so "36"
                                            ' becomes "3-6".
                                            .kaimeMoji = Mid(.kaime, 1, 1) & "-" & Mid(.kaime, 2, 1)
                                        ElseIf .kachishiki = 4 OrElse .kachishiki = 5 Then
                                            ' Values 4, 5 and 6 pack two zero-padded two-digit
                                            ' numbers, so "0512" becomes "05-12".
                                            .kaimeMoji = Mid(.kaime, 1, 2) & "-" & Mid(.kaime, 3, 2)
                                        ElseIf .kachishiki = 6 Then
                                            .kaimeMoji = Mid(.kaime, 1, 2) & "-" & Mid(.kaime, 3, 2)
                                        ElseIf .kachishiki = 7 Then
                                            ' Values 7 and 8 pack three two-digit numbers, so
                                            ' "010203" becomes "01-02-03".
                                            .kaimeMoji = Mid(.kaime, 1, 2) & "-" & Mid(.kaime, 3, 2) & "-" & Mid(.kaime, 5, 2)
                                        ElseIf .kachishiki = 8 Then
                                            .kaimeMoji = Mid(.kaime, 1, 2) & "-" & Mid(.kaime, 3, 2) & "-" & Mid(.kaime, 5, 2)
                                        End If
                                        .noId = DBNull2Int(dt_kaime.Rows(r)("noId"))
                                        .choseimaeKonyuOdds = DBNull2Dec(dt_kaime.Rows(r)("choseimaeKonyuOdds"))
                                        .choseiatoKonyuOdds = DBNull2Dec(dt_kaime.Rows(r)("choseiatoKonyuOdds"))
                                        ' The odds text cached in _OddsMoji is indexed by
                                        ' kachishiki, so that field must cover every value 1–8
                                        ' present in KAIME.
                                        .odds = OddsCom.GetOddsValue(.kachishiki, .kaime, Me._OddsMoji(.kachishiki))
                                        .haraimodoshiUnit = 0
                                        .konyuKin = DBNull2Int(dt_kaime.Rows(r)("toshikin"))
                                        '払戻金額設定
                                        .henkanFlg = 0
                                        ' The payout lookup runs only when exactly one HARAI row
                                        ' exists. With no row, or with duplicates,
                                        ' haraimodoshiUnit stays 0 and the computed return is 0.
                                        If dt_harai.Rows.Count = 1 Then
                                            ' The array element is passed ByRef, so the unit and
                                            ' flag that HaraiUnitSet writes land in
                                            ' ReturnKaimeData(r2) and are seen by the next line.
                                            HaraiUnitSet(ReturnKaimeData(r2), DBNull2Str(dt_kaime.Rows(r)("kachishiki")), dt_harai.Rows(0))
                                        End If
                                        ' The unit is per 100 staked. Unit 350 with toshikin 200
                                        ' gives 350*200/100 = 700. A refund (unit 100) returns the
                                        ' stake, and unit 70 returns 140. CInt rounds half to even
                                        ' and throws OverflowException when the result exceeds
                                        ' Integer.
                                        .haraimodoshiKin = CInt(.haraimodoshiUnit * .konyuKin / 100)
                                    End With
                                Next
                            End Using
                        End Using
                    End Using
                End Using
            End Using
        Catch oex As OverflowException
            ' After an overflow, only the money fields of elements 1..UBound are zeroed; kaime,
            ' odds and the other fields are kept. If the overflow came before the ReDim, UBound is
            ' 0 and nothing is touched.
            For dayi As Integer = 1 To UBound(ReturnKaimeData)
                With ReturnKaimeData(dayi)
                    .konyuKin = 0
                    .haraimodoshiKin = 0
                    .shushi = 0
                    .haraimodoshiYotei = 0
                    .kaishuritsuYotei = 0.0
                    .zentaiShushiYotei = 0
                End With
            Next
        Catch ex As Exception
            ' Other exceptions go to ExceptionProcess. The array is still returned, partly filled
            ' up to the row being built.
            ExceptionProcess(ex)
        Finally
            ' Set in Finally, so the caller gets an array on success, on overflow and on any
            ' caught exception alike.
            GetKaime = ReturnKaimeData
        End Try

    End Function

    ''' <summary>
    ''' Sets pKm.haraimodoshiUnit and pKm.henkanFlg from one HARAI row. Each of the eight kachishiki
    ''' values is checked in a fixed order. A TokubaraiFlagN of "1" sets flag 1 and unit 70.
    ''' Otherwise, a "1" in any returned-entry flag for a number in the combination sets flag 2 and
    ''' unit 100. Otherwise the first matching payout slot supplies the unit. If nothing matches, or
    ''' pKachishiki is not "1"–"8", both fields keep the values the caller set.
    ''' </summary>
    Private Sub HaraiUnitSet(ByRef pKm As KaimeStruct, ByVal pKachishiki As String, ByVal pHarai As DataRow)
        Select Case pKachishiki
            Case "1"
                '単勝
                If DBNull2Str(pHarai("TokubaraiFlag1")) = "1" Then
                    pKm.henkanFlg = 1
                    pKm.haraimodoshiUnit = 70
                Else
                    '返還フラグ
                    If DBNull2Str(pHarai("HenkanUma" & str2Int(pKm.kaime).ToString())) = "1" Then
                        pKm.henkanFlg = 2
                        pKm.haraimodoshiUnit = 100
                    Else
                        ' Up to three winning slots are held. The comparison is an exact string
                        ' match, so kaime must use the same padding as PayTanshoUmaban.
                        For jj As Integer = 1 To 3
                            If pKm.kaime = DBNull2Str(pHarai("PayTanshoUmaban" & jj.ToString())) Then
                                pKm.haraimodoshiUnit = DBNull2Int(pHarai("PayTanshoPay" & jj.ToString()))
                                Exit For
                            End If
                        Next
                    End If
                End If
            Case "2"
                '複勝
                If DBNull2Str(pHarai("TokubaraiFlag2")) = "1" Then
                    pKm.henkanFlg = 1
                    pKm.haraimodoshiUnit = 70
                Else
                    '返還フラグ
                    If DBNull2Str(pHarai("HenkanUma" & str2Int(pKm.kaime).ToString())) = "1" Then
                        pKm.henkanFlg = 2
                        pKm.haraimodoshiUnit = 100
                    Else
                        ' This kachishiki has five payout slots, more than the single-number case
                        ' above.
                        For jj As Integer = 1 To 5
                            If pKm.kaime = DBNull2Str(pHarai("PayFukushoUmaban" & jj.ToString())) Then
                                pKm.haraimodoshiUnit = DBNull2Int(pHarai("PayFukushoPay" & jj.ToString()))
                                Exit For
                            End If
                        Next
                    End If
                End If
            ' Each digit of the two-character kaime is checked against its own HenkanWaku column.
            ' When both digits are equal, HenkanDoWaku for that number is checked as well, so "33"
            ' also consults HenkanDoWaku3.
            Case "3"
                '枠連
                If DBNull2Str(pHarai("TokubaraiFlag3")) = "1" Then
                    pKm.henkanFlg = 1
                    pKm.haraimodoshiUnit = 70
                Else
                    '返還フラグ
                    If DBNull2Str(pHarai("HenkanWaku" & str2Int(Mid(pKm.kaime, 1, 1)).ToString())) = "1" _
                        OrElse DBNull2Str(pHarai("HenkanWaku" & str2Int(Mid(pKm.kaime, 2, 1)).ToString())) = "1" _
                        OrElse (Mid(pKm.kaime, 1, 1) = Mid(pKm.kaime, 2, 1) AndAlso DBNull2Str(pHarai("HenkanDoWaku" & str2Int(Mid(pKm.kaime, 1, 1)).ToString())) = "1") Then
                        pKm.henkanFlg = 2
                        pKm.haraimodoshiUnit = 100
                    Else
                        For jj As Integer = 1 To 3
                            If pKm.kaime = DBNull2Str(pHarai("PayWakurenKumi" & jj.ToString())) Then
                                pKm.haraimodoshiUnit = DBNull2Int(pHarai("PayWakurenPay" & jj.ToString()))
                                Exit For
                            End If
                        Next
                    End If
                End If
            ' Both two-digit halves are checked against HenkanUma. A "1" for either number turns
            ' the whole combination into a refund.
            Case "4"
                '馬連
                If DBNull2Str(pHarai("TokubaraiFlag4")) = "1" Then
                    pKm.henkanFlg = 1
                    pKm.haraimodoshiUnit = 70
                Else
                    '返還フラグ
                    If DBNull2Str(pHarai("HenkanUma" & str2Int(Mid(pKm.kaime, 1, 2)).ToString())) = "1" _
                        OrElse DBNull2Str(pHarai("HenkanUma" & str2Int(Mid(pKm.kaime, 3, 2)).ToString())) = "1" Then
                        pKm.henkanFlg = 2
                        pKm.haraimodoshiUnit = 100
                    Else
                        For jj As Integer = 1 To 3
                            If pKm.kaime = DBNull2Str(pHarai("PayUmarenKumi" & jj.ToString())) Then
                                pKm.haraimodoshiUnit = DBNull2Int(pHarai("PayUmarenPay" & jj.ToString()))
                                Exit For
                            End If
                        Next
                    End If
                End If
            ' Checked like the case above, but up to seven payout slots are searched.
            Case "5"
                'ワイド
                If DBNull2Str(pHarai("TokubaraiFlag5")) = "1" Then
                    pKm.henkanFlg = 1
                    pKm.haraimodoshiUnit = 70
                Else
                    '返還フラグ
                    If DBNull2Str(pHarai("HenkanUma" & str2Int(Mid(pKm.kaime, 1, 2)).ToString())) = "1" _
                        OrElse DBNull2Str(pHarai("HenkanUma" & str2Int(Mid(pKm.kaime, 3, 2)).ToString())) = "1" Then
                        pKm.henkanFlg = 2
                        pKm.haraimodoshiUnit = 100
                    Else
                        For jj As Integer = 1 To 7
                            If pKm.kaime = DBNull2Str(pHarai("PayWideKumi" & jj.ToString())) Then
                                pKm.haraimodoshiUnit = DBNull2Int(pHarai("PayWidePay" & jj.ToString()))
                                Exit For
                            End If
                        Next
                    End If
                End If
            ' Uses the same refund check as 4 and 5, but compares against six ordered slots.
            ' "0512" and "1205" are therefore distinct strings and match different slots.
            Case "6"
                '馬単
                If DBNull2Str(pHarai("TokubaraiFlag6")) = "1" Then
                    pKm.henkanFlg = 1
                    pKm.haraimodoshiUnit = 70
                Else
                    '返還フラグ
                    If DBNull2Str(pHarai("HenkanUma" & str2Int(Mid(pKm.kaime, 1, 2)).ToString())) = "1" _
                        OrElse DBNull2Str(pHarai("HenkanUma" & str2Int(Mid(pKm.kaime, 3, 2)).ToString())) = "1" Then
                        pKm.henkanFlg = 2
                        pKm.haraimodoshiUnit = 100
                    Else
                        For jj As Integer = 1 To 6
                            If pKm.kaime = DBNull2Str(pHarai("PayUmatanKumi" & jj.ToString())) Then
                                pKm.haraimodoshiUnit = DBNull2Int(pHarai("PayUmatanPay" & jj.ToString()))
                                Exit For
                            End If
                        Next
                    End If
                End If
            ' All three two-digit parts are checked for refunds, and three payout slots are
            ' searched.
            Case "7"
                '3連複
                If DBNull2Str(pHarai("TokubaraiFlag7")) = "1" Then
                    pKm.henkanFlg = 1
                    pKm.haraimodoshiUnit = 70
                Else
                    '返還フラグ
                    If DBNull2Str(pHarai("HenkanUma" & str2Int(Mid(pKm.kaime, 1, 2)).ToString())) = "1" _
                        OrElse DBNull2Str(pHarai("HenkanUma" & str2Int(Mid(pKm.kaime, 3, 2)).ToString())) = "1" _
                        OrElse DBNull2Str(pHarai("HenkanUma" & str2Int(Mid(pKm.kaime, 5, 2)).ToString())) = "1" Then
                        pKm.henkanFlg = 2
                        pKm.haraimodoshiUnit = 100
                    Else
                        For jj As Integer = 1 To 3
                            If pKm.kaime = DBNull2Str(pHarai("PaySanrenpukuKumi" & jj.ToString())) Then
                                pKm.haraimodoshiUnit = DBNull2Int(pHarai("PaySanrenpukuPay" & jj.ToString()))
                                Exit For
                            End If
                        Next
                    End If
                End If
            ' Uses the same three-part refund check as case 7, with six payout slots.
            Case "8"
                '3連単
                If DBNull2Str(pHarai("TokubaraiFlag8")) = "1" Then
                    pKm.henkanFlg = 1
                    pKm.haraimodoshiUnit = 70
                Else
                    '返還フラグ
                    If DBNull2Str(pHarai("HenkanUma" & str2Int(Mid(pKm.kaime, 1, 2)).ToString())) = "1" _
                        OrElse DBNull2Str(pHarai("HenkanUma" & str2Int(Mid(pKm.kaime, 3, 2)).ToString())) = "1" _
                        OrElse DBNull2Str(pHarai("HenkanUma" & str2Int(Mid(pKm.kaime, 5, 2)).ToString())) = "1" Then
                        pKm.henkanFlg = 2
                        pKm.haraimodoshiUnit = 100
                    Else
                        For jj As Integer = 1 To 6
                            If pKm.kaime = DBNull2Str(pHarai("PaySanrentanKumi" & jj.ToString())) Then
                                pKm.haraimodoshiUnit = DBNull2Int(pHarai("PaySanrentanPay" & jj.ToString()))
                                Exit For
                            End If
                        Next
                    End If
                End If
        End Select
    End Sub

    ''' <summary>
    ''' 購入している馬券の投資金額、払戻金額を取得する
    ''' </summary>
    ''' <param name="pKaisaibi"></param>
    ''' <param name="pKaijyoNo"></param>
    ''' <param name="pRaceNo"></param>
    Private Function GetKonyuRirekiShushi(ByVal pKaisaibi As String, ByVal pKaijyoNo As String, ByVal pRaceNo As String, ByRef pToshikin As Integer, ByRef pHaraimodoshi As Integer) As Boolean
        ' Totals are kept locally and copied to the ByRef outputs only on the success path, so a
        ' False return leaves pToshikin and pHaraimodoshi unchanged.
        Dim ToshiKin As Integer = 0
        Dim HaraimodoshiKin As Integer = 0

        '購入馬券あり？
        Using dt_konyu As DataTable = GetKonyuRireki(pKaisaibi, pKaijyoNo, pRaceNo)
            ' No purchase rows returns False at once, and no database connection is opened.
            If dt_konyu.Rows.Count = 0 Then Return False
            Using conSQLite As SQLiteConnection = GetConnectDB()
                Using sqliteCmd_harai As SQLiteCommand = conSQLite.CreateCommand()
                    ' Unlike GetKaime, this query binds the method's own arguments.
                    sqliteCmd_harai.CommandText = "SELECT * FROM HARAI WHERE Kaisaibi=@kaisaibi AND KaijyoNo=@kaijyoNo AND RaceNo=@raceNo"
                    sqliteCmd_harai.Parameters.AddWithValue("@kaisaibi", pKaisaibi)
                    sqliteCmd_harai.Parameters.AddWithValue("@kaijyoNo", pKaijyoNo)
                    sqliteCmd_harai.Parameters.AddWithValue("@raceNo", pRaceNo)
                    Using adapterHarai As New SQLiteDataAdapter(sqliteCmd_harai)
                        Using dt_harai As New DataTable
                            adapterHarai.Fill(dt_harai)
                            ' No Try block is present, so a database error or an OverflowException
                            ' from CInt or the sums propagates to the caller.
                            For Each dr_konyu As DataRow In dt_konyu.Rows
                                Dim kaimeData As KaimeStruct = New KaimeStruct
                                '馬券情報を取得
                                kaimeData.kachishiki = DBNull2Int(dr_konyu("Kachishiki"))
                                kaimeData.kaime = DBNull2Str(dr_konyu("Kaime"))
                                kaimeData.konyuKin = DBNull2Int(dr_konyu("KonyuKin"))
                                ' The struct is new for each row, so these resets make clear that
                                ' a purchase with no payout match contributes 0.
                                kaimeData.haraimodoshiUnit = 0
                                kaimeData.henkanFlg = 0
                                '払戻金額設定
                                If dt_harai.Rows.Count = 1 Then
                                    ' As in GetKaime, the payout lookup runs only with exactly one
                                    ' HARAI row. Otherwise every purchase adds its stake to the
                                    ' total but returns nothing.
                                    HaraiUnitSet(kaimeData, DBNull2Str(dr_konyu("Kachishiki")), dt_harai.Rows(0))
                                End If
                                ToshiKin += kaimeData.konyuKin
                                ' Each ticket's return is rounded by CInt before summing. KonyuKin
                                ' 110 at unit 150 adds 165, and a refunded ticket adds back its
                                ' full stake.
                                HaraimodoshiKin += CInt(kaimeData.haraimodoshiUnit * kaimeData.konyuKin / 100)
                            Next
                        End Using
                    End Using
                End Using
            End Using
        End Using

        ' Reached only after at least one purchase row was processed, so True always comes with
        ' freshly written totals.
        pToshikin = ToshiKin
        pHaraimodoshi = HaraimodoshiKin
        Return True

    End Function

End Class
