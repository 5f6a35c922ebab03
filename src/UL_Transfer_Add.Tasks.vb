' Drives the task side of the UL_Transfer_Add page. It resets the shared dataset dsFlds, switches
' the page between key-field and non-key-field entry, loads the TTBIntAcctTxn control from page
' inputs and session values, and runs round trips to objOMan. Each round trip serializes dsFlds
' with ColnEntVar through objXmlMsg, sends it to one objOMan method, and merges element 1 of the
' reply back into dsFlds. It then returns element 0 and calls FnExecuteTask. FnExecuteTask reads
' the pipe-separated task list in evTaskName, registers a client script that calls FnExecuteTasks
' once per task, and passes each task to FnExeCuteServerTasks.
Imports System.Web.UI
Imports WELNONOFRW.FRW
Imports WELNONO.OM_CustInfo
Imports System.Collections.ObjectModel
Partial Public Class UL_Transfer_Add
    Inherits System.Web.UI.Page



    ''' <summary>
    ''' Makes sure each of the four tables has a row 0, then blanks the listed columns of that row.
    ''' Rows after the first and any unlisted columns are left as they were.
    ''' </summary>
    Public Function FnClearDataset()
        Try
            Dim DRcontrol As DataRow
            Dim DRBusinsesshdr As DataRow
            Dim DRTblControlDef As DataRow
            Dim DRTblOMTask As DataRow
            ' A missing row is added first because the With block below indexes Rows(0), which
            ' would throw on an empty table.
            If dsFlds.Tables("TBLCONTROL").Rows.Count <= 0 Then
                DRcontrol = dsFlds.Tables("TBLCONTROL").NewRow
                dsFlds.Tables("TBLCONTROL").Rows.Add(DRcontrol)
            End If
            With dsFlds.Tables("TBLCONTROL").Rows(0)
                .Item("OprBrID") = ""
                .Item("CHKForIDH") = ""
                .Item("BOXML") = ""
                ' HdrCnt and GetGridRowsCnt are reset to numeric 0, while the other control fields
                ' are reset to empty strings.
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
                DRBusinsesshdr = dsFlds.Tables("INT_tInstLdgrHdr").NewRow
                dsFlds.Tables("INT_tInstLdgrHdr").Rows.Add(DRBusinsesshdr)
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
                DRTblControlDef = dsFlds.Tables("TBLCONTROLDEF").NewRow
                dsFlds.Tables("TBLCONTROLDEF").Rows.Add(DRTblControlDef)
            End If
            With dsFlds.Tables("TBLCONTROLDEF").Rows(0)
                .Item("HDU_PK_ID") = ""
                .Item("URL") = ""
                .Item("DynTlBrChange") = ""
                .Item("DisableAll") = ""
            End With
            ' Only the TBLOMTASK row is ensured here. Its columns are handed to ProcClearOMTaskDS,
            ' which receives the whole dataset after the row exists.
            If dsFlds.Tables("TBLOMTASK").Rows.Count <= 0 Then
                DRTblOMTask = dsFlds.Tables("TBLOMTASK").NewRow
                dsFlds.Tables("TBLOMTASK").Rows.Add(DRTblOMTask)
            End If

            ProcClearOMTaskDS(dsFlds)

        Catch
            ' A bare Throw rethrows the caught exception unchanged. The Try block adds no handling
            ' of its own, and every method in this file follows the same pattern.
            Throw
        End Try

    End Function


    ''' <summary>
    ''' Puts key and non-key controls in opposite states. With ShwNonKeyflds True, the non-key and
    ''' sub controls are enabled and the key and sub-key controls are disabled; with False the
    ''' reverse applies. The page's own controls follow the flag in both branches.
    ''' </summary>
    Public Function FnShowNonKeyFlds(ByVal ShwNonKeyflds As Boolean, Optional ByVal IsSetFocus As Boolean = True)
        Try
            ' On a child page, all four parent-form control groups are disabled whatever the flag
            ' is. Only a standalone page mirrors the flag onto the parent groups.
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


            FnEnableCtls(ShwNonKeyflds)
            FnEnableSubCtls(ShwNonKeyflds)
            FnEnableKeyCtls(Not ShwNonKeyflds)
            FnEnableSubKeyCtls(Not ShwNonKeyflds)

            ' IsSetFocus defaults to True. Focus then goes to the first control of whichever group
            ' was just enabled: the non-key group when ShwNonKeyflds is True, otherwise the key
            ' group.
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
    ''' Sets focus to TXTOprID only while that box is enabled, and does this for both child and
    ''' standalone pages.
    ''' </summary>
    Public Function FnFocusToFirstKCtl()
        Try
            If IsChildPage = True Then
                If TXTOprID.Enabled = True Then
                    SetFocus("TXTOprID")
                End If
            Else
                If TXTOprID.Enabled = True Then
                    SetFocus("TXTOprID")
                End If

            End If

        Catch
            Throw
        End Try

    End Function
    ''' <summary>
    ''' Copies the selected currency, operation, account, product and branch from the page controls,
    ''' and the business date and operating branch from session. Menu and screen IDs come from
    ''' positions 1 and 2 of HdnPageQryStrVal. All properties are set before FnCreateCtrls and
    ''' FnBuildGrdProp run. If CBOCyID has no selected item, SelectedItem is Nothing and the first
    ''' line throws.
    ''' </summary>
    Public Function FnLoadBsnsOptns()
        Try
            With TTBIntAcctTxn
                .Currency = CBOCyID.SelectedItem.Value.ToString()
                .Operation = TXTOprID.Text.ToString()
                .GetAcctID = TXTAcctID.Text.ToString()
                .GetPrdID = HDNPrdID.Value.ToString()
                .BrID = TXTBrID.Text.ToString()
                .GetBusnsDt = Session.Item("evBusnsDt")
                .GetOprBrID = Session.Item("evBrID")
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
    ''' Registers a client call to FnAppropriate for TTBIntAcctTxn. When ShowPending is "Y", it also
    ''' registers a call to FnShowPendingDet, then refreshes the account, product and branch on the
    ''' control.
    ''' </summary>
    Private Function FnCallAppropriation()
        Try
            Dim strAppFunc As String

            ' Each script block defines OnLoad and invokes it at once. Because of that, the
            ' "Approp" and "Pending" blocks both run even though they reuse the function name.
            strAppFunc = "<SCRIPT language='javascript'>function OnLoad(){FnAppropriate('','TTBIntAcctTxn');} OnLoad()</SCRIPT>"
            ' RegisterStartupScript ignores a second registration under a key already used in the
            ' same request, so "Approp" is emitted at most once per response.
            RegisterStartupScript("Approp", strAppFunc)

            TTBIntAcctTxn.GetAcctID = TXTAcctID.Text.ToString()

            Dim strPndgApp As String
            If TTBIntAcctTxn.ShowPending = "Y" Then

                strPndgApp = "<SCRIPT language='javascript'>function OnLoad(){FnShowPendingDet('TTBIntAcctTxn');} OnLoad()</SCRIPT>"
                RegisterStartupScript("Pending", strPndgApp)

            End If
            With TTBIntAcctTxn
                .GetAcctID = TXTAcctID.Text.ToString()
                .GetPrdID = HDNPrdID.Value.ToString()
                .BrID = TXTBrID.Text.ToString()
            End With
        Catch
            Throw
        End Try
    End Function

    ''' <summary>
    ''' FnAssignToDataset runs first so dsFlds holds the current control values before evDateTime is
    ''' stamped and the dataset is serialized.
    ''' </summary>
    Public Function FnExecuteValues()

        Try
            FnAssignToDataset()
            FnChangeColValues("evDateTime", FnDateTimeStamp(Global_asax.DateFormat), False)
            Dim strFuncSet As String
            Dim strFuncGet() As String
            strFuncSet = objXmlMsg.FuncSetXMLString(ColnEntVar, dsFlds, StrErrMsg)
            ' The reply array is used at index 0, as the return value, and at index 1, as the XML
            ' merged into dsFlds. It must therefore have at least two elements.
            strFuncGet = objOMan.FnSetToDB(strFuncSet, blnAllowOverride)

            objXmlMsg.FuncGetXMLString(strFuncGet(1), ColnEntVar, dsFlds, StrRtnErrMsg, StrDetXmlSchema)

            FnExecuteValues = strFuncGet(0)
            ' FnExecuteTask runs only after FuncGetXMLString has processed the reply.
            FnExecuteTask()
        Catch
            Throw
        End Try
    End Function
    ''' <summary>
    ''' Follows the same sequence as FnExecuteValues, including the call to FnSetToDB. Only the
    ''' function through which element 0 is returned differs.
    ''' </summary>
    Public Function FnPrintValues()
        Try
            FnAssignToDataset()
            FnChangeColValues("evDateTime", FnDateTimeStamp(Global_asax.DateFormat), False)

            Dim strFuncSet As String
            Dim strFuncGet() As String
            strFuncSet = objXmlMsg.FuncSetXMLString(ColnEntVar, dsFlds, StrErrMsg)
            strFuncGet = objOMan.FnSetToDB(strFuncSet, blnAllowOverride)

            objXmlMsg.FuncGetXMLString(strFuncGet(1), ColnEntVar, dsFlds, StrRtnErrMsg, StrDetXmlSchema)

            FnPrintValues = strFuncGet(0)
            FnExecuteTask()
        Catch
            Throw
        End Try
    End Function


    ''' <summary>
    ''' Same round trip as FnExecuteValues, except that the control name and event name go to
    ''' FnCallFrmUIEvent along with the serialized dataset.
    ''' </summary>
    Public Function FnUIEventRtnFuncs(ByVal CtlName As String, ByVal EventName As String) As String
        Try
            FnAssignToDataset()
            FnChangeColValues("evDateTime", FnDateTimeStamp(Global_asax.DateFormat), False)
            Dim strFuncSet As String
            Dim strFuncGet() As String
            strFuncSet = objXmlMsg.FuncSetXMLString(ColnEntVar, dsFlds, StrErrMsg)
            strFuncGet = objOMan.FnCallFrmUIEvent(strFuncSet, CtlName, EventName, blnAllowOverride)
            objXmlMsg.FuncGetXMLString(strFuncGet(1), ColnEntVar, dsFlds, StrRtnErrMsg, StrDetXmlSchema)
            FnUIEventRtnFuncs = strFuncGet(0)
            FnExecuteTask()
        Catch
            Throw
        End Try

    End Function


    ''' <summary>
    ''' Unlike the other round trips, this one skips FnAssignToDataset. dsFlds is sent as it stands,
    ''' for example as FnClearDataset left it, with only evDateTime refreshed.
    ''' </summary>
    Public Function FnPageInitFuncs() As String

        Try
            FnChangeColValues("evDateTime", FnDateTimeStamp(Global_asax.DateFormat), False)
            Dim strFuncSet As String
            Dim strFuncGet() As String
            strFuncSet = objXmlMsg.FuncSetXMLString(ColnEntVar, dsFlds, StrErrMsg)
            strFuncGet = objOMan.FnInitPage(strFuncSet, blnAllowOverride)
            objXmlMsg.FuncGetXMLString(strFuncGet(1), ColnEntVar, dsFlds, StrRtnErrMsg, StrDetXmlSchema)
            FnPageInitFuncs = strFuncGet(0)
            FnExecuteTask()
        Catch
            Throw
        End Try

    End Function

    ''' <summary>
    ''' Splits Value on "|" and works in one of two modes. With FnName set, it returns script text;
    ''' for example "A|B" with "FnExecuteTasks" gives "FnExecuteTasks('A');FnExecuteTasks('B');".
    ''' With FnName empty, it passes each piece to FnExeCuteServerTasks and returns Nothing.
    ''' </summary>
    Private Function FnSplitTaskGrp(ByVal Value As String, ByVal FnName As String) As String
        Try
            Dim strScript As String
            Dim strTask As String()
            Dim MaxAry, idx As Integer
            strTask = Split(Value, "|")
            MaxAry = strTask.Length - 1
            For idx = 0 To MaxAry
                If FnName <> "" Then
                    strScript += FnName + "('" + strTask(idx) + "');"
                Else
                    FnExeCuteServerTasks(strTask(idx))
                End If
            Next
            Return strScript
        Catch
            Throw
        End Try
    End Function
    ''' <summary>
    ''' Stores evTaskName in ViewState under ScrTaskName. When that value is empty, no script is
    ''' registered and AsgnEntColintoStorage is not called.
    ''' </summary>
    Public Function FnExecuteTask(Optional ByVal IsFromPB As Boolean = False) As String
        Try
            ViewState("ScrTaskName") = FnRtnColValue("evTaskName")
            If Me.ViewState("ScrTaskName") <> "" Then
                Dim StrScript As String = "<SCRIPT language='javascript'>" + FnSplitTaskGrp(Me.ViewState("ScrTaskName"), "FnExecuteTasks") + "</SCRIPT>"
                ' IsFromPB selects the script key. "ExecuteTask" and "DefaultExecuteTask" are
                ' distinct keys, so one script of each kind can be registered on the same
                ' response.
                If IsFromPB = False Then
                    RegisterStartupScript("ExecuteTask", StrScript)
                Else
                    RegisterStartupScript("DefaultExecuteTask", StrScript)
                End If

                ' The same task list is split a second time with an empty function name, so
                ' server-side dispatch happens after the client script has been built.
                ' AsgnEntColintoStorage follows.
                FnSplitTaskGrp(Me.ViewState("ScrTaskName"), "")
                AsgnEntColintoStorage()

            End If
        Catch
            Throw
        End Try
    End Function
    'This function is to retrun the XML for caption and code behind for singleton entity
    Public Function FnXMLforCaption() As String
        Try
            ' Returns a fixed XML string with one Table element per page control, pairing
            ' PageCtlName with its display caption. For example, InsGrpID maps to "Transactions
            ' ID" and PGCaption to "Transfer". ScrID has an empty PageCtlCaption element.
            Return ("<DETAIL>  <Table>    <PageCtlName>AcctID</PageCtlName>    <PageCtlCaption>Account ID</PageCtlCaption>  </Table>  <Table>    <PageCtlName>BrID</PageCtlName>    <PageCtlCaption>Branch ID</PageCtlCaption>  </Table>  <Table>    <PageCtlName>BusnDt</PageCtlName>    <PageCtlCaption>Business Date</PageCtlCaption>  </Table>  <Table>    <PageCtlName>CHKForIDH</PageCtlName>    <PageCtlCaption>Fetch Transactions</PageCtlCaption>  </Table>  <Table>    <PageCtlName>DepreAmt</PageCtlName>    <PageCtlCaption>Depreciation Amount</PageCtlCaption>  </Table><Table>    <PageCtlName>CyID</PageCtlName>    <PageCtlCaption>Currency ID</PageCtlCaption>  </Table>  <Table>    <PageCtlName>InsGrpID</PageCtlName>    <PageCtlCaption>Transactions ID</PageCtlCaption>  </Table>  <Table>    <PageCtlName>IntAcctTxn</PageCtlName>    <PageCtlCaption>IntAcctTxn</PageCtlCaption>  </Table>  <Table>    <PageCtlName>OprBrID</PageCtlName>    <PageCtlCaption>OprBrID</PageCtlCaption>  </Table>  <Table>    <PageCtlName>OprID</PageCtlName>    <PageCtlCaption>Business Operation</PageCtlCaption>  </Table>  <Table>    <PageCtlName>Oprtn</PageCtlName>    <PageCtlCaption>Oprtn</PageCtlCaption>  </Table>  <Table>    <PageCtlName>PGCaption</PageCtlName>    <PageCtlCaption>Transfer</PageCtlCaption>  </Table>  <Table>    <PageCtlName>PrdID</PageCtlName>    <PageCtlCaption>Product ID</PageCtlCaption>  </Table>  <Table>    <PageCtlName>ScrID</PageCtlName>    <PageCtlCaption />  </Table>  <Table>    <PageCtlName>TxnSrc</PageCtlName>    <PageCtlCaption>TxnSrc</PageCtlCaption>  </Table></DETAIL>")
        Catch
            Throw
        End Try
    End Function
    ''' <summary>
    ''' Receives each task name that FnSplitTaskGrp splits out when it is called with an empty
    ''' function name, and dispatches on that name with Select Case.
    ''' </summary>
    Private Function FnExeCuteServerTasks(ByVal TaskName As String)
        Try
            Select Case TaskName
                Case "HideKeyFlds"
            End Select
        Catch
            Throw
        End Try

    End Function

End Class
