''' <summary>
''' The share and dividend screens as a user works them: a share account instance, its opening, then
''' purchases, sales, closure, a dividend entry and a payment on the opened account, each made by the
''' maker and approved or rejected by the checker.
''' </summary>
<Collection("app")>
Public Class ShareScreenTests

    Private ReadOnly objApp As AppFixture

    Public Sub New(app As AppFixture)
        objApp = app
    End Sub

    <Fact>
    Public Sub AccountInstanceIsAddedApprovedAndViewed()
        Dim objMaker As WebSession = objApp.OpenScreen("MAKER", "maker123", "UL_ShareAccountInstance_Add")
        objMaker.Toolbar("N", "btnToolHidden", "TXTBrID", "001", "TXTCusID", "S2C10")
        objMaker.Toolbar("C", "btnToolHidden", "TXTAcctID", "S2A10", "TXTPrdID", "S2SHR", "CBOAcctCyID", "USD")
        Assert.Contains("Record saved and sent for approval", objMaker.Html)

        Dim objChecker As WebSession = Approve("UL_ShareAccountInstance_Add", "TXTBrID", "001", "TXTCusID", "S2C10")
        Assert.Contains("value=""S2A10""", objChecker.Html)
        Dim RowRec As DataRow = Stored("OM_ShareAccountInstance", "001|S2C10")
        Assert.Equal("L", RowRec("State"))
        Assert.Contains("<AcctCyID>USD</AcctCyID>", CStr(RowRec("DataXml")))

        objMaker = objApp.OpenScreen("MAKER", "maker123", "UL_ShareAccountInstance_Add")
        objMaker.Toolbar("V", "btnToolHidden", "TXTBrID", "001", "TXTCusID", "S2C10")
        Assert.Contains("value=""S2A10""", objMaker.Html)
    End Sub

    <Fact>
    Public Sub OpeningTakesItsAccountFromTheInstanceAndGivesTheShareAmount()
        AddInstance("S2C11", "S2A11")
        Dim objMaker As WebSession = objApp.OpenScreen("MAKER", "maker123", "UL_ShareOpening_Add")
        objMaker.Toolbar("N", "btnToolHidden", "TXTOprID", "S2OPEN", "LBLBusnDt", "14/12/2026", "TTNInsGrpID", "11")
        Change(objMaker, "TXTAcctID", "S2A11")
        Assert.Contains("id=""HDNCusID"" type=""hidden"" value=""S2C11""", objMaker.Html)
        Change(objMaker, "TTNNoOfShr", "12", "LBLShrAmt", "5")
        Assert.Contains("value=""60"" name=""LBLShareAmount""", objMaker.Html)
        objMaker.Toolbar("C", "btnToolHidden")
        Assert.Contains("Record saved and sent for approval", objMaker.Html)

        Approve("UL_ShareOpening_Add", "TXTOprID", "S2OPEN", "LBLBusnDt", "14/12/2026", "TTNInsGrpID", "11")
        Dim RowRec As DataRow = Stored("OM_CUSInstLdgr", "001|S2OPEN|14/12/2026|11|N")
        Assert.Equal("L", RowRec("State"))
        Assert.Contains("<AcctID>S2A11</AcctID>", CStr(RowRec("DataXml")))
        Assert.Contains("<ShareAmount>60</ShareAmount>", CStr(RowRec("DataXml")))
    End Sub

    <Fact>
    Public Sub OpeningAsAChildPageRunsTheAccountFieldOnTheFieldsOwnPostbackAndGoesUp()
        AddInstance("S2C20", "S2A20")
        Dim objMaker As WebSession = objApp.OpenScreen("MAKER", "maker123", "UL_CustomerMaster_Add")
        objMaker.Toolbar("N", "btnToolHidden", "TXTBrId", "001", "TXTCusID", "S2A20")
        objMaker.PostBack(New Dictionary(Of String, String) From {{"__EVENTTARGET", "btnChildMnu"}, {"__EVENTARGUMENT", ""}})
        objMaker.Get("/UL_ShareOpening_Add.aspx?ACR=ALW_NEW,ALW_EDT,ALW_SRH,ALW_VRF,ALW_HIS,ALW_SGN,ALW_LNK&MID=SH101&SCR=SHROPN&MPT=Shares/ShareOpening&CHILD=YES")
        Assert.Contains("fnOMCall(document.getElementById('TXTAcctID'),event)", objMaker.Html)
        Change(objMaker, "TXTAcctID", "S2A20")
        Assert.Contains("id=""HDNCusID"" type=""hidden"" value=""S2C20""", objMaker.Html)
        objMaker.PostBack(New Dictionary(Of String, String) From {{"__EVENTTARGET", "BtnParent"}, {"__EVENTARGUMENT", ""}})
        Assert.Contains("FnLinkUp('/UI_Menu.aspx')", objMaker.Html)
    End Sub

    <Fact>
    Public Sub AccountLookUpsRefuseAnUnknownOrUnopenedAccount()
        AddInstance("S2C12", "S2A12")
        Dim objOpening As WebSession = objApp.OpenScreen("MAKER", "maker123", "UL_ShareOpening_Add")
        objOpening.Toolbar("N", "btnToolHidden", "TXTOprID", "S2OPEN", "LBLBusnDt", "14/12/2026", "TTNInsGrpID", "12")
        Change(objOpening, "TXTAcctID", "S2A99")
        Assert.Contains("Share account S2A99 not found", objOpening.Html)

        Dim objPurchase As WebSession = objApp.OpenScreen("MAKER", "maker123", "UL_SharePurchase_Add")
        objPurchase.Toolbar("N", "btnToolHidden", "TXTOprID", "S2PUR", "LBLBusnDt", "14/12/2026", "TTNInsGrpID", "12")
        Change(objPurchase, "TXTAcctID", "S2A12")
        Assert.Contains("Share account S2A12 is not opened", objPurchase.Html)

        Dim objDividend As WebSession = objApp.OpenScreen("MAKER", "maker123", "UL_DividendEntry_Add")
        objDividend.Toolbar("N", "btnToolHidden", "TXTOprID", "S2DIV", "LBLBusnDt", "14/12/2026", "TTNInsGrpID", "12")
        Change(objDividend, "TXTAcctID", "S2A12")
        Assert.Contains("Share account S2A12 is not opened", objDividend.Html)
    End Sub

    <Fact>
    Public Sub PurchaseTakesThePerShareAmountOfTheOpeningAndIsRejected()
        OpenAccount("S2C13", "S2A13", "13")
        Dim objMaker As WebSession = objApp.OpenScreen("MAKER", "maker123", "UL_SharePurchase_Add")
        objMaker.Toolbar("N", "btnToolHidden", "TXTOprID", "S2PUR", "LBLBusnDt", "14/12/2026", "TTNInsGrpID", "13")
        Change(objMaker, "TXTAcctID", "S2A13")
        Assert.Contains("value=""25"" name=""LBLShrAmt""", objMaker.Html)
        Change(objMaker, "TTNNoOfShr", "4")
        Assert.Contains("value=""100"" name=""LBLShareAmount""", objMaker.Html)
        objMaker.Toolbar("C", "btnToolHidden")

        Dim objChecker As WebSession = objApp.OpenScreen("CHECKER", "checker123", "UL_SharePurchase_Add")
        objChecker.Toolbar("U", "btnGHUHidden", "TXTOprID", "S2PUR", "LBLBusnDt", "14/12/2026", "TTNInsGrpID", "13")
        objChecker.Toolbar("R", "btnToolHidden")
        Assert.Contains("Change rejected", objChecker.Html)
        Assert.Equal("R", Stored("OM_CUSInstLdgr", "001|S2PUR|14/12/2026|13|N")("State"))
    End Sub

    <Fact>
    Public Sub SaleIsDraftedThenConfirmedAndApproved()
        OpenAccount("S2C14", "S2A14", "14")
        Dim objMaker As WebSession = objApp.OpenScreen("MAKER", "maker123", "UL_ShareSales_Add")
        objMaker.Toolbar("N", "btnToolHidden", "TXTOprID", "S2SAL", "LBLBusnDt", "14/12/2026", "TTNInsGrpID", "14")
        objMaker.Toolbar("F", "btnToolHidden", "TXTAcctID", "S2A14", "TTNNoOfShr", "2", "TXTCertNo", "S2CERT")
        Assert.Contains("Draft saved", objMaker.Html)
        objMaker.Toolbar("Z", "btnToolHidden")
        objMaker.Toolbar("G", "btnGHUHidden", "TXTOprID", "S2SAL", "LBLBusnDt", "14/12/2026", "TTNInsGrpID", "14")
        Assert.Contains("value=""S2CERT""", objMaker.Html)
        objMaker.Toolbar("C", "btnToolHidden")
        Assert.Contains("Record saved and sent for approval", objMaker.Html)

        Approve("UL_ShareSales_Add", "TXTOprID", "S2SAL", "LBLBusnDt", "14/12/2026", "TTNInsGrpID", "14")
        Assert.Equal("L", Stored("OM_CUSInstLdgr", "001|S2SAL|14/12/2026|14|N")("State"))
    End Sub

    <Fact>
    Public Sub ClosureIsApprovedModifiedAndSentForDeletion()
        OpenAccount("S2C15", "S2A15", "15")
        Dim objMaker As WebSession = objApp.OpenScreen("MAKER", "maker123", "UL_ShareClosure_Add")
        objMaker.Toolbar("N", "btnToolHidden", "TXTOprID", "S2CLS", "LBLBusnDt", "14/12/2026", "TTNInsGrpID", "15")
        objMaker.Toolbar("C", "btnToolHidden", "TXTAcctID", "S2A15", "TTNNoOfShr", "10")
        Approve("UL_ShareClosure_Add", "TXTOprID", "S2CLS", "LBLBusnDt", "14/12/2026", "TTNInsGrpID", "15")

        objMaker = objApp.OpenScreen("MAKER", "maker123", "UL_ShareClosure_Add")
        objMaker.Toolbar("M", "btnToolHidden", "TXTOprID", "S2CLS", "LBLBusnDt", "14/12/2026", "TTNInsGrpID", "15")
        Assert.Contains("value=""S2A15""", objMaker.Html)
        objMaker.Toolbar("C", "btnToolHidden", "TXTCertNo", "S2CL")
        Approve("UL_ShareClosure_Add", "TXTOprID", "S2CLS", "LBLBusnDt", "14/12/2026", "TTNInsGrpID", "15")
        objMaker = objApp.OpenScreen("MAKER", "maker123", "UL_ShareClosure_Add")
        objMaker.Toolbar("D", "btnToolHidden", "TXTOprID", "S2CLS", "LBLBusnDt", "14/12/2026", "TTNInsGrpID", "15")
        Assert.Contains("Delete sent for approval", objMaker.Html)
        Dim RowRec As DataRow = Stored("OM_CUSInstLdgr", "001|S2CLS|14/12/2026|15|N")
        Assert.Equal("D", RowRec("PendOp"))
        Assert.Contains("<CertNo>S2CL</CertNo>", CStr(RowRec("DataXml")))
    End Sub

    <Fact>
    Public Sub LookUpsAnswerFromTheOpeningAndAClosureClosesTheAccount()
        OpenAccount("S2C18", "S2A18", "18")
        Dim objMaker As WebSession = objApp.OpenScreen("MAKER", "maker123", "UL_SharePurchase_Add")
        objMaker.Toolbar("N", "btnToolHidden", "TXTOprID", "S2PUR", "LBLBusnDt", "14/12/2026", "TTNInsGrpID", "18")
        Change(objMaker, "TXTAcctID", "S2A18")
        objMaker.Toolbar("C", "btnToolHidden", "LBLShrAmt", "40", "CBOCyID", "EUR")
        Approve("UL_SharePurchase_Add", "TXTOprID", "S2PUR", "LBLBusnDt", "14/12/2026", "TTNInsGrpID", "18")
        objMaker = objApp.OpenScreen("MAKER", "maker123", "UL_ShareSales_Add")
        objMaker.Toolbar("N", "btnToolHidden", "TXTOprID", "S2SAL", "LBLBusnDt", "14/12/2026", "TTNInsGrpID", "18")
        Change(objMaker, "TXTAcctID", "S2A18")
        Assert.Contains("value=""25"" name=""LBLShrAmt""", objMaker.Html)
        Assert.Contains("selected=""selected"" value=""INR""", objMaker.Html)

        objMaker = objApp.OpenScreen("MAKER", "maker123", "UL_ShareClosure_Add")
        objMaker.Toolbar("N", "btnToolHidden", "TXTOprID", "S2CLS", "LBLBusnDt", "14/12/2026", "TTNInsGrpID", "18")
        objMaker.Toolbar("C", "btnToolHidden", "TXTAcctID", "S2A18", "TTNNoOfShr", "10")
        Approve("UL_ShareClosure_Add", "TXTOprID", "S2CLS", "LBLBusnDt", "14/12/2026", "TTNInsGrpID", "18")
        objMaker = objApp.OpenScreen("MAKER", "maker123", "UL_DividendEntry_Add")
        objMaker.Toolbar("N", "btnToolHidden", "TXTOprID", "S2DIV", "LBLBusnDt", "14/12/2026", "TTNInsGrpID", "18")
        Change(objMaker, "TXTAcctID", "S2A18")
        Assert.Contains("Share account S2A18 is not opened", objMaker.Html)
    End Sub

    <Fact>
    Public Sub DividendIsEnteredOnTheOpenedAccountAndApproved()
        OpenAccount("S2C16", "S2A16", "16")
        Dim objMaker As WebSession = objApp.OpenScreen("MAKER", "maker123", "UL_DividendEntry_Add")
        objMaker.Toolbar("N", "btnToolHidden", "TXTOprID", "S2DIV", "LBLBusnDt", "14/12/2026", "TTNInsGrpID", "16")
        Change(objMaker, "TXTAcctID", "S2A16")
        Assert.Contains("value=""001"" name=""TXTBrID""", objMaker.Html)
        objMaker.Toolbar("C", "btnToolHidden")
        Approve("UL_DividendEntry_Add", "TXTOprID", "S2DIV", "LBLBusnDt", "14/12/2026", "TTNInsGrpID", "16")
        Dim RowRec As DataRow = Stored("OM_DividendEntry", "001|S2DIV|14/12/2026|16")
        Assert.Equal("L", RowRec("State"))
        Assert.Contains("<CyID>INR</CyID>", CStr(RowRec("DataXml")))
    End Sub

    <Fact>
    Public Sub DividendPaymentIsApprovedAndItsHistoryShown()
        Dim objMaker As WebSession = objApp.OpenScreen("MAKER", "maker123", "UL_DivPayment_Add")
        objMaker.Toolbar("N", "btnToolHidden", "TXTOprID", "S2PAY", "LBLBusnDt", "14/12/2026", "TTNInsGrpID", "17")
        objMaker.Toolbar("C", "btnToolHidden", "TXTAcctID", "S2A17", "TXTDinAmt", "40", "CBOCyID", "INR")
        Approve("UL_DivPayment_Add", "TXTOprID", "S2PAY", "LBLBusnDt", "14/12/2026", "TTNInsGrpID", "17")
        objMaker = objApp.OpenScreen("MAKER", "maker123", "UL_DivPayment_Add")
        objMaker.Toolbar("M", "btnToolHidden", "TXTOprID", "S2PAY", "LBLBusnDt", "14/12/2026", "TTNInsGrpID", "17")
        objMaker.Toolbar("C", "btnToolHidden", "TXTDinAmt", "45")
        Approve("UL_DivPayment_Add", "TXTOprID", "S2PAY", "LBLBusnDt", "14/12/2026", "TTNInsGrpID", "17")

        objMaker = objApp.OpenScreen("MAKER", "maker123", "UL_DivPayment_Add")
        objMaker.Toolbar("H", "btnGHUHidden", "TXTOprID", "S2PAY", "LBLBusnDt", "14/12/2026", "TTNInsGrpID", "17")
        Assert.Contains("value=""40""", objMaker.Html)
        Assert.Contains("<DinAmt>45</DinAmt>", CStr(Stored("OM_DivPayLdgr", "001|S2PAY|14/12/2026|17|N")("DataXml")))
    End Sub

    <Fact>
    Public Sub DividendPaymentYearsAreTypedOnEntryAndLockedOnView()
        Dim objMaker As WebSession = objApp.OpenScreen("MAKER", "maker123", "UL_DivPayment_Add")
        objMaker.Toolbar("N", "btnToolHidden", "TXTOprID", "S2DYR", "LBLBusnDt", "14/12/2026", "TTNInsGrpID", "18")
        objMaker.Toolbar("C", "btnToolHidden", "TXTAcctID", "S2DA1", "TXTDinAmt", "40", "CBOCyID", "INR", "TXTFromYr", "2025", "TXTToYr", "2026")
        Approve("UL_DivPayment_Add", "TXTOprID", "S2DYR", "LBLBusnDt", "14/12/2026", "TTNInsGrpID", "18")
        Assert.Contains("<FromYr>2025</FromYr>", CStr(Stored("OM_DivPayLdgr", "001|S2DYR|14/12/2026|18|N")("DataXml")))

        objMaker = objApp.OpenScreen("MAKER", "maker123", "UL_DivPayment_Add")
        objMaker.Toolbar("V", "btnToolHidden", "TXTOprID", "S2DYR", "LBLBusnDt", "14/12/2026", "TTNInsGrpID", "18")
        Assert.Matches("<input[^>]*value=""2026""[^>]*name=""TXTToYr""[^>]*disabled=", objMaker.Html)
    End Sub

    <Fact>
    Public Sub ImageWindowKeepsAnImageForItsAccountAndRefusesText()
        AddInstance("S2C22", "S2A22")
        AddInstance("S2C23", "S2A23")
        Dim objWindow As WebSession = ImageWindow("S2A22")
        objWindow.Attach = Tuple.Create("FILImage", "notes.txt", Encoding.UTF8.GetBytes("not an image"))
        objWindow.PostBack(New Dictionary(Of String, String) From {{"btnUpload", "Upload"}})
        Assert.Contains("The file is not an image", objWindow.Html)
        objWindow.Attach = Tuple.Create("FILImage", "seal.png", Convert.FromBase64String(StrPng))
        objWindow.PostBack(New Dictionary(Of String, String) From {{"btnUpload", "Upload"}})
        Assert.Contains("<img alt=""seal.png"" src=""data:image/png;base64," & StrPng & """", objWindow.Html)
        Assert.Equal("A|001|S2SHR|S2A22|S2C22", CStr(objApp.Query("SELECT Purpose || '|' || BrID || '|' || PrdID || '|' || AcctID || '|' || CusID FROM IMG_DETL WHERE FileName = 'seal.png'").Rows(0)(0)))
        Assert.DoesNotContain("seal.png", ImageWindow("S2A23").Html)
    End Sub

    Private Const StrPng As String = "iVBORw0KGgoAAAANSUhEUgAAAAEAAAABCAYAAAAfFcSJAAAADUlEQVR42mP8z8BQDwAEhQGAhKmMIQAAAABJRU5ErkJggg=="

    ''' <summary>The image window the opening screen's Image button opens for the account.</summary>
    Private Function ImageWindow(StrAcctId As String) As WebSession
        Dim objMaker As WebSession = objApp.OpenScreen("MAKER", "maker123", "UL_ShareOpening_Add")
        objMaker.Toolbar("N", "btnToolHidden", "TXTOprID", "S2OPEN", "LBLBusnDt", "14/12/2026", "TTNInsGrpID", "20")
        Change(objMaker, "TXTAcctID", StrAcctId)
        Change(objMaker, "IMGImage", "Image")
        Assert.Contains("window.open(""/Includes/UL_ImageDetl_Add.aspx""", objMaker.Html)
        objMaker.Get("/Includes/UL_ImageDetl_Add.aspx")
        Return objMaker
    End Function

    ''' <summary>A field typed into a box that posts back when it changes.</summary>
    Private Sub Change(objSession As WebSession, ParamArray fields() As String)
        Dim objChanges As New Dictionary(Of String, String) From {{"__EVENTTARGET", fields(0)}, {"__EVENTARGUMENT", ""}}
        For IntI As Integer = 0 To fields.Length - 1 Step 2
            objChanges(fields(IntI)) = fields(IntI + 1)
        Next
        objSession.PostBack(objChanges)
    End Sub

    ''' <summary>The checker fetches the pending change of the key and approves it.</summary>
    Private Function Approve(page As String, ParamArray keys() As String) As WebSession
        Dim objChecker As WebSession = objApp.OpenScreen("CHECKER", "checker123", page)
        objChecker.Toolbar("U", "btnGHUHidden", keys)
        objChecker.Toolbar("A", "btnToolHidden")
        Assert.Contains("Change approved", objChecker.Html)
        Return objChecker
    End Function

    Private Sub AddInstance(StrCusId As String, StrAcctId As String)
        Dim objMaker As WebSession = objApp.OpenScreen("MAKER", "maker123", "UL_ShareAccountInstance_Add")
        objMaker.Toolbar("N", "btnToolHidden", "TXTBrID", "001", "TXTCusID", StrCusId)
        objMaker.Toolbar("C", "btnToolHidden", "TXTAcctID", StrAcctId, "TXTPrdID", "S2SHR", "CBOAcctCyID", "INR")
        Approve("UL_ShareAccountInstance_Add", "TXTBrID", "001", "TXTCusID", StrCusId)
    End Sub

    ''' <summary>An approved account instance and an approved opening of 10 shares at 25.</summary>
    Private Sub OpenAccount(StrCusId As String, StrAcctId As String, StrTxnId As String)
        AddInstance(StrCusId, StrAcctId)
        Dim objMaker As WebSession = objApp.OpenScreen("MAKER", "maker123", "UL_ShareOpening_Add")
        objMaker.Toolbar("N", "btnToolHidden", "TXTOprID", "S2OPEN", "LBLBusnDt", "14/12/2026", "TTNInsGrpID", StrTxnId)
        Change(objMaker, "TXTAcctID", StrAcctId)
        objMaker.Toolbar("C", "btnToolHidden", "TTNNoOfShr", "10", "LBLShrAmt", "25")
        Approve("UL_ShareOpening_Add", "TXTOprID", "S2OPEN", "LBLBusnDt", "14/12/2026", "TTNInsGrpID", StrTxnId)
    End Sub

    ''' <summary>The newest stored version of a record.</summary>
    Private Function Stored(StrFamily As String, StrKey As String) As DataRow
        Return objApp.Query("SELECT State, PendOp, Checker, DataXml FROM OM_REC WHERE Family = @p0 AND RecKey = @p1 ORDER BY RecId DESC", StrFamily, StrKey).Rows(0)
    End Function

End Class
