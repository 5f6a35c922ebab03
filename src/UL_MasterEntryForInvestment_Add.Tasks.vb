' Turns a pipe-separated task list into browser-side calls and server-side task runs, and supplies
' caption text for the page's controls. FnExecuteTask reads the task list into ViewState and
' passes it twice through FnSplitTaskGrp. The first pass builds a startup script that calls
' FnExecuteTasks once per task. The second pass hands each task name to FnExeCuteServerTasks,
' after which AsgnEntColintoStorage runs. FnXMLforCaption stands apart and returns a fixed XML
' list that pairs control names with captions.
Imports TBWAppServices
Imports TBWComponents
Imports System.Web.UI
Imports System

Imports TBWRepositoryHelper
Imports TBWAttributes
Imports Generic = System.Collections.Generic
Imports CustInfo = OM_CustInfo
Imports TB.ComponentBase
Imports System.Data.SqlClient

Imports System.Web.Services
Imports System.Web.Script.Services

Partial Public Class UL_MasterEntryForInvestment_Add
    Inherits System.Web.UI.Page


#Region "Generic_Functions.vb"

    ''' <summary>
    ''' Works in two modes chosen by FnName. With a non-empty FnName it builds one call per item, so
    ''' Value "A|B" with FnName "F" gives "F('A');F('B');". The return variable starts as Nothing,
    ''' which VB string concatenation treats as empty. With an empty FnName it returns Nothing and
    ''' instead passes each item to FnExeCuteServerTasks in list order.
    ''' </summary>
    Private Function FnSplitTaskGrp(ByVal Value As String, ByVal FnName As String) As String
        Try
            Dim SplitList() As String
            Dim Cnt, LoopCntr As Integer
            ' Split keeps empty entries, so "A||B" yields three items and the middle one is an
            ' empty string.
            SplitList = Split(Value, "|")
            Cnt = SplitList.Length - 1
            For LoopCntr = 0 To Cnt
                If FnName <> "" Then
                    FnSplitTaskGrp = FnSplitTaskGrp + FnName + "('" + SplitList(LoopCntr) + "');"
                Else
                    FnExeCuteServerTasks(SplitList(LoopCntr))
                End If
            Next
        Catch
            ' A bare Throw rethrows the same exception with its original stack trace.
            Throw
        End Try
    End Function

    ''' <summary>
    ''' Must run after the evTaskName column value is available. IsFromPB only picks the
    ''' startup-script key. RegisterStartupScript keeps one script per key per request, so the two
    ''' keys let a regular registration and a default one exist in the same request without
    ''' replacing each other.
    ''' </summary>
    Public Function FnExecuteTask(Optional ByVal IsFromPB As Boolean = False) As String
        Dim Result As String
        Try
            ' Keeping the task list in ViewState carries it across postbacks of this page.
            Me.ViewState("ScrTaskName") = FnRtnColValue("evTaskName")
            ' An empty task list skips script registration, the server-side pass and the storage
            ' call.
            If Me.ViewState("ScrTaskName") <> "" Then
                ' For the task list "A|B", the result is "<SCRIPT
                ' language='javascript'>FnExecuteTasks('A');FnExecuteTasks('B');</SCRIPT>". The
                ' browser runs these calls when the page loads, in list order.
                Result = "<SCRIPT language='javascript'>" & FnSplitTaskGrp(Me.ViewState("ScrTaskName"), "FnExecuteTasks") & "</SCRIPT>"

                If Not IsFromPB Then
                    RegisterStartupScript("ExecuteTask", Result)
                Else
                    RegisterStartupScript("DefaultExecuteTask", Result)
                End If
                ' This second pass uses an empty function name, so each task goes to
                ' FnExeCuteServerTasks on the server. Its return value is not used. It runs after
                ' the script is registered, but the browser calls only run once the page is
                ' rendered.
                FnSplitTaskGrp(Me.ViewState("ScrTaskName"), "")
                ' Runs only when at least one task name was present, after every server-side task
                ' has been dispatched.
                AsgnEntColintoStorage()
            End If
        Catch
            Throw
        End Try
    End Function

#End Region

#Region "Caption Code"
    ''' <summary>
    ''' Returns the same XML string on every call. Each Table element maps a PageCtlName to the
    ''' caption text shown for it. Some captions simply repeat the control name, for example
    ''' HdnAddress and OprBrID. PGCaption holds the page title.
    ''' </summary>
    Public Function FnXMLforCaption() As String
        Try
            Return "<DETAIL>" & _
                    "  <Table>" & _
                    "    <PageCtlName>AcctID</PageCtlName>" & _
                    "    <PageCtlCaption>Account ID</PageCtlCaption>" & _
                    "  </Table>" & _
                    "  <Table>" & _
                    "    <PageCtlName>Address</PageCtlName>" & _
                    "    <PageCtlCaption>Address</PageCtlCaption>" & _
                    "  </Table>" & _
                    "  <Table>" & _
                    "    <PageCtlName>AmtOfInvestment</PageCtlName>" & _
                    "    <PageCtlCaption>Amount Of Investment</PageCtlCaption>" & _
                    "  </Table>" & _
                    "  <Table>" & _
                    "    <PageCtlName>DateOfIssue</PageCtlName>" & _
                    "    <PageCtlCaption>Date Of Issue</PageCtlCaption>" & _
                    "  </Table>" & _
                    "  <Table>" & _
                    "    <PageCtlName>DateOfMaturity</PageCtlName>" & _
                    "    <PageCtlCaption>DateOfMaturity</PageCtlCaption>" & _
                    "  </Table>" & _
                    "  <Table>" & _
                    "    <PageCtlName>DateOfPurchase</PageCtlName>" & _
                    "    <PageCtlCaption>Date Of Purchase</PageCtlCaption>" & _
                    "  </Table>" & _
                    "  <Table>" & _
                    "    <PageCtlName>FaceValue</PageCtlName>" & _
                    "    <PageCtlCaption>Face Value</PageCtlCaption>" & _
                    "  </Table>" & _
                    "  <Table>" & _
                    "    <PageCtlName>HdnAddress</PageCtlName>" & _
                    "    <PageCtlCaption>HdnAddress</PageCtlCaption>" & _
                    "  </Table>" & _
                    "  <Table>" & _
                    "    <PageCtlName>HdnAddressRead</PageCtlName>" & _
                    "    <PageCtlCaption>HdnAddressRead</PageCtlCaption>" & _
                    "  </Table>" & _
                    "  <Table>" & _
                    "    <PageCtlName>InterestParameters</PageCtlName>" & _
                    "    <PageCtlCaption>Interest Parameters</PageCtlCaption>" & _
                    "  </Table>" & _
                    "  <Table>" & _
                    "    <PageCtlName>intparameters</PageCtlName>" & _
                    "    <PageCtlCaption>intparameters</PageCtlCaption>" & _
                    "  </Table>" & _
                    "  <Table>" & _
                    "    <PageCtlName>NameOfSecurity</PageCtlName>" & _
                    "    <PageCtlCaption>Name Of The Security</PageCtlCaption>" & _
                    "  </Table>" & _
                    "  <Table>" & _
                    "    <PageCtlName>NameOftheInstitution</PageCtlName>" & _
                    "    <PageCtlCaption>Name Of the Issuing Institution</PageCtlCaption>" & _
                    "  </Table>" & _
                    "  <Table>" & _
                    "    <PageCtlName>NoOfUnits</PageCtlName>" & _
                    "    <PageCtlCaption>No Of Units</PageCtlCaption>" & _
                    "  </Table>" & _
                    "  <Table>" & _
                    "    <PageCtlName>OprBrID</PageCtlName>" & _
                    "    <PageCtlCaption>OprBrID</PageCtlCaption>" & _
                    "  </Table>" & _
                    "  <Table>" & _
                    "    <PageCtlName>PeriodInDays</PageCtlName>" & _
                    "    <PageCtlCaption>Period In Days</PageCtlCaption>" & _
                    "  </Table>" & _
                    "  <Table>" & _
                    "    <PageCtlName>PeriodInMonths</PageCtlName>" & _
                    "    <PageCtlCaption>Period In Months</PageCtlCaption>" & _
                    "  </Table>" & _
                    "  <Table>" & _
                    "    <PageCtlName>PeriodInYears</PageCtlName>" & _
                    "    <PageCtlCaption>Period In Years</PageCtlCaption>" & _
                    "  </Table>" & _
                    "  <Table>" & _
                    "    <PageCtlName>PGCaption</PageCtlName>" & _
                    "    <PageCtlCaption>Master Entry For Investment</PageCtlCaption>" & _
                    "  </Table>" & _
                    "  <Table>" & _
                    "    <PageCtlName>Price</PageCtlName>" & _
                    "    <PageCtlCaption>Price</PageCtlCaption>" & _
                    "  </Table>" & _
                    "  <Table>" & _
                    "    <PageCtlName>PurchaseDetails</PageCtlName>" & _
                    "    <PageCtlCaption>PurchaseDetails</PageCtlCaption>" & _
                    "  </Table>" & _
                    "  <Table>" & _
                    "    <PageCtlName>ROI</PageCtlName>" & _
                    "    <PageCtlCaption>Rate Of Interest</PageCtlCaption>" & _
                    "  </Table>" & _
                    "  <Table>" & _
                    "    <PageCtlName>SecurityDetails</PageCtlName>" & _
                    "    <PageCtlCaption>SecurityDetails</PageCtlCaption>" & _
                    "  </Table>" & _
                    "  <Table>" & _
                    "    <PageCtlName>TxnDate</PageCtlName>" & _
                    "    <PageCtlCaption>Transaction date</PageCtlCaption>" & _
                    "  </Table>" & _
                    "</DETAIL>"

        Catch
            Throw
        End Try

    End Function
#End Region

#Region "Developer CAN EDIT this ARea"
    ''' <summary>
    ''' Called once for each task name when FnSplitTaskGrp runs with an empty function name, in the
    ''' order the names appear in the pipe-separated list. The region marks this as the place for
    ''' page-specific server work.
    ''' </summary>
    Private Function FnExeCuteServerTasks(ByVal TaskName As String)
        Try
        Catch
            Throw
        End Try
        'Do Nothing
    End Function
#End Region

End Class
