' Calls InitializeComponent when the page initializes; if that throws, the exception is published,
' a message built from it is put in session, and the browser is redirected to a shared error page.
Imports System.Exception
Imports System.Web.UI.WebControls
Imports Microsoft.VisualBasic
Imports System.Web.UI.HtmlControls
Imports TTDateWeb.TTDate
Imports TTDataAccess.TTData
Imports TTtext.FRW
Imports WELNONOFRW.FRW
Imports WELNONOFRW.FRW.TTErrorHandler
Imports System.Web.UI

Partial Public Class UL_DepreciationTransfer_Add
    Inherits System.Web.UI.Page

    Private Sub Page_Init(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Me.Init
        Try
            InitializeComponent()
        Catch ex As Exception
            'Code Added for Error Handling
            ExceptionManager.Publish(ex)
            ' The message goes into session before the redirect because the error page is reached
            ' by a new request and can only read it from there.
            Session("TTErrMsg") = TTException.GetErrMsg(Err.Number, Err.Description, strlang, ex)
            'End of Code Added for Error Handling
            Response.Redirect("/Includes/TTErrPage.aspx")
        End Try
    End Sub

End Class
