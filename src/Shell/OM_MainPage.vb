''' <summary>
''' Where the Close, Up and child-menu buttons of a screen lead, from MNU_MST. Top and Up answer one
''' row (MId, ScrId, MenuPath, AccessRights, link, MnuType) or an empty DataSet when there is nowhere
''' to go; the child menu answers the tables menus and items (empty when the menu has no child screens).
''' The first argument of each is a trace key of the caller's and is not used.
''' </summary>
Public Class OM_MainPage

    'The top of the menu tree; from the top itself, nowhere.
    Public Function FnGetTopMenuDetl(ByVal StrKey As String, ByVal StrMnuId As String, ByVal UsrId As Object, ByVal JobRole As Object) As DataSet
        Try
            Dim dtMnu As DataTable = FnMenuRow(StrMnuId)
            If dtMnu.Rows.Count > 0 AndAlso dtMnu.Rows(0)("ParentMId") = "" Then Return New DataSet
            Return FnNavSet(FnRootMenu())
        Catch ex As Exception
            Throw
        End Try
    End Function

    'One level up: the parent of the menu id; the top for a menu id the table does not know.
    Public Function FnGetUpMenuDetl(ByVal StrKey As String, ByVal StrMnuId As String, ByVal UsrId As Object, ByVal JobRole As Object) As DataSet
        Try
            Dim dtMnu As DataTable = FnMenuRow(StrMnuId)
            If dtMnu.Rows.Count = 0 Then Return FnNavSet(FnRootMenu())
            If dtMnu.Rows(0)("ParentMId") = "" Then Return New DataSet
            Return FnNavSet(FnMenuRow(dtMnu.Rows(0)("ParentMId")))
        Catch ex As Exception
            Throw
        End Try
    End Function

    'The screens under the menu id, each opened as a child page.
    Public Function FnGetChildMnuDetl(ByVal StrKey As String, ByVal StrToolTxt As String, ByVal UsrId As Object, ByVal StrMnuId As String, ByVal JobRole As Object) As DataSet
        Try
            Dim dtChild As DataTable = OMCore.OMDatabase.FnQuery("SELECT " & ShellData.MenuColumns & " FROM MNU_MST WHERE ParentMId = @p0 AND MnuType = 'S' ORDER BY Seq, MId", StrMnuId)
            Dim dsMenu As New DataSet
            If dtChild.Rows.Count = 0 Then Return dsMenu
            Dim dtMenus As DataTable = dsMenu.Tables.Add("menus")
            dtMenus.Columns.Add("MId")
            dtMenus.Columns.Add("Caption")
            Dim dtMnu As DataTable = FnMenuRow(StrMnuId)
            dtMenus.Rows.Add(StrMnuId, If(dtMnu.Rows.Count > 0, dtMnu.Rows(0)("Caption"), ""))
            Dim dtItems As DataTable = dsMenu.Tables.Add("items")
            dtItems.Columns.Add("MId")
            dtItems.Columns.Add("ChildMId")
            dtItems.Columns.Add("Caption")
            dtItems.Columns.Add("Url")
            For Each DrChild As DataRow In dtChild.Rows
                dtItems.Rows.Add(StrMnuId, DrChild("MId"), DrChild("Caption"), ShellData.FnScreenUrl(DrChild) & "&CHILD=YES")
            Next
            Return dsMenu
        Catch ex As Exception
            Throw
        End Try
    End Function

    Private Function FnMenuRow(ByVal StrMnuId As String) As DataTable
        Return OMCore.OMDatabase.FnQuery("SELECT " & ShellData.MenuColumns & " FROM MNU_MST WHERE MId = @p0", StrMnuId)
    End Function

    Private Function FnRootMenu() As DataTable
        Return OMCore.OMDatabase.FnQuery("SELECT " & ShellData.MenuColumns & " FROM MNU_MST WHERE ParentMId IS NULL OR ParentMId = '' ORDER BY Seq, MId LIMIT 1")
    End Function

    'The pages read Tables(0).Rows(0) whenever there is a table, so a table goes out only with its row.
    Private Function FnNavSet(ByVal dtMnu As DataTable) As DataSet
        Dim dsNav As New DataSet
        If dtMnu.Rows.Count = 0 Then Return dsNav
        Dim dtNav As DataTable = dsNav.Tables.Add("Menu")
        For Each StrCol As String In New String() {"MId", "ScrId", "MenuPath", "AccessRights", "link", "MnuType"}
            dtNav.Columns.Add(StrCol, GetType(String))
        Next
        Dim DrMnu As DataRow = dtMnu.Rows(0)
        dtNav.Rows.Add(DrMnu("MId"), DrMnu("ScrId"), DrMnu("MenuPath"), DrMnu("AccessRights"), DrMnu("Link"), DrMnu("MnuType"))
        Return dsNav
    End Function

End Class
