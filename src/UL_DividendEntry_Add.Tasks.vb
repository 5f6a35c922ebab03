' The page's task-handling code keeps the shared dataset dsFlds in step with the screen and with
' the server-side manager objOMan. FnClearDataset blanks dsFlds. The server calls follow one
' pipeline: copy control values into dsFlds, stamp evDateTime, serialise dsFlds to XML with
' objXmlMsg, send it to objOMan, and parse the second element of the reply back into dsFlds.
' FnExecuteTask then reads evTaskName from that refreshed dataset, so it must run after the reply
' is parsed. It splits the name on "|", emits one client-side FnExecuteTasks call per name, and
' passes each name to server-side dispatch.
Imports WELNONOFRW.FRW
Imports WELNONOFRW.FRW.TTXMLSCHEMA.clsXmlSchema
Imports WELNONOFRW.FRW.TTXMLMessage.clsXMLMessage
Partial Public Class UL_DividendEntry_Add
    Inherits System.Web.UI.Page

    ''' <summary>
    ''' Makes sure each of TBLCONTROL, INT_tInstLdgrHdr, TBLCONTROLDEF and TBLOMTASK has a row at
    ''' index 0. It then resets the first three rows' fields to empty strings, or to 0 for the count
    ''' and ID columns, and hands the dataset to ProcClearOMTaskDS.
    ''' </summary>
    Public Function FnClearDataset() '**Change the Function Name if it has been copied --- no change required
        Try
            Dim dRow, RowControl As DataRow
            Dim dsRow As DataRow
            Dim dsCntRow As DataRow
            Dim dsDefaultRow As DataRow
            Const TCntrl As String = "TBLCONTROL"
            Const IntAcctTxn As String = "INT_tInstLdgrHdr"
            ' A row is added only when the table is empty, so repeated calls reuse row 0 rather
            ' than piling up rows, and the Rows(0) access below cannot fail on an empty table.
            If dsFlds.Tables(TCntrl).Rows.Count <= 0 Then
                RowControl = dsFlds.Tables(TCntrl).NewRow
                dsFlds.Tables(TCntrl).Rows.Add(RowControl)
            End If
            dsDefaultRow = dsFlds.Tables(TCntrl).Rows(0)
            With dsDefaultRow
                .Item("OprBrID") = ""
                .Item("CHKForIDH") = ""
                .Item("BOXML") = ""
                ' HdrCnt is reset to 0 rather than an empty string.
                .Item("HdrCnt") = 0
                .Item("TotalXML") = ""
                .Item("DeletedRec") = ""
                .Item("AppropReq") = ""
                .Item("PendingApp") = ""
                .Item("ActualApp") = ""
                .Item("BusnColumns") = ""
                .Item("BusnHdnColumns") = ""
                .Item("GetGridRowsCnt") = 0
                .Item("Oprtn") = ""
                .Item("TxnSrc") = ""
                .Item("ScrID") = ""
            End With
            If dsFlds.Tables(IntAcctTxn).Rows.Count <= 0 Then
                dsCntRow = dsFlds.Tables(IntAcctTxn).NewRow
                dsFlds.Tables(IntAcctTxn).Rows.Add(dsCntRow)
            End If
            dsRow = dsFlds.Tables(IntAcctTxn).Rows(0)
            With dsRow
                .Item("DOprID") = ""
                .Item("OprID") = ""
                .Item("BusnDt") = ""
                ' InsGrpID is reset to 0 while the other ledger-header fields get empty strings.
                .Item("InsGrpID") = 0
                .Item("CyID") = ""
                .Item("DBrID") = ""
                .Item("BrID") = ""
                .Item("DAcctID") = ""
                .Item("AcctID") = ""
                .Item("PrdID") = ""
            End With
            If dsFlds.Tables("TBLCONTROLDEF").Rows.Count <= 0 Then ' To store control params
                dsCntRow = dsFlds.Tables("TBLCONTROLDEF").NewRow
                dsFlds.Tables("TBLCONTROLDEF").Rows.Add(dsCntRow)
            End If

            dsDefaultRow = dsFlds.Tables("TBLCONTROLDEF").Rows(0)
            With dsDefaultRow
                .Item("HDU_PK_ID") = ""
                .Item("URL") = ""
                .Item("DynTlBrChange") = ""
                .Item("DisableAll") = ""
            End With
            If dsFlds.Tables("TBLOMTASK").Rows.Count <= 0 Then
                dRow = dsFlds.Tables("TBLOMTASK").NewRow
                dsFlds.Tables("TBLOMTASK").Rows.Add(dRow)
            End If
            ' Only the TBLOMTASK row is guaranteed above; its column values are reset by
            ' ProcClearOMTaskDS.
            ProcClearOMTaskDS(dsFlds)
        Catch
            Throw
        End Try
    End Function
    ''' <summary>
    ''' Key and non-key controls are always switched to opposite states. True enables the non-key
    ''' and sub controls and disables the key ones, and False does the reverse. On a child page all
    ''' four parent-form groups are disabled whatever the flag.
    ''' </summary>
    Public Function FnShowNonKeyFlds(ByVal ShwNonKeyflds As Boolean, Optional ByVal IsSetFocus As Boolean = True) As Object '**Change the Function Name if it has been copied --- no change required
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
            'Code to show add and key fields
            FnEnableCtls(ShwNonKeyflds)
            FnEnableSubCtls(ShwNonKeyflds)
            FnEnableKeyCtls(Not ShwNonKeyflds)
            FnEnableSubKeyCtls(Not ShwNonKeyflds)

            ' With IsSetFocus left at its default of True, focus goes to the first control of
            ' whichever group was just enabled.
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
    ''' Either branch sets focus to TXTOprID, and only while it is enabled, so a disabled key field
    ''' never takes focus.
    ''' </summary>
    Public Function FnFocusToFirstKCtl() '**Change the Function Name if it has been copied --- no change required '**Make this function = private if there is no change in this function as compared to base 'not created in case its copied from other module (Text Box)
        Try
            If IsChildPage Then
                If TXTOprID.Enabled Then SetFocus("TXTOprID")
            Else
                If TXTOprID.Enabled Then SetFocus("TXTOprID")
            End If
        Catch
            Throw
        End Try
    End Function
    ''' <summary>
    ''' Copies the current screen values into TTBIntAcctTxn before FnCreateCtrls and FnBuildGrdProp
    ''' run, so those builds see this request's currency, operation, account, product and branch.
    ''' </summary>
    Public Function FnLoadBsnsOptns() '**Change the Function Name if it has been copied --- no change required
        Try
            With TTBIntAcctTxn
                ' If no currency item is selected, SelectedItem is Nothing and reading Value
                ' raises an error, which the Catch rethrows.
                .Currency = CBOCyID.SelectedItem.Value.ToString
                .Operation = TXTOprID.Text.ToString
                .GetAcctID = TXTAcctID.Text.ToString
                .GetPrdID = HDNPrdID.Value.ToString
                .BrID = TXTBrID.Text.ToString
                .GetBusnsDt = Session("evBusnsDt")
                .GetOprBrID = Session("evBrID")
                ' Menu ID and screen ID are items 1 and 2 of HdnPageQryStrVal, as read by
                ' FnRetPageHdnVal.
                .GetMnuID = FnRetPageHdnVal(HdnPageQryStrVal.Value, 1)
                .ScreenID = FnRetPageHdnVal(HdnPageQryStrVal.Value, 2)
                .FnCreateCtrls()
                .FnBuildGrdProp()
            End With
        Catch
            Throw
        End Try
    End Function
    ''' <summary>
    ''' Registers client scripts that call FnAppropriate and, when applicable, FnShowPendingDet on
    ''' the TTBIntAcctTxn element once the page loads.
    ''' </summary>
    Private Function FnCallAppropriation() '**Change the Function Name if it has been copied --- no change required '**Not needed in case its a screen where appropriation will not be allowed
        Try
            Dim strAppropScpt As String
            strAppropScpt = "<SCRIPT language='javascript'>function OnLoad(){FnAppropriate('','TTBIntAcctTxn');} OnLoad()</SCRIPT>"
            ' RegisterStartupScript ignores a second registration under the same key, so the
            ' "Approp" script is emitted at most once per response.
            RegisterStartupScript("Approp", strAppropScpt)

            Dim strPendScpt As String
            ' The account is assigned before ShowPending is read, so the pending check applies to
            ' the account currently on screen.
            TTBIntAcctTxn.GetAcctID = TXTAcctID.Text.ToString
            If TTBIntAcctTxn.ShowPending = "Y" Then
                strPendScpt = "<SCRIPT language='javascript'>function OnLoad(){FnShowPendingDet('TTBIntAcctTxn');} OnLoad()</SCRIPT>"
                RegisterStartupScript("Pending", strPendScpt)
            End If

            ' Account, product and branch are assigned again after the script registration,
            ' leaving TTBIntAcctTxn matching the screen.
            With TTBIntAcctTxn
                .GetAcctID = TXTAcctID.Text.ToString
                .GetPrdID = HDNPrdID.Value.ToString
                .BrID = TXTBrID.Text.ToString
            End With
        Catch
            Throw
        End Try
    End Function
    ''' <summary>
    ''' FnAssignToDataset must run first so that dsFlds carries the screen values before it is
    ''' serialised and sent to FnSetToDB.
    ''' </summary>
    Public Function FnExecuteValues() '**Change the Function Name if it has been copied --- no change required
        Try
            Dim strTmpArry(1) As String
            FnAssignToDataset()
            ' evDateTime is refreshed on every call, so each request carries its own timestamp in
            ' Global_asax.DateFormat.
            FnChangeColValues("evDateTime", FnDateTimeStamp(Global_asax.DateFormat), False)
            ' The reply is a two-element array: element 0 becomes this function's result, and
            ' element 1 is XML that is parsed back into dsFlds.
            strTmpArry = objOMan.FnSetToDB(objXmlMsg.FuncSetXMLString(ColnEntVar, dsFlds, StrErrMsg), blnAllowOverride)
            objXmlMsg.FuncGetXMLString(strTmpArry(1), ColnEntVar, dsFlds, StrRtnErrMsg, StrDetXmlSchema)
            FnExecuteValues = strTmpArry(0)
            ' Runs last because it reads evTaskName from the dataset the reply has just refreshed.
            FnExecuteTask()
        Catch
            Throw
        End Try
    End Function
    ''' <summary>
    ''' Goes through the same FnSetToDB pipeline as FnExecuteValues, including the task execution at
    ''' the end.
    ''' </summary>
    Public Function FnPrintValues() '**Change the Function Name if it has been copied --- no change required
        Try
            Dim strTmpArry(1) As String
            FnAssignToDataset()
            FnChangeColValues("evDateTime", FnDateTimeStamp(Global_asax.DateFormat), False)
            strTmpArry = objOMan.FnSetToDB(objXmlMsg.FuncSetXMLString(ColnEntVar, dsFlds, StrErrMsg), blnAllowOverride)
            objXmlMsg.FuncGetXMLString(strTmpArry(1), ColnEntVar, dsFlds, StrRtnErrMsg, StrDetXmlSchema)
            FnPrintValues = strTmpArry(0)
            FnExecuteTask()
        Catch
            Throw
        End Try
    End Function
    ''' <summary>
    ''' Same pipeline, but routed through FnCallFrmUIEvent, which also receives the control name and
    ''' event name that raised the request.
    ''' </summary>
    Public Function FnUIEventRtnFuncs(ByVal CtlName As String, ByVal EventName As String) As String '**Change the Function Name if it has been copied --- no change required
        Try
            Dim strTmpArry(1) As String
            FnAssignToDataset()
            FnChangeColValues("evDateTime", FnDateTimeStamp(Global_asax.DateFormat), False)
            strTmpArry = objOMan.FnCallFrmUIEvent(objXmlMsg.FuncSetXMLString(ColnEntVar, dsFlds, StrErrMsg), CtlName, EventName, blnAllowOverride)
            objXmlMsg.FuncGetXMLString(strTmpArry(1), ColnEntVar, dsFlds, StrRtnErrMsg, StrDetXmlSchema)
            FnUIEventRtnFuncs = strTmpArry(0)
            FnExecuteTask()
        Catch
            Throw
        End Try
    End Function
    ''' <summary>
    ''' Unlike the other server calls, this does not call FnAssignToDataset, so dsFlds is sent to
    ''' FnInitPage as it currently stands, apart from the fresh evDateTime.
    ''' </summary>
    Public Function FnPageInitFuncs() As String '**Change the Function Name if it has been copied --- no change required
        Try
            Dim strTmpArry(1) As String
            FnChangeColValues("evDateTime", FnDateTimeStamp(Global_asax.DateFormat), False)
            strTmpArry = objOMan.FnInitPage(objXmlMsg.FuncSetXMLString(ColnEntVar, dsFlds, StrErrMsg), blnAllowOverride)
            objXmlMsg.FuncGetXMLString(strTmpArry(1), ColnEntVar, dsFlds, StrRtnErrMsg, StrDetXmlSchema)
            FnPageInitFuncs = strTmpArry(0)
            FnExecuteTask()
        Catch
            Throw
        End Try
    End Function
    ''' <summary>
    ''' Splits a "|"-separated task list. With FnName "FnExecuteTasks" and Value "A|B", it returns
    ''' "FnExecuteTasks('A');FnExecuteTasks('B');". With an empty FnName, each name is passed to
    ''' FnExeCuteServerTasks instead and the return value stays Nothing.
    ''' </summary>
    Private Function FnSplitTaskGrp(ByVal Value As String, ByVal FnName As String) As String '**Change the Function Name if it has been copied --- no change required
        Dim Tmp() As String
        Dim i, UB As Integer

        Try
            Tmp = Split(Value, "|")
            UB = Tmp.Length - 1
            For i = 0 To UB
                If FnName <> "" Then
                    ' Each task name is inserted as-is between single quotes in the script text.
                    FnSplitTaskGrp += FnName & "('" & Tmp(i) & "');"
                Else
                    FnExeCuteServerTasks(Tmp(i))
                End If
            Next
            Return FnSplitTaskGrp
        Catch
            Throw
        End Try
    End Function
    ''' <summary>
    ''' Stores evTaskName in ViewState so that it persists across postbacks. IsFromPB picks the
    ''' script key, so an "ExecuteTask" and a "DefaultExecuteTask" script can both be registered in
    ''' one response.
    ''' </summary>
    Public Function FnExecuteTask(Optional ByVal IsFromPB As Boolean = False) As String '**Change the Function Name if it has been copied --- no change required
        Try
            Dim TmpStr As String
            Me.ViewState("ScrTaskName") = FnRtnColValue("evTaskName")
            ' An empty task name skips client script registration, server dispatch and
            ' AsgnEntColintoStorage alike.
            If Me.ViewState("ScrTaskName") <> "" Then
                TmpStr = "<SCRIPT language='javascript'>" & FnSplitTaskGrp(Me.ViewState("ScrTaskName"), "FnExecuteTasks") & "</SCRIPT>"
                If Not IsFromPB Then
                    RegisterStartupScript("ExecuteTask", TmpStr)
                Else
                    RegisterStartupScript("DefaultExecuteTask", TmpStr)
                End If
                ' The same task list is split a second time, now for server-side dispatch, after
                ' the client script has been registered.
                Call FnSplitTaskGrp(Me.ViewState("ScrTaskName"), "")
                AsgnEntColintoStorage()
            End If
        Catch
            Throw
        End Try
    End Function
    ''' <summary>
    ''' Returns fixed XML that pairs each page control name with its client-side caption. ScrID has
    ''' an empty caption element.
    ''' </summary>
    Public Function FnXMLforCaption() As String '**Change the Function Name if it has been copied --- no change required
        Try
            'Change the below lines where value is <PageCtlCaption> Control clientside Caption </PageCtlCaption> "PageCtlCaption" is the Client side Caption
            Return "<DETAIL>" & _
   "  <Table>" & _
   "    <PageCtlName>AcctID</PageCtlName>" & _
   "    <PageCtlCaption>Account ID</PageCtlCaption>" & _
   "  </Table>" & _
   "  <Table>" & _
   "    <PageCtlName>BrID</PageCtlName>" & _
   "    <PageCtlCaption>Branch ID</PageCtlCaption>" & _
   "  </Table>" & _
   "  <Table>" & _
   "    <PageCtlName>BusnDt</PageCtlName>" & _
   "    <PageCtlCaption>Business Date</PageCtlCaption>" & _
   "  </Table>" & _
   "  <Table>" & _
   "    <PageCtlName>CHKForIDH</PageCtlName>" & _
   "    <PageCtlCaption>Fetch Transactions</PageCtlCaption>" & _
   "  </Table>" & _
   "  <Table>" & _
   "    <PageCtlName>CyID</PageCtlName>" & _
   "    <PageCtlCaption>Currency ID</PageCtlCaption>" & _
   "  </Table>" & _
   "  <Table>" & _
   "    <PageCtlName>InsGrpID</PageCtlName>" & _
   "    <PageCtlCaption>Transactions ID</PageCtlCaption>" & _
   "  </Table>" & _
   "  <Table>" & _
   "    <PageCtlName>IntAcctTxn</PageCtlName>" & _
   "    <PageCtlCaption>IntAcctTxn</PageCtlCaption>" & _
   "  </Table>" & _
   "  <Table>" & _
   "    <PageCtlName>OprBrID</PageCtlName>" & _
   "    <PageCtlCaption>OprBrID</PageCtlCaption>" & _
   "  </Table>" & _
   "  <Table>" & _
   "    <PageCtlName>OprID</PageCtlName>" & _
   "    <PageCtlCaption>Business Operation</PageCtlCaption>" & _
   "  </Table>" & _
   "  <Table>" & _
   "    <PageCtlName>Oprtn</PageCtlName>" & _
   "    <PageCtlCaption>Oprtn</PageCtlCaption>" & _
   "  </Table>" & _
   "  <Table>" & _
   "    <PageCtlName>PGCaption</PageCtlName>" & _
   "    <PageCtlCaption>Internal Account Transaction</PageCtlCaption>" & _
   "  </Table>" & _
   "  <Table>" & _
   "    <PageCtlName>PrdID</PageCtlName>" & _
   "    <PageCtlCaption>Product ID</PageCtlCaption>" & _
   "  </Table>" & _
   "  <Table>" & _
   "    <PageCtlName>ScrID</PageCtlName>" & _
   "    <PageCtlCaption />" & _
   "  </Table>" & _
   "  <Table>" & _
   "    <PageCtlName>TxnSrc</PageCtlName>" & _
   "    <PageCtlCaption>TxnSrc</PageCtlCaption>" & _
   "  </Table>" & _
   "</DETAIL>"

        Catch
            Throw
        End Try
    End Function
    ''' <summary>
    ''' Receives one task name at a time from FnSplitTaskGrp and branches on it with Select Case.
    ''' </summary>
    Private Function FnExeCuteServerTasks(ByVal TaskName As String) 'can be moved to a module'*****Need not be copied in case there is no task bar '**Change the Function Name if it has been copied
        Try
            Select Case TaskName
                Case "HideKeyFlds"
                Case Else

            End Select
        Catch
            Throw
        End Try
    End Function
End Class
