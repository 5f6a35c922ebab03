' Manages the agent page's two entry modes and its round trips to the server. FnShowNonKeyFlds
' flips the page between key entry (branch and agent IDs) and detail entry by giving the two
' control groups opposite flags and then placing focus. FnExecuteValues, FnPrintValues,
' FnUIEventRtnFuncs and FnPageInitFuncs each stamp evDateTime on the shared dataset dsFlds, send
' it as XML through objOMan, reload dsFlds from the reply and then call FnExecuteTask.
' FnExecuteTask turns the |-separated evTaskName from that reply into browser script calls and
' server task calls. FnClearDataset blanks row 0 of the page's tables.
Option Strict Off
Option Explicit On

Imports System.Math
Imports System.Data.SqlTypes

Imports OM = WELNONO.OM_Loans
Imports FB = WELNONOFRW.FRW


Partial Public Class UL_DSAgentCreation_Add
    Inherits System.Web.UI.Page

    Function FnEnableParentFrmBtnCtls(ByVal Enabled As Boolean)
        Try
        Catch ex As Exception
            Throw
        End Try
    End Function
    Function FnEnableBtnCtls(ByVal Enabled As Boolean)
        Try
        Catch ex As Exception
            Throw
        End Try
    End Function
    ''' <summary>
    ''' Called from FnShowNonKeyFlds with False on a child page and with the inverse of the non-key
    ''' flag otherwise, so parent key controls follow the same mode as this page's key controls.
    ''' </summary>
    Function FnEnableParentFrmKeyCtls(ByVal Enabled As Boolean)
        Try
        Catch ex As Exception
            Throw
        End Try
    End Function
    ''' <summary>
    ''' Switches the branch ID, agent ID and TTDBuilder inputs together; FnShowNonKeyFlds passes the
    ''' inverse of its flag, so these are open only while the user is entering a key.
    ''' </summary>
    Function FnEnableKeyCtls(ByVal Enabled As Boolean)
        Try
            ' CHKPrimary is set to False on every call, whether enabling or disabling, so each
            ' change of mode unchecks it.
            FnSetBlnValue(CHKPrimary, False)
            TXTBrID.Enabled = Enabled
            TXTAgentID.Enabled = Enabled
            TTDBuilder.Enabled = Enabled
        Catch ex As Exception
            Throw
        End Try
    End Function
    Function FnEnableParentFrmSubKeyCtls(ByVal Enabled As Boolean)
        Try
        Catch ex As Exception
            Throw
        End Try
    End Function
    ''' <summary>
    ''' Toggles the two find buttons next to the key fields. They are HTML controls, so Disabled
    ''' takes the inverse of Enabled, and the CSS class is swapped as well so the buttons also look
    ''' disabled.
    ''' </summary>
    Function FnEnableSubKeyCtls(ByVal Enabled As Boolean)
        Try
            TTFTXTBrID.Disabled = Not Enabled
            TTFTXTAgentID.Disabled = Not Enabled
            ' Removing Class first leaves exactly one class value after the Add below, so repeated
            ' calls do not stack find and finddisabled.
            TTFTXTBrID.Attributes.Remove("Class")
            TTFTXTAgentID.Attributes.Remove("Class")
            If Enabled = True Then
                TTFTXTBrID.Attributes.Add("Class", "find")
                TTFTXTAgentID.Attributes.Add("Class", "find")
            Else
                TTFTXTBrID.Attributes.Add("Class", "finddisabled")
                TTFTXTAgentID.Attributes.Add("Class", "finddisabled")
            End If
        Catch ex As Exception
            Throw
        End Try
    End Function
    Function FnEnableParentFrmSubCtls(ByVal Enabled As Boolean)
        Try

        Catch ex As Exception
            Throw
        End Try
    End Function
    Function FnEnableSubCtls(ByVal Enabled As Boolean)
        Try

        Catch ex As Exception
            Throw
        End Try
    End Function
    ''' <summary>
    ''' Only the SetXml branch does anything: it copies the named column of row 0 of TableName into
    ''' the hidden field Hdnxml as text, and with SetXml False the call has no effect. Row 0 must
    ''' exist, and a DBNull value in that column makes CStr throw; an empty string left by
    ''' FnClearDataset passes through as empty.
    ''' </summary>
    Function FnGetOrSetAddDet(ByVal CtlName As String, ByVal TableName As String, ByVal SetXml As Boolean)
        Try
            If SetXml Then
                Hdnxml.Value = CStr(dsFlds.Tables(TableName).Rows(0)(CtlName))
            End If

        Catch ex As Exception
            Throw
        End Try
    End Function
    ''' <summary>
    ''' Brings the page's dataset back to a blank state without recreating it: each of the three
    ''' tables gets a row 0 if it has none, and that row's fields are set to empty strings. Rows
    ''' after row 0 are left as they are. Every column named below must exist in its table, or the
    ''' assignment throws.
    ''' </summary>
    Function FnClearDataset()
        Try
            Dim lNewRow As DataRow
            Dim dr_TBLCONTROLDEF As DataRow
            Dim drOMTask As DataRow
            ' A row is added only when the table is empty, so later calls reuse the same row 0
            ' instead of adding more rows.
            If dsFlds.Tables("SAM_tDSAgentMst").Rows.Count <= 0 Then
                lNewRow = dsFlds.Tables("SAM_tDSAgentMst").NewRow()
                dsFlds.Tables("SAM_tDSAgentMst").Rows.Add(lNewRow)
            End If
            With dsFlds.Tables("SAM_tDSAgentMst").Rows(0)
                .Item("DBrID") = ""
                .Item("BrID") = ""
                .Item("Category") = ""
                .Item("DAgentID") = ""
                .Item("AgentID") = ""
                .Item("AgentName") = ""
                .Item("AgentStatus") = ""
                .Item("JoinDate") = ""
                .Item("ExpiryDate") = ""
                .Item("TDSLimit") = ""
                .Item("Tenure") = ""
                .Item("Adharno") = ""
                .Item("TDSRate") = ""
                .Item("DOB") = ""
                .Item("PAN") = ""
                .Item("Addr1") = ""
                .Item("Addr2") = ""
                .Item("Addr3") = ""
                .Item("resAddr1") = ""
                .Item("resAddr2") = ""
                .Item("resAddr3") = ""
                .Item("FY2") = ""
                .Item("FY3") = ""
                .Item("FY4") = ""
                .Item("FY5") = ""
                .Item("FY1") = ""
                .Item("FY6") = ""
                .Item("ProofID") = ""
                .Item("AddrProofID") = ""
                .Item("LBRID") = ""
                .Item("ConstiCode") = ""
                .Item("LFName") = ""
                .Item("City") = ""
                .Item("resCity") = ""
                .Item("State") = ""
                .Item("resState") = ""
                .Item("Pincode") = ""
                .Item("resPincode") = ""
                .Item("Mobile") = ""
                .Item("Fax") = ""
                .Item("Email") = ""
                .Item("Bank") = ""
                .Item("Branch") = ""
                .Item("Account") = ""
                .Item("GSTNO") = ""
                .Item("TxnID") = ""
                .Item("TxnBrID") = ""
                .Item("TxnDate") = ""
                .Item("Residential") = ""
                .Item("Residential1") = ""
                .Item("Tdsapplic") = ""
                .Item("Gstapplic") = ""
                .Item("enrollno") = ""
            End With
            If dsFlds.Tables("TBLCONTROLDEF").Rows.Count <= 0 Then
                dr_TBLCONTROLDEF = dsFlds.Tables("TBLCONTROLDEF").NewRow()
                dsFlds.Tables("TBLCONTROLDEF").Rows.Add(dr_TBLCONTROLDEF)
            End If
            With dsFlds.Tables("TBLCONTROLDEF").Rows(0)
                .Item("HDU_PK_ID") = ""
                .Item("URL") = ""
                .Item("DynTlBrChange") = ""
                .Item("DisableAll") = ""
            End With
            'Clearing the ROW 0 of OMTask table
            If dsFlds.Tables("TBLOMTASK").Rows.Count <= 0 Then
                drOMTask = dsFlds.Tables("TBLOMTASK").NewRow()
                dsFlds.Tables("TBLOMTASK").Rows.Add(drOMTask)
            End If
            ' By this point TBLOMTASK is sure to have a row 0, so ProcClearOMTaskDS is handed a
            ' dataset whose task table is not empty.
            ProcClearOMTaskDS(dsFlds)
        Catch ex As Exception
            Throw
        End Try
    End Function
    ''' <summary>
    ''' Switches between key mode (ShwNonKeyflds False: key fields and their find buttons open,
    ''' detail fields closed) and detail mode (True: the reverse). On a child page every parent
    ''' frame group gets False whatever the mode; otherwise the parent frame follows the same split
    ''' as this page. Pass IsSetFocus False to change modes without moving the focus.
    ''' </summary>
    Function FnShowNonKeyFlds(ByVal ShwNonKeyflds As Boolean, Optional ByVal IsSetFocus As Boolean = True)
        Try
            If IsChildPage Then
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
            ' The key and non-key groups always receive opposite flags, so the two groups are
            ' never switched the same way in one call.
            FnEnableCtls(ShwNonKeyflds)
            FnEnableSubCtls(ShwNonKeyflds)
            FnEnableKeyCtls(Not ShwNonKeyflds)
            FnEnableSubKeyCtls(Not ShwNonKeyflds)
            ' Focus follows the group just enabled: the first detail control in detail mode, the
            ' branch ID field in key mode.
            If IsSetFocus Then
                If (ShwNonKeyflds = True) Then
                    FnFocusToFirstCtl()
                Else
                    FnFocusToFirstKCtl()
                End If
            End If
        Catch ex As Exception
            Throw
        End Try
    End Function
    ''' <summary>
    ''' Focus goes to TXTBrID only when that box is enabled, whether or not this is a child page; a
    ''' disabled box gets no SetFocus call.
    ''' </summary>
    Function FnFocusToFirstKCtl()
        Try
            If IsChildPage Then
                If TXTBrID.Enabled Then SetFocus("TXTBrID")
            Else
                If TXTBrID.Enabled Then SetFocus("TXTBrID")
            End If
        Catch ex As Exception
            Throw
        End Try
    End Function

    ''' <summary>
    ''' Sends the page data to the server-side save: controls are copied into dsFlds, the dataset is
    ''' stamped and serialised to XML by objXmlMsg, and objOMan.FnSetToDB returns a two-element
    ''' array. Element 1 is the reply XML, parsed back into dsFlds; element 0 is returned to the
    ''' caller.
    ''' </summary>
    Function FnExecuteValues()
        Try
            FnAssignToDataset()
            ' The stamp is the current date in Global_asax.DateFormat, then two spaces, then
            ' TimeOfDay.ToString, for example "<date>  14:05:09.1234567". Now is read once for
            ' both.
            FnChangeColValues("evDateTime", CStr(FnDateTimeStamp(Global_asax.DateFormat)), False)
            Dim strarr(1) As String
            strarr = objOMan.FnSetToDB(objXmlMsg.FuncSetXMLString(ColnEntVar, dsFlds, StrErrMsg), blnAllowOverride)
            ' The reply must be loaded into dsFlds before FnExecuteTask runs, because
            ' FnExecuteTask reads evTaskName from the reloaded dataset; reversing these steps
            ' would act on the task name that was sent rather than the one returned.
            objXmlMsg.FuncGetXMLString(strarr(1), ColnEntVar, dsFlds, StrRtnErrMsg, StrDetXmlSchema)
            FnExecuteValues = strarr(0)
            FnExecuteTask()
        Catch ex As Exception
            Throw
        End Try
    End Function
    ''' <summary>
    ''' Follows the same save round trip as FnExecuteValues, through FnSetToDB, and returns element
    ''' 0 of the reply.
    ''' </summary>
    Function FnPrintValues()
        Try
            FnAssignToDataset()
            FnChangeColValues("evDateTime", CStr(FnDateTimeStamp(Global_asax.DateFormat)), False)
            Dim strarr(1) As String
            strarr = objOMan.FnSetToDB(objXmlMsg.FuncSetXMLString(ColnEntVar, dsFlds, StrErrMsg), blnAllowOverride)
            objXmlMsg.FuncGetXMLString(strarr(1), ColnEntVar, dsFlds, StrRtnErrMsg, StrDetXmlSchema)
            FnPrintValues = strarr(0)
            FnExecuteTask()
        Catch ex As Exception
            Throw
        End Try
    End Function
    ''' <summary>
    ''' Reports a UI event to objOMan: the dataset is refreshed from the controls and stamped, then
    ''' sent with the control name and event name to FnCallFrmUIEvent. The reply is handled as in
    ''' FnExecuteValues, so any tasks the server names in evTaskName are run before element 0 is
    ''' returned.
    ''' </summary>
    Function FnUIEventRtnFuncs(ByVal CtlName As String, ByVal EventName As String) As String
        Try
            FnAssignToDataset()
            FnChangeColValues("evDateTime", CStr(FnDateTimeStamp(Global_asax.DateFormat)), False)
            Dim strarr(1) As String
            strarr = objOMan.FnCallFrmUIEvent(objXmlMsg.FuncSetXMLString(ColnEntVar, dsFlds, StrErrMsg), _
                                    CtlName, EventName, blnAllowOverride)
            objXmlMsg.FuncGetXMLString(strarr(1), ColnEntVar, dsFlds, StrRtnErrMsg, StrDetXmlSchema)
            FnUIEventRtnFuncs = strarr(0)
            FnExecuteTask()
        Catch ex As Exception
            Throw
        End Try
    End Function
    ''' <summary>
    ''' Unlike the other round trips, FnAssignToDataset is not called here, so dsFlds goes to
    ''' FnInitPage exactly as it stands rather than refreshed from the controls.
    ''' </summary>
    Function FnPageInitFuncs() As String
        Try
            FnChangeColValues("evDateTime", CStr(FnDateTimeStamp(Global_asax.DateFormat)), False)
            Dim strarr(1) As String
            strarr = objOMan.FnInitPage(objXmlMsg.FuncSetXMLString(ColnEntVar, dsFlds, StrErrMsg), blnAllowOverride)
            objXmlMsg.FuncGetXMLString(strarr(1), ColnEntVar, dsFlds, StrRtnErrMsg, StrDetXmlSchema)
            FnPageInitFuncs = strarr(0)
            FnExecuteTask()
        Catch ex As Exception
            Throw
        End Try
    End Function

    ''' <summary>
    ''' Splits Value on | and handles each piece in order. With a FnName it returns one JavaScript
    ''' call per piece: Value "A|B" with FnName "FnExecuteTasks" gives
    ''' FnExecuteTasks('A');FnExecuteTasks('B');. With an empty FnName the return value is left
    ''' unset and each piece is passed to FnExeCuteServerTasks instead.
    ''' </summary>
    Private Function FnSplitTaskGrp(ByVal Value As String, ByVal FnName As String) As String
        Dim i As Integer
        Dim strArray() As String
        Dim UlVal As Integer
        Try
            strArray = Split(Value, "|")
            ' A value with no | gives a one-element array, so the loop still runs once: "A" yields
            ' FnExecuteTasks('A');.
            UlVal = strArray.Length - 1
            For i = 0 To UlVal
                If FnName <> "" Then
                    FnSplitTaskGrp += FnName & "('" & strArray(i) & "');"
                Else
                    FnExeCuteServerTasks(strArray(i))
                End If
            Next
        Catch ex As Exception
            Throw
        End Try
    End Function
    ''' <summary>
    ''' Runs whatever tasks the last server reply named. evTaskName is copied into ViewState so it
    ''' persists across postbacks, and when it is not empty the same list is used twice: once as a
    ''' startup script that calls FnExecuteTasks in the browser for each task, and once on the
    ''' server through FnExeCuteServerTasks. AsgnEntColintoStorage runs only in that non-empty case.
    ''' </summary>
    Function FnExecuteTask(Optional ByVal IsFromPB As Boolean = False) As String
        Dim Javstr As String
        Try
            ViewState("ScrTaskName") = FnRtnColValue("evTaskName")
            ' With Option Strict Off this compares the stored Object to a string at run time; an
            ' empty task name skips the script, the server calls and the storage step.
            If ViewState("ScrTaskName") <> "" Then
                Javstr = "<SCRIPT language='javascript'>" & FnSplitTaskGrp(ViewState("ScrTaskName"), "FnExecuteTasks") & "</SCRIPT>"
                ' The script key depends on IsFromPB. RegisterStartupScript keeps only the first
                ' script registered under a key on a page, so two calls with the same flag in one
                ' request emit only the first task list, while one call of each kind emits both.
                If IsFromPB = False Then
                    RegisterStartupScript("ExecuteTask", Javstr)
                Else
                    RegisterStartupScript("DefaultExecuteTask", Javstr)
                End If
                ' Server-side tasks run after the script is registered, in the same left-to-right
                ' order as the list.
                FnSplitTaskGrp(ViewState("ScrTaskName"), "")
                AsgnEntColintoStorage()
            End If
        Catch ex As Exception
            Throw
        End Try
    End Function
    ''' <summary>
    ''' Returns a fixed XML document: a DETAIL root holding one Table element per entry, each
    ''' pairing a PageCtlName with a PageCtlCaption. Nothing in it depends on page state, so every
    ''' call returns the same string. The uneven spaces between elements are only whitespace between
    ''' tags.
    ''' </summary>
    Function FnXMLforCaption() As String
        Try
            Return "<DETAIL>" & _
                "  <Table>" & _
                "    <PageCtlName>AgentID</PageCtlName>" & _
                "    <PageCtlCaption>AgentID</PageCtlCaption>" & _
                "  </Table>" & _
                "  <Table>" & _
                "    <PageCtlName>AgentName</PageCtlName>" & _
                "    <PageCtlCaption>Agent Name</PageCtlCaption>" & _
                "  </Table>" & _
                "  <Table>" & _
                "    <PageCtlName>AgentStatus</PageCtlName>" & _
                "    <PageCtlCaption>Agent Status</PageCtlCaption>" & _
                "  </Table>" & _
                "  <Table>" & _
                "    <PageCtlName>BrID</PageCtlName>" & _
                "    <PageCtlCaption>Branch ID</PageCtlCaption>" & _
                "  </Table>" & _
                "  <Table>" & _
                "    <PageCtlName>Category</PageCtlName>" & _
                "    <PageCtlCaption>Category</PageCtlCaption>" & _
                "  </Table>" & _
                " <Table>" & _
                "    <PageCtlName>JoinDate</PageCtlName>" & _
                "    <PageCtlCaption>Join Date</PageCtlCaption>" & _
                "  </Table>" & _
                " <Table>" & _
                "    <PageCtlName>ExpiryDate</PageCtlName>" & _
                "    <PageCtlCaption>ExpiryDate</PageCtlCaption>" & _
                "  </Table>" & _
                "  <Table>" & _
                "    <PageCtlName>PGCaption</PageCtlName>" & _
                "    <PageCtlCaption>Out Source Creation</PageCtlCaption>" & _
                "  </Table>" & _
                "  <Table>" & _
                "    <PageCtlName>TDSLimit</PageCtlName>" & _
                "    <PageCtlCaption>TDSLimit</PageCtlCaption>" & _
                "  </Table>" & _
                "<Table>" & _
                "    <PageCtlName>Tenure</PageCtlName>" & _
                "    <PageCtlCaption>Tenure</PageCtlCaption>" & _
                "  </Table>" & _
                "<Table>" & _
                "    <PageCtlName>Adharno</PageCtlName>" & _
                "    <PageCtlCaption>Adharno</PageCtlCaption>" & _
                "  </Table>" & _
                "  <Table>" & _
                "    <PageCtlName>TDSRate</PageCtlName>" & _
                "    <PageCtlCaption>TDSRate</PageCtlCaption>" & _
                "  </Table>" & _
                "<Table>" & _
                "    <PageCtlName>DBO</PageCtlName>" & _
                "    <PageCtlCaption>DOB</PageCtlCaption>" & _
                "  </Table>" & _
                "<Table>" & _
                "    <PageCtlName>PAN</PageCtlName>" & _
                "    <PageCtlCaption>PAN</PageCtlCaption>" & _
                "  </Table>" & _
                " <Table>" & _
                "    <PageCtlName>Addr1</PageCtlName>" & _
                "    <PageCtlCaption>Addr1</PageCtlCaption>" & _
                "  </Table>" & _
                "  <Table>" & _
                "    <PageCtlName>Addr2</PageCtlName>" & _
                "    <PageCtlCaption>Addr2</PageCtlCaption>" & _
                "  </Table>" & _
                " <Table>" & _
                "    <PageCtlName>Addr3</PageCtlName>" & _
                "    <PageCtlCaption>Addr3</PageCtlCaption>" & _
                "  </Table>" & _
                "<Table>" & _
                "    <PageCtlName>resAddr1</PageCtlName>" & _
                "    <PageCtlCaption>resAddr1</PageCtlCaption>" & _
                "  </Table>" & _
                "<Table>" & _
                "    <PageCtlName>resAddr2</PageCtlName>" & _
                "    <PageCtlCaption>resAddr2</PageCtlCaption>" & _
                "  </Table>" & _
                "<Table>" & _
                "    <PageCtlName>resAddr3</PageCtlName>" & _
                "    <PageCtlCaption>resAddr3</PageCtlCaption>" & _
                "  </Table>" & _
                "<Table>" & _
                "    <PageCtlName>FYR1</PageCtlName>" & _
                "    <PageCtlCaption>FYR2012</PageCtlCaption>" & _
                "  </Table>" & _
                "<Table>" & _
                "    <PageCtlName>FYR2</PageCtlName>" & _
                "    <PageCtlCaption>FYR2011</PageCtlCaption>" & _
                "  </Table>" & _
                "<Table>" & _
                "    <PageCtlName>FYR3</PageCtlName>" & _
                "    <PageCtlCaption>FYR2010</PageCtlCaption>" & _
                "  </Table>" & _
                " <Table>" & _
                "    <PageCtlName>FYR4</PageCtlName>" & _
                "    <PageCtlCaption>FYRCanvas2012</PageCtlCaption>" & _
                "  </Table>" & _
                " <Table>" & _
                "    <PageCtlName>FYR5</PageCtlName>" & _
                "    <PageCtlCaption>FYRCanvas2011</PageCtlCaption>" & _
                "  </Table>" & _
                " <Table>" & _
                "    <PageCtlName>FYR6</PageCtlName>" & _
                "    <PageCtlCaption>FYRCanvas2010</PageCtlCaption>" & _
                "  </Table>" & _
                "<Table>" & _
                "    <PageCtlName>LBRID</PageCtlName>" & _
                "    <PageCtlCaption>LBRID</PageCtlCaption>" & _
                "  </Table>" & _
                "             <Table>" & _
                "    <PageCtlName>DSADet</PageCtlName>" & _
                "    <PageCtlCaption>GRDDSADetl</PageCtlCaption>" & _
                "  </Table>" & _
                " <Table>" & _
                "    <PageCtlName>ConstiCode</PageCtlName>" & _
                "    <PageCtlCaption>Consticode</PageCtlCaption>" & _
                "  </Table>" & _
                "<Table>" & _
                "    <PageCtlName>LFName</PageCtlName>" & _
                "    <PageCtlCaption>LFName</PageCtlCaption>" & _
                "  </Table>" & _
                "<Table>" & _
                "    <PageCtlName>City</PageCtlName>" & _
                "    <PageCtlCaption>City</PageCtlCaption>" & _
                "  </Table>" & _
                "<Table>" & _
                "    <PageCtlName>resCity</PageCtlName>" & _
                "    <PageCtlCaption>resCity</PageCtlCaption>" & _
                "  </Table>" & _
                " <Table>" & _
                "    <PageCtlName>State</PageCtlName>" & _
                "    <PageCtlCaption>State</PageCtlCaption>" & _
                "  </Table>" & _
                "<Table>" & _
                "    <PageCtlName>resState</PageCtlName>" & _
                "    <PageCtlCaption>resState</PageCtlCaption>" & _
                "  </Table>" & _
                "<Table>" & _
                "    <PageCtlName>Pincode</PageCtlName>" & _
                "    <PageCtlCaption>Pincode</PageCtlCaption>" & _
                "  </Table>" & _
                "<Table>" & _
                "    <PageCtlName>resPincode</PageCtlName>" & _
                "    <PageCtlCaption>resPincode</PageCtlCaption>" & _
                "  </Table>" & _
                "<Table>" & _
                "    <PageCtlName>Mobile</PageCtlName>" & _
                "    <PageCtlCaption>Mobile</PageCtlCaption>" & _
                "  </Table>" & _
                "<Table>" & _
                "    <PageCtlName>Fax</PageCtlName>" & _
                "    <PageCtlCaption>Fax</PageCtlCaption>" & _
                "  </Table>" & _
                "<Table>" & _
                "    <PageCtlName>Email</PageCtlName>" & _
                "    <PageCtlCaption>Email</PageCtlCaption>" & _
                "  </Table>" & _
                "<Table>" & _
                "    <PageCtlName>Bank</PageCtlName>" & _
                "    <PageCtlCaption>Bank</PageCtlCaption>" & _
                "  </Table>" & _
                " <Table>" & _
                "    <PageCtlName>Account</PageCtlName>" & _
                "    <PageCtlCaption>Account</PageCtlCaption>" & _
                "  </Table>" & _
                "<Table>" & _
                "    <PageCtlName>GSTNO</PageCtlName>" & _
                "    <PageCtlCaption>GSTNO</PageCtlCaption>" & _
                "  </Table>" & _
                "<Table>" & _
                "    <PageCtlName>Residential</PageCtlName>" & _
                "    <PageCtlCaption>Residential</PageCtlCaption>" & _
                "  </Table>" & _
                "<Table>" & _
                "    <PageCtlName>Residential1</PageCtlName>" & _
                "    <PageCtlCaption>Residential1</PageCtlCaption>" & _
                "  </Table>" & _
                "<Table>" & _
                "    <PageCtlName>Tdsapplic</PageCtlName>" & _
                "    <PageCtlCaption>Tdsapplic</PageCtlCaption>" & _
                "  </Table>" & _
                "<Table>" & _
                "    <PageCtlName>Gstapplic</PageCtlName>" & _
                "    <PageCtlCaption>Gstapplic</PageCtlCaption>" & _
                "  </Table>" & _
                "   <Table>" & _
                "    <PageCtlName>ProofID</PageCtlName>" & _
                "    <PageCtlCaption>ProofID</PageCtlCaption>" & _
                "  </Table>" & _
                "<Table>" & _
                "    <PageCtlName>AddrProofID</PageCtlName>" & _
                "    <PageCtlCaption>AddrProofID</PageCtlCaption>" & _
                "  </Table>" & _
                " <Table>" & _
                "    <PageCtlName>enrollno</PageCtlName>" & _
                "    <PageCtlCaption>enrollno</PageCtlCaption>" & _
                "  </Table>" & _
                "  <Table>" & _
                "    <PageCtlName>TxnDate</PageCtlName>" & _
                "    <PageCtlCaption>TxnDate</PageCtlCaption>" & _
                "  </Table>" & _
                " <Table>" & _
                "    <PageCtlName>TxnBrID</PageCtlName>" & _
                "    <PageCtlCaption>TxnBrID</PageCtlCaption>" & _
                "  </Table>" & _
                "  <Table>" & _
                "    <PageCtlName>TxnID</PageCtlName>" & _
                "    <PageCtlCaption>TxnID</PageCtlCaption>" & _
                "  </Table>" & _
                "    </DETAIL>"

        Catch ex As Exception
            Throw
        End Try
    End Function


    ''' <summary>
    ''' Receives one task name per call from FnSplitTaskGrp when that function is given an empty
    ''' FnName, in list order.
    ''' </summary>
    Private Function FnExeCuteServerTasks(ByVal TaskName As String)


    End Function

End Class
