<Collection("database")>
Public Class ShellSecurityTests

    Public Sub New()
        Environment.SetEnvironmentVariable("WELNONO_DB", Path.Combine(Path.GetTempPath(), "shell-" & Guid.NewGuid().ToString("N") & ".db"))
    End Sub

    <Fact>
    Public Sub RightsCheckRefusesAMenuIdThatIsNoScreen()
        Dim objSecurity As New WELNONO.SAM.ClsSecurity
        Assert.Equal({"-1"}, objSecurity.FuncisMnuValid("u", "MAKER", "LN101", "", "001", "MKR", "<ERRMSG></ERRMSG>"))
        Dim StrResult() As String = objSecurity.FuncisMnuValid("u", "MAKER", "XX999", "", "001", "MKR", "<ERRMSG></ERRMSG>")
        Assert.NotEqual("-1", StrResult(0))
        Assert.Contains("<Validations>", StrResult(1))
        Assert.Contains("XX999", StrResult(1))
    End Sub

End Class
