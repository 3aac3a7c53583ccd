''' <summary>
''' Dialog that edits eight odds adjustment percentages stored under the current user's registry
''' subkey REG_SHIKINHAIBUN_SUBKEY. The constructor fills the eight spin boxes through GetReg,
''' passing REG_INI_ODDS_ADJUSTMENT_PERCENTAGE as the default for each name. BtnOK_Click writes the
''' values back through SaveReg, sets DialogResult to OK and closes the form. BtnCancel_Click closes
''' the form without saving.
''' </summary>
Friend Class OddsAdjustmentForm

    '　コンストラクタ
    Public Sub New()

        ' この呼び出しは、コンポーネント デザイナで必要です。
        InitializeComponent()

        ' InitializeComponent must run first, since GetReg writes into the spin boxes it creates.
        Try

            ' アイコン設定
            Me.Icon = My.Resources.softicon

            'レジストリ取得
            GetReg()

            ' ダイアログボックスの戻り値を代入
            Me.DialogResult = DialogResult.No

        Catch ex As Exception
            ' Errors from setting the icon or loading the registry go to ExceptionProcess instead
            ' of escaping the constructor, so the form is still created.
            ExceptionProcess(ex)
        End Try

    End Sub

    ''' <summary>
    ''' Each stored value comes back as text and is converted with CInt. A non-numeric value, or one
    ''' outside a spin box's Minimum–Maximum range, throws; loading stops at that box and the later
    ''' boxes keep their designer values.
    ''' </summary>
    Private Sub GetReg()

        Try

            'レジストリ取得
            Me.NumericUpDownOdds1AdjustmentPercentage.Value = CInt(RegistryCom.GetCurrentUserRegistry(REG_SHIKINHAIBUN_SUBKEY, "Odds1AdjustmentPercentage", REG_INI_ODDS_ADJUSTMENT_PERCENTAGE.ToString()))
            Me.NumericUpDownOdds2AdjustmentPercentage.Value = CInt(RegistryCom.GetCurrentUserRegistry(REG_SHIKINHAIBUN_SUBKEY, "Odds2AdjustmentPercentage", REG_INI_ODDS_ADJUSTMENT_PERCENTAGE.ToString()))
            Me.NumericUpDownOdds3AdjustmentPercentage.Value = CInt(RegistryCom.GetCurrentUserRegistry(REG_SHIKINHAIBUN_SUBKEY, "Odds3AdjustmentPercentage", REG_INI_ODDS_ADJUSTMENT_PERCENTAGE.ToString()))
            Me.NumericUpDownOdds4AdjustmentPercentage.Value = CInt(RegistryCom.GetCurrentUserRegistry(REG_SHIKINHAIBUN_SUBKEY, "Odds4AdjustmentPercentage", REG_INI_ODDS_ADJUSTMENT_PERCENTAGE.ToString()))
            Me.NumericUpDownOdds5AdjustmentPercentage.Value = CInt(RegistryCom.GetCurrentUserRegistry(REG_SHIKINHAIBUN_SUBKEY, "Odds5AdjustmentPercentage", REG_INI_ODDS_ADJUSTMENT_PERCENTAGE.ToString()))
            Me.NumericUpDownOdds6AdjustmentPercentage.Value = CInt(RegistryCom.GetCurrentUserRegistry(REG_SHIKINHAIBUN_SUBKEY, "Odds6AdjustmentPercentage", REG_INI_ODDS_ADJUSTMENT_PERCENTAGE.ToString()))
            Me.NumericUpDownOdds7AdjustmentPercentage.Value = CInt(RegistryCom.GetCurrentUserRegistry(REG_SHIKINHAIBUN_SUBKEY, "Odds7AdjustmentPercentage", REG_INI_ODDS_ADJUSTMENT_PERCENTAGE.ToString()))
            Me.NumericUpDownOdds8AdjustmentPercentage.Value = CInt(RegistryCom.GetCurrentUserRegistry(REG_SHIKINHAIBUN_SUBKEY, "Odds8AdjustmentPercentage", REG_INI_ODDS_ADJUSTMENT_PERCENTAGE.ToString()))

        Catch ex As Exception
            ExceptionProcess(ex)
        End Try

    End Sub

    ''' <summary>
    ''' Writes each spin box's Decimal value under the same eight names GetReg reads, so a name
    ''' changed in only one of the two methods makes that setting fall back to the default on the
    ''' next load.
    ''' </summary>
    Private Sub SaveReg()

        Try

            'レジストリ保存
            RegistryCom.SaveCurrentUserRegistry(REG_SHIKINHAIBUN_SUBKEY, "Odds1AdjustmentPercentage", Me.NumericUpDownOdds1AdjustmentPercentage.Value)
            RegistryCom.SaveCurrentUserRegistry(REG_SHIKINHAIBUN_SUBKEY, "Odds2AdjustmentPercentage", Me.NumericUpDownOdds2AdjustmentPercentage.Value)
            RegistryCom.SaveCurrentUserRegistry(REG_SHIKINHAIBUN_SUBKEY, "Odds3AdjustmentPercentage", Me.NumericUpDownOdds3AdjustmentPercentage.Value)
            RegistryCom.SaveCurrentUserRegistry(REG_SHIKINHAIBUN_SUBKEY, "Odds4AdjustmentPercentage", Me.NumericUpDownOdds4AdjustmentPercentage.Value)
            RegistryCom.SaveCurrentUserRegistry(REG_SHIKINHAIBUN_SUBKEY, "Odds5AdjustmentPercentage", Me.NumericUpDownOdds5AdjustmentPercentage.Value)
            RegistryCom.SaveCurrentUserRegistry(REG_SHIKINHAIBUN_SUBKEY, "Odds6AdjustmentPercentage", Me.NumericUpDownOdds6AdjustmentPercentage.Value)
            RegistryCom.SaveCurrentUserRegistry(REG_SHIKINHAIBUN_SUBKEY, "Odds7AdjustmentPercentage", Me.NumericUpDownOdds7AdjustmentPercentage.Value)
            RegistryCom.SaveCurrentUserRegistry(REG_SHIKINHAIBUN_SUBKEY, "Odds8AdjustmentPercentage", Me.NumericUpDownOdds8AdjustmentPercentage.Value)

        Catch ex As Exception
            ' A failure part-way leaves the names before it already written.
            ExceptionProcess(ex)
        End Try

    End Sub

    '　ウインドウ閉じる
    Private Sub BtnCancel_Click(sender As Object, e As EventArgs) Handles BtnCancel.Click
        ' SaveReg is not called here, so edits in the spin boxes are discarded and the registry
        ' keeps its previous values.
        Try

            '　ウインドウ閉じる
            Me.Close()

        Catch ex As Exception
            ExceptionProcess(ex)
        End Try
    End Sub

    '　OKボタン押下
    Private Sub BtnOK_Click(sender As Object, e As EventArgs) Handles BtnOK.Click
        ' SaveReg handles its own exceptions, so even a failed save still sets OK and closes the
        ' dialog.
        Try

            'レジストリ登録
            SaveReg()

            ' ダイアログボックスの戻り値を代入
            Me.DialogResult = DialogResult.OK

            '　ウインドウ閉じる
            Me.Close()

        Catch ex As Exception
            ExceptionProcess(ex)
        End Try
    End Sub

End Class
