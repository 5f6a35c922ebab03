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
        Dim objMaker As WebSession = objApp.OpenScreen("MAKER", "maker123", "UL_ValuerCreation_Add")
        objMaker.Toolbar("N", "btnToolHidden", "TXTBrID", "001", "TXTAgentID", "VT1")
        objMaker.Toolbar("C", "btnToolHidden", "TXTAgentName", "Ravi Kumar", "CBOAgentStatus", "A", "TXTCity", "Pune", "TXTFY1", "1200")
        Assert.Contains("Record saved and sent for approval", objMaker.Html)
        Assert.Equal("U", Stored("001|VT1")("State"))

        Dim objChecker As WebSession = objApp.OpenScreen("CHECKER", "checker123", "UL_ValuerCreation_Add")
        objChecker.Toolbar("U", "btnGHUHidden", "TXTBrID", "001", "TXTAgentID", "VT1")
        Assert.Contains("value=""Ravi Kumar""", objChecker.Html)
        objChecker.Toolbar("A", "btnToolHidden")
        Assert.Contains("Change approved", objChecker.Html)
        Assert.Contains(">Authorised<", objChecker.Html)
        Dim RowRec As DataRow = Stored("001|VT1")
        Assert.Equal("L", RowRec("State"))
        Assert.Equal("CHECKER", RowRec("Checker"))
        Assert.Contains("<City>Pune</City>", CStr(RowRec("DataXml")))
        Assert.Contains("<FY1>1200</FY1>", CStr(RowRec("DataXml")))

        objMaker = objApp.OpenScreen("MAKER", "maker123", "UL_ValuerCreation_Add")
        objMaker.Toolbar("N", "btnToolHidden", "TXTBrID", "001", "TXTAgentID", "VT1")
        Assert.Contains("Record already exists", objMaker.Html)
    End Sub

    <Fact>
    Public Sub AdvocateIsAddedAndApprovedWithItsPan()
        Dim objMaker As WebSession = objApp.OpenScreen("MAKER", "maker123", "UL_AdvacateCreation_Add")
        Assert.Contains("Date Of Birth/Date of InCorporation</span>", objMaker.Html)
        objMaker.Toolbar("N", "btnToolHidden", "TXTBrID", "001", "TXTAgentID", "AT1")
        objMaker.Toolbar("C", "btnToolHidden", "TXTAgentName", "Meera Rao", "TXTPANNO", "ABCDE1234F", "CBOResidential", "PP", "TXTFY2", "800")
        Assert.Contains("Record saved and sent for approval", objMaker.Html)

        Dim objChecker As WebSession = objApp.OpenScreen("CHECKER", "checker123", "UL_AdvacateCreation_Add")
        objChecker.Toolbar("U", "btnGHUHidden", "TXTBrID", "001", "TXTAgentID", "AT1")
        objChecker.Toolbar("A", "btnToolHidden")
        Assert.Contains("Change approved", objChecker.Html)
        Assert.Contains("value=""ABCDE1234F""", objChecker.Html)
        Dim RowRec As DataRow = Stored("001|AT1")
        Assert.Equal("L", RowRec("State"))
        Assert.Contains("<PAN>ABCDE1234F</PAN>", CStr(RowRec("DataXml")))
        Assert.Contains("<FY2>800</FY2>", CStr(RowRec("DataXml")))
    End Sub

    ''' <summary>The newest stored version of a valuer or advocate record.</summary>
    Private Function Stored(StrKey As String) As DataRow
        Return objApp.Query("SELECT State, Checker, DataXml FROM OM_REC WHERE Family = @p0 AND RecKey = @p1 ORDER BY RecId DESC", "OM_UL_ValuerCreation_Add", StrKey).Rows(0)
    End Function

End Class
