' Runs the page's component setup during Init; any exception is published, turned into a message
' kept in session state, and the browser is sent to a shared error page.
Option Strict On
Option Explicit On

Imports System
Imports OM.UL_EmpLeave_Gateway
Imports WELNONOFRW.CTL
Imports WELNONOFRW.FRW
Imports DAL.UL_EmpLeave_DALC
Imports OM.UL_EmpLeave_Properties

Partial Public Class UL_EmpLeave_Add
    Inherits System.Web.UI.Page

    '----------------------------------------------------------
    ' Sub	    :	Page_Init
    '----------------------------------------------------------
    Private Sub Page_Init(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Me.Init
        Try
            InitializeComponent()
        Catch ex As Exception
            TTErrorHandler.ExceptionManager.Publish(ex)
            ' Session state carries the message across the redirect, because the error page is
            ' served by a separate request.
            Session("TTErrMsg") = TTErrorHandler.TTException.GetErrMsg(Err.Number, Err.Description, strlang, ex)
            Response.Redirect("/Includes/TTErrPage.aspx")
        End Try
    End Sub

End Class
