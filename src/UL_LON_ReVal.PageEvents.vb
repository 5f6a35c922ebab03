' Runs the page's component setup during Init and, if it throws, logs the exception, stores an
' error message in session and redirects to a shared error page.
Imports System.Math
Imports System.Data.SqlClient
Imports System.Web.UI

Imports WELNONOFRW
Imports DAL_CustInfo.Collection.clsCustInfo
Imports OM_CustInfo.Collection.clsCustInfo


Partial Public Class UL_LON_ReVal
    Inherits System.Web.UI.Page

    Private Sub Page_Init(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Me.Init
        Try
            InitializeComponent()
        Catch ex As Exception
            FRW.TTErrorHandler.ExceptionManager.Publish(ex)
            ' This is set before the redirect because the error page is a separate request and can
            ' only read the message from session.
            Session("TTErrMsg") = FRW.TTErrorHandler.TTException.GetErrMsg(Err.Number, Err.Description, strlang, ex)
            Response.Redirect("/Includes/TTErrPage.aspx")
        End Try
    End Sub
End Class
