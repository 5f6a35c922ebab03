''' <summary>
''' The application class. DateFormat is the date pattern every page formats its dates with.
''' </summary>
Public Class Global_asax
    Inherits System.Web.HttpApplication

    Public Shared DateFormat As String

    Protected Sub Application_Start(ByVal sender As Object, ByVal e As EventArgs)
        DateFormat = ConfigurationManager.AppSettings("DateFormat")
    End Sub

End Class
