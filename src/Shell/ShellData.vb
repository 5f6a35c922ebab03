''' <summary>
''' Reads of the users and menu tables for the sign-in, the menu and the navigation classes.
''' </summary>
Public NotInheritable Class ShellData

    ''' <summary>
    ''' Runs a query whose values are the parameters @p0, @p1 ... and returns its rows.
    ''' </summary>
    Public Shared Function FnQuery(ByVal StrSql As String, ByVal ParamArray ArgValues() As Object) As DataTable
        Try
            Dim dtRows As New DataTable
            Using Con As Mono.Data.Sqlite.SqliteConnection = OMCore.OMDatabase.Open()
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

    ''' <summary>
    ''' The address of a screen row of MNU_MST as the pages expect it: Link?ACR=&amp;MID=&amp;SCR=&amp;MPT=.
    ''' </summary>
    Public Shared Function FnScreenUrl(ByVal DrMnu As DataRow) As String
        Return DrMnu("Link") & "?ACR=" & DrMnu("AccessRights") & "&MID=" & DrMnu("MId") & "&SCR=" & DrMnu("ScrId") & "&MPT=" & DrMnu("MenuPath")
    End Function

    ''' <summary>
    ''' The columns of MNU_MST the navigation reads, as strings (a null becomes "").
    ''' </summary>
    Public Const MenuColumns As String = "MId, IFNULL(ParentMId, '') AS ParentMId, IFNULL(ScrId, '') AS ScrId, " &
        "IFNULL(Caption, '') AS Caption, IFNULL(Link, '') AS Link, IFNULL(MnuType, '') AS MnuType, " &
        "IFNULL(MenuPath, '') AS MenuPath, IFNULL(AccessRights, '') AS AccessRights"

End Class
