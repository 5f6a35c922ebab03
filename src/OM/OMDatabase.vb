Namespace OMCore

    ''' <summary>
    ''' The application's one SQLite database. Its path is the environment variable WELNONO_DB when set,
    ''' else the appSettings key DatabasePath (a path starting with ~/ is mapped under the site root).
    ''' A missing file is created from the embedded script schema.sql.
    ''' </summary>
    Public Class OMDatabase

        Private Shared ReadOnly CreateLock As New Object

        Public Shared Function Open() As Mono.Data.Sqlite.SqliteConnection
            Dim StrPath As String = FnDbPath()
            Dim Con As Mono.Data.Sqlite.SqliteConnection
            SyncLock CreateLock
                Dim blnNew As Boolean = Not System.IO.File.Exists(StrPath)
                If blnNew Then System.IO.Directory.CreateDirectory(System.IO.Path.GetDirectoryName(System.IO.Path.GetFullPath(StrPath)))
                Con = New Mono.Data.Sqlite.SqliteConnection("Data Source=" & StrPath)
                Con.Open()
                If blnNew Then
                    Try
                        Using Trans As Mono.Data.Sqlite.SqliteTransaction = Con.BeginTransaction()
                            Using Cmd As New Mono.Data.Sqlite.SqliteCommand(FnSchemaScript(), Con, Trans)
                                Cmd.ExecuteNonQuery()
                            End Using
                            Trans.Commit()
                        End Using
                    Catch
                        Con.Dispose()
                        System.IO.File.Delete(StrPath)
                        Throw
                    End Try
                End If
            End SyncLock
            Return Con
        End Function

        ''' <summary>
        ''' Runs a query whose values are the parameters @p0, @p1 ... and returns its rows.
        ''' </summary>
        Public Shared Function FnQuery(ByVal StrSql As String, ByVal ParamArray ArgValues() As Object) As DataTable
            Try
                Dim dtRows As New DataTable
                Using Con As Mono.Data.Sqlite.SqliteConnection = Open()
                    Using Cmd As New Mono.Data.Sqlite.SqliteCommand(StrSql, Con)
                        For IntArg As Integer = 0 To ArgValues.Length - 1
                            Cmd.Parameters.AddWithValue("@p" & IntArg, ArgValues(IntArg))
                        Next
                        Using Adp As New Mono.Data.Sqlite.SqliteDataAdapter(Cmd)
                            Adp.Fill(dtRows)
                        End Using
                    End Using
                End Using
                Return dtRows
            Catch ex As Exception
                Throw
            End Try
        End Function

        Private Shared Function FnDbPath() As String
            Dim StrPath As String = Environment.GetEnvironmentVariable("WELNONO_DB")
            If String.IsNullOrEmpty(StrPath) Then StrPath = System.Configuration.ConfigurationManager.AppSettings("DatabasePath")
            If StrPath.StartsWith("~/") Then StrPath = System.Web.Hosting.HostingEnvironment.MapPath(StrPath)
            Return StrPath
        End Function

        Private Shared Function FnSchemaScript() As String
            Using Stm As System.IO.Stream = GetType(OMDatabase).Assembly.GetManifestResourceStream("schema.sql")
                Using Rdr As New System.IO.StreamReader(Stm)
                    Return Rdr.ReadToEnd()
                End Using
            End Using
        End Function

    End Class

End Namespace
