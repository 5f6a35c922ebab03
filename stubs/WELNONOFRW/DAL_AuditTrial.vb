' Stands in for the framework library WELNONOFRW (TTAuditTrail): one row of the audit trail
' for each screen action.
Namespace WELNONOFRW.FRW.TTAuditTrail
    Public Class DAL_AuditTrial
        'Writes who did what on which screen to AUDIT_TRAIL. It runs on every page load, so a
        'failure is only logged and the page goes on.
        Public Sub FnCallFrmUIInsertAudit(ByVal StrUnqId As String, ByVal StrScreen As String, ByVal StrUsrId As String, ByVal StrMnuId As String, ByVal StrAuditDt As String, ByVal StrAction As String)
            Try
                Dim StrDbPath As String = FrwPath.DatabasePath()
                If String.IsNullOrEmpty(StrDbPath) OrElse Not IO.File.Exists(StrDbPath) Then Exit Sub
                Using SqlCon As New Mono.Data.Sqlite.SqliteConnection("Data Source=" & StrDbPath)
                    SqlCon.Open()
                    Using SqlCmd As Mono.Data.Sqlite.SqliteCommand = SqlCon.CreateCommand
                        SqlCmd.CommandText = "INSERT INTO AUDIT_TRAIL (UnqId, Screen, UsrId, MnuId, AuditDt, Action, LoggedAt) VALUES (@UnqId, @Screen, @UsrId, @MnuId, @AuditDt, @Action, @LoggedAt)"
                        SqlCmd.Parameters.AddWithValue("@UnqId", FnDbValue(StrUnqId))
                        SqlCmd.Parameters.AddWithValue("@Screen", FnDbValue(StrScreen))
                        SqlCmd.Parameters.AddWithValue("@UsrId", FnDbValue(StrUsrId))
                        SqlCmd.Parameters.AddWithValue("@MnuId", FnDbValue(StrMnuId))
                        SqlCmd.Parameters.AddWithValue("@AuditDt", FnDbValue(StrAuditDt))
                        SqlCmd.Parameters.AddWithValue("@Action", FnDbValue(StrAction))
                        SqlCmd.Parameters.AddWithValue("@LoggedAt", Now.ToString("yyyy-MM-dd HH:mm:ss", Globalization.CultureInfo.InvariantCulture))
                        SqlCmd.ExecuteNonQuery()
                    End Using
                End Using
            Catch ex As Exception
                TTErrorHandler.ExceptionManager.Publish(ex)
            End Try
        End Sub

        Private Function FnDbValue(ByVal StrValue As String) As Object
            If StrValue Is Nothing Then Return DBNull.Value
            Return StrValue
        End Function
    End Class
End Namespace
