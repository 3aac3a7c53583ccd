''' <summary>
''' Shows betting balance figures in a fixed grid of labels: cumulative and today's purchase, payout
''' and net amounts, plus the purchasable count and purchase limit. The constructor lays out the
''' labels, sets their titles and restores the last saved figures from the current-user registry.
''' The refresh button reads the selected login slot, queries IPAT.ZandakaShokai, formats the result
''' into the labels and saves the label texts back. The clear button zeroes the labels and saves
''' them the same way. The layout fields drive both SetGamenLayout and the Paint backgrounds, so
''' changing one of them moves labels and panels together.
''' </summary>
Friend Class ZandakaForm

    '画面INFOレイアウト用変数
    Private INFO1_OFFSET_TOP As Integer = 15
    ''' <summary>
    ''' All layout values are in pixels, and each position below is built from these fields by
    ''' adding them up.
    ''' </summary>
    Private INFO1_OFFSET_LEFT As Integer = 15
    ''' <summary>
    ''' Every label in both grids gets this height, and each row advances by it plus
    ''' HEIGHT_INFO_INTERVAL, which is 34 pixels.
    ''' </summary>
    Private HEIGHT_INFO_CELL As Integer = 33
    ''' <summary>
    ''' This 1-pixel gap between cells leaves the BurlyWood fill drawn in Paint visible, so it shows
    ''' as grid lines between the labels.
    ''' </summary>
    Private HEIGHT_INFO_INTERVAL As Integer = 1
    Private WIDTH_INFO_TITLE As Integer = 120
    Private WIDTH_INFO_VALUE As Integer = 160
    Private WIDTH_INFO_INTERVAL As Integer = 1

    ''' <summary>
    ''' Top of the second block, which holds the purchasable count and the limit. It must stay below
    ''' the first block, which ends at pixel 152 (15 + 34 × 4 + 1).
    ''' </summary>
    Private INFO2_OFFSET_TOP As Integer = 180
    Private INFO2_OFFSET_LEFT As Integer = 15


    ''' <summary>
    ''' コンストラクタ
    ''' </summary>
    ''' <remarks></remarks>
    Public Sub New()

        InitializeComponent()

        ' InitializeComponent must run first because it creates the labels. Then the layout is
        ' applied, the titles are set and the saved values are restored, so the form opens showing
        ' the last fetched figures without contacting the server.
        Me.Icon = My.Resources.softicon

        'レイアウトの変更
        SetGamenLayout()

        LblLeftTitle1.Text = "購入金額"
        LblLeftTitle2.Text = "払戻金額"
        LblLeftTitle3.Text = "収支金額"

        LblTopTitle1.Text = "累計"
        LblTopTitle2.Text = "本日"

        LblLeftTitle4.Text = "購入可能件数"
        LblLeftTitle5.Text = "購入限度額"

        'レジストリから読込
        ReadZandaka()

    End Sub

    ''' <summary>
    ''' 閉じるボタン押下イベント
    ''' </summary>
    ''' <param name="eventSender"></param>
    ''' <param name="eventArgs"></param>
    ''' <remarks></remarks>
    Private Sub BtnClose_Click(eventSender As Object, eventArgs As EventArgs) Handles BtnClose.Click
        Try
            ' Closing does not save anything, because refresh and clear have already written the
            ' values to the registry.
            Me.Close()
        Catch ex As Exception
            ExceptionProcess(ex)
        End Try
    End Sub

    ''' <summary>
    ''' 残高情報をレジストリへ書込
    ''' </summary>
    ''' <remarks></remarks>
    Private Sub RecordZandaka()
        Try

            ' The label text is stored exactly as shown, including thousands separators and the
            ' 円/件 suffix, so ReadZandaka can copy it straight back into the labels without any
            ' formatting.
            RegistryCom.SaveCurrentUserRegistry("Zandaka", "RuikeiKonyuKin", LblInfoValue1_1.Text)
            RegistryCom.SaveCurrentUserRegistry("Zandaka", "RuikeiHaraimodoshi", LblInfoValue1_2.Text)
            RegistryCom.SaveCurrentUserRegistry("Zandaka", "RuikeiShushi", LblInfoValue1_3.Text)

            RegistryCom.SaveCurrentUserRegistry("Zandaka", "KonyuKin", LblInfoValue2_1.Text)
            RegistryCom.SaveCurrentUserRegistry("Zandaka", "Haraimodoshi", LblInfoValue2_2.Text)
            RegistryCom.SaveCurrentUserRegistry("Zandaka", "Shushi", LblInfoValue2_3.Text)

            RegistryCom.SaveCurrentUserRegistry("Zandaka", "KonyuKanoKensu", LblInfoValue4.Text)
            RegistryCom.SaveCurrentUserRegistry("Zandaka", "KonyuGendoKin", LblInfoValue5.Text)

        Catch ex As Exception
            ExceptionProcess(ex)
        End Try
    End Sub

    ''' <summary>
    ''' レジストリから前回の残高情報を読込
    ''' </summary>
    ''' <remarks></remarks>
    Private Sub ReadZandaka()
        Try

            ' The default values match what BtnClear_Click writes, so a first run looks the same
            ' as a cleared form. If one read throws, the labels after it keep their designer text.
            LblInfoValue1_1.Text = RegistryCom.GetCurrentUserRegistry("Zandaka", "RuikeiKonyuKin", "0 円")
            LblInfoValue1_2.Text = RegistryCom.GetCurrentUserRegistry("Zandaka", "RuikeiHaraimodoshi", "0 円")
            LblInfoValue1_3.Text = RegistryCom.GetCurrentUserRegistry("Zandaka", "RuikeiShushi", "0 円")
            LblInfoValue2_1.Text = RegistryCom.GetCurrentUserRegistry("Zandaka", "KonyuKin", "0 円")
            LblInfoValue2_2.Text = RegistryCom.GetCurrentUserRegistry("Zandaka", "Haraimodoshi", "0 円")
            LblInfoValue2_3.Text = RegistryCom.GetCurrentUserRegistry("Zandaka", "Shushi", "0 円")
            LblInfoValue4.Text = RegistryCom.GetCurrentUserRegistry("Zandaka", "KonyuKanoKensu", "0 件")
            LblInfoValue5.Text = RegistryCom.GetCurrentUserRegistry("Zandaka", "KonyuGendoKin", "0 円")

        Catch ex As Exception
            ExceptionProcess(ex)
        End Try
    End Sub


    ''' <summary>
    ''' ボタンの状態を一括制御
    ''' </summary>
    ''' <param name="pEnable"></param>
    ''' <remarks></remarks>
    Private Sub ButtonState(pEnable As Boolean)
        Try
            ' Refresh and clear disable all three buttons while they work, so the same action
            ' cannot run twice and the form cannot be closed halfway through. Both re-enable them
            ' in Finally.
            BtnZandaka.Enabled = pEnable
            BtnClear.Enabled = pEnable
            BtnClose.Enabled = pEnable
        Catch ex As Exception
            ExceptionProcess(ex)
        End Try
    End Sub

    ''' <summary>
    ''' データ更新ボタン押下イベント
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    Private Sub BtnZandaka_Click(sender As Object, e As EventArgs) Handles BtnZandaka.Click

        Try
            '各種ボタン活性可制御
            ButtonState(False)

            ' vTemp picks one of three saved login slots. Any stored value other than "2" or "3",
            ' and a missing value, falls back to slot "1".
            Dim vTemp As String = "1"
            If RegistryCom.GetCurrentUserRegistry(REG_LOGIN_SUBKEY, "LoginInfo", "1") = "1" Then
                vTemp = "1"
            ElseIf RegistryCom.GetCurrentUserRegistry(REG_LOGIN_SUBKEY, "LoginInfo", "1") = "2" Then
                vTemp = "2"
            ElseIf RegistryCom.GetCurrentUserRegistry(REG_LOGIN_SUBKEY, "LoginInfo", "1") = "3" Then
                vTemp = "3"
            End If

            Dim pLoginInfo As KeibaCom.IPAT.LoginInfoStruct
            ' The slot number is added to each key name, so slot 2 reads "NetId2", "KanyuNo2" and
            ' so on. A missing credential becomes an empty string.
            pLoginInfo.netId = RegistryCom.GetCurrentUserRegistry(REG_LOGIN_SUBKEY, "NetId" & vTemp, "")
            pLoginInfo.kanyuNo = RegistryCom.GetCurrentUserRegistry(REG_LOGIN_SUBKEY, "KanyuNo" & vTemp, "")
            pLoginInfo.anshoNo = RegistryCom.GetCurrentUserRegistry(REG_LOGIN_SUBKEY, "AnshoNo" & vTemp, "")
            pLoginInfo.p_arsNo = RegistryCom.GetCurrentUserRegistry(REG_LOGIN_SUBKEY, "P_ArsNo" & vTemp, "")

            ' The query runs synchronously on the UI thread. If it throws, no label has been
            ' changed yet and nothing is saved.
            Dim sZandakaData As KeibaCom.IPAT.ZandakaInfoStruct = IPAT.ZandakaShokai(APP_NAME, pLoginInfo)

            LblInfoValue1_1.Text = sZandakaData.konyuKinRuikei.ToString("#,##0") & " 円"
            LblInfoValue1_2.Text = sZandakaData.haraimodoshiKinRuikei.ToString("#,##0") & " 円"
            ' A positive net amount gets an explicit "+", and a negative one keeps the "-" from
            ' the number format. For example, a purchase of 1000 and a payout of 2500 shows
            ' "+1,500 円", the reverse shows "-1,500 円", and equal amounts show "0 円".
            If sZandakaData.haraimodoshiKinRuikei - sZandakaData.konyuKinRuikei > 0 Then
                LblInfoValue1_3.Text = "+" & (sZandakaData.haraimodoshiKinRuikei - sZandakaData.konyuKinRuikei).ToString("#,##0") & " 円"
            Else
                LblInfoValue1_3.Text = (sZandakaData.haraimodoshiKinRuikei - sZandakaData.konyuKinRuikei).ToString("#,##0") & " 円"
            End If
            LblInfoValue2_1.Text = sZandakaData.konyuKin.ToString("#,##0") & " 円"
            LblInfoValue2_2.Text = sZandakaData.haraimodoshiKin.ToString("#,##0") & " 円"
            ' Today's net amount follows the same sign rule as the cumulative one above, using the
            ' same-day purchase and payout.
            If sZandakaData.haraimodoshiKin - sZandakaData.konyuKin > 0 Then
                LblInfoValue2_3.Text = "+" & (sZandakaData.haraimodoshiKin - sZandakaData.konyuKin).ToString("#,##0") & " 円"
            Else
                LblInfoValue2_3.Text = (sZandakaData.haraimodoshiKin - sZandakaData.konyuKin).ToString("#,##0") & " 円"
            End If
            ' Only this value uses the 件 count suffix. ReadZandaka's default for this key uses it
            ' too.
            LblInfoValue4.Text = sZandakaData.konyuKanoBetSu.ToString("#,##0") & " 件"
            LblInfoValue5.Text = sZandakaData.konyuGendoKin.ToString("#,##0") & " 円"

            '取得した残高情報をレジストリへ格納
            RecordZandaka()

        Catch ex As Exception
            ' Refresh errors, such as a login or network failure, are shown to the user in a
            ' message box instead of going through ExceptionProcess.
            MessageBox.Show(ex.Message, APP_TITLE, MessageBoxButtons.OK, MessageBoxIcon.Error)
        Finally
            '各種ボタン活性可制御
            ButtonState(True)
        End Try

    End Sub

    ''' <summary>
    ''' クリアボタン押下イベント
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    Private Sub BtnClear_Click(sender As Object, e As EventArgs) Handles BtnClear.Click
        Try
            '各種ボタン活性可制御
            ButtonState(False)
            ' Only the local display and the registry are reset. Nothing is sent to the server,
            ' and the next refresh fills in real figures again.
            LblInfoValue1_1.Text = "0 円"
            LblInfoValue1_2.Text = "0 円"
            LblInfoValue1_3.Text = "0 円"
            LblInfoValue2_1.Text = "0 円"
            LblInfoValue2_2.Text = "0 円"
            LblInfoValue2_3.Text = "0 円"
            LblInfoValue4.Text = "0 件"
            LblInfoValue5.Text = "0 円"

            'クリアした残高情報をレジストリへ格納
            RecordZandaka()

        Catch ex As Exception
            ExceptionProcess(ex)
        Finally
            '各種ボタン活性可制御
            ButtonState(True)
        End Try


    End Sub

    ''' <summary>
    ''' 画面項目のレイアウト設定
    ''' </summary>
    ''' <remarks></remarks>
    Private Sub SetGamenLayout()
        Try

            'INFO1セル位置計算
            Dim vLeft1 As Integer = INFO1_OFFSET_LEFT + WIDTH_INFO_INTERVAL
            ' With the current fields, the columns start at x = 16, 137 and 298, and the rows
            ' start at y = 16, 50, 84 and 118. The grid is three columns by four rows, and the
            ' top-left cell is left empty.
            Dim vLeft2 As Integer = vLeft1 + WIDTH_INFO_TITLE + WIDTH_INFO_INTERVAL
            Dim vLeft3 As Integer = vLeft2 + WIDTH_INFO_VALUE + WIDTH_INFO_INTERVAL
            Dim vTop1 As Integer = INFO1_OFFSET_TOP + HEIGHT_INFO_INTERVAL
            Dim vTop2 As Integer = vTop1 + HEIGHT_INFO_CELL + HEIGHT_INFO_INTERVAL
            Dim vTop3 As Integer = vTop2 + HEIGHT_INFO_CELL + HEIGHT_INFO_INTERVAL
            Dim vTop4 As Integer = vTop3 + HEIGHT_INFO_CELL + HEIGHT_INFO_INTERVAL

            ' The row titles sit in the first column on rows 2 to 4. The column titles 累計 and 本日
            ' sit on row 1 above the two value columns.
            With LblLeftTitle1
                .Height = HEIGHT_INFO_CELL
                .Width = WIDTH_INFO_TITLE
                .Top = vTop2
                .Left = vLeft1
            End With

            With LblLeftTitle2
                .Height = HEIGHT_INFO_CELL
                .Width = WIDTH_INFO_TITLE
                .Top = vTop3
                .Left = vLeft1
            End With

            With LblLeftTitle3
                .Height = HEIGHT_INFO_CELL
                .Width = WIDTH_INFO_TITLE
                .Top = vTop4
                .Left = vLeft1
            End With

            With LblTopTitle1
                .Height = HEIGHT_INFO_CELL
                .Width = WIDTH_INFO_VALUE
                .Top = vTop1
                .Left = vLeft2
            End With

            With LblTopTitle2
                .Height = HEIGHT_INFO_CELL
                .Width = WIDTH_INFO_VALUE
                .Top = vTop1
                .Left = vLeft3
            End With

            With LblInfoValue1_1
                .Height = HEIGHT_INFO_CELL
                .Width = WIDTH_INFO_VALUE
                .Top = vTop2
                .Left = vLeft2
            End With

            With LblInfoValue1_2
                .Height = HEIGHT_INFO_CELL
                .Width = WIDTH_INFO_VALUE
                .Top = vTop3
                .Left = vLeft2
            End With

            With LblInfoValue1_3
                .Height = HEIGHT_INFO_CELL
                .Width = WIDTH_INFO_VALUE
                .Top = vTop4
                .Left = vLeft2
            End With

            With LblInfoValue2_1
                .Height = HEIGHT_INFO_CELL
                .Width = WIDTH_INFO_VALUE
                .Top = vTop2
                .Left = vLeft3
            End With

            With LblInfoValue2_2
                .Height = HEIGHT_INFO_CELL
                .Width = WIDTH_INFO_VALUE
                .Top = vTop3
                .Left = vLeft3
            End With

            With LblInfoValue2_3
                .Height = HEIGHT_INFO_CELL
                .Width = WIDTH_INFO_VALUE
                .Top = vTop4
                .Left = vLeft3
            End With

            'INFO2セル位置計算
            Dim vLeft11 As Integer = INFO2_OFFSET_LEFT + WIDTH_INFO_INTERVAL
            ' vLeft12 is built from vLeft1, giving 137. This lines the value column up under the
            ' 累計 column of the block above.
            Dim vLeft12 As Integer = vLeft1 + WIDTH_INFO_TITLE + WIDTH_INFO_INTERVAL
            ' The two rows of the second block start at y = 181 and y = 215.
            Dim vTop11 As Integer = INFO2_OFFSET_TOP + HEIGHT_INFO_INTERVAL
            Dim vTop12 As Integer = vTop11 + HEIGHT_INFO_CELL + HEIGHT_INFO_INTERVAL

            With LblLeftTitle4
                .Height = HEIGHT_INFO_CELL
                .Width = WIDTH_INFO_TITLE
                .Top = vTop11
                .Left = vLeft11
            End With

            With LblLeftTitle5
                .Height = HEIGHT_INFO_CELL
                .Width = WIDTH_INFO_TITLE
                .Top = vTop12
                .Left = vLeft11
            End With

            With LblInfoValue4
                .Height = HEIGHT_INFO_CELL
                .Width = WIDTH_INFO_VALUE
                .Top = vTop11
                .Left = vLeft12
            End With

            With LblInfoValue5
                .Height = HEIGHT_INFO_CELL
                .Width = WIDTH_INFO_VALUE
                .Top = vTop12
                .Left = vLeft12
            End With

        Catch ex As Exception
            ExceptionProcess(ex)
        End Try
    End Sub

    ''' <summary>
    ''' 画面項目背景パネル描画
    ''' </summary>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    Private Sub SetGamenLayoutBack(e As System.Windows.Forms.PaintEventArgs)
        Try

            'Panel1
            Dim vTop As Integer = INFO1_OFFSET_TOP
            ' Panel 1 sits behind the column titles and all six values: x 136 to 459 and y 15 to
            ' 152 (width 323, height 137). It is 1 pixel larger than the labels on each side, so a
            ' border shows around them.
            Dim vLeft As Integer = INFO1_OFFSET_LEFT + WIDTH_INFO_TITLE + WIDTH_INFO_INTERVAL
            Dim vWidth As Integer = WIDTH_INFO_VALUE * 2 + WIDTH_INFO_INTERVAL * 3
            Dim vHeight As Integer = (HEIGHT_INFO_CELL + HEIGHT_INFO_INTERVAL) * 4 + HEIGHT_INFO_INTERVAL

            'パネル表示(Panel1)
            e.Graphics.FillRectangle(Brushes.BurlyWood, vLeft, vTop, vWidth, vHeight)

            'Panel2
            vTop = INFO1_OFFSET_TOP + HEIGHT_INFO_CELL + HEIGHT_INFO_INTERVAL
            ' Panel 2 sits behind the three row titles, starting one row down at y = 49. It covers
            ' x 15 to 137 and is 103 pixels high, which leaves the top-left cell unfilled.
            vLeft = INFO1_OFFSET_LEFT
            vWidth = WIDTH_INFO_TITLE + WIDTH_INFO_INTERVAL * 2
            vHeight = (HEIGHT_INFO_CELL + HEIGHT_INFO_INTERVAL) * 3 + HEIGHT_INFO_INTERVAL

            'パネル表示(Panel2)
            e.Graphics.FillRectangle(Brushes.BurlyWood, vLeft, vTop, vWidth, vHeight)

            'Panel3
            vTop = INFO2_OFFSET_TOP
            ' Panel 3 sits behind the second block: x 15 to 298 and y 180 to 249 (width 283,
            ' height 69).
            vLeft = INFO2_OFFSET_LEFT
            vWidth = WIDTH_INFO_TITLE + WIDTH_INFO_VALUE + WIDTH_INFO_INTERVAL * 3
            vHeight = (HEIGHT_INFO_CELL + HEIGHT_INFO_INTERVAL) * 2 + HEIGHT_INFO_INTERVAL

            'パネル表示(Panel3)
            e.Graphics.FillRectangle(Brushes.BurlyWood, vLeft, vTop, vWidth, vHeight)

        Catch ex As Exception
            ExceptionProcess(ex)
        End Try
    End Sub

    ''' <summary>
    ''' Whatever is drawn on the form surface is lost when the window is invalidated, so the
    ''' backgrounds are redrawn on every Paint.
    ''' </summary>
    Private Sub ZandakaForm_Paint(sender As Object, e As System.Windows.Forms.PaintEventArgs) Handles MyBase.Paint
        'パネル描画
        SetGamenLayoutBack(e)
    End Sub
End Class
