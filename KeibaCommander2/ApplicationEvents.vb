Namespace My
    ''' <summary>
    ''' The start: version migration, the database folder and tables, the licence check (Cancel on
    ''' the registration dialog ends the program), the user message, then MainForm.
    ''' </summary>
    Partial Friend Class MyApplication

        Private Sub MyApplication_Startup(sender As Object, e As ApplicationServices.StartupEventArgs) Handles Me.Startup
            Using v As New VersionMigration
                v.Update()
            End Using
            DBManager.CheckCreateTable()
            If Not GetUserInfo(Nothing) Then
                Using f As New UserInfoRegistrationForm
                    If f.ShowDialog() <> DialogResult.OK Then
                        e.Cancel = True
                        Return
                    End If
                End Using
            End If
            Using f As New UserMsgForm(URL_MSG_DATA)
                f.ShowDialog()
            End Using
        End Sub

        Protected Overrides Sub OnCreateMainForm()
            Me.MainForm = New MainForm
        End Sub
    End Class
End Namespace
