' Enables and disables the page's key and non-key lookup boxes, resets the shared dataset dsFlds,
' and runs the round trips to the object manager. Each round trip serializes dsFlds to XML through
' objXmlMsg and sends it to objOMan. The XML that comes back is loaded into dsFlds again, and then
' FnExecuteTask reads the evTaskName column. That column holds a list of task names separated by
' '|'. Each name is registered as a client-side FnExecuteTasks call and also handed to the
' server-side task switch. ViewState("ScrTaskName") holds the last task list, and TTBIntAcctTxn
' gets its account, product and branch values from the page controls.
Imports OM_CustInfo.OM_PritaLix
Imports DAL_CustInfo.DAL_PritaLix
Imports OM_CustInfo.OM_Tid
Imports DAL_CustInfo.DAL_Tid
Imports WELNONOFRW.FRW.TTXMLMessage

Partial Public Class UL_PritaLixIssue_Add
    Inherits System.Web.UI.Page

    '-------------------------------------------------------
    '************************Declarations******************************************

    Function FnEnableSubKeyCtls(ByVal Enabled As Boolean)
        Try
            ' The flag is inverted because Disabled is the opposite of Enabled. The CSS class is
            ' removed and then added again, so it always switches between "find" (enabled) and
            ' "finddisabled" (disabled).
            TTFTTNInsGrpID.Disabled = Not (Enabled)
            TTFTXTOprID.Disabled = Not (Enabled)
            TTFTTNInsGrpID.Attributes.Remove("Class")
            TTFTXTOprID.Attributes.Remove("Class")

            If Enabled = True Then
                TTFTTNInsGrpID.Attributes.Add("Class", "find")
                TTFTXTOprID.Attributes.Add("Class", "find")
            Else
                TTFTTNInsGrpID.Attributes.Add("Class", "finddisabled")
                TTFTXTOprID.Attributes.Add("Class", "finddisabled")
            End If
        Catch
            Throw
        End Try
    End Function
    Function FnEnableParentFrmSubCtls(ByVal Enabled As Boolean)
        ' The body is empty. FnShowNonKeyFlds still calls it alongside the other parent-form
        ' helpers.
        Try

        Catch
            Throw
        End Try
    End Function
    Function FnEnableSubCtls(ByVal Enabled As Boolean)

        Try
            ' This uses the same pattern as FnEnableSubKeyCtls, but for the branch and account
            ' lookup boxes.
            TTFTXTBrID.Disabled = Not (Enabled)
            TTFTXTAcctID.Disabled = Not (Enabled)
            TTFTXTBrID.Attributes.Remove("Class")
            TTFTXTAcctID.Attributes.Remove("Class")
            If Enabled = True Then
                TTFTXTBrID.Attributes.Add("Class", "find")
                TTFTXTAcctID.Attributes.Add("Class", "find")
            Else
                TTFTXTBrID.Attributes.Add("Class", "finddisabled")
                TTFTXTAcctID.Attributes.Add("Class", "finddisabled")
            End If

        Catch
            Throw
        End Try

    End Function

    Function FnGetOrSetAddDet(ByVal CtlName As String, ByVal TableName As String, ByVal SetXml As Boolean)
        Try
            ' Hdnxml is written only when SetXml is True; otherwise the call does nothing. Rows(0)
            ' throws when the named table has no rows.
            If SetXml = True Then
                Hdnxml.Value = dsFlds.Tables(TableName).Rows(0).Item(CtlName)
            End If
        Catch
            Throw
        End Try
    End Function

    Function FnClearDataset()
        Try

            Dim drwBO As DataRow
            Dim drwHdr As DataRow
            Dim drControlDef As DataRow

            ' A row is added only when the table is empty, so Rows(0) below always exists. Any
            ' rows after the first are left as they are.
            If dsFlds.Tables("TBLCONTROL").Rows.Count <= 0 Then
                drwBO = dsFlds.Tables("TBLCONTROL").NewRow()
                dsFlds.Tables("TBLCONTROL").Rows.Add(drwBO)
            End If
            With dsFlds.Tables("TBLCONTROL").Rows(0)
                .Item("OprBrID") = ""
                .Item("CHKForIDH") = ""
                .Item("BOXML") = ""
                ' The count columns HdrCnt and GetGridRowsCnt are reset to 0, while every other
                ' column here is reset to an empty string.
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

            If dsFlds.Tables("INT_tInstLdgrHdr").Rows.Count <= 0 Then
                drwHdr = dsFlds.Tables("INT_tInstLdgrHdr").NewRow()
                dsFlds.Tables("INT_tInstLdgrHdr").Rows.Add(drwHdr)
            End If
            With dsFlds.Tables("INT_tInstLdgrHdr").Rows(0)
                .Item("DOprID") = ""
                .Item("OprID") = ""
                .Item("BusnDt") = ""
                .Item("InsGrpID") = 0
                .Item("CyID") = ""
                .Item("DBrID") = ""
                .Item("BrID") = ""
                .Item("DAcctID") = ""
                .Item("AcctID") = ""
                .Item("PrdID") = ""
                .Item("DepreAmt") = ""
            End With

            If dsFlds.Tables("TBLCONTROLDEF").Rows.Count <= 0 Then
                drControlDef = dsFlds.Tables("TBLCONTROLDEF").NewRow()
                dsFlds.Tables("TBLCONTROLDEF").Rows.Add(drControlDef)
            End If
            With dsFlds.Tables("TBLCONTROLDEF").Rows(0)
                .Item("HDU_PK_ID") = ""
                .Item("URL") = ""
                .Item("DynTlBrChange") = ""
                .Item("DisableAll") = ""
            End With
            ' TBLOMTASK only gets an empty first row here. Its values are reset by
            ' ProcClearOMTaskDS, which receives the whole dataset.
            If dsFlds.Tables("TBLOMTASK").Rows.Count <= 0 Then
                Dim drOMTask As DataRow
                drOMTask = dsFlds.Tables("TBLOMTASK").NewRow()
                dsFlds.Tables("TBLOMTASK").Rows.Add(drOMTask)
            End If
            ProcClearOMTaskDS(dsFlds)
        Catch
            Throw
        End Try
    End Function
    Function FnShowNonKeyFlds(ByVal ShwNonKeyflds As Boolean, Optional ByVal IsSetFocus As Boolean = True)
        Try
            'If it is not a child page,enable/disable both in edit/view mode.
            'If it is a child page, enable/disable the parent controls(view/edit) & child controls only in edit mode.
            If IsChildPage = True Then
                ' On a child page, every parent-form group is disabled whatever the mode is. Only
                ' this page's own controls follow ShwNonKeyflds.
                FnEnableParentFrmCtls(False)
                FnEnableParentFrmSubCtls(False)
                FnEnableParentFrmKeyCtls(False)
                FnEnableParentFrmSubKeyCtls(False)
            Else
                ' For example, when ShwNonKeyflds is True, the non-key groups are enabled and the
                ' key groups are disabled, and the reverse happens when it is False. This way only
                ' one group of each pair can be edited at a time.
                FnEnableParentFrmCtls(ShwNonKeyflds)
                FnEnableParentFrmSubCtls(ShwNonKeyflds)
                FnEnableParentFrmKeyCtls(Not ShwNonKeyflds)
                FnEnableParentFrmSubKeyCtls(Not ShwNonKeyflds)
            End If
            FnEnableCtls(ShwNonKeyflds)
            FnEnableSubCtls(ShwNonKeyflds)
            FnEnableKeyCtls(Not ShwNonKeyflds)
            FnEnableSubKeyCtls(Not ShwNonKeyflds)

            ' Focus goes to the first control of whichever group was just enabled: non-key when
            ' ShwNonKeyflds is True, otherwise the key control.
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
    Function FnFocusToFirstKCtl()
        Try
            ' Focus is set only when TXTOprID is enabled, so a disabled box never receives it.
            If IsChildPage = True Then
                'If this is child page, setfocus to the first parentkey(enabled) in the page
                If CType(TXTOprID, WebControl).Enabled = True Then SetFocus("TXTOprID")
            Else
                If CType(TXTOprID, WebControl).Enabled = True Then SetFocus("TXTOprID")
            End If
        Catch
            Throw
        End Try
    End Function

    '**********************Checking the Options tag************************
    Function FnLoadBsnsOptns()
        Try

            With TTBIntAcctTxn
                ' Copies the currency, operation, account, product and branch from the page, and
                ' the business date and operating branch from the session, into TTBIntAcctTxn. It
                ' then builds that control's controls and grid properties from those values.
                .Currency = CBOCyID.SelectedItem.Value.ToString
                .Operation = CType(TXTOprID, TextBox).Text.ToString
                .GetAcctID = CType(TXTAcctID, TextBox).Text.ToString
                .GetPrdID = HDNPrdID.Value.ToString
                .BrID = CType(TXTBrID, TextBox).Text.ToString
                .GetBusnsDt = Session("evBusnsDt")
                .GetOprBrID = Session("evBrID")
                ' Position 1 of HdnPageQryStrVal supplies the menu ID and position 2 supplies the
                ' screen ID.
                .GetMnuID = FnRetPageHdnVal(HdnPageQryStrVal.Value, 1)
                .ScreenID = FnRetPageHdnVal(HdnPageQryStrVal.Value, 2)
                .FnCreateCtrls()
                .FnBuildGrdProp()
            End With
        Catch
            Throw
        End Try

    End Function
    Private Function FnCallAppropriation()
        Try
            ' A startup script calls FnAppropriate on the client once the page loads. The
            ' pending-details script is added only when ShowPending is "Y". Each script uses its
            ' own key, so registering it twice in one request adds it only once.
            Dim StrSrcript As String = "<SCRIPT language='javascript'>function OnLoad(){FnAppropriate('','TTBIntAcctTxn');} OnLoad()</SCRIPT>"
            RegisterStartupScript("Approp", StrSrcript)
            TTBIntAcctTxn.GetAcctID = CType(TXTAcctID, TextBox).Text.ToString
            If TTBIntAcctTxn.ShowPending = "Y" Then
                Dim StrSrcriptPend As String = "<SCRIPT language='javascript'>function OnLoad(){FnShowPendingDet('TTBIntAcctTxn');} OnLoad()</SCRIPT>"
                RegisterStartupScript("Pending", StrSrcriptPend)
            End If
            With TTBIntAcctTxn
                .GetAcctID = CType(TXTAcctID, TextBox).Text.ToString
                .GetPrdID = HDNPrdID.Value.ToString
                .BrID = CType(TXTBrID, TextBox).Text.ToString
            End With
        Catch
            Throw
        End Try
    End Function
    Function FnExecuteValues()
        Try
            ' FnAssignToDataset first copies the page values into dsFlds, and then evDateTime is
            ' stamped. In the array that FnSetToDB returns, element 0 is the function's result and
            ' element 1 is the XML that is loaded back into dsFlds before the tasks run.
            FnAssignToDataset()
            FnChangeColValues("evDateTime", FnDateTimeStamp(Global_asax.DateFormat), False)
            Dim retXMLVal() As String = objOMan.FnSetToDB(objXmlMsg.FuncSetXMLString(ColnEntVar, dsFlds, StrErrMsg), blnAllowOverride)
            objXmlMsg.FuncGetXMLString(retXMLVal(1), ColnEntVar, dsFlds, StrRtnErrMsg, StrDetXmlSchema)
            FnExecuteValues = retXMLVal(0)
            FnExecuteTask()

        Catch
            Throw
        End Try

    End Function

    Function FnPrintValues()
        Try
            ' This is the same round trip as FnExecuteValues, returning element 0 of the object
            ' manager's reply.
            FnAssignToDataset()
            FnChangeColValues("evDateTime", FnDateTimeStamp(Global_asax.DateFormat), False)
            Dim retXMLVal() As String = objOMan.FnSetToDB(objXmlMsg.FuncSetXMLString(ColnEntVar, dsFlds, StrErrMsg), blnAllowOverride)
            objXmlMsg.FuncGetXMLString(retXMLVal(1), ColnEntVar, dsFlds, StrRtnErrMsg, StrDetXmlSchema)
            FnPrintValues = retXMLVal(0)
            FnExecuteTask()

        Catch
            Throw
        End Try
    End Function


    Function FnUIEventRtnFuncs(ByVal CtlName As String, ByVal EventName As String) As String
        Try
            FnAssignToDataset()
            FnChangeColValues("evDateTime", FnDateTimeStamp(Global_asax.DateFormat), False)
            ' The control and event names are passed along so the object manager can react to that
            ' UI event. The reply is handled the same way as in FnExecuteValues.
            Dim retXMLVal() As String = objOMan.FnCallFrmUIEvent(objXmlMsg.FuncSetXMLString(ColnEntVar, dsFlds, StrErrMsg), CtlName, EventName, blnAllowOverride)
            objXmlMsg.FuncGetXMLString(retXMLVal(1), ColnEntVar, dsFlds, StrRtnErrMsg, StrDetXmlSchema)
            FnUIEventRtnFuncs = retXMLVal(0)
            FnExecuteTask()
        Catch
            Throw
        End Try
    End Function
    Function FnPageInitFuncs() As String
        Try
            ' FnAssignToDataset is not called here, so dsFlds is sent exactly as it stands, with
            ' only evDateTime refreshed.
            FnChangeColValues("evDateTime", FnDateTimeStamp(Global_asax.DateFormat), False)
            Dim retXMLVal() As String = objOMan.FnInitPage(objXmlMsg.FuncSetXMLString(ColnEntVar, dsFlds, StrErrMsg), blnAllowOverride)
            objXmlMsg.FuncGetXMLString(retXMLVal(1), ColnEntVar, dsFlds, StrRtnErrMsg, StrDetXmlSchema)
            FnPageInitFuncs = retXMLVal(0)
            FnExecuteTask()
        Catch
            Throw
        End Try
    End Function
    Private Function FnSplitTaskGrp(ByVal Value As String, ByVal FnName As String) As String
        Try
            ' For example, with Value "A|B" and FnName "FnExecuteTasks", the result is
            ' "FnExecuteTasks('A');FnExecuteTasks('B');". With FnName empty, "A" and then "B" are
            ' run through FnExeCuteServerTasks, and the function returns Nothing.
            Dim arr() As String = Split(Value, "|")
            Dim cnt As Integer = arr.Length - 1
            Dim i As Integer
            For i = 0 To cnt
                If FnName <> "" Then
                    FnSplitTaskGrp = FnSplitTaskGrp & FnName & "('" & arr(i) & "');"
                Else
                    FnExeCuteServerTasks(arr(i))
                End If
            Next
        Catch
            Throw
        End Try
    End Function
    Function FnExecuteTask(Optional ByVal IsFromPB As Boolean = False) As String
        Try
            ' The task list is kept in ViewState, and the step below runs only when it is
            ' non-empty. The same list is first turned into client script and then run on the
            ' server, and AsgnEntColintoStorage is called after both.
            ViewState("ScrTaskName") = FnRtnColValue("evTaskName")
            If ViewState("ScrTaskName") <> "" Then
                Dim StrScript As String = "<SCRIPT language='javascript'>" & _
                FnSplitTaskGrp(ViewState("ScrTaskName"), "FnExecuteTasks") & _
                "</SCRIPT>"
                ' IsFromPB picks a different script key. That lets a postback-triggered task
                ' script and an ordinary one both register in the same request.
                If IsFromPB = False Then
                    RegisterStartupScript("ExecuteTask", StrScript)
                Else
                    RegisterStartupScript("DefaultExecuteTask", StrScript)
                End If
                FnSplitTaskGrp(ViewState("ScrTaskName"), "")
                AsgnEntColintoStorage()
            End If
        Catch
            Throw
        End Try
    End Function

    Function FnXMLforCaption() As String
        Try
            ' Returns a fixed XML list of Table entries, each pairing a PageCtlName with the
            ' caption shown for it.
            Return "<DETAIL>  <Table>    <PageCtlName>AcctID</PageCtlName>    <PageCtlCaption>Account ID</PageCtlCaption>  </Table>  <Table>    <PageCtlName>BrID</PageCtlName>    <PageCtlCaption>Branch ID</PageCtlCaption>  </Table>  <Table>    <PageCtlName>BusnDt</PageCtlName>    <PageCtlCaption>Business Date</PageCtlCaption>  </Table>  <Table>    <PageCtlName>CHKForIDH</PageCtlName>    <PageCtlCaption>Fetch Transactions</PageCtlCaption>  </Table>  <Table>    <PageCtlName>DepreAmt</PageCtlName>    <PageCtlCaption>Depreciation Amount</PageCtlCaption>  </Table>  <Table>    <PageCtlName>CyID</PageCtlName>    <PageCtlCaption>Currency ID</PageCtlCaption>  </Table>  <Table>    <PageCtlName>InsGrpID</PageCtlName>    <PageCtlCaption>Transactions ID</PageCtlCaption>  </Table>  <Table>    <PageCtlName>IntAcctTxn</PageCtlName>    <PageCtlCaption>IntAcctTxn</PageCtlCaption>  </Table>  <Table>    <PageCtlName>OprBrID</PageCtlName>    <PageCtlCaption>OprBrID</PageCtlCaption>  </Table>  <Table>    <PageCtlName>OprID</PageCtlName>    <PageCtlCaption>Business Operation</PageCtlCaption>  </Table>  <Table>    <PageCtlName>Oprtn</PageCtlName>    <PageCtlCaption>Oprtn</PageCtlCaption>  </Table>  <Table>    <PageCtlName>PGCaption</PageCtlName>    <PageCtlCaption>Sales</PageCtlCaption>  </Table>  <Table>    <PageCtlName>PrdID</PageCtlName>    <PageCtlCaption>Product ID</PageCtlCaption>  </Table> <Table>    <PageCtlName>CheqNo</PageCtlName>    <PageCtlCaption>Cheque No</PageCtlCaption>  </Table><Table>    <PageCtlName>InstrDt</PageCtlName>    <PageCtlCaption>Instrument Date</PageCtlCaption>  </Table> <Table>    <PageCtlName>BRSPrdId</PageCtlName>    <PageCtlCaption>BRS Product ID</PageCtlCaption>  </Table> <Table>    <PageCtlName>BRSAcctID</PageCtlName>    <PageCtlCaption>BRS A/C ID</PageCtlCaption>  </Table><Table>    <PageCtlName>NoOfShr</PageCtlName>    <PageCtlCaption>No. Of Shares</PageCtlCaption>  </Table><Table>    <PageCtlName>DistTo</PageCtlName>    <PageCtlCaption>DistTo</PageCtlCaption>  </Table> 	</DETAIL>"
        Catch
            Throw
        End Try
    End Function

    Private Function FnExeCuteServerTasks(ByVal TaskName As String)
        Try
            ' Only "HideKeyFlds" has a Case, and its body is empty. Any other task name passes
            ' through without action.
            Select Case TaskName
                Case "HideKeyFlds"

            End Select
        Catch
            Throw
        End Try
    End Function

End Class
