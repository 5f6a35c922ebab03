''' <summary>
''' The screens as a user works them: the maker adds a record from the toolbar, the checker fetches the
''' pending change and approves it.
''' </summary>
<Collection("app")>
Public Class ScreenTests

    Private ReadOnly objApp As AppFixture

    Public Sub New(app As AppFixture)
        objApp = app
    End Sub

    <Fact>
    Public Sub ValuerIsAddedApprovedAndNotAddedTwice()
        Dim objMaker As WebSession = OpenScreen("MAKER", "maker123", "UL_ValuerCreation_Add")
        Toolbar(objMaker, "N", "btnToolHidden", "TXTBrID", "001", "TXTAgentID", "VT1")
        Toolbar(objMaker, "C", "btnToolHidden", "TXTAgentName", "Ravi Kumar", "CBOAgentStatus", "A", "TXTCity", "Pune")
        Assert.Contains("Record saved and sent for approval", objMaker.Html)
        Assert.Equal("U", Stored("001|VT1")("State"))

        Dim objChecker As WebSession = OpenScreen("CHECKER", "checker123", "UL_ValuerCreation_Add")
        Toolbar(objChecker, "U", "btnGHUHidden", "TXTBrID", "001", "TXTAgentID", "VT1")
        Assert.Contains("value=""Ravi Kumar""", objChecker.Html)
        Toolbar(objChecker, "A", "btnToolHidden")
        Assert.Contains("Change approved", objChecker.Html)
        Assert.Contains(">Authorised<", objChecker.Html)
        Dim RowRec As DataRow = Stored("001|VT1")
        Assert.Equal("L", RowRec("State"))
        Assert.Equal("CHECKER", RowRec("Checker"))
        Assert.Contains("<City>Pune</City>", CStr(RowRec("DataXml")))

        objMaker = OpenScreen("MAKER", "maker123", "UL_ValuerCreation_Add")
        Toolbar(objMaker, "N", "btnToolHidden", "TXTBrID", "001", "TXTAgentID", "VT1")
        Assert.Contains("Record already exists", objMaker.Html)
    End Sub

    <Fact>
    Public Sub AdvocateIsAddedAndApprovedWithItsPan()
        Dim objMaker As WebSession = OpenScreen("MAKER", "maker123", "UL_AdvacateCreation_Add")
        Assert.Contains("Date Of Birth/Date of InCorporation</span>", objMaker.Html)
        Toolbar(objMaker, "N", "btnToolHidden", "TXTBrID", "001", "TXTAgentID", "AT1")
        Toolbar(objMaker, "C", "btnToolHidden", "TXTAgentName", "Meera Rao", "TXTPANNO", "ABCDE1234F", "CBOResidential", "PP")
        Assert.Contains("Record saved and sent for approval", objMaker.Html)

        Dim objChecker As WebSession = OpenScreen("CHECKER", "checker123", "UL_AdvacateCreation_Add")
        Toolbar(objChecker, "U", "btnGHUHidden", "TXTBrID", "001", "TXTAgentID", "AT1")
        Toolbar(objChecker, "A", "btnToolHidden")
        Assert.Contains("Change approved", objChecker.Html)
        Assert.Contains("value=""ABCDE1234F""", objChecker.Html)
        Dim RowRec As DataRow = Stored("001|AT1")
        Assert.Equal("L", RowRec("State"))
        Assert.Contains("<PAN>ABCDE1234F</PAN>", CStr(RowRec("DataXml")))
    End Sub

    ''' <summary>Signs in and opens the screen from its menu link.</summary>
    Private Function OpenScreen(StrUsr As String, StrPwd As String, StrPage As String) As WebSession
        Dim objSession As WebSession = objApp.SignIn(StrUsr, StrPwd)
        Dim StrLink As String = Regex.Match(objSession.Html, "href=""(/" & StrPage & "\.aspx[^""]*)""").Groups(1).Value
        objSession.Get(WebUtility.HtmlDecode(StrLink))
        Return objSession
    End Function

    ''' <summary>A toolbar button: the letter in ToolTxt, the page's hidden button posts, with the fields typed (name, value, ...).</summary>
    Private Sub Toolbar(objSession As WebSession, StrLetter As String, StrButton As String, ParamArray StrFields() As String)
        Dim objChanges As New Dictionary(Of String, String) From {{"ToolTxt", StrLetter}, {"__EVENTTARGET", StrButton}, {"__EVENTARGUMENT", ""}}
        For IntI As Integer = 0 To StrFields.Length - 1 Step 2
            objChanges(StrFields(IntI)) = StrFields(IntI + 1)
        Next
        objSession.PostBack(objChanges)
    End Sub

    ''' <summary>The newest stored version of a valuer or advocate record.</summary>
    Private Function Stored(StrKey As String) As DataRow
        Return objApp.Query("SELECT State, Checker, DataXml FROM OM_REC WHERE Family = @p0 AND RecKey = @p1 ORDER BY RecId DESC", "OM_UL_ValuerCreation_Add", StrKey).Rows(0)
    End Function

End Class
