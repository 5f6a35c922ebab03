' Runs component setup when the page initializes; if setup throws, it publishes the exception,
' stores an error message in session state and redirects to a shared error page.
Imports System.Web.UI
Imports System.Web.UI.WebControls
Imports System.Web.UI.HtmlControls
Imports System.EventArgs
Imports WELNONOFRW.FRW

Partial Public Class UL_Sales_Add
    Inherits System.Web.UI.Page

#Region "Page controls"

#End Region ' Page controls

#Region "General Events"

    Private Sub Page_Init(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Init

        Try
            InitializeComponent()
        Catch ex As Exception
            TTErrorHandler.ExceptionManager.Publish(ex)
            ' The message is saved before the redirect, because the one-argument Redirect ends
            ' this request.
            Session("TTErrMsg") = TTErrorHandler.TTException.GetErrMsg(Err().Number, Err().Description, strlang, ex)
            Response.Redirect("/Includes/TTErrPage.aspx")
        End Try

    End Sub

#End Region 'General Events

End Class
