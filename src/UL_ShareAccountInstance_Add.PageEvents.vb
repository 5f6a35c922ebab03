' Runs component initialization during the page's Init event; on any exception it publishes the
' error, saves a message in session and redirects to the shared error page.
Option Strict On
Option Explicit On

Imports System.Data.SqlClient
Imports OM_CustInfo
Imports DAL_CustInfo
Imports WELNONOFRW
Imports WELNONOFRW.FRW
Imports WELNONOFRW.FRW.TTErrorHandler
Imports WELNONOFRW.FRW.TTBSConstants
Imports WELNONOFRW.FRW.BSProc
Imports WELNONOFRW.FRW.TTWebUtility
Imports System.Web
Imports System.Web.UI
Imports System.Web.UI.WebControls
Imports System.Web.UI.HtmlControls

Partial Public Class UL_ShareAccountInstance_Add
    Inherits System.Web.UI.Page

    Private Sub Page_Init(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Me.Init
        Try
            InitializeComponent()
        Catch ex As Exception
            ExceptionManager.Publish(ex)
            ' Inside a Catch block the VB Err object is filled from the caught exception, so
            ' Err.Number and Err.Description describe that same error.
            Session("TTErrMsg") = TTException.GetErrMsg(Err.Number, Err.Description, strlang, ex)
            Response.Redirect("/Includes/TTErrPage.aspx")
        End Try
    End Sub

End Class
