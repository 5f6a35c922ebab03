' Runs component setup when the page initializes; if that throws, the exception is published,
' turned into a session error message and sent to a shared error page.
Imports WELNONOFRW.FRW
Imports WELNONOFRW.FRW.TTErrorHandler
Imports OM_CustInfo
Imports DAL_CustInfo
Imports Microsoft.VisualBasic.CompilerServices
Partial Public Class UL_AssetsLiablities_View
    Inherits System.Web.UI.Page

    Private Sub Page_Init(sender As Object, e As System.EventArgs) Handles Me.Init
        Try
            InitializeComponent()
        Catch ex As Exception
            ExceptionManager.Publish(ex)
            ' Kept in session because the redirect below starts a new request.
            Session("TTErrMsg") = TTException.GetErrMsg(Err.Number, Err.Description, strlang, ex)
            Response.Redirect("/Includes/TTErrPage.aspx")
        End Try
    End Sub
End Class
