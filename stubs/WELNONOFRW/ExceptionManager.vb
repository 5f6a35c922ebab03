' Stands in for the framework library WELNONOFRW (TTErrorHandler): the error log.
Namespace WELNONOFRW.FRW.TTErrorHandler
    Public Class ExceptionManager
        Private Shared ReadOnly objLock As New Object

        'Appends the exception to the day's file in the ErrorFilePath folder. Logging must not
        'break the page that is reporting, so nothing is thrown from here.
        Public Shared Sub Publish(ByVal ex As Exception)
            Try
                If ex Is Nothing Then Exit Sub
                Dim StrFolder As String = FrwPath.MapPath(System.Configuration.ConfigurationManager.AppSettings("ErrorFilePath"))
                If String.IsNullOrEmpty(StrFolder) Then Exit Sub
                SyncLock objLock
                    IO.Directory.CreateDirectory(StrFolder)
                    IO.File.AppendAllText(IO.Path.Combine(StrFolder, "Errors_" & Now.ToString("yyyyMMdd") & ".log"), Now.ToString("yyyy-MM-dd HH:mm:ss") & " " & ex.ToString & Environment.NewLine)
                End SyncLock
            Catch exLog As Exception
                System.Diagnostics.Trace.WriteLine(exLog.Message)
            End Try
        End Sub
    End Class
End Namespace
