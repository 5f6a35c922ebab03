' Moves the Buying Entry page's values between its input controls and the shared dataset dsFlds,
' and sends that dataset to a server-side manager object. dsFlds holds three tables: TBLCONTROL
' keeps the visible fields in row 0, TBLCONTROLDEF keeps the hidden-field values in row 0, and
' TBLOMTASK keeps task rows. FnAssignToDataset copies controls into the dataset and
' FnRetriveFromDs copies the dataset back into the controls. The execute, print, UI-event and
' page-init functions serialise the dataset, send it to objOMan, hand the reply back with dsFlds,
' and then run the returned tasks through FnExecuteTask. Every method's Catch only rethrows, so
' all errors reach the caller.
Imports Microsoft.VisualBasic
Imports System
Imports System.Web
Imports System.Data.SqlClient
Imports System.Web.UI
Imports System.Web.UI.WebControls
Imports System.Web.UI.HtmlControls
Imports System.XML
Imports System.Data
Imports System.Math
Imports WELNONO.TTException
Imports System.Web.UI.Page
Imports TTLoger.TTError
Imports WELNONOFRW.FRW

Partial Public Class UL_BuyingEntry_View
    Inherits System.Web.UI.Page

    ''' <summary>
    ''' Copies each input control's Text into row 0 of TBLCONTROL and each hidden field's Value into
    ''' row 0 of TBLCONTROLDEF. The server calls send only what this method has written, so it must
    ''' run before them; FnPageInitFuncs is the one that sends without calling it.
    ''' </summary>
    Public Function FnAssignToDataset()
        Try
            'Begin TT Script Editor For Assign To Dataset
            Dim drFNew As DataRow
            Dim drFNewHDef As DataRow
            Dim drFNewODt As DataRow
            Dim drFRow As DataRow
            Dim drFDefRow As DataRow
            ' Each table must have a row before Rows(0) is read, so an empty table gets one blank
            ' row first; a table that already has rows keeps them, and only the first row is
            ' overwritten.
            If dsFlds.Tables("TBLCONTROL").Rows.Count <= 0 Then
                drFNew = dsFlds.Tables("TBLCONTROL").NewRow()
                dsFlds.Tables("TBLCONTROL").Rows.Add(drFNew)
            End If
            drFRow = dsFlds.Tables("TBLCONTROL").Rows(0)
            ' All values are stored as the controls' text strings, including the numeric and date
            ' fields, so any parsing or conversion happens after the dataset leaves this page.
            drFRow("AcctID") = CType(TXTAcctID, TTtext.FRW.TTtext).Text.ToString
            drFRow("FundType") = CType(TXTFundType, TTtext.FRW.TTtext).Text.ToString
            drFRow("LockInType") = CType(TXTLockInType, TTtext.FRW.TTtext).Text.ToString
            drFRow("InvestmentType") = CType(TXTInvestmentType, TTtext.FRW.TTtext).Text.ToString
            drFRow("Quantity") = CType(TXTQuantity, TTtext.FRW.TTtext).Text.ToString
            ' BuyDate is read from a date control, while VoucherDate comes from a plain text box;
            ' the same split appears in the retrieve, clear and enable methods.
            drFRow("BuyDate") = CType(TTDBuyDate, TTDateWeb.TTControl.TTDateWeb).Text.ToString
            drFRow("NAVPrice") = CType(TXTNAVPrice, TTtext.FRW.TTtext).Text.ToString
            drFRow("Brokerageamt") = CType(TXTBrokerageamt, TTtext.FRW.TTtext).Text.ToString
            drFRow("Netrate") = CType(TXTNetrate, TTtext.FRW.TTtext).Text.ToString
            drFRow("STT") = CType(TXTSTT, TTtext.FRW.TTtext).Text.ToString
            drFRow("TotalValue") = CType(TXTTotalValue, TTtext.FRW.TTtext).Text.ToString
            drFRow("VoucherDate") = CType(TXTVoucherDate, TTtext.FRW.TTtext).Text.ToString
            drFRow("VoucherNo") = CType(TXTVoucherNo, TTtext.FRW.TTtext).Text.ToString
            drFRow("ChequeNo") = CType(TXTChequeNo, TTtext.FRW.TTtext).Text.ToString
            drFRow("BankAccount") = CType(TXTBankAccount, TTtext.FRW.TTtext).Text.ToString
            drFRow("Broker") = CType(TXTBroker, TTtext.FRW.TTtext).Text.ToString
            drFRow = Nothing

            ' TBLCONTROLDEF carries page state rather than user input: the HDU_PK_ID, URL,
            ' DynTlBrChange and DisableAll hidden fields, each written to a column of the same
            ' name.
            If dsFlds.Tables("TBLCONTROLDEF").Rows.Count <= 0 Then
                drFNewHDef = dsFlds.Tables("TBLCONTROLDEF").NewRow()
                dsFlds.Tables("TBLCONTROLDEF").Rows.Add(drFNewHDef)
            End If
            drFDefRow = dsFlds.Tables("TBLCONTROLDEF").Rows(0)
            ' Hidden-field values are read from Value, unlike the visible controls, which are read
            ' from Text.
            drFDefRow("HDU_PK_ID") = HDN_HDU_PK_ID.Value.ToString
            drFDefRow("URL") = HDN_URL.Value.ToString
            drFDefRow("DynTlBrChange") = HdnDynTlBrChange.Value.ToString
            drFDefRow("DisableAll") = HDNDisableAll.Value.ToString
            drFDefRow = Nothing

            ' TBLOMTASK is given a row if it has none, but no values are written to it here;
            ' ProcClearOMTaskDS then receives the whole dataset.
            If dsFlds.Tables("TBLOMTASK").Rows.Count <= 0 Then
                drFNewODt = dsFlds.Tables("TBLOMTASK").NewRow()
                dsFlds.Tables("TBLOMTASK").Rows.Add(drFNewODt)
            End If
            ' Called after the control and definition rows are filled, so these writes are already
            ' in dsFlds when the task table is processed.
            ProcClearOMTaskDS(dsFlds)
        Catch
            Throw
        End Try
        'End TT Script Editor
    End Function


    ''' <summary>
    ''' Reverse of FnAssignToDataset: fills the controls from row 0 of TBLCONTROL and TBLCONTROLDEF,
    ''' creating empty rows when a table has none so the read cannot fail on a missing row.
    ''' </summary>
    Public Function FnRetriveFromDs()
        Try
            'Assign fields to record status controls
            Me.sbRecStatus.InnerText = FnRtnColValue("evRecStatus")
            Me.sbRecModifiedStatus.InnerText = FnRtnColValue("evRecModifiedStatus")
            Me.sbModifiedBy.InnerText = FnRtnColValue("evModifiedBy")
            Me.sbModifiedDate.InnerText = FnRtnColValue("evModifiedDate")
            Dim drFNew As DataRow
            Dim drFNewHDef As DataRow
            Dim drFNewODt As DataRow
            Dim drFRow As DataRow
            Dim drFDefRow As DataRow
            ' If the table was empty, the new row is blank and every control below gets whatever
            ' FnChkDBNull returns for an empty cell.
            If dsFlds.Tables("TBLCONTROL").Rows.Count <= 0 Then
                drFNew = dsFlds.Tables("TBLCONTROL").NewRow()
                dsFlds.Tables("TBLCONTROL").Rows.Add(drFNew)
            End If
            drFRow = dsFlds.Tables("TBLCONTROL").Rows(0)
            ' Each cell is passed through FnChkDBNull with the type name "String" before the cast
            ' to String, so a DBNull cell is never cast directly.
            CType(TXTAcctID, TTtext.FRW.TTtext).Text = CType(FnChkDBNull(drFRow("AcctID"), "String"), String)
            CType(TXTFundType, TTtext.FRW.TTtext).Text = CType(FnChkDBNull(drFRow("FundType"), "String"), String)
            CType(TXTLockInType, TTtext.FRW.TTtext).Text = CType(FnChkDBNull(drFRow("LockInType"), "String"), String)
            CType(TXTInvestmentType, TTtext.FRW.TTtext).Text = CType(FnChkDBNull(drFRow("InvestmentType"), "String"), String)
            CType(TXTQuantity, TTtext.FRW.TTtext).Text = CType(FnChkDBNull(drFRow("Quantity"), "String"), String)
            CType(TTDBuyDate, TTDateWeb.TTControl.TTDateWeb).Text = CType(FnChkDBNull(drFRow("BuyDate"), "String"), String)
            CType(TXTNAVPrice, TTtext.FRW.TTtext).Text = CType(FnChkDBNull(drFRow("NAVPrice"), "String"), String)
            CType(TXTBrokerageamt, TTtext.FRW.TTtext).Text = CType(FnChkDBNull(drFRow("Brokerageamt"), "String"), String)
            CType(TXTNetrate, TTtext.FRW.TTtext).Text = CType(FnChkDBNull(drFRow("Netrate"), "String"), String)
            CType(TXTSTT, TTtext.FRW.TTtext).Text = CType(FnChkDBNull(drFRow("STT"), "String"), String)
            CType(TXTTotalValue, TTtext.FRW.TTtext).Text = CType(FnChkDBNull(drFRow("TotalValue"), "String"), String)
            CType(TXTVoucherDate, TTtext.FRW.TTtext).Text = CType(FnChkDBNull(drFRow("VoucherDate"), "String"), String)
            CType(TXTVoucherNo, TTtext.FRW.TTtext).Text = CType(FnChkDBNull(drFRow("VoucherNo"), "String"), String)
            CType(TXTChequeNo, TTtext.FRW.TTtext).Text = CType(FnChkDBNull(drFRow("ChequeNo"), "String"), String)
            CType(TXTBankAccount, TTtext.FRW.TTtext).Text = CType(FnChkDBNull(drFRow("BankAccount"), "String"), String)
            CType(TXTBroker, TTtext.FRW.TTtext).Text = CType(FnChkDBNull(drFRow("Broker"), "String"), String)
            drFRow = Nothing

            If dsFlds.Tables("TBLCONTROLDEF").Rows.Count <= 0 Then
                drFNewHDef = dsFlds.Tables("TBLCONTROLDEF").NewRow()
                dsFlds.Tables("TBLCONTROLDEF").Rows.Add(drFNewHDef)
            End If
            drFDefRow = dsFlds.Tables("TBLCONTROLDEF").Rows(0)
            ' The hidden fields are restored last, so page state such as DisableAll matches the
            ' record that was just loaded.
            HDN_HDU_PK_ID.Value = CType(FnChkDBNull(drFDefRow("HDU_PK_ID"), "String"), String)
            HDN_URL.Value = CType(FnChkDBNull(drFDefRow("URL"), "String"), String)
            HdnDynTlBrChange.Value = CType(FnChkDBNull(drFDefRow("DynTlBrChange"), "String"), String)
            HDNDisableAll.Value = CType(FnChkDBNull(drFDefRow("DisableAll"), "String"), String)
            drFDefRow = Nothing

            If dsFlds.Tables("TBLOMTASK").Rows.Count <= 0 Then
                drFNewODt = dsFlds.Tables("TBLOMTASK").NewRow()
                dsFlds.Tables("TBLOMTASK").Rows.Add(drFNewODt)
            End If
            ' Unlike FnAssignToDataset, which ends with ProcClearOMTaskDS, the retrieve ends by
            ' passing the dataset to FnGetOMTaskGroup.
            FnGetOMTaskGroup(dsFlds)
        Catch
            Throw
        End Try
    End Function
    Public Function FnClearParentFrmCtls()
        'Clear Parent Form Ctls
        Try

        Catch
            Throw
        End Try
    End Function
    ''' <summary>
    ''' Blanks the same sixteen visible controls and four hidden fields that FnAssignToDataset
    ''' reads; it changes only the page, not dsFlds (FnClearDataset does that).
    ''' </summary>
    Public Function FnClearCtls()
        'Clear From Ctls
        Try
            CType(TXTAcctID, TTtext.FRW.TTtext).Text = ""
            CType(TXTFundType, TTtext.FRW.TTtext).Text = ""
            CType(TXTLockInType, TTtext.FRW.TTtext).Text = ""
            CType(TXTInvestmentType, TTtext.FRW.TTtext).Text = ""
            CType(TXTQuantity, TTtext.FRW.TTtext).Text = ""
            CType(TTDBuyDate, TTDateWeb.TTControl.TTDateWeb).Text = ""
            CType(TXTNAVPrice, TTtext.FRW.TTtext).Text = ""
            CType(TXTBrokerageamt, TTtext.FRW.TTtext).Text = ""
            CType(TXTNetrate, TTtext.FRW.TTtext).Text = ""
            CType(TXTSTT, TTtext.FRW.TTtext).Text = ""
            CType(TXTTotalValue, TTtext.FRW.TTtext).Text = ""
            CType(TXTVoucherDate, TTtext.FRW.TTtext).Text = ""
            CType(TXTVoucherNo, TTtext.FRW.TTtext).Text = ""
            CType(TXTChequeNo, TTtext.FRW.TTtext).Text = ""
            CType(TXTBankAccount, TTtext.FRW.TTtext).Text = ""
            CType(TXTBroker, TTtext.FRW.TTtext).Text = ""

            ' The hidden page-state fields are cleared too, so a FnAssignToDataset call after this
            ' writes empty strings into TBLCONTROLDEF.
            HDN_HDU_PK_ID.Value = ""
            HDN_URL.Value = ""
            HdnDynTlBrChange.Value = ""
            HDNDisableAll.Value = ""
        Catch
            Throw
        End Try
    End Function
    Public Function FnClearParentFrmKeyCtls()
        'Clear Paernt Form Key Ctls
        Try
        Catch
            Throw
        End Try
    End Function
    Public Function FnClearKeyCtls()
        'Clear Key Ctls
        Try
        Catch
            Throw
        End Try
    End Function
    ''' <summary>
    ''' Puts focus on TXTAcctID, the first entry field, through SetFocus with its control ID.
    ''' </summary>
    Public Function FnFocusToFirstCtl()
        Try
            If IsChildPage = True Then
                ' Focus is only set when the box is enabled, so FnShowNonKeyFlds enables the
                ' controls before calling this method.
                If CType(TXTAcctID, TTtext.FRW.TTtext).Enabled = True Then
                    SetFocus("TXTAcctID")
                End If
            Else
                If CType(TXTAcctID, TTtext.FRW.TTtext).Enabled = True Then
                    SetFocus("TXTAcctID")
                End If
            End If
        Catch
            Throw
        End Try

    End Function
    Public Function FnEnableParentFrmCtls(ByVal Enabled As Boolean)
        Try
            'Enable Parent Form Ctls
        Catch
            Throw
        End Try
    End Function
    ''' <summary>
    ''' Sets Enabled on every visible entry control to the same value; the hidden fields are not
    ''' touched.
    ''' </summary>
    Public Function FnEnableCtls(ByVal Enabled As Boolean)
        Try
            'Enable Form Ctls
            CType(TXTAcctID, TTtext.FRW.TTtext).Enabled = Enabled
            CType(TXTFundType, TTtext.FRW.TTtext).Enabled = Enabled
            CType(TXTLockInType, TTtext.FRW.TTtext).Enabled = Enabled
            CType(TXTInvestmentType, TTtext.FRW.TTtext).Enabled = Enabled
            CType(TXTQuantity, TTtext.FRW.TTtext).Enabled = Enabled
            CType(TTDBuyDate, TTDateWeb.TTControl.TTDateWeb).Enabled = Enabled
            CType(TXTNAVPrice, TTtext.FRW.TTtext).Enabled = Enabled
            CType(TXTBrokerageamt, TTtext.FRW.TTtext).Enabled = Enabled
            CType(TXTNetrate, TTtext.FRW.TTtext).Enabled = Enabled
            CType(TXTSTT, TTtext.FRW.TTtext).Enabled = Enabled
            CType(TXTTotalValue, TTtext.FRW.TTtext).Enabled = Enabled
            CType(TXTVoucherDate, TTtext.FRW.TTtext).Enabled = Enabled
            CType(TXTVoucherNo, TTtext.FRW.TTtext).Enabled = Enabled
            CType(TXTChequeNo, TTtext.FRW.TTtext).Enabled = Enabled
            CType(TXTBankAccount, TTtext.FRW.TTtext).Enabled = Enabled
            CType(TXTBroker, TTtext.FRW.TTtext).Enabled = Enabled
        Catch
            Throw
        End Try
    End Function
    Public Function FnEnableParentFrmBtnCtls(ByVal Enabled As Boolean)
        Try
            'Enable Parent form Button Ctls
        Catch
            Throw
        End Try
    End Function
    Public Function FnEnableBtnCtls(ByVal Enabled As Boolean)
        Try
            'Enable Form Button Ctls
        Catch
            Throw
        End Try
    End Function
    Public Function FnEnableParentFrmKeyCtls(ByVal Enabled As Boolean)
        Try
            'Enable Parent Form Ctls
        Catch
            Throw
        End Try
    End Function

    Public Function FnEnableKeyCtls(ByVal Enabled As Boolean)
        Try
            'Enable Key Ctls
        Catch
            Throw
        End Try
    End Function
    Public Function FnEnableParentFrmSubKeyCtls(ByVal Enabled As Boolean)
        Try
            'Enable Parent Form Ctls of the detail Subform
        Catch
            Throw
        End Try
    End Function
    Public Function FnEnableSubKeyCtls(ByVal Enabled As Boolean)
        Try
            'Enable Form Ctls of the detail Subform
        Catch
            Throw
        End Try
    End Function
    Public Function FnEnableParentFrmSubCtls(ByVal Enabled As Boolean)
        Try
            'Enable Parent Form Ctls of the detail Subform
        Catch
            Throw
        End Try
    End Function
    Public Function FnEnableSubCtls(ByVal Enabled As Boolean)
        Try
            'Enable Form Ctls of the detail Subform
        Catch
            Throw
        End Try
    End Function
    ''' <summary>
    ''' Copies one cell into the Hdnxml hidden field only when SetXml is True; with False it changes
    ''' nothing.
    ''' </summary>
    Public Function FnGetOrSetAddDet(ByVal CtlName As String, ByVal TableName As String, ByVal SetXml As Boolean)
        Try
            'Add the CtlName to the Valid Controls Fields
            'Get or Set the Xml From Hdnxml.value
            If SetXml = True Then
                ' Reads row 0 of the named table, so that table must already have a row and the
                ' cell must hold a value that converts to String, or the cast throws and the Catch
                ' rethrows it.
                Me.Hdnxml.Value = CType(dsFlds.Tables(TableName).Rows(0).Item(CtlName), String)
            End If
        Catch
            Throw
        End Try
    End Function
    ''' <summary>
    ''' Writes empty strings into the same dataset columns that FnAssignToDataset fills, instead of
    ''' deleting rows, so row 0 of each table still exists for later reads.
    ''' </summary>
    Public Function FnClearDataset()
        'Clear Table In DataSet
        Try
            Dim drFNew As DataRow
            Dim drFNewHDef As DataRow
            Dim drFNewODt As DataRow
            Dim drFRow As DataRow
            Dim drFDefRow As DataRow
            If dsFlds.Tables("TBLCONTROL").Rows.Count <= 0 Then
                drFNew = dsFlds.Tables("TBLCONTROL").NewRow()
                dsFlds.Tables("TBLCONTROL").Rows.Add(drFNew)
            End If
            drFRow = dsFlds.Tables("TBLCONTROL").Rows(0)
            ' After this, FnRetriveFromDs would load empty strings into the controls, which
            ' matches what FnClearCtls leaves on screen.
            drFRow("AcctID") = ""
            drFRow("FundType") = ""
            drFRow("LockInType") = ""
            drFRow("InvestmentType") = ""
            drFRow("Quantity") = ""
            drFRow("BuyDate") = ""
            drFRow("NAVPrice") = ""
            drFRow("Brokerageamt") = ""
            drFRow("Netrate") = ""
            drFRow("STT") = ""
            drFRow("TotalValue") = ""
            drFRow("VoucherDate") = ""
            drFRow("VoucherNo") = ""
            drFRow("ChequeNo") = ""
            drFRow("BankAccount") = ""
            drFRow("Broker") = ""
            drFRow = Nothing

            If dsFlds.Tables("TBLCONTROLDEF").Rows.Count <= 0 Then
                drFNewHDef = dsFlds.Tables("TBLCONTROLDEF").NewRow()
                dsFlds.Tables("TBLCONTROLDEF").Rows.Add(drFNewHDef)
            End If
            drFDefRow = dsFlds.Tables("TBLCONTROLDEF").Rows(0)
            drFDefRow("HDU_PK_ID") = ""
            drFDefRow("URL") = ""
            drFDefRow("DynTlBrChange") = ""
            drFDefRow("DisableAll") = ""
            drFDefRow = Nothing

            If dsFlds.Tables("TBLOMTASK").Rows.Count <= 0 Then
                drFNewODt = dsFlds.Tables("TBLOMTASK").NewRow()
                dsFlds.Tables("TBLOMTASK").Rows.Add(drFNewODt)
            End If
            ' The task table is handled the same way as at the end of FnAssignToDataset, through
            ' ProcClearOMTaskDS.
            ProcClearOMTaskDS(dsFlds)

        Catch
            Throw
        End Try
    End Function
    ''' <summary>
    ''' Turns the non-key entry controls on or off. On a child page the parent-form calls always get
    ''' False whatever the argument is; otherwise they follow ShwNonKeyflds.
    ''' </summary>
    Public Function FnShowNonKeyFlds(ByVal ShwNonKeyflds As Boolean, Optional ByVal IsSetFocus As Boolean = True)
        Try
            ' IsChildPage decides only what the parent-form calls receive; this page's own
            ' controls always follow the argument.
            If IsChildPage = True Then
                Call FnEnableParentFrmCtls(False)
                Call FnEnableParentFrmSubCtls(False)
            Else
                Call FnEnableParentFrmCtls(ShwNonKeyflds)
                Call FnEnableParentFrmSubCtls(ShwNonKeyflds)
            End If
            ' The controls are enabled before FnFocusToFirstCtl runs, because that method checks
            ' TXTAcctID.Enabled and would skip the focus if the box were still disabled.
            Call FnEnableCtls(ShwNonKeyflds)
            Call FnEnableSubCtls(ShwNonKeyflds)
            ' Focus only moves when the fields are being shown; disabling them leaves focus where
            ' it was.
            If ShwNonKeyflds = True Then
                Call FnFocusToFirstCtl()
            End If

        Catch
            Throw
        End Try

    End Function
    Public Function FnFocusToFirstKCtl()
        Try
            If IsChildPage = True Then
            Else
            End If
        Catch
            Throw
        End Try

    End Function
    ''' <summary>
    ''' Save path: copies controls into dsFlds, stamps the time, sends the serialised dataset to
    ''' objOMan.FnSetToDB, passes the reply with dsFlds to FuncGetXMLString, returns the first reply
    ''' string, then runs any returned tasks.
    ''' </summary>
    Public Function FnExecuteValues()
        Try
            ' Declares indices 0 and 1; the array is replaced by the one FnSetToDB returns, and
            ' both indices are read below.
            Dim strAllValidationXML(1) As String
            ' Must come first so the XML built below contains what is currently on screen.
            FnAssignToDataset()
            ' evDateTime is set to the current stamp in Global_asax.DateFormat before serialising,
            ' so each request carries its own time.
            Call FnChangeColValues("evDateTime", FnDateTimeStamp(Global_asax.DateFormat), False)
            ' FuncSetXMLString builds the request from ColnEntVar and dsFlds; blnAllowOverride is
            ' passed through to the manager unchanged.
            strAllValidationXML = objOMan.FnSetToDB(objXmlMsg.FuncSetXMLString(ColnEntVar, dsFlds, StrErrMsg), blnAllowOverride)
            ' Element 1 of the reply is passed with ColnEntVar and dsFlds, along with StrRtnErrMsg
            ' and StrDetXmlSchema, so the reply is handled before the task name is read.
            objXmlMsg.FuncGetXMLString(strAllValidationXML(1), ColnEntVar, dsFlds, StrRtnErrMsg, StrDetXmlSchema)
            ' Element 0 of the reply becomes this function's return value.
            FnExecuteValues = strAllValidationXML(0)
            ' Runs after the reply has been handled, so the evTaskName it reads comes from this
            ' request.
            FnExecuteTask()
        Catch
            Throw
        End Try

    End Function
    ''' <summary>
    ''' Takes the same steps as FnExecuteValues: assign, stamp, send via FnSetToDB, pass the reply
    ''' to FuncGetXMLString, return element 0 and run tasks.
    ''' </summary>
    Public Function FnPrintValues()
        Try
            Dim strAllValidationXML(1) As String
            FnAssignToDataset()
            Call FnChangeColValues("evDateTime", FnDateTimeStamp(Global_asax.DateFormat), False)
            strAllValidationXML = objOMan.FnSetToDB(objXmlMsg.FuncSetXMLString(ColnEntVar, dsFlds, StrErrMsg), blnAllowOverride)
            objXmlMsg.FuncGetXMLString(strAllValidationXML(1), ColnEntVar, dsFlds, StrRtnErrMsg, StrDetXmlSchema)
            FnPrintValues = strAllValidationXML(0)
            FnExecuteTask()
        Catch
            Throw
        End Try

    End Function
    ''' <summary>
    ''' Sends a control event to the server. The control name and event name go to FnCallFrmUIEvent
    ''' together with the current dataset XML, and the reply is handled the same way as in
    ''' FnExecuteValues.
    ''' </summary>
    Public Function FnUIEventRtnFuncs(ByVal CtlName As String, ByVal EventName As String) As String
        Try
            Dim strAllValidationXML(1) As String
            FnAssignToDataset()
            Call FnChangeColValues("evDateTime", FnDateTimeStamp(Global_asax.DateFormat), False)
            ' The manager's result is cast to a string array, so it must return at least two
            ' elements for the indices read below.
            strAllValidationXML = CType(objOMan.FnCallFrmUIEvent(objXmlMsg.FuncSetXMLString(ColnEntVar, dsFlds, StrErrMsg), CtlName, EventName, blnAllowOverride), String())
            objXmlMsg.FuncGetXMLString(strAllValidationXML(1), ColnEntVar, dsFlds, StrRtnErrMsg, StrDetXmlSchema)
            FnUIEventRtnFuncs = strAllValidationXML(0)
            FnExecuteTask()
        Catch
            Throw
        End Try
    End Function
    ''' <summary>
    ''' Page-initialisation call to objOMan.FnInitPage. It does not call FnAssignToDataset, so it
    ''' sends dsFlds as it stands rather than the current control values.
    ''' </summary>
    Public Function FnPageInitFuncs() As String
        Try
            Dim strAllValidationXML(1) As String
            ' The timestamp is still refreshed, so evDateTime is current even though the control
            ' values are not copied first.
            Call FnChangeColValues("evDateTime", FnDateTimeStamp(Global_asax.DateFormat), False)
            strAllValidationXML = objOMan.FnInitPage(objXmlMsg.FuncSetXMLString(ColnEntVar, dsFlds, StrErrMsg), blnAllowOverride)
            objXmlMsg.FuncGetXMLString(strAllValidationXML(1), ColnEntVar, dsFlds, StrRtnErrMsg, StrDetXmlSchema)
            FnPageInitFuncs = strAllValidationXML(0)
            FnExecuteTask()
        Catch
            Throw
        End Try
    End Function
    ''' <summary>
    ''' Splits a "|"-separated list of task names. With a function name it returns one JavaScript
    ''' call per task, for example "A|B" with "FnExecuteTasks" gives
    ''' FnExecuteTasks('A');FnExecuteTasks('B');. With an empty name it passes each task to
    ''' FnExeCuteServerTasks.
    ''' </summary>
    Private Function FnSplitTaskGrp(ByVal Value As String, ByVal FnName As String) As String
        Try
            Dim split1 As String()
            Dim count As Integer
            Dim j As Integer
            ' Split keeps empty pieces, so "A||B" produces three entries, one of them empty, and
            ' each piece is emitted or run.
            split1 = Split(Value, "|")
            count = split1.Length - 1
            For j = 0 To count Step 1
                ' The return value starts as Nothing, which & treats as an empty string, so the
                ' first call text has no prefix.
                If FnName <> "" Then
                    FnSplitTaskGrp = FnSplitTaskGrp & (FnName + "('") & split1(j) & "');"
                Else
                    ' In this branch nothing is appended, so the function returns Nothing;
                    ' FnExecuteTask ignores the return value when it calls this way.
                    FnExeCuteServerTasks(split1(j))
                End If
            Next
        Catch
            Throw
        End Try
    End Function
    ''' <summary>
    ''' Reads evTaskName and, when it is not empty, registers a startup script that calls
    ''' FnExecuteTasks in the browser once for each task. It then passes the same list to the
    ''' server-side task branch and calls AsgnEntColintoStorage.
    ''' </summary>
    Public Function FnExecuteTask(Optional ByVal IsFromPB As Boolean = False) As String
        Try
            ' The task list is kept in ViewState under ScrTaskName, so it stays with the page
            ' across postbacks.
            ViewState("ScrTaskName") = FnRtnColValue("evTaskName")
            Dim StrScript As String
            ' When no task name was returned, no script is registered and neither the server-side
            ' branch nor AsgnEntColintoStorage runs.
            If ViewState("ScrTaskName") <> "" Then
                StrScript = "<SCRIPT language='javascript'>" & FnSplitTaskGrp(ViewState("ScrTaskName"), "FnExecuteTasks") & "</SCRIPT>"
                ' RegisterStartupScript ignores a second script registered under the same key in
                ' one request, so calls with IsFromPB True use their own key to avoid being
                ' dropped by an earlier ExecuteTask registration.
                If IsFromPB = False Then
                    RegisterStartupScript("ExecuteTask", StrScript)
                Else
                    RegisterStartupScript("DefaultExecuteTask", StrScript)
                End If
                ' The second pass with an empty function name runs each task on the server side
                ' after the browser script has been registered.
                FnSplitTaskGrp(ViewState("ScrTaskName"), "")
                ' Called only when there were tasks, after both passes.
                Call AsgnEntColintoStorage()
            End If
        Catch
            Throw
        End Try
    End Function
    ''' <summary>
    ''' Returns a fixed XML list that pairs each dataset column name with its display caption, one
    ''' Table element per field, sorted by name. PGCaption holds the page title, and AcctID is the
    ''' only field whose caption differs from its column name.
    ''' </summary>
    Public Function FnXMLforCaption() As String
        Try
            FnXMLforCaption = "<DETAIL>" & _
                                          "  <Table>" & _
                                          "    <PageCtlName>AcctID</PageCtlName>" & _
                                          "    <PageCtlCaption>Account ID</PageCtlCaption>" & _
                                          "  </Table>" & _
                                          "  <Table>" & _
                                          "    <PageCtlName>BankAccount</PageCtlName>" & _
                                          "    <PageCtlCaption>BankAccount</PageCtlCaption>" & _
                                          "  </Table>" & _
                                          "  <Table>" & _
                    "    <PageCtlName>Broker</PageCtlName>" & _
                                          "    <PageCtlCaption>Broker</PageCtlCaption>" & _
                                          "  </Table>" & _
                                          "  <Table>" & _
                    "    <PageCtlName>Brokerageamt</PageCtlName>" & _
                                          "    <PageCtlCaption>Brokerageamt</PageCtlCaption>" & _
                                          "  </Table>" & _
                                          "  <Table>" & _
                    "    <PageCtlName>BuyDate</PageCtlName>" & _
                                          "    <PageCtlCaption>BuyDate</PageCtlCaption>" & _
                                          "  </Table>" & _
                                          "  <Table>" & _
                    "    <PageCtlName>ChequeNo</PageCtlName>" & _
                                          "    <PageCtlCaption>ChequeNo</PageCtlCaption>" & _
                                          "  </Table>" & _
                                          "  <Table>" & _
                    "    <PageCtlName>FundType</PageCtlName>" & _
                                          "    <PageCtlCaption>FundType</PageCtlCaption>" & _
                                          "  </Table>" & _
                                          "  <Table>" & _
                    "    <PageCtlName>InvestmentType</PageCtlName>" & _
                                          "    <PageCtlCaption>InvestmentType</PageCtlCaption>" & _
                                          "  </Table>" & _
                                          "  <Table>" & _
                    "    <PageCtlName>LockInType</PageCtlName>" & _
                                          "    <PageCtlCaption>LockInType</PageCtlCaption>" & _
                                          "  </Table>" & _
                                          "  <Table>" & _
                    "    <PageCtlName>NAVPrice</PageCtlName>" & _
                                          "    <PageCtlCaption>NAVPrice</PageCtlCaption>" & _
                                          "  </Table>" & _
                                          "  <Table>" & _
                    "    <PageCtlName>Netrate</PageCtlName>" & _
                                          "    <PageCtlCaption>Netrate</PageCtlCaption>" & _
                                          "  </Table>" & _
                                          "  <Table>" & _
                                          "    <PageCtlName>PGCaption</PageCtlName>" & _
                                          "    <PageCtlCaption>Buying Entry</PageCtlCaption>" & _
                                          "  </Table>" & _
                                          "  <Table>" & _
                    "    <PageCtlName>Quantity</PageCtlName>" & _
                                          "    <PageCtlCaption>Quantity</PageCtlCaption>" & _
                                          "  </Table>" & _
                                          "  <Table>" & _
                    "    <PageCtlName>STT</PageCtlName>" & _
                                          "    <PageCtlCaption>STT</PageCtlCaption>" & _
                                          "  </Table>" & _
                                          "  <Table>" & _
                    "    <PageCtlName>TotalValue</PageCtlName>" & _
                                          "    <PageCtlCaption>TotalValue</PageCtlCaption>" & _
                                          "  </Table>" & _
                                          "  <Table>" & _
                    "    <PageCtlName>VoucherDate</PageCtlName>" & _
                                          "    <PageCtlCaption>VoucherDate</PageCtlCaption>" & _
                                          "  </Table>" & _
                                          "  <Table>" & _
                    "    <PageCtlName>VoucherNo</PageCtlName>" & _
                                          "    <PageCtlCaption>VoucherNo</PageCtlCaption>" & _
                                          "  </Table>" & _
                                          "</DETAIL>"

        Catch
            Throw
        End Try
    End Function
    Private Function FnExeCuteServerTasks(ByVal TaskName As String)
    End Function
End Class
