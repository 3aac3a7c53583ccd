''' <summary>
''' Disposable helper whose Update entry point delegates to the registry migration step. Exceptions
''' there are shown in a message box rather than rethrown.
''' </summary>
Public Class VersionMigration
    Implements IDisposable

    Public Sub New()

    End Sub

    '''<summary>
    '''アップデート（レジストリ更新）処理をする
    '''</summary>
    Sub Update()
        VersionMigrationReg()
    End Sub


    Private Sub VersionMigrationReg()
        Try


        Catch ex As Exception
            MessageBox.Show(ex.Message, APP_TITLE, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Sub


#Region "リソース後始末処理"
    Private disposedValue As Boolean
    ''' <summary>
    ''' disposedValue makes repeated Dispose calls harmless, and SuppressFinalize below skips
    ''' finalization once Dispose has run.
    ''' </summary>
    Protected Overridable Sub Dispose(disposing As Boolean)
        If Not Me.disposedValue Then
            If disposing Then
            End If
        End If
        Me.disposedValue = True
    End Sub
    Public Sub Dispose() Implements IDisposable.Dispose
        Dispose(True)
        GC.SuppressFinalize(Me)
    End Sub
#End Region


End Class
