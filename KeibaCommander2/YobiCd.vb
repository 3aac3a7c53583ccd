' Reads the YoubiCD column from the SQLite SCHEDULE table for one Kaisaibi and KaijyoNo pair,
' returning an empty string when nothing matches or the query fails.
Option Strict On
Option Explicit On

Module YobiCd

    Public Function GetYobiCd(pKaisaibi As String, pKaijyoNo As String) As String

        GetYobiCd = ""

        Try
            Dim sb As New System.Text.StringBuilder("")
            sb.Append("SELECT YoubiCD FROM SCHEDULE WHERE Kaisaibi=@Kaisaibi")
            sb.Append(" AND KaijyoNo=@KaijyoNo")

            Using con As System.Data.SQLite.SQLiteConnection = DBManager.GetConnectDB()
                Using da As New SQLite.SQLiteDataAdapter(sb.ToString, con)
                    ' Nothing arguments are bound as empty strings instead of null.
                    da.SelectCommand.Parameters.AddWithValue("@Kaisaibi", If(pKaisaibi, ""))
                    da.SelectCommand.Parameters.AddWithValue("@KaijyoNo", If(pKaijyoNo, ""))
                    Using tbl As New System.Data.DataTable
                        da.Fill(tbl)
                        ' With no matching row, Exit Try leaves the empty default in place; with
                        ' several, only the first is read.
                        If tbl.Rows.Count < 1 Then Exit Try
                        GetYobiCd = TypeChangeCom.DBNull2Str(tbl.Rows(0).Item("YoubiCD"))
                    End Using
                End Using
            End Using

        Catch ex As Exception
            ' After handling, the function still returns the empty default.
            ExceptionProcess(ex)
        End Try

    End Function


End Module
