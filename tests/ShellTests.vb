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
    Public Sub MenuAndScreenWithoutSignInLeadToSignIn()
        Dim objSession As WebSession = app.NewSession()
        objSession.Get("/UI_Menu.aspx")
        Assert.EndsWith("/UI_login.aspx", objSession.Url)
        objSession.Get("/UL_ValuerCreation_Add.aspx?ACR=ALW_NEW&MID=LN101&SCR=VLRCRT&MPT=Loans/ValuerCreation")
        Assert.Contains("FnLinkUp('/UI_login.aspx')", objSession.Html)
    End Sub

    <Fact>
    Public Sub GetItOpensAKnownScreenAndStaysOnAnUnknownCode()
        Dim objSession As WebSession = app.SignIn("MAKER", "maker123")
        objSession.Get(WebUtility.HtmlDecode(Regex.Match(objSession.Html, "href=""(/UL_ValuerCreation_Add\.aspx[^""]*)""").Groups(1).Value))
        objSession.PostBack(New Dictionary(Of String, String) From {{"txtGetIt", "NOSUCH"}, {"__EVENTTARGET", "btnGetIt"}, {"__EVENTARGUMENT", ""}})
        Assert.Contains("/UL_ValuerCreation_Add.aspx", objSession.Url)
        objSession.PostBack(New Dictionary(Of String, String) From {{"txtGetIt", "advcrt"}, {"__EVENTTARGET", "btnGetIt"}, {"__EVENTARGUMENT", ""}})
        Assert.Contains("/UL_AdvacateCreation_Add.aspx?", objSession.Url)
        Assert.Contains("MID=LN102", objSession.Url)
    End Sub

    <Fact>
    Public Sub GetItAndCloseAnswerOnEveryScreenThatHoldsThem()
        For Each StrPage As String In {"UL_ShareOpening_Add", "UL_BillUpdation_Add", "UL_SuplBillUpdation_Add", "UL_CCRPritaLixIssue_Add", "UL_Purchase_View"}
            Dim objSession As WebSession = app.OpenScreen("MAKER", "maker123", StrPage)
            objSession.PostBack(New Dictionary(Of String, String) From {{"txtGetIt", "advcrt"}, {"__EVENTTARGET", "btnGetIt"}, {"__EVENTARGUMENT", ""}})
            Assert.Contains("/UL_AdvacateCreation_Add.aspx?", objSession.Url)
        Next
        For Each StrPage As String In {"UL_ShareOpening_Add", "UL_CCRPritaLixIssue_Add"}
            Dim objSession As WebSession = app.OpenScreen("MAKER", "maker123", StrPage)
            objSession.PostBack(New Dictionary(Of String, String) From {{"__EVENTTARGET", "BtnClose"}, {"__EVENTARGUMENT", ""}})
            Assert.Contains("FnLinkUp('/UI_Menu.aspx')", objSession.Html)
        Next
    End Sub

End Class
