''' <summary>
''' The application class. DateFormat is the date pattern every page formats its dates with; the
''' database is made at start when its file is missing, and the folder uploaded workbooks are saved in
''' (ExcelSavePath).
''' </summary>
Public Class Global_asax
    Inherits System.Web.HttpApplication

    Public Shared DateFormat As String

    Protected Sub Application_Start(ByVal sender As Object, ByVal e As EventArgs)
        DateFormat = ConfigurationManager.AppSettings("DateFormat")
        OMCore.OMDatabase.Open().Dispose()
        System.IO.Directory.CreateDirectory(System.Web.Hosting.HostingEnvironment.MapPath(ConfigurationManager.AppSettings("ExcelSavePath")))
    End Sub

End Class
