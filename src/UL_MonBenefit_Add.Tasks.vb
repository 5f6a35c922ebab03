' Drives the server round trips of a benefit entry page, all sharing the page state ColnEntVar,
' dsFlds and the error strings. Each entry point stamps evDateTime, serialises that state to XML
' through objXmlMsg and passes it to objOMan. It then loads the returned XML back into the same
' state and returns the first element of the reply to its caller. Every entry point ends with
' FnExecuteTask, which reads evTaskName from the refreshed data and runs its pipe-separated tasks
' on both client and server. FnXMLforCaption supplies a fixed table of control captions as XML.
#Region "Imports"
Imports System.Web
Imports System.Web.UI.Page
Imports System.Web.UI.WebControls
Imports System.Web.UI.HtmlControls

Imports System.Data.SqlClient
Imports Microsoft.VisualBasic

Imports WELNONOFRW.FRW.TTXMLMessage
Imports WELNONO.OM_CustInfo

#End Region
Partial Public Class UL_MonBenefit_Add
    Inherits System.Web.UI.Page

#Region "Global Declarations"

    ''' <summary>
    ''' Both branches do the same thing, so IsChildPage does not change the result: focus goes to
    ''' TXTBranchID only while it is enabled, and otherwise no focus is set.
    ''' </summary>
    Public Function FnFocusToFirstKCtl()
        Try
            If IsChildPage Then
                If TXTBranchID.Enabled = True Then SetFocus("TXTBranchID")
            Else
                If TXTBranchID.Enabled = True Then SetFocus("TXTBranchID")
            End If
        Catch e As Exception
            ' A bare Throw rethrows with the original stack trace, so each Try block here adds
            ' nothing to error handling.
            Throw
        End Try
    End Function

    '*** Procedure to Execute the Comp Values ***
    Public Function FnExecuteValues()
        Try
            ' The dataset has to be filled before serialisation, or the outgoing XML would carry
            ' stale field values.
            FnAssignToDataset()
            ' Stamps the event time as a column value, so it travels inside the XML built on the
            ' next lines.
            FnChangeColValues("evDateTime", FnDateTimeStamp(Global_asax.DateFormat), False)
            Dim StrRtnValue() As String
            ' FnSetToDB returns a string array: element 0 is the result handed back to the caller,
            ' and element 1 is the XML that carries the updated state.
            StrRtnValue = objOMan.FnSetToDB(objXmlMsg.FuncSetXMLString(ColnEntVar, dsFlds, StrErrMsg), blnAllowOverride)
            ' Reloads ColnEntVar and dsFlds from the returned XML, so later reads such as
            ' FnRtnColValue see the values set on the server side.
            objXmlMsg.FuncGetXMLString(StrRtnValue(1), ColnEntVar, dsFlds, StrRtnErrMsg, StrDetXmlSchema)
            FnExecuteValues = StrRtnValue(0)
            ' Must run after the reload, because it reads evTaskName from the refreshed data and
            ' not from what the page sent.
            FnExecuteTask()
        Catch e As Exception
            Throw
        End Try
    End Function

    '*** Procedure to SetToDB of Comp Values ***
    Public Function FnPrintValues()
        Try
            ' Follows the same steps as FnExecuteValues and also goes through FnSetToDB, so the
            ' two give the same result for the same state.
            FnAssignToDataset()
            FnChangeColValues("evDateTime", FnDateTimeStamp(Global_asax.DateFormat), False)
            Dim StrRtnValue() As String
            StrRtnValue = objOMan.FnSetToDB(objXmlMsg.FuncSetXMLString(ColnEntVar, dsFlds, StrErrMsg), blnAllowOverride)
            objXmlMsg.FuncGetXMLString(StrRtnValue(1), ColnEntVar, dsFlds, StrRtnErrMsg, StrDetXmlSchema)
            FnPrintValues = StrRtnValue(0)
            FnExecuteTask()
        Catch e As Exception
            Throw
        End Try
    End Function


    '*** Procedure to Execute the UI Validations ***
    Public Function FnUIEventRtnFuncs(ByVal CtlName As String, ByVal EventName As String) As String
        Try
            FnAssignToDataset()
            FnChangeColValues("evDateTime", FnDateTimeStamp(Global_asax.DateFormat), False)
            Dim StrRtnValue() As String
            ' The control and event names travel with the XML so that FnCallFrmUIEvent can act on
            ' the event that fired; the reply has the same two-element shape as FnSetToDB.
            StrRtnValue = objOMan.FnCallFrmUIEvent(objXmlMsg.FuncSetXMLString(ColnEntVar, dsFlds, StrErrMsg), CtlName, EventName, blnAllowOverride)
            objXmlMsg.FuncGetXMLString(StrRtnValue(1), ColnEntVar, dsFlds, StrRtnErrMsg, StrDetXmlSchema)
            FnUIEventRtnFuncs = StrRtnValue(0)
            FnExecuteTask()
        Catch e As Exception
            Throw
        End Try
    End Function


    '*** Procedure to Execute Page Init Scripts ***
    Public Function FnPageInitFuncs() As String
        Try
            ' Unlike the other entry points, FnAssignToDataset is not called here, so the dataset
            ' is sent as it stands when the page initialises.
            FnChangeColValues("evDateTime", FnDateTimeStamp(Global_asax.DateFormat), False)
            Dim StrRtnValue() As String
            StrRtnValue = objOMan.FnInitPage(objXmlMsg.FuncSetXMLString(ColnEntVar, dsFlds, StrErrMsg), blnAllowOverride)
            objXmlMsg.FuncGetXMLString(StrRtnValue(1), ColnEntVar, dsFlds, StrRtnErrMsg, StrDetXmlSchema)
            FnPageInitFuncs = StrRtnValue(0)
            FnExecuteTask()
        Catch e As Exception
            Throw
        End Try
    End Function

    ''' <summary>
    ''' Works in two modes. With FnName set, it builds one client call per task: for Value "A|B" and
    ''' FnName "FnExecuteTasks", the result is "FnExecuteTasks('A');FnExecuteTasks('B');". With
    ''' FnName empty, it passes each task to FnExeCuteServerTasks and returns Nothing.
    ''' </summary>
    Private Function FnSplitTaskGrp(ByVal Value As String, ByVal FnName As String) As String
        Try
            Dim i As Integer
            Dim strSplit() As String
            Dim StrFinalTaskGrp As String
            strSplit = Split(Value, "|")
            For i = 0 To strSplit.Length - 1
                If FnName <> "" Then
                    ' StrFinalTaskGrp starts as Nothing, and VB concatenation treats that as an
                    ' empty string, so the first task needs no special case.
                    StrFinalTaskGrp = StrFinalTaskGrp & FnName & "('" & strSplit(i) & "');"
                Else
                    Call FnExeCuteServerTasks(strSplit(i))
                End If
            Next
            Return StrFinalTaskGrp
        Catch e As Exception
            Throw
        End Try

    End Function

    '*** Procedure to Execute Child Page Tasks ***
    Public Function FnExecuteTask(Optional ByVal IsFromPB As Boolean = False) As String
        Try
            ' Keeping the task list in ViewState lets it survive the postback along with the page.
            ViewState("ScrTaskName") = FnRtnColValue("evTaskName")
            ' When no task name is set, no script is registered and no server task runs.
            If ViewState("ScrTaskName") <> "" Then
                Dim StrScriptClientTaskGrps As String
                StrScriptClientTaskGrps = "<SCRIPT language='javascript'>" & FnSplitTaskGrp(ViewState("ScrTaskName"), "FnExecuteTasks") & "</SCRIPT>"
                ' Startup scripts are keyed, and a key that is already registered is ignored for
                ' the rest of the request. The separate key used when IsFromPB is set lets that
                ' script be emitted even if "ExecuteTask" was already registered.
                If Not IsFromPB Then
                    RegisterStartupScript("ExecuteTask", StrScriptClientTaskGrps)
                Else
                    RegisterStartupScript("DefaultExecuteTask", StrScriptClientTaskGrps)
                End If
                ' This second pass uses an empty FnName, so the same task list is dispatched on
                ' the server while the client script runs in the browser.
                Call FnSplitTaskGrp(ViewState("ScrTaskName"), "")
                ' Runs only after the server-side tasks, so whatever they change is in place when
                ' it is called.
                Call AsgnEntColintoStorage()
            End If
        Catch e As Exception
            Throw
        End Try
    End Function

    '*** Function To Retain the Page Caption from XML ***
    Public Function FnXMLforCaption() As String
        Try
            ' Returns the same literal on every call: each Table element pairs a PageCtlName with
            ' the caption shown for that control, and PGCaption holds the page title. The padding
            ' spaces between tags are part of the string.
            FnXMLforCaption = "<DETAIL>  " & _
"<Table>    " & _
"<PageCtlName>Basic</PageCtlName>    " & _
"<PageCtlCaption>Basic</PageCtlCaption>  " & _
"</Table>  " & _
"<Table>    " & _
"<PageCtlName>BenefitID</PageCtlName>    " & _
"<PageCtlCaption>Benefit ID</PageCtlCaption>  " & _
"</Table>  " & _
"<Table>    " & _
"<PageCtlName>BranchID</PageCtlName>    " & _
"<PageCtlCaption>BranchID</PageCtlCaption>  " & _
"</Table>  " & _
"<Table>    " & _
"<PageCtlName>EducationBenefit</PageCtlName>    " & _
"<PageCtlCaption>EducationBenefit</PageCtlCaption>  " & _
"</Table>  " & _
"<Table>    " & _
"<PageCtlName>EduDtPaid</PageCtlName>    " & _
"<PageCtlCaption>Education BenefitPaid Date</PageCtlCaption>  " & _
"</Table>  " & _
"<Table>    " & _
"<PageCtlName>EduRemarks</PageCtlName>    " & _
"<PageCtlCaption>Remarks</PageCtlCaption>  " & _
"</Table>  " & _
"<Table>    " & _
"<PageCtlName>EduSancAmt</PageCtlName>    " & _
"<PageCtlCaption>Education Benefit Sn.Amount</PageCtlCaption>  " & _
"</Table>  " & _
"<Table>    " & _
"<PageCtlName>EduSancDt</PageCtlName>    " & _
"<PageCtlCaption>Education Benefit Sn.Ddte</PageCtlCaption>  " & _
"</Table>  " & _
"<Table>    " & _
"<PageCtlName>EmpNo</PageCtlName>    " & _
"<PageCtlCaption>Employee No</PageCtlCaption>  " & _
"</Table>  " & _
"<Table>    " & _
"<PageCtlName>EmpType</PageCtlName>    " & _
"<PageCtlCaption>EmpType</PageCtlCaption>  " & _
"</Table>  " & _
"<Table>    " & _
"<PageCtlName>GrdIncrement</PageCtlName>    " & _
"<PageCtlCaption>GrdIncrement</PageCtlCaption>  " & _
"</Table>  " & _
"<Table>    " & _
"<PageCtlName>IncreAmt</PageCtlName>    " & _
"<PageCtlCaption>Increment Amount</PageCtlCaption>  " & _
"</Table>  " & _
"<Table>    " & _
"<PageCtlName>IncreDt</PageCtlName>    " & _
"<PageCtlCaption>Increment Date</PageCtlCaption>  " & _
"</Table>  " & _
"<Table>    " & _
"<PageCtlName>IncrementDetails</PageCtlName>    " & _
"<PageCtlCaption>IncrementDetails</PageCtlCaption>  " & _
"</Table>  " & _
"<Table>    " & _
"<PageCtlName>LFC</PageCtlName>    " & _
"<PageCtlCaption>LFC</PageCtlCaption>  " & _
"</Table>  " & _
"<Table>    " & _
"<PageCtlName>LFCAdv</PageCtlName>    " & _
"<PageCtlCaption>LFC Advance</PageCtlCaption>  " & _
"</Table>  " & _
"<Table>    " & _
"<PageCtlName>LFCBlk</PageCtlName>    " & _
"<PageCtlCaption>LFCBlock</PageCtlCaption>  " & _
"</Table>  " & _
"<Table>    " & _
"<PageCtlName>LFCBlkEndDt</PageCtlName>    " & _
"<PageCtlCaption>LFCBlock End Date</PageCtlCaption>  " & _
"</Table>  " & _
"<Table>    " & _
"<PageCtlName>LFCBlkStDt</PageCtlName>    " & _
"<PageCtlCaption>LFCBlockStart Date</PageCtlCaption>  " & _
"</Table>  " & _
"<Table>    " & _
"<PageCtlName>LFCCarryDt</PageCtlName>    " & _
"<PageCtlCaption>Carry Over Date</PageCtlCaption>  " & _
"</Table>  " & _
"<Table>    " & _
"<PageCtlName>LFCDomicPla</PageCtlName>    " & _
"<PageCtlCaption>Is Domicile Place</PageCtlCaption>  " & _
"</Table>  " & _
"<Table>    " & _
"<PageCtlName>LFCFrmDt</PageCtlName>    " & _
"<PageCtlCaption>LFC From Date</PageCtlCaption>  " & _
"</Table>  " & _
"<Table>    " & _
"<PageCtlName>LFCFrmPlc</PageCtlName>    " & _
"<PageCtlCaption>From Place</PageCtlCaption>  " & _
"</Table>  " & _
"<Table>    " & _
"<PageCtlName>LFCLevFrmDt</PageCtlName>    " & _
"<PageCtlCaption>Leave From Date</PageCtlCaption>  " & _
"</Table>  " & _
"<Table>    " & _
"<PageCtlName>LFCLevToDt</PageCtlName>    " & _
"<PageCtlCaption>Leave To Date</PageCtlCaption>  " & _
"</Table>  " & _
"<Table>    " & _
"<PageCtlName>LFCSancDt</PageCtlName>    " & _
"<PageCtlCaption>LFCSanction Date</PageCtlCaption>  " & _
"</Table>  " & _
"<Table>    " & _
"<PageCtlName>LFCSurrDay</PageCtlName>    " & _
"<PageCtlCaption>Surrender Days</PageCtlCaption>  " & _
"</Table>  " & _
"<Table>    " & _
"<PageCtlName>LFCSurrDt</PageCtlName>    " & _
"<PageCtlCaption>Surrender Date</PageCtlCaption>  " & _
"</Table>  " & _
"<Table>    " & _
"<PageCtlName>LFCSurrLEvTyp</PageCtlName>    " & _
"<PageCtlCaption>Leave Type</PageCtlCaption>  " & _
"</Table>  " & _
"<Table>    " & _
"<PageCtlName>LFCToDt</PageCtlName>    " & _
"<PageCtlCaption>LFC To Date</PageCtlCaption>  " & _
"</Table>  " & _
"<Table>    " & _
"<PageCtlName>LFCToPlc</PageCtlName>    " & _
"<PageCtlCaption>To Place</PageCtlCaption>  " & _
"</Table>  " & _
"<Table>    " & _
"<PageCtlName>LFCTotMem</PageCtlName>    " & _
"<PageCtlCaption>LFCTotal Member</PageCtlCaption>  " & _
"</Table>  " & _
"<Table>    " & _
"<PageCtlName>LFCTyp</PageCtlName>    " & _
"<PageCtlCaption>LFCType</PageCtlCaption>  " & _
"</Table>  " & _
"<Table>    " & _
"<PageCtlName>LFCWthFam</PageCtlName>    " & _
"<PageCtlCaption>Is With Family</PageCtlCaption>  " & _
"</Table>  " & _
"<Table>    " & _
"<PageCtlName>LTAAmt</PageCtlName>    " & _
"<PageCtlCaption>LTA Amount</PageCtlCaption>  " & _
"</Table>  " & _
"<Table>    " & _
"<PageCtlName>NextIncDt</PageCtlName>    " & _
"<PageCtlCaption>Next Increment Date</PageCtlCaption>  " & _
"</Table>  " & _
"<Table>    " & _
"<PageCtlName>PGCaption</PageCtlName>    " & _
"<PageCtlCaption>Monetary Benefit</PageCtlCaption>  " & _
"</Table>  " & _
"<Table>    " & _
"<PageCtlName>Purpose</PageCtlName>    " & _
"<PageCtlCaption>Purpose</PageCtlCaption>  " & _
"</Table>  " & _
"<Table>    " & _
"<PageCtlName>Remarks</PageCtlName>    " & _
"<PageCtlCaption>Remarks</PageCtlCaption>  " & _
"</Table></DETAIL>"
        Catch e As Exception
            Throw
        End Try
    End Function

    '*** Function To Execute Server Script from Client Tasks - Developer Customisation ***
    Private Function FnExeCuteServerTasks(ByVal TaskName As String)

    End Function

#End Region
End Class
