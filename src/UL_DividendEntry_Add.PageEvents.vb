' Runs component setup during page initialization; if it fails, the exception is published, an
' error message is kept in session and the browser is sent to the shared error page.
Imports System.Configuration.ConfigurationManager
Imports OM_CustInfo.MCS
Imports TTDateWeb.CTTDateWeb
Imports WELNONOFRW.FRW
Imports TTDataAccess.TTDataManager
Imports System.Web.Services.WebService
Partial Class UL_DividendEntry_Add
    Inherits System.Web.UI.Page

    Private Sub Page_Init(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Init
        Try
            InitializeComponent()
        Catch ex As Exception
            WELNONOFRW.FRW.TTErrorHandler.ExceptionManager.Publish(ex)
            ' The message goes into session before the redirect so the error page, served on a
            ' separate request, can read it.
            Session("TTErrMsg") = WELNONOFRW.FRW.TTErrorHandler.TTException.GetErrMsg(Err.Number, Err.Description, strlang, ex)
            Response.Redirect("/Includes/TTErrPage.aspx")
        End Try

    End Sub

End Class
