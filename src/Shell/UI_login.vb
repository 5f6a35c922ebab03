' A plain stand-in for the sign-in service: the user id and password are checked against USR_MST,
' the user's row fills the ev* session keys every page reads, and the menu opens.
Public Class UI_login
    Inherits System.Web.UI.Page

    Protected WithEvents txtUsrId As System.Web.UI.WebControls.TextBox
    Protected WithEvents txtPwd As System.Web.UI.WebControls.TextBox
    Protected WithEvents btnLogin As System.Web.UI.WebControls.Button
    Protected WithEvents lblMsg As System.Web.UI.WebControls.Label

    Private Sub btnLogin_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnLogin.Click
        Try
            If txtUsrId.Text.Trim = "" Or txtPwd.Text = "" Then
                lblMsg.Text = "Enter the user id and the password."
                Exit Sub
            End If
            Dim dtUsr As DataTable = OMCore.OMDatabase.FnQuery("SELECT * FROM USR_MST WHERE UsrId = @p0 AND Pwd = @p1", txtUsrId.Text.Trim, txtPwd.Text)
            If dtUsr.Rows.Count = 0 Then
                lblMsg.Text = "The user id or the password is wrong."
                Exit Sub
            End If
            ProcSetSession(dtUsr.Rows(0))
            Response.Redirect("/UI_Menu.aspx", False)
        Catch ex As Exception
            WELNONOFRW.FRW.TTErrorHandler.ExceptionManager.Publish(ex)
            Session("TTErrMsg") = WELNONOFRW.FRW.TTErrorHandler.TTException.GetErrMsg(Err.Number, Err.Description, "", ex)
            Response.Redirect("/Includes/TTErrPage.aspx")
        End Try
    End Sub

    'A new sign-in starts a new session state: the keys of the user's row, the sign-in date and time.
    Private Sub ProcSetSession(ByVal DrUsr As DataRow)
        Dim dtNow As DateTime = Now
        Dim StrLogDt As String = Format(dtNow.Date, Global_asax.DateFormat)
        Dim StrLogTime As String = dtNow.TimeOfDay.ToString
        Session.Clear()
        Session("evUsrId") = DrUsr("UsrId")
        Session("evJobRole") = DrUsr("JobRole")
        Session("evBrId") = DrUsr("BrId")
        Session("evBrName") = DrUsr("BrName")
        Session("evBnkName") = DrUsr("BnkName")
        Session("evCmpName") = DrUsr("CmpName")
        Session("evBusnsDt") = DrUsr("BusnsDt")
        Session("evBrCyId") = DrUsr("BrCyId")
        Session("evBrDefLangId") = DrUsr("BrDefLangId")
        Session("evPrdDesc") = DrUsr("PrdDesc")
        Session("evLogDt") = StrLogDt
        Session("evLogTime") = StrLogTime
        Session("evDateTime") = StrLogDt & "  " & StrLogTime
        Session("UNQID") = Session.SessionID
    End Sub

End Class
