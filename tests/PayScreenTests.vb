''' <summary>
''' The pay and career screens as a user works them, on employees added and approved on the employee
''' master: pay master, bill update and updation, supplementary bill, staff transfer and career details.
''' </summary>
<Collection("app")>
Public Class PayScreenTests

    Private ReadOnly objApp As AppFixture
    Private Shared ReadOnly BillKeys() As String = {"TXTEmpNo", "P5E2", "TXTYear", "2026", "CBOMonth", "11", "TXTDesig", "CLERK"}

    Public Sub New(app As AppFixture)
        objApp = app
    End Sub

    <Fact>
    Public Sub PayMasterIsApprovedAndItsViewLeadsBack()
        AddEmployee("P5E1")
        Dim Keys() As String = {"TXTBranchID", "001", "TXTEmpNo", "P5E1"}
        Dim objMaker As WebSession = objApp.OpenScreen("MAKER", "maker123", "UL_PayMaster_Add")
        objMaker.Toolbar("N", "btnToolHidden", Keys)
        objMaker.Toolbar("C", "btnToolHidden", "TXTScaleID", "S1", "TTCBsic", "25000", "CBOHra", "Y")
        Approve("UL_PayMaster_Add", Keys)
        Assert.Contains("<Bsic>25000</Bsic>", CStr(Stored("OM_PayMst", "001|P5E1")("DataXml")))

        objMaker = objApp.OpenScreen("MAKER", "maker123", "UL_PayMaster_Add")
        objMaker.Toolbar("V", "btnToolHidden", Keys)
        Assert.Matches("<input[^>]*value=""25000""[^>]*name=""TTCBsic""[^>]*disabled", objMaker.Html)
        objMaker.Toolbar("M", "btnToolHidden")
        Assert.Contains("/UL_PayMaster_Add.aspx?", objMaker.Url)
        Assert.Contains("id=""LTXTPGCaption"">Pay Master<", objMaker.Html)
    End Sub

    <Fact>
    Public Sub BillUpdateIsApprovedAndNotAddedTwice()
        AddEmployee("P5E2")
        Dim Keys() As String = {"TXTBranchID", "001", "TXTEmpNo", "P5E2", "TXTYear", "2026", "CBOMonth", "10", "TXTDesig", "CLERK"}
        Dim objMaker As WebSession = objApp.OpenScreen("MAKER", "maker123", "UL_BillUpdate_Add")
        objMaker.Toolbar("N", "btnToolHidden", Keys)
        objMaker.Toolbar("C", "btnToolHidden", "TTCBasic", "25000", "TTCDA", "5000")
        Assert.Contains("Change approved", Approve("UL_BillUpdate_Add", Keys).Html)
        Assert.Equal("L", Stored("OM_Billupdation", "001|P5E2|2026|CLERK|10")("State"))

        objMaker = objApp.OpenScreen("MAKER", "maker123", "UL_BillUpdate_Add")
        objMaker.Toolbar("N", "btnToolHidden", Keys)
        Assert.Contains("Record already exists", objMaker.Html)
    End Sub

    <Fact>
    Public Sub BillUpdationTakesTheUsersBranchAndKeepsTheOldBillInHistory()
        AddEmployee("P5E2")
        Dim objMaker As WebSession = objApp.OpenScreen("MAKER", "maker123", "UL_BillUpdation_Add")
        Assert.Equal("001", Field(objMaker, "TXTBranchID"))
        objMaker.Toolbar("N", "btnToolHidden", BillKeys)
        objMaker.Toolbar("C", "btnToolHidden", "TTCBasic", "25000", "TXTBRRmrk", "November bill")
        Approve("UL_BillUpdation_Add", BillKeys)

        objMaker = objApp.OpenScreen("MAKER", "maker123", "UL_BillUpdation_Add")
        objMaker.Toolbar("M", "btnToolHidden", BillKeys)
        objMaker.Toolbar("C", "btnToolHidden", "TTCBasic", "26000")
        Approve("UL_BillUpdation_Add", BillKeys)
        Assert.Contains("<Basic>26000</Basic>", CStr(Stored("OM_Billupdation", "001|P5E2|2026|CLERK|11")("DataXml")))

        objMaker = objApp.OpenScreen("MAKER", "maker123", "UL_BillUpdation_Add")
        objMaker.Toolbar("H", "btnGHUHidden", BillKeys)
        Assert.Contains(">History<", objMaker.Html)
        Assert.Equal("25000", Field(objMaker, "TTCBasic"))
    End Sub

    <Fact>
    Public Sub SupplementaryBillIsKeptApartFromTheBillsAndRejected()
        AddEmployee("P5E3")
        Dim Keys() As String = {"TXTEmpNo", "P5E3", "TXTYear", "2026", "CBOMonth", "11", "TXTDesig", "CLERK"}
        Dim objMaker As WebSession = objApp.OpenScreen("MAKER", "maker123", "UL_BillUpdation_Add")
        objMaker.Toolbar("N", "btnToolHidden", Keys)
        objMaker.Toolbar("C", "btnToolHidden", "TTCBasic", "25000")

        objMaker = objApp.OpenScreen("MAKER", "maker123", "UL_SuplBillUpdation_Add")
        Assert.Matches("<input[^>]*name=""TXTEmpNo""(?![^>]*disabled)[^>]*>", objMaker.Html)
        objMaker.Toolbar("N", "btnToolHidden", Keys)
        objMaker.Toolbar("C", "btnToolHidden", "TTCBasic", "1200", "TXTBRRmrk", "Arrears")
        Assert.Contains("Record saved and sent for approval", objMaker.Html)

        Dim objChecker As WebSession = objApp.OpenScreen("CHECKER", "checker123", "UL_SuplBillUpdation_Add")
        objChecker.Toolbar("U", "btnGHUHidden", Keys)
        Assert.Equal("Arrears", Field(objChecker, "TXTBRRmrk"))
        objChecker.Toolbar("R", "btnToolHidden")
        Assert.Contains("Change rejected", objChecker.Html)
        Assert.Equal("R", Stored("OM_SuplBillupdation", "001|P5E3|2026|CLERK|11")("State"))
        Assert.Equal("U", Stored("OM_Billupdation", "001|P5E3|2026|CLERK|11")("State"))
    End Sub

    <Fact>
    Public Sub SupplementaryBillViewLeadsBackToItsOwnScreen()
        AddEmployee("P5E4")
        Dim Keys() As String = {"TXTEmpNo", "P5E4", "TXTYear", "2026", "CBOMonth", "12", "TXTDesig", "CLERK"}
        Dim objMaker As WebSession = objApp.OpenScreen("MAKER", "maker123", "UL_SuplBillUpdation_Add")
        objMaker.Toolbar("N", "btnToolHidden", Keys)
        objMaker.Toolbar("C", "btnToolHidden", "TTCBasic", "800")
        Approve("UL_SuplBillUpdation_Add", Keys)

        objMaker = objApp.OpenScreen("MAKER", "maker123", "UL_SuplBillUpdation_Add")
        objMaker.Toolbar("V", "btnToolHidden", Keys)
        Assert.Equal("800", Field(objMaker, "TTCBasic"))
        objMaker.Toolbar("M", "btnToolHidden")
        Assert.Contains("/UL_SuplBillUpdation_Add.aspx?", objMaker.Url)
    End Sub

    <Fact>
    Public Sub TransferDraftIsConfirmedAndApproved()
        AddEmployee("P5E5")
        Dim objMaker As WebSession = objApp.OpenScreen("MAKER", "maker123", "UL_TransferDetl_Add")
        objMaker.Toolbar("N", "btnToolHidden", "TXTEmpNo", "P5E5")
        objMaker.Toolbar("F", "btnToolHidden", "TXTOldBrID", "001", "TXTNewBrID", "002", "TTDTransDt$TEXT", "01/12/2026", "CBONewHra", "Y")
        Assert.Contains("Draft saved", objMaker.Html)

        objMaker = objApp.OpenScreen("MAKER", "maker123", "UL_TransferDetl_Add")
        objMaker.Toolbar("G", "btnGHUHidden", "TXTEmpNo", "P5E5")
        Assert.Equal("002", Field(objMaker, "TXTNewBrID"))
        objMaker.Toolbar("C", "btnToolHidden")
        Approve("UL_TransferDetl_Add", "TXTEmpNo", "P5E5")
        Dim RowRec As DataRow = Stored("OM_TransferDetl", "P5E5")
        Assert.Equal("L", RowRec("State"))
        Assert.Contains("<TransDt>01/12/2026</TransDt>", CStr(RowRec("DataXml")))
        Assert.Contains("<NewHra>Y</NewHra>", CStr(RowRec("DataXml")))
    End Sub

    <Fact>
    Public Sub CareerDetailIsDeletedWithApprovalAndNeedsItsKeys()
        AddEmployee("P5E6")
        Dim Keys() As String = {"TXTBranchID", "001", "TXTEmpNo", "P5E6"}
        Dim objMaker As WebSession = objApp.OpenScreen("MAKER", "maker123", "UL_CrDetail_Add")
        objMaker.Toolbar("N", "btnToolHidden", "TXTBranchID", "001", "TXTEmpNo", "")
        Assert.Contains("Enter the key fields", objMaker.Html)
        objMaker.Toolbar("N", "btnToolHidden", Keys)
        objMaker.Toolbar("C", "btnToolHidden", "TXTOrgNme", "City Bank", "CBOOptype", "TR", "TTCBasic", "21000")
        Approve("UL_CrDetail_Add", Keys)

        objMaker = objApp.OpenScreen("MAKER", "maker123", "UL_CrDetail_Add")
        objMaker.Toolbar("D", "btnToolHidden", Keys)
        Assert.Contains("Delete sent for approval", objMaker.Html)
        Approve("UL_CrDetail_Add", Keys)
        Assert.Equal("H", Stored("OM_EmpCareer", "001|P5E6")("State"))

        objMaker = objApp.OpenScreen("MAKER", "maker123", "UL_CrDetail_Add")
        objMaker.Toolbar("V", "btnToolHidden", Keys)
        Assert.Contains("Record not found", objMaker.Html)
    End Sub

    <Fact>
    Public Sub CareerDetailGridsKeepTheirOwnRows()
        AddEmployee("P5E7")
        Dim Keys() As String = {"TXTBranchID", "001", "TXTEmpNo", "P5E7"}
        Dim objMaker As WebSession = objApp.OpenScreen("MAKER", "maker123", "UL_CrDetail_Add")
        objMaker.Toolbar("N", "btnToolHidden", Keys)
        objMaker.Toolbar("C", "btnToolHidden", "TXTOrgNme", "City Bank",
                         "GRDGrdservice", "<GRID><ROW><OrgNme>City Bank</OrgNme></ROW><ROW><OrgNme>Town Bank</OrgNme></ROW></GRID>", "GRDGrdservice$GridRecCnt", "2",
                         "GRDGrdtrans", "<GRID><ROW><Optype>PR</Optype><Branch>002</Branch></ROW></GRID>", "GRDGrdtrans$GridRecCnt", "1")
        Dim objChecker As WebSession = objApp.OpenScreen("CHECKER", "checker123", "UL_CrDetail_Add")
        objChecker.Toolbar("U", "btnGHUHidden", Keys)
        Dim StrService As String = Regex.Match(objChecker.Html, "id=""GRDGrdservice_Table"".*?</table>", RegexOptions.Singleline).Value
        Dim StrTrans As String = Regex.Match(objChecker.Html, "id=""GRDGrdtrans_Table"".*?</table>", RegexOptions.Singleline).Value
        Assert.Equal(2, Regex.Matches(StrService, "<tr>\s*<td>").Count)
        Assert.Contains("<td>Town Bank</td>", StrService)
        Assert.Equal(1, Regex.Matches(StrTrans, "<tr>\s*<td>").Count)
        Assert.Contains("<td>PR</td><td></td><td></td><td>002</td>", StrTrans)
    End Sub

    ''' <summary>An employee of the main branch added on the employee master and approved, once.</summary>
    Private Sub AddEmployee(StrEmpNo As String)
        If objApp.Query("SELECT RecId FROM OM_REC WHERE Family = 'OM_EmpMaster' AND RecKey = @p0", "P|" & StrEmpNo).Rows.Count > 0 Then Exit Sub
        Dim objMaker As WebSession = objApp.OpenScreen("MAKER", "maker123", "UL_EmpMst_Add")
        objMaker.Toolbar("N", "btnToolHidden", "CBOEmpType", "P", "TXTEmpNo", StrEmpNo)
        objMaker.Toolbar("C", "btnToolHidden", "TXTEmpName", "Staff " & StrEmpNo, "TXTBranchID", "001", "TTDEmpDOJ$TEXT", "01/01/2020")
        Approve("UL_EmpMst_Add", "CBOEmpType", "P", "TXTEmpNo", StrEmpNo)
    End Sub

    ''' <summary>The checker fetches the pending change of the key fields given and approves it.</summary>
    Private Function Approve(StrPage As String, ParamArray Keys() As String) As WebSession
        Dim objChecker As WebSession = objApp.OpenScreen("CHECKER", "checker123", StrPage)
        objChecker.Toolbar("U", "btnGHUHidden", Keys)
        objChecker.Toolbar("A", "btnToolHidden")
        Return objChecker
    End Function

    Private Function Field(objSession As WebSession, StrName As String) As String
        Dim StrTag As String = Regex.Match(objSession.Html, "<input[^>]*name=""" & Regex.Escape(StrName) & """[^>]*>").Value
        Return WebUtility.HtmlDecode(Regex.Match(StrTag, "value=""([^""]*)""").Groups(1).Value)
    End Function

    Private Function Stored(StrFamily As String, StrKey As String) As DataRow
        Return objApp.Query("SELECT State, DataXml FROM OM_REC WHERE Family = @p0 AND RecKey = @p1 ORDER BY RecId DESC", StrFamily, StrKey).Rows(0)
    End Function

End Class
