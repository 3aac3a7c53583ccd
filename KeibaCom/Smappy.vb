' Counts how many combinations a horse-racing bet covers and turns a list of bets into requests to
' a remote voting-QR service, whose pages are shown in embedded browser windows. GetTensu reads
' the bet type (kachishiki), the selection style (system) and up to three strings of "1"/"0"
' flags, one character per bracket or horse, and returns the combination count. GetQRCode first
' rejects type/style pairs it cannot encode. It then multiplies each unit amount by GetTensu's
' count, checks the amount limits and fetches session tokens with an empty POST. Finally it packs
' the bets in groups of _MaxBetMeisaiSu into form fields and posts each group from its own
' WebBrowser window. The bet array is 1-based: element 0 is never read, and UBound gives the bet
' count.
Imports OpenQA.Selenium
Imports OpenQA.Selenium.Chrome
Imports WebDriverManager
Imports WebDriverManager.DriverConfigs.Impl
Imports KaimeCom
Imports System.Drawing.Imaging
Imports System.IO
Imports System.Text
Imports KeibaCom.LinkData
Imports System.Text.RegularExpressions
Imports Kcommon

''' <summary>
''' An instance keeps only fixed limits, labels and helper objects set at construction. GetQRCode
''' and GetTensu read these fields but never change them, so one instance can serve repeated calls.
''' </summary>
Public Class Smappy
  '
  Dim _ConnectEnvKbn As Integer = 0
  Dim _ShoriDisplayKbn As Integer = 0
  '
  Dim _MaxBetMeisaiSu As Integer = 50
  ''' <summary>
  ''' Upper bound for a single bet's unit amount; GetQRCode rejects any bet above it. Divided by 100
  ''' it gives 9999, which still fits the four hex digits of the amount field ("270F").
  ''' </summary>
  Dim _MaxBetKingaku As Integer = 999900
  ''' <summary>
  ''' Upper bound for the sum of each bet's unit amount times its combination count. Exceeding it
  ''' aborts the run before any form is shown or any request is sent.
  ''' </summary>
  Dim _MaxBetTotalKingaku As Integer = 1000000
  '
  Dim _LoginReTryMaxCount As Integer = 3
  Dim _ReTryMaxCount As Integer = 20
  Dim _HalfAutoTitle As String = "半自動"

  ''' <summary>
  ''' Size shared by the placeholder form and by every result window.
  ''' </summary>
  Dim HEIGHT_FORM As Integer = 700
  Dim WIDTH_FORM As Integer = 1000
  '
  Dim MSG_LOGINERR1 As String = "お申込みを受け付けておりません。"
  Dim MSG_LOGINERR2 As String = "誠に申し訳ありません"
  Dim MSG_LOGINERR3 As String = "ただいまの時間帯は"
  Dim MSG_LOGINERR_MSG As String = "ただいまの時間帯は投票用QRの作成ができません"
  '
  Dim MESS_BUSY As String = "一定時間を過ぎてもサーバーからの" & vbCr & "応答がビジー状態のため処理を中断します。"
  '
  Dim BUSY_WAIT_TIME As Integer = 30
  Dim TypeChangeCom As New Kcommon.TypeChangeCom
  ''' <summary>
  ''' Turns a venue number and a bet-type code into readable names for the log lines in GetQRCode.
  ''' </summary>
  Dim KeibaInfo As New KeibaInfo

  Dim _CompanyKbn As Integer

  Sub New(ByVal pCompanyKbn As Integer)
    _CompanyKbn = pCompanyKbn
  End Sub

  ''' <summary>
  ''' Returns the number of combinations one bet covers, which GetQRCode multiplies by the unit
  ''' amount. In kaimeKumi1 to kaimeKumi3, character i is "1" when bracket or horse i is chosen in
  ''' that column. Positions 1-8 are read for bracket bets and 1-18 for horse bets. Mid returns an
  ''' empty string past the end, so shorter strings just count as unmarked. Any type/style pair not
  ''' handled below leaves the result at 0, which GetQRCode later rejects as a zero total.
  ''' </summary>
  Function GetTensu(ByRef pKaime As KaimeCom.KaimeStruct) As Integer
    ' The Sum counters count positions marked in the named columns, overlaps included. The Only
    ' counters split the same positions into disjoint groups by exactly which columns mark them,
    ' which the trio formula needs so that no horse is counted twice.
    Dim Sum1 As Integer = 0 '１列目の合計馬数
    Dim Sum2 As Integer = 0 '２列目の合計馬数
    Dim Sum3 As Integer = 0 '３列目の合計馬数
    Dim Sum12 As Integer = 0 '１、２列目の両方指定馬数
    Dim Sum23 As Integer = 0 '２、３列目の両方指定馬数
    Dim Sum13 As Integer = 0 '１、３列目の両方指定馬数
    Dim Sum123 As Integer = 0 '全列指定馬数
    Dim Only1 As Integer = 0 '１列目のみの指定馬数
    Dim Only2 As Integer = 0 '２列目のみの指定馬数
    Dim Only3 As Integer = 0 '３列目のみの指定馬数
    Dim Only12 As Integer = 0 '１、２列目のみの指定馬数
    Dim Only23 As Integer = 0 '２、３列目のみの指定馬数
    Dim Only13 As Integer = 0 '１、３列目のみの指定馬数
    Dim Only123 As Integer = 0 '全列のみの指定馬数
    ' a1s1 and a1s2 count brackets marked in the first and second columns, as2 counts brackets
    ' marked in both, and as1 counts brackets marked in all three; a1 is reused as a single-column
    ' count in the box and 流し branches.
    Dim a1s1 As Integer = 0
    Dim a1s2 As Integer = 0
    Dim as1 As Integer = 0
    Dim as2 As Integer = 0
    Dim a1 As Integer = 0
    Dim TotalSum As Integer = 0

    Select Case pKaime.kachishiki
      ' Win and place bets cover one runner each, so the count is 1 whatever the flag strings
      ' hold.
      Case 1, 2    '単勝、複勝
        TotalSum = 1
      Case 3      '枠連
        ' system 0 is one explicit combination, counted as 1.
        If pKaime.system = 0 Then
          TotalSum = 1
        ElseIf pKaime.system = 1 Then    'システム=フォーメーション
          Dim i As Integer
          ' Only the eight bracket positions are read here.
          For i = 1 To 8
            If Mid(pKaime.kaimeKumi1, i, 1) = "1" Then
              a1s1 = a1s1 + 1
            End If
            If Mid(pKaime.kaimeKumi2, i, 1) = "1" Then
              a1s2 = a1s2 + 1
            End If

            If Mid(pKaime.kaimeKumi1, i, 1) = "1" AndAlso Mid(pKaime.kaimeKumi2, i, 1) = "1" Then
              as2 = as2 + 1
            End If

            If Mid(pKaime.kaimeKumi1, i, 1) = "1" AndAlso Mid(pKaime.kaimeKumi2, i, 1) = "1" AndAlso Mid(pKaime.kaimeKumi3, i, 1) = "1" Then
              as1 = as1 + 1
            End If
          Next
          ' Pairs across the two columns, minus a horse paired with itself, minus duplicate
          ' unordered pairs, plus one same-bracket pair for each bracket marked in all three columns.
          ' Example: 2 and 3 marked with 1 shared gives 6-1-0+1 = 6.
          TotalSum = CInt((a1s1 * a1s2 - as2 - as2 * (as2 - 1) / 2) + as1)
        ElseIf pKaime.system = 2 Then    'システム=ボックス
          a1 = 0
          Dim i As Integer
          For i = 1 To 8
            If Mid(pKaime.kaimeKumi1, i, 1) = "1" Then
              a1 = a1 + 1
            End If
          Next
          ' A box of n brackets counts unordered pairs of different brackets, n(n-1)/2, so 4
          ' brackets give 6; same-bracket pairs are not added here, unlike in the formation
          ' branch. n(n-1) is always even, so CInt on the Double from / is exact.
          TotalSum = CInt(a1 * (a1 - 1) / 2)
        ElseIf pKaime.system = 3 Then    'システム=流し
          ' Bracket 流し counts only the partners marked in the third column, one combination each;
          ' the first column is not counted.
          a1 = 0
          Dim i As Integer
          For i = 1 To 8
            If Mid(pKaime.kaimeKumi3, i, 1) = "1" Then
              a1 = a1 + 1
            End If
          Next
          TotalSum = a1
        End If
      Case Else
        ' For the horse-based types, system 0 again means a single combination.
        If pKaime.system = 0 Then
          TotalSum = 1
        ElseIf pKaime.system = 1 Then    'システム=フォーメーション
          ' The default is written back into the caller's bet because pKaime is ByRef, so
          ' GetQRCode's log line afterwards shows eighteen zeros for kaimeKumi3.
          If pKaime.kaimeKumi3 = "" Then
            pKaime.kaimeKumi3 = "000000000000000000"
          End If
          Sum1 = 0
          Sum2 = 0
          Sum3 = 0
          Sum12 = 0
          Sum23 = 0
          Sum13 = 0
          Sum123 = 0
          Dim i As Integer
          For i = 1 To 18
            If Mid(pKaime.kaimeKumi1, i, 1) = "1" Then
              Sum1 = Sum1 + 1
            End If
            If Mid(pKaime.kaimeKumi2, i, 1) = "1" Then
              Sum2 = Sum2 + 1
            End If
            If Mid(pKaime.kaimeKumi3, i, 1) = "1" Then
              Sum3 = Sum3 + 1
            End If
            If Mid(pKaime.kaimeKumi2, i, 1) = "1" AndAlso Mid(pKaime.kaimeKumi3, i, 1) = "1" Then
              Sum23 = Sum23 + 1
            End If
            If Mid(pKaime.kaimeKumi1, i, 1) = "1" AndAlso Mid(pKaime.kaimeKumi3, i, 1) = "1" Then
              Sum13 = Sum13 + 1
            End If
            If Mid(pKaime.kaimeKumi1, i, 1) = "1" AndAlso Mid(pKaime.kaimeKumi2, i, 1) = "1" Then
              Sum12 = Sum12 + 1
            End If
            If Mid(pKaime.kaimeKumi1, i, 1) = "1" AndAlso Mid(pKaime.kaimeKumi2, i, 1) = "1" AndAlso Mid(pKaime.kaimeKumi3, i, 1) = "1" Then
              Sum123 = Sum123 + 1
            End If
          Next
          ' Inclusion-exclusion turns the overlapping counts into seven disjoint groups. Only1 is
          ' the horses marked in column 1 alone, Only12 those in columns 1 and 2 but not 3, and so
          ' on. Together the groups cover every marked horse exactly once.
          Only1 = Sum1 - Sum12 - Sum13 + Sum123
          Only2 = Sum2 - Sum12 - Sum23 + Sum123
          Only3 = Sum3 - Sum23 - Sum13 + Sum123
          Only12 = Sum12 - Sum123
          Only23 = Sum23 - Sum123
          Only13 = Sum13 - Sum123
          Only123 = Sum123
          If pKaime.kachishiki = 4 OrElse pKaime.kachishiki = 5 Then    '馬連、ワイド
            ' Ordered pairs across the two columns, minus each horse paired with itself (Sum12),
            ' minus the duplicate unordered pairs formed inside the overlap (Sum12 choose 2).
            ' Example: column 1 = {1,2} and column 2 = {1,2,3} give 2*3 - 2 - 1 = 3, which are the
            ' pairs 1-2, 1-3 and 2-3.
            TotalSum = CInt(Sum1 * Sum2 - Sum12 - Sum12 * (Sum12 - 1) / 2)
          ElseIf pKaime.kachishiki = 6 Then  '馬単
            ' Order matters for type 6, so only the same-horse pairs are removed: {1,2} against
            ' {1,2,3} gives 6 - 2 = 4.
            TotalSum = Sum1 * Sum2 - Sum12
          ElseIf pKaime.kachishiki = 7 Then    '3連複
            ' Counts unordered sets of three different horses that can take one horse per column.
            ' The terms sum over which disjoint groups the three horses come from, so each set is
            ' counted once even when a horse sits in several columns. Example: columns {1}, {2},
            ' {3,4} with no overlap leave Only1 = 1, Only2 = 1 and Only3 = 2. Only the first term
            ' is non-zero, giving 1*(1*2) = 2: the sets 1-2-3 and 1-2-4.
            TotalSum = CInt(Only1 * ((Only12 + Only2) * (Only23 + Only3 + Only13 + Only123) + Only23 * (Only3 + Only13) + Only123 * (Only23 + Only3 + Only13) + Only23 * (Only23 - 1) / 2 + Only123 * (Only123 - 1) / 2) _
                           + Only12 * (Only2 * (Only23 + Only3 + Only13 + Only123) + Only23 * (Only3 + Only13 + Only123) + Only123 * (Only3 + Only13) + Only23 * (Only23 - 1) / 2 + Only123 * (Only123 - 1) / 2) _
                           + Only12 * (Only12 - 1) / 2 * (Only23 + Only3 + Only13 + Only123) _
                           + Only13 * (Only2 * (Only23 + Only3 + Only123) + Only23 * (Only3 + Only123) + Only3 * (Only12 + Only123) + Only23 * (Only23 - 1) / 2 + Only123 * (Only123 - 1) / 2) _
                           + Only13 * (Only13 - 1) / 2 * (Only12 + Only2 + Only23 + Only123) _
                           + Only123 * (Only2 * (Only23 + Only3) + Only23 * Only3 + Only23 * (Only23 - 1) / 2) _
                           + Only123 * (Only123 - 1) / 2 * (Only2 + Only23 + Only3) _
                           + Only123 * (Only123 - 1) * (Only123 - 2) / 6)
          ElseIf pKaime.kachishiki = 8 Then   '3連単
            ' Ordered triples, minus those repeating a horse between two columns, plus twice the
            ' triples with one horse in all three positions, since the three subtractions removed
            ' those three times. With no overlap, 2, 3 and 4 horses give 24. With columns {1,2},
            ' {1,3}, {1,4}: 8 - (2+2+2) + 2 = 4, which are 1-3-4, 2-1-4, 2-3-1 and 2-3-4.
            TotalSum = Sum1 * Sum2 * Sum3 - (Sum3 * Sum12 + Sum2 * Sum13 + Sum1 * Sum23) + Sum123 * 2
          End If
        ElseIf pKaime.system = 2 Then    'システム=ボックス
          ' Box counts over n horses are n(n-1)/2 pairs, n(n-1) ordered pairs, n(n-1)(n-2)/6 trios
          ' and n(n-1)(n-2) ordered trios. With 5 horses these are 10, 20, 10 and 60. The products
          ' always divide evenly, so CInt loses nothing.
          a1 = 0
          Dim i As Integer
          For i = 1 To 18
            If Mid(pKaime.kaimeKumi1, i, 1) = "1" Then
              a1 = a1 + 1
            End If
          Next
          If pKaime.kachishiki = 4 OrElse pKaime.kachishiki = 5 Then    '馬連、ワイド
            TotalSum = CInt(a1 * (a1 - 1) / 2)
          ElseIf pKaime.kachishiki = 6 Then  '馬単
            TotalSum = a1 * (a1 - 1)
          ElseIf pKaime.kachishiki = 7 Then    '3連複
            TotalSum = CInt(a1 * (a1 - 1) * (a1 - 2) / 6)
          ElseIf pKaime.kachishiki = 8 Then   '3連単
            TotalSum = a1 * (a1 - 1) * (a1 - 2)
          End If
        ElseIf pKaime.system = 3 OrElse pKaime.system = 4 OrElse pKaime.system = 5 _
            OrElse pKaime.system = 6 OrElse pKaime.system = 7 OrElse pKaime.system = 8 Then    'システム=流し
          ' a1 is the number of partner horses in column 3. The branches below turn it into a
          ' count according to type and 流し variant (system 3 to 8). A pair with no matching branch
          ' keeps TotalSum at 0.
          a1 = 0
          Dim i As Integer
          For i = 1 To 18
            If Mid(pKaime.kaimeKumi3, i, 1) = "1" Then
              a1 = a1 + 1
            End If
          Next
          If pKaime.kachishiki = 6 AndAlso pKaime.system = 3 Then    '馬単
            ' multiFlg 1 doubles the count, so 5 partners give 5, or 10 with the flag.
            If pKaime.multiFlg = 1 Then
              TotalSum = a1 * 2
            Else
              TotalSum = a1
            End If
          ElseIf pKaime.kachishiki = 6 AndAlso pKaime.system = 4 Then    '馬単
            If pKaime.multiFlg = 1 Then
              TotalSum = a1 * 2
            Else
              TotalSum = a1
            End If
          ElseIf pKaime.kachishiki = 8 AndAlso (pKaime.system = 3 OrElse pKaime.system = 4 OrElse pKaime.system = 5) Then  '3連単
            ' Partners are taken two at a time in order, a1(a1-1), and the product is multiplied
            ' by 3 when multiFlg is 1. So 4 partners give 12, or 36 with the flag.
            TotalSum = a1 * (a1 - 1)
            If pKaime.multiFlg = 1 Then
              TotalSum = TotalSum * 3
            End If
          ElseIf pKaime.kachishiki = 8 AndAlso (pKaime.system = 6 OrElse pKaime.system = 7 OrElse pKaime.system = 8) Then  '3連単
            ' Each partner forms one combination, multiplied by 6 when multiFlg is 1. So 4
            ' partners give 4, or 24 with the flag.
            TotalSum = a1
            If pKaime.multiFlg = 1 Then
              TotalSum = TotalSum * 6
            End If
          ElseIf pKaime.kachishiki = 7 AndAlso pKaime.system = 3 Then    '3連複
            Dim ijiku As Integer = 0
            Dim ibk As Integer = 0
            ' a1 is reset because it already holds the plain column-3 count. For each axis marked
            ' in column 1, it now adds the column-3 partners other than that axis.
            a1 = 0
            For i = 1 To 18
              If Mid(pKaime.kaimeKumi1, i, 1) = "1" Then
                ijiku = ijiku + 1
                Dim ii As Integer
                For ii = 1 To 18
                  If i <> ii Then
                    If Mid(pKaime.kaimeKumi3, ii, 1) = "1" Then
                      a1 = a1 + 1
                    End If
                  End If
                Next
              End If
            Next
            ' The result is the pairs of partners, a1(a1-1)/2, and only when exactly one axis is
            ' marked. Zero or several axes give 0, which GetQRCode rejects. Example: axis 1 with
            ' partners 2 to 5 gives a1 = 4 and 6 combinations.
            If ijiku = 1 Then
              TotalSum = CInt(a1 * (a1 - 1) / 2)
            Else
              TotalSum = 0
            End If

          ElseIf pKaime.kachishiki = 7 AndAlso pKaime.system = 6 Then    '3連複
            ' Recounts column 3 and gives one combination per partner, so 7 partners give 7.
            a1 = 0
            For i = 1 To 18
              If Mid(pKaime.kaimeKumi3, i, 1) = "1" Then
                a1 = a1 + 1
              End If
            Next
            TotalSum = a1

          ElseIf (pKaime.kachishiki = 4 OrElse pKaime.kachishiki = 5) AndAlso pKaime.system = 3 Then    '馬連、ワイド
            ' Counts the column-3 partners other than the axis. With axis 3 and partners {3,5,8},
            ' the axis's own flag is skipped and the count is 2. The count is forced to 0 unless
            ' exactly one axis is marked.
            Dim ijiku As Integer = 0
            Dim ibk As Integer = 0
            TotalSum = 0
            For i = 1 To 18
              If Mid(pKaime.kaimeKumi1, i, 1) = "1" Then
                ijiku = ijiku + 1
                Dim ii As Integer
                For ii = 1 To 18
                  If i <> ii Then
                    If Mid(pKaime.kaimeKumi3, ii, 1) = "1" Then
                      TotalSum = TotalSum + 1
                    End If
                  End If
                Next
              End If
            Next
            If ijiku <> 1 Then
              TotalSum = 0
            End If
          End If
        End If
    End Select
    GetTensu = TotalSum
  End Function

  ''' <summary>
  ''' Runs in stages that must stay in this order: the type/style check, amounts from GetTensu with
  ''' the limit checks, the token fetch, then the batch encoding. Every amount check finishes before
  ''' any form or request is created, so a rejected list causes no network traffic. pKaime is
  ''' 1-based and ByRef, so konyuKinTotal, tohyoFlg and possibly kaimeKumi3 are written back to the
  ''' caller.
  ''' </summary>
  Sub GetQRCode(ByVal pAppName As String,
                ByVal pKaisaibi As String,
                ByVal pKaijyoNo As String,
                ByVal pRaceNo As String,
                ByVal pYobiCd As String,
                ByRef pKaime() As KaimeCom.KaimeStruct)

    Try
      Dim errMessage As String = ""

      ' A log writer named after the calling application. Each stage writes its progress and the
      ' reason for any rejection.
      Dim LogCom As New LogCom(pAppName)
      LogCom.LogFileWrite("開催日：" & pKaisaibi)
      LogCom.LogFileWrite("競馬場：" & pKaijyoNo & ":" & KeibaInfo.GetKaijyoName(pKaijyoNo))
      LogCom.LogFileWrite("レース：" & pRaceNo & "R")

      ' Compares two strings, so the order matches date order only when pKaisaibi is exactly eight
      ' digits in yyyyMMdd form; today's date still passes.
      If pKaisaibi < Now.ToString("yyyyMMdd") Then
        errMessage = "過去の開催日はＱＲコードを作成できません。"
        LogCom.LogFileWrite(errMessage)
        Throw New BetException("4", errMessage)
      End If
      '
      LogCom.LogFileWrite("買目のチェック開始")
      Dim kumi As Integer
      Dim total As Long
      ' Rejects type/style pairs the encoding loop cannot handle; the empty If branches list the
      ' accepted system values for each type. Type values outside 1 to 8 match no Case and pass
      ' this check.
      For kumi = 1 To UBound(pKaime)
        With pKaime(kumi)
          Select Case .kachishiki
            Case 1, 2    '単勝、複勝
              If .system = 0 Then
              Else
                errMessage = "買目の投票方式が対応していません。"
                Throw New BetException("4", "投票は以下の理由により失敗しました。" & vbCrLf & errMessage)
              End If
            Case 3   '枠連
              If .system = 0 Then
              ElseIf .system = 1 Then
              ElseIf .system = 2 Then
              ElseIf .system = 3 Then
              Else
                errMessage = "買目の投票方式が対応していません。"
                Throw New BetException("4", "投票は以下の理由により失敗しました。" & vbCrLf & errMessage)
              End If
            Case 4, 5  '馬連、ワイド
              If .system = 0 Then
              ElseIf .system = 1 Then
              ElseIf .system = 2 Then
              ElseIf .system = 3 Then
              Else
                errMessage = "買目の投票方式が対応していません。"
                Throw New BetException("4", "投票は以下の理由により失敗しました。" & vbCrLf & errMessage)
              End If
            Case 6   '馬単
              If .system = 0 Then
              ElseIf .system = 1 Then
              ElseIf .system = 2 Then
              ElseIf .system = 3 Then
              ElseIf .system = 4 Then
              Else
                errMessage = "買目の投票方式が対応していません。"
                Throw New BetException("4", "投票は以下の理由により失敗しました。" & vbCrLf & errMessage)
              End If
            Case 7   '３連複
              If .system = 0 Then
              ElseIf .system = 1 Then
              ElseIf .system = 2 Then
              ElseIf .system = 3 Then
              ElseIf .system = 6 Then
              Else
                errMessage = "買目の投票方式が対応していません。"
                Throw New BetException("4", "投票は以下の理由により失敗しました。" & vbCrLf & errMessage)
              End If
            Case 8   '３連単
              If .system = 0 Then
              ElseIf .system = 1 Then
              ElseIf .system = 2 Then
              ElseIf .system = 3 OrElse .system = 4 OrElse .system = 5 Then
              ElseIf .system = 6 OrElse .system = 7 OrElse .system = 8 Then
              Else
                errMessage = "買目の投票方式が対応していません。"
                Throw New BetException("4", "投票は以下の理由により失敗しました。" & vbCrLf & errMessage)
              End If
          End Select
        End With
      Next

      'チェック
      Dim TotalTensu As Integer = 0
      ' Each total is the unit amount times the combination count, so 200 on a 6-combination box
      ' gives 1200. GetTensu may also fill kaimeKumi3 here, before the log loop prints it.
      For kumi = 1 To UBound(pKaime)
        TotalTensu = Me.GetTensu(pKaime(kumi))
        pKaime(kumi).konyuKinTotal = pKaime(kumi).konyuKin * TotalTensu
      Next
      For kumi = 1 To UBound(pKaime)
        LogCom.LogFileWrite(kumi.ToString & ":勝式＝" & pKaime(kumi).kachishiki.ToString _
                            & ":" & KeibaInfo.GetKachishikiCompactMoji(pKaime(kumi).kachishiki) _
                            & "、システム＝" & pKaime(kumi).system.ToString _
                            & "、買目＝" & pKaime(kumi).kaime _
                            & "、買目組１＝" & pKaime(kumi).kaimeKumi1 _
                            & "、買目組２＝" & pKaime(kumi).kaimeKumi2 _
                            & "、買目組３＝" & pKaime(kumi).kaimeKumi3 _
                            & "、金額＝" & pKaime(kumi).konyuKin _
                            & "、金額合計＝" & pKaime(kumi).konyuKinTotal _
                            )
      Next
      total = 0
      ' Per-bet checks run in this order: a zero unit amount, then a zero total (which also
      ' catches any pair GetTensu leaves at 0), then a unit amount above _MaxBetKingaku. The first
      ' failing bet stops the run.
      For kumi = 1 To UBound(pKaime)
        If pKaime(kumi).konyuKin = 0 Then
          errMessage = "買目の中に０円の買目があります。"
          LogCom.LogFileWrite(errMessage)
          Throw New BetException("4", errMessage)
        End If
        If pKaime(kumi).konyuKinTotal = 0 Then
          errMessage = "買目の中に合計金額０円の買目があります。"
          LogCom.LogFileWrite(errMessage)
          Throw New BetException("4", errMessage)
        End If
        If pKaime(kumi).konyuKin > _MaxBetKingaku Then
          errMessage = "買目の中に" & _MaxBetKingaku.ToString & "円より金額が大きい買目があります。"
          LogCom.LogFileWrite(errMessage)
          Throw New BetException("4", errMessage)
        End If
        total = total + pKaime(kumi).konyuKinTotal
      Next
      ' Compared only after every bet passes; a sum exactly equal to _MaxBetTotalKingaku is
      ' allowed.
      If total > Me._MaxBetTotalKingaku Then
        errMessage = "合計金額が" & _MaxBetTotalKingaku & "円を超えています。"
        LogCom.LogFileWrite(errMessage)
        Throw New BetException("4", errMessage)
      End If

      LogCom.LogFileWrite("買目のチェック終了")

      ' A borderless form without a taskbar entry, shown centred while the requests run. Being in
      ' a Using block, it is disposed when control leaves the block, normally or through an
      ' exception.
      Using dummyForm As New Form
        dummyForm.StartPosition = FormStartPosition.CenterScreen
        dummyForm.Height = Me.HEIGHT_FORM
        dummyForm.Width = Me.WIDTH_FORM
        dummyForm.FormBorderStyle = System.Windows.Forms.FormBorderStyle.None
        dummyForm.MaximizeBox = False
        dummyForm.BackgroundImage = Nothing
        dummyForm.BackgroundImageLayout = ImageLayout.None
        dummyForm.ShowIcon = False
        dummyForm.MinimizeBox = False
        dummyForm.ShowInTaskbar = False
        dummyForm.Show()


        Dim kaimeList As String
        Dim kaimepara As String
        Dim tensu As Integer

        Dim list1tousu(18) As String
        Dim list2tousu(18) As String
        Dim list3tousu(18) As String
        ' With a 1-based array, UBound 0 means the list holds no bets.
        If UBound(pKaime) = 0 Then
          Throw New Exception("購入する買目がありません。")
        End If
        ' selecttensu is Long because the parsed 14-digit hex values do not fit in an Integer.
        Dim selecttensu As Long
        Dim myKeta As Integer
        Dim NowDate As String = Now.ToString("yyyyMMddHHmmss")

        ' Three lookup tables, one per column, indexed by bracket or horse number 1 to 18. Each
        ' entry is parsed as hexadecimal and added into a bet's selection value, so choices in
        ' columns 1, 2 and 3 draw on separate tables. Index 0 is never set.
        list1tousu(1) = "80000000000000"
        list1tousu(2) = "40000000000000"
        list1tousu(3) = "20000000000000"
        list1tousu(4) = "10000000000000"
        list1tousu(5) = "8000000000000"
        list1tousu(6) = "4000000000000"
        list1tousu(7) = "2000000000000"
        list1tousu(8) = "1000000000000"
        list1tousu(9) = "800000000000"
        list1tousu(10) = "400000000000"
        list1tousu(11) = "200000000000"
        list1tousu(12) = "100000000000"
        list1tousu(13) = "80000000000"
        list1tousu(14) = "40000000000"
        list1tousu(15) = "20000000000"
        list1tousu(16) = "10000000000"
        list1tousu(17) = "8000000000"
        list1tousu(18) = "4000000000"

        list2tousu(1) = "2000000000"
        list2tousu(2) = "1000000000"
        list2tousu(3) = "800000000"
        list2tousu(4) = "400000000"
        list2tousu(5) = "200000000"
        list2tousu(6) = "100000000"
        list2tousu(7) = "80000000"
        list2tousu(8) = "40000000"
        list2tousu(9) = "20000000"
        list2tousu(10) = "10000000"
        list2tousu(11) = "8000000"
        list2tousu(12) = "4000000"
        list2tousu(13) = "2000000"
        list2tousu(14) = "1000000"
        list2tousu(15) = "800000"
        list2tousu(16) = "400000"
        list2tousu(17) = "200000"
        list2tousu(18) = "100000"

        list3tousu(1) = "80000"
        list3tousu(2) = "40000"
        list3tousu(3) = "20000"
        list3tousu(4) = "10000"
        list3tousu(5) = "8000"
        list3tousu(6) = "4000"
        list3tousu(7) = "2000"
        list3tousu(8) = "1000"
        list3tousu(9) = "800"
        list3tousu(10) = "400"
        list3tousu(11) = "200"
        list3tousu(12) = "100"
        list3tousu(13) = "80"
        list3tousu(14) = "40"
        list3tousu(15) = "20"
        list3tousu(16) = "10"
        list3tousu(17) = "8"
        list3tousu(18) = "4"

        Dim i As Integer
        ' Clears tohyoFlg on every bet in the caller's array before any request.
        For i = 1 To UBound(pKaime)
          pKaime(i).tohyoFlg = 0
        Next

        Dim uh As String = ""
        Dim qrcodeid As String = ""
        Dim g As String = ""
        Dim u As String = ""
        Dim acst As String = ""
        Dim resHtml As String = ""
        Dim sendData As String = ""
        ' sendData is empty, so the first POST has no body (ContentLength 0). It only fetches the
        ' starting page and its hidden session fields.
        Dim byteSource As Byte() = System.Text.Encoding.GetEncoding("UTF-8").GetBytes(sendData)
        'リクエスト先のURL
        Dim url As String
        'QRコードを作成
        url = "https://qrcode.jra.go.jp/index.cgi"
        'WebRequestの作成
        Dim objReq As Net.HttpWebRequest = System.Net.WebRequest.Create(url)
        'メソッドに POST を指定
        objReq.Method = "POST"
        ' Proxy set to Nothing sends the request without a proxy. The no-cache headers ask for a
        ' fresh page so the hidden tokens are current. The timeout is 10 seconds.
        objReq.Proxy = Nothing
        objReq.Headers.Add("Cache-Control", "no-cache,no-store")
        objReq.Headers.Add("Pragma", "no-cache")
        'タイムアウト時間
        objReq.Timeout = 10000
        objReq.ContentType = "text/html; charset=euc-jp"
        'POST時の送信バイト数を設定する
        objReq.ContentLength = byteSource.Length
        'データをPOST送信するためのStreamを取得する
        Dim objStream As IO.Stream = objReq.GetRequestStream()
        objStream.Write(byteSource, 0, byteSource.Length)
        '送信に使用したストリームを閉じる
        objStream.Close()
        'サーバーからの応答を受信するためのWebResponseを取得
        Using objRes As Net.HttpWebResponse = CType(objReq.GetResponse(), Net.HttpWebResponse)
          ' HttpWebRequest.GetResponse throws a WebException for status codes of 400 and above.
          ' The Case Else branch therefore sees only other statuses besides 200, and both paths
          ' end the run.
          Select Case objRes.StatusCode
            Case System.Net.HttpStatusCode.OK
              '応答データを受信するためのStreamを取得
              Using objStm As IO.Stream = objRes.GetResponseStream()
                '応答データを受信するためのStreamReaderを作成
                Using objSR As New IO.StreamReader(objStm, System.Text.Encoding.GetEncoding("euc-jp"))

                  '内容をすべて読み込む
                  resHtml = objSR.ReadToEnd()
                  If InStr(1, resHtml, MSG_LOGINERR1, vbTextCompare) > 0 _
                  OrElse InStr(1, resHtml, MSG_LOGINERR2, vbTextCompare) > 0 _
                  OrElse InStr(1, resHtml, MSG_LOGINERR3, vbTextCompare) > 0 Then
                    Throw New BetException("4", MSG_LOGINERR_MSG)
                  End If

                  ' Matches hidden inputs written exactly as NAME=name VALUE="value", with the
                  ' unquoted name first and case ignored. Inputs with another attribute order or
                  ' other quoting are not picked up. When a name repeats, the last match wins.
                  Dim pattern As String = "<INPUT TYPE=HIDDEN NAME=(?<paraName>.*?) VALUE=\x22(?<paraValue>.*?)\x22>"
                  Dim r As Regex = New Regex(pattern,
                                             RegexOptions.IgnoreCase)
                  Dim m As Match = r.Match(resHtml)
                  While m.Success
                    If m.Groups.Item("paraName").Value = "uh" Then
                      uh = m.Groups.Item("paraValue").Value
                    ElseIf m.Groups.Item("paraName").Value = "qrcodeid" Then
                      qrcodeid = m.Groups.Item("paraValue").Value
                    ElseIf m.Groups.Item("paraName").Value = "g" Then
                      g = m.Groups.Item("paraValue").Value
                    ElseIf m.Groups.Item("paraName").Value = "u" Then
                      u = m.Groups.Item("paraValue").Value
                    ElseIf m.Groups.Item("paraName").Value = "acst" Then
                      acst = m.Groups.Item("paraValue").Value
                    End If
                    m = m.NextMatch()
                  End While
                End Using
              End Using
            Case Else
              errMessage = "エラー発生(1):200以外のステータスが返りました"
              LogCom.LogFileWrite(errMessage)
              Throw New BetException("4", errMessage)
          End Select
        End Using
        objReq.Abort()

        ' uh is the only token required; qrcodeid, u and acst may stay empty and are still sent.
        If uh = "" Then
          errMessage = "uhの取得に失敗しました。"
          LogCom.LogFileWrite(errMessage)
          Throw New BetException("4", errMessage)
        End If

        ' starti points at the last bet consumed and carries across batches; loop2 is the 1-based
        ' batch number. Each pass rebuilds kaimeList for slots 1 to _MaxBetMeisaiSu.
        Dim starti As Integer = 0
        Dim loop2 As Integer = 0
        Do
          loop2 = loop2 + 1
          tensu = 0
          kaimeList = ""
          For myKeta = 1 To Me._MaxBetMeisaiSu
            starti = starti + 1
            ' Slots past the last bet, or holding a bet without an amount, are sent as "NN=0".
            If starti <= UBound(pKaime) Then
              ' Single bets are tested on the unit amount and the other styles on the multiplied
              ' total.
              If (pKaime(starti).system = 0 AndAlso pKaime(starti).konyuKin <> 0) _
                OrElse (pKaime(starti).system <> 0 AndAlso pKaime(starti).konyuKinTotal <> 0) Then
                ' The selection value is rebuilt from zero for every bet.
                selecttensu = 0
                Select Case pKaime(starti).kachishiki
                  Case 1, 2    '単勝、複勝
                    If pKaime(starti).system = 0 Then
                      selecttensu = selecttensu + Long.Parse(list1tousu(CInt(pKaime(starti).kaime)), System.Globalization.NumberStyles.HexNumber)
                    Else
                      errMessage = "買目の投票方式が対応していません。"
                      ' In a later batch, the message states how many bets earlier batches already
                      ' covered; in batch 2 of a 120-bet list it reads 50 of 120.
                      If loop2 >= 2 Then
                        Throw New BetException("9", ((loop2 - 1) * Me._MaxBetMeisaiSu) & "件/" & UBound(pKaime) & "件の投票は完了しましたが、残りの投票は以下の理由により途中で失敗しました。" & vbCrLf & errMessage)
                      Else
                        Throw New BetException("4", errMessage)
                      End If
                    End If
                  Case 3   '枠連
                    If pKaime(starti).system = 0 Then
                      ' A single bracket bet keeps two one-digit bracket numbers in kaime, so "36"
                      ' adds list1tousu(3) and list2tousu(6).
                      selecttensu = Long.Parse(list1tousu(CInt(Mid(pKaime(starti).kaime, 1, 1))), System.Globalization.NumberStyles.HexNumber) _
                                   + Long.Parse(list2tousu(CInt(Mid(pKaime(starti).kaime, 2, 1))), System.Globalization.NumberStyles.HexNumber)
                    ElseIf pKaime(starti).system = 1 Then
                      'システム=フォーメーション
                      For i = 1 To 8
                        ' The formation adds the column-1 and column-2 choices from their tables.
                        ' It adds column-3 entries only for brackets marked in all three columns,
                        ' the same condition that gives as1 in GetTensu.
                        If (Mid(pKaime(starti).kaimeKumi1, i, 1) = "1") Then
                          selecttensu = selecttensu + Long.Parse(list1tousu(i), System.Globalization.NumberStyles.HexNumber)
                        End If
                      Next
                      For i = 1 To 8
                        If (Mid(pKaime(starti).kaimeKumi2, i, 1) = "1") Then
                          selecttensu = selecttensu + Long.Parse(list2tousu(i), System.Globalization.NumberStyles.HexNumber)
                        End If
                      Next
                      For i = 1 To 8
                        If (Mid(pKaime(starti).kaimeKumi1, i, 1) = "1" _
                            AndAlso Mid(pKaime(starti).kaimeKumi2, i, 1) = "1" _
                            AndAlso Mid(pKaime(starti).kaimeKumi3, i, 1) = "1") Then
                          selecttensu = selecttensu + Long.Parse(list3tousu(i), System.Globalization.NumberStyles.HexNumber)
                        End If
                      Next
                    ElseIf pKaime(starti).system = 2 Then
                      'システム=ボックス
                      For i = 1 To 8
                        ' A box sends only the column-1 set.
                        If (Mid(pKaime(starti).kaimeKumi1, i, 1) = "1") Then
                          selecttensu = selecttensu + Long.Parse(list1tousu(i), System.Globalization.NumberStyles.HexNumber)
                        End If
                      Next
                    ElseIf pKaime(starti).system = 3 Then
                      'システム=流し
                      For i = 1 To 8
                        ' Bracket 流し sends the axis from column 1 and the partners from column 3.
                        If (Mid(pKaime(starti).kaimeKumi1, i, 1) = "1") Then
                          selecttensu = selecttensu + Long.Parse(list1tousu(i), System.Globalization.NumberStyles.HexNumber)
                        End If
                      Next
                      For i = 1 To 8
                        If (Mid(pKaime(starti).kaimeKumi3, i, 1) = "1") Then
                          selecttensu = selecttensu + Long.Parse(list3tousu(i), System.Globalization.NumberStyles.HexNumber)
                        End If
                      Next
                    End If
                  Case 4, 5, 6   '馬連、ワイド、馬単
                    If pKaime(starti).system = 0 Then
                      ' A single horse bet keeps two digits per horse in kaime, so "0307" adds
                      ' list1tousu(3) and list2tousu(7).
                      selecttensu = Long.Parse(list1tousu(CInt(Mid(pKaime(starti).kaime, 1, 2))), System.Globalization.NumberStyles.HexNumber) _
                                   + Long.Parse(list2tousu(CInt(Mid(pKaime(starti).kaime, 3, 2))), System.Globalization.NumberStyles.HexNumber)

                    ElseIf pKaime(starti).system = 1 Then
                      'システム=フォーメーション
                      For i = 1 To 18
                        ' For pair types, the formation sends columns 1 and 2 only; column 3 plays
                        ' no part.
                        If (Mid(pKaime(starti).kaimeKumi1, i, 1) = "1") Then
                          selecttensu = selecttensu + Long.Parse(list1tousu(i), System.Globalization.NumberStyles.HexNumber)
                        End If
                      Next
                      For i = 1 To 18
                        If (Mid(pKaime(starti).kaimeKumi2, i, 1) = "1") Then
                          selecttensu = selecttensu + Long.Parse(list2tousu(i), System.Globalization.NumberStyles.HexNumber)
                        End If
                      Next
                    ElseIf pKaime(starti).system = 2 Then
                      'システム=ボックス
                      For i = 1 To 18
                        If (Mid(pKaime(starti).kaimeKumi1, i, 1) = "1") Then
                          selecttensu = selecttensu + Long.Parse(list1tousu(i), System.Globalization.NumberStyles.HexNumber)
                        End If
                      Next
                    ElseIf pKaime(starti).system = 3 Then
                      'システム=流し
                      For i = 1 To 18
                        If (Mid(pKaime(starti).kaimeKumi1, i, 1) = "1") Then
                          selecttensu = selecttensu + Long.Parse(list1tousu(i), System.Globalization.NumberStyles.HexNumber)
                        End If
                      Next
                      For i = 1 To 18
                        If (Mid(pKaime(starti).kaimeKumi3, i, 1) = "1") Then
                          selecttensu = selecttensu + Long.Parse(list3tousu(i), System.Globalization.NumberStyles.HexNumber)
                        End If
                      Next
                      ' For type 6 流し, multiFlg 1 adds 1 to the value; this is the same flag
                      ' GetTensu uses to double the count.
                      If pKaime(starti).kachishiki = 6 AndAlso pKaime(starti).multiFlg = 1 Then
                        selecttensu = selecttensu + 1
                      End If
                    ElseIf pKaime(starti).kachishiki = 6 AndAlso pKaime(starti).system = 4 Then
                      'システム=流し
                      For i = 1 To 18
                        ' Type 6 system 4 is encoded like system 3: axis from column 1, partners
                        ' from column 3, plus 1 for multiFlg.
                        If (Mid(pKaime(starti).kaimeKumi1, i, 1) = "1") Then
                          selecttensu = selecttensu + Long.Parse(list1tousu(i), System.Globalization.NumberStyles.HexNumber)
                        End If
                      Next
                      For i = 1 To 18
                        If (Mid(pKaime(starti).kaimeKumi3, i, 1) = "1") Then
                          selecttensu = selecttensu + Long.Parse(list3tousu(i), System.Globalization.NumberStyles.HexNumber)
                        End If
                      Next
                      If pKaime(starti).multiFlg = 1 Then
                        selecttensu = selecttensu + 1
                      End If
                    End If
                  Case 7     '３連複
                    If pKaime(starti).system = 0 Then
                      ' A single trio keeps six digits in kaime, two per horse, each looked up in
                      ' its own column table; "010509" uses entries 1, 5 and 9.
                      selecttensu = Long.Parse(list1tousu(CInt(Mid(pKaime(starti).kaime, 1, 2))), System.Globalization.NumberStyles.HexNumber) _
                                   + Long.Parse(list2tousu(CInt(Mid(pKaime(starti).kaime, 3, 2))), System.Globalization.NumberStyles.HexNumber) _
                                   + Long.Parse(list3tousu(CInt(Mid(pKaime(starti).kaime, 5, 2))), System.Globalization.NumberStyles.HexNumber)

                    ElseIf pKaime(starti).system = 1 Then
                      'システム=フォーメーション
                      For i = 1 To 18
                        If (Mid(pKaime(starti).kaimeKumi1, i, 1) = "1") Then
                          selecttensu = selecttensu + Long.Parse(list1tousu(i), System.Globalization.NumberStyles.HexNumber)
                        End If
                      Next
                      For i = 1 To 18
                        If (Mid(pKaime(starti).kaimeKumi2, i, 1) = "1") Then
                          selecttensu = selecttensu + Long.Parse(list2tousu(i), System.Globalization.NumberStyles.HexNumber)
                        End If
                      Next
                      For i = 1 To 18
                        If (Mid(pKaime(starti).kaimeKumi3, i, 1) = "1") Then
                          selecttensu = selecttensu + Long.Parse(list3tousu(i), System.Globalization.NumberStyles.HexNumber)
                        End If
                      Next
                    ElseIf pKaime(starti).system = 2 Then
                      'システム=ボックス
                      For i = 1 To 18
                        If (Mid(pKaime(starti).kaimeKumi1, i, 1) = "1") Then
                          selecttensu = selecttensu + Long.Parse(list1tousu(i), System.Globalization.NumberStyles.HexNumber)
                        End If
                      Next
                    ElseIf pKaime(starti).system = 3 Then
                      'システム=流し
                      For i = 1 To 18
                        If (Mid(pKaime(starti).kaimeKumi1, i, 1) = "1") Then
                          selecttensu = selecttensu + Long.Parse(list1tousu(i), System.Globalization.NumberStyles.HexNumber)
                        End If
                      Next
                      For i = 1 To 18
                        If (Mid(pKaime(starti).kaimeKumi3, i, 1) = "1") Then
                          selecttensu = selecttensu + Long.Parse(list3tousu(i), System.Globalization.NumberStyles.HexNumber)
                        End If
                      Next
                    ElseIf pKaime(starti).system = 6 Then
                      'システム=流し
                      For i = 1 To 18
                        ' system 6 sends all three columns, in the same way as a formation.
                        If (Mid(pKaime(starti).kaimeKumi1, i, 1) = "1") Then
                          selecttensu = selecttensu + Long.Parse(list1tousu(i), System.Globalization.NumberStyles.HexNumber)
                        End If
                      Next
                      For i = 1 To 18
                        If (Mid(pKaime(starti).kaimeKumi2, i, 1) = "1") Then
                          selecttensu = selecttensu + Long.Parse(list2tousu(i), System.Globalization.NumberStyles.HexNumber)
                        End If
                      Next
                      For i = 1 To 18
                        If (Mid(pKaime(starti).kaimeKumi3, i, 1) = "1") Then
                          selecttensu = selecttensu + Long.Parse(list3tousu(i), System.Globalization.NumberStyles.HexNumber)
                        End If
                      Next
                    End If
                  Case 8     '３連単
                    If pKaime(starti).system = 0 Then
                      selecttensu = Long.Parse(list1tousu(CInt(Mid(pKaime(starti).kaime, 1, 2))), System.Globalization.NumberStyles.HexNumber) _
                                   + Long.Parse(list2tousu(CInt(Mid(pKaime(starti).kaime, 3, 2))), System.Globalization.NumberStyles.HexNumber) _
                                   + Long.Parse(list3tousu(CInt(Mid(pKaime(starti).kaime, 5, 2))), System.Globalization.NumberStyles.HexNumber)

                    ElseIf pKaime(starti).system = 1 Then
                      'システム=フォーメーション
                      For i = 1 To 18
                        If (Mid(pKaime(starti).kaimeKumi1, i, 1) = "1") Then
                          selecttensu = selecttensu + Long.Parse(list1tousu(i), System.Globalization.NumberStyles.HexNumber)
                        End If
                      Next
                      For i = 1 To 18
                        If (Mid(pKaime(starti).kaimeKumi2, i, 1) = "1") Then
                          selecttensu = selecttensu + Long.Parse(list2tousu(i), System.Globalization.NumberStyles.HexNumber)
                        End If
                      Next
                      For i = 1 To 18
                        If (Mid(pKaime(starti).kaimeKumi3, i, 1) = "1") Then
                          selecttensu = selecttensu + Long.Parse(list3tousu(i), System.Globalization.NumberStyles.HexNumber)
                        End If
                      Next
                    ElseIf pKaime(starti).system = 2 Then
                      'システム=ボックス
                      For i = 1 To 18
                        If (Mid(pKaime(starti).kaimeKumi1, i, 1) = "1") Then
                          selecttensu = selecttensu + Long.Parse(list1tousu(i), System.Globalization.NumberStyles.HexNumber)
                        End If
                      Next
                    ElseIf pKaime(starti).system = 3 OrElse pKaime(starti).system = 4 OrElse pKaime(starti).system = 5 Then
                      'システム=流し
                      For i = 1 To 18
                        ' Systems 3 to 5 all encode the axis from column 1 and the partners from
                        ' column 3, with 1 added for multiFlg. They differ only in the system
                        ' digit written into the slot string.
                        If (Mid(pKaime(starti).kaimeKumi1, i, 1) = "1") Then
                          selecttensu = selecttensu + Long.Parse(list1tousu(i), System.Globalization.NumberStyles.HexNumber)
                        End If
                      Next
                      For i = 1 To 18
                        If (Mid(pKaime(starti).kaimeKumi3, i, 1) = "1") Then
                          selecttensu = selecttensu + Long.Parse(list3tousu(i), System.Globalization.NumberStyles.HexNumber)
                        End If
                      Next
                      If pKaime(starti).multiFlg = 1 Then
                        selecttensu = selecttensu + 1
                      End If
                    ElseIf pKaime(starti).system = 6 OrElse pKaime(starti).system = 7 OrElse pKaime(starti).system = 8 Then
                      'システム=流し
                      For i = 1 To 18
                        ' Systems 6 to 8 send all three columns, plus 1 for multiFlg.
                        If (Mid(pKaime(starti).kaimeKumi1, i, 1) = "1") Then
                          selecttensu = selecttensu + Long.Parse(list1tousu(i), System.Globalization.NumberStyles.HexNumber)
                        End If
                      Next
                      For i = 1 To 18
                        If (Mid(pKaime(starti).kaimeKumi2, i, 1) = "1") Then
                          selecttensu = selecttensu + Long.Parse(list2tousu(i), System.Globalization.NumberStyles.HexNumber)
                        End If
                      Next
                      For i = 1 To 18
                        If (Mid(pKaime(starti).kaimeKumi3, i, 1) = "1") Then
                          selecttensu = selecttensu + Long.Parse(list3tousu(i), System.Globalization.NumberStyles.HexNumber)
                        End If
                      Next
                      If pKaime(starti).multiFlg = 1 Then
                        selecttensu = selecttensu + 1
                      End If
                    End If
                End Select
                ' Slot string layout: two-digit slot number, "=10", the slot number minus one in
                ' two digits, then venue and race in hex (one digit each up to 15, so race 12
                ' gives "C"). Next come the Weekday of the meeting date (1 for Sunday to 7 for
                ' Saturday), the system and type digits, the selection value as 14 hex digits, and
                ' the unit amount in hundreds as 4 hex digits: 1000 gives 10, written "000A".
                ' pKaisaibi is rebuilt as yyyy/MM/dd before the Date conversion.
                kaimepara = myKeta.ToString.PadLeft(2, "0"c) & "=10" & (myKeta - 1).ToString.PadLeft(2, "0"c) _
                          & Hex(CShort(pKaijyoNo)) & Hex(CShort(pRaceNo)) & Weekday(CType(Mid(pKaisaibi, 1, 4) & "/" & Mid(pKaisaibi, 5, 2) & "/" & Mid(pKaisaibi, 7, 2), Date)) _
                          & pKaime(starti).system.ToString _
                          & pKaime(starti).kachishiki.ToString _
                          & Hex(selecttensu).ToString.PadLeft(14, "0"c) _
                          & Right("0000" & Hex(pKaime(starti).konyuKin / 100), 4)
                tensu = tensu + pKaime(starti).konyuKinTotal
              Else
                kaimepara = myKeta.ToString.PadLeft(2, "0"c) & "=0"
              End If
            Else
              '
              kaimepara = myKeta.ToString.PadLeft(2, "0"c) & "=0"
              '
            End If
            ' Each slot starts with "&", so kaimeList can be appended directly after the token
            ' fields.
            kaimeList = kaimeList & "&" & kaimepara
          Next

          '
          'HTMLタグの出力
          Try
            Dim pcode As String
            pcode = ""
            ' The body starts with the tokens from the first page, with g sent as the fixed "982"
            ' written here, followed by every slot of this batch.
            pcode = ("uh=" & uh _
                        & "&qrcodeid=" & qrcodeid _
                        & "&g=" & "982" _
                        & "&u=" & u _
                        & "&acst=" & acst _
                        & kaimeList)
            'リクエスト先のURL
            Dim url2 As String
            'QRコードを作成
            Dim byteSource2 As Byte() = System.Text.Encoding.GetEncoding("euc-jp").GetBytes(pcode)
            url2 = "https://qrcode.jra.go.jp/pw_983_i.cgi"
            ' A new window is created for every batch. It does not belong to the placeholder form,
            ' so each batch's page stays on screen after the Using block disposes the placeholder.
            Dim newForm As New System.Windows.Forms.Form
            newForm.StartPosition = FormStartPosition.CenterScreen
            newForm.Text = "スマッピー"
            newForm.ShowIcon = False
            newForm.Height = HEIGHT_FORM
            newForm.Width = WIDTH_FORM
            newForm.FormBorderStyle = System.Windows.Forms.FormBorderStyle.Fixed3D
            newForm.MaximizeBox = False
            dummyForm.ShowIcon = True
            dummyForm.MinimizeBox = True
            dummyForm.ShowInTaskbar = True
            newForm.Show()
            Dim wb As New WebBrowser()
            newForm.Controls.Add(wb)
            wb.ScriptErrorsSuppressed = True
            ' Script errors are suppressed so no dialogs interrupt. Navigate with post data sends
            ' a POST of the EUC-JP body and returns at once, so the loop moves to the next batch
            ' without waiting for the page.
            wb.Dock = DockStyle.Fill
            'Navigateメソッドでページ遷移
            wb.Navigate(url2, "_self", byteSource2, "Content-type: text/html; charset=euc-jp" & vbLf & vbCr)
          Catch ex As Exception
            Throw
          End Try

          ' Stops once loop2 full batches cover every bet: 120 bets need 3 passes, because 120 is
          ' above 100 but not above 150.
          If UBound(pKaime) <= _MaxBetMeisaiSu * loop2 Then
            Exit Do
          End If
        Loop

      End Using

    Catch ex As Exception
      ' ExceptionProcess receives every failure along with the class and method names. Throw then
      ' rethrows the same exception, keeping its stack trace and any BetException code for the
      ' caller.
      ExceptionProcess(ex, "Smappy", "GetQRCode")
      Throw
    End Try
  End Sub

  ''' <summary>
  ''' Waits pMiriByo milliseconds by polling the clock and calling DoEvents, so window messages keep
  ''' being handled during the wait. The loop keeps a CPU core busy until the deadline passes.
  ''' </summary>
  Private Sub TimeWaitShori(ByVal pMiriByo As Integer)
    Dim limitTime As DateTime = Now.AddMilliseconds(pMiriByo)
    While True
      System.Windows.Forms.Application.DoEvents()
      If Now > limitTime Then
        Exit While
      End If
    End While
  End Sub

End Class
