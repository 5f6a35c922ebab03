''' <summary>
''' The upload and enquiry screens as a user works them: the maker keeps a record of a purpose (and, where the
''' screen keys on it, of the workbook chosen in the upload box) from the toolbar, the checker approves or rejects
''' it; the upload button saves the workbook, and Upload (or Upload then Generate) stores its sheet.
''' </summary>
<Collection("app")>
Public Class UploadScreenTests

    Private ReadOnly objApp As AppFixture

    Public Sub New(app As AppFixture)
        objApp = app
    End Sub

    <Fact>
    Public Sub AccountEnquiryIsAddedAndApproved()
        Dim objMaker As WebSession = objApp.OpenScreen("MAKER", "maker123", "UL_AcctEnq_Add")
        objMaker.Toolbar("N", "btnToolHidden", "CBOPurpose", "BAL")
        objMaker.Toolbar("C", "btnToolHidden", "TXTAccountId", "U8ACC1")
        Assert.Contains("Record saved and sent for approval", objMaker.Html)
        Assert.Equal("U", Stored("OM_AcctEnq", "BAL")("State"))

        Dim objChecker As WebSession = objApp.OpenScreen("CHECKER", "checker123", "UL_AcctEnq_Add")
        objChecker.Toolbar("U", "btnGHUHidden", "CBOPurpose", "BAL")
        Assert.Contains("value=""U8ACC1""", objChecker.Html)
        objChecker.Toolbar("A", "btnToolHidden")
        Assert.Contains("Change approved", objChecker.Html)
        Assert.Equal("L", Stored("OM_AcctEnq", "BAL")("State"))

        ' Print goes through the middle tier and opens the report window.
        objChecker.Toolbar("P", "btnToolHidden")
        Assert.Contains("window.open('','OpenReport'", objChecker.Html)
    End Sub

    <Fact>
    Public Sub EnquiryDraftIsTakenUpConfirmedAndRejected()
        Dim objMaker As WebSession = objApp.OpenScreen("MAKER", "maker123", "UL_Enquire")
        objMaker.Toolbar("N", "btnToolHidden", "CBOPurpose", "STM")
        objMaker.Toolbar("F", "btnToolHidden", "TXTAccountId", "U8ACC2")
        Assert.Contains("Draft saved", objMaker.Html)

        objMaker = objApp.OpenScreen("MAKER", "maker123", "UL_Enquire")
        objMaker.Toolbar("G", "btnGHUHidden", "CBOPurpose", "STM")
        Assert.Contains("value=""U8ACC2""", objMaker.Html)
        objMaker.Toolbar("C", "btnToolHidden")
        Assert.Contains("Record saved and sent for approval", objMaker.Html)

        Assert.Contains("Change rejected", Authorise("UL_Enquire", "STM", "R").Html)
        Assert.Equal("R", Stored("OM_Enquire", "STM")("State"))
    End Sub

    <Fact>
    Public Sub BankStatementChangeIsApprovedAndTheFormerVersionKeptAsHistory()
        Dim objMaker As WebSession = OpenWithWorkbook("UL_BRSBRIDFETCH_CCC", "u8brs.xlsx")
        objMaker.Toolbar("N", "btnToolHidden", "CBOPurpose", "BRS")
        objMaker.Toolbar("C", "btnToolHidden", "DCBOPurpose", "U8 March")
        Authorise("UL_BRSBRIDFETCH_CCC", "BRS", "A", "u8brs.xlsx")
        objMaker = OpenWithWorkbook("UL_BRSBRIDFETCH_CCC", "u8brs.xlsx")
        objMaker.Toolbar("M", "btnToolHidden", "CBOPurpose", "BRS")
        objMaker.Toolbar("C", "btnToolHidden", "DCBOPurpose", "U8 April")
        Assert.Contains("Change approved", Authorise("UL_BRSBRIDFETCH_CCC", "BRS", "A", "u8brs.xlsx").Html)

        objMaker = OpenWithWorkbook("UL_BRSBRIDFETCH_CCC", "u8brs.xlsx")
        objMaker.Toolbar("H", "btnGHUHidden", "CBOPurpose", "BRS")
        Assert.Contains("value=""U8 March""", objMaker.Html)
        Assert.Contains("<DPurpose>U8 April</DPurpose>", CStr(Stored("OM_BRSBRIDFETCH_CCC", "u8brs.xlsx|BRS")("DataXml")))
    End Sub

    <Fact>
    Public Sub BulkRegistrationIsDeletedOnceTheCheckerApproves()
        Dim objMaker As WebSession = OpenWithWorkbook("UL_Cersai_Bulk", "u8cer.xlsx")
        objMaker.Toolbar("N", "btnToolHidden", "CBOPurpose", "REG")
        objMaker.Toolbar("C", "btnToolHidden")
        Authorise("UL_Cersai_Bulk", "REG", "A", "u8cer.xlsx")

        objMaker = OpenWithWorkbook("UL_Cersai_Bulk", "u8cer.xlsx")
        objMaker.Toolbar("D", "btnToolHidden", "CBOPurpose", "REG")
        Assert.Contains("Delete sent for approval", objMaker.Html)
        Authorise("UL_Cersai_Bulk", "REG", "A", "u8cer.xlsx")
        Assert.Equal(0, objApp.Query("SELECT * FROM OM_REC WHERE Family = 'OM_Cersai_Bulk' AND RecKey = 'u8cer.xlsx|REG' AND State = 'L'").Rows.Count)
    End Sub

    <Fact>
    Public Sub CollectionIsViewedOnItsOwnScreenAndAnActionFromThereLeadsBack()
        Dim objMaker As WebSession = OpenWithWorkbook("UL_Collection_Add", "u8col.xlsx")
        objMaker.Toolbar("N", "btnToolHidden", "CBOPurpose", "MON")
        objMaker.Toolbar("C", "btnToolHidden", "DCBOPurpose", "U8 monthly")
        Authorise("UL_Collection_Add", "MON", "A", "u8col.xlsx")

        objMaker = OpenWithWorkbook("UL_Collection_Add", "u8col.xlsx")
        objMaker.Toolbar("V", "btnToolHidden", "CBOPurpose", "MON")
        Assert.Contains("/UL_Collection_Add.aspx?", objMaker.Url)
        Assert.Contains("value=""U8 monthly""", objMaker.Html)
        Assert.Contains("disabled", Regex.Match(objMaker.Html, "<select name=""CBOPurpose""[^>]*>").Value)
        objMaker.Toolbar("M", "btnToolHidden")
        Assert.Contains("/UL_Collection_Add.aspx?", objMaker.Url)
        Assert.DoesNotContain("disabled", Regex.Match(objMaker.Html, "<select name=""CBOPurpose""[^>]*>").Value)
    End Sub

    <Fact>
    Public Sub EcsAdvanceIsAddedOnceAndTheUploadRefusesAFileThatIsNoWorkbook()
        Dim objMaker As WebSession = OpenWithWorkbook("UL_ECSAdv_Add", "u8ecs.xlsx")
        objMaker.Toolbar("N", "btnToolHidden", "CBOPurpose", "DR")
        objMaker.Toolbar("C", "btnToolHidden")
        Authorise("UL_ECSAdv_Add", "DR", "A", "u8ecs.xlsx")
        Assert.Equal("L", Stored("OM_ECSAdv", "u8ecs.xlsx|DR")("State"))

        objMaker = OpenWithWorkbook("UL_ECSAdv_Add", "u8ecs.xlsx")
        objMaker.Toolbar("N", "btnToolHidden", "CBOPurpose", "DR")
        Assert.Contains("Record already exists", objMaker.Html)
        objMaker.Attach = Tuple.Create("Fil_ECS1", "u8ecs.txt", New Byte() {65})
        objMaker.PostBack(New Dictionary(Of String, String) From {{"CBOPurpose", "DR"}, {"__EVENTTARGET", "BTNBtnSubmit"}})
        Assert.Contains("alert('Excel is not in Correct Format')", objMaker.Html)

        ' A sheet lacking a column the page selects: the page's own message, nothing stored.
        objMaker.Attach = Tuple.Create("Fil_ECS1", "u8ecs2.xlsx", UploadRuleTests.FnWorkbook({"Consumercode", "Branch", "CustomerName"}, {"U8C1", "001", "Ravi"}))
        objMaker.PostBack(New Dictionary(Of String, String) From {{"CBOPurpose", "DR"}, {"__EVENTTARGET", "BTNBtnSubmit"}})
        Assert.Contains("alert('Excel is not in Correct Format')", objMaker.Html)
        Assert.Equal(0, objApp.Query("SELECT * FROM OM_UPLOAD WHERE FileName = 'u8ecs2.xlsx'").Rows.Count)
    End Sub

    <Fact>
    Public Sub CollectionUploadStoresTheSheetAndStreamsTheExport()
        Dim objMaker As WebSession = objApp.OpenScreen("MAKER", "maker123", "UL_Collection_Add")
        objMaker.Attach = Tuple.Create("Fil_ECS1", "u8exp.xlsx", UploadRuleTests.FnWorkbook({"AcctID", "FromDt", "ToDt"}, {"U8K1", "01/01/2026", "31/01/2026"}, {"U8K2", "01/02/2026", "28/02/2026"}))
        ' As a browser does, ask for the site icon as well: its "not found" must not let the page follow the file.
        For IntI As Integer = 1 To 10
            objApp.NewSession().Get("/favicon.ico")
        Next
        objMaker.PostBack(New Dictionary(Of String, String) From {{"CBOPurpose", "MON"}, {"__EVENTTARGET", "BTNBtnSubmit"}})
        ' The response is the file alone: Response.End stops the page before it renders.
        Assert.Equal("AcctID,FromDt,ToDt,Status," & vbCrLf & "U8K1,01/01/2026,31/01/2026,Loaded," & vbCrLf & "U8K2,01/02/2026,28/02/2026,Loaded," & vbCrLf, objMaker.Html)
        Assert.Equal(2, objApp.Query("SELECT * FROM OM_UPLOAD WHERE FileName = 'u8exp.xlsx' AND Status = 'Loaded'").Rows.Count)
    End Sub

    <Fact>
    Public Sub BulkRegistrationUploadStoresTheSheetAndAppliesIt()
        Dim objMaker As WebSession = objApp.OpenScreen("MAKER", "maker123", "UL_Cersai_Bulk")
        objMaker.Attach = Tuple.Create("Fil_ECS1", "u8app.xlsx", UploadRuleTests.FnWorkbook({"AcctID", "SecID", "PropID"}, {"U8A1", "S1", "P1"}, {"U8A2", "S2", "P2"}))
        objMaker.PostBack(New Dictionary(Of String, String) From {{"CBOPurpose", "REG"}, {"__EVENTTARGET", "BTNBtnSubmit"}})
        Assert.Contains("The file has been uploaded.", objMaker.Html)
        Assert.Equal({"Processed", "Processed"}, objApp.Query("SELECT Status FROM OM_UPLOAD WHERE FileName = 'u8app.xlsx'").Rows.Cast(Of DataRow).Select(Function(r) CStr(r("Status"))))
    End Sub

    <Fact>
    Public Sub BulkRegistrationUploadTakesAWorkbookWhoseExtensionIsInUpperCase()
        Dim objMaker As WebSession = objApp.OpenScreen("MAKER", "maker123", "UL_Cersai_Bulk")
        objMaker.Attach = Tuple.Create("Fil_ECS1", "E1APP.XLSX", UploadRuleTests.FnWorkbook({"AcctID", "SecID", "PropID"}, {"E1A1", "S1", "P1"}, {"E1A2", "S2", "P2"}))
        objMaker.PostBack(New Dictionary(Of String, String) From {{"CBOPurpose", "REG"}, {"__EVENTTARGET", "BTNBtnSubmit"}})
        Assert.Contains("The file has been uploaded.", objMaker.Html)
        Assert.Equal({"Processed", "Processed"}, objApp.Query("SELECT Status FROM OM_UPLOAD WHERE FileName = 'E1APP.XLSX'").Rows.Cast(Of DataRow).Select(Function(r) CStr(r("Status"))))
    End Sub

    <Fact>
    Public Sub UmrnDifferenceIsApprovedAndTheUploadAsksForThePurpose()
        Dim objMaker As WebSession = OpenWithWorkbook("UL_Nach_umnrno", "u8umr.xlsx")
        objMaker.Toolbar("N", "btnToolHidden", "CBOPurpose", "CAN")
        objMaker.Toolbar("C", "btnToolHidden")
        Assert.Contains("Change approved", Authorise("UL_Nach_umnrno", "CAN", "A", "u8umr.xlsx").Html)
        Assert.Equal("CHECKER", Stored("OM_Nach_umnrno", "u8umr.xlsx|CAN")("Checker"))

        objMaker = OpenWithWorkbook("UL_Nach_umnrno", "u8umr.xlsx")
        objMaker.PostBack(New Dictionary(Of String, String) From {{"__EVENTTARGET", "BTNBtnSubmit"}})
        Assert.Contains("alert('Enter Valid purpose')", objMaker.Html)
    End Sub

    ''' <summary>The upload button of the account enquiry screens saves the workbook under ExcelSavePath and keeps
    ''' its path for Generate, which stores the sheet's rows; it asks for the purpose first and takes .xls and .xlsx files only.</summary>
    <Fact>
    Public Sub AccountEnquiryUploadSavesTheWorkbookAndGenerateStoresItsRows()
        Dim objMaker As WebSession = objApp.OpenScreen("MAKER", "maker123", "UL_AcctEnq_Add")
        objMaker.Attach = Tuple.Create("Fil_ECS1", "u8enq.xlsx", UploadRuleTests.FnWorkbook({"AcctID", "FromDt", "ToDt"}, {"U8ACC1", "01/01/2026", "31/01/2026"}, {"U8ACC2", "01/02/2026", "28/02/2026"}))
        objMaker.PostBack(New Dictionary(Of String, String) From {{"__EVENTTARGET", "BTNBtnSubmit"}})
        Assert.Contains("alert('Enter Valid purpose')", objMaker.Html)
        objMaker.PostBack(New Dictionary(Of String, String) From {{"CBOPurpose", "INT"}, {"__EVENTTARGET", "BTNBtnSubmit"}})
        Dim StrSaved As String = WebUtility.HtmlDecode(Regex.Match(objMaker.Html, "value=""([^""]*)"" name=""DCBOPurpose""").Groups(1).Value)
        Assert.EndsWith(Path.Combine("App_Data", "Excel"), Path.GetDirectoryName(StrSaved))
        Assert.Equal(".xlsx", Path.GetExtension(StrSaved))
        Assert.True(File.Exists(StrSaved))

        objMaker.Attach = Tuple.Create("Fil_ECS1", "u8enq.csv", New Byte() {65})
        objMaker.PostBack(New Dictionary(Of String, String) From {{"CBOPurpose", "INT"}, {"__EVENTTARGET", "BTNBtnSubmit"}})
        Assert.Contains("alert('Excel is not in Correct Format')", objMaker.Html)
        Assert.Empty(Directory.GetFiles(Path.GetDirectoryName(StrSaved), "*.csv"))

        objMaker.PostBack(New Dictionary(Of String, String) From {{"CBOPurpose", "INT"}, {"TTDValuedt$TEXT", "15/01/2026"}, {"__EVENTTARGET", "BTNBtnGen"}})
        Assert.Contains("The file has been uploaded.", objMaker.Html)
        Assert.Equal(2, objApp.Query("SELECT * FROM OM_UPLOAD WHERE Family = 'DAL_AcctEnq' AND FileName = 'u8enq.xlsx'").Rows.Count)
        Assert.False(File.Exists(StrSaved))
    End Sub

    ''' <summary>Two users upload a workbook of the same name before either generates: each one's Generate stores
    ''' the rows of the workbook that user uploaded.</summary>
    <Fact>
    Public Sub AccountEnquiryUploadsOfOneFileNameByTwoUsersKeepEachUsersRows()
        Dim objMaker As WebSession = objApp.OpenScreen("MAKER", "maker123", "UL_AcctEnq_Add")
        objMaker.Attach = Tuple.Create("Fil_ECS1", "a1same.xlsx", UploadRuleTests.FnWorkbook({"AcctID", "FromDt", "ToDt"}, {"A1ACC1", "01/01/2026", "31/01/2026"}))
        objMaker.PostBack(New Dictionary(Of String, String) From {{"CBOPurpose", "INT"}, {"__EVENTTARGET", "BTNBtnSubmit"}})
        Dim objChecker As WebSession = objApp.OpenScreen("CHECKER", "checker123", "UL_AcctEnq_Add")
        objChecker.Attach = Tuple.Create("Fil_ECS1", "a1same.xlsx", UploadRuleTests.FnWorkbook({"AcctID", "FromDt", "ToDt"}, {"A1ACC2", "01/02/2026", "28/02/2026"}))
        objChecker.PostBack(New Dictionary(Of String, String) From {{"CBOPurpose", "INT"}, {"__EVENTTARGET", "BTNBtnSubmit"}})

        For Each objUser In {Tuple.Create(objMaker, "MAKER", "A1ACC1"), Tuple.Create(objChecker, "CHECKER", "A1ACC2")}
            objUser.Item1.PostBack(New Dictionary(Of String, String) From {{"CBOPurpose", "INT"}, {"TTDValuedt$TEXT", "15/01/2026"}, {"__EVENTTARGET", "BTNBtnGen"}})
            Assert.Contains("The file has been uploaded.", objUser.Item1.Html)
            Dim TblRows As DataTable = objApp.Query("SELECT RowXml FROM OM_UPLOAD WHERE FileName = 'a1same.xlsx' AND UsrId = @p0", objUser.Item2)
            Assert.Equal(1, TblRows.Rows.Count)
            Assert.Contains("<AcctID>" & objUser.Item3 & "</AcctID>", CStr(TblRows.Rows(0)("RowXml")))
        Next
    End Sub

    ''' <summary>Opens the screen with a workbook chosen in its upload box, which these screens key their records on.</summary>
    Private Function OpenWithWorkbook(StrPage As String, StrFile As String, Optional StrUsr As String = "MAKER", Optional StrPwd As String = "maker123") As WebSession
        Dim objSession As WebSession = objApp.OpenScreen(StrUsr, StrPwd, StrPage)
        objSession.Attach = Tuple.Create("Fil_ECS1", StrFile, UploadRuleTests.FnWorkbook({"AcctID"}, {"U8ACC9"}))
        Return objSession
    End Function

    ''' <summary>The checker fetches the pending change of the purpose (and workbook) and approves (A) or rejects (R) it.</summary>
    Private Function Authorise(StrPage As String, StrPurpose As String, StrAction As String, Optional StrFile As String = Nothing) As WebSession
        Dim objChecker As WebSession
        If StrFile Is Nothing Then
            objChecker = objApp.OpenScreen("CHECKER", "checker123", StrPage)
        Else
            objChecker = OpenWithWorkbook(StrPage, StrFile, "CHECKER", "checker123")
        End If
        objChecker.Toolbar("U", "btnGHUHidden", "CBOPurpose", StrPurpose)
        objChecker.Toolbar(StrAction, "btnToolHidden")
        Return objChecker
    End Function

    Private Function Stored(StrFamily As String, StrKey As String) As DataRow
        Return objApp.Query("SELECT State, Checker, DataXml FROM OM_REC WHERE Family = @p0 AND RecKey = @p1 ORDER BY RecId DESC", StrFamily, StrKey).Rows(0)
    End Function

End Class

''' <summary>
''' The rows of an uploaded workbook, as the upload pages hand them on once they have read the sheet: the
''' screen's DAL class stores them, the export gives them back with their
''' status, and the bulk registration screen applies them.
''' </summary>
<Collection("database")>
Public Class UploadRuleTests

    Private ReadOnly objXmlMsg As New WELNONOFRW.FRW.TTXMLMessage.clsXMLMessage

    Public Sub New()
        Environment.SetEnvironmentVariable("WELNONO_DB", Path.Combine(Path.GetTempPath(), "upload-" & Guid.NewGuid().ToString("N") & ".db"))
    End Sub

    <Fact>
    Public Sub ASheetIsStoredOnlyWhenEveryRowFillsTheRequiredColumns()
        Dim StrComplete As String = FnSave({"AcctID", "FromDt", "ToDt"}, {"U8A1", "01/01/2026", "31/01/2026"}, {"U8A2", "01/02/2026", "28/02/2026"})
        Dim StrResult() As String = New WELNONO.DAL_CustInfo.DAL_Collection().FnInsertData(FnRequest(""), StrComplete, "-1", "u8ok.xlsx")
        Assert.Equal("-1", StrResult(0))
        Dim TblRows As DataTable = FnQuery("SELECT RowXml, Status FROM OM_UPLOAD WHERE BatchId = @p0 ORDER BY RowNo", StrResult(1))
        Assert.Equal(2, TblRows.Rows.Count)
        Assert.Contains("<AcctID>U8A2</AcctID>", CStr(TblRows.Rows(1)("RowXml")))
        Assert.Equal("Loaded", TblRows.Rows(1)("Status"))

        Dim StrGap As String = FnSave({"AcctID", "FromDt", "ToDt"}, {"U8A3", "01/01/2026", "31/01/2026"}, {"U8A4", "", "28/02/2026"})
        StrResult = New WELNONO.DAL_CustInfo.DAL_Collection().FnInsertData(FnRequest(""), StrGap, "-1", "u8gap.xlsx")
        Assert.Equal({"0", "Row 2: FromDt is empty"}, StrResult.Take(2))
        Dim StrNoColumn As String = FnSave({"Consumercode", "Branch", "CustomerName"}, {"U8C1", "001", "Ravi"})
        Assert.Equal("The sheet has no column Amount", New WELNONO.DAL_CustInfo.DAL_ECSAvd().FnInsertData(FnRequest(""), StrNoColumn, "-1", "u8col.xlsx")(1))
        Assert.Equal(0, FnQuery("SELECT * FROM OM_UPLOAD WHERE FileName <> 'u8ok.xlsx'").Rows.Count)

        ' Given a cycle id, which names no file, the workbook is the one its request names.
        StrResult = New WELNONO.DAL_CustInfo.DAL_Enquire().FnInsertData(FnRequest(StrComplete), "BAL", "-1", "u8enq.xlsx")
        Assert.Equal("-1", StrResult(0))
        Assert.Equal("0", New WELNONO.DAL_CustInfo.DAL_Enquire().FnInsertData(FnRequest(""), "BAL", "-1", "u8enq.xlsx")(0))
    End Sub

    <Fact>
    Public Sub TheExportGivesTheNewestBatchOfTheFileWithItsStatusAndTheBulkRegistrationAppliesIt()
        Dim objOMan As New WELNONO.OM_CustInfo.OM_Cersai_Bulk
        Dim TblRows As DataTable = FnExport(objOMan, "u8cer.xlsx")
        Assert.Equal(0, TblRows.Rows.Count)
        Assert.True(TblRows.Columns.Contains("Status"))

        Dim objDal As New WELNONO.DAL_CustInfo.DAL_Cersai_Bulk
        objDal.FnInsertData(FnRequest(""), FnSave({"AcctID", "SecID", "PropID"}, {"U8A1", "S1", "P1"}), "-1", "u8cer.xlsx")
        objDal.FnInsertData(FnRequest(""), FnSave({"AcctID", "SecID", "PropID"}, {"U8A5", "S5", "P5"}, {"U8A6", "S6", "P6"}), "-1", "u8cer.xlsx")
        TblRows = FnExport(objOMan, "u8cer.xlsx")
        Assert.Equal({"U8A5", "U8A6"}, TblRows.Rows.Cast(Of DataRow).Select(Function(r) CStr(r("AcctID"))))
        Assert.Equal("Loaded", TblRows.Rows(0)("Status"))

        Assert.Equal("-1", objOMan.FnCallUpdateEvent(FnRequest(""), "BTNBtnGen", "ServerClick", "u8cer.xlsx", False)(0))
        Assert.Equal({"Processed", "Processed"}, FnExport(objOMan, "u8cer.xlsx").Rows.Cast(Of DataRow).Select(Function(r) CStr(r("Status"))))
        Assert.Equal(1, FnQuery("SELECT * FROM OM_UPLOAD WHERE Status = 'Loaded'").Rows.Count)
        Assert.Equal("0", objOMan.FnCallUpdateEvent(FnRequest(""), "BTNBtnGen", "ServerClick", "u8none.xlsx", False)(0))
    End Sub

    ''' <summary>The table the page streams as CSV: Tables(0) of the export's second element.</summary>
    Private Function FnExport(objOMan As WELNONO.OM_CustInfo.OM_Cersai_Bulk, StrFile As String) As DataTable
        Dim StrResult() As String = objOMan.FnCallFrmUIEvent(FnRequest(""), "BTNBtnGen", "ServerClick", StrFile, False)
        Return New WELNONOFRW.FRW.TTDeveloper.StrManip().FnXMLToDS(StrResult(1), "").Tables(0)
    End Function

    ''' <summary>The request of an upload page: the user and the SAM_tECSAdv row with the saved path in DPurpose.</summary>
    Private Function FnRequest(StrSavedPath As String) As String
        Dim ColnUsr As New Collection
        ColnUsr.Add("MAKER", "INNERTEXT")
        ColnUsr.Add("evUsrId", "NAME")
        Dim dsFlds As New DataSet("DETAIL")
        dsFlds.Tables.Add("SAM_tECSAdv").Columns.Add("DPurpose")
        dsFlds.Tables("SAM_tECSAdv").Columns.Add("Purpose")
        dsFlds.Tables("SAM_tECSAdv").Rows.Add(StrSavedPath, "BAL")
        Return objXmlMsg.FuncSetXMLString({ColnUsr}, dsFlds, "<ERRMSG></ERRMSG>")
    End Function

    Private Shared Function FnSave(ParamArray StrRows()() As String) As String
        Dim StrPath As String = Path.Combine(Path.GetTempPath(), "u8-" & Guid.NewGuid().ToString("N") & ".xlsx")
        File.WriteAllBytes(StrPath, FnWorkbook(StrRows))
        Return StrPath
    End Function

    Private Shared Function FnQuery(StrSql As String, ParamArray Args() As Object) As DataTable
        Return WELNONO.OMCore.OMDatabase.FnQuery(StrSql, Args)
    End Function

    ''' <summary>A workbook of one sheet (Sheet1) holding the rows as text cells; an empty text leaves its cell out.</summary>
    Public Shared Function FnWorkbook(ParamArray StrRows()() As String) As Byte()
        Dim StrSheet As New StringBuilder("<worksheet xmlns=""http://schemas.openxmlformats.org/spreadsheetml/2006/main""><sheetData>")
        For IntRow As Integer = 0 To StrRows.Length - 1
            StrSheet.Append("<row r=""" & (IntRow + 1) & """>")
            For IntCol As Integer = 0 To StrRows(IntRow).Length - 1
                If StrRows(IntRow)(IntCol) <> "" Then StrSheet.Append("<c r=""" & ChrW(65 + IntCol) & (IntRow + 1) & """ t=""inlineStr""><is><t>" & System.Security.SecurityElement.Escape(StrRows(IntRow)(IntCol)) & "</t></is></c>")
            Next
            StrSheet.Append("</row>")
        Next
        StrSheet.Append("</sheetData></worksheet>")
        Const Rels As String = "http://schemas.openxmlformats.org/officeDocument/2006/relationships"
        Dim StrParts As New Dictionary(Of String, String) From {
            {"[Content_Types].xml", "<Types xmlns=""http://schemas.openxmlformats.org/package/2006/content-types""><Default Extension=""rels"" ContentType=""application/vnd.openxmlformats-package.relationships+xml""/><Default Extension=""xml"" ContentType=""application/xml""/>" &
                "<Override PartName=""/xl/workbook.xml"" ContentType=""application/vnd.openxmlformats-officedocument.spreadsheetml.sheet.main+xml""/><Override PartName=""/xl/worksheets/sheet1.xml"" ContentType=""application/vnd.openxmlformats-officedocument.spreadsheetml.worksheet+xml""/></Types>"},
            {"_rels/.rels", "<Relationships xmlns=""http://schemas.openxmlformats.org/package/2006/relationships""><Relationship Id=""rId1"" Type=""" & Rels & "/officeDocument"" Target=""xl/workbook.xml""/></Relationships>"},
            {"xl/workbook.xml", "<workbook xmlns=""http://schemas.openxmlformats.org/spreadsheetml/2006/main"" xmlns:r=""" & Rels & """><sheets><sheet name=""Sheet1"" sheetId=""1"" r:id=""rId1""/></sheets></workbook>"},
            {"xl/_rels/workbook.xml.rels", "<Relationships xmlns=""http://schemas.openxmlformats.org/package/2006/relationships""><Relationship Id=""rId1"" Type=""" & Rels & "/worksheet"" Target=""worksheets/sheet1.xml""/></Relationships>"},
            {"xl/worksheets/sheet1.xml", StrSheet.ToString()}}
        Using objZip As New MemoryStream
            Using objArchive As New Compression.ZipArchive(objZip, Compression.ZipArchiveMode.Create)
                For Each objPart In StrParts
                    Using objWriter As New StreamWriter(objArchive.CreateEntry(objPart.Key).Open())
                        objWriter.Write(objPart.Value)
                    End Using
                Next
            End Using
            Return objZip.ToArray()
        End Using
    End Function

End Class
