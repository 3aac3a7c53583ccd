''' <summary>
''' Turns numeric result codes from JV-Link's JVInit, JVOpen and JVRead into Japanese messages, and
''' empties the files JV-Link keeps under its save path. The three Get…Error functions are
''' independent lookups with no shared state: each maps one integer through a Select Case, and any
''' code not listed falls to the "不明" (unknown) text. The ST_READ constants name read status values;
''' -3 matches the code GetJVReadError reports as a download in progress. DeleteChache takes a
''' JVLink instance but reads only its m_savepath, so it can be called apart from any open/read
''' sequence.
''' </summary>
Public Class JraVan
    Public Const ST_READ_SUCCESS As Integer = 0
    Public Const ST_READ_ERR As Integer = -2
    ''' <summary>
    ''' Has the same value, 0, as ST_READ_SUCCESS, so a comparison against one of these two
    ''' constants also matches the other.
    ''' </summary>
    Public Const ST_READ_EOL As Integer = 0
    Public Const ST_READ_EOF As Integer = -1
    ''' <summary>
    ''' Same value as the -3 case in GetJVReadError, so a read returning this status gets the
    ''' "ファイルダウンロード中です" message from it.
    ''' </summary>
    Public Const ST_READ_DOWNLOAD_NOW As Integer = -3


    ''' <summary>
    ''' JVInis時のエラー詳細コードを日本語に変換する
    ''' </summary>
    ''' <param name="pCode"></param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Function GetJVInitError(ByVal pCode As Integer) As String

        ' Every branch of the Select assigns this, including Case Else, so the empty initial value
        ' is never returned.
        Dim wCode As String = ""
        Try
            Select Case pCode
                Case 0
                    wCode = "JVInit Error：正常"
                Case -101
                    wCode = "JVInit Error：sidが未定義"
                Case -102
                    wCode = "JVInit Error：sidが64byteを超えています"
                Case -103
                    wCode = "JVInit Error：sidが不正です"

                ' Codes not listed, such as -104, and also positive values, all get the generic
                ' unknown message rather than an exception.
                Case Else
                    wCode = "JVInit Error：不明"
            End Select


        Catch ex As Exception
            ' Rethrows the original exception with its stack trace intact, so callers see the same
            ' error as without the Try.
            Throw
        End Try
        Return wCode
    End Function
    ''' <summary>
    ''' JVOpenのエラー詳細コードを日本語に変換する
    ''' </summary>
    ''' <param name="pCode"></param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Function GetJVOpenError(ByVal pCode As Integer) As String

        Dim wCode As String = ""
        Try
            Select Case pCode
                Case 0
                    wCode = "JVOpen Error：正常"
                ' A JVOpen result of -1 means no matching data, so callers get a readable message
                ' for an empty result and not only for failures.
                Case -1
                    wCode = "JVOpen Error：該当データなし"
                Case -2
                    wCode = "JVOpen Error：セットアップダイアログでキャンセルされました"
                Case -111
                    wCode = "JVOpen Error：dataspecが不正です"
                Case -112
                    wCode = "JVOpen Error：fromtimeが不正です"
                Case -114
                    wCode = "JVOpen Error：keyが不正です"
                Case -115
                    wCode = "JVOpen Error：optionが不正です"
                Case -116
                    wCode = "JVOpen Error：dataspecとoptionの組み合わせが不正です"

                Case -201
                    wCode = "JVOpen Error：JVInitが行われていません"
                Case -202
                    wCode = "JVOpen Error：すでにJVOpenされています"
                Case -211
                    wCode = "JVOpen Error：レジストリの内容が不正です"

                Case -301
                    wCode = "JVOpen Error：認証エラーです"
                Case -302
                    wCode = "JVOpen Error：サービスキーの有効期限切れです"
                Case -303
                    wCode = "JVOpen Error：サービスキーが設定されていません"

                Case -401
                    wCode = "JVOpen Error：JV-Link内部エラー"
                Case -411
                    wCode = "JVOpen Error：サーバーエラー（HTTPステータス404NotFound）"
                Case -412
                    wCode = "JVOpen Error：サーバーエラー（HTTPステータス403Forbidden）"
                Case -413
                    wCode = "JVOpen Error：サーバーエラー（HTTPステータス200,403,404以外）"
                Case -421
                    wCode = "JVOpen Error：サーバーエラー（サーバーの応答が不正です）"
                Case -431
                    wCode = "JVOpen Error：サーバーエラー（サーバーアプリケーション内部エラー）"
                Case -501
                    wCode = "JVOpen Error：セットアップ処理においてCD-ROMが無効です"
                Case -504
                    wCode = "JVOpen Error：サーバーメンテナンス中です"
                Case Else
                    wCode = "JVOpen Error：不明"

            End Select

        Catch ex As Exception
            Throw
        End Try
        Return wCode
    End Function

    ''' <summary>
    ''' JVReadのエラー詳細コードを日本語に変換する
    ''' </summary>
    ''' <param name="pCode"></param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Function GetJVReadError(ByVal pCode As Integer) As String

        Dim wCode As String = ""
        Try
            Select Case pCode

                ' Only code -3 gets a specific message here; -1 (end of file) and 0 are not listed
                ' and map to the unknown text.
                Case -3
                    wCode = "JVRead Error：ファイルダウンロード中です"

                Case -201
                    wCode = "JVRead Error：JVInitが行なわれていません"
                Case -203
                    wCode = "JVRead Error：JVOpenが行なわれていません"
                Case -402
                    wCode = "JVRead Error：ダウンロードしたファイルが異常です(ファイルサイズ=0)"
                Case -403
                    wCode = "JVRead Error：ダウンロードしたファイルが異常です(データ内容)"
                Case -502
                    wCode = "JVRead Error：ダウンロード失敗"
                Case -503
                    wCode = "JVRead Error：ファイルが見つかりません"
                Case Else
                    wCode = "JVRead Error：不明"

            End Select

        Catch ex As Exception
            Throw
        End Try
        Return wCode
    End Function

    ''' <summary>
    ''' JV-Linkのキャッシュを削除する
    ''' </summary>
    ''' <remarks>JV-LinkのCacheを消すと、　lJVReadが DownLoad Nowを永遠返してしまう時がある。
    ''' 特に、lJVStatusがResumeをかえしたタイミングで、Cacheを消してしまった後だと危険</remarks>
    Public Sub DeleteChache(ByRef pAxJVLink As JVDTLabLib.JVLink)
        Try

            ' The folder name is appended with no separator, so m_savepath must already end in a
            ' path separator; with "C:\JV\" the result is "C:\JV\cache".
            Dim wPath As String = pAxJVLink.m_savepath & "cache"
            If My.Computer.FileSystem.DirectoryExists(wPath) = True Then
                Dim di As New System.IO.DirectoryInfo(wPath)
                ' GetFiles returns only files directly in the folder, so subfolders and their
                ' contents are left in place.
                Dim wFiles As System.IO.FileInfo() = di.GetFiles()
                ' For an empty folder UBound returns -1 and the loop body does not run.
                For i As Integer = 0 To UBound(wFiles)
                    ' Deletes permanently, bypassing the Recycle Bin. An exception from any single
                    ' file leaves the loop, skips the remaining files and the data folder, and is
                    ' discarded by the empty Catch.
                    My.Computer.FileSystem.DeleteFile(wFiles(i).FullName,
                        Microsoft.VisualBasic.FileIO.UIOption.OnlyErrorDialogs,
                        Microsoft.VisualBasic.FileIO.RecycleOption.DeletePermanently)
                Next
            End If

            ' Same steps as for the cache folder, applied to the "data" subfolder of the same save
            ' path.
            wPath = pAxJVLink.m_savepath & "data"
            If My.Computer.FileSystem.DirectoryExists(wPath) = True Then
                Dim di As New System.IO.DirectoryInfo(wPath)
                Dim wFiles As System.IO.FileInfo() = di.GetFiles()
                For i As Integer = 0 To UBound(wFiles)
                    My.Computer.FileSystem.DeleteFile(wFiles(i).FullName,
                        Microsoft.VisualBasic.FileIO.UIOption.OnlyErrorDialogs,
                        Microsoft.VisualBasic.FileIO.RecycleOption.DeletePermanently)
                Next
            End If

        Catch ex As Exception
        End Try

    End Sub

End Class
