' Runs the page's component setup on Init, and on any failure publishes the exception, stores an
' error message in session and sends the browser to a shared error page.
Imports System
Imports System.Web
Imports TTDateWeb
Imports System.Web.UI.WebControls
Imports System.Web.UI
Imports TTControl
Imports OM_GOI
Imports TTtext.FRW
Imports TTWebControl
Imports TTDate
Imports WELNONOFRW.FRW.TTErrorHandler

Partial Class UL_GOIInvestments_Add
    Inherits System.Web.UI.Page

#Region " Page Buttons & Tlbr Buttons Event Handlers "

    Private Sub Page_Init(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Me.Init
        Try
            InitializeComponent()
        Catch ex As Exception
            ExceptionManager.Publish(ex)
            ' Inside a Catch block, Err reflects the caught exception, so its number and
            ' description match ex.
            Session("TTErrMsg") = TTException.GetErrMsg(Err.Number, Err.Description, strlang, ex)
            ' The redirect sits in the Catch block, outside the Try, so the abort it raises to end
            ' the response is not caught here.
            Response.Redirect("/Includes/TTErrPage.aspx")
        End Try
    End Sub
#End Region


End Class
