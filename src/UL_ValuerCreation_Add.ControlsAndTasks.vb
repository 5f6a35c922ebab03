' Drives the data-entry page for an agent record: it switches which controls are editable, resets
' the shared dataset dsFlds, and runs each round trip to the server object. FnShowNonKeyFlds puts
' the page into one of two modes: either the data fields are enabled and the key fields (TXTBrID,
' TXTAgentID and their lookup icons) are disabled, or the reverse. FnExecuteValues, FnPrintValues,
' FnUIEventRtnFuncs and FnPageInitFuncs follow the same pattern: stamp evDateTime, serialize
' dsFlds with ColnEntVar through objXmlMsg, send it through objOMan, and load the reply back into
' dsFlds. Each then calls FnExecuteTask, which reads evTaskName from the reply, stores it in
' ViewState and turns its "|"-separated names into client and server task calls. The order matters
' because FnExecuteTask can only see evTaskName after the reply has been read back into dsFlds.
Imports System.Collections.Generic
Imports System.Collections.ObjectModel
Partial Public Class UL_ValuerCreation_Add
    Inherits System.Web.UI.Page

#Region "Page Control Property Mapping:Generated Code"
    '----------------Code generated based upon page controls-------------

#End Region

#Region " Set Screen Fields --- CONTROL GENERATED CODE --NEED NOT CHANGE IT"

#Region "Enable Control"
    'Enable Disable Controls
    Function FnEnableCtls(ByVal Enabled As Boolean)
        ' Sets the same Enabled value on every data-entry control: the grid, the text boxes, the
        ' date pickers, the combos and the checkbox. The key fields TXTBrID and TXTAgentID are
        ' left out here. FnShowNonKeyFlds passes this method the opposite value from the one it
        ' gives FnEnableKeyCtls, so the data fields and the key fields are never editable at the
        ' same time.
        Try
            CHKPrimary.Enabled = Enabled
            GRDDSADet.Enabled = Enabled
            TXTAgentName.Enabled = Enabled
            CBOAgentStatus.Enabled = Enabled
            TTDJoinDate.Enabled = Enabled
            TTDExpiryDate.Enabled = Enabled
            TXTTDSLimit.Enabled = Enabled
            TXTTDSRate.Enabled = Enabled
            TTDDOB.Enabled = Enabled
            TXTAddress2.Enabled = Enabled
            TXTAddress3.Enabled = Enabled
            TXTAddress1.Enabled = Enabled
            TXTFY2.Enabled = Enabled
            TXTFY3.Enabled = Enabled
            TXTFY4.Enabled = Enabled
            TXTFY5.Enabled = Enabled
            TXTFY1.Enabled = Enabled
            TXTFY6.Enabled = Enabled
            TXTProof.Enabled = Enabled
            TXTLimitBRID.Enabled = Enabled
            TXTConstCode.Enabled = Enabled
            TXTFatherName.Enabled = Enabled
            TXTCity.Enabled = Enabled
            TXTState.Enabled = Enabled
            TXTPincode.Enabled = Enabled
            TXTMobile.Enabled = Enabled
            TXTFax.Enabled = Enabled
            TXTEmail.Enabled = Enabled
            TXTBank.Enabled = Enabled
            TXTBranch.Enabled = Enabled
            TXTAcctno.Enabled = Enabled
            CBOResidential.Enabled = Enabled
        Catch ex As Exception
            ' A bare Throw rethrows the original exception with its stack intact, so this
            ' Try/Catch does not change the outcome and every error reaches the caller.
            Throw
        End Try
    End Function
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
    Function FnEnableParentFrmKeyCtls(ByVal Enabled As Boolean)
        Try
        Catch ex As Exception
            Throw
        End Try
    End Function
    Function FnEnableKeyCtls(ByVal Enabled As Boolean)
        Try
            ' Runs on every call, whatever Enabled is. Because FnShowNonKeyFlds always calls this
            ' method, each switch between key mode and data mode passes CHKPrimary and False to
            ' FnSetBlnValue.
            FnSetBlnValue(CHKPrimary, False)
            TXTBrID.Enabled = Enabled
            TXTAgentID.Enabled = Enabled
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
    Function FnEnableSubKeyCtls(ByVal Enabled As Boolean)
        Try
            ' The lookup icons are HTML controls, so they use Disabled instead of Enabled; the
            ' flag is negated so that True means clickable.
            TTFTXTBrID.Disabled = Not (Enabled)
            TTFTXTAgentID.Disabled = Not (Enabled)
            ' The Class attribute is removed before one of "find" or "finddisabled" is added, so
            ' the icon's style always matches the Disabled state just set. Example: Enabled =
            ' False gives Disabled = True and class "finddisabled".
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
#End Region

    'Function for Details Grid Xml Updation of Control Data To Dataset
    Function FnGetOrSetAddDet(ByVal CtlName As String, ByVal TableName As String, ByVal SetXml As Boolean)
        ' Acts only when SetXml is True: it copies the CtlName column of row 0 in TableName into
        ' the hidden field Hdnxml. When SetXml is False nothing is read or written. A missing
        ' table, a missing column or an empty table makes the DataTable indexers throw, and that
        ' exception is rethrown to the caller.
        Try
            If SetXml = True Then
                Hdnxml.Value = dsFlds.Tables(TableName).Rows(0).Item(CtlName)
            End If
        Catch ex As Exception
            Throw
        End Try
    End Function

#Region "Show Screen Non Key Fields"
    Function FnClearDataset()
        Try
            ' Makes sure each of the three tables has a row 0 and then blanks it, so later code
            ' can read row 0 without checking the row count. A row is added only when a table is
            ' empty. If a table already holds several rows, only row 0 is cleared and the other
            ' rows are kept.
            Dim drSAM_tDSAgentMst, drTBLCONTROLDEF, dr_TBLOMTASK As DataRow
            If dsFlds.Tables("SAM_tDSAgentMst").Rows.Count <= 0 Then
                drSAM_tDSAgentMst = dsFlds.Tables("SAM_tDSAgentMst").NewRow
                dsFlds.Tables("SAM_tDSAgentMst").Rows.Add(drSAM_tDSAgentMst)
            End If
            ' Every agent column is set to an empty string, including the hidden D-prefixed copies
            ' of the key columns DBrID and DAgentID, so no value is carried over from the previous
            ' record.
            With dsFlds.Tables("SAM_tDSAgentMst").Rows(0)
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
                drTBLCONTROLDEF = dsFlds.Tables("TBLCONTROLDEF").NewRow
                dsFlds.Tables("TBLCONTROLDEF").Rows.Add(drTBLCONTROLDEF)
            End If
            ' Blanks the control-definition row (primary key, URL and flags), which is serialized
            ' together with the agent data on the next round trip.
            With dsFlds.Tables("TBLCONTROLDEF").Rows(0)
                .Item("HDU_PK_ID") = ""
                .Item("URL") = ""
                .Item("DynTlBrChange") = ""
                .Item("DisableAll") = ""
            End With
            If dsFlds.Tables("TBLOMTASK").Rows.Count <= 0 Then
                dr_TBLOMTASK = dsFlds.Tables("TBLOMTASK").NewRow
                dsFlds.Tables("TBLOMTASK").Rows.Add(dr_TBLOMTASK)
            End If
            ' The TBLOMTASK row created above is passed to ProcClearOMTaskDS with the whole
            ' dataset, so that routine always finds at least one row to work on.
            Call ProcClearOMTaskDS(dsFlds)
        Catch ex As Exception
            Throw
        End Try
    End Function
    Function FnShowNonKeyFlds(ByVal ShwNonKeyflds As Boolean, Optional ByVal IsSetFocus As Boolean = True)
        Try
            ' On a child page every parent-form control group is disabled, whatever the mode. On a
            ' standalone page the parent groups follow the mode: data groups get ShwNonKeyflds and
            ' key groups get its negation.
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

            ' The page's own controls always take opposite states. Example: ShwNonKeyflds = True
            ' enables the data fields, disables TXTBrID and TXTAgentID and their lookup icons,
            ' and, if IsSetFocus is True, moves focus to the first data control.
            FnEnableCtls(ShwNonKeyflds)
            FnEnableSubCtls(ShwNonKeyflds)
            FnEnableKeyCtls(Not ShwNonKeyflds)
            FnEnableSubKeyCtls(Not ShwNonKeyflds)
            ' Pass IsSetFocus = False to change modes without moving the cursor, for example when
            ' a postback handler sets focus itself.
            If IsSetFocus = True Then
                If ShwNonKeyflds Then
                    FnFocusToFirstCtl()
                Else
                    FnFocusToFirstKCtl()
                End If
            End If
        Catch ex As Exception
            Throw
        End Try
    End Function
    'The Function to set the page cursor to the field
    Function FnFocusToFirstKCtl()
        Try
            ' Focus moves to TXTBrID only when that control is enabled, on child and standalone
            ' pages alike. After FnShowNonKeyFlds(False) it is enabled, so focus lands on the
            ' first key field.
            If IsChildPage = True Then
                If TXTBrID.Enabled = True Then Call SetFocus("TXTBrID")
            Else
                If TXTBrID.Enabled = True Then Call SetFocus("TXTBrID")
            End If
        Catch ex As Exception
            Throw
        End Try
    End Function
#End Region

#End Region

    Function FnExecuteValues()
        Try
            Dim arrRetValues() As String
            ' The screen values are first copied into dsFlds so the serialized message reflects
            ' what the user entered. Next, evDateTime is given a fresh stamp in the application's
            ' date format.
            Call FnAssignToDataset()
            Call FnChangeColValues("evDateTime", FnDateTimeStamp(Global_asax.DateFormat), False)
            ' FnSetToDB takes the XML form of dsFlds and the override flag and returns a string
            ' array. Element 1 is the reply XML and element 0 is the value this function returns.
            ' A reply with fewer than two elements makes the indexing throw.
            arrRetValues = objOMan.FnSetToDB(objXmlMsg.FuncSetXMLString(ColnEntVar, dsFlds, StrErrMsg), blnAllowOverride)
            ' Overwrites dsFlds with the server reply, using StrDetXmlSchema for the detail data.
            ' The next line and FnExecuteTask therefore work on the updated values.
            Call objXmlMsg.FuncGetXMLString(arrRetValues(1), ColnEntVar, dsFlds, StrRtnErrMsg, StrDetXmlSchema)
            FnExecuteValues = arrRetValues(0)
            ' Must come after the reply has been loaded, because it reads evTaskName from the
            ' refreshed dataset.
            FnExecuteTask()
        Catch ex As Exception
            Throw
        End Try
    End Function

    Function FnPrintValues()
        Try
            Dim arrRetValues() As String
            ' Follows exactly the same steps and the same FnSetToDB call as FnExecuteValues. It
            ' differs only in the name under which element 0 is returned.
            Call FnAssignToDataset()
            Call FnChangeColValues("evDateTime", FnDateTimeStamp(Global_asax.DateFormat), False)
            arrRetValues = objOMan.FnSetToDB(objXmlMsg.FuncSetXMLString(ColnEntVar, dsFlds, StrErrMsg), blnAllowOverride)
            Call objXmlMsg.FuncGetXMLString(arrRetValues(1), ColnEntVar, dsFlds, StrRtnErrMsg, StrDetXmlSchema)
            FnPrintValues = arrRetValues(0)
            FnExecuteTask()
        Catch ex As Exception
            Throw
        End Try
    End Function

    Function FnUIEventRtnFuncs(ByVal CtlName As String, ByVal EventName As String) As String
        Try
            Dim arrRetValues() As String
            Call FnAssignToDataset()
            Call FnChangeColValues("evDateTime", FnDateTimeStamp(Global_asax.DateFormat), False)
            ' Same round trip as a save, but through FnCallFrmUIEvent, which also receives the
            ' name of the control and event that caused the postback, so the server can react to
            ' that particular event.
            arrRetValues = objOMan.FnCallFrmUIEvent(objXmlMsg.FuncSetXMLString(ColnEntVar, dsFlds, StrErrMsg), CtlName, EventName, blnAllowOverride)
            Call objXmlMsg.FuncGetXMLString(arrRetValues(1), ColnEntVar, dsFlds, StrRtnErrMsg, StrDetXmlSchema)
            FnUIEventRtnFuncs = arrRetValues(0)
            FnExecuteTask()
        Catch ex As Exception
            Throw
        End Try
    End Function

    Function FnPageInitFuncs() As String
        Try
            Dim arrRetValues() As String
            ' Unlike the other round trips, this one does not call FnAssignToDataset, so dsFlds is
            ' sent exactly as it is and does not take values from the screen controls.
            Call FnChangeColValues("evDateTime", FnDateTimeStamp(Global_asax.DateFormat), False)
            ' FnInitPage uses the same array contract: element 1 holds the reply XML that is
            ' loaded into dsFlds, and element 0 is returned.
            arrRetValues = objOMan.FnInitPage(objXmlMsg.FuncSetXMLString(ColnEntVar, dsFlds, StrErrMsg), blnAllowOverride)
            Call objXmlMsg.FuncGetXMLString(arrRetValues(1), ColnEntVar, dsFlds, StrRtnErrMsg, StrDetXmlSchema)
            FnPageInitFuncs = arrRetValues(0)
            FnExecuteTask()
        Catch ex As Exception
            Throw
        End Try
    End Function

    Private Function FnSplitTaskGrp(ByVal Value As String, ByVal FnName As String) As String
        Try
            Dim arrRetValues() As String, intLoop, intUbound As Integer
            ' Splits the task list on "|". With FnName set, it builds one JavaScript call per
            ' task. Example: Value "A|B" with FnName "FnExecuteTasks" gives
            ' "FnExecuteTasks('A');FnExecuteTasks('B');".
            arrRetValues = Split(Value, "|")
            intUbound = arrRetValues.Length - 1
            For intLoop = 0 To intUbound
                ' With FnName empty, each task name is passed to FnExeCuteServerTasks in order
                ' instead, and the return value stays Nothing. The result starts as Nothing, which
                ' & treats as an empty string, so the first call needs no separator.
                If Not FnName = "" Then
                    FnSplitTaskGrp = FnSplitTaskGrp & FnName & "('" & arrRetValues(intLoop) & "');"
                Else
                    FnExeCuteServerTasks(arrRetValues(intLoop))
                End If
            Next
        Catch ex As Exception
            Throw
        End Try
    End Function

    Function FnExecuteTask(Optional ByVal IsFromPB As Boolean = False) As String 'TO Refresh the toolbar and report button
        Try
            ' The task list is kept in ViewState so it survives into the page's next postback. An
            ' empty evTaskName means the server asked for no tasks, and the method then does
            ' nothing further.
            ViewState("ScrTaskName") = FnRtnColValue("evTaskName")
            If ViewState("ScrTaskName") <> "" Then
                Dim StrClScript As String
                ' Wraps the generated FnExecuteTasks calls in a script block that runs in the
                ' browser once the page loads.
                StrClScript = "<SCRIPT language='javascript'>" & FnSplitTaskGrp(ViewState("ScrTaskName"), "FnExecuteTasks") & "</SCRIPT>"
                ' RegisterStartupScript ignores a second script registered under the same key in
                ' one request. The separate keys let a call with IsFromPB = True and a call
                ' without it each emit their own block.
                If Not IsFromPB Then
                    RegisterStartupScript("ExecuteTask", StrClScript)
                Else
                    RegisterStartupScript("DefaultExecuteTask", StrClScript)
                End If
                ' The same list is run again on the server, one task at a time.
                ' AsgnEntColintoStorage is called only after that, and only when a task list was
                ' present.
                Call FnSplitTaskGrp(ViewState("ScrTaskName"), "")
                Call AsgnEntColintoStorage()
            End If
        Catch ex As Exception
            Throw
        End Try
    End Function

    'Function to return the XML for screen Labels
#Region "Function FnXMLforCaption"
    ''' <summary>
    ''' Returns a fixed XML document. Each Table element pairs a PageCtlName with its PageCtlCaption
    ''' under the DETAIL root. The method takes no input and reads nothing from the page or dsFlds,
    ''' so every call returns the same string.
    ''' </summary>
    Function FnXMLforCaption() As String
        Try
            Return ("<DETAIL>" & _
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
                          "    <PageCtlName>JoinDate</PageCtlName>" & _
                          "    <PageCtlCaption>Join Date</PageCtlCaption>" & _
                          "  </Table>" & _
                          " <Table>" & _
                          "    <PageCtlName>ExpiryDate</PageCtlName>" & _
                          "    <PageCtlCaption>ExpiryDate</PageCtlCaption>" & _
                          "  </Table>" & _
                          "  <Table>" & _
                          "    <PageCtlName>PGCaption</PageCtlName>" & _
                          "    <PageCtlCaption>DSAgent Account Creation</PageCtlCaption>" & _
                          "  </Table>" & _
                          "  <Table>" & _
                          "    <PageCtlName>TDSLimit</PageCtlName>" & _
                          "    <PageCtlCaption>TDSLimit</PageCtlCaption>" & _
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
                          "            " & _
                          " <Table>" & _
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
                          " <Table>" & _
                          "    <PageCtlName>State</PageCtlName>" & _
                          "    <PageCtlCaption>State</PageCtlCaption>" & _
                          "  </Table>" & _
                          "<Table>" & _
                          "    <PageCtlName>Pincode</PageCtlName>" & _
                          "    <PageCtlCaption>Pincode</PageCtlCaption>" & _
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
                          "    <PageCtlName>Residential</PageCtlName>" & _
                          "    <PageCtlCaption>Residential</PageCtlCaption>" & _
                          "  </Table>" & _
                          "  <Table>" & _
                          "    <PageCtlName>ProofID</PageCtlName>" & _
                          "    <PageCtlCaption>ProofID</PageCtlCaption>" & _
                          "  </Table>" & _
                          "     </DETAIL>")
        Catch ex As Exception
            Throw
        End Try
    End Function
#End Region

    Private Function FnExeCuteServerTasks(ByVal TaskName As String)

    End Function

End Class
