''' <summary>
''' The menu: a link to every screen of MNU_MST, carrying its access rights, menu id, screen id and
''' menu path.
''' </summary>
Public Class UI_Menu
    Inherits System.Web.UI.Page

    Protected WithEvents blMenu As System.Web.UI.WebControls.BulletedList

    Private Sub Page_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Load
        Try
            If Session("evUsrId") = "" Then
                Response.Redirect("/UI_login.aspx", False)
                Exit Sub
            End If
            blMenu.Items.Clear()
            For Each DrMnu As DataRow In OMCore.OMDatabase.FnQuery("SELECT " & ShellData.MenuColumns & " FROM MNU_MST WHERE MnuType = 'S' ORDER BY Seq, MId").Rows
                blMenu.Items.Add(New System.Web.UI.WebControls.ListItem(DrMnu("Caption"), ShellData.FnScreenUrl(DrMnu)))
            Next
        Catch ex As Exception
            WELNONOFRW.FRW.TTErrorHandler.ExceptionManager.Publish(ex)
            Session("TTErrMsg") = WELNONOFRW.FRW.TTErrorHandler.TTException.GetErrMsg(Err.Number, Err.Description, Session("evBrDefLangId"), ex)
            Response.Redirect("/Includes/TTErrPage.aspx")
        End Try
    End Sub

End Class
