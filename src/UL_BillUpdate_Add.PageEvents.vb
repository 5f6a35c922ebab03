' Initializes the page's components during Init, and on any exception publishes it, saves an error
' message in session and redirects to the shared error page.
Option Strict Off
Option Explicit On

Imports System.Web
Imports WELNONOFRW.FRW
Imports WELNONOFRW.FRW.TTErrorHandler
Imports OM_CustInfo

Partial Public Class UL_BillUpdate_Add
    Inherits System.Web.UI.Page

    Private Sub Page_Init(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Me.Init
        Try
            Me.InitializeComponent()
        Catch objExp As Exception
            ExceptionManager.Publish(objExp)
            ' Session carries the message across the redirect so the error page's request can read
            ' it.
            Session("TTErrMsg") = TTException.GetErrMsg(Err.Number, Err.Description, strlang, objExp)
            Response.Redirect("/Includes/TTErrPage.aspx")
        End Try
    End Sub
End Class
