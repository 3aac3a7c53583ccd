''' <summary>
''' Converts the codes found in horse-racing data into Japanese display labels, colour pairs,
''' derived codes and a few fixed limits. Each method works only on its own arguments. The only
''' shared state is three private limit fields, and no method changes them. Most lookups start from
''' an empty result and fill it from a Select Case, so a code that matches nothing usually gives an
''' empty string, zero or empty colours rather than an error. Many tables come in full and shortened
''' pairs over the same codes. GetYobiCd produces the codes that GetYobiName and GetYobiName2 read.
''' GetKaijyoName and GetKaijyoNameNo map in opposite directions over the same ten entries, as do
''' GetKachishikiMoji and GetKachishikiNo.
''' </summary>
Public Class KeibaInfo
    '  競馬特有の情報を提供するためのクラス
    Private _MaxKyosoSu As Integer = 18
    ''' <summary>
    ''' Upper bound for GetKaijyoNo. Raising or lowering it changes which numbers get a padded code,
    ''' but GetKaijyoName and GetKaijyoNameNo keep their own fixed ten-entry tables and will not
    ''' follow the change.
    ''' </summary>
    Private _MaxKaijyoSu As Integer = 10
    ''' <summary>
    ''' Read only through GetMaxRaceSu; no other member of the class uses it.
    ''' </summary>
    Private _MaxRaceSu As Integer = 12


    ''' <summary>
    ''' Carries a background and a foreground colour together so each colour lookup can return both
    ''' in one value. Because it is a structure, a result set to Nothing holds two Color.Empty
    ''' values rather than a null reference.
    ''' </summary>
    Public Structure ColorInfoStruct
        Public bgColor As System.Drawing.Color   '背景色
        Public frColor As System.Drawing.Color   '表示色
    End Structure

    Public ColorInfo As ColorInfoStruct

    Public Sub New()
    End Sub

    ''' <summary>
    ''' The three getters expose the limit fields, which nothing in the class modifies after
    ''' construction.
    ''' </summary>
    Public Function GetMaxKaijyoSu() As Integer
        Return _MaxKaijyoSu
    End Function

    Public Function GetMaxRaceSu() As Integer
        Return _MaxRaceSu
    End Function

    ''' <summary>
    ''' Returns 18, which is also the highest number that GetMaruNumber and GetRankMark have entries
    ''' for.
    ''' </summary>
    Public Function GetMaxKyosoSu() As Integer
        Return _MaxKyosoSu
    End Function

    ''' <summary>
    ''' Turns a number from 1 to _MaxKaijyoSu into a two-digit, zero-padded code. For example, 7
    ''' gives "07" and 10 gives "10", while 0, negative numbers and 11 or more give an empty string.
    ''' The result has the same form as the codes GetKaijyoNameNo returns.
    ''' </summary>
    Public Function GetKaijyoNo(ByVal pKaijyoNum As Integer) As String

        GetKaijyoNo = ""

        Try
            ' The parameter is an Integer, so IsNumeric is true for every value passed in; the
            ' range test below is what actually decides the result.
            If IsNumeric(pKaijyoNum) = True Then
                If pKaijyoNum > 0 AndAlso pKaijyoNum <= _MaxKaijyoSu Then
                    GetKaijyoNo = CStr(pKaijyoNum).PadLeft(2, "0"c)
                End If
            End If

        Catch Ex As Exception
            ' A bare Throw rethrows the caught exception with its original stack trace. The same
            ' Try/Catch pattern recurs through the class, so these blocks add no handling of their
            ' own.
            Throw
        End Try

    End Function

    ''' <summary>
    ''' Maps an integer code from 1 to 8 to black text on a code-specific light background. These
    ''' are the same codes GetKachishikiMoji names, so one value looks up both a label and its
    ''' colours. Any other code returns the Nothing set below, which leaves both colours as
    ''' Color.Empty.
    ''' </summary>
    Public Function GetKachishikiColor(ByVal pKakeshiki As Integer) As KeibaInfo.ColorInfoStruct

        GetKachishikiColor = Nothing

        Try
            Select Case pKakeshiki
                Case 1
                    GetKachishikiColor.frColor = Color.Black
                    ' RGB packs red, green and blue into an OLE colour integer, and
                    ' ColorTranslator.FromOle turns that integer back into a Color. Here the
                    ' channels are red 255, green 128 and blue 0.
                    GetKachishikiColor.bgColor = ColorTranslator.FromOle(RGB(255, 128, 0))
                Case 2
                    GetKachishikiColor.frColor = Color.Black
                    GetKachishikiColor.bgColor = ColorTranslator.FromOle(RGB(255, 192, 128))
                Case 3
                    GetKachishikiColor.frColor = Color.Black
                    GetKachishikiColor.bgColor = ColorTranslator.FromOle(RGB(255, 255, 128))
                Case 4
                    GetKachishikiColor.frColor = Color.Black
                    GetKachishikiColor.bgColor = ColorTranslator.FromOle(RGB(128, 255, 128))
                Case 5
                    GetKachishikiColor.frColor = Color.Black
                    GetKachishikiColor.bgColor = ColorTranslator.FromOle(RGB(128, 255, 255))
                Case 6
                    GetKachishikiColor.frColor = Color.Black
                    GetKachishikiColor.bgColor = ColorTranslator.FromOle(RGB(192, 192, 255))
                Case 7
                    GetKachishikiColor.frColor = Color.Black
                    GetKachishikiColor.bgColor = ColorTranslator.FromOle(RGB(255, 128, 255))
                Case 8
                    GetKachishikiColor.frColor = Color.Black
                    GetKachishikiColor.bgColor = ColorTranslator.FromOle(RGB(255, 128, 128))
                Case Else
            End Select

        Catch Ex As Exception
            Throw
        End Try
    End Function

    ''' <summary>
    ''' Takes the code as a one-character string from "1" to "8" and returns a fixed colour pair.
    ''' The text is white on the black, red, blue and green backgrounds and black on the lighter
    ''' ones. Padded input such as "01" or " 1" matches no case and returns empty colours.
    ''' </summary>
    Public Function GetWakuColor(ByVal pWaku As String) As KeibaInfo.ColorInfoStruct

        GetWakuColor = Nothing

        Try
            Select Case pWaku
                Case "1"
                    'No.1 白
                    GetWakuColor.frColor = Color.Black
                    GetWakuColor.bgColor = Color.White
                Case "2"
                    'No.2 黒
                    GetWakuColor.frColor = Color.White
                    GetWakuColor.bgColor = Color.Black
                Case "3"
                    'No.3 赤
                    GetWakuColor.frColor = Color.White
                    GetWakuColor.bgColor = Color.Red
                Case "4"
                    'No.4 青
                    GetWakuColor.frColor = Color.White
                    GetWakuColor.bgColor = Color.Blue
                Case "5"
                    'No.5 黄
                    GetWakuColor.frColor = Color.Black
                    GetWakuColor.bgColor = Color.Yellow
                Case "6"
                    'No.6 緑
                    GetWakuColor.frColor = Color.White
                    GetWakuColor.bgColor = Color.Green
                Case "7"
                    'No.7 橙
                    GetWakuColor.frColor = Color.Black
                    GetWakuColor.bgColor = Color.Orange
                Case "8"
                    'No.8 桃
                    GetWakuColor.frColor = Color.Black
                    GetWakuColor.bgColor = Color.Pink
                Case Else
            End Select
        Catch Ex As Exception
            Throw
        End Try
    End Function

    ''' <summary>
    ''' Unlike the other colour lookups, this one has no Nothing initialisation: every branch,
    ''' including Case Else, sets both colours. Any unexpected code therefore comes back as black on
    ''' white rather than empty. The code is compared untrimmed, so " 1" falls to that default.
    ''' </summary>
    Public Function GetSexColor(ByVal pSexCd As String) As KeibaInfo.ColorInfoStruct
        Try
            Select Case pSexCd
                Case "1"
                    '牡
                    GetSexColor.frColor = System.Drawing.Color.White
                    GetSexColor.bgColor = Color.Blue
                Case "2"
                    '牝
                    GetSexColor.frColor = System.Drawing.Color.White
                    GetSexColor.bgColor = Color.Red
                Case "3"
                    'ｾﾝ
                    GetSexColor.frColor = System.Drawing.Color.White
                    GetSexColor.bgColor = Color.YellowGreen
                Case Else
                    GetSexColor.frColor = System.Drawing.Color.Black
                    GetSexColor.bgColor = Color.White
            End Select

        Catch Ex As Exception
            Throw
        End Try
    End Function


    ''' <summary>
    ''' Accepts any numeric string and converts it with CInt before matching, so "5" and "05" both
    ''' give 東京. Every number from 30 to 61 shares a single label, and every other number gives その他.
    ''' Only non-numeric text produces an empty string.
    ''' </summary>
    Public Function GetKaijyoName(ByVal pKaijyoNo As String) As String

        GetKaijyoName = ""

        Try
            If IsNumeric(pKaijyoNo) = True Then
                Select Case CInt(pKaijyoNo)
                    Case 1
                        GetKaijyoName = "札幌"
                    Case 2
                        GetKaijyoName = "函館"
                    Case 3
                        GetKaijyoName = "福島"
                    Case 4
                        GetKaijyoName = "新潟"
                    Case 5
                        GetKaijyoName = "東京"
                    Case 6
                        GetKaijyoName = "中山"
                    Case 7
                        GetKaijyoName = "中京"
                    Case 8
                        GetKaijyoName = "京都"
                    Case 9
                        GetKaijyoName = "阪神"
                    Case 10
                        GetKaijyoName = "小倉"
                    ' This is a numeric range after CInt, so both 30 and 61 are included and
                    ' values are compared as integers, not as text.
                    Case 30 To 61
                        GetKaijyoName = "地方"
                    Case Else
                        GetKaijyoName = "その他"
                End Select
            Else
                GetKaijyoName = ""
            End If

        Catch Ex As Exception
            Throw
        End Try
    End Function

    ''' <summary>
    ''' Works as the reverse of the 1 to 10 part of GetKaijyoName and returns a two-digit code, for
    ''' example 東京 gives "05". Names outside those ten, including the shared label for 30 to 61,
    ''' give an empty string, so the round trip only holds for codes 01 to 10.
    ''' </summary>
    Public Function GetKaijyoNameNo(ByVal pKaijyoName As String) As String

        GetKaijyoNameNo = ""
        Dim lkaijyoNm As String = ""

        Try
            lkaijyoNm = pKaijyoName.Replace(" ", "").Replace("　", "")
            Select Case lkaijyoNm
                Case "札幌"
                    GetKaijyoNameNo = "01"
                Case "函館"
                    GetKaijyoNameNo = "02"
                Case "福島"
                    GetKaijyoNameNo = "03"
                Case "新潟"
                    GetKaijyoNameNo = "04"
                Case "東京"
                    GetKaijyoNameNo = "05"
                Case "中山"
                    GetKaijyoNameNo = "06"
                Case "中京"
                    GetKaijyoNameNo = "07"
                Case "京都"
                    GetKaijyoNameNo = "08"
                Case "阪神"
                    GetKaijyoNameNo = "09"
                Case "小倉"
                    GetKaijyoNameNo = "10"
                Case Else
                    GetKaijyoNameNo = ""
            End Select
        Catch Ex As Exception
            Throw
        End Try
    End Function

    ''' <summary>
    ''' Matches two-character codes exactly against a fixed table: the 1x codes give サラ labels and
    ''' the 2x codes give アラブ labels. Codes not listed, such as "15" or "20", return an empty
    ''' string.
    ''' </summary>
    Public Function GetSyubetuName(ByVal pSyubetuCd As String) As String

        GetSyubetuName = ""

        Try

            Select Case pSyubetuCd
                Case "11"
                    GetSyubetuName = "サラ系２歳"
                Case "12"
                    GetSyubetuName = "サラ系３歳"
                Case "13"
                    GetSyubetuName = "サラ系３歳以上"
                Case "14"
                    GetSyubetuName = "サラ系４歳以上"
                Case "18"
                    GetSyubetuName = "サラ障害３歳以上"
                Case "19"
                    GetSyubetuName = "サラ障害４歳以上"
                Case "21"
                    GetSyubetuName = "アラブ系２歳"
                Case "22"
                    GetSyubetuName = "アラブ系３歳"
                Case "23"
                    GetSyubetuName = "アラブ系３歳以上"
                Case "24"
                    GetSyubetuName = "アラブ系４歳以上"
                Case Else
                    GetSyubetuName = ""
            End Select
        Catch Ex As Exception
            Throw
        End Try
    End Function

    ''' <summary>
    ''' Keeps only the age part of GetSyubetuName, so different codes share a label: "13", "18" and
    ''' "23" all give ３歳上. A caller that must tell these codes apart needs GetSyubetuName instead.
    ''' </summary>
    Public Function GetSyubetuName2(ByVal pSyubetuCd As String) As String

        GetSyubetuName2 = ""

        Try

            Select Case pSyubetuCd
                Case "11"
                    GetSyubetuName2 = "２歳"
                Case "12"
                    GetSyubetuName2 = "３歳"
                Case "13"
                    GetSyubetuName2 = "３歳上"
                Case "14"
                    GetSyubetuName2 = "４歳上"
                Case "18"
                    GetSyubetuName2 = "３歳上"
                Case "19"
                    GetSyubetuName2 = "４歳上"
                Case "21"
                    GetSyubetuName2 = "２歳"
                Case "22"
                    GetSyubetuName2 = "３歳"
                Case "23"
                    GetSyubetuName2 = "３歳上"
                Case "24"
                    GetSyubetuName2 = "４歳上"
                Case Else
                    GetSyubetuName2 = ""
            End Select
        Catch Ex As Exception
            Throw
        End Try
    End Function

    ''' <summary>
    ''' Maps a one-letter code from "A" to "H" to a grade label. Any other value, including an empty
    ''' or blank code, returns an empty string.
    ''' </summary>
    Public Function GetGradeName(ByVal pGradeCd As String) As String

        GetGradeName = "" 'Keiba バッチ 重賞格付名

        Try
            Select Case pGradeCd
                Case "A"
                    GetGradeName = "Ｇ１"
                Case "B"
                    GetGradeName = "Ｇ２"
                Case "C"
                    GetGradeName = "Ｇ３"
                Case "D"
                    GetGradeName = "重賞"
                Case "E"
                    GetGradeName = "特別競走"
                Case "F"
                    GetGradeName = "JG1"
                Case "G"
                    GetGradeName = "JG2"
                Case "H"
                    GetGradeName = "JG3"
                Case Else
                    GetGradeName = ""
            End Select
        Catch Ex As Exception
            Throw
        End Try

    End Function

    ''' <summary>
    ''' Uses the same table as GetGradeName except for "E", which gives the two-character 特別 instead
    ''' of the four-character 特別競走.
    ''' </summary>
    Public Function GetGradeNameCompact(ByVal pGradeCd As String) As String

        GetGradeNameCompact = "" 'Keiba バッチ 重賞格付名

        Try
            Select Case pGradeCd
                Case "A"
                    GetGradeNameCompact = "Ｇ１"
                Case "B"
                    GetGradeNameCompact = "Ｇ２"
                Case "C"
                    GetGradeNameCompact = "Ｇ３"
                Case "D"
                    GetGradeNameCompact = "重賞"
                Case "E"
                    GetGradeNameCompact = "特別"
                Case "F"
                    GetGradeNameCompact = "JG1"
                Case "G"
                    GetGradeNameCompact = "JG2"
                Case "H"
                    GetGradeNameCompact = "JG3"
                Case Else
                    GetGradeNameCompact = ""
            End Select
        Catch Ex As Exception
            Throw
        End Try

    End Function

    ''' <summary>
    ''' The range case compares text, so a zero-padded code is needed. "005" gives 500万円以下, while a
    ''' bare "5" sorts after "099" and returns an empty string.
    ''' </summary>
    Public Function GetJyokenName(ByVal pJyokenCd As String) As String

        GetJyokenName = ""

        Try
            Select Case pJyokenCd
                Case "001" To "099"
                    ' CInt turns the padded text into a number before it is multiplied by 100. For
                    ' example, "099" becomes 99, giving the label 9900万円以下.
                    GetJyokenName = (CInt(pJyokenCd) * 100).ToString & "万円以下"
                ' "100" is handled separately because the computed form would read 10000万円以下; it
                ' gets the １億 label instead.
                Case "100"
                    GetJyokenName = "１億円以下"
                Case "701"
                    GetJyokenName = "新馬"
                Case "702"
                    GetJyokenName = "未出走"
                Case "703"
                    GetJyokenName = "未勝利"
                Case "999"
                    GetJyokenName = "オープン"
                Case Else
                    GetJyokenName = ""
            End Select
        Catch Ex As Exception
            Throw
        End Try

    End Function

    'GetJyokenName 競走条件名 - 前頭に●の削除
    Public Function GetJyokenName2(ByVal pJyokenCd As String) As String

        ' Uses the same mapping as GetJyokenName but with the shorter ↓ suffix, so "010" gives
        ' 1000万円↓. "100" again gets its own 億 label.
        GetJyokenName2 = ""

        Try
            Select Case pJyokenCd
                Case "001" To "099"
                    GetJyokenName2 = (CInt(pJyokenCd) * 100).ToString & "万円↓"
                Case "100"
                    GetJyokenName2 = "１億円↓"
                Case "701"
                    GetJyokenName2 = "新馬"
                Case "702"
                    GetJyokenName2 = "未出走"
                Case "703"
                    GetJyokenName2 = "未勝利"
                Case "999"
                    GetJyokenName2 = "オープン"
                Case Else
                    GetJyokenName2 = ""
            End Select
        Catch Ex As Exception
            Throw
        End Try

    End Function

    'GetJyokenName3 条件 - 前頭に●の削除
    Public Function GetJyokenName3(ByVal pJyokenCd As String) As String

        GetJyokenName3 = ""

        Try
            Select Case pJyokenCd
                ' The cases are tested in order, so the three class bands ("001"-"005",
                ' "006"-"010", "011"-"016") are checked before the computed "017"-"100" range. The
                ' bands must stay contiguous and non-overlapping so that each code lands in
                ' exactly one of them.
                Case "001" To "005"
                    GetJyokenName3 = "１勝クラス"
                Case "006" To "010"
                    GetJyokenName3 = "２勝クラス"
                Case "011" To "016"
                    GetJyokenName3 = "３勝クラス"
                Case "017" To "100"
                    ' "017" gives 1700万円↓. Unlike the other two versions, "100" falls inside this
                    ' range, so it gives 10000万円↓ rather than an 億 label.
                    GetJyokenName3 = (CInt(pJyokenCd) * 100).ToString & "万円↓"
                Case "701"
                    GetJyokenName3 = "新馬"
                Case "702"
                    GetJyokenName3 = "未出走"
                Case "703"
                    GetJyokenName3 = "未勝利"
                Case "999"
                    GetJyokenName3 = "オープン"
                Case Else
                    If pJyokenCd >= "001" AndAlso pJyokenCd <= "099" Then
                        GetJyokenName3 = (CInt(pJyokenCd) * 100).ToString & "万円以下"
                    End If
            End Select

        Catch Ex As Exception
            ' Throw Ex, unlike the bare Throw used elsewhere, restarts the exception's stack trace
            ' at this line.
            Throw Ex
        End Try

    End Function

    ''' <summary>
    ''' Codes "1" to "6" each give a weather label, with separate codes for light rain and light
    ''' snow. "0", blank codes and anything else return an empty string.
    ''' </summary>
    Public Function GetTenkoMoji(ByVal pTenkoCd As String) As String

        GetTenkoMoji = ""

        Try
            Select Case pTenkoCd
                Case "1"
                    GetTenkoMoji = "晴"
                Case "2"
                    GetTenkoMoji = "曇"
                Case "3"
                    GetTenkoMoji = "雨"
                Case "4"
                    GetTenkoMoji = "小雨"
                Case "5"
                    GetTenkoMoji = "雪"
                Case "6"
                    GetTenkoMoji = "小雪"
                Case Else
                    GetTenkoMoji = ""
            End Select
        Catch Ex As Exception
            Throw
        End Try
    End Function

    ''' <summary>
    ''' A four-level table for codes "1" to "4". GetBabaJyotaiShortMoji uses the same codes with
    ''' one-character labels, so "2" gives 稍重 here and 稍 there.
    ''' </summary>
    Public Function GetBabaJyotaiMoji(ByVal pBabaCd As String) As String

        GetBabaJyotaiMoji = ""

        Try
            Select Case pBabaCd
                Case "1"
                    GetBabaJyotaiMoji = "良"
                Case "2"
                    GetBabaJyotaiMoji = "稍重"
                Case "3"
                    GetBabaJyotaiMoji = "重"
                Case "4"
                    GetBabaJyotaiMoji = "不良"
                Case Else
                    GetBabaJyotaiMoji = ""
            End Select
        Catch Ex As Exception
            Throw
        End Try
    End Function

    'GetBabaJyotaiShortMoji 馬場状態略称
    Public Function GetBabaJyotaiShortMoji(ByVal pBabaCd As String) As String

        ' Codes "1" and "3" already have one-character labels, so they match GetBabaJyotaiMoji;
        ' only "2" and "4" are shortened.
        GetBabaJyotaiShortMoji = ""

        Try
            Select Case pBabaCd
                Case "1"
                    GetBabaJyotaiShortMoji = "良"
                Case "2"
                    GetBabaJyotaiShortMoji = "稍"
                Case "3"
                    GetBabaJyotaiShortMoji = "重"
                Case "4"
                    GetBabaJyotaiShortMoji = "不"
                Case Else
                    GetBabaJyotaiShortMoji = ""
            End Select
        Catch Ex As Exception
            Throw
        End Try
    End Function


    ''' <summary>
    ''' Maps codes "1" to "4" to a label. The code is matched exactly, with no trimming or padding,
    ''' so " 1" or "01" return an empty string.
    ''' </summary>
    Public Function GetJyuryoName(ByVal pJyuryoCd As String) As String

        GetJyuryoName = ""

        Try
            Select Case pJyuryoCd
                Case "1"
                    GetJyuryoName = "ハンデ"
                Case "2"
                    GetJyuryoName = "別定"
                Case "3"
                    GetJyuryoName = "馬齢"
                Case "4"
                    GetJyuryoName = "定量"
                Case Else
                    GetJyuryoName = ""
            End Select
        Catch Ex As Exception
            Throw
        End Try
    End Function

    ''' <summary>
    ''' Collapses a track code into one of three group codes by range: "10"-"22" give "1", "23"-"29"
    ''' give "2" and "51"-"59" give "3". Codes "30" to "50" and above "59" return an empty string.
    ''' The ranges compare text, so only two-digit codes are ordered as numbers.
    ''' </summary>
    Public Function GetTrackShubetsuCd(ByVal pTrackCd As String) As String

        GetTrackShubetsuCd = ""

        Try
            Select Case pTrackCd
                Case "10" To "22"
                    'Keiba JRAトラックコード 10:芝・直線 ～ 22:芝・外２周
                    GetTrackShubetsuCd = "1" 'Keiba バッチ トラック種別コード 1:芝コース
                Case "23" To "29"
                    'Keiba JRAトラックコード 23:ダート・左 ～ 29:サンド・左
                    GetTrackShubetsuCd = "2" 'Keiba バッチ トラック種別コード 2:ダートコース
                Case "51" To "59"
                    'Keiba JRAトラックコード 51:障害・芝　～ 59:障害芝・外２周
                    GetTrackShubetsuCd = "3" 'Keiba バッチ トラック種別コード 3:障害コース
                Case Else
                    GetTrackShubetsuCd = ""
            End Select
        Catch Ex As Exception
            Throw
        End Try

    End Function

    ''' <summary>
    ''' Uses the same ranges as GetTrackShubetsuCd but returns a one-character label. If one of
    ''' these ranges changes, update the other method and the pKbn "4" branch of GetTrackName, which
    ''' repeats them.
    ''' </summary>
    Public Function GetTrackShubetsuName(ByVal pTrackCd As String) As String

        GetTrackShubetsuName = ""

        Try
            Select Case pTrackCd
                Case "10" To "22"
                    'Keiba JRAトラックコード 10:芝・直線 ～ 22:芝・外２周
                    GetTrackShubetsuName = "芝" 'Keiba バッチ トラック種別コード 1:芝コース
                Case "23" To "29"
                    'Keiba JRAトラックコード 23:ダート・左 ～ 29:サンド・左
                    GetTrackShubetsuName = "ダ" 'Keiba バッチ トラック種別コード 2:ダートコース
                Case "51" To "59"
                    'Keiba JRAトラックコード 51:障害・芝　～ 59:障害芝・外２周
                    GetTrackShubetsuName = "障" 'Keiba バッチ トラック種別コード 3:障害コース
                Case Else
                    GetTrackShubetsuName = ""
            End Select
        Catch Ex As Exception
            Throw
        End Try

    End Function

    ''' <summary>
    ''' pKbn selects the label style for the same track codes. "1" gives the full wording, "2" an
    ''' abbreviated form with arrows, "3" the same form with its leading word cut to one character,
    ''' and "4" only the group letter. Any other pKbn, or a code missing from the table, returns the
    ''' empty string set here.
    ''' </summary>
    Public Function GetTrackName(ByVal pKbn As String, ByVal pTrackCd As String) As String

        GetTrackName = ""

        Try
            ' The four If blocks are separate rather than ElseIf. Each tests a different value of
            ' pKbn, so at most one of them runs.
            If pKbn = "1" Then
                Select Case pTrackCd
                    'TRACK_CODE	10        芝
                    Case "10"
                        GetTrackName = "平地・芝・直線"
                    Case "11"
                        GetTrackName = "平地・芝・左回り"
                    Case "12"
                        GetTrackName = "平地・芝・左回り・外回り"
                    Case "13"
                        GetTrackName = "平地・芝・左回り・内－外回り"
                    Case "14"
                        GetTrackName = "平地・芝・左回り・外－内回り"
                    Case "15"
                        GetTrackName = "平地・芝・左回り・内２周"
                    Case "16"
                        GetTrackName = "平地・芝・左回り・外２周"
                    Case "17"
                        GetTrackName = "平地・芝・右回り"
                    Case "18"
                        GetTrackName = "平地・芝・右回り・外回り"
                    Case "19"
                        GetTrackName = "平地・芝・右回り・内－外回り"
                    Case "20"
                        GetTrackName = "平地・芝・右回り・外－内回り"
                    Case "21"
                        GetTrackName = "平地・芝・右回り・内２周"
                    Case "22"
                        GetTrackName = "平地・芝・右回り・外２周"
                    Case "23"
                        GetTrackName = "平地・ダート・左回り"
                    Case "24"
                        GetTrackName = "平地・ダート・右回り"
                    Case "25"
                        GetTrackName = "平地・ダート・左回り・内回り"
                    Case "26"
                        GetTrackName = "平地・ダート・右回り・外回り"
                    Case "27"
                        GetTrackName = "平地・サンド・左回り"
                    Case "28"
                        GetTrackName = "平地・サンド・右回り"
                    Case "29"
                        GetTrackName = "平地・ダート・直線"

                    Case "51"
                        GetTrackName = "障害・芝・襷"
                    Case "52"
                        GetTrackName = "障害・芝・ダート"
                    Case "53"
                        GetTrackName = "障害・芝・左"
                    Case "54"
                        GetTrackName = "障害・芝"
                    Case "55"
                        GetTrackName = "障害・芝・外回り"
                    Case "56"
                        GetTrackName = "障害・芝・外－内回り "
                    Case "57"
                        GetTrackName = "障害・芝・内－外回り"
                    Case "58"
                        GetTrackName = "障害・芝・内２周以上"
                    Case "59"
                        GetTrackName = "障害・芝・外２周以上"

                    Case Else
                        GetTrackName = ""
                End Select
            End If
            If pKbn = "2" Then

                Select Case pTrackCd
                    'TRACK_CODE	10        芝
                    Case "10"
                        GetTrackName = "平地・芝・直"
                    Case "11"
                        GetTrackName = "平地・芝・左"
                    Case "12"
                        GetTrackName = "平地・芝・左外"
                    Case "13"
                        GetTrackName = "平地・芝・左内→外"
                    Case "14"
                        GetTrackName = "平地・芝・左外→内"
                    Case "15"
                        GetTrackName = "平地・芝・左内２周"
                    Case "16"
                        GetTrackName = "平地・芝・左外２周"
                    Case "17"
                        GetTrackName = "平地・芝・右"
                    Case "18"
                        GetTrackName = "平地・芝・右外"
                    Case "19"
                        GetTrackName = "平地・芝・右内→外"
                    Case "20"
                        GetTrackName = "平地・芝・右外→内"
                    Case "21"
                        GetTrackName = "平地・芝・右内２周"
                    Case "22"
                        GetTrackName = "平地・芝・右外２周"
                    Case "23"
                        GetTrackName = "平地・ダート・左"
                    Case "24"
                        GetTrackName = "平地・ダート・右"
                    Case "25"
                        GetTrackName = "平地・ダート・左内"
                    Case "26"
                        GetTrackName = "平地・ダート・右外"
                    Case "27"
                        GetTrackName = "平地・サンド・左"
                    Case "28"
                        GetTrackName = "平地・サンド・右"
                    Case "29"
                        GetTrackName = "平地・ダート・直"

                    Case "51"
                        GetTrackName = "障害・芝・襷"
                    Case "52"
                        GetTrackName = "障害・芝→ダート"
                    Case "53"
                        GetTrackName = "障害・芝・左"
                    Case "54"
                        GetTrackName = "障害・芝"
                    Case "55"
                        GetTrackName = "障害・芝・外"
                    Case "56"
                        GetTrackName = "障害・芝・外→内"
                    Case "57"
                        GetTrackName = "障害・芝・内→外"
                    Case "58"
                        GetTrackName = "障害・芝・内２周"
                    Case "59"
                        GetTrackName = "障害・芝・外２周"

                    Case Else
                        GetTrackName = ""
                End Select

            End If

            If pKbn = "3" Then
                Select Case pTrackCd
                    'TRACK_CODE	10        芝
                    Case "10"
                        GetTrackName = "平 芝・直"
                    Case "11"
                        GetTrackName = "平 芝・左"
                    Case "12"
                        GetTrackName = "平 芝・左外"
                    Case "13"
                        GetTrackName = "平 芝・左内→外"
                    Case "14"
                        GetTrackName = "平 芝・左外→内"
                    Case "15"
                        GetTrackName = "平 芝・左内２周"
                    Case "16"
                        GetTrackName = "平 芝・左外２周"
                    Case "17"
                        GetTrackName = "平 芝・右"
                    Case "18"
                        GetTrackName = "平 芝・右外"
                    Case "19"
                        GetTrackName = "平 芝・右内→外"
                    Case "20"
                        GetTrackName = "平 芝・右外→内"
                    Case "21"
                        GetTrackName = "平 芝・右内２周"
                    Case "22"
                        GetTrackName = "平 芝・右外２周"
                    Case "23"
                        GetTrackName = "平 ダート・左"
                    Case "24"
                        GetTrackName = "平 ダート・右"
                    Case "25"
                        GetTrackName = "平 ダート・左内"
                    Case "26"
                        GetTrackName = "平 ダート・右外"
                    Case "27"
                        GetTrackName = "平 サンド・左"
                    Case "28"
                        GetTrackName = "平 サンド・右"
                    Case "29"
                        GetTrackName = "平 ダート・直"

                    Case "51"
                        GetTrackName = "障 芝・襷"
                    Case "52"
                        GetTrackName = "障 芝→ダート"
                    Case "53"
                        GetTrackName = "障 芝・左"
                    Case "54"
                        GetTrackName = "障 芝"
                    Case "55"
                        GetTrackName = "障 芝・外"
                    Case "56"
                        GetTrackName = "障 芝・外→内"
                    Case "57"
                        GetTrackName = "障 芝・内→外"
                    Case "58"
                        GetTrackName = "障 芝・内２周"
                    Case "59"
                        GetTrackName = "障 芝・外２周"

                    Case Else
                        GetTrackName = ""
                End Select

            End If
            ' These ranges match GetTrackShubetsuName exactly, so both methods return the same
            ' letter for any code.
            If pKbn = "4" Then 'コンパクト版
                Select Case pTrackCd
                    'TRACK_CODE	10        芝
                    Case "10" To "22"
                        'Keiba JRAトラックコード 10:芝・直線 ～ 22:芝・外２周
                        GetTrackName = "芝" 'Keiba バッチ トラック種別コード 1:芝コース
                    Case "23" To "29"
                        'Keiba JRAトラックコード 23:ダート・左 ～ 29:サンド・左
                        GetTrackName = "ダ" 'Keiba バッチ トラック種別コード 2:ダートコース
                    Case "51" To "59"
                        'Keiba JRAトラックコード 51:障害・芝　～ 59:障害芝・外２周
                        GetTrackName = "障" 'Keiba バッチ トラック種別コード 3:障害コース
                    Case Else
                        GetTrackName = ""
                End Select
            End If

        Catch Ex As Exception
            Throw
        End Try

    End Function

    ''' <summary>
    ''' Derives a day code from a yyyymmdd string. Mid cuts the digits into yyyy/mm/dd, CDate parses
    ''' the result, and Weekday counts from Saturday, so Saturday is 1, Sunday 2 and Friday 7. The
    ''' cases from Monday onward are shifted up by one, so this method never returns "3", the code
    ''' GetYobiName uses for a holiday. For example, a Monday gives Weekday 3, which becomes "4",
    ''' and GetYobiName turns that into 月.
    ''' </summary>
    Public Function GetYobiCd(ByVal pDate As String) As String
        'pDate yyyymmdd

        GetYobiCd = ""

        Try

            ' CDate parses using the current culture. A string that is too short, or that is not a
            ' real date, makes it raise InvalidCastException, which is rethrown to the caller.
            Select Case Weekday(CDate(Mid(pDate, 1, 4) & "/" & Mid(pDate, 5, 2) & "/" & Mid(pDate, 7, 2)), FirstDayOfWeek.Saturday)
                Case 1
                    GetYobiCd = "1"
                Case 2
                    GetYobiCd = "2"
                Case 3
                    GetYobiCd = "4"
                Case 4
                    GetYobiCd = "5"
                Case 5
                    GetYobiCd = "6"
                Case 6
                    GetYobiCd = "7"
                Case 7
                    GetYobiCd = "8"
                Case Else
                    GetYobiCd = ""
            End Select
        Catch Ex As Exception
            Throw
        End Try
    End Function

    'GetYobiName 曜日名
    Public Function GetYobiName(ByVal pYobiCd As String) As String
        ' Trims the code first, so " 4" still gives 月. Code "3" gives 祝, although GetYobiCd never
        ' produces it. "0" is listed explicitly but gives the same empty result as unknown codes.
        GetYobiName = ""

        Try
            Select Case Trim(pYobiCd)
                Case "0"
                    GetYobiName = ""
                Case "1"
                    GetYobiName = "土"
                Case "2"
                    GetYobiName = "日"
                Case "3"
                    GetYobiName = "祝"
                Case "4"
                    GetYobiName = "月"
                Case "5"
                    GetYobiName = "火"
                Case "6"
                    GetYobiName = "水"
                Case "7"
                    GetYobiName = "木"
                Case "8"
                    GetYobiName = "金"
                Case Else
                    GetYobiName = ""
            End Select
        Catch Ex As Exception
            Throw
        End Try
    End Function

    'GetYobiName2 曜日名
    Public Function GetYobiName2(ByVal pYobiCd As String) As String
        ' Uses the same table as GetYobiName, with each label wrapped in half-width parentheses;
        ' "0" and unknown codes still give an empty string without parentheses.
        GetYobiName2 = ""

        Try
            Select Case Trim(pYobiCd)
                Case "0"
                    GetYobiName2 = ""
                Case "1"
                    GetYobiName2 = "(土)"
                Case "2"
                    GetYobiName2 = "(日)"
                Case "3"
                    GetYobiName2 = "(祝)"
                Case "4"
                    GetYobiName2 = "(月)"
                Case "5"
                    GetYobiName2 = "(火)"
                Case "6"
                    GetYobiName2 = "(水)"
                Case "7"
                    GetYobiName2 = "(木)"
                Case "8"
                    GetYobiName2 = "(金)"
                Case Else
                    GetYobiName2 = ""
            End Select
        Catch Ex As Exception
            Throw
        End Try
    End Function

    ''' <summary>
    ''' Trims the code, so " 2" gives 牝. Code "3" gives the full-width セ, and unknown codes,
    ''' including "0", give an empty string.
    ''' </summary>
    Public Function GetSexName(ByVal pSexCd As String) As String

        GetSexName = ""

        Try
            Select Case Trim(pSexCd)
                Case "1"
                    GetSexName = "牡"
                Case "2"
                    GetSexName = "牝"
                Case "3"
                    GetSexName = "セ"
                Case Else
                    GetSexName = ""
            End Select
        Catch Ex As Exception
            Throw
        End Try
    End Function


    ''' <summary>
    ''' Codes "1" to "7" give the full status wording. GetIjyoCompactName maps the same codes to
    ''' short forms, so any new code must be added to both methods.
    ''' </summary>
    Public Function GetIjyoName(ByVal pIjyoCd As String) As String

        GetIjyoName = ""

        Try
            Select Case pIjyoCd
                Case "1"
                    GetIjyoName = "出走取消"
                Case "2"
                    GetIjyoName = "発走除外"
                Case "3"
                    GetIjyoName = "競走除外"
                Case "4"
                    GetIjyoName = "競走中止"
                Case "5"
                    GetIjyoName = "失格"
                Case "6"
                    GetIjyoName = "落馬再騎乗"
                Case "7"
                    GetIjyoName = "降着"
                Case Else
                    GetIjyoName = ""
            End Select
        Catch Ex As Exception
            Throw
        End Try
    End Function

    'GetIjyoCompactName 異常-<<異常>>-簡易表示
    Public Function GetIjyoCompactName(ByVal pIjyoCd As String) As String

        ' Every label is two characters, for example "2" gives 発除 where GetIjyoName gives 発走除外.
        ' "5" and "7" are already two characters, so they are identical in both tables.
        GetIjyoCompactName = ""

        Try
            Select Case pIjyoCd
                Case "1"
                    GetIjyoCompactName = "取消"
                Case "2"
                    GetIjyoCompactName = "発除"
                Case "3"
                    GetIjyoCompactName = "競除"
                Case "4"
                    GetIjyoCompactName = "中止"
                Case "5"
                    GetIjyoCompactName = "失格"
                Case "6"
                    GetIjyoCompactName = "再騎"
                Case "7"
                    GetIjyoCompactName = "降着"
                Case Else
                    GetIjyoCompactName = ""
            End Select
        Catch Ex As Exception
            Throw
        End Try
    End Function


    ''' <summary>
    ''' Two-character names get a full-width space in the middle so every label is three characters,
    ''' matching ワイド and the ３連 names. GetKachishikiNo strips that space again, so these labels map
    ''' back to the same number.
    ''' </summary>
    Public Function GetKachishikiMoji(ByVal pKachishiki As Integer) As String


        GetKachishikiMoji = ""

        Try
            Select Case pKachishiki
                Case 1
                    GetKachishikiMoji = "単　勝"
                Case 2
                    GetKachishikiMoji = "複　勝"
                Case 3
                    GetKachishikiMoji = "枠　連"
                Case 4
                    GetKachishikiMoji = "馬　連"
                Case 5
                    GetKachishikiMoji = "ワイド"
                Case 6
                    GetKachishikiMoji = "馬　単"
                Case 7
                    GetKachishikiMoji = "３連複"
                Case 8
                    GetKachishikiMoji = "３連単"
                Case Else
                    GetKachishikiMoji = ""
            End Select
        Catch Ex As Exception
            Throw
        End Try
    End Function

    'GetKachishikiCompactMoji 略称文字（元)
    Public Function GetKachishikiCompactMoji(ByVal pKachishiki As Integer) As String


        ' Uses the same codes as GetKachishikiMoji but without the padding space, so labels are
        ' two or three characters long.
        GetKachishikiCompactMoji = ""

        Try
            Select Case pKachishiki
                Case 1
                    GetKachishikiCompactMoji = "単勝"
                Case 2
                    GetKachishikiCompactMoji = "複勝"
                Case 3
                    GetKachishikiCompactMoji = "枠連"
                Case 4
                    GetKachishikiCompactMoji = "馬連"
                Case 5
                    GetKachishikiCompactMoji = "ワイド"
                Case 6
                    GetKachishikiCompactMoji = "馬単"
                Case 7
                    GetKachishikiCompactMoji = "３連複"
                Case 8
                    GetKachishikiCompactMoji = "３連単"
                Case Else
                    GetKachishikiCompactMoji = ""
            End Select
        Catch Ex As Exception
            Throw
        End Try
    End Function

    Public Function GetKachishikiNo(ByVal pKachishikiName As String) As Integer

        GetKachishikiNo = 0 '不正な場合

        ' Removes tabs, half-width spaces and full-width spaces. This runs before the Try, so a
        ' Nothing argument raises NullReferenceException directly to the caller.
        Dim lKachishikiName As String = pKachishikiName.Replace(Chr(9), "").Replace(" ", "").Replace("　", "")

        Try

            Select Case lKachishikiName
                Case "単勝"
                    GetKachishikiNo = 1
                Case "複勝"
                    GetKachishikiNo = 2
                Case "枠連"
                    GetKachishikiNo = 3
                Case "馬連"
                    GetKachishikiNo = 4
                Case "ワイド"
                    GetKachishikiNo = 5
                Case "ﾜｲﾄﾞ"
                    GetKachishikiNo = 5
                Case "馬単"
                    GetKachishikiNo = 6
                Case "３連複"
                    GetKachishikiNo = 7
                Case "三連複"
                    GetKachishikiNo = 7
                Case "3連複"
                    GetKachishikiNo = 7
                Case "３連単"
                    GetKachishikiNo = 8
                Case "三連単"
                    GetKachishikiNo = 8
                Case "3連単"
                    GetKachishikiNo = 8
                Case Else
                    GetKachishikiNo = 0
            End Select

        Catch Ex As Exception
            Throw
        End Try
    End Function

    'GetDeadLineHHMM 発走時刻から締め切り時刻を戻す関数
    Public Function GetDeadLineHHMM(ByVal pStartingTime As String) As String

        ' Returns the minute before a four-digit HHMM time. "1530" gives "1529", and "1500"
        ' borrows an hour to give "1459". Both parts are padded back to two digits, so ordinary
        ' times keep the HHMM form.
        Try
            ' Input that is not numeric, or not exactly four characters long, shows a modal error
            ' MessageBox and then returns "0000" instead of throwing.
            If IsNumeric(pStartingTime) = False OrElse Len(pStartingTime) <> 4 Then
                MessageBox.Show("GetDeadLine：パラメータが不正です", "メッセージ", MessageBoxButtons.OK, MessageBoxIcon.Error)
                GetDeadLineHHMM = "0000"
                Exit Function
            End If

            ' Midnight is rewritten as 2400 so the hour borrow below gives "2359". Without this,
            ' CInt("00") - 1 would pad to "-1" and produce "-159".
            If pStartingTime = "0000" Then pStartingTime = "2400"

            If Mid(pStartingTime, 3, 2) = "00" Then
                ' When the minutes are 00, the hour drops by one and the minutes become 59; for
                ' example "0100" gives "0059".
                GetDeadLineHHMM = (CInt(Mid(pStartingTime, 1, 2)) - 1).ToString.PadLeft(2, "0"c) & "59"
            Else
                ' Otherwise only the minutes drop by one and are re-padded, so "1510" gives "1509"
                ' and "0001" gives "0000".
                GetDeadLineHHMM = Mid(pStartingTime, 1, 2) & (CInt(Mid(pStartingTime, 3, 2)) - 1).ToString.PadLeft(2, "0"c)
            End If

        Catch Ex As Exception
            Throw
        End Try

    End Function

    ''' <summary>
    ''' Returns the circled-digit character for 1 to 18, the same maximum GetMaxKyosoSu reports. 0,
    ''' negative numbers and 19 or more give an empty string.
    ''' </summary>
    Public Function GetMaruNumber(ByVal pNumber As Integer) As String

        GetMaruNumber = ""

        Try
            Select Case pNumber
                Case 1
                    GetMaruNumber = "①"
                Case 2
                    GetMaruNumber = "②"
                Case 3
                    GetMaruNumber = "③"
                Case 4
                    GetMaruNumber = "④"
                Case 5
                    GetMaruNumber = "⑤"
                Case 6
                    GetMaruNumber = "⑥"
                Case 7
                    GetMaruNumber = "⑦"
                Case 8
                    GetMaruNumber = "⑧"
                Case 9
                    GetMaruNumber = "⑨"
                Case 10
                    GetMaruNumber = "⑩"
                Case 11
                    GetMaruNumber = "⑪"
                Case 12
                    GetMaruNumber = "⑫"
                Case 13
                    GetMaruNumber = "⑬"
                Case 14
                    GetMaruNumber = "⑭"
                Case 15
                    GetMaruNumber = "⑮"
                Case 16
                    GetMaruNumber = "⑯"
                Case 17
                    GetMaruNumber = "⑰"
                Case 18
                    GetMaruNumber = "⑱"
                Case Else
                    GetMaruNumber = ""
            End Select
        Catch Ex As Exception
            Throw Ex
        End Try
    End Function

    ''' <summary>
    ''' Ranks 1 to 4 get symbols, 5 to 9 get full-width digits, and 10 to 18 get plain two-digit
    ''' text. Any other rank gives an empty string.
    ''' </summary>
    Public Function GetRankMark(ByVal pNinki As Integer) As String

        GetRankMark = ""

        Try
            Select Case pNinki
                Case 1
                    GetRankMark = "◎"
                Case 2
                    GetRankMark = "〇"
                Case 3
                    GetRankMark = "△"
                Case 4
                    GetRankMark = "×"
                Case 5
                    GetRankMark = "５"
                Case 6
                    GetRankMark = "６"
                Case 7
                    GetRankMark = "７"
                Case 8
                    GetRankMark = "８"
                Case 9
                    GetRankMark = "９"
                Case 10
                    GetRankMark = "10"
                Case 11
                    GetRankMark = "11"
                Case 12
                    GetRankMark = "12"
                Case 13
                    GetRankMark = "13"
                Case 14
                    GetRankMark = "14"
                Case 15
                    GetRankMark = "15"
                Case 16
                    GetRankMark = "16"
                Case 17
                    GetRankMark = "17"
                Case 18
                    GetRankMark = "18"

                Case Else
                    GetRankMark = ""
            End Select
        Catch Ex As Exception
            Throw
        End Try
    End Function

    ''' <summary>
    ''' Codes "3" and "4" name two allowed sexes joined with ・. The first uses half-width katakana
    ''' ｾﾝ, not the full-width セ from GetSexName. "0" and unknown codes both return an empty string.
    ''' </summary>
    Public Function GetSexSeigenName(ByVal pSexSeigen As String) As String

        GetSexSeigenName = ""

        Try
            Select Case pSexSeigen
                Case "0"
                    GetSexSeigenName = ""
                Case "1"
                    GetSexSeigenName = "牡"
                Case "2"
                    GetSexSeigenName = "牝"
                Case "3"
                    GetSexSeigenName = "牡・ｾﾝ"
                Case "4"
                    GetSexSeigenName = "牡・牝"
                Case Else
                    GetSexSeigenName = ""
            End Select
        Catch Ex As Exception
            Throw Ex
        End Try
    End Function

    ''' <summary>
    ''' Turns a decimal number string into a single hex-style letter for 10 to 15, so "10" gives "A"
    ''' and "15" gives "F". Every other value goes through SByte.Parse and back to text, so "07"
    ''' gives "7" and "16" gives "16".
    ''' </summary>
    Public Function Kai10To16(ByVal pKai10 As String) As String

        Kai10To16 = ""

        ' String.Equals compares ordinally and exactly, so " 10" does not match here. It falls
        ' through to SByte.Parse, which accepts the surrounding space and returns "10", not "A".
        If pKai10.Equals("10") Then
            Kai10To16 = "A"
        ElseIf pKai10.Equals("11") Then
            Kai10To16 = "B"
        ElseIf pKai10.Equals("12") Then
            Kai10To16 = "C"
        ElseIf pKai10.Equals("13") Then
            Kai10To16 = "D"
        ElseIf pKai10.Equals("14") Then
            Kai10To16 = "E"
        ElseIf pKai10.Equals("15") Then
            Kai10To16 = "F"
        Else
            ' There is no Try in this method. Text that is not a whole number raises
            ' FormatException, and a value outside -128 to 127 raises OverflowException. A Nothing
            ' argument fails earlier, at Equals, with NullReferenceException.
            Kai10To16 = SByte.Parse(pKai10).ToString
        End If
    End Function
End Class
