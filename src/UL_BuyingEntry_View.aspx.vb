' Runs page setup during Init; on any exception it logs it, stores an error message in session and
' redirects to an error page.
Imports WELNONOFRW.FRW

Partial Public Class UL_BuyingEntry_View
    Inherits System.Web.UI.Page

    Private Sub Page_Init(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Init
		Try
			InitializeComponent()
		Catch ex As Exception
			TTErrorHandler.ExceptionManager.Publish(ex)
			' The message goes into session before the redirect because the error page is served
			' in a separate request.
			Session("TTErrMsg") = TTErrorHandler.TTException.GetErrMsg(Err.Number, Err.Description, strlang, ex)
			Response.Redirect("/Includes/TTErrPage.aspx")
		End Try
	End Sub
End Class
