' Runs component setup when the page initializes; if setup throws, the exception is published and
' the user is redirected to a shared error page.
Imports WELNONOFRW.FRW.TTErrorHandler
Imports System.Web.UI
Imports System.Web.UI.WebControls
Imports System.Web.UI.HtmlControls
Imports DAL_CustInfo

Partial Public Class UL_Selling_Add
    Inherits System.Web.UI.Page

    Private Sub Page_Init(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Me.Init
        Try
            InitializeComponent()
        Catch ex As Exception
            ExceptionManager.Publish(ex)
            ' The message goes into session because the error page is reached by a redirect, a
            ' separate request that can read it from there.
            Session("TTErrMsg") = TTException.GetErrMsg(Err.Number, Err.Description, strlang, ex)
            Response.Redirect("/Includes/TTErrPage.aspx")
        End Try
    End Sub

End Class
