' Supports an add screen for agent master records, with tax, GST, address and contact fields held
' in the page's dataset dsFlds. FnClearDataset resets dsFlds and FnShowNonKeyFlds switches between
' key-entry and detail-entry control states. FnExecuteValues, FnPrintValues, FnUIEventRtnFuncs and
' FnPageInitFuncs each serialise dsFlds through objXmlMsg, pass the XML to a method of objOMan and
' load the reply back into dsFlds. Each then calls FnExecuteTask. FnExecuteTask reads evTaskName
' from the reloaded data and turns its pipe-separated task names into client script calls and
' server-side calls.
Imports System.Web
Imports System.Web.Services
Imports WELNONOFRW.FRW.TTXMLMessage.clsXMLMessage
Imports WELNONO.OM_CustInfo

Partial Public Class UL_Servtax_mst_Add
    Inherits System.Web.UI.Page

    ''' <summary>
    ''' Called by FnShowNonKeyFlds with the same flag as FnEnableParentFrmCtls, so parent-frame sub
    ''' controls follow the non-key state. Its Try block holds no statements.
    ''' </summary>
    Public Function FnEnableParentFrmSubCtls(ByVal Enabled As Boolean)
        Try

        Catch
            ' A bare Throw rethrows the caught exception with its original stack trace. Every
            ' method here except FnExeCuteServerTasks follows this pattern, so all errors reach
            ' the caller unchanged.
            Throw
        End Try
    End Function
    ''' <summary>
    ''' FnShowNonKeyFlds calls this alongside FnEnableCtls with the same flag. The Try block holds
    ''' no statements.
    ''' </summary>
    Public Function FnEnableSubCtls(ByVal Enabled As Boolean)
        Try

        Catch
            Throw
        End Try
    End Function
    ''' <summary>
    ''' Only the SetXml path does anything: it copies one cell into the Hdnxml hidden field. When
    ''' SetXml is False the call has no effect.
    ''' </summary>
    Public Function FnGetOrSetAddDet(ByVal CtlName As String, ByVal TableName As String, ByVal SetXml As Boolean)
        Try


            ' Rows(0) needs at least one row in TableName. FnClearDataset guarantees that for its
            ' three tables. For any other table that is empty, this line throws.
            If SetXml Then Hdnxml.Value = dsFlds.Tables(TableName).Rows(0).Item(CtlName)
        Catch
            Throw
        End Try

    End Function

    ''' <summary>
    ''' Puts dsFlds into a blank state. A row is added first wherever a table is empty, so the
    ''' index-0 writes that follow, and later Rows(0) reads elsewhere, always find a row.
    ''' </summary>
    Public Function FnClearDataset()
        Try
            Dim Row As DataRow
            ' The count check runs before the With block, because Rows(0) on an empty table would
            ' throw.
            If dsFlds.Tables("SAM_tDSAgentMst").Rows.Count <= 0 Then
                Row = dsFlds.Tables("SAM_tDSAgentMst").NewRow
                dsFlds.Tables("SAM_tDSAgentMst").Rows.Add(Row)
            End If
            With dsFlds.Tables("SAM_tDSAgentMst").Rows(0)
                ' Fields are set to empty strings, not DBNull. Each listed column must therefore
                ' accept a string value.
                .Item("DBrID") = ""
                .Item("BrID") = ""
                .Item("DAgentID") = ""
                .Item("AgentID") = ""
                .Item("AgentName") = ""
                .Item("AgentStatus") = ""
                .Item("TDSLimit") = ""
                .Item("TDSRate") = ""
                .Item("DOB") = ""
                .Item("PAN") = ""
                .Item("GSTNo") = ""
                .Item("CGSTNo") = ""
                .Item("SGSTNo") = ""
                .Item("UTGSTNo") = ""
                .Item("IGSTNo") = ""
                .Item("Saccode") = ""
                .Item("Addr1") = ""
                .Item("Addr2") = ""
                .Item("Addr3") = ""
                .Item("TDSSECTION") = ""
                .Item("Limit") = ""
                .Item("ELIGIBLE") = ""
                .Item("LBRID") = ""
                .Item("GLheadid") = ""
                .Item("ConstiCode") = ""
                .Item("ELIGOV") = ""

                .Item("ELIPERC") = ""

                .Item("PERC") = ""

                .Item("REGNO") = ""
                .Item("City") = ""
                .Item("State") = ""
                .Item("Pincode") = ""
                .Item("Mobile") = ""
                .Item("Fax") = ""
                .Item("Email") = ""
                .Item("ELIGIBLE") = ""

            End With
            If dsFlds.Tables("TBLCONTROLDEF").Rows.Count <= 0 Then
                Row = dsFlds.Tables("TBLCONTROLDEF").NewRow
                dsFlds.Tables("TBLCONTROLDEF").Rows.Add(Row)
            End If
            ' This control-definition row is cleared the same way, so its four flags are empty
            ' strings after a reset.
            With dsFlds.Tables("TBLCONTROLDEF").Rows(0)
                .Item("HDU_PK_ID") = ""
                .Item("URL") = ""
                .Item("DynTlBrChange") = ""
                .Item("DisableAll") = ""
            End With
            ' TBLOMTASK only gets its row here. Clearing its contents is left to
            ' ProcClearOMTaskDS, which receives the whole dataset.
            If dsFlds.Tables("TBLOMTASK").Rows.Count <= 0 Then
                Row = dsFlds.Tables("TBLOMTASK").NewRow
                dsFlds.Tables("TBLOMTASK").Rows.Add(Row)
            End If
            ProcClearOMTaskDS(dsFlds)

        Catch
            Throw
        End Try

    End Function
    ''' <summary>
    ''' Switches the page between key entry and detail entry. Key controls always get the opposite
    ''' state of non-key controls. On a child page, all four parent-frame groups are disabled
    ''' whatever the flag.
    ''' </summary>
    Public Function FnShowNonKeyFlds(ByVal ShwNonKeyflds As Boolean, Optional ByVal IsSetFocus As Boolean = True)
        Try

            ' Example: on a non-child page with ShwNonKeyflds True, parent and page non-key
            ' controls are enabled, key controls are disabled, and focus goes to the first non-key
            ' control.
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
            FnEnableCtls(ShwNonKeyflds)
            FnEnableSubCtls(ShwNonKeyflds)
            FnEnableKeyCtls(Not ShwNonKeyflds)
            FnEnableSubKeyCtls(Not ShwNonKeyflds)

            ' Focus moves only when IsSetFocus is True, which is the default. The target follows
            ' the group that was just enabled.
            If IsSetFocus Then
                If ShwNonKeyflds Then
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
    ''' Both branches do the same thing: focus TXTBrID, and only when it is enabled.
    ''' </summary>
    Public Function FnFocusToFirstKCtl()
        Try

            If IsChildPage Then
                If TXTBrID.Enabled Then SetFocus("TXTBrID")
            Else
                If TXTBrID.Enabled Then SetFocus("TXTBrID")

            End If
        Catch
            Throw
        End Try
    End Function
    ''' <summary>
    ''' The order matters. FnAssignToDataset runs before serialising, and evTaskName is read only
    ''' after the reply is loaded. FnSetToDB returns an array: element 0 is the function's result
    ''' and element 1 is XML reloaded into dsFlds.
    ''' </summary>
    Public Function FnExecuteValues()
        Try
            Dim StrSetXml() As String
            FnAssignToDataset()
            ' The timestamp is written into the evDateTime column before serialising, so it
            ' travels with the request XML.
            FnChangeColValues("evDateTime", FnDateTimeStamp(Global_asax.DateFormat), False)
            StrSetXml = objOMan.FnSetToDB(objXmlMsg.FuncSetXMLString(ColnEntVar, dsFlds, StrErrMsg), blnAllowOverride)
            ' The reply XML in element 1 is parsed back into dsFlds, so values set on the server
            ' replace the page's copy.
            objXmlMsg.FuncGetXMLString(StrSetXml(1), ColnEntVar, dsFlds, StrRtnErrMsg, StrDetXmlSchema)
            FnExecuteValues = StrSetXml(0)
            ' This runs after the reload, so the task names it reads are the ones returned by
            ' FnSetToDB.
            FnExecuteTask()
        Catch
            Throw
        End Try
    End Function


    ''' <summary>
    ''' Follows the same steps as FnExecuteValues and also calls objOMan.FnSetToDB. It returns
    ''' element 0 of the reply and then runs the returned tasks.
    ''' </summary>
    Public Function FnPrintValues()
        Try
            Dim StrSetXml() As String
            FnAssignToDataset()
            FnChangeColValues("evDateTime", FnDateTimeStamp(Global_asax.DateFormat), False)
            StrSetXml = objOMan.FnSetToDB(objXmlMsg.FuncSetXMLString(ColnEntVar, dsFlds, StrErrMsg), blnAllowOverride)
            objXmlMsg.FuncGetXMLString(StrSetXml(1), ColnEntVar, dsFlds, StrRtnErrMsg, StrDetXmlSchema)
            FnPrintValues = StrSetXml(0)
            FnExecuteTask()
        Catch
            Throw
        End Try

    End Function
    ''' <summary>
    ''' Used for control events. The control name and event name are passed to FnCallFrmUIEvent
    ''' together with the serialised dataset. The reply array is unpacked the same way as in
    ''' FnExecuteValues.
    ''' </summary>
    Public Function FnUIEventRtnFuncs(ByVal CtlName As String, ByVal EventName As String) As String
        Try

            FnAssignToDataset()
            FnChangeColValues("evDateTime", FnDateTimeStamp(Global_asax.DateFormat), False)
            Dim StrSetXml() As String = objOMan.FnCallFrmUIEvent(objXmlMsg.FuncSetXMLString(ColnEntVar, dsFlds, StrErrMsg), CtlName, EventName, blnAllowOverride)
            objXmlMsg.FuncGetXMLString(StrSetXml(1), ColnEntVar, dsFlds, StrRtnErrMsg, StrDetXmlSchema)
            FnUIEventRtnFuncs = StrSetXml(0)
            FnExecuteTask()
        Catch
            Throw
        End Try

    End Function
    ''' <summary>
    ''' Unlike the other round trips, this one skips FnAssignToDataset and so sends dsFlds as it
    ''' stands. It also passes StrDetXmlSchema to FuncSetXMLString, and calls FnInitPage.
    ''' </summary>
    Public Function FnPageInitFuncs() As String
        Try

            FnChangeColValues("evDateTime", FnDateTimeStamp(Global_asax.DateFormat), False)
            Dim StrSetXml() As String = objOMan.FnInitPage(objXmlMsg.FuncSetXMLString(ColnEntVar, dsFlds, StrErrMsg, StrDetXmlSchema), blnAllowOverride)
            objXmlMsg.FuncGetXMLString(StrSetXml(1), ColnEntVar, dsFlds, StrRtnErrMsg, StrDetXmlSchema)
            FnPageInitFuncs = StrSetXml(0)
            FnExecuteTask()
        Catch
            Throw
        End Try

    End Function

    ''' <summary>
    ''' Splits Value on "|" and serves two roles. With FnName set, it returns JavaScript calls. With
    ''' FnName empty, it sends each piece to FnExeCuteServerTasks and returns no text.
    ''' </summary>
    Private Function FnSplitTaskGrp(ByVal Value As String, ByVal FnName As String) As String
        Try
            Dim StrTask() As String
            Dim i, ArrLen As Integer
            StrTask = Split(Value, "|")
            ' ArrLen is the last index, not the count, so the loop bound of 0 To ArrLen visits
            ' every piece.
            ArrLen = StrTask.Length - 1

            For i = 0 To ArrLen
                If FnName <> "" Then
                    ' Example: Value "A|B" with FnName "FnExecuteTasks" gives
                    ' "FnExecuteTasks('A');FnExecuteTasks('B');". Each name goes verbatim inside
                    ' single quotes.
                    FnSplitTaskGrp &= FnName & "('" & StrTask(i) & "');"
                Else
                    FnExeCuteServerTasks(StrTask(i))
                End If
            Next
        Catch
            Throw
        End Try
    End Function


    ''' <summary>
    ''' Runs after every round trip. It stores evTaskName in ViewState("ScrTaskName") so the value
    ''' persists across postbacks, then acts only when that value is non-empty.
    ''' </summary>
    Public Function FnExecuteTask(Optional ByVal IsFromPB As Boolean = False) As String
        Try
            Dim StrCode As String
            ViewState("ScrTaskName") = FnRtnColValue("evTaskName")
            If ViewState("ScrTaskName") <> "" Then
                ' The script wraps the generated calls in a SCRIPT block, so the browser runs
                ' FnExecuteTasks once per task name when the page loads.
                StrCode = "<SCRIPT language='javascript'>" & FnSplitTaskGrp(ViewState("ScrTaskName"), "FnExecuteTasks") & "</SCRIPT>"
                ' Two script keys are used. RegisterStartupScript keeps only the first script for
                ' a given key, so the IsFromPB call under DefaultExecuteTask does not collide with
                ' the ExecuteTask registration.
                If Not IsFromPB Then
                    RegisterStartupScript("ExecuteTask", StrCode)
                Else
                    RegisterStartupScript("DefaultExecuteTask", StrCode)
                End If
                ' The same task string is split a second time with an empty function name, so each
                ' name is also sent to FnExeCuteServerTasks. AsgnEntColintoStorage then runs, but
                ' only when tasks were present.
                FnSplitTaskGrp(ViewState("ScrTaskName"), "")
                AsgnEntColintoStorage()
            End If
        Catch
            Throw
        End Try

    End Function
    ''' <summary>
    ''' Returns a fixed XML block. Under a DETAIL root, each Table element pairs a PageCtlName with
    ''' the caption text for that control. The PGCaption entry carries the page heading. Whitespace
    ''' between elements is only string padding.
    ''' </summary>
    Public Function FnXMLforCaption() As String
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
                     "<Table>" & _
                    "    <PageCtlName>GSTNo</PageCtlName>" & _
                    "    <PageCtlCaption>GSTNo</PageCtlCaption>" & _
                    "  </Table>" & _
                    "<Table>" & _
                    "    <PageCtlName>CGSTNo</PageCtlName>" & _
                    "    <PageCtlCaption>CGSTNo</PageCtlCaption>" & _
                    "  </Table>" & _
                    "<Table>" & _
                    "    <PageCtlName>SGSTNo</PageCtlName>" & _
                    "    <PageCtlCaption>SGSTNo</PageCtlCaption>" & _
                    "  </Table>" & _
                    "<Table>" & _
                    "    <PageCtlName>UTGSTNo</PageCtlName>" & _
                    "    <PageCtlCaption>UTGSTNo</PageCtlCaption>" & _
                    "  </Table>" & _
                    "<Table>" & _
                    "    <PageCtlName>IGSTNo</PageCtlName>" & _
                    "    <PageCtlCaption>IGSTNo</PageCtlCaption>" & _
                    "  </Table>" & _
                     "<Table>" & _
                    "    <PageCtlName>Saccode</PageCtlName>" & _
                    "    <PageCtlCaption>Saccode</PageCtlCaption>" & _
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
                    "     " & _
                    "</DETAIL>"

        Catch
            Throw
        End Try

    End Function
    ''' <summary>
    ''' Receives each task name from FnSplitTaskGrp when no script function name is given. Its body
    ''' holds no statements.
    ''' </summary>
    Private Function FnExeCuteServerTasks(ByVal TaskName As String)

    End Function

End Class
