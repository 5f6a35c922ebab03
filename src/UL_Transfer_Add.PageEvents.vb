' Runs component setup when the page initializes, sending any failure to logging and a shared
' error page.
Imports System.Web.UI
Imports System.Web.UI.WebControls
Imports TTBase.FRW
Imports TTWebClass
Imports TTDateWeb.FRW
Imports TTDataAccess.FRW
Imports WELNONOFRW.FRW
Imports WELNONOFRW.FRW.TTErrorHandler
Imports TTBusActivity.FRW
Imports TTtext.FRW
Imports TTobj.FRW
Imports DALCustInfo
Imports OMCustInfo
Imports TTErrorHandler.FRW
Imports TTWeb.FRW
Imports TTBusnPage
Imports System.Web.UI.HtmlControls


Partial Public Class UL_Transfer_Add
    Inherits System.Web.UI.Page

    Private Sub Page_Init(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Init
        Try
            InitializeComponent()
        Catch ex As Exception
            ExceptionManager.Publish(ex)
            ' The message is kept in session state because the redirect starts a new request, so
            ' page fields cannot carry it.
            Session("TTErrMsg") = TTException.GetErrMsg(Err.Number, Err.Description, strlang, ex)
            Response.Redirect("/Includes/TTErrPage.aspx")
        End Try

    End Sub

End Class
