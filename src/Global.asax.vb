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

    ''' <summary>
    ''' Mono raises again the abort of Response.End at the end of a Catch only where that Catch is no deeper than the
    ''' outermost frame at which the thread last caught an exception, and a pooled thread keeps that frame from earlier
    ''' requests (a file not found, the server's start) until an abort is reset. The upload pages end their export
    ''' inside Try ... Catch, so the page would go on and render after the file; an abort reset here, before the page
    ''' runs, clears the frame.
    ''' </summary>
    Protected Sub Application_PreRequestHandlerExecute(ByVal sender As Object, ByVal e As EventArgs)
        Try
            System.Threading.Thread.CurrentThread.Abort()
        Catch ex As System.Threading.ThreadAbortException
            System.Threading.Thread.ResetAbort()
        End Try
    End Sub

End Class
