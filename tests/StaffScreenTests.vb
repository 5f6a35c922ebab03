''' <summary>
''' The staff screens as a user works them: an employee added on the employee master and approved is
''' the one the leave and benefit screens work on, by employee number. Leave is earned a day for every
''' eleven days of service since joining, less the approved leave of the type.
''' </summary>
<Collection("app")>
Public Class StaffScreenTests

    Private ReadOnly objApp As AppFixture

    Public Sub New(app As AppFixture)
        objApp = app
    End Sub

    <Fact>
    Public Sub EmployeeIsAddedApprovedModifiedAndKeptInHistory()
        AddEmployee("E5E1", "Asha Pillai", "01/01/2026")
        Dim objMaker As WebSession = objApp.OpenScreen("MAKER", "maker123", "UL_EmpMst_Add")
        objMaker.Toolbar("M", "btnToolHidden", "CBOEmpType", "P", "TXTEmpNo", "E5E1")
        Assert.Equal("Asha Pillai", Field(objMaker, "TXTEmpName"))
        objMaker.Toolbar("C", "btnToolHidden", "TXTEmpName", "Asha R Pillai")
        Approve("UL_EmpMst_Add", "CBOEmpType", "P", "TXTEmpNo", "E5E1")
        Assert.Contains("<EmpName>Asha R Pillai</EmpName>", CStr(Stored("OM_EmpMaster", "P|E5E1")("DataXml")))

        objMaker = objApp.OpenScreen("MAKER", "maker123", "UL_EmpMst_Add")
        objMaker.Toolbar("H", "btnGHUHidden", "CBOEmpType", "P", "TXTEmpNo", "E5E1")
        Assert.Contains(">History<", objMaker.Html)
        Assert.Equal("Asha Pillai", Field(objMaker, "TXTEmpName"))
    End Sub

    <Fact>
    Public Sub MedicalBenefitIsAddedAndApproved()
        Dim objMaker As WebSession = objApp.OpenScreen("MAKER", "maker123", "UL_MedBenefit_Add")
        objMaker.Toolbar("N", "btnToolHidden", "TXTBranchID", "001", "TXTEmpNo", "E5E2", "CBOEmpTyp", "P")
        objMaker.Toolbar("C", "btnToolHidden", "TTCTotElg", "20000", "CBOPatType", "IN", "TXTHosNme", "City Hospital")
        Assert.Contains("Record saved and sent for approval", objMaker.Html)
        Dim objChecker As WebSession = Approve("UL_MedBenefit_Add", "TXTBranchID", "001", "TXTEmpNo", "E5E2", "CBOEmpTyp", "P")
        Assert.Contains(">Authorised<", objChecker.Html)
        Assert.Equal("City Hospital", Field(objChecker, "TXTHosNme"))
        Dim RowRec As DataRow = Stored("OM_MedBenefit", "001|E5E2|P")
        Assert.Equal("L", RowRec("State"))
        Assert.Contains("<TotElg>20000</TotElg>", CStr(RowRec("DataXml")))
    End Sub

    <Fact>
    Public Sub MonetaryBenefitIsDeletedWithApproval()
        Dim objMaker As WebSession = objApp.OpenScreen("MAKER", "maker123", "UL_MonBenefit_Add")
        objMaker.Toolbar("N", "btnToolHidden", "TXTBranchID", "001", "TXTEmpNo", "E5E2", "TXTBenefitID", "E5B1")
        objMaker.Toolbar("C", "btnToolHidden", "CBOPurpose", "INC", "TTCIncreAmt", "1500", "CBOLFCTyp", "HT")
        Approve("UL_MonBenefit_Add", "TXTBranchID", "001", "TXTEmpNo", "E5E2", "TXTBenefitID", "E5B1")

        objMaker = objApp.OpenScreen("MAKER", "maker123", "UL_MonBenefit_Add")
        objMaker.Toolbar("D", "btnToolHidden", "TXTBranchID", "001", "TXTEmpNo", "E5E2", "TXTBenefitID", "E5B1")
        Assert.Contains("Delete sent for approval", objMaker.Html)
        Approve("UL_MonBenefit_Add", "TXTBranchID", "001", "TXTEmpNo", "E5E2", "TXTBenefitID", "E5B1")
        Assert.Equal("H", Stored("OM_MonBenefit", "001|E5E2|E5B1")("State"))

        objMaker = objApp.OpenScreen("MAKER", "maker123", "UL_MonBenefit_Add")
        objMaker.Toolbar("V", "btnToolHidden", "TXTBranchID", "001", "TXTEmpNo", "E5E2", "TXTBenefitID", "E5B1")
        Assert.Contains("Record not found", objMaker.Html)
    End Sub

    <Fact>
    Public Sub PerformanceBenefitIsRejectedByTheChecker()
        Dim objMaker As WebSession = objApp.OpenScreen("MAKER", "maker123", "UL_PerBenefit_Add")
        objMaker.Toolbar("N", "btnToolHidden", "TXTBranchID", "001", "CBOEmpType", "P", "TXTEmpNo", "E5E2", "TXTPerBenefitId", "E5P1")
        objMaker.Toolbar("C", "btnToolHidden", "TXTContribution", "Branch automation", "TTCFeePaid", "2500")

        Dim objChecker As WebSession = objApp.OpenScreen("CHECKER", "checker123", "UL_PerBenefit_Add")
        objChecker.Toolbar("U", "btnGHUHidden", "TXTBranchID", "001", "CBOEmpType", "P", "TXTEmpNo", "E5E2", "TXTPerBenefitId", "E5P1")
        Assert.Equal("Branch automation", Field(objChecker, "TXTContribution"))
        objChecker.Toolbar("R", "btnToolHidden")
        Assert.Contains("Change rejected", objChecker.Html)
        Assert.Equal("R", Stored("OM_PerBenefit", "001|P|E5E2|E5P1")("State"))
    End Sub

    <Fact>
    Public Sub LeaveFareConcessionDraftIsConfirmedAndApproved()
        Dim Keys() As String = {"TXTEmpNo", "E5E2", "TXTBranchID", "001", "TXTBenefitID", "E5L1", "TTDLFCSurrDt$TEXT", "01/10/2026", "CBOLFCSurrLEvTyp", "EL"}
        Dim objMaker As WebSession = objApp.OpenScreen("MAKER", "maker123", "UL_LFC_Add")
        objMaker.Toolbar("N", "btnToolHidden", Keys)
        objMaker.Toolbar("F", "btnToolHidden", "TXTLFCFrmPlc", "Kochi", "TTCLTAAmt", "8000")
        Assert.Contains("Draft saved", objMaker.Html)

        objMaker = objApp.OpenScreen("MAKER", "maker123", "UL_LFC_Add")
        objMaker.Toolbar("G", "btnGHUHidden", Keys)
        Assert.Equal("Kochi", Field(objMaker, "TXTLFCFrmPlc"))
        objMaker.Toolbar("C", "btnToolHidden")
        Approve("UL_LFC_Add", Keys)
        Dim RowRec As DataRow = Stored("OM_EmpLFC", "E5E2|001|E5L1|01/10/2026|EL")
        Assert.Equal("L", RowRec("State"))
        Assert.Contains("<LFCFrmPlc>Kochi</LFCFrmPlc>", CStr(RowRec("DataXml")))
    End Sub

    <Fact>
    Public Sub LeaveShowsTheBalanceOfItsDateAndIsApproved()
        AddEmployee("E5E3", "Meena Das", "01/01/2026")
        Dim objMaker As WebSession = objApp.OpenScreen("MAKER", "maker123", "UL_EmpLeave_Add")
        objMaker.Toolbar("N", "btnToolHidden", LeaveKeys("E5E3", "E5V1", "EL", "01/12/2026"))
        Assert.Equal("30", Field(objMaker, "TXTBalDays"))
        Assert.Equal("5", Field(objMaker, "TXTBalFrcDays"))
        objMaker.Toolbar("C", "btnToolHidden", "TTDFrmDt$TEXT", "02/12/2026", "TTDToDt$TEXT", "04/12/2026")
        Approve("UL_EmpLeave_Add", LeaveKeys("E5E3", "E5V1", "EL", "01/12/2026"))
        Dim RowRec As DataRow = Stored("OM_EmpLeave", "001|E5E3|E5V1|EL|01/12/2026")
        Assert.Equal("L", RowRec("State"))
        Assert.Contains("<BalDays>30</BalDays>", CStr(RowRec("DataXml")))
    End Sub

    <Fact>
    Public Sub ApprovedLeaveIsTakenOffALaterBalance()
        AddEmployee("E5E4", "Joseph Mathew", "01/01/2026")
        AddLeave("E5E4", "E5V2", "EL", "02/12/2026", "04/12/2026")
        Dim objMaker As WebSession = objApp.OpenScreen("MAKER", "maker123", "UL_EmpLeave_Add")
        objMaker.Toolbar("N", "btnToolHidden", LeaveKeys("E5E4", "E5V3", "EL", "05/12/2026"))
        Assert.Equal("27", Field(objMaker, "TXTBalDays"))
        Assert.Equal("9", Field(objMaker, "TXTBalFrcDays"))
    End Sub

    <Fact>
    Public Sub ChangedLeaveTypeShowsItsOwnBalance()
        AddEmployee("E5D1", "Meera Nair", "01/01/2026")
        AddLeave("E5D1", "E5DV1", "CL", "02/12/2026", "03/12/2026")
        Dim objMaker As WebSession = objApp.OpenScreen("MAKER", "maker123", "UL_EmpLeave_Add")
        objMaker.Toolbar("N", "btnToolHidden", LeaveKeys("E5D1", "E5DV2", "EL", "05/12/2026"))
        Assert.Equal("30", Field(objMaker, "TXTBalDays"))
        objMaker.Toolbar("Z", "btnToolHidden")
        objMaker.Toolbar("N", "btnToolHidden", "TXTLeaveID", "E5DV2", "CBOLevTyp", "CL")
        Assert.Equal("28", Field(objMaker, "TXTBalDays"))
    End Sub

    <Fact>
    Public Sub LeaveOfAnEmployeeNotApprovedIsRefused()
        Dim objMaker As WebSession = objApp.OpenScreen("MAKER", "maker123", "UL_EmpMst_Add")
        objMaker.Toolbar("N", "btnToolHidden", "CBOEmpType", "P", "TXTEmpNo", "E5E5")
        objMaker.Toolbar("C", "btnToolHidden", "TXTEmpName", "Priya Nair", "TTDEmpDOJ$TEXT", "01/01/2026")

        objMaker = objApp.OpenScreen("MAKER", "maker123", "UL_EmpLeave_Add")
        objMaker.Toolbar("N", "btnToolHidden", LeaveKeys("E5E5", "E5V4", "EL", "01/12/2026"))
        Assert.Contains("alert('You Are Not Eligible')", objMaker.Html)
        Assert.Contains("Enter the key fields", objMaker.Html)
        Assert.Equal("", Field(objMaker, "TXTEmpNo"))
    End Sub

    <Fact>
    Public Sub AFourthLeaveOfATypeInAYearIsWarnedOf()
        AddEmployee("E5E6", "Arun Kumar", "01/01/2026")
        AddLeave("E5E6", "E5V5", "CL", "02/12/2026", "02/12/2026")
        AddLeave("E5E6", "E5V6", "CL", "05/12/2026", "05/12/2026")
        Dim objMaker As WebSession = objApp.OpenScreen("MAKER", "maker123", "UL_EmpLeave_Add")
        objMaker.Toolbar("N", "btnToolHidden", LeaveKeys("E5E6", "E5V7", "CL", "08/12/2026"))
        Assert.DoesNotContain("Already Availed", objMaker.Html)

        AddLeave("E5E6", "E5V7", "CL", "09/12/2026", "09/12/2026")
        objMaker = objApp.OpenScreen("MAKER", "maker123", "UL_EmpLeave_Add")
        objMaker.Toolbar("N", "btnToolHidden", LeaveKeys("E5E6", "E5V8", "CL", "10/12/2026"))
        Assert.Contains("alert('Already Availed Three or More Occasions')", objMaker.Html)
        Assert.Equal("E5E6", Field(objMaker, "TXTEmpNo"))
    End Sub

    <Fact>
    Public Sub AddressButtonOpensTheAddressDialogWithItsFields()
        Dim objMaker As WebSession = objApp.OpenScreen("MAKER", "maker123", "UL_EmpMst_Add")
        objMaker.Toolbar("N", "btnToolHidden", "CBOEmpType", "P", "TXTEmpNo", "E5E9")
        objMaker.PostBack(New Dictionary(Of String, String) From {{"__EVENTTARGET", "ADDEmpResadd"}, {"__EVENTARGUMENT", ""}})
        objMaker.Get(Regex.Match(objMaker.Html, "showModalDialog\('([^']*)'").Groups(1).Value)
        For Each StrField As String In {"TXTAddr1", "TXTAddr2", "TXTAddr3", "TXTCity", "TXTState", "TXTPincode"}
            Assert.Contains("id=""" & StrField & """", objMaker.Html)
        Next
    End Sub

    Private Sub AddEmployee(StrEmpNo As String, StrName As String, StrJoined As String)
        Dim objMaker As WebSession = objApp.OpenScreen("MAKER", "maker123", "UL_EmpMst_Add")
        objMaker.Toolbar("N", "btnToolHidden", "CBOEmpType", "P", "TXTEmpNo", StrEmpNo)
        objMaker.Toolbar("C", "btnToolHidden", "TXTEmpName", StrName, "TXTBranchID", "001", "TTDEmpDOJ$TEXT", StrJoined)
        Assert.Contains("Change approved", Approve("UL_EmpMst_Add", "CBOEmpType", "P", "TXTEmpNo", StrEmpNo).Html)
    End Sub

    ''' <summary>Leave taken from one date to another, added with the first date as its balance date and approved.</summary>
    Private Sub AddLeave(StrEmpNo As String, StrLeaveId As String, StrType As String, StrFrom As String, StrTo As String)
        Dim objMaker As WebSession = objApp.OpenScreen("MAKER", "maker123", "UL_EmpLeave_Add")
        objMaker.Toolbar("N", "btnToolHidden", LeaveKeys(StrEmpNo, StrLeaveId, StrType, StrFrom))
        objMaker.Toolbar("C", "btnToolHidden", "TTDFrmDt$TEXT", StrFrom, "TTDToDt$TEXT", StrTo)
        Assert.Contains("Change approved", Approve("UL_EmpLeave_Add", LeaveKeys(StrEmpNo, StrLeaveId, StrType, StrFrom)).Html)
    End Sub

    Private Function LeaveKeys(StrEmpNo As String, StrLeaveId As String, StrType As String, StrBalDt As String) As String()
        Return {"TXTBranchID", "001", "TXTEmpNo", StrEmpNo, "TXTLeaveID", StrLeaveId, "CBOLevTyp", StrType, "TTDBalDt$TEXT", StrBalDt}
    End Function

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
