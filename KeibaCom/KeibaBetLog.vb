''' <summary>
''' 馬券の一件を他のアプリから観察するための記録である。
''' 開始した時刻、買目の件数、何番目の手順にいるか、失敗したならその手順と理由、
''' 再試行が何回あったか、結果が成功か失敗かが一件の流れとして、共通の診断ログに残る。失敗の場所は人の記憶に頼らない。
''' </summary>
''' <remarks>
''' ・一件 = 開始で始まり、終わりで終わる。
''' ・載せる文字列は KakusuMoji に通す。口座暗証番号・個人ID・パスワード等は記録に残さない。
''' </remarks>
Friend NotInheritable Class KeibaBetLog

    '共通初期化の読み込み時に採った制御識別（pAppID）である。Lg はこれで LogCom の書き口を得る。空なら書かない。
    Private _AppID As String = ""
    '一件の名称である。「種類#通し番号」の体裁を作る。
    Private _Mei As String = ""
    '一件の種類である。
    Private _Shurui As String = ""
    '一件を開始した時刻である。
    Private _Kaishi As Date = Now
    '今の手順を始めた時刻である。
    Private _TejunKaishi As Date = Now
    '最後に終えた手順の数字である。手順なし＝0。
    Private _TejunNo As Integer = 0
    '再試行をした数である。再試行が多ければそこに立ち往生があるということである。
    Private _SaishiKai As Integer = 0
    '最後に採った結果である。
    Private _Kekka As String = ""
    '0円を除いた買目の件数である。
    Private _KaimeSu As Integer = 0
    '0円を除いた買目の合計金額である。
    Private _KaimeKin As Long = 0
    '記録から隠す値の一覧である。
    Private _KakusuAtai() As String = New String() {}
    '手順の名称の一覧である。添字は手順の数字。
    Private _TejunMei() As String = New String() {}

    '一件が始まるたびに1から数える通し番号である。アプリドメイン内で一意（Interlocked アトミック）。
    Private Shared _Bango As Integer = 0

    'DLL のバージョンである。開始行へ書き、記録から版を追えるようにする。
    Private Function DllVer() As String
        Try
            Return GetType(KeibaBetLog).Assembly.GetName().Version.ToString()
        Catch
            Return "?"
        End Try
    End Function
    '購入式別の名称である。添字は馬券の券種（kachishiki）。未知の数は「式◯」として処理する。
    Private Shared ReadOnly SHIKI_MEI() As String = {"", "単勝", "複勝", "枠連", "馬連", "ワイド", "馬単", "3連複", "3連単"}
    '方式別の名称である。添字は方式（system）。未知の数は「(方式◯)」として処理する。
    Private Shared ReadOnly HOSHIKI_MEI() As String = {"", "フォーメ", "ボックス", "ながし", "2着ながし", "3着ながし", "1・2着ながし", "1・3着ながし", "2・3着ながし"}

    '一件の種類ごとの手順の名称である。添字は手順の数字。
    Friend Shared ReadOnly TEJUN_IPAT_TOHYO() As String = {"", "買目の確認", "画面の準備", "IPATに接続(uh)", "ログイン(認証)", "投票の送信", "投票の受付を確認"}
    Friend Shared ReadOnly TEJUN_UMACA_TOHYO() As String = {"", "買目の確認", "画面の準備", "UMACAに接続(uh)", "ログイン(カード認証)", "投票の入力(740)", "投票の確認(741)", "投票の送信(742)", "投票の受付を確認"}
    Friend Shared ReadOnly TEJUN_NYUKIN() As String = {"", "小窓を出す", "ログイン", "入出金ボタン", "入金指示", "入金額の入力", "次へ", "暗証番号の入力", "実行ボタン", "確認のOK", "入金の受付を確認"}
    Friend Shared ReadOnly TEJUN_SEISAN() As String = {"", "小窓を出す", "ログイン", "入出金ボタン", "出金指示", "暗証番号の入力", "実行ボタン", "確認のOK", "出金の受付を確認"}
    Friend Shared ReadOnly TEJUN_ZANDAKA() As String = {"", "小窓を出す", "接続(uh)", "ログイン(認証)", "残高の取得", "残高の読み取り"}
    Friend Shared ReadOnly TEJUN_UMACA_ZANDAKA() As String = {"", "小窓を出す", "UMACAに接続(uh)", "ログイン(カード認証)", "メニュー(3)", "残高の取得(751)"}

    ''' <summary>
    ''' 一件の開始を記録する。現在の時刻を採り、計数を初期化する。
    ''' </summary>
    ''' <param name="pAppID">共通初期化の読み込み時に採った制御識別である。</param>
    ''' <param name="pShurui">一件の種類である。</param>
    ''' <param name="pTejunMei">手順の名称の一覧である。</param>
    ''' <param name="pKakusu">隠す値の一覧である。4文字未満の値は使わない。</param>
    ''' <param name="pNaiyo">開始行に添える内容である。</param>
    Friend Sub Kaishi(pAppID As String, pShurui As String, pTejunMei() As String, pKakusu() As String, pNaiyo As String)
        Try
            ' The shared counter is raised before any field is reset, so every call takes a new
            ' number even if a later step throws; the first case in the process gets 1.
            Dim pNo As Integer = Threading.Interlocked.Increment(_Bango)
            ' A Nothing identifier becomes empty, and Lg then writes nothing for the whole case.
            _AppID = If(pAppID, "")
            _Shurui = pShurui
            ' For a kind of "IPAT投票" and a number of 3 the name is "IPAT投票#3", which Lg puts in
            ' square brackets at the head of every line.
            _Mei = pShurui & "#" & pNo.ToString
            _Kaishi = Now
            _TejunKaishi = Now
            _TejunNo = 0
            _SaishiKai = 0
            _Kekka = ""
            _KaimeSu = 0
            _KaimeKin = 0
            ' A Nothing list is replaced by an empty array, so TejunMei stays in bounds and
            ' returns "" for every step.
            _TejunMei = If(pTejunMei, New String() {})

            Dim l As New List(Of String)
            If pKakusu IsNot Nothing Then
                For Each atai As String In pKakusu
                    If atai Is Nothing Then Continue For
                    ' Values are trimmed before the length check, so "  123 " counts as three
                    ' characters and is skipped.
                    If atai.Trim.Length < 4 Then Continue For
                    l.Add(atai.Trim)
                Next
            End If
            '伏字が長い値から当てられるよう、長い順に並べる。
            l.Sort(Function(a, b) b.Length.CompareTo(a.Length))
            ' The sorted list replaces the previous case's values; Owari clears them again when
            ' the case ends.
            _KakusuAtai = l.ToArray

            ' The start line already passes through Lg, so pNaiyo is masked and cut to 200
            ' characters like any other line.
            Lg("開始 " & pNaiyo & " (DLL " & DllVer() & ")")
        Catch
        End Try
    End Sub

    ''' <summary>
    ''' 一件の流れを共通の診断ログに1行書く。
    ''' </summary>
    Friend Sub Lg(pMsg As String)
        Try
            ' Before Kaishi and after Owari the identifier is empty, so calls made outside a case
            ' are dropped silently.
            If _AppID = "" Then Exit Sub
            ' Masking happens before shortening, so a value is masked whole before the text is
            ' cut to 200 characters plus the ellipsis.
            Dim msg As String = Mijikaku(Kakusu(pMsg), 200)
            ' A new writer is made for each line from the stored identifier; any failure while
            ' writing is swallowed so logging never stops a bet.
            Dim L As New Kcommon.LogCom(_AppID)
            L.LogFileWrite("[" & _Mei & "] " & msg)
        Catch ex As Exception
        End Try
    End Sub

    ''' <summary>
    ''' 手順を一つ終えたことを記録する。手順の名称とその手順に要した秒を添える。
    ''' </summary>
    ''' <param name="pNo">終えた手順の数字である。手順の名称は数字に従って拾う。</param>
    ''' <param name="pHosoku">手順に添える言葉である（省ける）。</param>
    Friend Sub Tejun(pNo As Integer, Optional pHosoku As String = "")
        Try
            ' The line is written before _TejunKaishi is reset, so the first figure is the time
            ' since the previous step ended. For example, step 3 ending 1.2 s after step 2, at 4.0
            ' s since Kaishi, reads "手順3 … OK 1.2秒 (計4.0秒)".
            Lg("手順" & pNo.ToString & " " & TejunMei(pNo) & " OK " & Byo(_TejunKaishi) & If(pHosoku <> "", " " & pHosoku, "") & " (計" & Byo(_Kaishi) & ")")
            ' Only the number of the last finished step is kept, and Shippai uses it to name the
            ' step that was under way.
            _TejunNo = pNo
            _TejunKaishi = Now
        Catch
        End Try
    End Sub

    ''' <summary>
    ''' 再試行が起きたことを記録する。場所と理由を残す。
    ''' </summary>
    ''' <param name="pBasho">再試行が起きた場所の名称である。</param>
    ''' <param name="pKai">当回の数である。</param>
    ''' <param name="pEx">再試行を決めたもとの例外である。</param>
    Friend Sub Saishi(pBasho As String, pKai As Integer, pEx As Exception)
        Try
            ' Every call adds one whatever pKai says, so the end line shows the total retries
            ' across all places.
            _SaishiKai += 1
            Lg("再試行 " & pBasho & " " & pKai.ToString & "回目 理由=" & Riyu(pEx))
        Catch
        End Try
    End Sub

    ''' <summary>
    ''' 結果の一行を記録する。この一行が終了行の結果欄にも載る。
    ''' </summary>
    Friend Sub Kekka(pKekka As String)
        Try
            ' The last call wins: Owari reads this field, and TohyoShippai appends to it after
            ' Shippai has already written its line.
            _Kekka = pKekka
            Lg(pKekka)
        Catch
        End Try
    End Sub

    ''' <summary>
    ''' 一件が失敗になったことを記録する。分類の後に途中の手順の名称と理由を添える。
    ''' </summary>
    ''' <param name="pEx">失敗をもたらした例外である。</param>
    Friend Sub Shippai(pEx As Exception)
        Try
            ' The failing step is taken to be the one after the last finished step. With _TejunNo
            ' = 3 the line names step 4; past the end of the list the name is "".
            Dim pTejunNo As Integer = _TejunNo + 1
            Dim k As String = "失敗(" & Shubetsu(pEx) & ") 手順" & pTejunNo.ToString & " " & TejunMei(pTejunNo) & "の途中 理由=" & Riyu(pEx)
            Kekka(k)
        Catch
        End Try
    End Sub

    ''' <summary>
    ''' 投票で失敗になったことを記録する。何件買えていたかが分かるように、結果に買えた件数を添える。
    ''' </summary>
    ''' <param name="pEx">失敗をもたらした例外である。</param>
    ''' <param name="pKaime">その時点での買目の状態である（どこまで買えていたかを数えるため）。</param>
    Friend Sub TohyoShippai(pEx As Exception, pKaime() As KaimeCom.KaimeStruct)
        Try
            ' Shippai logs the failure line first, so the bought count appended next appears only
            ' in the result field of the end line.
            Shippai(pEx)
            ' _KaimeSu is the paid-bet count stored by the last TohyoNaiyo, so TohyoNaiyo must run
            ' before this call for the denominator to mean anything.
            _Kekka &= " 買えた" & KaetaSu(pKaime).ToString & "/" & _KaimeSu.ToString & "件"
        Catch
        End Try
    End Sub

    ''' <summary>
    ''' 一件の終わりを記録する。再試行の数と一件にかかった秒を添える。
    ''' </summary>
    Friend Sub Owari()
        Try
            Try
                Dim k As String = _Kekka
                ' If no result was ever recorded, for example when an exception escaped before
                ' Kekka, the end line says the case ended part way.
                If k = "" Then k = "不明（途中で終わった）"
                ' The result is masked and cut to 80 characters; Lg then masks and cuts the whole
                ' line again.
                Lg("終了 結果=" & Mijikaku(Kakusu(k), 80) & " 再試行" & _SaishiKai.ToString & "回 計" & Byo(_Kaishi))
            Catch
            End Try
        Finally
            'Lg は _AppID が空なら書かない。一件の終わりで制御識別と計数を外し、次の一件までは書かないようにする。
            _KakusuAtai = New String() {}
            ' These resets sit in Finally, so they run even if the end line fails. _Kekka and
            ' _TejunNo stay as they are until the next Kaishi resets them.
            _AppID = ""
            _KaimeSu = 0
            _KaimeKin = 0
        End Try
    End Sub

    ''' <summary>
    ''' 投票の場所を「年月日 場名(場コード) nR 買目n件」の体裁で返す。
    ''' </summary>
    ''' <param name="pKaisaibi">開催日である（YYYYMMDD 形式なら YYYY/MM/DD にする）。</param>
    ''' <param name="pKaijyoNo">開催場のコードである。</param>
    ''' <param name="pRaceNo">レース番号である。</param>
    ''' <param name="pKaime">買目の一覧である。</param>
    Friend Function TohyoBasho(pKaisaibi As String, pKaijyoNo As String, pRaceNo As String, pKaime() As KaimeCom.KaimeStruct) As String
        Try
            Dim pJouMei As String = ""
            Try
                ' A failed or empty lookup leaves the name blank, and the line then shows "場"
                ' before the code.
                pJouMei = (New KeibaInfo).GetKaijyoName(pKaijyoNo)
            Catch
            End Try
            Dim pKaimeSu As Integer = 0
            ' The bet array is used from index 1, so UBound is taken as the count and element 0 is
            ' not counted.
            If pKaime IsNot Nothing Then pKaimeSu = UBound(pKaime)
            Dim pHi As String = If(pKaisaibi, "")
            ' Only a value of exactly eight characters is split 4/2/2 with slashes; any other
            ' length is shown as given.
            If pHi.Length = 8 Then pHi = pHi.Substring(0, 4) & "/" & pHi.Substring(4, 2) & "/" & pHi.Substring(6, 2)
            ' Val drops leading zeros, so "05" becomes "5R". Here the count includes bets of 0
            ' yen, unlike TohyoNaiyo.
            Return pHi & " " & If(pJouMei <> "", pJouMei, "場") & "(" & pKaijyoNo & ") " & Val(pRaceNo).ToString & "R 買目" & pKaimeSu.ToString & "件"
        Catch
            ' On any error a bare "code raceR" is returned so the caller still has a place to log.
            Return pKaijyoNo & " " & pRaceNo & "R"
        End Try
    End Function

    ''' <summary>
    ''' 買目と掛け金の内容を一行にする。0円の買目は件数と合計から除き、内容は先頭10件まで載せる。
    ''' </summary>
    Friend Function TohyoNaiyo(pKaime() As KaimeCom.KaimeStruct) As String
        Try
            Dim nZen As Integer = 0
            Dim nKen As Integer = 0
            Dim kinGoukei As Long = 0
            Dim sb As New System.Text.StringBuilder
            If pKaime IsNot Nothing Then
                ' nZen counts every slot from 1 to UBound, including 0-yen bets, so the difference
                ' from nKen is the number left out.
                nZen = UBound(pKaime)
                For i As Integer = 1 To UBound(pKaime)
                    Dim k1 As Long = Gaku1(pKaime(i))
                    ' A bet counts only if both its own amount and the amount from Gaku1 are
                    ' positive.
                    If pKaime(i).konyuKin > 0 AndAlso k1 > 0 Then
                        nKen += 1
                        kinGoukei += k1
                        ' All paid bets go into the count and the total, but only the first ten
                        ' are written out.
                        If nKen <= 10 Then
                            sb.Append(" ").Append(ShikiMei(pKaime(i).kachishiki))
                            If pKaime(i).system > 0 Then sb.Append(HoshikiMei(pKaime(i).system))
                            sb.Append(" ").Append(If(pKaime(i).kaime, "")).Append("/").Append(k1.ToString("#,0")).Append("円")
                        End If
                    End If
                Next
            End If
            ' These stored figures feed TohyoSeiko, TohyoUketsuke and TohyoShippai later in the
            ' same case.
            _KaimeSu = nKen
            _KaimeKin = kinGoukei
            Dim sb1 As New System.Text.StringBuilder
            sb1.Append("買目").Append(nKen).Append("件 合計").Append(kinGoukei.ToString("#,0")).Append("円")
            ' With UBound 5 and 3 paid bets the text adds "（0円の2件は除く）".
            If nZen - nKen > 0 Then sb1.Append("（0円の").Append(nZen - nKen).Append("件は除く）")
            sb1.Append(" ").Append(sb.ToString.Trim)
            ' With 13 paid bets, ten are listed and "…ほか3件" follows.
            If nKen > 10 Then sb1.Append(" …ほか").Append(nKen - 10).Append("件")
            Return sb1.ToString
        Catch
            Return ""
        End Try
    End Function

    ''' <summary>
    ''' 投票の送信の後に、買えた件数と金額を数えて結果の一行にする。
    ''' 全件買えていれば「成功」、そうでなければ「一部成功」とする。
    ''' </summary>
    Friend Sub TohyoSeiko(pKaime() As KaimeCom.KaimeStruct)
        Try
            Dim nKaeta As Integer = 0
            Dim kinKaeta As Long = 0
            If pKaime IsNot Nothing Then
                For i As Integer = 1 To UBound(pKaime)
                    ' A bet counts as bought when its tohyoFlg is 1 and its amount is positive,
                    ' the same test as KaetaSu.
                    If pKaime(i).tohyoFlg = 1 AndAlso pKaime(i).konyuKin > 0 Then
                        nKaeta += 1
                        kinKaeta += Gaku1(pKaime(i))
                    End If
                Next
            End If
            ' The test is against the stored count. With _KaimeSu 4 and 3 bought the line reads
            ' "一部成功 買えた3/4件 …円"; if TohyoNaiyo never ran, _KaimeSu is 0 and any result reads "成功".
            Dim k As String = If(nKaeta >= _KaimeSu, "成功", "一部成功") & " 買えた" & nKaeta.ToString & "/" & _KaimeSu.ToString & "件 " & kinKaeta.ToString("#,0") & "円"
            Kekka(k)
        Catch
        End Try
    End Sub

    ''' <summary>
    ''' 受付番号が取れたとき、買目の件数と合計金額で成功を記録する。
    ''' </summary>
    Friend Sub TohyoUketsuke(pKaime() As KaimeCom.KaimeStruct)
        Try
            ' The count and amount come from the last TohyoNaiyo rather than from the array passed
            ' in.
            Kekka("成功 受付番号あり " & _KaimeSu.ToString & "件 " & _KaimeKin.ToString("#,0") & "円")
        Catch
        End Try
    End Sub

    ''' <summary>
    ''' 画面に受付の文言（pMoji）があれば手順を終えて成功を、なければ不明を結果として記録する。
    ''' </summary>
    Friend Sub UketsukeKekka(pHtml As String, pMoji As String, pMei As String, pTejunNo As Integer)
        Try
            ' A Nothing page goes to the unknown branch rather than raising an error.
            If pHtml IsNot Nothing AndAlso InStr(pHtml, pMoji) > 0 Then
                ' The step is logged before the result, so the step line comes first and the end
                ' line carries the success text.
                Tejun(pTejunNo)
                Kekka("成功 " & pMei & "指示を受け付けました")
            Else
                Kekka("不明 受付の文言が画面にない（" & pMei & "は残高照会で確かめる）")
            End If
        Catch
        End Try
    End Sub

    ''' <summary>
    ''' 残高照会の結果を結果の一行として記録する。
    ''' </summary>
    Friend Sub ZandakaKekka(pZ As IPAT.ZandakaInfoStruct)
        Try
            ' The five figures of the balance structure are formatted into one result line, which
            ' Owari repeats in the end line.
            Kekka("成功 購入限度額" & pZ.konyuGendoKin.ToString("#,0") & "円(" & pZ.konyuKanoBetSu.ToString & "ベット) 本日購入" & pZ.konyuKin.ToString("#,0") & "円 本日払戻" & pZ.haraimodoshiKin.ToString("#,0") & "円 受付" & pZ.uketsukeSu.ToString & "件")
        Catch
        End Try
    End Sub

    ''' <summary>
    ''' Counts bought bets using the same test as TohyoSeiko; a Nothing array or an error gives 0.
    ''' </summary>
    Private Function KaetaSu(pKaime() As KaimeCom.KaimeStruct) As Integer
        Dim n As Integer = 0
        Try
            If pKaime IsNot Nothing Then
                For i As Integer = 1 To UBound(pKaime)
                    If pKaime(i).tohyoFlg = 1 AndAlso pKaime(i).konyuKin > 0 Then n += 1
                Next
            End If
        Catch
        End Try
        Return n
    End Function

    Private Function Gaku1(k As KaimeCom.KaimeStruct) As Long
        ' For a system bet (system ≠ 0) the total is used when set. For example, system 2 with
        ' konyuKin 100 and konyuKinTotal 1000 gives 1000; otherwise konyuKin is returned.
        If k.system <> 0 AndAlso k.konyuKinTotal > 0 Then Return k.konyuKinTotal
        Return k.konyuKin
    End Function

    Private Function TejunMei(pNo As Integer) As String
        Try
            ' Any number outside the list, including negative ones and the step after the last,
            ' gives "".
            If pNo >= 0 AndAlso pNo < _TejunMei.Length Then Return _TejunMei(pNo)
        Catch
        End Try
        Return ""
    End Function

    Private Function ShikiMei(pShiki As Integer) As String
        ' Index 0 and numbers past the table give "式n", for example "式9".
        If pShiki >= 1 AndAlso pShiki < SHIKI_MEI.Length Then Return SHIKI_MEI(pShiki)
        Return "式" & pShiki.ToString
    End Function

    Private Function HoshikiMei(pSystem As Integer) As String
        ' The name is wrapped in parentheses so it can follow the bet-type name directly;
        ' TohyoNaiyo calls this only when system > 0.
        If pSystem >= 1 AndAlso pSystem < HOSHIKI_MEI.Length Then Return "(" & HOSHIKI_MEI(pSystem) & ")"
        Return "(方式" & pSystem.ToString & ")"
    End Function

    Private Function Byo(pKara As Date) As String
        Try
            ' Seconds are rounded to one decimal, so 2.34 s becomes "2.3秒".
            Return (Now - pKara).TotalSeconds.ToString("0.0") & "秒"
        Catch
            Return ""
        End Try
    End Function

    '----------------------------------------------------------------------------
    '例外の分類名を返す。BetException は区分を添える。
    '----------------------------------------------------------------------------
    Private Function Shubetsu(pEx As Exception) As String
        Try
            ' For Nothing the TypeOf test is false and the next check is skipped too, so the
            ' result is "?".
            If TypeOf pEx Is BetException Then Return "BetException:" & CType(pEx, BetException).GetErrKbn()
            If pEx IsNot Nothing Then Return pEx.GetType.Name
        Catch
        End Try
        Return "?"
    End Function

    '----------------------------------------------------------------------------
    '「理由=」（失敗・再試行の行）に載せる台詞を作る。
    'Message の1行目を100字までに縮め、BetException 以外は例外の型名を頭につける。
    '----------------------------------------------------------------------------
    Private Function Riyu(pEx As Exception) As String
        Try
            If pEx Is Nothing Then Return ""
            Dim s As String = If(pEx.Message, "")
            Dim i As Integer = s.IndexOfAny(New Char() {ChrW(13), ChrW(10)})
            ' Only text before the first line break is kept when the break is after the first
            ' character; a message that starts with a break is kept whole and Mijikaku turns the
            ' breaks into spaces.
            If i > 0 Then s = s.Substring(0, i)
            ' A BetException's message is shown without a type name, since Shubetsu already names
            ' it on failure lines.
            If TypeOf pEx Is BetException Then Return Mijikaku(Kakusu(s), 100)
            Return pEx.GetType.Name & ":" & Mijikaku(Kakusu(s), 100)
        Catch
        End Try
        Return ""
    End Function

    '----------------------------------------------------------------------------
    'タグと改行を取り除き、空白を詰めて pMax 字までに縮める。
    '----------------------------------------------------------------------------
    Friend Shared Function Mijikaku(s As String, pMax As Integer) As String
        Try
            If s Is Nothing Then Return ""
            ' Anything in angle brackets with 1 to 300 characters inside is treated as a tag and
            ' replaced by a space, so page fragments shrink to their text.
            Dim t As String = System.Text.RegularExpressions.Regex.Replace(s, "<[^>]{1,300}>", " ")
            t = System.Text.RegularExpressions.Regex.Replace(t, "[\r\n\t]+", " ")
            t = System.Text.RegularExpressions.Regex.Replace(t, " {2,}", " ").Trim
            ' A 205-character text with pMax 200 becomes the first 200 characters plus "…", 201 in
            ' all.
            If t.Length > pMax Then t = t.Substring(0, pMax) & "…"
            Return t
        Catch
            Return ""
        End Try
    End Function

    '----------------------------------------------------------------------------
    '記録に載せる文から、この一件の隠す値と伏せるべき値を隠す（****）。
    '----------------------------------------------------------------------------
    Friend Function Kakusu(s As String) As String
        ' Uses the values stored by Kaishi, so after Owari only the generic patterns in KakusuMoji
        ' still apply.
        Return KakusuMoji(s, _KakusuAtai)
    End Function

    ''' <summary>
    ''' 文に含まれる既知の値（pAtai）、IPAT の伏字の対象、8桁以上の数字の連なり、
    ''' 暗証番号・パスワード等の名前に続く値を隠す（****）。
    ''' </summary>
    Friend Shared Function KakusuMoji(s As String, pAtai() As String) As String
        Try
            If s Is Nothing Then Return ""
            Dim t As String = s
            If pAtai IsNot Nothing Then
                For Each a As String In pAtai
                    ' The known values are replaced as exact substrings in array order; Kaishi
                    ' sorts them longest first.
                    If a <> "" Then t = t.Replace(a, "****")
                Next
            End If
            ' The IPAT-specific masking runs after the known values and before the generic
            ' patterns.
            t = IPAT.MaskIpatLog(t)
            ' Any run of eight or more digits becomes "****", for example a ten-digit number
            ' inside a message.
            t = System.Text.RegularExpressions.Regex.Replace(t, "\d{8,}", "****")
            ' A keyword followed by a colon or equals sign, either half-width or full-width, keeps
            ' the keyword and separator and loses the value up to the next space or listed
            ' punctuation. For example, "暗証番号=1234" becomes "暗証番号=****"; case is ignored, so
            ' "PASSWORD: x" is also masked.
            t = System.Text.RegularExpressions.Regex.Replace(t,
                "(INET-?ID|加入者番号|暗証番号|パスワード|P-?ARS(?:番号)?|カード番号|生年月日|誕生日|password|passwd|pass|pin)(\s*[:：=＝]\s*)[^\s,、。;&]+",
                "$1$2****", System.Text.RegularExpressions.RegexOptions.IgnoreCase)
            Return t
        Catch
            ' On any error a fixed notice is returned instead of the unmasked text.
            Return "（ログの文を伏せられなかったので出しません）"
        End Try
    End Function

End Class
