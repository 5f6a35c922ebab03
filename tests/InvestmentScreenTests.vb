''' <summary>
''' The investment screens as a user works them: an investment account is opened and approved, then the
''' sales, selling and internal transfer screens find it by its account id.
''' </summary>
<Collection("app")>
Public Class InvestmentScreenTests

    Private Const BusnDt As String = "14/12/2026"
    Private ReadOnly objApp As AppFixture

    Public Sub New(app As AppFixture)
        objApp = app
    End Sub

    <Fact>
    Public Sub InvestmentAccountIsOpenedApprovedAndOpenedOnlyOnce()
        OpenAccount("I2OPN1", "I2ACC1")
        Dim RowRec As DataRow = Stored("OM_MutualFundOpening", "001|I2OPN1|" & BusnDt & "|1|N")
        Assert.Equal("L", RowRec("State"))
        Assert.Contains("<PurchaseValue>5000</PurchaseValue>", CStr(RowRec("DataXml")))

        Dim objMaker As WebSession = objApp.OpenScreen("MAKER", "maker123", "UL_MutualFundOpening_Add")
        KeyAction(objMaker, "N", "I2OPN1", "2")
        AccountLookup(objMaker, "I2ACC1")
        Assert.Contains("Investment account I2ACC1 is already opened", objMaker.Html)
        AccountLookup(objMaker, "I2ACC9")
        Assert.DoesNotContain("is already opened", objMaker.Html)
    End Sub

    <Fact>
    Public Sub SaleOfAnOpenedAccountTakesItsBranchAndCurrencyAndIsApproved()
        OpenAccount("I2OPN2", "I2ACC2")
        Dim objMaker As WebSession = objApp.OpenScreen("MAKER", "maker123", "UL_Sales_Add")
        KeyAction(objMaker, "N", "I2SAL")
        AccountLookup(objMaker, "I2ACC2")
        Assert.Contains("value=""001"" name=""TXTBrID""", objMaker.Html)
        Assert.Contains("selected=""selected"" value=""USD""", objMaker.Html)
        objMaker.Toolbar("C", "btnToolHidden", "TXTDepreAmt", "1200")
        Assert.Contains("Record saved and sent for approval", objMaker.Html)

        Dim objChecker As WebSession = Authorise("UL_Sales_Add", "I2SAL", "A")
        Assert.Contains("Change approved", objChecker.Html)
        Assert.Contains("value=""1200""", objChecker.Html)
        Dim RowRec As DataRow = Stored("OM_Sales", "001|I2SAL|" & BusnDt & "|1|N")
        Assert.Equal("L", RowRec("State"))
        Assert.Contains("<CyID>USD</CyID>", CStr(RowRec("DataXml")))
    End Sub

    <Fact>
    Public Sub SellingOfAnAccountNotOpenedIsRefusedAndARejectedSellingIsSetAside()
        OpenAccount("I2OPN3", "I2ACC3")
        Dim objMaker As WebSession = objApp.OpenScreen("MAKER", "maker123", "UL_Selling_Add")
        KeyAction(objMaker, "N", "I2SEL")
        AccountLookup(objMaker, "I2NONE")
        Assert.Contains("Investment account I2NONE is not opened", objMaker.Html)
        AccountLookup(objMaker, "I2ACC3")
        objMaker.Toolbar("C", "btnToolHidden")
        Assert.Contains("Record saved and sent for approval", objMaker.Html)

        Assert.Contains("Change rejected", Authorise("UL_Selling_Add", "I2SEL", "R").Html)
        Assert.Equal("R", Stored("OM_Selling", "001|I2SEL|" & BusnDt & "|1|N")("State"))
    End Sub

    <Fact>
    Public Sub TransferKeepsItsAmountThroughDraftAndApproval()
        OpenAccount("I2OPN4", "I2ACC4")
        Dim objMaker As WebSession = objApp.OpenScreen("MAKER", "maker123", "UL_Transfer_Add")
        KeyAction(objMaker, "N", "I2TRF")
        AccountLookup(objMaker, "I2ACC4")
        objMaker.Toolbar("F", "btnToolHidden", "TXTDepreAmt", "750")
        Assert.Contains("Draft saved", objMaker.Html)

        objMaker = objApp.OpenScreen("MAKER", "maker123", "UL_Transfer_Add")
        KeyAction(objMaker, "G", "I2TRF")
        Assert.Contains("value=""750""", objMaker.Html)
        objMaker.Toolbar("C", "btnToolHidden")

        Authorise("UL_Transfer_Add", "I2TRF", "A")
        Dim RowRec As DataRow = Stored("OM_Transfer", "N|I2TRF|" & BusnDt & "|1")
        Assert.Equal("L", RowRec("State"))
        Assert.Contains("<DepreAmt>750</DepreAmt>", CStr(RowRec("DataXml")))
    End Sub

    <Fact>
    Public Sub AnActionTakenInViewModeReopensTheSameScreen()
        OpenAccount("I2OPN5", "I2ACC5")
        Dim objMaker As WebSession = objApp.OpenScreen("MAKER", "maker123", "UL_MutualFundOpening_Add")
        KeyAction(objMaker, "V", "I2OPN5")
        Assert.Contains("value=""I2ACC5""", objMaker.Html)
        objMaker.Toolbar("M", "btnToolHidden")
        Assert.Contains("/UL_MutualFundOpening_Add.aspx?", objMaker.Url)
        Assert.Contains("id=""LTXTPGCaption"">Investment Opening<", objMaker.Html)
    End Sub

    ''' <summary>The maker opens an investment account with the first transaction id of the operation, the checker approves it.</summary>
    Private Sub OpenAccount(StrOprID As String, StrAcctID As String)
        Dim objMaker As WebSession = objApp.OpenScreen("MAKER", "maker123", "UL_MutualFundOpening_Add")
        KeyAction(objMaker, "N", StrOprID)
        objMaker.Toolbar("C", "btnToolHidden", "CBOCyID", "USD", "TXTBrID", "001", "TXTAcctID", StrAcctID, "TxtPurchaseValue", "5000")
        Assert.Contains("Change approved", Authorise("UL_MutualFundOpening_Add", StrOprID, "A").Html)
    End Sub

    ''' <summary>The checker fetches the pending change of transaction 1 of the operation and approves (A) or rejects (R) it.</summary>
    Private Function Authorise(StrPage As String, StrOprID As String, StrLetter As String) As WebSession
        Dim objChecker As WebSession = objApp.OpenScreen("CHECKER", "checker123", StrPage)
        KeyAction(objChecker, "U", StrOprID)
        objChecker.Toolbar(StrLetter, "btnToolHidden")
        Return objChecker
    End Function

    ''' <summary>A toolbar action on the key typed: operation, business date and transaction id (G, H, U post btnGHUHidden).</summary>
    Private Sub KeyAction(objSession As WebSession, StrLetter As String, StrOprID As String, Optional StrInsGrpID As String = "1")
        objSession.Toolbar(StrLetter, If("GHU".Contains(StrLetter), "btnGHUHidden", "btnToolHidden"), "TXTOprID", StrOprID, "LBLBusnDt", BusnDt, "TTNInsGrpID", StrInsGrpID)
    End Sub

    ''' <summary>The account id typed: the field posts back on its own (TextChanged).</summary>
    Private Sub AccountLookup(objSession As WebSession, StrAcctID As String)
        objSession.PostBack(New Dictionary(Of String, String) From {
            {"__EVENTTARGET", "TXTAcctID"}, {"__EVENTARGUMENT", ""}, {"TXTAcctID", StrAcctID}})
    End Sub

    Private Function Stored(StrFamily As String, StrKey As String) As DataRow
        Return objApp.Query("SELECT State, DataXml FROM OM_REC WHERE Family = @p0 AND RecKey = @p1 ORDER BY RecId DESC", StrFamily, StrKey).Rows(0)
    End Function

End Class
