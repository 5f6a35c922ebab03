' Code-behind for a page that edits internal account ledger transaction data held in the shared
' dataset dsFlds. The init, execute, print and UI-event handlers share one round trip. Page values
' are copied into dsFlds and the evDateTime column is stamped. The dataset is then serialized to
' XML and sent through objOMan, and the reply XML is parsed back into dsFlds. Finally
' FnExecuteTask reads evTaskName and runs each listed task, both as client startup script and as a
' server-side case. Other helpers reset the dataset rows, switch the page between key and non-key
' entry with matching focus, and load page and session values into the TTBIntAcctTxn grid control
' before it builds itself.
#Region "Imports"

Imports System
Imports System.Configuration
Imports System.Xml
Imports System.Xml.XPath
Imports System.Xml.Xsl
Imports System.Data
Imports System.Web.UI
Imports System.Web.UI.WebControls
Imports System.Web.UI.HtmlControls
Imports WELNONO.Utility
Imports WELNONOFRW.FRW.TTXMLMessage
Imports TTtext.FRW.TTtext
Imports WELNONO.CustInfo.OM
Imports CustInfo.ApplicationGlobal
#End Region

'************************************** Modification History *********************************************
'*                                                                                                       *
'* No		Date			Change Description                                                                *
'* ===      ===========  ==============================================================================   *
'* 1        07-Mar-2007  Redirect Based On Event Or Function
'* 2        05-Jul-2007  1.Declared Variable : blnAllowOverride
'*                       2.Passed to function : blnAllowOverride
'* 3        06-Jul-2007  Added "Page Caption"
'* 4        06-Jul-2007  Implemented Print button
'* 5        11-Jul-2007  Changes done for Function Name Correction
'* 6        14-Jul-2007  Passed "Print Mode" property to  Print function.
'* 7        17-Jul-2007  Used Only "Print Freezed Dataset"
'* 8        07-Oct-2007  Added Html Encode and Decode
'* 9        26-Oct-2007  Correctd Print Button Comments Creation In Popup
'*********************************************************************************************************
Partial Public Class UL_Selling_Add
    Inherits System.Web.UI.Page

#Region "Variable Declaration"

#End Region

#Region "FnAssignToDataset"
    ''' <summary>
    ''' Resets the first row of TBLCONTROL, INT_tInstLdgrHdr and TBLCONTROLDEF to blank values:
    ''' counters and InsGrpID become 0 and every other listed column becomes an empty string. Each
    ''' table gets a new row first if it has none, because Rows(0) would throw on an empty table.
    ''' </summary>
    Public Function FnClearDataset()
        Try
            Dim drNew As DataRow

            'TBLCONTROL
            If dsFlds.Tables("TBLCONTROL").Rows.Count <= 0 Then
                drNew = dsFlds.Tables("TBLCONTROL").NewRow()
                dsFlds.Tables("TBLCONTROL").Rows.Add(drNew)
            End If

            With dsFlds.Tables("TBLCONTROL").Rows(0)
                .Item("OprBrID") = ""
                .Item("CHKForIDH") = ""
                .Item("BOXML") = ""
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

            'INT_tInstLdgrHdr
            If dsFlds.Tables("INT_tInstLdgrHdr").Rows.Count <= 0 Then
                drNew = dsFlds.Tables("INT_tInstLdgrHdr").NewRow()
                dsFlds.Tables("INT_tInstLdgrHdr").Rows.Add(drNew)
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
            End With

            'TBLCONTROLDEF
            If dsFlds.Tables("TBLCONTROLDEF").Rows.Count <= 0 Then
                drNew = dsFlds.Tables("TBLCONTROLDEF").NewRow()
                dsFlds.Tables("TBLCONTROLDEF").Rows.Add(drNew)
            End If

            With dsFlds.Tables("TBLCONTROLDEF").Rows(0)
                .Item("HDU_PK_ID") = ""
                .Item("URL") = ""
                .Item("DynTlBrChange") = ""
                .Item("DisableAll") = ""
            End With

            'TBLOMTASK
            If dsFlds.Tables("TBLOMTASK").Rows.Count <= 0 Then
                drNew = dsFlds.Tables("TBLOMTASK").NewRow()
                dsFlds.Tables("TBLOMTASK").Rows.Add(drNew)
            End If

            ' Runs last, once TBLOMTASK is also guaranteed to have at least one row.
            ProcClearOMTaskDS(dsFlds)

        Catch
            Throw
        End Try
    End Function

#End Region

#Region "FnShowNonKeyFlds"
    ''' <summary>
    ''' ShwNonKeyflds = True enables the non-key and sub controls and disables the key controls;
    ''' False does the reverse. For example, False disables the data fields, enables TXTOprID entry
    ''' and then focuses the first key control. Focus moves only when IsSetFocus is True.
    ''' </summary>
    Public Function FnShowNonKeyFlds(ByVal ShwNonKeyflds As Boolean, Optional ByVal IsSetFocus As Boolean = True)
        Try
            ' On a child page the parent form's controls are all disabled whatever ShwNonKeyflds
            ' is, so only this page's own controls can be edited.
            If IsChildPage Then '---  Added for Forweb change
                '*** Setting for Parent Controls
                FnEnableParentFrmCtls(False)
                FnEnableParentFrmSubCtls(False)
                FnEnableParentFrmKeyCtls(False)
                FnEnableParentFrmSubKeyCtls(False)
            Else
                '*** Setting for Parent Controls
                FnEnableParentFrmCtls(ShwNonKeyflds)
                FnEnableParentFrmSubCtls(ShwNonKeyflds)
                FnEnableParentFrmKeyCtls(Not ShwNonKeyflds)
                FnEnableParentFrmSubKeyCtls(Not ShwNonKeyflds)
                '*************************
            End If

            '*** Setting for Curr Controls
            FnEnableCtls(ShwNonKeyflds)
            FnEnableSubCtls(ShwNonKeyflds)
            FnEnableKeyCtls(Not ShwNonKeyflds)
            FnEnableSubKeyCtls(Not ShwNonKeyflds)
            '****************		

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

#End Region

#Region " FnFocusToFirstCtl "

    'Purpose:	To focus the first control of the screen, after executing the pagelevel tasks like EXECUTEQUERY etc.

    Public Function FnFocusToFirstKCtl()
        ' Focus moves to TXTOprID only when it is enabled, on both child and standalone pages;
        ' otherwise focus is left where it is.
        Try
            If IsChildPage Then
                '*** If not disbaled or not readonly then set focus for a control
                If TXTOprID.Enabled Then
                    SetFocus("TXTOprID")
                    '*** If not disbaled or not readonly then set focus for a control	
                End If
            Else

                '*** If not disbaled or not readonly then set focus for a control
                If TXTOprID.Enabled Then
                    SetFocus("TXTOprID")
                End If

            End If
        Catch
            Throw
        End Try
    End Function

#End Region

#Region " Business Options "
    ''' <summary>
    ''' Copies the currency, operation, account, product and branch from the page, and the business
    ''' date and operating branch from session, into TTBIntAcctTxn. HdnPageQryStrVal supplies the
    ''' menu ID (index 1) and screen ID (index 2) through FnRetPageHdnVal. CBOCyID must have a
    ''' selected item, or SelectedItem is Nothing and the call throws.
    ''' </summary>
    Public Function FnLoadBsnsOptns()
        Try
            With TTBIntAcctTxn
                .Currency = CBOCyID.SelectedItem.Value.ToString()
                .Operation = TXTOprID.Text.ToString()
                .GetAcctID = TXTAcctID.Text.ToString()
                .GetPrdID = HDNPrdID.Value.ToString()
                .BrID = TXTBrID.Text.ToString()
                .GetBusnsDt = Session("evBusnsDt")
                .GetOprBrID = Session("evBrID")
                .GetMnuID = FnRetPageHdnVal(HdnPageQryStrVal.Value, 1)
                .ScreenID = FnRetPageHdnVal(HdnPageQryStrVal.Value, 2)
            End With
            ' The grid is built only after all properties above are set, so these two calls see
            ' the current page values.
            TTBIntAcctTxn.FnCreateCtrls()
            TTBIntAcctTxn.FnBuildGrdProp()
        Catch
            Throw
        End Try
    End Function


    ''' <summary>
    ''' Queues client script that calls FnAppropriate for the TTBIntAcctTxn control when the page
    ''' loads. A second script, which shows pending details, is added only when ShowPending is "Y".
    ''' </summary>
    Private Function FnCallAppropriation()
        Try
            Dim StrCallApproScript, StrPendingCallScreen As String
            StrCallApproScript = "<SCRIPT language='javascript'>" _
                    & "function OnLoad(){" _
                    & "FnAppropriate('','TTBIntAcctTxn');" _
                    & "} OnLoad()</SCRIPT>"
            ' The "Approp" and "Pending" keys are distinct, so both scripts can be emitted in the
            ' same response.
            RegisterStartupScript("Approp", StrCallApproScript)

            ' The account ID is assigned before ShowPending is read.
            TTBIntAcctTxn.GetAcctID = TXTAcctID.Text.ToString()

            If TTBIntAcctTxn.ShowPending = "Y" Then
                StrPendingCallScreen = "<SCRIPT language='javascript'>" _
                    & "function OnLoad(){" _
                    & "FnShowPendingDet('TTBIntAcctTxn');" _
                    & "} OnLoad()</SCRIPT>"
                RegisterStartupScript("Pending", StrPendingCallScreen)
            End If


            ' Account, product and branch are written to the control again after the scripts are
            ' queued, so it leaves with the current page values.
            With TTBIntAcctTxn
                .GetAcctID = TXTAcctID.Text.ToString()
                .GetPrdID = HDNPrdID.Value.ToString()
                .BrID = TXTBrID.Text.ToString()
            End With
        Catch
            Throw
        End Try

    End Function


#End Region

#Region "Execute"

    ''' <summary>
    ''' Copies page fields into dsFlds and stamps evDateTime. It then sends the dataset as XML to
    ''' FnSetToDB and parses StrMsg(1), the reply XML, back into dsFlds. StrMsg(0) is returned as
    ''' the message. FnExecuteTask runs last so it reads the evTaskName that the reply just wrote.
    ''' </summary>
    Public Function FnExecuteValues()
        Dim StrMsg() As String 'Message
        Try
            FnAssignToDataset()
            FnChangeColValues("evDateTime", FnDateTimeStamp(Global_asax.DateFormat), False)
            StrMsg = objOMan.FnSetToDB(objXmlMsg.FuncSetXMLString(ColnEntVar, dsFlds, StrErrMsg), blnAllowOverride)
            objXmlMsg.FuncGetXmlString(StrMsg(1), ColnEntVar, dsFlds, StrRtnErrMsg, StrDetXmlSchema)
            FnExecuteValues = StrMsg(0)
            FnExecuteTask()

        Catch
            Throw
        End Try
    End Function
#End Region

#Region "Print"

    ''' <summary>
    ''' Same round trip as FnExecuteValues, including the FnSetToDB call; only the function name
    ''' differs.
    ''' </summary>
    Public Function FnPrintValues()
        Dim StrMsg() As String 'Message
        Try
            FnAssignToDataset()
            FnChangeColValues("evDateTime", FnDateTimeStamp(Global_asax.DateFormat), False)
            StrMsg = objOMan.FnSetToDB(objXmlMsg.FuncSetXmlString(ColnEntVar, dsFlds, StrErrMsg), blnAllowOverride)
            objXmlMsg.FuncGetXmlString(StrMsg(1), ColnEntVar, dsFlds, StrRtnErrMsg, StrDetXmlSchema)
            FnPrintValues = StrMsg(0)
            FnExecuteTask()

        Catch
            Throw
        End Try
    End Function

#End Region

#Region "FnUIEventRtnFuncs"
    ''' <summary>
    ''' Same round trip, but FnCallFrmUIEvent also receives the control and event name. For example,
    ''' ("OprID", "Change") sends the fields together with which control raised which event, and the
    ''' reply and tasks are handled as in the other handlers.
    ''' </summary>
    Public Function FnUIEventRtnFuncs(ByVal CtlName As String, ByVal EventName As String) As String
        Dim StrMsg() As String 'Message
        Try
            FnAssignToDataset()

            FnChangeColValues("evDateTime", FnDateTimeStamp(Global_asax.DateFormat), False)
            StrMsg = objOMan.FnCallFrmUIEvent(objXmlMsg.FuncSetXMLString(ColnEntVar, dsFlds, StrErrMsg), CtlName, EventName, blnAllowOverride)
            objXmlMsg.FuncGetXmlString(StrMsg(1), ColnEntVar, dsFlds, StrRtnErrMsg, StrDetXmlSchema)
            FnUIEventRtnFuncs = StrMsg(0)
            FnExecuteTask()
        Catch
            Throw
        End Try
    End Function

#End Region

#Region "Page Load"

    ''' <summary>
    ''' Unlike the other handlers, this does not call FnAssignToDataset first, so dsFlds is sent as
    ''' it already stands, with only evDateTime refreshed.
    ''' </summary>
    Public Function FnPageInitFuncs() As String
        Dim StrMsg() As String 'Message
        Try
            FnChangeColValues("evDateTime", FnDateTimeStamp(Global_asax.DateFormat), False)
            StrMsg = objOMan.FnInitPage(objXmlMsg.FuncSetXMLString(ColnEntVar, dsFlds, StrErrMsg), blnAllowOverride)
            objXmlMsg.FuncGetXmlString(StrMsg(1), ColnEntVar, dsFlds, StrRtnErrMsg, StrDetXmlSchema)
            FnPageInitFuncs = StrMsg(0)
            FnExecuteTask()
        Catch
            Throw
        End Try

    End Function


#End Region

#Region "Task Manager"

#Region "Client Task Manager"


    ''' <summary>
    ''' Splits a pipe-separated task list. With a function name, it returns one JavaScript call per
    ''' task; for example, "A|B" with "FnExecuteTasks" gives
    ''' "FnExecuteTasks('A');FnExecuteTasks('B');". With an empty name it runs each task through
    ''' FnExeCuteServerTasks and returns Nothing.
    ''' </summary>
    Private Function FnSplitTaskGrp(ByVal Value As String, ByVal FnName As String) As String
        Try
            Dim LoopVar As Integer
            Dim StrSpilt() As String
            Dim LoopMax As Integer

            ' VB Split on an empty string yields one empty element, which is why callers check for
            ' an empty list before calling.
            StrSpilt = Split(Value, "|")
            LoopMax = StrSpilt.Length - 1

            For LoopVar = 0 To LoopMax

                If FnName <> "" Then
                    FnSplitTaskGrp = FnSplitTaskGrp & FnName & "('" & StrSpilt(LoopVar) & "');"
                Else
                    FnExeCuteServerTasks(StrSpilt(LoopVar))
                End If

            Next
        Catch
            Throw
        End Try
    End Function

#End Region

#Region "Common for client and Servar"
    ''' <summary>
    ''' Stores evTaskName in ViewState. If the list is not empty, it registers the client calls as
    ''' startup script and runs the same list through the server task cases, then calls
    ''' AsgnEntColintoStorage. The script key depends on IsFromPB, so a postback call and a normal
    ''' call in one request do not overwrite each other's script.
    ''' </summary>
    Public Function FnExecuteTask(Optional ByVal IsFromPB As Boolean = False) As String
        Dim StrTaskScript As String
        Try
            ViewState("ScrTaskName") = FnRtnColValue("evTaskName")
            ' Nothing compares equal to "" in VB, so a missing task name also skips all task
            ' handling.
            If ViewState("ScrTaskName") <> "" Then
                StrTaskScript = "<SCRIPT language='javascript'>" _
                    & FnSplitTaskGrp(ViewState("ScrTaskName"), "FnExecuteTasks") _
                    & "</SCRIPT>"

                If Not IsFromPB Then
                    RegisterStartupScript("ExecuteTask", StrTaskScript)
                Else
                    RegisterStartupScript("DefaultExecuteTask", StrTaskScript)

                End If

                'Split and run the ServerEvents.									
                FnSplitTaskGrp(ViewState("ScrTaskName"), "")
                AsgnEntColintoStorage()
            End If
        Catch
            Throw
        End Try
    End Function

#End Region

#End Region

#Region "Messages "
    '*******		
    'Purpose:	Fills the captions in the xml message
    '*******

    Public Function FnXMLforCaption() As String
        Try
            ' Maps each control name to its display caption as DETAIL/Table rows. PGCaption holds
            ' the page title, and ScrID has an empty caption element.
            FnXMLforCaption = "<DETAIL>  <Table>    <PageCtlName>AcctID</PageCtlName>    <PageCtlCaption>Account ID</PageCtlCaption>  </Table>  <Table>    <PageCtlName>BrID</PageCtlName>    <PageCtlCaption>Branch ID</PageCtlCaption>  </Table>  <Table>    <PageCtlName>BusnDt</PageCtlName>    <PageCtlCaption>Business Date</PageCtlCaption>  </Table>  <Table>    <PageCtlName>CHKForIDH</PageCtlName>    <PageCtlCaption>Fetch Transactions</PageCtlCaption>  </Table>  <Table>    <PageCtlName>CyID</PageCtlName>    <PageCtlCaption>Currency ID</PageCtlCaption>  </Table>  <Table>    <PageCtlName>InsGrpID</PageCtlName>    <PageCtlCaption>Transactions ID</PageCtlCaption>  </Table>  <Table>    <PageCtlName>IntAcctTxn</PageCtlName>    <PageCtlCaption>IntAcctTxn</PageCtlCaption>  </Table>  <Table>    <PageCtlName>OprBrID</PageCtlName>    <PageCtlCaption>OprBrID</PageCtlCaption>  </Table>  <Table>    <PageCtlName>OprID</PageCtlName>    <PageCtlCaption>Business Operation</PageCtlCaption>  </Table>  <Table>    <PageCtlName>Oprtn</PageCtlName>    <PageCtlCaption>Oprtn</PageCtlCaption>  </Table>  <Table>    <PageCtlName>PGCaption</PageCtlName>    <PageCtlCaption>Internal Account Transaction</PageCtlCaption>  </Table>  <Table>    <PageCtlName>PrdID</PageCtlName>    <PageCtlCaption>Product ID</PageCtlCaption>  </Table>  <Table>    <PageCtlName>ScrID</PageCtlName>    <PageCtlCaption />  </Table>  <Table>    <PageCtlName>TxnSrc</PageCtlName>    <PageCtlCaption>TxnSrc</PageCtlCaption>  </Table></DETAIL>"

        Catch
            Throw
        End Try

    End Function

#End Region

#Region "Page Level Sever Task Manager"
    '*******
    'Purpose:	To execute the tasks which are partially depends on client side

    'Parameters:	Taskname to be executed
    '*******
    Private Function FnExeCuteServerTasks(ByVal TaskName As String)
        Try
            ' Matches one task name from the split list; a name that matches no Case does nothing.
            Select Case TaskName

                Case "HideKeyFlds"
            End Select
        Catch
            Throw
        End Try
    End Function

#End Region

#Region "Comn variables"

#End Region

End Class
