' Controls which fields of the form can be edited, resets the shared dsFlds dataset, and runs the
' page's server round trips. FnShowNonKeyFlds switches the form between key entry (branch and
' agent IDs with their find buttons) and detail entry by calling the control-group enablers with
' opposite flags. FnExecuteValues, FnPrintValues, FnUIEventRtnFuncs and FnPageInitFuncs share one
' sequence: stamp evDateTime into dsFlds, serialize it to XML for objOMan, load the XML reply back
' into dsFlds, then call FnExecuteTask. FnExecuteTask turns the pipe-separated evTaskName value
' into client script calls and per-task server calls.
Imports System.Data
Imports System.Data.SqlClient
Imports WELNONO.TTSessMgr
Imports VB = Microsoft.VisualBasic
Imports System
Imports WELNONOFRW.FRW

Partial Public Class UL_AdvacateCreation_Add
    Inherits System.Web.UI.Page


    ''' <summary>
    ''' Sets one Enabled flag on every detail (non-key) control, including the CHKPrimary checkbox
    ''' and the GRDDSADet grid, so the whole detail area is switched together. FnShowNonKeyFlds
    ''' passes True here when it passes False to the key-control enablers.
    ''' </summary>
    Function FnEnableCtls(ByVal Enabled As Boolean)
        Try
            CHKPrimary.Enabled = Enabled
            GRDDSADet.Enabled = Enabled
            Me.TXTAgentName.Enabled = Enabled
            Me.CBOAgentStatus.Enabled = Enabled
            Me.TTDJoinDate.Enabled = Enabled
            Me.TTDExpiryDate.Enabled = Enabled
            Me.TXTTDSLimit.Enabled = Enabled
            Me.TXTTDSRate.Enabled = Enabled
            Me.TTDDOB.Enabled = Enabled
            Me.TXTPANNO.Enabled = Enabled
            Me.TXTAddress2.Enabled = Enabled
            Me.TXTAddress3.Enabled = Enabled
            Me.TXTAddress1.Enabled = Enabled
            Me.TXTFY2.Enabled = Enabled
            Me.TXTFY3.Enabled = Enabled
            Me.TXTFY4.Enabled = Enabled
            Me.TXTFY5.Enabled = Enabled
            Me.TXTFY1.Enabled = Enabled
            Me.TXTFY6.Enabled = Enabled
            Me.TXTProof.Enabled = Enabled
            Me.TXTLimitBRID.Enabled = Enabled
            Me.TXTConstCode.Enabled = Enabled
            Me.TXTFatherName.Enabled = Enabled
            Me.TXTCity.Enabled = Enabled
            Me.TXTState.Enabled = Enabled
            Me.TXTPincode.Enabled = Enabled
            Me.TXTMobile.Enabled = Enabled
            Me.TXTFax.Enabled = Enabled
            Me.TXTEmail.Enabled = Enabled
            Me.TXTBank.Enabled = Enabled
            Me.TXTBranch.Enabled = Enabled
            Me.TXTAcctno.Enabled = Enabled
            Me.CBOResidential.Enabled = Enabled
        Catch
            ' Rethrows the caught exception unchanged, so callers see the original error; every
            ' Try block in this file ends the same way.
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
            ' Runs on every call, whatever the Enabled value, so CHKPrimary is set to False each
            ' time the key fields are switched.
            FnSetBlnValue(CHKPrimary, False)
            Me.TXTBrID.Enabled = Enabled
            Me.TXTAgentID.Enabled = Enabled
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
            ' The find buttons are HTML controls, so they use Disabled, the inverse of Enabled:
            ' passing True here makes them clickable.
            Me.TTFTXTBrID.Disabled = Not (Enabled)
            Me.TTFTXTAgentID.Disabled = Not (Enabled)
            ' Removes the existing class before adding one so each find button ends up with
            ' exactly one class, "find" when enabled or "finddisabled" when not, and does not keep
            ' the style from the previous mode.
            Me.TTFTXTBrID.Attributes.Remove("Class")
            Me.TTFTXTAgentID.Attributes.Remove("Class")
            If Enabled = True Then
                Me.TTFTXTBrID.Attributes.Add("Class", "find")
                Me.TTFTXTAgentID.Attributes.Add("Class", "find")
            Else
                Me.TTFTXTBrID.Attributes.Add("Class", "finddisabled")
                Me.TTFTXTAgentID.Attributes.Add("Class", "finddisabled")
            End If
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
    ''' Only acts when SetXml is True: it copies the CtlName column of row 0 of the named dsFlds
    ''' table into the Hdnxml hidden field. When SetXml is False nothing changes. An empty table
    ''' makes Rows(0) throw, and that exception is rethrown.
    ''' </summary>
    Function FnGetOrSetAddDet(ByVal CtlName As String, ByVal TableName As String, ByVal SetXml As Boolean)
        Try
            If SetXml = True Then
                Hdnxml.Value = dsFlds.Tables(TableName).Rows(0).Item(CtlName)
            End If
        Catch
            Throw
        End Try
    End Function
    ''' <summary>
    ''' Keeps exactly one usable row 0 in the tables it touches. A row is added only when a table is
    ''' empty, because the With blocks index Rows(0) and would throw on an empty table. Only row 0
    ''' is blanked, so any later rows stay as they are.
    ''' </summary>
    Function FnClearDataset()
        Try
            Dim drNew As DataRow
            Dim drNew1 As DataRow
            Dim drNew3 As DataRow
            If dsFlds.Tables("SAM_tDSAgentMst").Rows.Count <= 0 Then
                drNew = dsFlds.Tables("SAM_tDSAgentMst").NewRow()
                dsFlds.Tables("SAM_tDSAgentMst").Rows.Add(drNew)
            End If
            With dsFlds.Tables("SAM_tDSAgentMst").Rows(0)
                ' Each master field is set to an empty string rather than DBNull. The D-prefixed
                ' IDs are cleared together with their plain counterparts.
                .Item("DBrID") = ""
                .Item("BrID") = ""
                .Item("DAgentID") = ""
                .Item("AgentID") = ""
                .Item("AgentName") = ""
                .Item("AgentStatus") = ""
                .Item("JoinDate") = ""
                .Item("ExpiryDate") = ""
                .Item("TDSLimit") = ""
                .Item("TDSRate") = ""
                .Item("DOB") = ""
                .Item("PAN") = ""
                .Item("Addr1") = ""
                .Item("Addr2") = ""
                .Item("Addr3") = ""
                .Item("FY2") = ""
                .Item("FY3") = ""
                .Item("FY4") = ""
                .Item("FY5") = ""
                .Item("FY1") = ""
                .Item("FY6") = ""
                .Item("ProofID") = ""
                .Item("LBRID") = ""
                .Item("ConstiCode") = ""
                .Item("LFName") = ""
                .Item("City") = ""
                .Item("State") = ""
                .Item("Pincode") = ""
                .Item("Mobile") = ""
                .Item("Fax") = ""
                .Item("Email") = ""
                .Item("Bank") = ""
                .Item("Branch") = ""
                .Item("Account") = ""
                .Item("Residential") = ""
            End With
            If dsFlds.Tables("TBLCONTROLDEF").Rows.Count <= 0 Then
                drNew1 = dsFlds.Tables("TBLCONTROLDEF").NewRow()
                dsFlds.Tables("TBLCONTROLDEF").Rows.Add(drNew1)
            End If
            With dsFlds.Tables("TBLCONTROLDEF").Rows(0)
                ' Resets the page control settings in row 0 of TBLCONTROLDEF, such as the URL and
                ' the DisableAll setting, in the same way.
                .Item("HDU_PK_ID") = ""
                .Item("URL") = ""
                .Item("DynTlBrChange") = ""
                .Item("DisableAll") = ""
            End With
            If dsFlds.Tables("TBLOMTASK").Rows.Count <= 0 Then
                drNew3 = dsFlds.Tables("TBLOMTASK").NewRow()
                dsFlds.Tables("TBLOMTASK").Rows.Add(drNew3)
            End If
            ' TBLOMTASK only gets its row here; its values are cleared by ProcClearOMTaskDS, which
            ' is given the whole dataset.
            ProcClearOMTaskDS(dsFlds)
        Catch
            Throw
        End Try
    End Function
    ''' <summary>
    ''' Switches the form between two modes. With True the detail controls are enabled and the key
    ''' controls and their find buttons are disabled; with False it is the reverse. For example,
    ''' True gives FnEnableKeyCtls(False) and FnEnableSubKeyCtls(False), which disable TXTBrID and
    ''' TXTAgentID and give both find buttons the "finddisabled" class.
    ''' </summary>
    Function FnShowNonKeyFlds(ByVal ShwNonKeyflds As Boolean, Optional ByVal IsSetFocus As Boolean = True)
        Try
            ' On a child page every parent-frame group is disabled, whatever the mode. Otherwise
            ' the parent-frame groups follow the same split as this page's own groups.
            If IsChildPage = True Then
                FnEnableParentFrmCtls(False)
                FnEnableParentFrmSubCtls(False)
                FnEnableParentFrmKeyCtls(False)
                FnEnableParentFrmSubKeyCtls(False)
            Else
                FnEnableParentFrmCtls(ShwNonKeyflds)
                FnEnableParentFrmSubCtls(ShwNonKeyflds)
                FnEnableParentFrmKeyCtls(Not (ShwNonKeyflds))
                FnEnableParentFrmSubKeyCtls(Not (ShwNonKeyflds))
            End If
            FnEnableCtls(ShwNonKeyflds)
            FnEnableSubCtls(ShwNonKeyflds)
            FnEnableKeyCtls(Not (ShwNonKeyflds))
            FnEnableSubKeyCtls(Not (ShwNonKeyflds))
            ' Focus follows the mode: the first detail control when details are shown, otherwise
            ' the first key control. Callers pass IsSetFocus False to keep the current focus.
            If IsSetFocus = True Then
                If ShwNonKeyflds = True Then
                    FnFocusToFirstCtl()
                Else
                    Call FnFocusToFirstKCtl()
                End If
            End If
        Catch
            Throw
        End Try
    End Function
    ''' <summary>
    ''' Both branches do the same thing. Focus moves to TXTBrID only when it is enabled, so nothing
    ''' is focused while the form is in detail mode.
    ''' </summary>
    Function FnFocusToFirstKCtl()
        Try
            If IsChildPage = True Then
                If TXTBrID.Enabled = True Then SetFocus("TXTBrID")
            Else
                If TXTBrID.Enabled = True Then SetFocus("TXTBrID")
            End If
        Catch
            Throw
        End Try
    End Function
    ''' <summary>
    ''' The dataset is filled from the form before the timestamp is added and everything is
    ''' serialized. FnSetToDB returns a string array: element 0 is returned to the caller and
    ''' element 1 is XML that FuncGetXMLString loads back into dsFlds.
    ''' </summary>
    Function FnExecuteValues()
        Try
            FnAssignToDataset()
            FnChangeColValues("evDateTime", FnDateTimeStamp(Global_asax.DateFormat), False)
            Dim strRetMsg() As String = objOMan.FnSetToDB(objXmlMsg.FuncSetXMLString(ColnEntVar, dsFlds, StrErrMsg), blnAllowOverride)
            objXmlMsg.FuncGetXMLString(strRetMsg(1), ColnEntVar, dsFlds, StrRtnErrMsg, StrDetXmlSchema)
            FnExecuteValues = strRetMsg(0)
            ' Runs after the reply has been loaded into dsFlds, so the evTaskName it reads is the
            ' value returned by this round trip.
            FnExecuteTask()
        Catch
            Throw
        End Try
    End Function
    ''' <summary>
    ''' Goes through the same sequence as FnExecuteValues, including the FnSetToDB call, and returns
    ''' element 0 of the reply in the same way.
    ''' </summary>
    Function FnPrintValues()
        Try
            FnAssignToDataset()
            FnChangeColValues("evDateTime", FnDateTimeStamp(Global_asax.DateFormat), False)
            Dim strRetMsg() As String = objOMan.FnSetToDB(objXmlMsg.FuncSetXMLString(ColnEntVar, dsFlds, StrErrMsg), blnAllowOverride)
            objXmlMsg.FuncGetXMLString(strRetMsg(1), ColnEntVar, dsFlds, StrRtnErrMsg, StrDetXmlSchema)
            FnPrintValues = strRetMsg(0)
            FnExecuteTask()
        Catch
            Throw
        End Try
    End Function
    ''' <summary>
    ''' Sends the control name and event name along with the serialized dataset through
    ''' FnCallFrmUIEvent. The reply is handled like a save: element 1 refreshes dsFlds, element 0 is
    ''' returned and then the tasks run.
    ''' </summary>
    Function FnUIEventRtnFuncs(ByVal CtlName As String, ByVal EventName As String) As String
        Try
            FnAssignToDataset()
            FnChangeColValues("evDateTime", FnDateTimeStamp(Global_asax.DateFormat), False)
            Dim strRetMsg() As String = objOMan.FnCallFrmUIEvent(objXmlMsg.FuncSetXMLString(ColnEntVar, dsFlds, StrErrMsg), CtlName, EventName, blnAllowOverride)
            objXmlMsg.FuncGetXMLString(strRetMsg(1), ColnEntVar, dsFlds, StrRtnErrMsg, StrDetXmlSchema)
            FnUIEventRtnFuncs = strRetMsg(0)
            FnExecuteTask()
        Catch
            Throw
        End Try
    End Function
    ''' <summary>
    ''' Unlike the other round trips it does not call FnAssignToDataset first, so only the
    ''' evDateTime stamp is added to what dsFlds already holds before FnInitPage is called.
    ''' </summary>
    Function FnPageInitFuncs() As String
        Try
            FnChangeColValues("evDateTime", FnDateTimeStamp(Global_asax.DateFormat), False)
            Dim strRetMsg() As String = objOMan.FnInitPage(objXmlMsg.FuncSetXMLString(ColnEntVar, dsFlds, StrErrMsg), blnAllowOverride)
            objXmlMsg.FuncGetXMLString(strRetMsg(1), ColnEntVar, dsFlds, StrRtnErrMsg, StrDetXmlSchema)
            FnPageInitFuncs = strRetMsg(0)
            FnExecuteTask()
        Catch
            Throw
        End Try
    End Function
    ''' <summary>
    ''' Splits Value on "|" and handles each part. With a function name it builds a JavaScript call
    ''' list: "A|B" with "FnExecuteTasks" returns "FnExecuteTasks('A');FnExecuteTasks('B');". With
    ''' an empty name it returns nothing useful and passes each part to FnExeCuteServerTasks.
    ''' </summary>
    Private Function FnSplitTaskGrp(ByVal Value As String, ByVal FnName As String) As String
        Try
            Dim arrTaskList() As String, TaskCnt As Integer
            arrTaskList = Split(Value, "|")
            For TaskCnt = 0 To arrTaskList.Length - 1
                If FnName <> "" Then
                    FnSplitTaskGrp = FnSplitTaskGrp & FnName & "('" & arrTaskList(TaskCnt) & "');"
                Else
                    FnExeCuteServerTasks(arrTaskList(TaskCnt))
                End If
            Next
        Catch
            Throw
        End Try
    End Function
    ''' <summary>
    ''' Stores evTaskName in ViewState so it is kept across postbacks, and does nothing further when
    ''' it is empty. Otherwise the same task list is used twice: once as a client startup script and
    ''' once as server-side calls.
    ''' </summary>
    Function FnExecuteTask(Optional ByVal IsFromPB As Boolean = False) As String
        Try
            Me.ViewState("ScrTaskName") = FnRtnColValue("evTaskName")
            If Me.ViewState("ScrTaskName") <> "" Then
                Dim strScript As String = "<SCRIPT language='javascript'>" & FnSplitTaskGrp(Me.ViewState("ScrTaskName"), "FnExecuteTasks") & "</SCRIPT>"
                ' Uses a different script key when called from a postback, so this script and one
                ' from a normal round trip in the same request do not share a key and are both
                ' registered.
                If IsFromPB = False Then
                    RegisterStartupScript("ExecuteTask", strScript)
                Else
                    RegisterStartupScript("DefaultExecuteTask", strScript)
                End If
                FnSplitTaskGrp(Me.ViewState("ScrTaskName"), "")
                AsgnEntColintoStorage()
            End If
        Catch
            Throw
        End Try
    End Function
    ''' <summary>
    ''' Returns a fixed XML list of &lt;Table&gt; entries, each linking a page control name to the
    ''' caption text shown for it. The text is a literal and does not depend on any page or dataset
    ''' state.
    ''' </summary>
    Function FnXMLforCaption() As String
        Try
            FnXMLforCaption = "<DETAIL>  <Table>    <PageCtlName>AgentID</PageCtlName>    <PageCtlCaption>AgentID</PageCtlCaption>  </Table>  <Table>    <PageCtlName>AgentName</PageCtlName>    <PageCtlCaption>Agent Name</PageCtlCaption>  </Table>  <Table>    <PageCtlName>AgentStatus</PageCtlName>    <PageCtlCaption>Agent Status</PageCtlCaption>  </Table>  <Table>    <PageCtlName>BrID</PageCtlName>    <PageCtlCaption>Branch ID</PageCtlCaption>  </Table>  <Table>    <PageCtlName>JoinDate</PageCtlName>    <PageCtlCaption>Join Date</PageCtlCaption>  </Table> <Table>    <PageCtlName>ExpiryDate</PageCtlName>    <PageCtlCaption>ExpiryDate</PageCtlCaption>  </Table>  <Table>    <PageCtlName>PGCaption</PageCtlName>    <PageCtlCaption>DSAgent Account Creation</PageCtlCaption>  </Table>  <Table>    <PageCtlName>TDSLimit</PageCtlName>    <PageCtlCaption>TDSLimit</PageCtlCaption>  </Table>  <Table>    <PageCtlName>TDSRate</PageCtlName>    <PageCtlCaption>TDSRate</PageCtlCaption>  </Table><Table>    <PageCtlName>DBO</PageCtlName>    <PageCtlCaption>DOB</PageCtlCaption>  </Table><Table>    <PageCtlName>PAN</PageCtlName>    <PageCtlCaption>PAN</PageCtlCaption>  </Table> <Table>    <PageCtlName>Addr1</PageCtlName>    <PageCtlCaption>Addr1</PageCtlCaption>  </Table>  <Table>    <PageCtlName>Addr2</PageCtlName>    <PageCtlCaption>Addr2</PageCtlCaption>  </Table> <Table>    <PageCtlName>Addr3</PageCtlName>    <PageCtlCaption>Addr3</PageCtlCaption>  </Table><Table>    <PageCtlName>FYR1</PageCtlName>    <PageCtlCaption>FYR2012</PageCtlCaption>  </Table><Table>    <PageCtlName>FYR2</PageCtlName>    <PageCtlCaption>FYR2011</PageCtlCaption>  </Table><Table>    <PageCtlName>FYR3</PageCtlName>    <PageCtlCaption>FYR2010</PageCtlCaption>  </Table> <Table>    <PageCtlName>FYR4</PageCtlName>    <PageCtlCaption>FYRCanvas2012</PageCtlCaption>  </Table> <Table>    <PageCtlName>FYR5</PageCtlName>    <PageCtlCaption>FYRCanvas2011</PageCtlCaption>  </Table> <Table>    <PageCtlName>FYR6</PageCtlName>    <PageCtlCaption>FYRCanvas2010</PageCtlCaption>  </Table><Table>    <PageCtlName>LBRID</PageCtlName>    <PageCtlCaption>LBRID</PageCtlCaption>  </Table>             <Table>    <PageCtlName>DSADet</PageCtlName>    <PageCtlCaption>GRDDSADetl</PageCtlCaption>  </Table> <Table>    <PageCtlName>ConstiCode</PageCtlName>    <PageCtlCaption>Consticode</PageCtlCaption>  </Table><Table>    <PageCtlName>LFName</PageCtlName>    <PageCtlCaption>LFName</PageCtlCaption>  </Table><Table>    <PageCtlName>City</PageCtlName>    <PageCtlCaption>City</PageCtlCaption>  </Table> <Table>    <PageCtlName>State</PageCtlName>    <PageCtlCaption>State</PageCtlCaption>  </Table><Table>    <PageCtlName>Pincode</PageCtlName>    <PageCtlCaption>Pincode</PageCtlCaption>  </Table><Table>    <PageCtlName>Mobile</PageCtlName>    <PageCtlCaption>Mobile</PageCtlCaption>  </Table><Table>    <PageCtlName>Fax</PageCtlName>    <PageCtlCaption>Fax</PageCtlCaption>  </Table><Table>    <PageCtlName>Email</PageCtlName>    <PageCtlCaption>Email</PageCtlCaption>  </Table><Table>    <PageCtlName>Bank</PageCtlName>    <PageCtlCaption>Bank</PageCtlCaption>  </Table> <Table>    <PageCtlName>Account</PageCtlName>    <PageCtlCaption>Account</PageCtlCaption>  </Table><Table>    <PageCtlName>Residential</PageCtlName>    <PageCtlCaption>Residential</PageCtlCaption>  </Table>  <Table>    <PageCtlName>ProofID</PageCtlName>    <PageCtlCaption>ProofID</PageCtlCaption>  </Table>     </DETAIL>"
        Catch
            Throw
        End Try
    End Function
    Private Function FnExeCuteServerTasks(ByVal TaskName As String)

    End Function


End Class
