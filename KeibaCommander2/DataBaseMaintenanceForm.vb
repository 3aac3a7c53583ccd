' Shows the database files with their sizes and lets the user rebuild the database from scratch.
' The constructor fills the list once through SetSize. The restructure button asks for
' confirmation, then deletes every file in DBManager.DataBasePath with the database extension,
' calls DBManager.CheckCreateTable, and closes with DialogResult OK. The close button returns
' Cancel. While a rebuild runs, both buttons are disabled and are re-enabled in a Finally block.
Imports C1.Win.C1FlexGrid
Imports KeibaCom
Imports System.IO

Friend Class DataBaseMaintenanceForm
    Inherits System.Windows.Forms.Form
    Public Sub New()
        MyBase.New()
        InitializeComponent()

        Try
            'アイコンを設定する
            Icon = My.Resources.softicon

            ' SetSize runs only here, so the list is not refreshed while the form stays open.
            Call SetSize()
        Catch ex As Exception
            Call ExceptionProcess(ex)
        End Try
    End Sub
    ''' <summary>
    '''   「閉じる」ボタン押下
    ''' </summary>
    Private Sub BtnClose_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles BtnClose.Click
        Try

            ' Cancel tells the caller no rebuild took place.
            DialogResult = Windows.Forms.DialogResult.Cancel
            Me.Close()
        Catch ex As Exception
            Call ExceptionProcess(ex)
        End Try
    End Sub

    ''' <summary>
    ''' フォームの表示項目を初期化する
    ''' </summary>
    ''' <remarks></remarks>
    Private Sub SetSize()
        Try

            ' Columns are cleared along with items so the two headers are not added twice.
            lstvwDB.Items.Clear()
            lstvwDB.Columns.Clear()
            'リストの表示項目設定
            lstvwDB.Columns.Add("データベース", 250, HorizontalAlignment.Left)
            lstvwDB.Columns.Add("サイズ", 200, HorizontalAlignment.Right)

            Dim dbfiles As String() = Directory.GetFiles(DBManager.DataBasePath, "*." & DBManager.DATABASE_EXTENSION)
            For Each dbfile As String In dbfiles
                Dim file As New FileInfo(dbfile)

                ' The size is the file length divided by 1024 and formatted with no decimals, so
                ' 2048 bytes shows as "2 KB".
                Dim def() As String = {Path.GetFileName(dbfile), FormatNumber(file.Length / 1024, 0) & " KB"}
                lstvwDB.Items.Add(New ListViewItem(def))
            Next


        Catch ex As Exception
            Call ExceptionProcess(ex)
        End Try
    End Sub

    ''' <summary>
    ''' ボタンの状態を設定する
    ''' </summary>
    ''' <param name="pEnable"></param>
    ''' <remarks></remarks>
    Private Sub ButtonState(ByVal pEnable As Boolean)
        Try

            ' Both buttons switch together, so the form cannot be closed while files are being
            ' deleted.
            BtnDbRestruct.Enabled = pEnable
            BtnClose.Enabled = pEnable
        Catch ex As Exception
            Call ExceptionProcess(ex)
        End Try
    End Sub


    Private Sub BtnDbRestruct_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtnDbRestruct.Click
        Try
            ' The buttons are disabled before the dialog. The Finally block re-enables them
            ' whether the user answers No, the rebuild succeeds or an exception occurs.
            Call ButtonState(False)
            If MessageBox.Show(Me, "全てのデータが削除されますが、よろしいですか？", APP_TITLE, MessageBoxButtons.YesNo, MessageBoxIcon.Question) = System.Windows.Forms.DialogResult.Yes Then

                Dim dbfiles As String() = Directory.GetFiles(DBManager.DataBasePath, "*." & DBManager.DATABASE_EXTENSION)
                For Each dbfile As String In dbfiles
                    ' If a delete throws, the remaining files stay, CheckCreateTable is skipped
                    ' and the error goes to ExceptionProcess.
                    File.Delete(dbfile)
                Next

                ' Tables are recreated only after every matching file has been removed.
                DBManager.CheckCreateTable()
                MessageBox.Show(Me, "初期化が完了しました", APP_TITLE, MessageBoxButtons.OK, MessageBoxIcon.Information)
                ' OK tells the caller that all data was reset.
                DialogResult = Windows.Forms.DialogResult.OK
                Me.Close()
            End If
        Catch ex As Exception
            ExceptionProcess(ex)
        Finally
            Call ButtonState(True)
        End Try

    End Sub
End Class
