' Runs component setup when the page initialises; any exception there is published, turned into a
' session-held message, and answered with a redirect to the shared error page.
Imports System.Security.Cryptography

Imports System.Web
Imports System.Web.Services
Imports System.Web.Services.Protocols
Imports System.Web.UI
Imports System.Web.UI.Control
Imports System.Web.UI.WebControls
Imports System.Xml.XPath
Imports System.Xml.Xsl
Imports System.Web.Script.Serialization
Imports System.Web.Script.Services

Imports CustInfo.OM
Imports CustInfo.DAL
Imports WELNONOFRW.FRW
Imports TTDateWeb.TTControl
Imports System.Web.UI.HtmlControls

Partial Public Class UL_DirectorDetail_Add
    Inherits System.Web.UI.Page


    Private Sub Page_Init(ByVal sender As Object, ByVal e As EventArgs) Handles Me.Init
        Try
            InitializeComponent()
        Catch ex As Exception
            TTErrorHandler.ExceptionManager.Publish(ex)
            ' Session keeps the message beyond this request, since the redirect starts a new one.
            Session("TTErrMsg") = TTErrorHandler.TTException.GetErrMsg(Err.Number, Err.Description, strlang, ex)
            ' This single-argument Redirect ends the current response, so nothing after it runs.
            Response.Redirect("/Includes/TTErrPage.aspx")
        End Try
    End Sub

End Class
