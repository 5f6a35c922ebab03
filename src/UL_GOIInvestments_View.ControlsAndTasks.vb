' Moves a securities-investment form's values between its text boxes and hidden fields and
' single-row tables in dsFlds, and sends that dataset as XML to objOMan and back.
' FnAssignToDataset copies the controls into row 0 of TBLCONTROL and TBLCONTROLDEF, and
' FnRetriveFromDs copies them the other way. FnExecuteValues, FnPrintValues, FnUIEventRtnFuncs and
' FnPageInitFuncs serialize dsFlds, pass it to objOMan, load the reply XML back into dsFlds, and
' then call FnExecuteTask. FnExecuteTask reads the task name held in evTaskName, splits it on "|",
' and emits client script and runs server tasks for each part. Several hook functions have empty
' bodies and only rethrow.
Imports System.Data
Imports System.Data.SqlClient
Imports WELNONO.OM_CustInfo
Imports WELNONOFRW.FRW.TTXMLMessage
Imports System.Web.UI
Imports System.Web
Imports System.Web.UI.WebControls
Imports System.Web.UI.HtmlControls
Partial Public Class UL_GOIInvestments_View
    Inherits System.Web.UI.Page
    ''' <summary>
    ''' Writes every text box and hidden field into row 0 of its table, storing each value as a
    ''' string. No return value is set, so the function returns Nothing.
    ''' </summary>
    Function FnAssignToDataset()
        Try
            Dim drControl As DataRow
            ' Rows(0) throws on an empty table, so a blank row is added first. Each of the three
            ' tables gets the same guard here and in FnRetriveFromDs and FnClearDataset.
            If dsFlds.Tables("TBLCONTROL").Rows.Count <= 0 Then
                drControl = dsFlds.Tables("TBLCONTROL").NewRow
                dsFlds.Tables("TBLCONTROL").Rows.Add(drControl)
            End If
            drControl = dsFlds.Tables("TBLCONTROL").Rows(0)
            drControl("AcctID") = CType(TXTAcctID, TextBox).Text.ToString
            drControl("NameSecurity") = CType(TXTNameSecurity, TextBox).Text.ToString
            drControl("DateIssue") = CType(TXTDateIssue, TextBox).Text.ToString
            drControl("DatePurchase") = CType(TXTDatePurchase, TextBox).Text.ToString
            drControl("DateMaturity") = CType(TXTDateMaturity, TextBox).Text.ToString
            drControl("NoUnits") = CType(TXTNoUnits, TextBox).Text.ToString
            drControl("FaceValue") = CType(TXTFaceValue, TextBox).Text.ToString
            drControl("CostPrice") = CType(TXTCostPrice, TextBox).Text.ToString
            drControl("PurchasePrice") = CType(TXTPurchasePrice, TextBox).Text.ToString
            drControl("AmountInvestment") = CType(TXTAmountInvestment, TextBox).Text.ToString
            drControl("Investcat") = CType(TXTInvestcat, TextBox).Text.ToString
            drControl("PremiumAMT") = CType(TXTPremiumAMT, TextBox).Text.ToString
            drControl("BookValue") = CType(TXTBookValue, TextBox).Text.ToString
            drControl("AccruedINT") = CType(TXTAccruedINT, TextBox).Text.ToString
            drControl("CredAMT") = CType(TXTCredAMT, TextBox).Text.ToString
            drControl("AcctIntbal") = CType(TXTAcctIntbal, TextBox).Text.ToString
            drControl("Journalvoc") = CType(TXTJournalvoc, TextBox).Text.ToString
            drControl("Interestmod") = CType(TXTInterestmod, TextBox).Text.ToString
            ' Clearing the local reference does not remove or detach the row, which stays in
            ' TBLCONTROL.
            drControl = Nothing
            If dsFlds.Tables("TBLCONTROLDEF").Rows.Count <= 0 Then
                Dim drControlDEF As DataRow
                drControlDEF = dsFlds.Tables("TBLCONTROLDEF").NewRow
                dsFlds.Tables("TBLCONTROLDEF").Rows.Add(drControlDEF)
            End If
            Dim drControlDef1 As DataRow
            drControlDef1 = dsFlds.Tables("TBLCONTROLDEF").Rows(0)
            drControlDef1("HDU_PK_ID") = HDN_HDU_PK_ID.Value.ToString
            drControlDef1("URL") = HDN_URL.Value.ToString
            drControlDef1("DynTlBrChange") = HdnDynTlBrChange.Value.ToString
            drControlDef1("DisableAll") = HDNDisableAll.Value.ToString
            drControlDef1 = Nothing
            ' TBLOMTASK is given a row before ProcClearOMTaskDS receives the dataset, as in
            ' FnClearDataset.
            If dsFlds.Tables("TBLOMTASK").Rows.Count <= 0 Then
                Dim drControlOMTask As DataRow
                drControlOMTask = dsFlds.Tables("TBLOMTASK").NewRow
                dsFlds.Tables("TBLOMTASK").Rows.Add(drControlOMTask)
            End If
            Call ProcClearOMTaskDS(dsFlds)
        Catch
            Throw
        End Try
    End Function
    ''' <summary>
    ''' Reverse of FnAssignToDataset. It refreshes the status labels, fills the text boxes and
    ''' hidden fields from row 0 of each table, then hands the dataset to FnGetOMTaskGroup.
    ''' </summary>
    Function FnRetriveFromDs()
        Try
            ' The status labels come from column values read through FnRtnColValue, not from
            ' dsFlds rows.
            sbRecStatus.InnerText = FnRtnColValue("evRecStatus")
            sbRecModifiedStatus.InnerText = FnRtnColValue("evRecModifiedStatus")
            sbModifiedBy.InnerText = FnRtnColValue("evModifiedBy")
            sbModifiedDate.InnerText = FnRtnColValue("evModifiedDate")
            Dim drControl As DataRow
            If dsFlds.Tables("TBLCONTROL").Rows.Count <= 0 Then
                drControl = dsFlds.Tables("TBLCONTROL").NewRow
                dsFlds.Tables("TBLCONTROL").Rows.Add(drControl)
            End If
            ' A row added just above may hold DBNull in its columns, so each read goes through
            ' FnChkDBNull with the "String" type tag before it reaches a Text or Value property.
            drControl = dsFlds.Tables("TBLCONTROL").Rows(0)
            CType(TXTAcctID, TextBox).Text = FnChkDBNull(drControl("AcctID"), "String")
            CType(TXTNameSecurity, TextBox).Text = FnChkDBNull(drControl("NameSecurity"), "String")
            CType(TXTDateIssue, TextBox).Text = FnChkDBNull(drControl("DateIssue"), "String")
            CType(TXTDatePurchase, TextBox).Text = FnChkDBNull(drControl("DatePurchase"), "String")
            CType(TXTDateMaturity, TextBox).Text = FnChkDBNull(drControl("DateMaturity"), "String")
            CType(TXTNoUnits, TextBox).Text = FnChkDBNull(drControl("NoUnits"), "String")
            CType(TXTFaceValue, TextBox).Text = FnChkDBNull(drControl("FaceValue"), "String")
            CType(TXTCostPrice, TextBox).Text = FnChkDBNull(drControl("CostPrice"), "String")
            CType(TXTPurchasePrice, TextBox).Text = FnChkDBNull(drControl("PurchasePrice"), "String")
            CType(TXTAmountInvestment, TextBox).Text = FnChkDBNull(drControl("AmountInvestment"), "String")
            CType(TXTInvestcat, TextBox).Text = FnChkDBNull(drControl("Investcat"), "String")
            CType(TXTPremiumAMT, TextBox).Text = FnChkDBNull(drControl("PremiumAMT"), "String")
            CType(TXTBookValue, TextBox).Text = FnChkDBNull(drControl("BookValue"), "String")
            CType(TXTAccruedINT, TextBox).Text = FnChkDBNull(drControl("AccruedINT"), "String")
            CType(TXTCredAMT, TextBox).Text = FnChkDBNull(drControl("CredAMT"), "String")
            CType(TXTAcctIntbal, TextBox).Text = FnChkDBNull(drControl("AcctIntbal"), "String")
            CType(TXTJournalvoc, TextBox).Text = FnChkDBNull(drControl("Journalvoc"), "String")
            CType(TXTInterestmod, TextBox).Text = FnChkDBNull(drControl("Interestmod"), "String")
            drControl = Nothing
            Dim drControlDEF As DataRow
            If dsFlds.Tables("TBLCONTROLDEF").Rows.Count <= 0 Then
                drControlDEF = dsFlds.Tables("TBLCONTROLDEF").NewRow
                dsFlds.Tables("TBLCONTROLDEF").Rows.Add(drControlDEF)
            End If
            drControlDEF = dsFlds.Tables("TBLCONTROLDEF").Rows(0)
            HDN_HDU_PK_ID.Value = FnChkDBNull(drControlDEF("HDU_PK_ID"), "String")
            HDN_URL.Value = FnChkDBNull(drControlDEF("URL"), "String")
            HdnDynTlBrChange.Value = FnChkDBNull(drControlDEF("DynTlBrChange"), "String")
            HDNDisableAll.Value = FnChkDBNull(drControlDEF("DisableAll"), "String")
            drControlDEF = Nothing
            If dsFlds.Tables("TBLOMTASK").Rows.Count <= 0 Then
                Dim drControlOMTask As DataRow
                drControlOMTask = dsFlds.Tables("TBLOMTASK").NewRow
                dsFlds.Tables("TBLOMTASK").Rows.Add(drControlOMTask)
            End If
            ' FnGetOMTaskGroup is the read-side counterpart of the ProcClearOMTaskDS call in
            ' FnAssignToDataset, and it runs only after TBLOMTASK is known to have a row.
            Call FnGetOMTaskGroup(dsFlds)
        Catch
            Throw
        End Try
    End Function
    Function FnClearParentFrmCtls()
        Try
        Catch
            Throw
        End Try
    End Function
    ''' <summary>
    ''' Clears only the page controls, including the four hidden fields. dsFlds is left untouched;
    ''' FnClearDataset clears the dataset side.
    ''' </summary>
    Function FnClearCtls()
        Try
            CType(TXTAcctID, TextBox).Text = ""
            CType(TXTNameSecurity, TextBox).Text = ""
            CType(TXTDateIssue, TextBox).Text = ""
            CType(TXTDatePurchase, TextBox).Text = ""
            CType(TXTDateMaturity, TextBox).Text = ""
            CType(TXTNoUnits, TextBox).Text = ""
            CType(TXTFaceValue, TextBox).Text = ""
            CType(TXTCostPrice, TextBox).Text = ""
            CType(TXTPurchasePrice, TextBox).Text = ""
            CType(TXTAmountInvestment, TextBox).Text = ""
            CType(TXTInvestcat, TextBox).Text = ""
            CType(TXTPremiumAMT, TextBox).Text = ""
            CType(TXTBookValue, TextBox).Text = ""
            CType(TXTAccruedINT, TextBox).Text = ""
            CType(TXTCredAMT, TextBox).Text = ""
            CType(TXTAcctIntbal, TextBox).Text = ""
            CType(TXTJournalvoc, TextBox).Text = ""
            CType(TXTInterestmod, TextBox).Text = ""
            HDN_HDU_PK_ID.Value = ""
            HDN_URL.Value = ""
            HdnDynTlBrChange.Value = ""
            HDNDisableAll.Value = ""
        Catch
            Throw
        End Try
    End Function
    Function FnClearParentFrmKeyCtls()
        Try
        Catch
            Throw
        End Try
    End Function
    Function FnClearKeyCtls()
        Try

        Catch
            Throw
        End Try
    End Function

    ''' <summary>
    ''' Both branches do the same thing: focus moves to TXTAcctID only when that box is enabled.
    ''' Calling this after disabling the fields therefore leaves focus unchanged.
    ''' </summary>
    Function FnFocusToFirstCtl()
        Try
            If IsChildPage = True Then
                If CType(TXTAcctID, TextBox).Enabled = True Then
                    SetFocus("TXTAcctID")
                End If
            Else
                If CType(TXTAcctID, TextBox).Enabled = True Then
                    SetFocus("TXTAcctID")
                End If
            End If
        Catch
            Throw
        End Try
    End Function
    Function FnEnableParentFrmCtls(ByVal Enabled As Boolean)
        Try
        Catch
            Throw
        End Try
    End Function
    ''' <summary>
    ''' Sets Enabled on all 18 text boxes together. The hidden fields are not affected.
    ''' </summary>
    Function FnEnableCtls(ByVal Enabled As Boolean)
        Try
            CType(TXTAcctID, TextBox).Enabled = Enabled
            CType(TXTNameSecurity, TextBox).Enabled = Enabled
            CType(TXTDateIssue, TextBox).Enabled = Enabled
            CType(TXTDatePurchase, TextBox).Enabled = Enabled
            CType(TXTDateMaturity, TextBox).Enabled = Enabled
            CType(TXTNoUnits, TextBox).Enabled = Enabled
            CType(TXTFaceValue, TextBox).Enabled = Enabled
            CType(TXTCostPrice, TextBox).Enabled = Enabled
            CType(TXTPurchasePrice, TextBox).Enabled = Enabled
            CType(TXTAmountInvestment, TextBox).Enabled = Enabled
            CType(TXTInvestcat, TextBox).Enabled = Enabled
            CType(TXTPremiumAMT, TextBox).Enabled = Enabled
            CType(TXTBookValue, TextBox).Enabled = Enabled
            CType(TXTAccruedINT, TextBox).Enabled = Enabled
            CType(TXTCredAMT, TextBox).Enabled = Enabled
            CType(TXTAcctIntbal, TextBox).Enabled = Enabled
            CType(TXTJournalvoc, TextBox).Enabled = Enabled
            CType(TXTInterestmod, TextBox).Enabled = Enabled
        Catch
            Throw
        End Try
    End Function
    Function FnEnableParentFrmBtnCtls(ByVal Enabled As Boolean)
        Try
        Catch
            Throw
        End Try
    End Function
    Function FnEnableBtnCtls(ByVal Enabled As Boolean)
        Try
        Catch
            Throw
        End Try
    End Function
    Function FnEnableParentFrmKeyCtls(ByVal Enabled As Boolean)
        Try
        Catch
            Throw
        End Try
    End Function
    Function FnEnableKeyCtls(ByVal Enabled As Boolean)
        Try
        Catch
            Throw
        End Try
    End Function
    Function FnEnableParentFrmSubKeyCtls(ByVal Enabled As Boolean)
        Try
        Catch
            Throw
        End Try
    End Function
    Function FnEnableSubKeyCtls(ByVal Enabled As Boolean)
        Try
        Catch
            Throw
        End Try
    End Function
    Function FnEnableParentFrmSubCtls(ByVal Enabled As Boolean)
        Try

        Catch
            Throw
        End Try
    End Function
    Function FnEnableSubCtls(ByVal Enabled As Boolean)
        Try
        Catch
            Throw
        End Try
    End Function
    ''' <summary>
    ''' When SetXml is True, copies column CtlName of row 0 of TableName into Hdnxml. When it is
    ''' False, nothing happens. An empty table or an unknown column name raises an exception, which
    ''' is rethrown.
    ''' </summary>
    Function FnGetOrSetAddDet(ByVal CtlName As String, ByVal TableName As String, ByVal SetXml As Boolean)
        Try
            If SetXml Then
                Hdnxml.Value = dsFlds.Tables(TableName).Rows(0).Item(CtlName)
            End If
        Catch
            Throw
        End Try
    End Function

    ''' <summary>
    ''' Stores empty strings rather than DBNull in every mapped column. A later FnRetriveFromDs
    ''' therefore shows blank boxes, and FnAssignToDataset does not need to recreate the rows.
    ''' </summary>
    Function FnClearDataset()
        Try
            Dim drControl As DataRow
            If dsFlds.Tables("TBLCONTROL").Rows.Count <= 0 Then
                drControl = dsFlds.Tables("TBLCONTROL").NewRow
                dsFlds.Tables("TBLCONTROL").Rows.Add(drControl)
            End If
            drControl = dsFlds.Tables("TBLCONTROL").Rows(0)
            drControl("AcctID") = ""
            drControl("NameSecurity") = ""
            drControl("DateIssue") = ""
            drControl("DatePurchase") = ""
            drControl("DateMaturity") = ""
            drControl("NoUnits") = ""
            drControl("FaceValue") = ""
            drControl("CostPrice") = ""
            drControl("PurchasePrice") = ""
            drControl("AmountInvestment") = ""
            drControl("Investcat") = ""
            drControl("PremiumAMT") = ""
            drControl("BookValue") = ""
            drControl("AccruedINT") = ""
            drControl("CredAMT") = ""
            drControl("AcctIntbal") = ""
            drControl("Journalvoc") = ""
            drControl("Interestmod") = ""
            drControl = Nothing
            If dsFlds.Tables("TBLCONTROLDEF").Rows.Count <= 0 Then
                Dim drControlDEF As DataRow
                drControlDEF = dsFlds.Tables("TBLCONTROLDEF").NewRow
                dsFlds.Tables("TBLCONTROLDEF").Rows.Add(drControlDEF)
            End If
            Dim drControlDef1 As DataRow
            drControlDef1 = dsFlds.Tables("TBLCONTROLDEF").Rows(0)
            drControlDef1("HDU_PK_ID") = ""
            drControlDef1("URL") = ""
            drControlDef1("DynTlBrChange") = ""
            drControlDef1("DisableAll") = ""
            drControlDef1 = Nothing
            If dsFlds.Tables("TBLOMTASK").Rows.Count <= 0 Then
                Dim drControlOMTask As DataRow
                drControlOMTask = dsFlds.Tables("TBLOMTASK").NewRow
                dsFlds.Tables("TBLOMTASK").Rows.Add(drControlOMTask)
            End If
            Call ProcClearOMTaskDS(dsFlds)
        Catch
            Throw
        End Try
    End Function

    ''' <summary>
    ''' On a child page, the parent-form hooks always get False. Otherwise they follow
    ''' ShwNonKeyflds. The parent and sub hooks called here have empty bodies, so FnEnableCtls is
    ''' the only call with a visible effect. Focus moves only when the fields are being enabled.
    ''' </summary>
    Function FnShowNonKeyFlds(ByVal ShwNonKeyflds As Boolean, Optional ByVal IsSetFocus As Boolean = True)
        Try
            If IsChildPage = True Then
                FnEnableParentFrmCtls(False)
                FnEnableParentFrmSubCtls(False)
            Else
                FnEnableParentFrmCtls(ShwNonKeyflds)
                FnEnableParentFrmSubCtls(ShwNonKeyflds)
            End If
            FnEnableCtls(ShwNonKeyflds)
            FnEnableSubCtls(ShwNonKeyflds)
            If ShwNonKeyflds = True Then
                FnFocusToFirstCtl()
            End If
        Catch
            Throw
        End Try
    End Function
    ''' <summary>
    ''' Both branches are empty, so this function has no effect whatever IsChildPage holds.
    ''' </summary>
    Function FnFocusToFirstKCtl()
        Try
            If IsChildPage = True Then
            Else
            End If
        Catch
            Throw
        End Try
    End Function
    ''' <summary>
    ''' The steps run in a fixed order. Controls are copied into dsFlds, evDateTime is stamped, and
    ''' the dataset is serialized and sent through FnSetToDB. SetInfo(1), the reply XML, is loaded
    ''' back into ColnEntVar and dsFlds, and SetInfo(0) becomes the return value. FnExecuteTask
    ''' comes last so that it reads evTaskName after the reply has been loaded.
    ''' </summary>
    Function FnExecuteValues()
        Dim SetInfo As String()
        Try
            FnAssignToDataset()
            FnChangeColValues("evDateTime", (FnDateTimeStamp(Global_asax.DateFormat)), False)
            SetInfo = objOMan.FnSetToDB(objXmlMsg.FuncSetXMLString(ColnEntVar, dsFlds, StrErrMsg), blnAllowOverride)
            objXmlMsg.FuncGetXMLString(SetInfo(1), ColnEntVar, dsFlds, StrRtnErrMsg, StrDetXmlSchema)
            FnExecuteValues = SetInfo(0)
            FnExecuteTask()
        Catch
            Throw
        End Try
    End Function
    ''' <summary>
    ''' Follows the same steps and the same FnSetToDB call as FnExecuteValues. Only the function
    ''' name and the variable that receives SetInfo(0) differ.
    ''' </summary>
    Function FnPrintValues()
        Dim SetInfo As String()
        Try
            FnAssignToDataset()
            FnChangeColValues("evDateTime", (FnDateTimeStamp(Global_asax.DateFormat)), False)
            SetInfo = objOMan.FnSetToDB(objXmlMsg.FuncSetXMLString(ColnEntVar, dsFlds, StrErrMsg), blnAllowOverride)
            objXmlMsg.FuncGetXMLString(SetInfo(1), ColnEntVar, dsFlds, StrRtnErrMsg, StrDetXmlSchema)
            FnPrintValues = SetInfo(0)
            FnExecuteTask()
        Catch
            Throw
        End Try
    End Function
    ''' <summary>
    ''' Passes the raising control's name and the event name to FnCallFrmUIEvent along with the
    ''' serialized dataset. The reply handling is the same as in FnExecuteValues.
    ''' </summary>
    Function FnUIEventRtnFuncs(ByVal CtlName As String, ByVal EventName As String) As String
        Dim SetInfo As String()
        Try
            FnAssignToDataset()
            FnChangeColValues("evDateTime", (FnDateTimeStamp(Global_asax.DateFormat)), False)
            SetInfo = objOMan.FnCallFrmUIEvent(objXmlMsg.FuncSetXMLString(ColnEntVar, dsFlds, StrErrMsg), CtlName, EventName, blnAllowOverride)
            objXmlMsg.FuncGetXMLString(SetInfo(1), ColnEntVar, dsFlds, StrRtnErrMsg, StrDetXmlSchema)
            FnUIEventRtnFuncs = SetInfo(0)
            FnExecuteTask()
        Catch
            Throw
        End Try
    End Function
    ''' <summary>
    ''' Unlike the other three round-trip functions, this one does not call FnAssignToDataset first.
    ''' dsFlds is sent as it already stands, without the current control values.
    ''' </summary>
    Function FnPageInitFuncs() As String
        Dim SetInfo As String()
        Try
            FnChangeColValues("evDateTime", (FnDateTimeStamp(Global_asax.DateFormat)), False)
            SetInfo = objOMan.FnInitPage(objXmlMsg.FuncSetXMLString(ColnEntVar, dsFlds, StrErrMsg), blnAllowOverride)
            objXmlMsg.FuncGetXMLString(SetInfo(1), ColnEntVar, dsFlds, StrRtnErrMsg, StrDetXmlSchema)
            FnPageInitFuncs = SetInfo(0)
            FnExecuteTask()
        Catch
            Throw
        End Try
    End Function
    ''' <summary>
    ''' With a function name, builds one JavaScript call per "|"-separated task. For example, "A|B"
    ''' with FnExecuteTasks gives "FnExecuteTasks('A');FnExecuteTasks('B');". With an empty function
    ''' name, it runs FnExeCuteServerTasks on each part instead and returns Nothing.
    ''' </summary>
    Private Function FnSplitTaskGrp(ByVal Value As String, ByVal FnName As String) As String
        Dim strTasks As String()
        Dim len As Integer
        Dim i As Integer
        Try
            strTasks = Split(Value, "|")
            len = strTasks.Length - 1
            For i = 0 To len
                If FnName <> "" Then
                    ' The result starts as Nothing, which the & operator treats as an empty
                    ' string, so the first call appends cleanly.
                    FnSplitTaskGrp = FnSplitTaskGrp & FnName & "('" & strTasks(i) & "');"
                Else
                    FnExeCuteServerTasks(strTasks(i))
                End If
            Next
        Catch
            Throw
        End Try
    End Function
    ''' <summary>
    ''' Keeps evTaskName in ViewState under "ScrTaskName" and does nothing more when that value is
    ''' empty. Otherwise it registers the client calls, runs the same task list on the server, and
    ''' then calls AsgnEntColintoStorage.
    ''' </summary>
    Function FnExecuteTask(Optional ByVal IsFromPB As Boolean = False) As String
        Try
            ViewState("ScrTaskName") = FnRtnColValue("evTaskName")
            If ViewState("ScrTaskName") <> "" Then
                Dim strJScriptString As String
                'checking whether task is having any other tasks
                strJScriptString = "<SCRIPT language='javascript'>" & FnSplitTaskGrp(ViewState("ScrTaskName"), "FnExecuteTasks") & "</SCRIPT>"
                ' The script key depends on IsFromPB. A registration whose key is already used in
                ' the request is ignored, so different keys let both scripts be emitted in one
                ' request.
                If IsFromPB = False Then
                    RegisterStartupScript("ExecuteTask", strJScriptString)
                Else
                    RegisterStartupScript("DefaultExecuteTask", strJScriptString)
                End If
                'calling task(PB/OM) in Server tasks
                FnSplitTaskGrp(ViewState("ScrTaskName"), "")
                ' AsgnEntColintoStorage is reached only when a task name was present, and only
                ' after every server task has run.
                AsgnEntColintoStorage()
            End If
        Catch
            Throw
        End Try
    End Function

End Class
