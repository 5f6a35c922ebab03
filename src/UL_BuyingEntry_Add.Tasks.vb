' Runs the buying-entry page's configured task list and supplies its control captions and one
' text-box event. FnExecuteTask reads the pipe-separated task names from the evTaskName column. It
' passes them twice through FnSplitTaskGrp: once to build client-side FnExecuteTasks calls that
' are registered as a startup script, and once to hand each name to FnExeCuteServerTasks.
' FnXMLforCaption returns a fixed control-to-caption XML list. TXTStt_TextChanged either starts an
' OM task group or restores values and focus, depending on FnUIEventRtnFuncs.
#Region "Options"
Option Explicit On
#End Region

#Region "Imports"
Imports System
Imports System.Data
Imports System.Data.SqlClient
Imports System.Web.UI.Page
Imports System.Web.UI
Imports System.Web
Imports TTtext
Imports System.Web.UI.WebControls
Imports System.ComponentModel
Imports System.Web.UI.HtmlControls
Imports WELNONOFRW.FRW
Imports WELNONOFRW.FRW.TTErrorHandler

#End Region

Partial Class UL_BuyingEntry_Add
    Inherits System.Web.UI.Page
#Region "Page Variable Declarations"

#End Region
#Region "Task Executions"

    ''' <summary>
    ''' Splits Value on "|" and, when FnName is given, builds one JavaScript call per item; for
    ''' example, "A|B" with "F" gives "F('A');F('B');". With an empty FnName it sends each item to
    ''' FnExeCuteServerTasks and builds nothing, so strfun is never assigned and Nothing is
    ''' returned.
    ''' </summary>
    Private Function FnSplitTaskGrp(ByVal Value As String, ByVal FnName As String) As String
        Try
            Dim arrVal() As String
            Dim i, Numvals As Integer
            Dim strfun As String
            arrVal = (Split(Value, "|"))
            Numvals = UBound(arrVal)
            For i = 0 To Numvals
                If FnName <> "" Then
                    ' strfun starts unassigned, but VB string concatenation treats Nothing as an
                    ' empty string, so the first item needs no special case.
                    strfun = strfun & FnName & "('" & arrVal(i) & "');"
                Else
                    FnExeCuteServerTasks((arrVal(i)))
                End If
            Next
            Return strfun
        Catch ex As Exception
            Throw
        End Try
    End Function

    ''' <summary>
    ''' Only acts when evTaskName holds a value, and the result is saved in ViewState("ScrTaskName")
    ''' first so both split passes read the same task list.
    ''' </summary>
    Public Function FnExecuteTask(Optional ByVal IsFromPB As Boolean = False) As String
        Try
            ViewState("ScrTaskName") = FnRtnColValue("evTaskName")
            If ViewState("ScrTaskName") <> "" Then
                Dim Strtsk As String = "<SCRIPT language='javascript'>" & FnSplitTaskGrp(ViewState("ScrTaskName"), "FnExecuteTasks") & "</SCRIPT>"
                ' Startup scripts with an already-registered key are ignored, so using separate
                ' keys keeps a postback-driven run from being dropped by an earlier registration
                ' in the same request.
                If Not IsFromPB Then
                    RegisterStartupScript("ExecuteTask", Strtsk)
                Else
                    RegisterStartupScript("DefaultExecuteTask", Strtsk)
                End If
                ' The second pass, with an empty function name, dispatches the same tasks on the
                ' server after the client script is queued; its return value is not needed.
                FnSplitTaskGrp(ViewState("ScrTaskName"), "")
                ' AsgnEntColintoStorage runs only after both task passes have finished.
                AsgnEntColintoStorage()
            End If
        Catch ex As Exception
            Throw
        End Try
    End Function

#End Region
#Region "Functions For Multilingual"
    Public Function FnXMLforCaption() As String
        Try

            ' Each Table element pairs a PageCtlName key with its display caption; PGCaption
            ' carries the page heading "Buying Entry".
            Return "<DETAIL>" & _
 "  <Table>" & _
 "    <PageCtlName>AcctID</PageCtlName>" & _
 "    <PageCtlCaption>AcctID</PageCtlCaption>" & _
 "  </Table>" & _
 "  <Table>" & _
 "    <PageCtlName>BankAccount</PageCtlName>" & _
 "    <PageCtlCaption>Bank Account</PageCtlCaption>" & _
 "  </Table>" & _
 "  <Table>" & _
 "    <PageCtlName>Broker</PageCtlName>" & _
 "    <PageCtlCaption>Broker</PageCtlCaption>" & _
 "  </Table>" & _
 "  <Table>" & _
 "    <PageCtlName>Brokerageamt</PageCtlName>" & _
 "    <PageCtlCaption>Brokerage Amount</PageCtlCaption>" & _
 "  </Table>" & _
 "  <Table>" & _
 "    <PageCtlName>BuyDate</PageCtlName>" & _
 "    <PageCtlCaption>Buy Date</PageCtlCaption>" & _
 "  </Table>" & _
 "  <Table>" & _
 "    <PageCtlName>ChequeNo</PageCtlName>" & _
 "    <PageCtlCaption>Cheque No</PageCtlCaption>" & _
 "  </Table>" & _
 "  <Table>" & _
 "    <PageCtlName>FundCode</PageCtlName>" & _
 "    <PageCtlCaption>FundCode</PageCtlCaption>" & _
 "  </Table>" & _
 "  <Table>" & _
 "    <PageCtlName>FundDetails</PageCtlName>" & _
 "    <PageCtlCaption>FundDetails</PageCtlCaption>" & _
 "  </Table>" & _
 "  <Table>" & _
 "    <PageCtlName>FundName</PageCtlName>" & _
 "    <PageCtlCaption>FundName</PageCtlCaption>" & _
 "  </Table>" & _
 "  <Table>" & _
 "    <PageCtlName>FundType</PageCtlName>" & _
 "    <PageCtlCaption>Fund Type</PageCtlCaption>" & _
 "  </Table>" & _
 "  <Table>" & _
 "    <PageCtlName>InvestmentType</PageCtlName>" & _
 "    <PageCtlCaption>Investment Type</PageCtlCaption>" & _
 "  </Table>" & _
 "  <Table>" & _
 "    <PageCtlName>LockInType</PageCtlName>" & _
 "    <PageCtlCaption>Lock In Type</PageCtlCaption>" & _
 "  </Table>" & _
 "  <Table>" & _
 "    <PageCtlName>NAVPrice</PageCtlName>" & _
 "    <PageCtlCaption>NAV or NFO Price</PageCtlCaption>" & _
 "  </Table>" & _
 "  <Table>" & _
 "    <PageCtlName>NetRate</PageCtlName>" & _
 "    <PageCtlCaption>Net Rate</PageCtlCaption>" & _
 "  </Table>" & _
 "  <Table>" & _
 "    <PageCtlName>PGCaption</PageCtlName>" & _
 "    <PageCtlCaption>Buying Entry</PageCtlCaption>" & _
 "  </Table>" & _
 "  <Table>" & _
 "    <PageCtlName>Quantity</PageCtlName>" & _
 "    <PageCtlCaption>Quantity</PageCtlCaption>" & _
 "  </Table>" & _
 "  <Table>" & _
 "    <PageCtlName>Stt</PageCtlName>" & _
 "    <PageCtlCaption>STT</PageCtlCaption>" & _
 "  </Table>" & _
 "  <Table>" & _
 "    <PageCtlName>TotalValue</PageCtlName>" & _
 "    <PageCtlCaption>Total Value</PageCtlCaption>" & _
 "  </Table>" & _
 "  <Table>" & _
 "    <PageCtlName>VoucherDate</PageCtlName>" & _
 "    <PageCtlCaption>Voucher Date</PageCtlCaption>" & _
 "  </Table>" & _
 "  <Table>" & _
 "    <PageCtlName>VoucherDetails</PageCtlName>" & _
 "    <PageCtlCaption>VoucherDetails</PageCtlCaption>" & _
 "  </Table>" & _
 "  <Table>" & _
 "    <PageCtlName>VoucherNo</PageCtlName>" & _
 "    <PageCtlCaption>Voucher No</PageCtlCaption>" & _
 "  </Table>" & _
 "</DETAIL>"

        Catch ex As Exception
            Throw
        End Try
    End Function


#End Region

#Region "EventHandlers"
#Region "Execute Server Tasks"
    ''' <summary>
    ''' Called once per task name by FnSplitTaskGrp when no client function name is supplied.
    ''' </summary>
    Private Function FnExeCuteServerTasks(ByVal TaskName As String)
    End Function
#End Region

    Private Sub TXTStt_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles TXTStt.TextChanged
        Dim result As Object, strScript As String
        Try
            ' The attribute is added on every server-side change, so the rendered control calls
            ' fnOnProcessStart when its text changes.
            TXTStt.Attributes.Add("OnTextChanged", "fnOnProcessStart();")
            result = FnUIEventRtnFuncs("TXTStt", "TextChanged")
            ' result is an Object compared late-bound with "-1". Any other value marks the event
            ' source as "True#TXTStt" (flag#control) in ViewState and then starts the OM task
            ' group for dsFlds.
            If result <> "-1" Then
                ViewState("IsFromEvent") = "True#TXTStt"
                FnShowMsgPage(ToolTxt.Value.Trim(), False)
                FnGetOMTaskGroup(dsFlds)
            Else
                ' On "-1", the page reloads values from the dataset and session before running any
                ' evOMSplValue script and returning focus to TXTStt.
                FnRetriveFromDs()
                FnAssgnSessValFrmOM()
                If FnRtnColValue("evOMSplValue") <> "" Then strScript = FnRtnColValue("evOMSplValue") : RegisterStartupScript("TXTStt", strScript)
                SetFocus("TXTStt")
            End If
        Catch ex As Exception
            ExceptionManager.Publish(ex)
            ' The error text is put in Session because Response.Redirect starts a new request, and
            ' TTErrPage can read it there.
            Session("TTErrMsg") = TTException.GetErrMsg(Err.Number, Err.Description, strlang, ex)
            Response.Redirect("/Includes/TTErrPage.aspx")
        End Try
    End Sub

#End Region
End Class
