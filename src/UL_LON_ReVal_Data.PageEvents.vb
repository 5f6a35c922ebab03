' Initializes the page's components in the Init event; if that throws, the exception is published,
' an error message is saved in session, and the browser is sent to the shared error page.
Imports System.Web
Imports System.Web.UI
Imports System.Web.UI.WebControls
Imports System.Web.UI.HtmlControls
Imports System.Data.SqlClient
Imports System.DBNull
Imports System.Array
Imports System.Web.UI.HtmlControls.HtmlInputFile
Imports System.Object
Imports TTDateWeb.TTControl
Imports TTDataAccess.DataAccess
Imports OM_CustInfo.CustInfo
Imports TTtext.TTtext
Imports DAL_CustInfo.ConvtDate

Partial Public Class UL_LON_ReVal_Data
    Inherits System.Web.UI.Page

    Private Sub Page_Init(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Init
        Try
            InitializeComponent()

        Catch ex As Exception
            WELNONOFRW.FRW.TTErrorHandler.ExceptionManager.Publish(ex)
            ' The message is stored before the redirect so the error page can read it from
            ' session.
            Session("TTErrMsg") = WELNONOFRW.FRW.TTErrorHandler.TTException.GetErrMsg(Err.Number, Err.Description, strlang, ex)
            Response.Redirect("/Includes/TTErrPage.aspx")
        End Try
    End Sub

End Class
