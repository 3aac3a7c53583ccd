''' <summary>
''' Dialog for changing an amount, capped at IPAT.GetMaxBetKingaku. The caller passes the current
''' amount, shows the dialog and, on DialogResult.OK, reads the choice through GetKonyuKin. Cancel
''' yields DialogResult.No instead. OK accepts only multiples of 100.
''' </summary>
Friend Class KonyuKinChangeForm

    Public Sub New(ByVal pChangeKin As Integer)

        ' この呼び出しは、Windowsフォーム デザイナで必要です。
        InitializeComponent()

        ' InitializeComponent() 呼び出しの後で初期化を追加します
        Try
            Icon = My.Resources.softicon
            ' Maximum is set before Value because assigning a Value above Maximum throws; the
            ' branch below then seeds the spinner with the smaller of the passed amount and the
            ' cap.
            NumericUpDownKonyuKin.Maximum = CDec(IPAT.GetMaxBetKingaku)

            If pChangeKin < IPAT.GetMaxBetKingaku = True Then
                NumericUpDownKonyuKin.Value = pChangeKin
            Else
                NumericUpDownKonyuKin.Value = IPAT.GetMaxBetKingaku
            End If

        Catch ex As Exception
            ExceptionProcess(ex)
        End Try

    End Sub

    Private Sub BtnCancel_Click(sender As Object, e As EventArgs) Handles BtnCancel.Click
        Try
            Me.DialogResult = Windows.Forms.DialogResult.No
            Me.Close()
        Catch ex As Exception
            ExceptionProcess(ex)
        End Try
    End Sub


    Private Sub BtnOK_Click(sender As Object, e As EventArgs) Handles BtnOK.Click
        Try
            ' 1250 Mod 100 is 50, so 1250 is rejected and the dialog stays open; 1200 passes.
            If NumericUpDownKonyuKin.Value Mod 100 <> 0 Then
                MessageBox.Show(Me, "１００円単位で金額を入力してください。", APP_TITLE, Windows.Forms.MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                Return
            End If
            Me.DialogResult = Windows.Forms.DialogResult.OK
            Me.Close()
        Catch ex As Exception
            ExceptionProcess(ex)
        End Try
    End Sub


    Public Function GetKonyuKin() As Integer
        Return CInt(NumericUpDownKonyuKin.Value)
    End Function




End Class
