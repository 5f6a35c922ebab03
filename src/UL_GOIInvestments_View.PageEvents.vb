' Runs the page's component setup during Init; if setup throws, the exception is published, an
' error message is stored in session and the browser is sent to the shared error page.
Imports TTDataAccess.GlobalDBFunctions
Imports TTDataAccess.GlobalErrorHandler
Imports TTtext.FRW
Imports System.Web.UI.HtmlControls
Imports OM_CustInfo.OM
Imports DAL_CustInfo.TTDal
Imports TTDateWeb.GlobalDTFunctions
Imports TTDateWeb.GlobalDTExpressions
Imports WELNONOFRW.FRW.TTErrorHandler
Imports System.Web.UI

Partial Public Class UL_GOIInvestments_View
    Inherits System.Web.UI.Page

    Private Sub Page_Init(sender As Object, e As EventArgs) Handles Me.Init
        Try

            InitializeComponent()

        Catch ex As Exception
            ExceptionManager.Publish(ex)
            ' The message combines the Err object's number and description with the caught
            ' exception, so the error page can read it from session after the redirect.
            Session("TTErrMsg") = WELNONOFRW.FRW.TTErrorHandler.TTException.GetErrMsg(Err.Number, Err.Description, strlang, ex)
            ' Redirect ends the current response, so no further page processing runs after a
            ' failed setup.
            Response.Redirect("/Includes/TTErrPage.aspx")
        End Try
    End Sub

End Class
