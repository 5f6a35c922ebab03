''' <summary>
''' The customer screens as a user works them: the customer master and its view, the mobile number
''' update, the customer's other bank accounts, directors and assets and liabilities (also opened from
''' the customer's child menu) and the branch reconciliation. Customers are kept in branch C1B.
''' </summary>
<Collection("app")>
Public Class CustomerScreenTests

    Private ReadOnly objApp As AppFixture

    Public Sub New(app As AppFixture)
        objApp = app
    End Sub

    <Fact>
    Public Sub CustomerIsAddedApprovedDraftedRejectedAndNotAddedTwice()
        Customer("C1A1", "Asha Nair")
        Assert.Equal("L", Stored("OM_CustomerMaster", "C1B|C1A1")("State"))

        Dim objMaker As WebSession = objApp.OpenScreen("MAKER", "maker123", "UL_CustomerMaster_Add")
        objMaker.Toolbar("N", "btnToolHidden", "TXTBrId", "C1B", "TXTCusID", "C1A2")
        objMaker.Toolbar("F", "btnToolHidden", "TXTMemLName", "Ravi Menon")
        Assert.Contains("Draft saved", objMaker.Html)
        objMaker = objApp.OpenScreen("MAKER", "maker123", "UL_CustomerMaster_Add")
        objMaker.Toolbar("G", "btnGHUHidden", "TXTBrId", "C1B", "TXTCusID", "C1A2")
        Assert.Contains("value=""Ravi Menon""", objMaker.Html)
        objMaker.Toolbar("C", "btnToolHidden")
        Assert.Contains("Record saved and sent for approval", objMaker.Html)

        Dim objChecker As WebSession = objApp.OpenScreen("CHECKER", "checker123", "UL_CustomerMaster_Add")
        objChecker.Toolbar("U", "btnGHUHidden", "TXTBrId", "C1B", "TXTCusID", "C1A2")
        objChecker.Toolbar("R", "btnToolHidden")
        Assert.Contains("Change rejected", objChecker.Html)
        Assert.Equal("R", Stored("OM_CustomerMaster", "C1B|C1A2")("State"))

        objMaker = objApp.OpenScreen("MAKER", "maker123", "UL_CustomerMaster_Add")
        objMaker.Toolbar("N", "btnToolHidden", "TXTBrId", "C1B", "TXTCusID", "C1A1")
        Assert.Contains("Record already exists", objMaker.Html)
    End Sub

    <Fact>
    Public Sub CustomerViewShowsTheLiveCustomerAndLeadsBackToTheMaster()
        Customer("C1V1", "Meera Das")
        Dim objMaker As WebSession = objApp.OpenScreen("MAKER", "maker123", "UL_CustomerMaster_View")
        objMaker.Toolbar("V", "btnToolHidden", "TXTBrId", "C1B", "TXTCusID", "C1V1")
        Assert.Contains("value=""Meera Das""", objMaker.Html)
        objMaker.Toolbar("M", "btnToolHidden")
        Assert.Contains("/UL_CustomerMaster_Add.aspx", objMaker.Url)
    End Sub

    <Fact>
    Public Sub MobileNumberGoesWithTheCustomerForApproval()
        Customer("C1U1", "Kiran Das")
        Dim objMaker As WebSession = objApp.OpenScreen("MAKER", "maker123", "UL_CustomerMob_Upt")
        objMaker.Toolbar("M", "btnToolHidden", "TXTBrId", "C1B", "TXTCusID", "C1U1")
        Assert.Contains("value=""Kiran Das""", objMaker.Html)
        objMaker.PostBack(New Dictionary(Of String, String) From {{"upt", "Update"}, {"TXTMobNo", "9876543210"}})
        Assert.Contains("Record saved and sent for approval", objMaker.Html)

        Dim objChecker As WebSession = objApp.OpenScreen("CHECKER", "checker123", "UL_CustomerMob_Upt")
        objChecker.Toolbar("U", "btnGHUHidden", "TXTBrId", "C1B", "TXTCusID", "C1U1")
        Assert.Matches("value=""9876543210""[^>]*name=""TXTMobNo""", objChecker.Html)
        objChecker.Toolbar("A", "btnToolHidden")
        Assert.Contains("Change approved", objChecker.Html)
        Dim RowRec As DataRow = Stored("OM_CustomerMaster", "C1B|C1U1")
        Assert.Equal("L", RowRec("State"))
        Assert.Contains("<MobNo>9876543210</MobNo>", CStr(RowRec("DataXml")))
        Assert.Contains("<MemLName>Kiran Das</MemLName>", CStr(RowRec("DataXml")))

        objMaker = objApp.OpenScreen("MAKER", "maker123", "UL_CustomerMaster_Add")
        objMaker.Toolbar("M", "btnToolHidden", "TXTBrId", "C1B", "TXTCusID", "C1U1")
        objMaker.Toolbar("C", "btnToolHidden", "TXTMemLName", "Kiran Dass")
        Approve("UL_CustomerMaster_Add", "TXTBrId", "TXTCusID", "C1U1")
        Assert.Contains("<MobNo>9876543210</MobNo>", CStr(Stored("OM_CustomerMaster", "C1B|C1U1")("DataXml")))
    End Sub

    <Fact>
    Public Sub MobileNumberUpdateNeedsANumberAndALiveCustomer()
        Dim objMaker As WebSession = objApp.OpenScreen("MAKER", "maker123", "UL_CustomerMob_Upt")
        objMaker.PostBack(New Dictionary(Of String, String) From {{"upt", "Update"}, {"TXTBrId", "C1B"}, {"TXTCusID", "C1U9"}, {"TXTMobNo", ""}})
        Assert.Contains("Enter the mobile number", objMaker.Html)
        objMaker.PostBack(New Dictionary(Of String, String) From {{"upt", "Update"}, {"TXTBrId", "C1B"}, {"TXTCusID", "C1U9"}, {"TXTMobNo", "9000000001"}})
        Assert.Contains("Record not found", objMaker.Html)
    End Sub

    <Fact>
    Public Sub ConstitutionCodeAndCustomerTypeFillEachOther()
        Dim objMaker As WebSession = objApp.OpenScreen("MAKER", "maker123", "UL_CustomerMaster_Add")
        objMaker.Toolbar("N", "btnToolHidden", "TXTBrId", "C1B", "TXTCusID", "C1K1")
        Field(objMaker, "TXTConstCode", "F")
        Assert.Contains("value=""Firm""", objMaker.Html)
        Assert.Matches("<option selected=""selected"" value=""F"">Firm", objMaker.Html)
        Field(objMaker, "CBOCustomerType", "C")
        Assert.Contains("value=""Company""", objMaker.Html)
        Assert.Contains("value=""C""", Regex.Match(objMaker.Html, "<input[^>]*id=""TXTConstCode""[^>]*>").Value)
        Field(objMaker, "TXTConstCode", "Q")
        Assert.Contains("Constitution code Q not found", objMaker.Html)
    End Sub

    ''' <summary>A refusal that repeats a typed value holding an ampersand is shown on the screen, not the error page.</summary>
    <Fact>
    Public Sub ConstitutionCodeWithAnAmpersandIsRefusedOnTheScreen()
        Dim objMaker As WebSession = objApp.OpenScreen("MAKER", "maker123", "UL_CustomerMaster_Add")
        objMaker.Toolbar("N", "btnToolHidden", "TXTBrId", "D1B", "TXTCusID", "D1K1")
        Field(objMaker, "TXTConstCode", "D&B")
        Assert.Contains("/UL_CustomerMaster_Add.aspx", objMaker.Url)
        Assert.Contains("Constitution code D&amp;B not found", objMaker.Html)
    End Sub

    <Fact>
    Public Sub OtherBankAccountOpensFromTheCustomerChildMenuWithItsKey()
        Customer("C1O1", "Leela Iyer")
        Dim objMaker As WebSession = objApp.OpenScreen("MAKER", "maker123", "UL_Cus_OthBnkAcct_Add")
        objMaker.Toolbar("N", "btnToolHidden", "TXTBrId", "C1B", "TXTCusId", "C1O1")
        objMaker.Toolbar("C", "btnToolHidden", "TXTAcctNo", "5550001", "TXTBnkName", "State Bank", "CBOAcctType", "SB")
        Assert.Contains("Record saved and sent for approval", objMaker.Html)
        Approve("UL_Cus_OthBnkAcct_Add", "TXTBrId", "TXTCusId", "C1O1")

        objMaker = objApp.OpenScreen("MAKER", "maker123", "UL_CustomerMaster_Add")
        objMaker.Toolbar("M", "btnToolHidden", "TXTBrId", "C1B", "TXTCusID", "C1O1")
        ChildPage(objMaker, "UL_Cus_OthBnkAcct_Add")
        Assert.Contains("CHILD=YES", objMaker.Url)
        Assert.Contains("value=""5550001""", objMaker.Html)
        objMaker.Toolbar("C", "btnToolHidden", "TXTBnkName", "State Bank of India")
        Assert.Contains("Record saved and sent for approval", objMaker.Html)
        Assert.Contains("State Bank of India", CStr(Stored("OM_OthBnkAcct", "C1B|C1O1")("DataXml")))
    End Sub

    <Fact>
    Public Sub OtherBankAccountViewOpensFromItsAddPageAndLeadsBack()
        ViewLeadsBack("UL_Cus_OthBnkAcct_Add", "UL_Cus_OthBnkAcct_View", "TXTBrId", "TXTCusId", "C1O2", "TXTAcctNo", "VLBAcctNo")
    End Sub

    <Fact>
    Public Sub DirectorIsAddedAndApproved()
        Director("C1D1", "C1DR1", "Vivek Rao", "500000")
        Assert.Contains("<DirectorID>C1DR1</DirectorID>", CStr(Stored("clsOM_CusDirDet", "C1B|C1D1")("DataXml")))
    End Sub

    <Fact>
    Public Sub DirectorIdAndDirectorCustomerIdAreLookedUp()
        Director("C1D2", "C1DR2", "Nila Shah", "750000")
        Dim objMaker As WebSession = objApp.OpenScreen("MAKER", "maker123", "UL_DirectorDetail_Add")
        objMaker.Toolbar("N", "btnToolHidden", "TXTBrID", "C1B", "TXTCusID", "C1A1")
        Field(objMaker, "TXTDirectorID", "C1DR2")
        Assert.Contains("value=""750000""", objMaker.Html)
        Assert.Matches("<input[^>]*id=""CHKExist""[^>]*checked", objMaker.Html)
        Field(objMaker, "TXTDirectorID", "C1DR9")
        Assert.DoesNotMatch("<input[^>]*id=""CHKExist""[^>]*checked", objMaker.Html)
        Field(objMaker, "TXTDirCustID", "C1D2")
        Assert.Contains("value=""Nila Shah""", objMaker.Html)
        Field(objMaker, "TXTDirCustID", "C1ZZ")
        Assert.Contains("Customer C1ZZ not found", objMaker.Html)
    End Sub

    <Fact>
    Public Sub DirectorGridTakesTheRowsOfItsEntryToTheChecker()
        Customer("C1D4", "Hari Iyer")
        Dim objMaker As WebSession = objApp.OpenScreen("MAKER", "maker123", "UL_DirectorDetail_Add")
        objMaker.Toolbar("N", "btnToolHidden", "TXTBrID", "C1B", "TXTCusID", "C1D4")
        Assert.Matches("<div[^>]*id=""GRDGrdDirDetl""[^>]*data-cols=""DirectorID,DirCustID,DirReln,DirLName,Exist,CurrentWorth,Dateofvalue"" " &
                       "data-ctls=""TXTDirectorID,TXTDirCustID,TXTDirReln,TXTDirLName,CHKExist,TTNCurrentWorth,TTDDateofvalue""", objMaker.Html)
        Assert.Contains("/Includes/TTGrid.js", objMaker.Html)
        objMaker.Toolbar("C", "btnToolHidden", "TXTDirectorID", "C1DR5", "TXTDirLName", "Mira Sen",
                         "GRDGrdDirDetl", "<GRID><ROW><DirectorID>C1DR4</DirectorID><DirLName>Hari Iyer</DirLName></ROW><ROW><DirectorID>C1DR5</DirectorID><DirLName>Mira Sen</DirLName></ROW></GRID>",
                         "GRDGrdDirDetl$GridRecCnt", "2")
        Dim objChecker As WebSession = objApp.OpenScreen("CHECKER", "checker123", "UL_DirectorDetail_Add")
        objChecker.Toolbar("U", "btnGHUHidden", "TXTBrID", "C1B", "TXTCusID", "C1D4")
        Assert.Contains("<td>C1DR4</td><td></td><td></td><td>Hari Iyer</td>", objChecker.Html)
        Assert.Contains("<td>C1DR5</td><td></td><td></td><td>Mira Sen</td>", objChecker.Html)
        Assert.Matches("id=""GRDGrdDirDetl_GridRecCnt"" value=""2""", objChecker.Html)
    End Sub

    <Fact>
    Public Sub DirectorViewOpensFromItsAddPageAndLeadsBack()
        ViewLeadsBack("UL_DirectorDetail_Add", "UL_DirectorDetail_View", "TXTBrID", "TXTCusID", "C1D3", "TXTDirLName", "HDNDirLName")
    End Sub

    <Fact>
    Public Sub AssetIsAddedAndRejected()
        Customer("C1L1", "Arun Pillai")
        Dim objMaker As WebSession = objApp.OpenScreen("MAKER", "maker123", "UL_AssetsLiablities_Add")
        objMaker.Toolbar("N", "btnToolHidden", "TXTBrID", "C1B", "TXTCusID", "C1L1")
        objMaker.Toolbar("C", "btnToolHidden", "CBOTypes", "A", "CBOAssetType", "LB", "TXTAssetID", "C1AS1", "TTNAssetVal", "2500000")
        Assert.Contains("Record saved and sent for approval", objMaker.Html)
        Dim objChecker As WebSession = objApp.OpenScreen("CHECKER", "checker123", "UL_AssetsLiablities_Add")
        objChecker.Toolbar("U", "btnGHUHidden", "TXTBrID", "C1B", "TXTCusID", "C1L1")
        Assert.Contains("value=""C1AS1""", objChecker.Html)
        objChecker.Toolbar("R", "btnToolHidden")
        Assert.Contains("Change rejected", objChecker.Html)
        Assert.Equal("R", Stored("OM_AssetsLiab", "C1B|C1L1")("State"))
    End Sub

    <Fact>
    Public Sub AssetsViewOpensFromItsAddPageAndLeadsBack()
        ViewLeadsBack("UL_AssetsLiablities_Add", "UL_AssetsLiablities_View", "TXTBrID", "TXTCusID", "C1L2", "TXTAssetID", "VLBAssetID")
    End Sub

    <Fact>
    Public Sub AssetConfirmWithoutSignInLeadsToSignIn()
        Dim objSession As WebSession = objApp.NewSession()
        objSession.Get("/UL_AssetsLiablities_Add.aspx?ACR=ALW_NEW&MID=CU109&SCR=CUSAST&MPT=Customers/CustomerMaster/AssetsLiabilities")
        objSession.Toolbar("C", "btnToolHidden", "TXTBrID", "C1B", "TXTCusID", "GL1", "TXTAssetID", "GAS1")
        Assert.DoesNotContain("/Includes/TTErrPage.aspx", objSession.Url)
        Assert.Contains("FnLinkUp('/UI_login.aspx')", objSession.Html)
    End Sub

    <Fact>
    Public Sub ReconciliationListsTheBranchCustomersAndSavesTheirFlags()
        Customer("C1R1", "Usha Menon")
        Dim objMaker As WebSession = objApp.OpenScreen("MAKER", "maker123", "UL_CDSCRecon")
        objMaker.PostBack(New Dictionary(Of String, String) From {{"upt", "Update"}, {"TXTBrId", "C1B"}})
        Assert.Contains("Usha Menon", objMaker.Html)
        objMaker.PostBack(New Dictionary(Of String, String) From {{"save", "Save"}})
        Assert.Contains("Reconciliation saved", objMaker.Html)
        Dim RowRec As DataRow = Stored("OM_CDSCRecon", "C1B")
        Assert.Equal("L", RowRec("State"))
        Assert.Contains("<CusID>C1R1</CusID>", CStr(RowRec("DataXml")))
    End Sub

    <Fact>
    Public Sub ReconciliationFlagsChangeOnlyInTheNamedBranches()
        Customer("C1R2", "Gopal Nair")
        objApp.Query("INSERT INTO USR_MST VALUES ('C1REC', 'rec123', 'Reconciler', 'MKR', '135', 'Branch 135', 'WELNONO Bank', 'WELNONO', '14/12/2026', 'INR', 'EN', 'Back office')")
        Dim objMaker As WebSession = objApp.OpenScreen("MAKER", "maker123", "UL_CDSCRecon")
        objMaker.PostBack(New Dictionary(Of String, String) From {{"upt", "Update"}, {"TXTBrId", "C1B"}})
        Assert.Matches("<select[^>]*ddlcdsc[^>]*disabled=""disabled""", objMaker.Html)

        Dim objRecon As WebSession = objApp.OpenScreen("C1REC", "rec123", "UL_CDSCRecon")
        objRecon.PostBack(New Dictionary(Of String, String) From {{"upt", "Update"}, {"TXTBrId", "C1B"}})
        Assert.DoesNotMatch("<select[^>]*ddlcdsc[^>]*disabled", objRecon.Html)
        Dim StrRow As String = Regex.Match(objRecon.Html, "C1R2</td>.*?<select name=""([^""]+)""", RegexOptions.Singleline).Groups(1).Value
        objRecon.PostBack(New Dictionary(Of String, String) From {{"save", "Save"}, {StrRow, "Y"}})
        Assert.Contains("Reconciliation saved", objRecon.Html)
        Assert.Contains("<CusID>C1R2</CusID>" & vbLf & "    <MemLName>Gopal Nair</MemLName>" & vbLf & "    <CDSC>Y</CDSC>", CStr(Stored("OM_CDSCRecon", "C1B")("DataXml")).Replace(vbCr, ""))
    End Sub

    <Fact>
    Public Sub ImageWindowShowsTheCustomersOwnImages()
        Dim objWindow As WebSession = CustomerImages("C1I1")
        objWindow.Attach = Tuple.Create("FILImage", "face.png", Convert.FromBase64String("iVBORw0KGgoAAAANSUhEUgAAAAEAAAABCAYAAAAfFcSJAAAADUlEQVR42mP8z8BQDwAEhQGAhKmMIQAAAABJRU5ErkJggg=="))
        objWindow.PostBack(New Dictionary(Of String, String) From {{"btnUpload", "Upload"}})
        Assert.Contains("<img alt=""face.png""", CustomerImages("C1I1").Html)
        Assert.DoesNotContain("face.png", CustomerImages("C1I2").Html)
    End Sub

    ''' <summary>The image window the customer master's Image button opens for the customer typed.</summary>
    Private Function CustomerImages(StrCusID As String) As WebSession
        Dim objMaker As WebSession = objApp.OpenScreen("MAKER", "maker123", "UL_CustomerMaster_Add")
        objMaker.Toolbar("N", "btnToolHidden", "TXTBrId", "C1B", "TXTCusID", StrCusID)
        Field(objMaker, "IMGImage", "Image")
        Assert.Contains("window.open(""/Includes/UL_Image.aspx""", objMaker.Html)
        objMaker.Get("/Includes/UL_Image.aspx")
        Return objMaker
    End Function

    ''' <summary>A customer of branch C1B added by the maker and approved by the checker.</summary>
    Private Sub Customer(StrCusID As String, StrName As String)
        Dim objMaker As WebSession = objApp.OpenScreen("MAKER", "maker123", "UL_CustomerMaster_Add")
        objMaker.Toolbar("N", "btnToolHidden", "TXTBrId", "C1B", "TXTCusID", StrCusID)
        objMaker.Toolbar("C", "btnToolHidden", "TXTMemLName", StrName, "CBOCustomerType", "I")
        Approve("UL_CustomerMaster_Add", "TXTBrId", "TXTCusID", StrCusID)
    End Sub

    ''' <summary>A customer with a director, added by the maker and approved by the checker.</summary>
    Private Sub Director(StrCusID As String, StrDirectorID As String, StrName As String, StrWorth As String)
        Customer(StrCusID, StrName)
        Dim objMaker As WebSession = objApp.OpenScreen("MAKER", "maker123", "UL_DirectorDetail_Add")
        objMaker.Toolbar("N", "btnToolHidden", "TXTBrID", "C1B", "TXTCusID", StrCusID)
        objMaker.Toolbar("C", "btnToolHidden", "TXTDirectorID", StrDirectorID, "TXTDirLName", StrName, "TTNCurrentWorth", StrWorth)
        Assert.Contains("Record saved and sent for approval", objMaker.Html)
        Approve("UL_DirectorDetail_Add", "TXTBrID", "TXTCusID", StrCusID)
    End Sub

    Private Sub Approve(StrPage As String, StrBrField As String, StrCusField As String, StrCusID As String)
        Dim objChecker As WebSession = objApp.OpenScreen("CHECKER", "checker123", StrPage)
        objChecker.Toolbar("U", "btnGHUHidden", StrBrField, "C1B", StrCusField, StrCusID)
        objChecker.Toolbar("A", "btnToolHidden")
        Assert.Contains("Change approved", objChecker.Html)
    End Sub

    ''' <summary>The child screen's item of the page's child menu, as its link and the window it opens.</summary>
    Private Sub ChildPage(objSession As WebSession, StrPage As String)
        Dim StrItem As String = Regex.Match(objSession.Html, "HDNCommon'\)\.value='(/" & StrPage & "\.aspx[^']*)'").Groups(1).Value
        objSession.PostBack(New Dictionary(Of String, String) From {{"__EVENTTARGET", "btnChildMnu"}, {"HDNCommon", WebUtility.HtmlDecode(StrItem)}})
        objSession.Get(Regex.Match(objSession.Html, "FnOpenWindow\('([^']*)'").Groups(1).Value.Replace("\/", "/"))
    End Sub

    ''' <summary>A field that posts back when it changes.</summary>
    Private Sub Field(objSession As WebSession, StrField As String, StrValue As String)
        objSession.PostBack(New Dictionary(Of String, String) From {{"__EVENTTARGET", StrField}, {"__EVENTARGUMENT", ""}, {StrField, StrValue}})
    End Sub

    ''' <summary>A record added and approved on the Add page is shown by its V on the View page, whose N leads back.</summary>
    Private Sub ViewLeadsBack(StrAdd As String, StrView As String, StrBrField As String, StrCusField As String, StrCusID As String, StrField As String, StrViewField As String)
        Customer(StrCusID, "Customer " & StrCusID)
        Dim objMaker As WebSession = objApp.OpenScreen("MAKER", "maker123", StrAdd)
        objMaker.Toolbar("N", "btnToolHidden", StrBrField, "C1B", StrCusField, StrCusID)
        objMaker.Toolbar("C", "btnToolHidden", StrField, "C1X" & StrCusID)
        Approve(StrAdd, StrBrField, StrCusField, StrCusID)
        objMaker = objApp.OpenScreen("MAKER", "maker123", StrAdd)
        objMaker.Toolbar("V", "btnToolHidden", StrBrField, "C1B", StrCusField, StrCusID)
        Assert.Contains("/" & StrView & ".aspx", objMaker.Url)
        Assert.Contains("value=""C1X" & StrCusID & """", Regex.Match(objMaker.Html, "<input[^>]*id=""" & StrViewField & """[^>]*>").Value)
        objMaker.Toolbar("N", "btnToolHidden")
        Assert.Contains("/" & StrAdd & ".aspx", objMaker.Url)
    End Sub

    Private Function Stored(StrFamily As String, StrKey As String) As DataRow
        Return objApp.Query("SELECT State, PendOp, DataXml FROM OM_REC WHERE Family = @p0 AND RecKey = @p1 ORDER BY RecId DESC", StrFamily, StrKey).Rows(0)
    End Function

End Class
