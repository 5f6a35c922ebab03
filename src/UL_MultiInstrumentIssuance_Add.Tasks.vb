' Keeps one page's field dataset in step with server-side processing. FnClearDataset blanks the
' first row of each table in dsFlds. FnShowNonKeyFlds and FnFocusToFirstKCtl switch between the
' key-field and non-key-field states of the controls. FnExecuteValues, FnPrintValues,
' FnUIEventRtnFuncs and FnPageInitFuncs each run the same round trip: time-stamp dsFlds, turn it
' into XML with ColnEntVar, pass it to objOMan, read the returned XML back into dsFlds, then call
' FnExecuteTask. FnExecuteTask reads the pipe-separated task list the server sent back and runs
' each task both as browser script and on the server.
Imports System.Data
Imports System.Data.Sql
Imports System.Web.UI.WebControls

Imports WELNONOFRW.FRW
Imports WELNONO.UL_W_CBSMain_MDI

Imports WELNONO.Global_asax
Imports WELNONOMessages.CBSMessages
Imports WELNONOFRW.FRW.TTXMLMessage
Imports TTUtils.CV

Imports WELNONOFRW.FRW.THEME_CV


Partial Public Class UL_MultiInstrumentIssuance_Add
    Inherits System.Web.UI.Page


    ''' <summary>
    ''' Both strings are passed to FuncGetXMLString on every round trip; nothing else in this file
    ''' reads them.
    ''' </summary>
    Private StrRtnErrMsg, StrDetXmlSchema As String
    ''' <summary>
    ''' Holds the tables SAM_tMultiTransactions, TBLCONTROL, TBLCONTROLDEF and TBLOMTASK; the code
    ''' here only ever touches row 0 of each one.
    ''' </summary>
    Private dsFlds As DataSet
    ''' <summary>
    ''' Passed together with dsFlds both when the request XML is built and when the reply is read
    ''' back, so the same collection steers serialising and parsing.
    ''' </summary>
    Private ColnEntVar As Collection()

    ''' <summary>
    ''' When True, every parent-form control group is disabled, whatever ShwNonKeyflds asks for.
    ''' </summary>
    Private IsChildPage As Boolean

    ''' <summary>
    ''' Makes sure each of the four tables has at least one row, then resets row 0. The tables and
    ''' the named columns must already exist in dsFlds; a missing one raises an exception, which is
    ''' rethrown.
    ''' </summary>
    Public Function FnClearDataset()
        Try
            ' A row is added only when the table is empty. If rows already exist, only the first
            ' is reset and any later rows are left as they were.
            If dsFlds.Tables("SAM_tMultiTransactions").Rows.Count <= 0 Then
                Dim RowNew As DataRow
                RowNew = dsFlds.Tables("SAM_tMultiTransactions").NewRow
                dsFlds.Tables("SAM_tMultiTransactions").Rows.Add(RowNew)
            End If
            With dsFlds.Tables("SAM_tMultiTransactions").Rows(0)
                .Item("BusnDt") = ""
                .Item("DInsgrpID") = ""
                .Item("InsgrpID") = ""
                .Item("DCyID") = ""
                .Item("CyID") = ""
                .Item("DTransOpID") = ""
                .Item("TransOpID") = ""
                .Item("DTransBrID") = ""
                .Item("TransBrID") = ""
                .Item("DTransAcctID") = ""
                .Item("TransAcctID") = ""
                .Item("DCheqNo") = ""
                .Item("CheqNo") = ""
                .Item("DCheqDt") = ""
                .Item("CheqDt") = ""
                .Item("DAcctID") = ""
                .Item("AcctID") = ""
                .Item("InstrNo") = ""
                .Item("DMemberID") = ""
                .Item("MemberID") = ""
                .Item("InFavourOf") = ""
                .Item("InstrAmt") = ""
                .Item("CommAmt") = ""
                .Item("InstDate") = ""
                .Item("ValueDt") = ""
            End With

            If dsFlds.Tables("TBLCONTROL").Rows.Count <= 0 Then
                Dim RowNew1 As DataRow
                RowNew1 = dsFlds.Tables("TBLCONTROL").NewRow
                dsFlds.Tables("TBLCONTROL").Rows.Add(RowNew1)
            End If
            With dsFlds.Tables("TBLCONTROL").Rows(0)
                .Item("DOperationID") = ""
                .Item("OperationID") = ""
                .Item("Narration") = ""

                .Item("DataGrid_GrdXml") = ""
                .Item("DataGrid_TotXml") = ""
                .Item("DataGrid_DelRows") = ""
                ' The record count is reset to the number 0, unlike the other fields, which are
                ' reset to empty strings.
                .Item("DataGrid_GridRecCnt") = 0
            End With

            If dsFlds.Tables("TBLCONTROLDEF").Rows.Count <= 0 Then
                Dim RowNew2 As DataRow
                RowNew2 = dsFlds.Tables("TBLCONTROLDEF").NewRow
                dsFlds.Tables("TBLCONTROLDEF").Rows.Add(RowNew2)
            End If
            With dsFlds.Tables("TBLCONTROLDEF").Rows(0)
                .Item("HDU_PK_ID") = ""
                .Item("URL") = ""
                .Item("DynTlBrChange") = ""
                .Item("DisableAll") = ""
            End With

            If dsFlds.Tables("TBLOMTASK").Rows.Count <= 0 Then
                Dim RowNew3 As DataRow
                RowNew3 = dsFlds.Tables("TBLOMTASK").NewRow
                dsFlds.Tables("TBLOMTASK").Rows.Add(RowNew3)
            End If
            ' Row 0 is guaranteed just above, so ProcClearOMTaskDS always finds a row to clear.
            ProcClearOMTaskDS(dsFlds)

        Catch
            Throw
        End Try
    End Function


    ''' <summary>
    ''' Key and non-key controls are always set opposite to each other. For example, ShwNonKeyflds
    ''' True enables the non-key controls, disables the key controls and, when IsSetFocus is True,
    ''' focuses the first non-key control.
    ''' </summary>
    Public Function FnShowNonKeyFlds(ByVal ShwNonKeyflds As Boolean, Optional ByVal IsSetFocus As Boolean = True)
        Try
            ' On a child page all four parent groups are disabled, so the parent form cannot be
            ' edited while this page is active.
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
            ' This page's own controls follow ShwNonKeyflds in both branches above, whether or not
            ' it is a child page.
            FnEnableCtls(ShwNonKeyflds)
            FnEnableSubCtls(ShwNonKeyflds)
            FnEnableKeyCtls(Not (ShwNonKeyflds))
            FnEnableSubKeyCtls(Not (ShwNonKeyflds))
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
    ''' Whether or not this is a child page, focus goes to the TTDBusnDt_TEXT element only when
    ''' TTDBusnDt is enabled; a disabled control gets no focus call.
    ''' </summary>
    Public Function FnFocusToFirstKCtl()
        Try
            If IsChildPage = True Then
                If TTDBusnDt.Enabled Then
                    SetFocus("TTDBusnDt_TEXT")
                End If
            Else
                If TTDBusnDt.Enabled Then
                    SetFocus("TTDBusnDt_TEXT")
                End If
            End If
        Catch
            Throw
        End Try
    End Function



    ''' <summary>
    ''' Copies the screen into dsFlds, sends it to FnSetToDB and reloads dsFlds from element 1 of
    ''' the reply. It returns element 0. A reply with fewer than two elements raises an index
    ''' exception, which is rethrown.
    ''' </summary>
    Public Function FnExecuteValues()
        Try
            FnAssignToDataset()
            ' The timestamp is written before the XML is built, so the server sees the time of
            ' this request.
            FnChangeColValues("evDateTime", FnDateTimeStamp(DateFormat), False)

            Dim strValueArr() As String
            strValueArr = objOMan.FnSetToDB(objXmlMsg.FuncSetXMLString(ColnEntVar, dsFlds, StrErrMsg), blnAllowOverride)
            objXmlMsg.FuncGetXMLString(strValueArr(1), ColnEntVar, dsFlds, StrRtnErrMsg, StrDetXmlSchema)
            FnExecuteValues = strValueArr(0)
            ' Runs only after dsFlds has been reloaded, so evTaskName holds the task list from the
            ' server's reply.
            FnExecuteTask()
        Catch
            Throw
        End Try
    End Function

    ''' <summary>
    ''' Goes through the same steps and the same FnSetToDB call as FnExecuteValues, and returns
    ''' element 0 of the reply.
    ''' </summary>
    Public Function FnPrintValues()
        Try
            FnAssignToDataset()
            FnChangeColValues("evDateTime", FnDateTimeStamp(DateFormat), False)
            Dim strValueArr() As String
            strValueArr = objOMan.FnSetToDB(objXmlMsg.FuncSetXMLString(ColnEntVar, dsFlds, StrErrMsg), blnAllowOverride)
            objXmlMsg.FuncGetXMLString(strValueArr(1), ColnEntVar, dsFlds, StrRtnErrMsg, StrDetXmlSchema)
            FnPrintValues = strValueArr(0)
            FnExecuteTask()
        Catch
            Throw
        End Try
    End Function


    ''' <summary>
    ''' Like FnExecuteValues, except that the control and event names are passed to FnCallFrmUIEvent
    ''' so the server can tell which UI event fired.
    ''' </summary>
    Public Function FnUIEventRtnFuncs(ByVal CtlName As String, ByVal EventName As String) As String
        Try
            FnAssignToDataset()
            FnChangeColValues("evDateTime", FnDateTimeStamp(DateFormat), False)

            Dim strValueArr() As String
            strValueArr = objOMan.FnCallFrmUIEvent(objXmlMsg.FuncSetXMLString(ColnEntVar, dsFlds, StrErrMsg), CtlName, EventName, blnAllowOverride)
            objXmlMsg.FuncGetXMLString(strValueArr(1), ColnEntVar, dsFlds, StrRtnErrMsg, StrDetXmlSchema)
            FnUIEventRtnFuncs = strValueArr(0)
            FnExecuteTask()
        Catch
            Throw
        End Try
    End Function

    ''' <summary>
    ''' Does not call FnAssignToDataset, so dsFlds is sent exactly as it stands, for example as just
    ''' reset by FnClearDataset.
    ''' </summary>
    Public Function FnPageInitFuncs() As String
        Try
            FnChangeColValues("evDateTime", FnDateTimeStamp(DateFormat), False)

            Dim strValueArr() As String
            strValueArr = objOMan.FnInitPage(objXmlMsg.FuncSetXMLString(ColnEntVar, dsFlds, StrErrMsg), blnAllowOverride)
            objXmlMsg.FuncGetXMLString(strValueArr(1), ColnEntVar, dsFlds, StrRtnErrMsg, StrDetXmlSchema)
            FnPageInitFuncs = strValueArr(0)
            FnExecuteTask()
        Catch
            Throw
        End Try
    End Function

    ''' <summary>
    ''' Has two modes. With a function name, "A|B" and "FnExecuteTasks" produce
    ''' "FnExecuteTasks('A');FnExecuteTasks('B');". With an empty name, each part goes to
    ''' FnExeCuteServerTasks and the result is Nothing, because mTaskInfo is never assigned.
    ''' </summary>
    Private Function FnSplitTaskGrp(ByVal Value As String, ByVal FnName As String) As String
        Try
            Dim arrSplit() As String
            Dim arrLength As Integer
            Dim mTaskInfo As String
            arrSplit = Split(Value, "|")
            arrLength = arrSplit.Length - 1
            For j As Integer = 0 To arrLength
                If FnName <> "" Then
                    mTaskInfo = mTaskInfo & FnName & "('" & arrSplit(j) & "');"
                Else
                    FnExeCuteServerTasks(arrSplit(j))
                End If
            Next

            FnSplitTaskGrp = mTaskInfo
        Catch
            Throw
        End Try
    End Function

    ''' <summary>
    ''' Reads the task list from the evTaskName column, registers browser calls for each task, runs
    ''' the same tasks on the server and then calls AsgnEntColintoStorage.
    ''' </summary>
    Public Function FnExecuteTask(Optional ByVal IsFromPB As Boolean = False) As String
        Try
            ' Storing the list in ViewState keeps it with the page across postbacks.
            ViewState("ScrTaskName") = FnRtnColValue("evTaskName")
            ' With an empty task list, no script is registered, no server task runs and
            ' AsgnEntColintoStorage is not called.
            If ViewState("ScrTaskName") <> "" Then


                Dim strJSValue As String
                strJSValue = "<SCRIPT language='javascript'>" & FnSplitTaskGrp(CStr(ViewState("ScrTaskName")), "FnExecuteTasks") & "</SCRIPT>"
                ' Startup scripts are registered once per key, so a second registration under the
                ' same key is ignored. Calls from IsFromPB use a separate key so that both scripts
                ' can appear on one response.
                If Not IsFromPB Then
                    RegisterStartupScript("ExecuteTask", strJSValue)
                Else
                    RegisterStartupScript("DefaultExecuteTask", strJSValue)
                End If
                ' The second pass, with an empty function name, runs each task through
                ' FnExeCuteServerTasks instead of building script.
                FnSplitTaskGrp(CStr(ViewState("ScrTaskName")), "")
                AsgnEntColintoStorage()
            End If

        Catch
            Throw
        End Try
    End Function

    ''' <summary>
    ''' Returns fixed XML with one Table element per page control, pairing the control name with its
    ''' display caption. Some captions differ from the control names, for example MemberID is
    ''' captioned Payable At.
    ''' </summary>
    Public Function FnXMLforCaption() As String
        Try
            FnXMLforCaption = "<DETAIL>" & _
                "  <Table>" & _
                "    <PageCtlName>AccountDetails</PageCtlName>" & _
                "    <PageCtlCaption>AccountDetails</PageCtlCaption>" & _
                "  </Table>" & _
                "  <Table>" & _
                "    <PageCtlName>AcctID</PageCtlName>" & _
                "    <PageCtlCaption>Instrument Account ID</PageCtlCaption>" & _
                "  </Table>" & _
                "  <Table>" & _
                "    <PageCtlName>BusnDt</PageCtlName>" & _
                "    <PageCtlCaption>Business Date</PageCtlCaption>" & _
                "  </Table>" & _
                "  <Table>" & _
                "    <PageCtlName>CheqDt</PageCtlName>" & _
                "    <PageCtlCaption>Cheque Date</PageCtlCaption>" & _
                "  </Table>" & _
                "  <Table>" & _
                "    <PageCtlName>CheqNo</PageCtlName>" & _
                "    <PageCtlCaption>Cheque Number</PageCtlCaption>" & _
                "  </Table>" & _
                "  <Table>" & _
                "    <PageCtlName>CommAmt</PageCtlName>" & _
                "    <PageCtlCaption>Commission Amount</PageCtlCaption>" & _
                "  </Table>" & _
                "  <Table>" & _
                "    <PageCtlName>CyID</PageCtlName>" & _
                "    <PageCtlCaption>Currency ID</PageCtlCaption>" & _
                "  </Table>" & _
                "  <Table>" & _
                "    <PageCtlName>DataGrid</PageCtlName>" & _
                "    <PageCtlCaption>Instrument details</PageCtlCaption>" & _
                "  </Table>" & _
                "  <Table>" & _
                "    <PageCtlName>InFavourOf</PageCtlName>" & _
                "    <PageCtlCaption>Favouring</PageCtlCaption>" & _
                "  </Table>" & _
                "  <Table>" & _
                "    <PageCtlName>InsgrpID</PageCtlName>" & _
                "    <PageCtlCaption>Transaction ID</PageCtlCaption>" & _
                "  </Table>" & _
                "  <Table>" & _
                "    <PageCtlName>InstDate</PageCtlName>" & _
                "    <PageCtlCaption>Instrument Date</PageCtlCaption>" & _
                "  </Table>" & _
                "  <Table>" & _
                "    <PageCtlName>InstrAmt</PageCtlName>" & _
                "    <PageCtlCaption>Instrument Amount</PageCtlCaption>" & _
                "  </Table>" & _
                "  <Table>" & _
                "    <PageCtlName>InstrNo</PageCtlName>" & _
                "    <PageCtlCaption>Instrument Number</PageCtlCaption>" & _
                "  </Table>" & _
                "  <Table>" & _
                "    <PageCtlName>InstrumentDetails</PageCtlName>" & _
                "    <PageCtlCaption>InstrumentDetails</PageCtlCaption>" & _
                "  </Table>" & _
                "  <Table>" & _
                "    <PageCtlName>MemberID</PageCtlName>" & _
                "    <PageCtlCaption>Payable At</PageCtlCaption>" & _
                "  </Table>" & _
                "  <Table>" & _
                "    <PageCtlName>Narration</PageCtlName>" & _
                "    <PageCtlCaption>Narration</PageCtlCaption>" & _
                "  </Table>" & _
                "  <Table>" & _
                "    <PageCtlName>OperationID</PageCtlName>" & _
                "    <PageCtlCaption>Instrument Operation ID</PageCtlCaption>" & _
                "  </Table>" & _
                "  <Table>" & _
                "    <PageCtlName>PGCaption</PageCtlName>" & _
                "    <PageCtlCaption>Multi Instrument Issuance</PageCtlCaption>" & _
                "  </Table>" & _
                "  <Table>" & _
                "    <PageCtlName>TransAcctID</PageCtlName>" & _
                "    <PageCtlCaption>Account ID</PageCtlCaption>" & _
                "  </Table>" & _
                "  <Table>" & _
                "    <PageCtlName>TransBrID</PageCtlName>" & _
                "    <PageCtlCaption>Branch ID</PageCtlCaption>" & _
                "  </Table>" & _
                "  <Table>" & _
                "    <PageCtlName>TransOpID</PageCtlName>" & _
                "    <PageCtlCaption>Operation ID</PageCtlCaption>" & _
                "  </Table>" & _
                "  <Table>" & _
                "    <PageCtlName>ValueDt</PageCtlName>" & _
                "    <PageCtlCaption>Value Date</PageCtlCaption>" & _
                "  </Table>" & _
                "</DETAIL>"
        Catch
            Throw
        End Try
    End Function

    'Execute Server Tasks
    Private Function FnExeCuteServerTasks(ByVal TaskName As String)
        ' Task names from FnSplitTaskGrp are dispatched here by name; a name with no matching Case
        ' does nothing.
        Select Case TaskName
        End Select
    End Function
End Class
