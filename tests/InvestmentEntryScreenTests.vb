''' <summary>
''' The investment and internal transaction screens as a user works them: the maker adds a record from
''' the toolbar, the checker approves or rejects it; the view pages show a record and lead back to their
''' add pages; the field and button events fill what they derive.
''' </summary>
<Collection("app")>
Public Class InvestmentEntryScreenTests

    Private ReadOnly objApp As AppFixture
    Private Shared ReadOnly StrTxnKey() As String = {"TXTOprID", "I3OPR", "LBLBusnDt", "14/12/2026", "TTNInsGrpID", "1"}

    Public Sub New(app As AppFixture)
        objApp = app
    End Sub

    <Fact>
    Public Sub BuyingEntryIsApprovedAndItsViewPageShowsTheRecordAndModifyLeadsBack()
        AddApproved("UL_BuyingEntry_Add", {"TXTAcctID", "I3BE1"}, "TXTFundName", "Alpha fund", "CBOFundType", "EQ", "TXTQuantity", "25")
        Assert.Contains("<FundName>Alpha fund</FundName>", Stored("OM_BuyingEntry", "I3BE1"))

        Dim objMaker As WebSession = objApp.OpenScreen("MAKER", "maker123", "UL_BuyingEntry_Add")
        objMaker.Toolbar("V", "btnToolHidden", "TXTAcctID", "I3BE1")
        Assert.Contains("UL_BuyingEntry_View.aspx", objMaker.Url)
        Assert.Contains(">Authorised<", objMaker.Html)
        Assert.Contains("value=""EQ""", objMaker.Html)
        Assert.Contains("value=""25""", objMaker.Html)
        objMaker.Toolbar("M", "btnToolHidden")
        Assert.Contains("UL_BuyingEntry_Add.aspx", objMaker.Url)
    End Sub

    <Fact>
    Public Sub ViewPagesHaveNoMenuRowOfTheirOwn()
        Dim StrMenu As String = objApp.SignIn("MAKER", "maker123").Html
        Assert.Contains("/UL_BuyingEntry_Add.aspx", StrMenu)
        For Each StrPage As String In {"UL_BuyingEntry_View", "UL_GOIInvestments_View", "UL_MasterEntryForInvestment_View"}
            Assert.DoesNotContain("/" & StrPage & ".aspx", StrMenu)
        Next
    End Sub

    <Fact>
    Public Sub GovernmentInvestmentKeepsItsPurchasePriceAndCategory()
        AddApproved("UL_GOIInvestments_Add", {"TXTAcctID", "I3GO1"}, "TXTNameSecurity", "GOI 2030", "TXTPurchasePrice", "101.5", "TXTInvestcat", "HTM")
        Dim StrData As String = Stored("OM_GOIInvestments", "I3GO1")
        Assert.Contains("<PurchasePrice>101.5</PurchasePrice>", StrData)
        Assert.Contains("<Investcat>HTM</Investcat>", StrData)
    End Sub

    <Fact>
    Public Sub GovernmentInvestmentViewPageShowsTheRecord()
        AddApproved("UL_GOIInvestments_Add", {"TXTAcctID", "I3GO2"}, "TXTNameSecurity", "GOI 2031", "TXTPurchasePrice", "99.25")
        Dim objMaker As WebSession = objApp.OpenScreen("MAKER", "maker123", "UL_GOIInvestments_Add")
        objMaker.Toolbar("V", "btnToolHidden", "TXTAcctID", "I3GO2")
        Assert.Contains("UL_GOIInvestments_View.aspx", objMaker.Url)
        Assert.Contains("value=""GOI 2031""", objMaker.Html)
        Assert.Contains("value=""99.25""", objMaker.Html)
    End Sub

    <Fact>
    Public Sub MasterEntryIsRejectedByTheChecker()
        Dim objMaker As WebSession = objApp.OpenScreen("MAKER", "maker123", "UL_MasterEntryForInvestment_Add")
        objMaker.Toolbar("N", "btnToolHidden", "TXTAcctID", "I3ME1")
        objMaker.Toolbar("C", "btnToolHidden", "TXTNameOfSecurity", "Bond 2029")
        Dim objChecker As WebSession = objApp.OpenScreen("CHECKER", "checker123", "UL_MasterEntryForInvestment_Add")
        objChecker.Toolbar("U", "btnGHUHidden", "TXTAcctID", "I3ME1")
        objChecker.Toolbar("R", "btnToolHidden")
        Assert.Contains("Change rejected", objChecker.Html)
        Assert.Equal("R", objApp.Query("SELECT State FROM OM_REC WHERE Family = 'OM_MasterEntryForInvestment' AND RecKey = 'I3ME1'").Rows(0)(0))
    End Sub

    <Fact>
    Public Sub MasterEntryViewPageShowsTheRecord()
        AddApproved("UL_MasterEntryForInvestment_Add", {"TXTAcctID", "I3ME2"}, "TXTNameOftheInstitution", "Central Bank")
        Dim objMaker As WebSession = objApp.OpenScreen("MAKER", "maker123", "UL_MasterEntryForInvestment_Add")
        objMaker.Toolbar("V", "btnToolHidden", "TXTAcctID", "I3ME2")
        Assert.Contains("UL_MasterEntryForInvestment_View.aspx", objMaker.Url)
        Assert.Contains("value=""Central Bank""", objMaker.Html)
    End Sub

    <Fact>
    Public Sub MultiInstrumentIssuanceIsApprovedAndItsKeyNotTakenTwice()
        AddApproved("UL_MultiInstrumentIssuance_Add", {"TTDBusnDt$TEXT", "14/12/2026", "TXTInsgrpID", "I3MI1"}, "CBOCyID", "INR", "TXTInstrAmt", "5000")
        Assert.Contains("<InstrAmt>5000</InstrAmt>", Stored("OM_MultiInstrumentIssuance", "14/12/2026|I3MI1"))
        Dim objMaker As WebSession = objApp.OpenScreen("MAKER", "maker123", "UL_MultiInstrumentIssuance_Add")
        objMaker.Toolbar("N", "btnToolHidden", "TTDBusnDt$TEXT", "14/12/2026", "TXTInsgrpID", "I3MI1")
        Assert.Contains("Record already exists", objMaker.Html)
    End Sub

    <Fact>
    Public Sub InternalAccountTransactionIsViewedOnItsOwnPage()
        AddApproved("UL_PritaLixIssue_Add", StrTxnKey, "CBOCyID", "USD", "TXTDistTo", "Meera")
        Dim objMaker As WebSession = objApp.OpenScreen("MAKER", "maker123", "UL_PritaLixIssue_Add")
        objMaker.Toolbar("V", "btnToolHidden", StrTxnKey)
        Assert.Contains("UL_PritaLixIssue_Add.aspx", objMaker.Url)
        Assert.Contains("value=""Meera""", objMaker.Html)
    End Sub

    <Fact>
    Public Sub CcrTransactionShowsTheMessageOfAKeyTakenTwiceAndIsKeyedByItsNumberOfDDs()
        AddApproved("UL_CCRPritaLixIssue_Add", StrTxnKey.Concat({"TXTNumDD", "1"}).ToArray(), "CBOCyID", "INR", "TXTCheqNo", "7001")
        Dim objMaker As WebSession = objApp.OpenScreen("MAKER", "maker123", "UL_CCRPritaLixIssue_Add")
        objMaker.Toolbar("N", "btnToolHidden", StrTxnKey.Concat({"TXTNumDD", "1"}).ToArray())
        Assert.Contains("Record already exists", objMaker.Html)
        objMaker = objApp.OpenScreen("MAKER", "maker123", "UL_CCRPritaLixIssue_Add")
        objMaker.Toolbar("N", "btnToolHidden", StrTxnKey.Concat({"TXTNumDD", "2"}).ToArray())
        objMaker.Toolbar("C", "btnToolHidden", "CBOCyID", "INR")
        Assert.Contains("Record saved and sent for approval", objMaker.Html)
    End Sub

    <Fact>
    Public Sub DepreciationTransferIsDeletedOnApproval()
        AddApproved("UL_DepreciationTransfer_Add", StrTxnKey, "CBOCyID", "INR")
        Dim objMaker As WebSession = objApp.OpenScreen("MAKER", "maker123", "UL_DepreciationTransfer_Add")
        objMaker.Toolbar("D", "btnToolHidden", StrTxnKey)
        Assert.Contains("Delete sent for approval", objMaker.Html)
        Dim objChecker As WebSession = objApp.OpenScreen("CHECKER", "checker123", "UL_DepreciationTransfer_Add")
        objChecker.Toolbar("U", "btnGHUHidden", StrTxnKey)
        objChecker.Toolbar("A", "btnToolHidden")
        Assert.Empty(objApp.Query("SELECT RecId FROM OM_REC WHERE Family = 'OM_DepreciationTransfer' AND RecKey = '001|I3OPR|14/12/2026|1' AND State IN ('L', 'U')").Rows)
    End Sub

    <Fact>
    Public Sub DepreciationTransferAmountRowsTypedInItsEntryComeBackToTheChecker()
        Dim StrKey() As String = {"TXTOprID", "I3DT2", "LBLBusnDt", "14/12/2026", "TTNInsGrpID", "1"}
        Dim objMaker As WebSession = objApp.OpenScreen("MAKER", "maker123", "UL_DepreciationTransfer_Add")
        objMaker.Toolbar("N", "btnToolHidden", StrKey)
        Assert.Contains("id=""TTBIntAcctTxn_TxnAmount""", objMaker.Html)
        Assert.Matches("<option value=""TRF"">\s*Transfer\s*</option>", objMaker.Html)
        ' The two rows as the entry's Add leaves them in the control's hidden input.
        objMaker.Toolbar("C", "btnToolHidden", "CBOCyID", "INR", "TTBIntAcctTxn", "<BusnOptions><Table><CyID>INR</CyID><TxnAmount>1500.50</TxnAmount>" &
            "<Option>CSH</Option></Table><Table><CyID>USD</CyID><TxnAmount>250</TxnAmount><Option>TRF</Option></Table></BusnOptions>")
        Dim objChecker As WebSession = objApp.OpenScreen("CHECKER", "checker123", "UL_DepreciationTransfer_Add")
        objChecker.Toolbar("U", "btnGHUHidden", StrKey)
        Assert.Matches("<td>\s*INR\s*</td>\s*<td>\s*1500.50\s*</td>\s*<td>\s*CSH\s*</td>", objChecker.Html)
        Assert.Matches("<td>\s*USD\s*</td>\s*<td>\s*250\s*</td>\s*<td>\s*TRF\s*</td>", objChecker.Html)
    End Sub

    <Fact>
    Public Sub SttCompletesTotalValueAndNetRateOnceAQuantityIsGiven()
        Dim objMaker As WebSession = objApp.OpenScreen("MAKER", "maker123", "UL_BuyingEntry_Add")
        objMaker.Toolbar("N", "btnToolHidden", "TXTAcctID", "I3BE3")
        objMaker.PostBack(New Dictionary(Of String, String) From {{"__EVENTTARGET", "TXTStt"}, {"TXTStt", "4"}})
        Assert.Contains("Enter the quantity before the STT", objMaker.Html)
        objMaker.PostBack(New Dictionary(Of String, String) From {
            {"__EVENTTARGET", "TXTStt"}, {"TXTQuantity", "10"}, {"TTNNAVPrice", "12.5"}, {"TTNBrokerageamt", "3"}, {"TXTStt", "2"}})
        Assert.Matches("id=""TXTTotalValue""[^>]*value=""130.00""|value=""130.00""[^>]*id=""TXTTotalValue""", objMaker.Html)
        Assert.Matches("id=""TTNNetRate""[^>]*value=""13""|value=""13""[^>]*id=""TTNNetRate""", objMaker.Html)
    End Sub

    <Fact>
    Public Sub InterestParametersComeFromTheRateAndAMaturityAfterIssue()
        Dim objMaker As WebSession = objApp.OpenScreen("MAKER", "maker123", "UL_MasterEntryForInvestment_Add")
        objMaker.Toolbar("N", "btnToolHidden", "TXTAcctID", "I3ME3")
        objMaker.PostBack(New Dictionary(Of String, String) From {{"__EVENTTARGET", "BTNInterestParameters"},
            {"TTNAmtOfInvestment", "10000"}, {"TTNROI", "7.3"}, {"TTDDateOfIssue$TEXT", "01/01/2027"}, {"TTDDateOfMaturity$TEXT", "01/01/2026"}})
        Assert.Contains("a date of maturity after the date of issue", objMaker.Html)
        objMaker.PostBack(New Dictionary(Of String, String) From {{"__EVENTTARGET", "BTNInterestParameters"},
            {"TTDDateOfIssue$TEXT", "01/01/2026"}, {"TTDDateOfMaturity$TEXT", "01/01/2027"}})
        Assert.Contains("&lt;InterestAmt>730&lt;/InterestAmt>", objMaker.Html)
        Assert.Contains("&lt;MaturityValue>10730&lt;/MaturityValue>", objMaker.Html)
    End Sub

    <Fact>
    Public Sub TransactionAccountIsLookedUpAmongTheInvestmentAccounts()
        AddApproved("UL_MasterEntryForInvestment_Add", {"TXTAcctID", "I3ME4"}, "TXTNameOfSecurity", "Treasury bill 91")
        Dim objMaker As WebSession = objApp.OpenScreen("MAKER", "maker123", "UL_PritaLixIssue_Add")
        objMaker.Toolbar("N", "btnToolHidden", "TXTOprID", "I3OPL", "LBLBusnDt", "14/12/2026", "TTNInsGrpID", "1")
        objMaker.PostBack(New Dictionary(Of String, String) From {{"__EVENTTARGET", "TXTAcctID"}, {"TXTAcctID", "I3ME4"}})
        Assert.Contains("value=""Treasury bill 91""", objMaker.Html)
        Assert.Matches("id=""TXTBrID""[^>]*value=""001""|value=""001""[^>]*id=""TXTBrID""", objMaker.Html)
        objMaker.PostBack(New Dictionary(Of String, String) From {{"__EVENTTARGET", "TXTAcctID"}, {"TXTAcctID", "I3NONE"}})
        Assert.Contains("Account I3NONE is not an investment account", objMaker.Html)
    End Sub

    ''' <summary>The maker adds the record (key fields, then the others, name and value in turn); the checker approves it.</summary>
    Private Sub AddApproved(page As String, keys() As String, ParamArray fields() As String)
        Dim objMaker As WebSession = objApp.OpenScreen("MAKER", "maker123", page)
        objMaker.Toolbar("N", "btnToolHidden", keys)
        objMaker.Toolbar("C", "btnToolHidden", fields)
        Assert.Contains("Record saved and sent for approval", objMaker.Html)
        Dim objChecker As WebSession = objApp.OpenScreen("CHECKER", "checker123", page)
        objChecker.Toolbar("U", "btnGHUHidden", keys)
        objChecker.Toolbar("A", "btnToolHidden")
        Assert.Contains("Change approved", objChecker.Html)
    End Sub

    ''' <summary>The data of the live version of a record.</summary>
    Private Function Stored(family As String, key As String) As String
        Return CStr(objApp.Query("SELECT DataXml FROM OM_REC WHERE Family = @p0 AND RecKey = @p1 AND State = 'L'", family, key).Rows(0)(0))
    End Function

End Class
