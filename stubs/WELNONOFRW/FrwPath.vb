' Stands in for the framework library WELNONOFRW: where its files are (the site's App_Data
' when hosted, else the folder of the running program) and which database it writes to.
Namespace WELNONOFRW.FRW
    Friend NotInheritable Class FrwPath
        'A path of the site ("~/App_Data/...") as a file path; other paths are returned as given.
        Public Shared Function MapPath(ByVal StrPath As String) As String
            If StrPath Is Nothing OrElse Not StrPath.StartsWith("~/") Then Return StrPath
            If System.Web.Hosting.HostingEnvironment.IsHosted Then Return System.Web.Hosting.HostingEnvironment.MapPath(StrPath)
            Return IO.Path.Combine(AppDomain.CurrentDomain.BaseDirectory, StrPath.Substring(2).Replace("/"c, IO.Path.DirectorySeparatorChar))
        End Function

        'The database file: WELNONO_DB if set, else the DatabasePath setting.
        Public Shared Function DatabasePath() As String
            Dim StrPath As String = Environment.GetEnvironmentVariable("WELNONO_DB")
            If String.IsNullOrEmpty(StrPath) Then StrPath = MapPath(System.Configuration.ConfigurationManager.AppSettings("DatabasePath"))
            Return StrPath
        End Function
    End Class
End Namespace
