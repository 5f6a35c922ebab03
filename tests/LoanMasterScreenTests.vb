''' <summary>
''' The loan master screens as a user works them: NACH mandate, form 15G/H, outsource agents (and their
''' view page), GST master, branch details, loan re-validation with its data page, and the
''' re-validation document page.
''' </summary>
<Collection("app")>
Public Class LoanMasterScreenTests

    Private ReadOnly objApp As AppFixture

    Public Sub New(app As AppFixture)
        objApp = app
    End Sub

    <Fact>
    Public Sub NachMandateIsKeyedByBranchConsumerReferenceAndUniqueId()
        Dim objMaker As WebSession = objApp.OpenScreen("MAKER", "maker123", "UL_Nach_mst_Add")
        Assert.Contains("NACH MANDATE", objMaker.Html)
        objMaker.Toolbar("N", "btnToolHidden", "TXTBrID", "001", "TXTNACAcct", "L6N1", "TXTunique", "U1")
        objMaker.Toolbar("C", "btnToolHidden", "TXTAgentName", "Asha Patil", "TXTSponser", "SB01", "TTDCycle", "Monthly")
        Assert.Contains("Record saved and sent for approval", objMaker.Html)
        Dim RowRec As DataRow = Stored("OM_Nach_mst_Add", "001|L6N1|U1")
        Assert.Equal("U", RowRec("State"))
        Assert.Contains("<Cycle>Monthly</Cycle>", CStr(RowRec("DataXml")))

        objMaker.Toolbar("Z", "btnToolHidden")
        objMaker.Toolbar("M", "btnToolHidden", "TXTBrID", "001", "TXTNACAcct", "L6N1", "TXTunique", "")
        Assert.Contains("alert('Select the Unique id for modification')", objMaker.Html)
    End Sub

    <Fact>
    Public Sub Form15GHIsApprovedViewedReadOnlyAndModifyLeadsBackToItsScreen()
        AddApproved("UL_15GH_mst_Add", {"TXTBrID", "001", "TXTAcct", "L6G1"}, "TXTAgentName", "Ravi Shah", "TXTSponser", "SB09")
        Assert.Equal("L", Stored("OM_Nach_mst_Add", "001|L6G1")("State"))

        Dim objMaker As WebSession = objApp.OpenScreen("MAKER", "maker123", "UL_15GH_mst_Add")
        Assert.DoesNotMatch("name=""TXTAcct""[^>]*disabled", objMaker.Html)
        objMaker.Toolbar("V", "btnToolHidden", "TXTBrID", "001", "TXTAcct", "L6G1")
        Assert.Contains("/UL_15GH_mst_Add.aspx", objMaker.Url)
        Assert.Matches("<input[^>]*value=""SB09""[^>]*disabled", objMaker.Html)
        objMaker.Toolbar("M", "btnToolHidden")
        Assert.Contains("/UL_15GH_mst_Add.aspx", objMaker.Url)
    End Sub

    <Fact>
    Public Sub OutsourceAgentIsViewedOnItsViewPageAndModifyLeadsBack()
        AddApproved("UL_DSAgentCreation_Add", {"TXTBrID", "001", "TXTAgentID", "L6D1", "TTDBuilder", "Builder"}, "TXTAgentName", "Kiran Rao", "TXTCity", "Nashik")
        Assert.Contains("<Category>Builder</Category>", CStr(Stored("OM_DSAgentCreation", "001|L6D1|Builder")("DataXml")))

        Dim objMaker As WebSession = objApp.OpenScreen("MAKER", "maker123", "UL_DSAgentCreation_Add")
        objMaker.Toolbar("V", "btnToolHidden", "TXTBrID", "001", "TXTAgentID", "L6D1", "TTDBuilder", "Builder")
        Assert.Contains("/UL_DSAgentCreation_View.aspx", objMaker.Url)
        Assert.Matches("<input[^>]*value=""Nashik""[^>]*disabled", objMaker.Html)
        objMaker.Toolbar("M", "btnToolHidden")
        Assert.Contains("/UL_DSAgentCreation_Add.aspx", objMaker.Url)
    End Sub

    <Fact>
    Public Sub GstMasterChangeIsRejectedByTheChecker()
        Dim objMaker As WebSession = objApp.OpenScreen("MAKER", "maker123", "UL_Servtax_mst_Add")
        objMaker.Toolbar("N", "btnToolHidden", "TXTBrID", "001", "TXTAgentID", "L6S1")
        objMaker.Toolbar("C", "btnToolHidden", "TXTAgentName", "Tax Consultants")
        Dim objChecker As WebSession = objApp.OpenScreen("CHECKER", "checker123", "UL_Servtax_mst_Add")
        objChecker.Toolbar("U", "btnGHUHidden", "TXTBrID", "001", "TXTAgentID", "L6S1")
        objChecker.Toolbar("R", "btnToolHidden")
        Assert.Contains("Change rejected", objChecker.Html)
        Assert.Equal("R", Stored("OM_Servtax_mst_Add", "001|L6S1")("State"))
    End Sub

    <Fact>
    Public Sub BranchDetailsAreModifiedAndTheirHistoryShown()
        AddApproved("UL_BranchDetl_Add", {"TXTBrID", "L61"}, "TXTBrName", "Camp branch", "TXTRent", "25000")
        Dim objMaker As WebSession = objApp.OpenScreen("MAKER", "maker123", "UL_BranchDetl_Add")
        objMaker.Toolbar("M", "btnToolHidden", "TXTBrID", "L61")
        Assert.Contains("value=""Camp branch""", objMaker.Html)
        objMaker.Toolbar("C", "btnToolHidden", "TXTRent", "27500")
        Approve("UL_BranchDetl_Add", "TXTBrID", "L61")
        Assert.Contains("<Rent>27500</Rent>", CStr(Stored("OM_BranchDetl", "L61")("DataXml")))

        objMaker = objApp.OpenScreen("MAKER", "maker123", "UL_BranchDetl_Add")
        objMaker.Toolbar("H", "btnToolHidden", "TXTBrID", "L61")
        Assert.Contains("value=""25000""", objMaker.Html)
    End Sub

    <Fact>
    Public Sub ReValidationViewOpensItsDataPageOnlyForAFileEligibleForView()
        AddApproved("UL_LON_ReVal", {"TXTBrID", "001", "TXTAcctID", "L6R1"}, "TXTRemarks", "Revalued")
        Assert.Equal("L", Stored("OM_LON_ReVal", "001|L6R1")("State"))

        Dim objMaker As WebSession = objApp.OpenScreen("MAKER", "maker123", "UL_LON_ReVal")
        objMaker.Toolbar("V", "btnToolHidden", "TXTBrID", "001", "TXTAcctID", "L6R2")
        Assert.Contains("alert('Selected File is not eligible for View')", objMaker.Html)
        objMaker.Toolbar("V", "btnToolHidden", "TXTBrID", "001", "TXTAcctID", "L6R1")
        Assert.Contains("/UL_LON_ReVal_Data.aspx", objMaker.Url)
        Assert.Matches("<input[^>]*value=""Revalued""[^>]*disabled", objMaker.Html)
        Assert.Matches("<input[^>]*value=""L6R1""[^>]*name=""TXTFileno""", objMaker.Html)
        objMaker.Toolbar("M", "btnToolHidden")
        Assert.Contains("/UL_LON_ReVal.aspx", objMaker.Url)

        objMaker.Toolbar("N", "btnToolHidden", "TXTBrID", "001", "TXTAcctID", "L6R1")
        Assert.Contains("alert('Selected File is not eligible for New Entry')", objMaker.Html)
    End Sub

    <Fact>
    Public Sub ReValidationDocumentIsSentOnlyAsPdfFromTheDocumentFolder()
        Dim StrFolder As String = Path.Combine(SrcFolder(), "App_Data", "SecurityValueDocuments")
        Directory.CreateDirectory(StrFolder)
        File.WriteAllText(Path.Combine(StrFolder, "L6doc.pdf"), "%PDF-1.4 L6 document")
        File.WriteAllText(Path.Combine(StrFolder, "L6doc.txt"), "L6 text")
        Try
            Dim objSession As WebSession = objApp.NewSession()
            Assert.StartsWith("%PDF-1.4 L6 document", objSession.Get("/UI_OpenAttachmentRe_Val.aspx?filenamenew=L6doc.pdf"))
            Assert.StartsWith("Only PDF Extension Files are Allowed", objSession.Get("/UI_OpenAttachmentRe_Val.aspx?filenamenew=L6doc.txt"))
        Finally
            File.Delete(Path.Combine(StrFolder, "L6doc.pdf"))
            File.Delete(Path.Combine(StrFolder, "L6doc.txt"))
        End Try
    End Sub

    <Fact>
    Public Sub ValuerViewShowsTheRecordReadOnlyOnItsOwnScreen()
        AddApproved("UL_ValuerCreation_Add", {"TXTBrID", "001", "TXTAgentID", "L6V1"}, "TXTAgentName", "Valuer L6", "CBOAgentStatus", "A", "TXTCity", "Satara")
        Dim objMaker As WebSession = objApp.OpenScreen("MAKER", "maker123", "UL_ValuerCreation_Add")
        objMaker.Toolbar("V", "btnToolHidden", "TXTBrID", "001", "TXTAgentID", "L6V1")
        Assert.Contains("/UL_ValuerCreation_Add.aspx", objMaker.Url)
        Assert.Matches("<input[^>]*value=""Satara""[^>]*disabled", objMaker.Html)
    End Sub

    <Fact>
    Public Sub OutsourceAgentConfirmWithoutSignInLeadsToSignIn()
        Dim objSession As WebSession = objApp.NewSession()
        objSession.Get("/UL_DSAgentCreation_Add.aspx?ACR=ALW_NEW&MID=LN203&SCR=DSACRT&MPT=Loans/OutsourceAgent")
        objSession.Toolbar("C", "btnToolHidden", "TXTBrID", "001", "TXTAgentID", "GD1", "TXTAgentName", "Gita Rao")
        Assert.DoesNotContain("/Includes/TTErrPage.aspx", objSession.Url)
        Assert.Contains("FnLinkUp('/UI_login.aspx')", objSession.Html)
    End Sub

    ''' <summary>The maker adds the record of the key (field, value, ...) with the fields typed, and the checker approves it.</summary>
    Private Sub AddApproved(page As String, keys() As String, ParamArray fields() As String)
        Dim objMaker As WebSession = objApp.OpenScreen("MAKER", "maker123", page)
        objMaker.Toolbar("N", "btnToolHidden", keys)
        objMaker.Toolbar("C", "btnToolHidden", fields)
        Assert.Contains("Record saved and sent for approval", objMaker.Html)
        Approve(page, keys)
    End Sub

    ''' <summary>The checker fetches the pending change of the key (field, value, ...) and approves it.</summary>
    Private Sub Approve(page As String, ParamArray keys() As String)
        Dim objChecker As WebSession = objApp.OpenScreen("CHECKER", "checker123", page)
        objChecker.Toolbar("U", "btnGHUHidden", keys)
        objChecker.Toolbar("A", "btnToolHidden")
        Assert.Contains("Change approved", objChecker.Html)
    End Sub

    Private Function Stored(StrFamily As String, StrKey As String) As DataRow
        Return objApp.Query("SELECT State, DataXml FROM OM_REC WHERE Family = @p0 AND RecKey = @p1 ORDER BY RecId DESC", StrFamily, StrKey).Rows(0)
    End Function

    Private Shared Function SrcFolder() As String
        Dim StrRoot As String = AppDomain.CurrentDomain.BaseDirectory
        Do Until File.Exists(Path.Combine(StrRoot, "start"))
            StrRoot = Path.GetDirectoryName(StrRoot.TrimEnd(Path.DirectorySeparatorChar))
        Loop
        Return Path.Combine(StrRoot, "src")
    End Function

End Class
