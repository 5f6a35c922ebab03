' Stands in for the framework library WELNONOFRW (TTErrorHandler): the text of the error page.
Namespace WELNONOFRW.FRW.TTErrorHandler
    Public Class TTException
        'The message /Includes/TTErrPage.aspx shows for an error caught by a page.
        Public Shared Function GetErrMsg(ByVal IntErrNo As Integer, ByVal StrErrDesc As String, ByVal StrLang As String, ByVal ex As Exception) As String
            If String.IsNullOrEmpty(StrErrDesc) AndAlso ex IsNot Nothing Then StrErrDesc = ex.Message
            Return "Error " & IntErrNo & ": " & StrErrDesc
        End Function
    End Class
End Namespace
