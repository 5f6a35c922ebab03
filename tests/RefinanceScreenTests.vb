''' <summary>
''' The refinance and claim screens as a user works them: a refinance master, accounts created under it for
''' claim, a claim on the accounts marked Yes, then its excess, rejection, replenishment and closure, each
''' approved or rejected by the checker.
''' </summary>
<Collection("app")>
Public Class RefinanceScreenTests

    Private ReadOnly objApp As AppFixture

    Public Sub New(app As AppFixture)
        objApp = app
    End Sub

    <Fact>
    Public Sub MasterCreatedOnTheCreationScreenIsApprovedAndViewedOnTheMasterScreen()
        Dim objMaker As WebSession = objApp.OpenScreen("MAKER", "maker123", "UL_RefinanceMstCrtn")
        objMaker.Toolbar("N", "btnToolHidden", "TXTRefiID", "R7M1", "TXTEId", "E1")
        objMaker.Toolbar("C", "btnToolHidden", "TXTRefiInsti", "NABARD", "TXTContPersn", "Asha")
        Assert.Contains("Record saved and sent for approval", objMaker.Html)

        Checker("UL_RefinanceMst", "A", "TXTRefiID", "R7M1", "TXTEId", "E1")
        Assert.Equal("L", Stored("OM_RefinanceMst", "R7M1|E1")("State"))

        objMaker.Toolbar("Z", "btnToolHidden")
        objMaker.Toolbar("V", "btnToolHidden", "TXTRefiID", "R7M1", "TXTEId", "E1")
        Assert.Contains("/UL_RefinanceMst.aspx", objMaker.Url)
        Assert.Contains("value=""NABARD""", objMaker.Html)
    End Sub

    <Fact>
    Public Sub MasterChangeIsRejectedAndItsKeyRefusedWhileItWaits()
        Dim objMaker As WebSession = objApp.OpenScreen("MAKER", "maker123", "UL_RefinanceMst")
        objMaker.Toolbar("N", "btnToolHidden", "TXTRefiID", "R7M2", "TXTEId", "E1")
        objMaker.Toolbar("C", "btnToolHidden", "TXTRefiInsti", "SIDBI")
        objMaker.Toolbar("Z", "btnToolHidden")
        objMaker.Toolbar("N", "btnToolHidden", "TXTRefiID", "R7M2", "TXTEId", "E1")
        Assert.Contains("Record already exists", objMaker.Html)

        Checker("UL_RefinanceMstCrtn", "R", "TXTRefiID", "R7M2", "TXTEId", "E1")
        Assert.Equal("R", Stored("OM_RefinanceMst", "R7M2|E1")("State"))
    End Sub

    <Fact>
    Public Sub AccountForClaimIsAddedWithItsListsAndApproved()
        Dim objMaker As WebSession = objApp.OpenScreen("MAKER", "maker123", "UL_RefinanceAcCrtn")
        Assert.Contains("<option value=""Q"">Quarterly</option>", objMaker.Html)
        AddAccount("R7F3", "R7A1", "B100", "4100")
        Dim RowRec As DataRow = Stored("OM_RefinanceAcCrtn", "R7F3|R7A1")
        Assert.Equal("L", RowRec("State"))
        Assert.Contains("<RefiOS>4100</RefiOS>", CStr(RowRec("DataXml")))
    End Sub

    <Fact>
    Public Sub ClaimAccountIsDeletedOnlyOnceTheCheckerApproves()
        Dim objMaker As WebSession = objApp.OpenScreen("MAKER", "maker123", "UL_RefinanceClaimAcCrtn")
        objMaker.Toolbar("N", "btnToolHidden", "TXTRefiID", "R7F4", "TXTRefiAcNum", "R7A1")
        objMaker.Toolbar("C", "btnToolHidden", "TXTBorrw", "B200", "CBOClaimBased", "E")
        Checker("UL_RefinanceClaimAcCrtn", "A", "TXTRefiID", "R7F4", "TXTRefiAcNum", "R7A1")

        objMaker = objApp.OpenScreen("MAKER", "maker123", "UL_RefinanceClaimAcCrtn")
        objMaker.Toolbar("D", "btnToolHidden", "TXTRefiID", "R7F4", "TXTRefiAcNum", "R7A1")
        Assert.Contains("Delete sent for approval", objMaker.Html)
        Assert.Contains("value=""B200""", objMaker.Html)
        Assert.Equal("D", Stored("OM_RefinanceAcCrtn", "R7F4|R7A1")("PendOp"))

        Checker("UL_RefinanceClaimAcCrtn", "A", "TXTRefiID", "R7F4", "TXTRefiAcNum", "R7A1")
        Assert.Equal(0, objApp.Query("SELECT * FROM OM_REC WHERE RecKey = 'R7F4|R7A1' AND State = 'L'").Rows.Count)
    End Sub

    <Fact>
    Public Sub ClaimListsTheAccountsOfTheRefinanceAndSumsTheOutstandingOfThoseMarkedYes()
        AddAccount("R7F5", "R7A1", "B100", "4100")
        AddAccount("R7F5", "R7A2", "B200", "2500")
        Dim objMaker As WebSession = ClaimProcess("R7F5", "EL1", "R7C5")
        Assert.Contains(">R7A1</td>", objMaker.Html)
        Assert.Contains(">R7A2</td>", objMaker.Html)
        objMaker.Toolbar("C", "btnToolHidden", "datagrid_claim$ctl02$drpdwnclaim", "Yes")
        Assert.Contains("Record saved and sent for approval", objMaker.Html)
        Assert.Contains("value=""2500""", objMaker.Html)

        Dim objChecker As WebSession = objApp.OpenScreen("CHECKER", "checker123", "UL_Claim")
        objChecker.Toolbar("U", "btnGHUHidden", "TXTRefiId", "R7F5", "TXTEligiId", "EL1")
        Assert.Matches("R7A2</td>.*>Yes</td>", Regex.Replace(objChecker.Html, "\s+", ""))
        objChecker.Toolbar("A", "btnToolHidden")
        Assert.Contains("Change approved", objChecker.Html)
        Assert.Contains("&lt;ACCTID&gt;R7A2&lt;/ACCTID&gt;", CStr(Stored("OM_Claim", "R7F5|EL1")("DataXml")))
    End Sub

    <Fact>
    Public Sub AnAccountClaimedOnceIsNotListedForAnotherClaimNorAnyForAnUnknownRefinance()
        AddAccount("R7F6", "R7A1", "B100", "4100")
        AddAccount("R7F6", "R7A2", "B200", "2500")
        ApprovedClaim("R7F6", "EL1", "R7C6", "Yes", "No")
        Dim objMaker As WebSession = ClaimProcess("R7F6", "EL2", "R7C7")
        Assert.DoesNotContain(">R7A1</td>", objMaker.Html)
        Assert.Contains(">R7A2</td>", objMaker.Html)
        Assert.DoesNotContain("drpdwnclaim", ClaimProcess("R7F0", "EL1", "R7C8").Html)
    End Sub

    <Fact>
    Public Sub ExcessListsTheClaimedAccountsAndSumsThoseMarkedYes()
        Dim objMaker As WebSession = ClaimedAccountsOn("UL_Claim_Excess", "R7F7")
        objMaker.Toolbar("C", "btnToolHidden", "gridclaimDet$ctl01$drpdwnclaim", "Yes")
        Assert.Contains("Record saved and sent for approval", objMaker.Html)
        Assert.Contains("value=""4100""", objMaker.Html)
        Checker("UL_Claim_Excess", "A", "TXTRefiId", "R7F7", "TXTClaimNo", "R7C7")
        Assert.Equal("L", Stored("OM_Claim_Excess", "R7F7|R7C7")("State"))
    End Sub

    <Fact>
    Public Sub RejectionSumsTheOutstandingOfTheAccountsMarkedRejected()
        Dim objMaker As WebSession = ClaimedAccountsOn("UL_Claim_Reject", "R7F8")
        objMaker.Toolbar("C", "btnToolHidden", "gridclaimdet$ctl02$drpdwnclaim", "Yes")
        Assert.Contains("value=""2500""", objMaker.Html)
        Checker("UL_Claim_Reject", "R", "TXTRefiId", "R7F8", "TXTClaimNo", "R7C7")
        Assert.Equal("R", Stored("OM_Claim_Reject", "R7F8|R7C7")("State"))
    End Sub

    <Fact>
    Public Sub ReplenishmentModifiedWithoutListingAgainKeepsItsAccounts()
        Dim objMaker As WebSession = ClaimedAccountsOn("UL_Claim_Replinish", "R7F9")
        objMaker.Toolbar("C", "btnToolHidden", "gridclaimDet$ctl01$drpdwnclaim", "Yes")
        Checker("UL_Claim_Replinish", "A", "TXTRefiId", "R7F9", "TXTClaimNo", "R7C7")

        objMaker = objApp.OpenScreen("MAKER", "maker123", "UL_Claim_Replinish")
        objMaker.Toolbar("M", "btnToolHidden", "TXTRefiId", "R7F9", "TXTClaimNo", "R7C7")
        objMaker.Toolbar("F", "btnToolHidden")
        objMaker = objApp.OpenScreen("MAKER", "maker123", "UL_Claim_Replinish")
        objMaker.Toolbar("G", "btnGHUHidden", "TXTRefiId", "R7F9", "TXTClaimNo", "R7C7")
        objMaker.Toolbar("C", "btnToolHidden")
        Dim objChecker As WebSession = objApp.OpenScreen("CHECKER", "checker123", "UL_Claim_Replinish")
        objChecker.Toolbar("U", "btnGHUHidden", "TXTRefiId", "R7F9", "TXTClaimNo", "R7C7")
        Assert.Contains(">R7A2</td>", objChecker.Html)
        objChecker.Toolbar("A", "btnToolHidden")
        Assert.Contains("Change approved", objChecker.Html)
    End Sub

    <Fact>
    Public Sub ClosureKeepsTheClaimsAccountsAndOnceApprovedClosesTheRefinance()
        Dim objMaker As WebSession = ClaimedAccountsOn("UL_RefinanceClosure", "R7FA")
        objMaker.PostBack(New Dictionary(Of String, String) From {{"__EVENTTARGET", "BTNClaimProcess_new"}, {"__EVENTARGUMENT", ""}})
        Assert.Contains(">R7A1</td>", objMaker.Html)
        objMaker.Toolbar("C", "btnToolHidden")
        Dim StrKept As String = CStr(Stored("OM_RefinanceClosure", "R7FA|R7C7")("DataXml"))
        Assert.Contains("&lt;ACCTID&gt;R7A2&lt;/ACCTID&gt;", StrKept)
        Assert.Contains("<ClaimAmt>6600</ClaimAmt>", StrKept)
        Dim objChecker As WebSession = objApp.OpenScreen("CHECKER", "checker123", "UL_RefinanceClosure")
        objChecker.Toolbar("U", "btnGHUHidden", "TXTRefiId", "R7FA", "TXTClaimNo", "R7C7")
        Assert.Contains(">R7A2</td>", objChecker.Html)
        objChecker.Toolbar("A", "btnToolHidden")
        Assert.Equal("L", Stored("OM_RefinanceClosure", "R7FA|R7C7")("State"))
        Assert.Contains("The refinance is closed", ClaimProcess("R7FA", "EL2", "R7C8").Html)

        objMaker = objApp.OpenScreen("MAKER", "maker123", "UL_Claim_Excess")
        objMaker.Toolbar("N", "btnToolHidden", "TXTRefiId", "R7FA", "TXTClaimNo", "R7C0")
        Assert.DoesNotContain("drpdwnclaim", objMaker.Html)
    End Sub

    <Fact>
    Public Sub UnauthorisedWithNothingPendingAnswersItsMessageOnEachClaimScreen()
        For Each StrPage As String In {"UL_Claim", "UL_Claim_Excess", "UL_Claim_Reject", "UL_Claim_Replinish"}
            Dim objMaker As WebSession = objApp.OpenScreen("MAKER", "maker123", StrPage)
            ' The claim is keyed by its eligibility; the other three screens by the claim number.
            objMaker.Toolbar("U", "btnGHUHidden", "TXTRefiId", "R7U1", If(StrPage = "UL_Claim", "TXTEligiId", "TXTClaimNo"), "R7C1")
            Assert.Contains("No unauthorised change found for this key", objMaker.Html)
        Next
    End Sub

    <Fact>
    Public Sub ExcessModifiedShowsItsOwnMarksAndConfirmedKeepsItsTotal()
        Dim objMaker As WebSession = ClaimedAccountsOn("UL_Claim_Excess", "R7FB")
        objMaker.Toolbar("C", "btnToolHidden", "gridclaimDet$ctl01$drpdwnclaim", "Yes")
        Checker("UL_Claim_Excess", "A", "TXTRefiId", "R7FB", "TXTClaimNo", "R7C7")
        objMaker = objApp.OpenScreen("MAKER", "maker123", "UL_Claim_Excess")
        objMaker.Toolbar("M", "btnToolHidden", "TXTRefiId", "R7FB", "TXTClaimNo", "R7C7")
        Assert.Contains("<option selected=""selected"" value=""Yes"">", objMaker.Html)
        objMaker.Toolbar("C", "btnToolHidden")
        Assert.Contains("<ClaimAmt>4100</ClaimAmt>", CStr(Stored("OM_Claim_Excess", "R7FB|R7C7")("DataXml")))
    End Sub

    <Fact>
    Public Sub FetchTabsAnswerTheEligibilityAndAccountsOfARefinanceAndRefuseAnUnknownOne()
        AddAccount("R7FC", "R7A1", "B100", "4100")
        Dim objMaker As WebSession = objApp.OpenScreen("MAKER", "maker123", "UL_RefinanceMst")
        objMaker.Toolbar("N", "btnToolHidden", "TXTRefiID", "R7FC", "TXTEId", "E1")
        objMaker.Toolbar("C", "btnToolHidden", "TXTRefiInsti", "NABARD", "TXTEAppliPrd", "HL01")
        Checker("UL_RefinanceMst", "A", "TXTRefiID", "R7FC", "TXTEId", "E1")
        Assert.Matches("<td>E1</td><td>HL01</td>.*<td>NABARD</td>", objMaker.Get("/RefiEnq.ashx?fn=FnRefiEligibleDetl&refiId=R7FC"))
        Assert.Contains("<td>R7A1</td><td>B100</td>", objMaker.Get("/RefiEnq.ashx?fn=FnRefiAccDetails&refiId=R7FC"))
        Assert.Equal("No refinance master record for R7F0", objMaker.Get("/RefiEnq.ashx?fn=FnRefiAccDetails&refiId=R7F0"))

        ' Fetch with the reference left empty shows the no-data tab.
        objMaker = objApp.OpenScreen("MAKER", "maker123", "UL_RefinanceMst")
        objMaker.PostBack(New Dictionary(Of String, String) From {{"__EVENTTARGET", "BTNFetch"}, {"__EVENTARGUMENT", ""}})
        Assert.Contains("Currently No Data Available for this Product", objMaker.Html)
    End Sub

    <Fact>
    Public Sub NewClaimPutsTheCursorInTheAccountBoxLeftOpen()
        Dim objMaker As WebSession = objApp.OpenScreen("MAKER", "maker123", "UL_Claim")
        objMaker.Toolbar("N", "btnToolHidden", "TXTRefiId", "F7N1", "TXTEligiId", "FEL1")
        ' The key boxes close once the new claim's fields open; the refinance account stays open.
        Assert.Matches("<input[^>]*name=""TXTRefiId""[^>]*disabled", objMaker.Html)
        Assert.DoesNotMatch("<input[^>]*name=""TXTRefiAc""[^>]*disabled", objMaker.Html)
        Assert.Contains("document.getElementById('TXTRefiAc').focus()", objMaker.Html)
    End Sub

    ''' <summary>An account created for claim under the refinance and approved.</summary>
    Private Sub AddAccount(StrRefiId As String, StrAcct As String, StrBorrower As String, StrOutstanding As String)
        Dim objMaker As WebSession = objApp.OpenScreen("MAKER", "maker123", "UL_RefinanceAcCrtn")
        objMaker.Toolbar("N", "btnToolHidden", "TXTRefiID", StrRefiId, "TXTRefiAcNum", StrAcct)
        objMaker.Toolbar("C", "btnToolHidden", "TXTBorrw", StrBorrower, "TXTDisbAmt", StrOutstanding, "TXTRefiOS", StrOutstanding, "CBOIntmode", "M")
        Checker("UL_RefinanceAcCrtn", "A", "TXTRefiID", StrRefiId, "TXTRefiAcNum", StrAcct)
    End Sub

    ''' <summary>A new claim with its claimable accounts listed.</summary>
    Private Function ClaimProcess(StrRefiId As String, StrEligiId As String, StrClaimNo As String) As WebSession
        Dim objMaker As WebSession = objApp.OpenScreen("MAKER", "maker123", "UL_Claim")
        objMaker.Toolbar("N", "btnToolHidden", "TXTRefiId", StrRefiId, "TXTEligiId", StrEligiId)
        objMaker.PostBack(New Dictionary(Of String, String) From {{"__EVENTTARGET", "BTNClaimProcess"}, {"__EVENTARGUMENT", ""}, {"TXTClaimNo", StrClaimNo}})
        Return objMaker
    End Function

    ''' <summary>A claim confirmed with the listed accounts marked as given, and approved.</summary>
    Private Sub ApprovedClaim(StrRefiId As String, StrEligiId As String, StrClaimNo As String, ParamArray StrMarks() As String)
        Dim objMaker As WebSession = ClaimProcess(StrRefiId, StrEligiId, StrClaimNo)
        Dim LstFields As New List(Of String)
        For IntRow As Integer = 0 To StrMarks.Length - 1
            LstFields.AddRange({"datagrid_claim$ctl0" & (IntRow + 1) & "$drpdwnclaim", StrMarks(IntRow)})
        Next
        objMaker.Toolbar("C", "btnToolHidden", LstFields.ToArray())
        Checker("UL_Claim", "A", "TXTRefiId", StrRefiId, "TXTEligiId", StrEligiId)
    End Sub

    ''' <summary>A screen acting on an approved claim (both accounts claimed), opened on a new record of it.</summary>
    Private Function ClaimedAccountsOn(StrPage As String, StrRefiId As String) As WebSession
        AddAccount(StrRefiId, "R7A1", "B100", "4100")
        AddAccount(StrRefiId, "R7A2", "B200", "2500")
        ApprovedClaim(StrRefiId, "EL1", "R7C7", "Yes", "Yes")
        Dim objMaker As WebSession = objApp.OpenScreen("MAKER", "maker123", StrPage)
        objMaker.Toolbar("N", "btnToolHidden", "TXTRefiId", StrRefiId, "TXTClaimNo", "R7C7", "TXTEligiId", "EL1")
        Return objMaker
    End Function

    ''' <summary>The checker fetches the pending change of the key and approves (A) or rejects (R) it.</summary>
    Private Function Checker(StrPage As String, StrLetter As String, ParamArray StrKeys() As String) As WebSession
        Dim objChecker As WebSession = objApp.OpenScreen("CHECKER", "checker123", StrPage)
        objChecker.Toolbar("U", "btnGHUHidden", StrKeys)
        objChecker.Toolbar(StrLetter, "btnToolHidden")
        Return objChecker
    End Function

    ''' <summary>The newest stored version of a record.</summary>
    Private Function Stored(StrFamily As String, StrKey As String) As DataRow
        Return objApp.Query("SELECT State, PendOp, DataXml FROM OM_REC WHERE Family = @p0 AND RecKey = @p1 ORDER BY RecId DESC", StrFamily, StrKey).Rows(0)
    End Function

End Class
