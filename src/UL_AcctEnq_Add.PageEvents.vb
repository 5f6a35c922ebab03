' Runs the page's component setup during the Init event and, if that throws, publishes the
' exception, stores an error message in session and redirects to a shared error page.
Imports System.Web
Imports System.Web.UI
Imports System.ComponentModel
Imports System.Web.UI.WebControls
Imports System.Web.UI.HtmlControls
Imports System.Xml.XPath
Imports WELNONOFRW.FRW

Imports System.Web.Services
Imports TTDateWeb

Partial Class UL_AcctEnq_Add
    Inherits System.Web.UI.Page

#Region " PageInit "
    Private Sub Page_Init(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Init
        Try
            InitializeComponent()
        Catch ex As Exception
            TTErrorHandler.ExceptionManager.Publish(ex)
            ' Err.Number and Err.Description are filled by Visual Basic from the caught exception.
            ' The message goes into session because the redirect that follows starts a new
            ' request.
            Session("TTErrMsg") = TTErrorHandler.TTException.GetErrMsg(Err.Number(), Err.Description, strlang, ex)
            Response.Redirect("/Includes/TTErrPage.aspx")
        End Try
    End Sub
#End Region

End Class
