' Backs a transaction-entry page that keeps its field values in the shared dataset dsFlds. The
' page resets dsFlds, switches between key and non-key controls, and sets up the TTBIntAcctTxn
' grid control from the page's inputs. Save, print, UI-event and page-init calls each do a round
' trip: stamp evDateTime, turn ColnEntVar and dsFlds into XML, send it to objOMan, then read the
' reply back into dsFlds. After each round trip, FnExecuteTask reads evTaskName from the refreshed
' data and runs the named tasks on the client and the server.
Imports System
Imports System.Data
Imports System.Drawing
Imports System.Web
Imports System.Web.SessionState
Imports System.Web.UI
Imports System.Web.UI.WebControls
Imports System.Web.UI.HtmlControls
Imports System.Xml
Imports System.Web.UI.WebControls.WebControl
Imports System.Data.SqlClient
Imports Microsoft.VisualBasic
Imports System.Math
Imports TTtranslator.TTTranslator
Imports TTLookup
Imports ComboPB
Partial Public Class UL_DepreciationTransfer_Add : Inherits System.Web.UI.Page
#Region "Procedure Division"

   'Variables to store the error message and alertmessage

   'To store the return error message details of concurrent txn

   'Declarations for the Detail grid
   'To store the collection of Entered Controls


#End Region

''' <summary>
''' For each of four tables, makes sure row 0 exists and then blanks it: text columns become "" and
''' the counters HdrCnt, GetGridRowsCnt and InsGrpID become 0.
''' </summary>
Public Function FnClearDataset() As Object


       Try
       'Clear TBLCONTROL Values
       If dsFlds.Tables("TBLCONTROL").Rows.Count <= 0 Then
           ' Rows(0) is read below, so an empty table first gets one blank row; without it the
           ' indexing would throw.
           Dim tblRw As DataRow
           tblRw = dsFlds.Tables("TBLCONTROL").NewRow
           dsFlds.Tables("TBLCONTROL").Rows.Add(tblRw)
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

       'Clear INT_tInstLdgrHdr Values
       If dsFlds.Tables("INT_tInstLdgrHdr").Rows.Count <= 0 Then
           Dim tblRw As DataRow
           tblRw = dsFlds.Tables("INT_tInstLdgrHdr").NewRow
           dsFlds.Tables("INT_tInstLdgrHdr").Rows.Add(tblRw)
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

       'Clear TblControlDef Values
       If dsFlds.Tables("TBLCONTROLDEF").Rows.Count <= 0 Then
           Dim tblRw As DataRow
           tblRw = dsFlds.Tables("TBLCONTROLDEF").NewRow
           dsFlds.Tables("TBLCONTROLDEF").Rows.Add(tblRw)
       End If
       With dsFlds.Tables("TBLCONTROLDEF").Rows(0)
           .Item("HDU_PK_ID") = ""
           .Item("URL") = ""
           .Item("DynTlBrChange") = ""
           .Item("DisableAll") = ""
       End With

       'Clear OM Task Dataset 
       If dsFlds.Tables("TBLOMTASK").Rows.Count <= 0 Then
           Dim tblRw As DataRow
           tblRw = dsFlds.Tables("TBLOMTASK").NewRow
           dsFlds.Tables("TBLOMTASK").Rows.Add(tblRw)
       End If
       ' This row is added here, but its columns are reset by ProcClearOMTaskDS, which gets the
       ' whole dataset.
       ProcClearOMTaskDS(dsFlds)

   Catch
       ' Catch then Throw passes the exception up unchanged, so callers see the original error and
       ' stack; every method here uses this pattern.
       Throw
   End Try
   End Function

   ''' <summary>
   ''' On a child page all parent-form controls are disabled whatever the flag. Otherwise parent and
   ''' page controls follow the flag, and key controls take its opposite. For example, True enables
   ''' the non-key controls, disables TXTOprID and the other key controls, and focuses the first
   ''' non-key control.
   ''' </summary>
   Public Function FnShowNonKeyFlds(ByVal ShwNonKeyflds As Boolean, Optional ByVal IsSetFocus As Boolean = True) As Object
       Try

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

       ' Focus moves only when asked, so a caller can change enabled states without moving the
       ' cursor.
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
   ''' In both child and standalone mode, focus goes to TXTOprID only while it is enabled.
   ''' </summary>
   Public Function FnFocusToFirstKCtl() As Object
       Try

       If IsChildPage = True Then
           If TXTOprID.Enabled = True Then
               Me.SetFocus("TXTOprID")
           End If
       Else
           If TXTOprID.Enabled = True Then
               Me.SetFocus("TXTOprID")
           End If
       End If
   Catch
       Throw
   End Try
   End Function


   ''' <summary>
   ''' Copies currency, operation, account, product and branch from the page controls, and business
   ''' date and operating branch from session, into TTBIntAcctTxn. Parts 1 and 2 of HdnPageQryStrVal
   ''' supply menu and screen IDs. All inputs are set before the two build calls run.
   ''' </summary>
   Public Function FnLoadBsnsOptns() As Object
       Try
       With TTBIntAcctTxn
           ' SelectedItem is Nothing when no currency is selected, and reading .Value would then
           ' raise a NullReferenceException.
           .Currency = CBOCyID.SelectedItem.Value.ToString
           .Operation = TXTOprID.Text.ToString
           .GetAcctID = TXTAcctID.Text.ToString
           .GetPrdID = HDNPrdID.Value.ToString
           .BrID = TXTBrID.Text.ToString
           .GetBusnsDt = Session("evBusnsDt")
           .GetOprBrID = Session("evBrID")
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
   ''' Registers a startup script that calls FnAppropriate for TTBIntAcctTxn. A second script, which
   ''' shows pending details, is added only when ShowPending is "Y". Each script key registers once
   ''' per request.
   ''' </summary>
   Private Function FnCallAppropriation() As Object
       Try
       Dim strScript As String
       Dim strScript0 As String
       strScript = "<SCRIPT language='javascript'>function OnLoad(){FnAppropriate('','TTBIntAcctTxn');} OnLoad()</SCRIPT>"
       Me.RegisterStartupScript("Approp", strScript)
       TTBIntAcctTxn.GetAcctID = TXTAcctID.Text.ToString
       ' ShowPending is read after GetAcctID is set, so it reflects the current account.
       If TTBIntAcctTxn.ShowPending = "Y" Then
           strScript0 = "<SCRIPT language='javascript'>function OnLoad(){FnShowPendingDet('TTBIntAcctTxn');} OnLoad()</SCRIPT>"
           Me.RegisterStartupScript("Pending", strScript0)
       End If
       ' Assigns account, product and branch to the control again after the scripts are queued.
       With TTBIntAcctTxn

           .GetAcctID = Me.TXTAcctID.Text.ToString
           .GetPrdID = Me.HDNPrdID.Value.ToString
           .BrID = Me.TXTBrID.Text.ToString
       End With
   Catch
       Throw
   End Try
   End Function


#Region "Save Procedures"
   ''' <summary>
   ''' FnAssignToDataset runs first so the outgoing XML carries what the user entered. strRes(0) is
   ''' returned to the caller. strRes(1) is the reply XML, which is parsed back into dsFlds, with
   ''' its errors going to StrRtnErrMsg.
   ''' </summary>
   Public Function FnExecuteValues() As Object
       Try
       FnAssignToDataset()
       ' The stamp is the date in Global_asax.DateFormat, two spaces, then the time of day, for
       ' example "<date>  14:05:09.1234567". Date and time come from one read of Now.
       FnChangeColValues("evDateTime", FnDateTimeStamp(Global_asax.DateFormat), False)
       Dim strRes() As String
       Dim strServerXMlMessage As String
       Dim strReturnValue As String
       strServerXMlMessage = objXmlMsg.FuncSetXMLString(ColnEntVar, dsFlds, StrErrMsg)
       ' blnAllowOverride is passed through unchanged with the request.
       strRes = objOMan.FnSetToDB(strServerXMlMessage, blnAllowOverride)
       strReturnValue = objXmlMsg.FuncGetXMLString(strRes(1), ColnEntVar, dsFlds, StrRtnErrMsg, StrDetXmlSchema)
       FnExecuteValues = strRes(0)
       ' Runs after dsFlds is refreshed, so it sees any evTaskName set by the reply.
       FnExecuteTask()
   Catch
       Throw
   End Try
   End Function
#End Region
#Region "Print Procedures"
   ''' <summary>
   ''' Follows the same sequence as FnExecuteValues, from reading controls through FnSetToDB to
   ''' parsing the reply and running tasks.
   ''' </summary>
   Public Function FnPrintValues() As Object
       Try
       FnAssignToDataset()
       FnChangeColValues("evDateTime", FnDateTimeStamp(Global_asax.DateFormat), False)
       Dim strRes() As String
       Dim strServerXMlMessage As String
       Dim strReturnValue As String
       strServerXMlMessage = objXmlMsg.FuncSetXMLString(ColnEntVar, dsFlds, StrErrMsg)
       strRes = objOMan.FnSetToDB(strServerXMlMessage, blnAllowOverride)
       strReturnValue = objXmlMsg.FuncGetXMLString(strRes(1), ColnEntVar, dsFlds, StrRtnErrMsg, StrDetXmlSchema)
       FnPrintValues = strRes(0)
       FnExecuteTask()
   Catch
       Throw
   End Try
   End Function
#End Region
#Region "UI Events Handling Procedures"
   ''' <summary>
   ''' Sends the control name and event name with the serialized data so FnCallFrmUIEvent can tell
   ''' which UI event fired. The reply and tasks are then handled as on save.
   ''' </summary>
   Public Function FnUIEventRtnFuncs(ByVal CtlName As String, ByVal EventName As String) As String
       Dim strReturnValue As String
       Dim strRes() As String
       Try
       FnAssignToDataset()
       FnChangeColValues("evDateTime", FnDateTimeStamp(Global_asax.DateFormat), False)
       strRes = objOMan.FnCallFrmUIEvent(objXmlMsg.FuncSetXMLString(ColnEntVar, dsFlds, StrErrMsg), CtlName, EventName, blnAllowOverride)
       strReturnValue = objXmlMsg.FuncGetXMLString(strRes(1), ColnEntVar, dsFlds, StrRtnErrMsg, StrDetXmlSchema)
       FnUIEventRtnFuncs = strRes(0)
       FnExecuteTask()
   Catch
       Throw
   End Try
   End Function
#End Region
#Region "PageInit Procedures"
   ''' <summary>
   ''' No FnAssignToDataset call here, so dsFlds is sent as it stands rather than re-read from the
   ''' controls.
   ''' </summary>
   Public Function FnPageInitFuncs() As String
       Dim strReturnValue As String
       Dim strRes() As String

       Try
       FnChangeColValues("evDateTime", FnDateTimeStamp(Global_asax.DateFormat), False)
       strRes = objOMan.FnInitPage(objXmlMsg.FuncSetXMLString(ColnEntVar, dsFlds, StrErrMsg), blnAllowOverride)
       strReturnValue = objXmlMsg.FuncGetXMLString(strRes(1), ColnEntVar, dsFlds, StrRtnErrMsg, StrDetXmlSchema)
       FnPageInitFuncs = strRes(0)
       FnExecuteTask()
   Catch
       Throw
   End Try
   End Function
#End Region
#Region "END PB TOOLBAR TASK Procedure"
   ''' <summary>
   ''' Splits Value on "|". With a function name it builds one client call per task: "A|B" with
   ''' "FnExecuteTasks" gives "FnExecuteTasks('A');FnExecuteTasks('B');". With "" it runs each task
   ''' on the server and returns Nothing.
   ''' </summary>
   Private Function FnSplitTaskGrp(ByVal Value As String, ByVal FnName As String) As String
       Try
       Dim intIdx, intCnt As Integer
       Dim strTasks() As String = Split(Value, "|")
       intCnt = strTasks.Length - 1
       For intIdx = 0 To intCnt
           If FnName <> "" Then
               ' The result starts as Nothing, and & treats Nothing as "", so the first pass needs
               ' no setup.
               FnSplitTaskGrp = FnSplitTaskGrp & FnName & "('" & strTasks(intIdx) & "');"
           Else
               FnExeCuteServerTasks(strTasks(intIdx))
           End If
       Next
       Return FnSplitTaskGrp
   Catch
       Throw
   End Try
   End Function

   ''' <summary>
   ''' Saves evTaskName to ViewState. When it is non-empty, the same task list goes out as client
   ''' script and is then run through FnExeCuteServerTasks. AsgnEntColintoStorage runs last.
   ''' IsFromPB picks a separate script key, so a toolbar call and another call can both register in
   ''' one request.
   ''' </summary>
   Public Function FnExecuteTask(Optional ByVal IsFromPB As Boolean = False) As String
       Try
       Dim strRes As String
       ViewState("ScrTaskName") = FnRtnColValue("evTaskName")
       ' In VB, Nothing compared with "" counts as equal, so a missing task name skips the whole
       ' block.
       If ViewState("ScrTaskName") <> "" Then
           strRes = "<SCRIPT language='javascript'>" + FnSplitTaskGrp(ViewState("ScrTaskName"), "FnExecuteTasks") + "</SCRIPT>"
           If IsFromPB = False Then
               Me.RegisterStartupScript("ExecuteTask", strRes)
           Else
               Me.RegisterStartupScript("DefaultExecuteTask", strRes)
           End If
           FnSplitTaskGrp(ViewState("ScrTaskName"), "")
           AsgnEntColintoStorage()
       End If
   Catch
       Throw
   End Try
   End Function
#End Region
#Region "XML Caption to Dataset Procedure"

   ''' <summary>
   ''' Returns fixed XML that maps each page control name to its display caption, one Table element
   ''' per control.
   ''' </summary>
   Public Function FnXMLforCaption() As String
       Dim StrCaption As String
       Try
       StrCaption = "<DETAIL>  <Table>    <PageCtlName>AcctID</PageCtlName>    <PageCtlCaption>Account ID</PageCtlCaption>  </Table>  <Table>    <PageCtlName>BrID</PageCtlName>    <PageCtlCaption>Branch ID</PageCtlCaption>  </Table>  <Table>    <PageCtlName>BusnDt</PageCtlName>    <PageCtlCaption>Business Date</PageCtlCaption>  </Table>  <Table>    <PageCtlName>CHKForIDH</PageCtlName>    <PageCtlCaption>Fetch Transactions</PageCtlCaption>  </Table>  <Table>    <PageCtlName>CyID</PageCtlName>    <PageCtlCaption>Currency ID</PageCtlCaption>  </Table>  <Table>    <PageCtlName>InsGrpID</PageCtlName>    <PageCtlCaption>Transactions ID</PageCtlCaption>  </Table>  <Table>    <PageCtlName>IntAcctTxn</PageCtlName>    <PageCtlCaption>IntAcctTxn</PageCtlCaption>  </Table>  <Table>    <PageCtlName>OprBrID</PageCtlName>    <PageCtlCaption>OprBrID</PageCtlCaption>  </Table>  <Table>    <PageCtlName>OprID</PageCtlName>    <PageCtlCaption>Business Operation</PageCtlCaption>  </Table>  <Table>    <PageCtlName>Oprtn</PageCtlName>    <PageCtlCaption>Oprtn</PageCtlCaption>  </Table>  <Table>    <PageCtlName>PGCaption</PageCtlName>    <PageCtlCaption>Internal Account Transaction</PageCtlCaption>  </Table>  <Table>    <PageCtlName>PrdID</PageCtlName>    <PageCtlCaption>Product ID</PageCtlCaption>  </Table>  <Table>    <PageCtlName>ScrID</PageCtlName>    <PageCtlCaption />  </Table>  <Table>    <PageCtlName>TxnSrc</PageCtlName>    <PageCtlCaption>TxnSrc</PageCtlCaption>  </Table></DETAIL>"
       Return StrCaption
   Catch
       Throw
   End Try
   End Function

#End Region

   ''' <summary>
   ''' Called once for each task when FnSplitTaskGrp gets an empty function name. A name that
   ''' matches no Case does nothing.
   ''' </summary>
   Private Function FnExeCuteServerTasks(ByVal TaskName As String) As Object
       Try
       Select Case TaskName
           Case "HideKeyFlds"
       End Select
   Catch
       Throw
   End Try
   End Function

   Private Sub TxtDepreAmt_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs)

   End Sub
End Class
