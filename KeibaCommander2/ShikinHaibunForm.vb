''' <summary>
''' Dialog for choosing one of three fund allocation modes and their amounts, kept between sessions
''' in the current user's registry under one subkey. The constructor fills the amount list, restores
''' the saved amounts and checks the saved mode's radio button, whose CheckedChanged handler then
''' enables only the inputs for that mode and highlights its caption. The button that fetches a loss
''' amount from ShushiForm is enabled in the second mode and disabled in the other two. OK writes
''' the checked mode and its amounts and returns DialogResult.OK, while Cancel returns
''' DialogResult.No and writes nothing.
''' </summary>
Friend Class ShikinHaibunForm
        ''' <summary>
        ''' Caption colors for a radio button when it becomes checked or unchecked.
        ''' </summary>
        Dim FR_COLOR_CHK_ON As System.Drawing.Color = System.Drawing.SystemColors.Highlight
        Dim FR_COLOR_CHK_OFF As System.Drawing.Color = System.Drawing.SystemColors.ControlText
        Public Sub New()
            MyBase.New()

            InitializeComponent()

            Me.Icon = My.Resources.softicon
            ' The list holds 100 to 10000 in steps of 100, so index i shows (i + 1) * 100. For
            ' example, index 0 is "100" and index 9 is "1000".
            For KinitsuKin As Integer = 1 To 100
                Me.CboKinitsuKin.Items.Add((KinitsuKin * 100).ToString)
            Next KinitsuKin
            ' The registry holds the list index, not the amount. The default "0" selects 100.
            Me.CboKinitsuKin.SelectedIndex = CInt(RegistryCom.GetCurrentUserRegistry(REG_SHIKINHAIBUN_SUBKEY, "Kin1", "0"))
            ' NumericUpDown throws if the assigned value falls outside its Minimum and Maximum, so
            ' stored values must stay within the designer ranges.
            Me.NumericUpDownRieki.Value = CInt(RegistryCom.GetCurrentUserRegistry(REG_SHIKINHAIBUN_SUBKEY, "Kin2", "1000"))
            Me.NumericUpDownSonkin.Value = CInt(RegistryCom.GetCurrentUserRegistry(REG_SHIKINHAIBUN_SUBKEY, "Kin2_Sonkin", "0"))
            Me.NumericUpDowntSogaku.Value = CInt(RegistryCom.GetCurrentUserRegistry(REG_SHIKINHAIBUN_SUBKEY, "Kin3", "5000"))
            ' Setting Checked here raises that button's CheckedChanged handler, which sets which
            ' inputs are enabled. A stored value other than "1", "2" or "3" checks nothing, and
            ' the inputs keep their designer states.
            Select Case RegistryCom.GetCurrentUserRegistry(REG_SHIKINHAIBUN_SUBKEY, "ShikinHaibun", "1")
            Case "1"
                Me.RdoShikinHaibun1.Checked = True
            Case "2"
                Me.RdoShikinHaibun2.Checked = True
            Case "3"
                Me.RdoShikinHaibun3.Checked = True
            End Select
        End Sub
        ''' <summary>
        ''' 均等金額ラジオボタンイベント
        ''' </summary>
        ''' <param name="sender"></param>
        ''' <param name="e"></param>
        ''' <remarks></remarks>
        Private Sub RdoShikinHaibun1_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles RdoShikinHaibun1.CheckedChanged
            ' The Else branch only restores the caption color. Enabling inputs is left to the
            ' handler of the button that became checked.
            If Me.RdoShikinHaibun1.Checked = True Then
                Me.RdoShikinHaibun1.ForeColor = FR_COLOR_CHK_ON
                Me.CboKinitsuKin.Enabled = True
                Me.NumericUpDownSonkin.Enabled = False
                Me.BtnShushiHyo.Enabled = False
                Me.NumericUpDownRieki.Enabled = False
                Me.NumericUpDowntSogaku.Enabled = False
            Else
                Me.RdoShikinHaibun1.ForeColor = FR_COLOR_CHK_OFF
            End If
        End Sub
        ''' <summary>
        ''' 目標利益回収ラジオボタンイベント
        ''' </summary>
        ''' <param name="sender"></param>
        ''' <param name="e"></param>
        ''' <remarks></remarks>
        Private Sub RdoShikinHaibun2_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles RdoShikinHaibun2.CheckedChanged
            If Me.RdoShikinHaibun2.Checked = True Then
                Me.RdoShikinHaibun2.ForeColor = FR_COLOR_CHK_ON
                Me.CboKinitsuKin.Enabled = False
                Me.NumericUpDownSonkin.Enabled = True
                Me.BtnShushiHyo.Enabled = True
                Me.NumericUpDownRieki.Enabled = True
                Me.NumericUpDowntSogaku.Enabled = False
            Else
                Me.RdoShikinHaibun2.ForeColor = FR_COLOR_CHK_OFF
            End If
        End Sub
        ''' <summary>
        ''' 総額指定ラジオボタンイベント
        ''' </summary>
        ''' <param name="sender"></param>
        ''' <param name="e"></param>
        ''' <remarks></remarks>
        Private Sub RdoShikinHaibun3_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles RdoShikinHaibun3.CheckedChanged
            If Me.RdoShikinHaibun3.Checked = True Then
                Me.RdoShikinHaibun3.ForeColor = FR_COLOR_CHK_ON
                Me.CboKinitsuKin.Enabled = False
                Me.NumericUpDownSonkin.Enabled = False
                Me.BtnShushiHyo.Enabled = False
                Me.NumericUpDownRieki.Enabled = False
                Me.NumericUpDowntSogaku.Enabled = True
            Else
                Me.RdoShikinHaibun3.ForeColor = FR_COLOR_CHK_OFF
            End If
        End Sub
        ''' <summary>
        ''' 収支表から取得ボタンイベント
        ''' </summary>
        ''' <param name="sender"></param>
        ''' <param name="e"></param>
        ''' <remarks></remarks>
        Private Sub BtnShushiHyo_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtnShushiHyo.Click
            ' The dialog is disposed when the Using block ends. The loss field is overwritten only
            ' if ShushiForm closes with OK.
            Using f As New ShushiForm(1, Nothing)
                If f.ShowDialog() = System.Windows.Forms.DialogResult.OK Then
                    Me.NumericUpDownSonkin.Value = f.GetSonkin()
                End If
            End Using
        End Sub
        ''' <summary>
        ''' キャンセルボタンイベント
        ''' </summary>
        ''' <param name="sender"></param>
        ''' <param name="e"></param>
        ''' <remarks></remarks>
        Private Sub BtnCancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtnCancel.Click
            ' Cancel reports No rather than Cancel, and no registry value is written.
            Me.DialogResult = System.Windows.Forms.DialogResult.No
            Me.Close()
        End Sub
        ''' <summary>
        ''' OKボタンイベント
        ''' </summary>
        ''' <param name="sender"></param>
        ''' <param name="e"></param>
        ''' <remarks></remarks>
        Private Sub BtnOK_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtnOK.Click
            If Me.RdoShikinHaibun1.Checked = True Then
                ' An index of -1 means nothing is selected. The first amount is preselected and
                ' the method returns early, so the dialog stays open and nothing is saved.
                If Me.CboKinitsuKin.SelectedIndex = -1 Then
                    MessageBox.Show(Me, "金額を選択してください。", APP_TITLE, System.Windows.Forms.MessageBoxButtons.OK, System.Windows.Forms.MessageBoxIcon.Exclamation)
                    Me.CboKinitsuKin.SelectedIndex = 0
                    Return
                End If
                ' The mode is saved along with the list index, matching how the constructor reads
                ' Kin1 back.
                RegistryCom.SaveCurrentUserRegistry(REG_SHIKINHAIBUN_SUBKEY, "ShikinHaibun", "1")
                RegistryCom.SaveCurrentUserRegistry(REG_SHIKINHAIBUN_SUBKEY, "Kin1", Me.CboKinitsuKin.SelectedIndex.ToString)
            End If
            ' The three blocks are independent. Only the checked mode's keys are written, and the
            ' other modes' keys keep their earlier values. If no button is checked, nothing is
            ' saved but OK is still returned.
            If Me.RdoShikinHaibun2.Checked = True Then
                RegistryCom.SaveCurrentUserRegistry(REG_SHIKINHAIBUN_SUBKEY, "ShikinHaibun", "2")
                ' Kin2 is saved from the displayed Text, unlike the other amounts, which use
                ' Value.ToString. The constructor converts it back with CInt.
                RegistryCom.SaveCurrentUserRegistry(REG_SHIKINHAIBUN_SUBKEY, "Kin2", Me.NumericUpDownRieki.Text)
                RegistryCom.SaveCurrentUserRegistry(REG_SHIKINHAIBUN_SUBKEY, "Kin2_Sonkin", Me.NumericUpDownSonkin.Value.ToString)
            End If
            If Me.RdoShikinHaibun3.Checked = True Then
                RegistryCom.SaveCurrentUserRegistry(REG_SHIKINHAIBUN_SUBKEY, "ShikinHaibun", "3")
                RegistryCom.SaveCurrentUserRegistry(REG_SHIKINHAIBUN_SUBKEY, "Kin3", Me.NumericUpDowntSogaku.Value.ToString)
            End If
            ' Both OK paths reach here once the checks above have passed, and closing the form
            ' returns control to the ShowDialog caller.
            Me.DialogResult = System.Windows.Forms.DialogResult.OK
            Me.Close()
        End Sub
End Class
