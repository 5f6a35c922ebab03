<Collection("app")>
Public Class ShellTests

    Private ReadOnly app As AppFixture

    Public Sub New(app As AppFixture)
        Me.app = app
    End Sub

    <Fact>
    Public Sub SignInOpensTheMenuWithTheScreenLinks()
        Dim objSession As WebSession = app.SignIn("MAKER", "maker123")
        Assert.EndsWith("/UI_Menu.aspx", objSession.Url)
        Assert.Contains("/UL_ValuerCreation_Add.aspx?ACR=ALW_NEW,ALW_EDT,ALW_SRH,ALW_VRF,ALW_HIS,ALW_SGN,ALW_LNK&amp;MID=LN101&amp;SCR=VLRCRT&amp;MPT=Loans/ValuerCreation", objSession.Html)
    End Sub

    <Fact>
    Public Sub SignInRefusesAnEmptyFieldAndAWrongPassword()
        Dim objSession As WebSession = app.SignIn("MAKER", "")
        Assert.EndsWith("/UI_login.aspx", objSession.Url)
        Assert.Contains("Enter the user id and the password.", objSession.Html)
        objSession = app.SignIn("MAKER", "checker123")
        Assert.EndsWith("/UI_login.aspx", objSession.Url)
        Assert.Contains("The user id or the password is wrong.", objSession.Html)
    End Sub

    <Fact>
    Public Sub MenuWithoutSignInLeadsToSignIn()
        Dim objSession As WebSession = app.NewSession()
        objSession.Get("/UI_Menu.aspx")
        Assert.EndsWith("/UI_login.aspx", objSession.Url)
    End Sub

End Class
