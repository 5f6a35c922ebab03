' Holds the control-state helpers and the server round trips for the customer master page, all
' working on the shared dataset dsFlds. FnShowNonKeyFlds switches the page between a key-entry
' mode and an editing mode by calling the enable helpers with opposite flags. FnExecuteValues,
' FnPrintValues, FnUIEventRtnFuncs and FnPageInitFuncs share one sequence: they stamp evDateTime,
' serialize dsFlds through objXmlMsg, send it to objOMan, and load the reply back into dsFlds.
' FnExecuteTask then reads evTaskName from the refreshed dataset, registers client script for each
' task and runs the server-side task hook. FnClearDataset makes sure every table has a row 0,
' which later code reads directly.
Imports System.Web
Imports System.Web.UI
Imports System.Web.UI.WebControls
Imports System
Imports System.Collections.Generic
Imports WELNONO.OM_CustInfo
Imports WELNONOFRW.FRW
Imports WELNONOFRW.FRW.TTXMLMessage
Partial Public Class UL_CustomerMaster_View
    Inherits System.Web.UI.Page

    ''' <summary>
    ''' ADDAddress and IMGImage expose a Disabled flag rather than Enabled, so the argument is
    ''' inverted before it is assigned; the Catch only rethrows, so any failure reaches the caller
    ''' unchanged.
    ''' </summary>
    Public Function FnEnableBtnCtls(ByVal Enabled As Boolean)
        Try
            ADDAddress.Disabled = Not Enabled
            IMGImage.Disabled = Not Enabled

        Catch
            Throw
        End Try
    End Function

    Public Function FnEnableParentFrmKeyCtls(ByVal Enabled As Boolean)
        Try

        Catch
            Throw
        End Try
    End Function

    Public Function FnEnableKeyCtls(ByVal Enabled As Boolean)
        Try

            ' These key fields use the server-side Enabled property. FnShowNonKeyFlds passes Not
            ' ShwNonKeyflds here, so they can be edited only while the non-key fields are switched
            ' off.
            TXTBrId.Enabled = Enabled
            TXTCusID.Enabled = Enabled
        Catch
            Throw
        End Try
    End Function

    Public Function FnEnableParentFrmSubKeyCtls(ByVal Enabled As Boolean)
        Try
        Catch
            Throw
        End Try
    End Function

    Public Function FnEnableSubKeyCtls(ByVal Enabled As Boolean)
        Try
            ' The sub-key lookup controls are toggled through Disabled, and their look comes from
            ' the CSS class set just below, so both steps must change together.
            TTFTXTBrId.Disabled = Not Enabled
            TTFTXTCusID.Disabled = Not Enabled
            ' The existing class is removed first so that the controls carry only the class for
            ' the state being set now.
            TTFTXTBrId.Attributes.Remove("Class")
            TTFTXTCusID.Attributes.Remove("Class")

            ' Enabled controls get the "find" class and disabled ones get "finddisabled".
            If Enabled = True Then
                TTFTXTBrId.Attributes.Add("Class", "find")
                TTFTXTCusID.Attributes.Add("Class", "find")
            Else
                TTFTXTBrId.Attributes.Add("Class", "finddisabled")
                TTFTXTCusID.Attributes.Add("Class", "finddisabled")
            End If
        Catch
            Throw
        End Try
    End Function

    Public Function FnEnableParentFrmSubCtls(ByVal Enabled As Boolean)
        Try
        Catch
            Throw
        End Try
    End Function

    Public Function FnEnableSubCtls(ByVal Enabled As Boolean)
        Try

        Catch
            Throw
        End Try
    End Function

    ''' <summary>
    ''' Copies the CtlName cell from row 0 of TableName into the hidden field Hdnxml, but only when
    ''' SetXml is True. Row 0 must exist, or Rows(0) throws; FnClearDataset guarantees that row for
    ''' the tables it handles.
    ''' </summary>
    Public Function FnGetOrSetAddDet(ByVal CtlName As String, ByVal TableName As String, ByVal SetXml As Boolean)
        Try
            If SetXml = True Then
                Hdnxml.Value = dsFlds.Tables(TableName).Rows(0).Item(CtlName)
            End If
        Catch
            Throw
        End Try
    End Function

    ''' <summary>
    ''' Resets the page data to blanks table by table. A row is added only when a table is empty, so
    ''' row 0 always exists afterwards. Only row 0 is blanked, so if a table holds three rows, rows
    ''' 1 and 2 keep their values.
    ''' </summary>
    Public Function FnClearDataset()
        Try
            If dsFlds.Tables("CUS_tCusMst").Rows.Count <= 0 Then
                Dim drNewRow As DataRow
                drNewRow = dsFlds.Tables("CUS_tCusMst").NewRow
                dsFlds.Tables("CUS_tCusMst").Rows.Add(drNewRow)
            End If
            ' Blanks every customer master field, both the plain columns and their D-prefixed
            ' partners, such as DBrId and BrId.
            With dsFlds.Tables("CUS_tCusMst").Rows(0)
                .Item("DBrId") = ""
                .Item("BrId") = ""
                .Item("DCusID") = ""
                .Item("CusID") = ""
                .Item("TitleShrtDescr") = ""
                .Item("Initial") = ""
                .Item("MemLName") = ""
                .Item("DConstCode") = ""
                .Item("ConstCode") = ""
                .Item("DOB") = ""
                .Item("Gender") = ""
                .Item("CheckSum") = ""
                .Item("SNo") = ""
                .Item("GradeLevel") = ""
                .Item("CustomerType") = ""
                .Item("Remarks") = ""
                .Item("MaritalStatus") = ""
                .Item("SurType") = ""
                .Item("MemFatHusLName") = ""
                .Item("DIntroducerID") = ""
                .Item("IntroducerID") = ""
                .Item("IntroBrID") = ""
                .Item("IncTaxReq") = ""
                .Item("PanNo") = ""
                .Item("Education") = ""
                .Item("Occupation") = ""
                .Item("Proffession") = ""
                .Item("EmployedIn") = ""
                .Item("Grade") = ""
                .Item("YrsinService") = ""
                .Item("EmployersName") = ""
                .Item("AnnualIncome") = ""
                .Item("Headofthefamily") = ""
                .Item("WhetherStaff") = ""
                .Item("DEmpId") = ""
                .Item("EmpId") = ""
            End With
            ' The control table gets the same treatment: a row is added if needed and then each
            ' control value is blanked.
            If dsFlds.Tables("TBLCONTROL").Rows.Count <= 0 Then
                Dim drNewRow As DataRow
                drNewRow = dsFlds.Tables("TBLCONTROL").NewRow
                dsFlds.Tables("TBLCONTROL").Rows.Add(drNewRow)
            End If
            With dsFlds.Tables("TBLCONTROL").Rows(0)
                .Item("Address") = ""
                .Item("BusnsDate") = ""
                .Item("MnuID") = ""
                .Item("ScrMVal") = ""
                .Item("OprBrId") = ""
                .Item("AddressRdOnly") = ""
                .Item("ImageHdn") = ""
                .Item("NewCusID") = ""
                .Item("AutoNum") = ""
                .Item("AcctCharge") = ""
                .Item("ShrType") = ""
                .Item("ConstypeHdn") = ""
            End With
            If dsFlds.Tables("CUS_tAcctCharges").Rows.Count <= 0 Then
                Dim drNewRow As DataRow
                drNewRow = dsFlds.Tables("CUS_tAcctCharges").NewRow
                dsFlds.Tables("CUS_tAcctCharges").Rows.Add(drNewRow)
            End If
            With dsFlds.Tables("CUS_tAcctCharges").Rows(0)
                .Item("ChargeId") = ""
            End With
            If dsFlds.Tables("CUS_tShrAcctMst").Rows.Count <= 0 Then
                Dim drNewRow As DataRow
                drNewRow = dsFlds.Tables("CUS_tShrAcctMst").NewRow
                dsFlds.Tables("CUS_tShrAcctMst").Rows.Add(drNewRow)
            End If
            With dsFlds.Tables("CUS_tShrAcctMst").Rows(0)
                .Item("AltID") = ""
                .Item("DPrdID") = ""
                .Item("PrdID") = ""
                .Item("AcctID") = ""
                .Item("WhetherRepatriate") = ""
                .Item("RepatriateCountry") = ""
                .Item("DtOfLeaving") = ""
                .Item("DtOfLandingIndia") = ""
                .Item("PlaceOfLanding") = ""
                .Item("AcctCyID") = ""
                .Item("DConstituent") = ""
                .Item("Constituent") = ""
            End With
            If dsFlds.Tables("CUS_tMemTypes").Rows.Count <= 0 Then
                Dim drNewRow As DataRow
                drNewRow = dsFlds.Tables("CUS_tMemTypes").NewRow
                dsFlds.Tables("CUS_tMemTypes").Rows.Add(drNewRow)
            End If
            ' The grid columns are cleared as a set: the grid XML, the totals XML and the
            ' deleted-row list are blanked, and the record count is set to 0 rather than an empty
            ' string.
            With dsFlds.Tables("CUS_tMemTypes").Rows(0)
                .Item("Description_GrdXml") = ""
                .Item("Description_TotXml") = ""
                .Item("Description_DelRows") = ""
                .Item("Description_GridRecCnt") = 0
            End With
            If dsFlds.Tables("CUS_tMemSubmittedId").Rows.Count <= 0 Then
                Dim drNewRow As DataRow
                drNewRow = dsFlds.Tables("CUS_tMemSubmittedId").NewRow
                dsFlds.Tables("CUS_tMemSubmittedId").Rows.Add(drNewRow)
            End If
            With dsFlds.Tables("CUS_tMemSubmittedId").Rows(0)
                .Item("DIdShrtDescr") = ""
                .Item("IdShrtDescr") = ""
                .Item("IdNo") = ""
            End With
            If dsFlds.Tables("CUS_tGeneral").Rows.Count <= 0 Then
                Dim drNewRow As DataRow
                drNewRow = dsFlds.Tables("CUS_tGeneral").NewRow
                dsFlds.Tables("CUS_tGeneral").Rows.Add(drNewRow)
            End If
            ' Same grid reset as above, for the Detail grid columns.
            With dsFlds.Tables("CUS_tGeneral").Rows(0)
                .Item("Detail_GrdXml") = ""
                .Item("Detail_TotXml") = ""
                .Item("Detail_DelRows") = ""
                .Item("Detail_GridRecCnt") = 0
            End With
            If dsFlds.Tables("CUS_tDependentDetl").Rows.Count <= 0 Then
                Dim drNewRow As DataRow
                drNewRow = dsFlds.Tables("CUS_tDependentDetl").NewRow
                dsFlds.Tables("CUS_tDependentDetl").Rows.Add(drNewRow)
            End If
            With dsFlds.Tables("CUS_tDependentDetl").Rows(0)
                .Item("Title") = ""
                .Item("Initial_CUS_tDependentDetl") = ""
                .Item("DepndLName") = ""
                .Item("DepndReln") = ""
                .Item("DepndDOB") = ""
            End With
            If dsFlds.Tables("TBLCONTROLDEF").Rows.Count <= 0 Then
                Dim drNewRow As DataRow
                drNewRow = dsFlds.Tables("TBLCONTROLDEF").NewRow
                dsFlds.Tables("TBLCONTROLDEF").Rows.Add(drNewRow)
            End If
            With dsFlds.Tables("TBLCONTROLDEF").Rows(0)
                .Item("HDU_PK_ID") = ""
                .Item("URL") = ""
                .Item("DynTlBrChange") = ""
                .Item("DisableAll") = ""
            End With
            ' TBLOMTASK only gets its row 0 here; its fields are not blanked in this method.
            ' ProcClearOMTaskDS receives the whole dataset afterwards.
            If dsFlds.Tables("TBLOMTASK").Rows.Count <= 0 Then
                Dim drNewRow As DataRow
                drNewRow = dsFlds.Tables("TBLOMTASK").NewRow
                dsFlds.Tables("TBLOMTASK").Rows.Add(drNewRow)
            End If

            ProcClearOMTaskDS(dsFlds)
        Catch
            Throw
        End Try
    End Function

    ''' <summary>
    ''' Sets up edit mode when ShwNonKeyflds is True and key-entry mode when it is False. For
    ''' example, False on a page that is not a child page enables TXTBrId and TXTCusID, gives the
    ''' sub-key controls the "find" class and moves focus to TXTBrId.
    ''' </summary>
    Public Function FnShowNonKeyFlds(ByVal ShwNonKeyflds As Boolean, Optional ByVal IsSetFocus As Boolean = True)
        Try
            'Calling Show Non Key Fields Function of Parent Control
            If IsChildPage = True Then
                FnEnableParentFrmCtls(False)
                FnEnableParentFrmSubCtls(False)
                FnEnableParentFrmKeyCtls(False)
                FnEnableParentFrmSubKeyCtls(False)
            Else
                FnEnableParentFrmCtls(ShwNonKeyflds)
                FnEnableParentFrmSubCtls(ShwNonKeyflds)
                FnEnableParentFrmKeyCtls(Not ShwNonKeyflds)
                FnEnableParentFrmSubKeyCtls(Not ShwNonKeyflds)
            End If
            'Calling Show Non Key Fields Function of Current Control
            FnEnableCtls(ShwNonKeyflds)
            ' Regular and sub controls follow the flag, while key and sub-key controls take its
            ' inverse, so the two groups are never editable at the same time.
            FnEnableSubCtls(ShwNonKeyflds)
            FnEnableKeyCtls(Not ShwNonKeyflds)
            FnEnableSubKeyCtls(Not ShwNonKeyflds)

            ' Focus is set only after the enable calls, because FnFocusToFirstKCtl checks
            ' TXTBrId.Enabled and would skip a control that is still disabled.
            If IsSetFocus = True Then
                If ShwNonKeyflds = True Then
                    FnFocusToFirstCtl()
                Else
                    FnFocusToFirstKCtl()
                End If
            End If

        Catch
            Throw
        End Try
    End Function

    ''' <summary>
    ''' Moves focus to TXTBrId by its ID, and only when that control is enabled; both branches of
    ''' the child-page test do the same thing.
    ''' </summary>
    Public Function FnFocusToFirstKCtl()
        Try
            If IsChildPage = True Then
                If TXTBrId.Enabled = True Then
                    SetFocus("TXTBrId")
                End If
            Else
                If TXTBrId.Enabled = True Then
                    SetFocus("TXTBrId")
                End If
            End If
        Catch
            Throw
        End Try
    End Function

    ''' <summary>
    ''' Order matters here. The controls are assigned to the dataset and evDateTime is stamped
    ''' before serialization, so the request carries current values. The reply in strRes(1) is
    ''' loaded back into dsFlds before FnExecuteTask reads evTaskName. strRes must have at least two
    ''' elements, or indexing throws.
    ''' </summary>
    Public Function FnExecuteValues()
        Try
            Dim strRes() As String
            FnAssignToDataset()
            Me.FnChangeColValues("evDateTime", FnDateTimeStamp(Global_asax.DateFormat), False)
            strRes = objOMan.FnSetToDB(objXmlMsg.FuncSetXMLString(ColnEntVar, dsFlds, StrErrMsg), blnAllowOverride)
            objXmlMsg.FuncGetXMLString(strRes(1), ColnEntVar, dsFlds, StrRtnErrMsg, StrDetXmlSchema)
            ' strRes(0) becomes the return value. FnExecuteTask then works only on the refreshed
            ' dataset, not on this string.
            FnExecuteValues = strRes(0)
            FnExecuteTask(False)
        Catch
            Throw
        End Try
    End Function

    ''' <summary>
    ''' Runs exactly the same sequence as FnExecuteValues, including the FnSetToDB call, and returns
    ''' strRes(0) the same way.
    ''' </summary>
    Public Function FnPrintValues()
        Try
            Dim strRes() As String
            FnAssignToDataset()
            Me.FnChangeColValues("evDateTime", FnDateTimeStamp(Global_asax.DateFormat), False)
            strRes = objOMan.FnSetToDB(objXmlMsg.FuncSetXMLString(ColnEntVar, dsFlds, StrErrMsg), blnAllowOverride)
            objXmlMsg.FuncGetXMLString(strRes(1), ColnEntVar, dsFlds, StrRtnErrMsg, StrDetXmlSchema)
            FnPrintValues = strRes(0)
            FnExecuteTask(False)
        Catch
            Throw
        End Try
    End Function

    Public Function FnUIEventRtnFuncs(ByVal CtlName As String, ByVal EventName As String) As String
        Try
            Dim strRes() As String
            FnAssignToDataset()
            Me.FnChangeColValues("evDateTime", FnDateTimeStamp(Global_asax.DateFormat), False)
            ' Uses the same round trip, but goes through FnCallFrmUIEvent and passes the control
            ' name and event name, so the server side can tell which UI event fired.
            strRes = objOMan.FnCallFrmUIEvent(objXmlMsg.FuncSetXMLString(ColnEntVar, dsFlds, StrErrMsg), CtlName, EventName, blnAllowOverride)
            objXmlMsg.FuncGetXMLString(strRes(1), ColnEntVar, dsFlds, StrRtnErrMsg, StrDetXmlSchema)
            FnUIEventRtnFuncs = strRes(0)
            FnExecuteTask(False)
        Catch
            Throw
        End Try
    End Function

    ''' <summary>
    ''' Unlike the other three round trips, this one does not call FnAssignToDataset first. dsFlds
    ''' is serialized as it already stands, after only the evDateTime stamp.
    ''' </summary>
    Public Function FnPageInitFuncs() As String
        Try
            Dim strRes() As String
            Me.FnChangeColValues("evDateTime", FnDateTimeStamp(Global_asax.DateFormat), False)
            strRes = objOMan.FnInitPage(objXmlMsg.FuncSetXMLString(ColnEntVar, dsFlds, StrErrMsg), blnAllowOverride)
            objXmlMsg.FuncGetXMLString(strRes(1), ColnEntVar, dsFlds, StrRtnErrMsg, StrDetXmlSchema)
            FnPageInitFuncs = strRes(0)
            FnExecuteTask(False)

        Catch
            Throw
        End Try
    End Function


    ''' <summary>
    ''' Splits a pipe-separated task list and works in one of two modes. With a FnName, it builds a
    ''' script string; for example, "A|B" with "FnExecuteTasks" gives
    ''' "FnExecuteTasks('A');FnExecuteTasks('B');". With an empty FnName, it passes each name to
    ''' FnExeCuteServerTasks instead and never assigns a result.
    ''' </summary>
    Private Function FnSplitTaskGrp(ByVal Value As String, ByVal FnName As String) As String
        Try
            Dim intCnt As Integer
            Dim intcnt1 As Integer
            Dim strSplitValue() As String
            strSplitValue = Split(Value, "|")
            intcnt1 = strSplitValue.Length - 1
            For intCnt = 0 To intcnt1
                If Not FnName = "" Then
                    ' The result variable starts as Nothing, which the & operator treats as an
                    ' empty string, so the first call is appended to nothing.
                    FnSplitTaskGrp = FnSplitTaskGrp & FnName & "('" & strSplitValue(intCnt) & "');"
                Else
                    FnExeCuteServerTasks(strSplitValue(intCnt))
                End If
            Next
        Catch
            Throw
        End Try
    End Function

    ''' <summary>
    ''' Keeps evTaskName in ViewState so it survives postbacks, and acts only when that value is
    ''' non-empty. The same list is split twice: once into client script calls to FnExecuteTasks,
    ''' and once for the server-side hook. AsgnEntColintoStorage runs after both splits.
    ''' </summary>
    Public Function FnExecuteTask(Optional ByVal IsFromPB As Boolean = False) As String
        Try
            Me.ViewState("ScrTaskName") = Me.FnRtnColValue("evTaskName")
            If Me.ViewState("ScrTaskName") <> "" Then
                Dim ScrString As String
                ScrString = "<SCRIPT language='javascript'>" & FnSplitTaskGrp(Me.ViewState("ScrTaskName"), "FnExecuteTasks") & "</SCRIPT>"
                ' RegisterStartupScript keeps only the first script registered under a given key
                ' in each request. Using two separate keys lets both a normal call and a call with
                ' IsFromPB set add their script in the same request.
                If IsFromPB = False Then
                    RegisterStartupScript("ExecuteTask", ScrString)
                Else
                    RegisterStartupScript("DefaultExecuteTask", ScrString)
                End If
                ' The empty function name makes FnSplitTaskGrp run each task through
                ' FnExeCuteServerTasks; its return value is not used.
                FnSplitTaskGrp(Me.ViewState("ScrTaskName"), "")
                AsgnEntColintoStorage()
            End If
        Catch
            Throw
        End Try
    End Function

    ''' <summary>
    ''' Returns a fixed XML list that maps each page control name to its display caption, with one
    ''' Table element per control, sorted by name without regard to case. Some controls share a
    ''' caption: SurType and MemFatHusLName both show "Father/ Spouse". A new captioned control
    ''' needs its own Table entry in this string.
    ''' </summary>
    Public Function FnXMLforCaption() As String
        Try
            FnXMLforCaption = "<DETAIL>  <Table>    <PageCtlName>AcctCharge</PageCtlName>    <PageCtlCaption>AcctCharge</PageCtlCaption>  </Table>  <Table>    <PageCtlName>AcctCyID</PageCtlName>    <PageCtlCaption>Currency Id</PageCtlCaption>  </Table>  <Table>    <PageCtlName>AcctID</PageCtlName>    <PageCtlCaption>Member ID</PageCtlCaption>  </Table>  <Table>    <PageCtlName>Address</PageCtlName>    <PageCtlCaption>Address</PageCtlCaption>  </Table>  <Table>    <PageCtlName>AddressHdn</PageCtlName>    <PageCtlCaption>AddressHdn</PageCtlCaption>  </Table>  <Table>    <PageCtlName>AddressRdOnly</PageCtlName>    <PageCtlCaption>AddressRdOnly</PageCtlCaption>  </Table>  <Table>    <PageCtlName>AltID</PageCtlName>    <PageCtlCaption>Alternative ID</PageCtlCaption>  </Table>  <Table>    <PageCtlName>AnnualIncome</PageCtlName>    <PageCtlCaption>Annual Income</PageCtlCaption>  </Table>  <Table>    <PageCtlName>AutoNum</PageCtlName>    <PageCtlCaption>AutoNum</PageCtlCaption>  </Table>  <Table>    <PageCtlName>BrId</PageCtlName>    <PageCtlCaption>Branch ID</PageCtlCaption>  </Table>  <Table>    <PageCtlName>BusnsDate</PageCtlName>    <PageCtlCaption>BusnsDate</PageCtlCaption>  </Table>  <Table>    <PageCtlName>ChargeId</PageCtlName>    <PageCtlCaption>ChargeId</PageCtlCaption>  </Table>  <Table>    <PageCtlName>CheckSum</PageCtlName>    <PageCtlCaption>CheckSum</PageCtlCaption>  </Table>  <Table>    <PageCtlName>ConstCode</PageCtlName>    <PageCtlCaption>Constitution</PageCtlCaption>  </Table>  <Table>    <PageCtlName>Constituent</PageCtlName>    <PageCtlCaption>Constituent</PageCtlCaption>  </Table>  <Table>    <PageCtlName>ConstypeHdn</PageCtlName>    <PageCtlCaption>ConstypeHdn</PageCtlCaption>  </Table>  <Table>    <PageCtlName>CusID</PageCtlName>    <PageCtlCaption>Customer/Folio NO</PageCtlCaption>  </Table>  <Table>    <PageCtlName>CustomerType</PageCtlName>    <PageCtlCaption>CustomerType</PageCtlCaption>  </Table>  <Table>    <PageCtlName>DependentDetails</PageCtlName>    <PageCtlCaption>DependentDetails</PageCtlCaption>  </Table>  <Table>    <PageCtlName>DepndDOB</PageCtlName>    <PageCtlCaption>Date of Birth</PageCtlCaption>  </Table>  <Table>    <PageCtlName>DepndLName</PageCtlName>    <PageCtlCaption>Dependent Name</PageCtlCaption>  </Table>  <Table>    <PageCtlName>DepndReln</PageCtlName>    <PageCtlCaption>Relation</PageCtlCaption>  </Table>  <Table>    <PageCtlName>Description</PageCtlName>    <PageCtlCaption>Description</PageCtlCaption>  </Table>  <Table>    <PageCtlName>Detail</PageCtlName>    <PageCtlCaption>DependentDetails</PageCtlCaption>  </Table>  <Table>    <PageCtlName>DOB</PageCtlName>    <PageCtlCaption>Date Of Birth / Date of Incorporation</PageCtlCaption>  </Table>  <Table>    <PageCtlName>DtOfLandingIndia</PageCtlName>    <PageCtlCaption>Date Of Landing</PageCtlCaption>  </Table>  <Table>    <PageCtlName>DtOfLeaving</PageCtlName>    <PageCtlCaption>Date Of Leaving</PageCtlCaption>  </Table>  <Table>    <PageCtlName>Education</PageCtlName>    <PageCtlCaption>Education</PageCtlCaption>  </Table>  <Table>    <PageCtlName>EmpId</PageCtlName>    <PageCtlCaption>Employee ID</PageCtlCaption>  </Table>  <Table>    <PageCtlName>EmployedIn</PageCtlName>    <PageCtlCaption>EmployedIn</PageCtlCaption>  </Table>  <Table>    <PageCtlName>EmployersName</PageCtlName>    <PageCtlCaption>Employer's Name</PageCtlCaption>  </Table>  <Table>    <PageCtlName>EmploymentDetails</PageCtlName>    <PageCtlCaption>EmploymentDetails</PageCtlCaption>  </Table>  <Table>    <PageCtlName>Gender</PageCtlName>    <PageCtlCaption>Gender</PageCtlCaption>  </Table>  <Table>    <PageCtlName>Grade</PageCtlName>    <PageCtlCaption>Grade</PageCtlCaption>  </Table>  <Table>    <PageCtlName>GradeLevel</PageCtlName>    <PageCtlCaption>GradeLevel</PageCtlCaption>  </Table>  <Table>    <PageCtlName>Headofthefamily</PageCtlName>    <PageCtlCaption>Head of the family</PageCtlCaption>  </Table>  <Table>    <PageCtlName>IdNo</PageCtlName>    <PageCtlCaption>Id Number</PageCtlCaption>  </Table>  <Table>    <PageCtlName>IdShrtDescr</PageCtlName>    <PageCtlCaption>Id Proof</PageCtlCaption>  </Table>  <Table>    <PageCtlName>Image</PageCtlName>    <PageCtlCaption>Image</PageCtlCaption>  </Table>  <Table>    <PageCtlName>ImageHdn</PageCtlName>    <PageCtlCaption>ImageHdn</PageCtlCaption>  </Table>  <Table>    <PageCtlName>Images</PageCtlName>    <PageCtlCaption>Images</PageCtlCaption>  </Table>  <Table>    <PageCtlName>IncTaxReq</PageCtlName>    <PageCtlCaption>IncTaxReq</PageCtlCaption>  </Table>  <Table>    <PageCtlName>Initial</PageCtlName>    <PageCtlCaption>Initial</PageCtlCaption>  </Table>  <Table>    <PageCtlName>Initial_CUS_tDependentDetl</PageCtlName>    <PageCtlCaption>Initial</PageCtlCaption>  </Table>  <Table>    <PageCtlName>IntroBrID</PageCtlName>    <PageCtlCaption>IntroBrID</PageCtlCaption>  </Table>  <Table>    <PageCtlName>IntroducerDetails</PageCtlName>    <PageCtlCaption>IntroducerDetails</PageCtlCaption>  </Table>  <Table>    <PageCtlName>IntroducerID</PageCtlName>    <PageCtlCaption>Introducer ID</PageCtlCaption>  </Table>  <Table>    <PageCtlName>ITParticulars</PageCtlName>    <PageCtlCaption>ITParticulars</PageCtlCaption>  </Table>  <Table>    <PageCtlName>MaritalStatus</PageCtlName>    <PageCtlCaption>Marital Status</PageCtlCaption>  </Table>  <Table>    <PageCtlName>MemberDetails</PageCtlName>    <PageCtlCaption>MemberDetails</PageCtlCaption>  </Table>  <Table>    <PageCtlName>MemFatHusLName</PageCtlName>    <PageCtlCaption>Father/ Spouse</PageCtlCaption>  </Table>  <Table>    <PageCtlName>MemLName</PageCtlName>    <PageCtlCaption>Customer Name</PageCtlCaption>  </Table>  <Table>    <PageCtlName>MnuID</PageCtlName>    <PageCtlCaption>MnuID</PageCtlCaption>  </Table>  <Table>    <PageCtlName>NewCusID</PageCtlName>    <PageCtlCaption>NewCusID</PageCtlCaption>  </Table>  <Table>    <PageCtlName>Occupation</PageCtlName>    <PageCtlCaption>Occupation</PageCtlCaption>  </Table>  <Table>    <PageCtlName>OprBrId</PageCtlName>    <PageCtlCaption>OprBrId</PageCtlCaption>  </Table>  <Table>    <PageCtlName>PanNo</PageCtlName>    <PageCtlCaption>PAN</PageCtlCaption>  </Table>  <Table>    <PageCtlName>PersonalDetails</PageCtlName>    <PageCtlCaption>PersonalDetails</PageCtlCaption>  </Table>  <Table>    <PageCtlName>PGCaption</PageCtlName>    <PageCtlCaption>Customer Entity Details</PageCtlCaption>  </Table>  <Table>    <PageCtlName>PlaceOfLanding</PageCtlName>    <PageCtlCaption>Place Of Landing</PageCtlCaption>  </Table>  <Table>    <PageCtlName>PrdID</PageCtlName>    <PageCtlCaption>Member Type</PageCtlCaption>  </Table>  <Table>    <PageCtlName>Proffession</PageCtlName>    <PageCtlCaption>Profession</PageCtlCaption>  </Table>  <Table>    <PageCtlName>ProofOfIdentity</PageCtlName>    <PageCtlCaption>ProofOfIdentity</PageCtlCaption>  </Table>  <Table>    <PageCtlName>Remarks</PageCtlName>    <PageCtlCaption>Remarks</PageCtlCaption>  </Table>  <Table>    <PageCtlName>RepatriateCountry</PageCtlName>    <PageCtlCaption>Repatriate Country</PageCtlCaption>  </Table>  <Table>    <PageCtlName>ScrMVal</PageCtlName>    <PageCtlCaption>ScrMVal</PageCtlCaption>  </Table>  <Table>    <PageCtlName>ShrType</PageCtlName>    <PageCtlCaption>ShrType</PageCtlCaption>  </Table>  <Table>    <PageCtlName>SNo</PageCtlName>    <PageCtlCaption>SNo</PageCtlCaption>  </Table>  <Table>    <PageCtlName>SpecialInformation</PageCtlName>    <PageCtlCaption>SpecialInformation</PageCtlCaption>  </Table>  <Table>    <PageCtlName>SurType</PageCtlName>    <PageCtlCaption>Father/ Spouse</PageCtlCaption>  </Table>  <Table>    <PageCtlName>Title</PageCtlName>    <PageCtlCaption>Title</PageCtlCaption>  </Table>  <Table>    <PageCtlName>TitleShrtDescr</PageCtlName>    <PageCtlCaption>Title</PageCtlCaption>  </Table>  <Table>    <PageCtlName>WhetherRepatriate</PageCtlName>    <PageCtlCaption>Whether Repatriate</PageCtlCaption>  </Table>  <Table>    <PageCtlName>WhetherStaff</PageCtlName>    <PageCtlCaption>Customer Category</PageCtlCaption>  </Table>  <Table>    <PageCtlName>YrsinService</PageCtlName>    <PageCtlCaption>Years In Service</PageCtlCaption>  </Table></DETAIL>"
        Catch
            Throw
        End Try
    End Function

    ''' <summary>
    ''' FnSplitTaskGrp calls this once for each task name when it is given no client function name.
    ''' </summary>
    Private Function FnExeCuteServerTasks(ByVal TaskName As String)
    End Function

End Class
