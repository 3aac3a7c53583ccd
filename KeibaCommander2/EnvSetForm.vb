''' <summary>
''' Lets the user switch two time-alert sound options on or off and stores them per user in the
''' registry as the strings "1" and "0" under REG_ENV_SUBKEY. The constructor loads the stored
''' values into the checkboxes through GetReg. BtnOK writes them back through SaveReg and returns
''' OK. Every other way of closing leaves the preset Cancel result and saves nothing.
''' </summary>
Friend Class EnvSetForm

    Public Sub New()
        InitializeComponent()
        Me.Icon = My.Resources.Resources.softicon

        ' Preset so that closing by BtnCancel or the window frame reports Cancel; only BtnOK
        ' changes it.
        Me.DialogResult = System.Windows.Forms.DialogResult.Cancel
        AddHandler Me.ChkTimeAlertSound1.CheckStateChanged, New System.EventHandler(AddressOf ControlCom.ChkBox_CheckStateChanged)
        AddHandler Me.ChkTimeAlertSound2.CheckStateChanged, New System.EventHandler(AddressOf ControlCom.ChkBox_CheckStateChanged)
        GetReg()
    End Sub

    Private Sub GetReg()
        Dim bTimeAlertSound1 As String
        Dim bTimeAlertSound2 As String

        bTimeAlertSound1 = RegistryCom.GetCurrentUserRegistry(REG_ENV_SUBKEY, "TimeAlertSound1", "0")
        bTimeAlertSound2 = RegistryCom.GetCurrentUserRegistry(REG_ENV_SUBKEY, "TimeAlertSound2", "0")

        ' Only "1" checks the box; any other stored value, or the default "0" passed here,
        ' unchecks it.
        If bTimeAlertSound1 = "1" Then Me.ChkTimeAlertSound1.CheckState = CheckState.Checked Else Me.ChkTimeAlertSound1.CheckState = CheckState.Unchecked
        If bTimeAlertSound2 = "1" Then Me.ChkTimeAlertSound2.CheckState = CheckState.Checked Else Me.ChkTimeAlertSound2.CheckState = CheckState.Unchecked

    End Sub

    Private Sub SaveReg()
        Dim bTimeAlertSound1 As String = "0"
        Dim bTimeAlertSound2 As String = "0"

        If Me.ChkTimeAlertSound1.CheckState = CheckState.Checked Then bTimeAlertSound1 = "1"
        If Me.ChkTimeAlertSound2.CheckState = CheckState.Checked Then bTimeAlertSound2 = "1"

        RegistryCom.SaveCurrentUserRegistry(REG_ENV_SUBKEY, "TimeAlertSound1", bTimeAlertSound1)
        RegistryCom.SaveCurrentUserRegistry(REG_ENV_SUBKEY, "TimeAlertSound2", bTimeAlertSound2)
    End Sub

    Private Sub BtnOK_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles BtnOK.Click
        SaveReg()

        Me.DialogResult = System.Windows.Forms.DialogResult.OK
        Me.Close()
    End Sub

    Private Sub BtnCancel_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles BtnCancel.Click
        Me.Close()
    End Sub
End Class
