' Runs the page's component setup during Init; on any exception it logs it, stores an error
' message in session and sends the browser to the shared error page.
Imports System.Web
Imports DAL_CustInfo
Imports OM_CustInfo
Imports System.Web.UI
Imports WELNONOFRW.FRW.TTErrorHandler
Imports WELNONOFRW.FRW
Imports System.Web.UI.WebControls
Imports CustInfo

Partial Public Class UL_MutualFundOpening_Add
    Inherits System.Web.UI.Page

    Private Sub Page_Init(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Init
        Try
            InitializeComponent()
        Catch ex As Exception
            ExceptionManager.Publish(ex)
            ' The message goes into Session before the redirect, so the error page can read it on
            ' the next request.
            Session("TTErrMsg") = TTException.GetErrMsg(Err.Number, Err.Description, strlang, ex)
            Response.Redirect("/Includes/TTErrPage.aspx")
        End Try
    End Sub

End Class
