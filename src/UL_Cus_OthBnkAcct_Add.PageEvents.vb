' Runs component setup when the page initializes, and on any failure publishes the exception,
' saves a message in session and redirects to the shared error page.
Imports System.Data.SqlClient
Imports System.Exception
Imports System.Math
Imports OM_CustInfo
Imports TTDateWeb

Partial Public Class UL_Cus_OthBnkAcct_Add
    Inherits System.Web.UI.Page

    Private Sub Page_Init(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Me.Init
        Try
            InitializeComponent()
        Catch ex As Exception
            WELNONOFRW.FRW.TTErrorHandler.ExceptionManager.Publish(ex)
            ' Session keeps the message across the redirect below.
            Session("TTErrMsg") = WELNONOFRW.FRW.TTErrorHandler.TTException.GetErrMsg(Err.Number, Err.Description, strlang, ex)
            Response.Redirect("/Includes/TTErrPage.aspx")
        End Try
    End Sub

End Class
