Partial Public Class UL_LON_ReVal_Data
    Inherits System.Web.UI.Page

    ''' <summary>
    ''' The page opened for a loan file (File in its query string, the account the re-validation
    ''' screen shows) shows that file's number; without a file nothing changes.
    ''' </summary>
    Private Function FnGetDetl(ByVal UserId As String, ByVal NewBrID As String, ByVal strFileNo As String)
        Try
            If strFileNo <> "" Then TXTFileno.Text = strFileNo
        Catch
            Throw
        End Try
    End Function

End Class
