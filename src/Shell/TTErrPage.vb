''' <summary>
''' The error page every page's Catch leads to: shows Session("TTErrMsg").
''' </summary>
Public Class TTErrPage
    Inherits System.Web.UI.Page

    Protected WithEvents lblErrMsg As System.Web.UI.WebControls.Label

    Private Sub Page_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Load
        lblErrMsg.Text = System.Web.HttpUtility.HtmlEncode(CStr(Session("TTErrMsg")))
    End Sub

End Class
