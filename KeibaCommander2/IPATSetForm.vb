Option Strict Off
Option Explicit On

''' <summary>
''' Edits and stores up to three sets of login fields plus two display choices, all kept as strings
''' in the current user's registry under REG_LOGIN_SUBKEY through RegistryCom. The constructor reads
''' every value back into the controls. Checking radio buttons there raises their CheckedChanged
''' handlers, which apply masking and enable the matching group before the form is shown. The Dsp
''' pair switches twelve text boxes between plain and "*" masked display, and each LoginInfo button
''' enables its own group and note box while it is checked. BtnSet writes everything back and
''' closes, while BtnClose closes without saving.
''' </summary>
Friend Class IPATSetForm
	Inherits System.Windows.Forms.Form
	''' <summary>
	''' Fore colour given to a radio button while it is checked; FR_COLOR_CHK_OFF restores the
	''' normal text colour once it is cleared.
	''' </summary>
	Dim FR_COLOR_CHK_ON As System.Drawing.Color = System.Drawing.SystemColors.Highlight
	Dim FR_COLOR_CHK_OFF As System.Drawing.Color = System.Drawing.SystemColors.ControlText

    ''' <summary>
    ''' Reads the registry after InitializeComponent so the controls already exist; with the
    ''' defaults given below ("1" for both radio choices, empty for text), a first run selects
    ''' option 1 in both groups.
    ''' </summary>
    Public Sub New()
        MyBase.New()

        'この呼び出しは、Windows フォーム デザイナで必要です。
        InitializeComponent()

        'アイコンの設定
        Me.Icon = My.Resources.softicon

        ' Setting Checked here fires RdoDsp1_CheckedChanged or RdoDsp2_CheckedChanged, so masking
        ' matches the stored choice before the form is shown; a stored value other than "1" or "2"
        ' leaves the designer's state unchanged. Each branch reads the registry again instead of
        ' reusing the first result.
        If RegistryCom.GetCurrentUserRegistry(REG_LOGIN_SUBKEY, "Dsp", "1") = "1" Then
            RdoDsp1.Checked = True
        ElseIf RegistryCom.GetCurrentUserRegistry(REG_LOGIN_SUBKEY, "Dsp", "1") = "2" Then
            RdoDsp2.Checked = True
        End If


        ' Same pattern for the three-way choice: checking a button runs its handler, which enables
        ' that set's GroupBox and note box; an unknown value leaves the designer's state.
        If RegistryCom.GetCurrentUserRegistry(REG_LOGIN_SUBKEY, "LoginInfo", "1") = "1" Then
            RdoLoginInfo1.Checked = True
        ElseIf RegistryCom.GetCurrentUserRegistry(REG_LOGIN_SUBKEY, "LoginInfo", "1") = "2" Then
            RdoLoginInfo2.Checked = True
        ElseIf RegistryCom.GetCurrentUserRegistry(REG_LOGIN_SUBKEY, "LoginInfo", "1") = "3" Then
            RdoLoginInfo3.Checked = True
        End If

        ' Keys pair one-to-one with the saves in BtnSet_Click; the TxTanshoNo boxes use keys
        ' spelled "AnshoNo", so both sides must change together. A missing key loads as empty
        ' text.
        TxtBiko1.Text = RegistryCom.GetCurrentUserRegistry(REG_LOGIN_SUBKEY, "Biko1", "")
        TxtNetId1.Text = RegistryCom.GetCurrentUserRegistry(REG_LOGIN_SUBKEY, "NetId1", "")
        TxtKanyuNo1.Text = RegistryCom.GetCurrentUserRegistry(REG_LOGIN_SUBKEY, "KanyuNo1", "")
        TxTanshoNo1.Text = RegistryCom.GetCurrentUserRegistry(REG_LOGIN_SUBKEY, "AnshoNo1", "")
        TxtP_ArsNo1.Text = RegistryCom.GetCurrentUserRegistry(REG_LOGIN_SUBKEY, "P_ArsNo1", "")
        TxtBiko2.Text = RegistryCom.GetCurrentUserRegistry(REG_LOGIN_SUBKEY, "Biko2", "")
        TxtNetId2.Text = RegistryCom.GetCurrentUserRegistry(REG_LOGIN_SUBKEY, "NetId2", "")
        TxtKanyuNo2.Text = RegistryCom.GetCurrentUserRegistry(REG_LOGIN_SUBKEY, "KanyuNo2", "")
        TxTanshoNo2.Text = RegistryCom.GetCurrentUserRegistry(REG_LOGIN_SUBKEY, "AnshoNo2", "")
        TxtP_ArsNo2.Text = RegistryCom.GetCurrentUserRegistry(REG_LOGIN_SUBKEY, "P_ArsNo2", "")
        TxtBiko3.Text = RegistryCom.GetCurrentUserRegistry(REG_LOGIN_SUBKEY, "Biko3", "")
        TxtNetId3.Text = RegistryCom.GetCurrentUserRegistry(REG_LOGIN_SUBKEY, "NetId3", "")
        TxtKanyuNo3.Text = RegistryCom.GetCurrentUserRegistry(REG_LOGIN_SUBKEY, "KanyuNo3", "")
        TxTanshoNo3.Text = RegistryCom.GetCurrentUserRegistry(REG_LOGIN_SUBKEY, "AnshoNo3", "")
        TxtP_ArsNo3.Text = RegistryCom.GetCurrentUserRegistry(REG_LOGIN_SUBKEY, "P_ArsNo3", "")

    End Sub

    '閉じるボタン押下時
    Private Sub BtnClose_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles BtnClose.Click
        ' Closes without writing anything, so edits made since the form opened are discarded.
        Try

            Close()

        Catch ex As Exception

            ExceptionProcess(ex)

        End Try
    End Sub

    '設定ボタン押下時
    Private Sub BtnSet_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles BtnSet.Click
        Try

            ' If neither button of a pair is checked, nothing is written for that key and the
            ' previous registry value stays.
            If RdoDsp1.Checked = True Then
                RegistryCom.SaveCurrentUserRegistry(REG_LOGIN_SUBKEY, "Dsp", "1")
            ElseIf RdoDsp2.Checked = True Then
                RegistryCom.SaveCurrentUserRegistry(REG_LOGIN_SUBKEY, "Dsp", "2")
            End If

            If RdoLoginInfo1.Checked = True Then
                RegistryCom.SaveCurrentUserRegistry(REG_LOGIN_SUBKEY, "LoginInfo", "1")
            ElseIf RdoLoginInfo2.Checked = True Then
                RegistryCom.SaveCurrentUserRegistry(REG_LOGIN_SUBKEY, "LoginInfo", "2")
            ElseIf RdoLoginInfo3.Checked = True Then
                RegistryCom.SaveCurrentUserRegistry(REG_LOGIN_SUBKEY, "LoginInfo", "3")
            End If

            ' All three sets are saved whichever LoginInfo button is selected, so values in
            ' disabled groups are kept too. Trim strips leading and trailing spaces, so " 123 " is
            ' stored as "123".
            RegistryCom.SaveCurrentUserRegistry(REG_LOGIN_SUBKEY, "Biko1", Trim(TxtBiko1.Text))
            RegistryCom.SaveCurrentUserRegistry(REG_LOGIN_SUBKEY, "NetId1", Trim(TxtNetId1.Text))
            RegistryCom.SaveCurrentUserRegistry(REG_LOGIN_SUBKEY, "KanyuNo1", Trim(TxtKanyuNo1.Text))
            RegistryCom.SaveCurrentUserRegistry(REG_LOGIN_SUBKEY, "AnshoNo1", Trim(TxTanshoNo1.Text))
            RegistryCom.SaveCurrentUserRegistry(REG_LOGIN_SUBKEY, "P_ArsNo1", Trim(TxtP_ArsNo1.Text))
            RegistryCom.SaveCurrentUserRegistry(REG_LOGIN_SUBKEY, "Biko2", Trim(TxtBiko2.Text))
            RegistryCom.SaveCurrentUserRegistry(REG_LOGIN_SUBKEY, "NetId2", Trim(TxtNetId2.Text))
            RegistryCom.SaveCurrentUserRegistry(REG_LOGIN_SUBKEY, "KanyuNo2", Trim(TxtKanyuNo2.Text))
            RegistryCom.SaveCurrentUserRegistry(REG_LOGIN_SUBKEY, "AnshoNo2", Trim(TxTanshoNo2.Text))
            RegistryCom.SaveCurrentUserRegistry(REG_LOGIN_SUBKEY, "P_ArsNo2", Trim(TxtP_ArsNo2.Text))
            RegistryCom.SaveCurrentUserRegistry(REG_LOGIN_SUBKEY, "Biko3", Trim(TxtBiko3.Text))
            RegistryCom.SaveCurrentUserRegistry(REG_LOGIN_SUBKEY, "NetId3", Trim(TxtNetId3.Text))
            RegistryCom.SaveCurrentUserRegistry(REG_LOGIN_SUBKEY, "KanyuNo3", Trim(TxtKanyuNo3.Text))
            RegistryCom.SaveCurrentUserRegistry(REG_LOGIN_SUBKEY, "AnshoNo3", Trim(TxTanshoNo3.Text))
            RegistryCom.SaveCurrentUserRegistry(REG_LOGIN_SUBKEY, "P_ArsNo3", Trim(TxtP_ArsNo3.Text))

            ' Reached only after every save succeeded; if one throws, ExceptionProcess handles it,
            ' the form stays open and keys written before the failure keep their new values.
            Close()

        Catch ex As Exception

            ExceptionProcess(ex)

        End Try
    End Sub

    ''' <summary>
    ''' Only the checked branch touches the masks; masking is applied by RdoDsp2's handler when that
    ''' button becomes checked, so the two handlers together decide the mode of the twelve boxes.
    ''' </summary>
    Private Sub RdoDsp1_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles RdoDsp1.CheckedChanged

        If RdoDsp1.Checked = True Then

            RdoDsp1.ForeColor = FR_COLOR_CHK_ON
            ' The Biko boxes appear in neither Dsp handler and are never masked.
            TxtNetId1.PasswordChar = ""
            TxtKanyuNo1.PasswordChar = ""
            TxTanshoNo1.PasswordChar = ""
            TxtP_ArsNo1.PasswordChar = ""

            TxtNetId2.PasswordChar = ""
            TxtKanyuNo2.PasswordChar = ""
            TxTanshoNo2.PasswordChar = ""
            TxtP_ArsNo2.PasswordChar = ""

            TxtNetId3.PasswordChar = ""
            TxtKanyuNo3.PasswordChar = ""
            TxTanshoNo3.PasswordChar = ""
            TxtP_ArsNo3.PasswordChar = ""

        Else
            ' Only recolours the label; it does not change any mask.
            RdoDsp1.ForeColor = FR_COLOR_CHK_OFF

        End If

    End Sub

    ''' <summary>
    ''' Masks the same twelve boxes that RdoDsp1_CheckedChanged unmasks; a box added to one handler
    ''' needs adding to the other to keep the modes consistent.
    ''' </summary>
    Private Sub RdoDsp2_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles RdoDsp2.CheckedChanged

        If RdoDsp2.Checked = True Then

            RdoDsp2.ForeColor = FR_COLOR_CHK_ON
            TxtNetId1.PasswordChar = "*"
            TxtKanyuNo1.PasswordChar = "*"
            TxTanshoNo1.PasswordChar = "*"
            TxtP_ArsNo1.PasswordChar = "*"

            TxtNetId2.PasswordChar = "*"
            TxtKanyuNo2.PasswordChar = "*"
            TxTanshoNo2.PasswordChar = "*"
            TxtP_ArsNo2.PasswordChar = "*"

            TxtNetId3.PasswordChar = "*"
            TxtKanyuNo3.PasswordChar = "*"
            TxTanshoNo3.PasswordChar = "*"
            TxtP_ArsNo3.PasswordChar = "*"

        Else
            RdoDsp2.ForeColor = FR_COLOR_CHK_OFF

        End If

    End Sub


    ''' <summary>
    ''' Disabling GroupBox1 disables every control inside it, which stops editing of set 1 while it
    ''' is not selected; TxtBiko1 is switched separately alongside it.
    ''' </summary>
    Private Sub RdoLoginInfo1_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles RdoLoginInfo1.CheckedChanged

        Try

            If RdoLoginInfo1.Checked = True Then

                RdoLoginInfo1.ForeColor = FR_COLOR_CHK_ON
                ' Enabling the group re-enables its child controls that were not disabled
                ' individually.
                GroupBox1.Enabled = True
                TxtBiko1.Enabled = True

            Else

                RdoLoginInfo1.ForeColor = FR_COLOR_CHK_OFF
                GroupBox1.Enabled = False
                TxtBiko1.Enabled = False

            End If

        Catch ex As Exception

            ExceptionProcess(ex)

        End Try


    End Sub

    ''' <summary>
    ''' Mirrors RdoLoginInfo1_CheckedChanged for set 2, switching GroupBox2 and TxtBiko2 together.
    ''' </summary>
    Private Sub RdoLoginInfo2_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles RdoLoginInfo2.CheckedChanged

        Try

            If RdoLoginInfo2.Checked = True Then

                RdoLoginInfo2.ForeColor = FR_COLOR_CHK_ON
                GroupBox2.Enabled = True
                TxtBiko2.Enabled = True

            Else

                RdoLoginInfo2.ForeColor = FR_COLOR_CHK_OFF
                GroupBox2.Enabled = False
                TxtBiko2.Enabled = False

            End If

        Catch ex As Exception

            ExceptionProcess(ex)

        End Try

    End Sub


    ''' <summary>
    ''' Mirrors RdoLoginInfo1_CheckedChanged for set 3, switching GroupBox3 and TxtBiko3 together.
    ''' </summary>
    Private Sub RdoLoginInfo3_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles RdoLoginInfo3.CheckedChanged

        Try

            If RdoLoginInfo3.Checked = True Then

                RdoLoginInfo3.ForeColor = FR_COLOR_CHK_ON
                GroupBox3.Enabled = True
                TxtBiko3.Enabled = True

            Else

                RdoLoginInfo3.ForeColor = FR_COLOR_CHK_OFF
                GroupBox3.Enabled = False
                TxtBiko3.Enabled = False

            End If

        Catch ex As Exception

            ExceptionProcess(ex)

        End Try

    End Sub

End Class
