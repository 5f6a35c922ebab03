' Builds and runs the page's client-side tasks and supplies the caption table for its controls, as
' part of the UL_MasterEntryForInvestment_View page class. FnExecuteTask reads a task name from
' FnRtnColValue, stores it in ViewState and turns it into a startup script block through
' FnSplitTaskGrp. It then calls FnSplitTaskGrp again without a script target and calls
' AsgnEntColintoStorage. FnXMLforCaption returns a fixed XML document that pairs each control name
' with its caption.
#Region "Imports"

Imports System
Imports System.Web
Imports System.Web.Services
Imports System.Web.UI
Imports System.Web.UI.WebControls
Imports System.Configuration.ConfigurationManager
Imports TTUtils
Imports TTDateWeb
Imports TTClientConst
Imports TTClientWebUs
Imports DAL_CustInfo
Imports System.Web.Hosting
Imports OM_CustInfo

#End Region 'Imports

Partial Public Class UL_MasterEntryForInvestment_View
    Inherits System.Web.UI.Page

#Region "Class/Global Variable Declarations"

#End Region

#Region "Enum Declaration"

#End Region

    ''' <summary>
    ''' IsFromPB only selects the script registration key. The return value is never assigned, so
    ''' callers get Nothing.
    ''' </summary>
    Public Function FnExecuteTask(Optional ByVal IsFromPB As Boolean = False) As String
        Try
            ' The task name is kept in ViewState so that it survives the postback, and the lines
            ' below read it back from there.
            Me.ViewState("ScrTaskName") = FnRtnColValue("evTaskName")
            ' A blank or missing task name skips the script registration, the second
            ' FnSplitTaskGrp call and the storage step.
            If Me.ViewState("ScrTaskName") <> "" Then
                ' The tag text is split into "<" plus the rest. The body is whatever
                ' FnSplitTaskGrp returns for the task group with "FnExecuteTasks" as its second
                ' argument.
                Dim RegisterStartupScriptText As String = "<" + "SCRIPT language='javascript'>" & FnSplitTaskGrp(Me.ViewState("ScrTaskName"), "FnExecuteTasks") & "<" + "/SCRIPT>"
                ' RegisterStartupScript emits only one block per key. Using different keys for the
                ' two cases keeps a normal call and an IsFromPB call from suppressing each other
                ' within the same request.
                If IsFromPB = False Then
                    RegisterStartupScript("ExecuteTask", RegisterStartupScriptText)
                Else
                    RegisterStartupScript("DefaultExecuteTask", RegisterStartupScriptText)
                End If
                ' This second call passes an empty second argument and throws away the result.
                ' Anything it contributes here comes from the call itself, not from the script
                ' text.
                FnSplitTaskGrp(Me.ViewState("ScrTaskName"), "")
                ' Runs only after the script is registered and the second FnSplitTaskGrp call has
                ' returned, so it sees whatever that call left behind.
                AsgnEntColintoStorage()
            End If
        Catch
            ' A bare Throw rethrows the original exception with its stack trace intact.
            Throw
        End Try
    End Function

    ''' <summary>
    ''' Returns one Table element per control, each holding PageCtlName and PageCtlCaption. Every
    ''' caption equals its control name except PGCaption, which maps to MasterEntryForInvestment.
    ''' InterestParametes and intparameters are separate entries.
    ''' </summary>
    Public Function FnXMLforCaption() As String
        Try
            Return "<DETAIL>" + _
            "  <Table>" + _
            "    <PageCtlName>AcctID</PageCtlName>" + _
            "    <PageCtlCaption>AcctID</PageCtlCaption>" + _
            "  </Table>" + _
            "  <Table>" + _
            "    <PageCtlName>AddHdn</PageCtlName>" + _
            "    <PageCtlCaption>AddHdn</PageCtlCaption>" + _
            "  </Table>" + _
            "  <Table>" + _
            "    <PageCtlName>AddRdOnly</PageCtlName>" + _
            "    <PageCtlCaption>AddRdOnly</PageCtlCaption>" + _
            "  </Table>" + _
            "  <Table>" + _
            "    <PageCtlName>Address</PageCtlName>" + _
            "    <PageCtlCaption>Address</PageCtlCaption>" + _
            "  </Table>" + _
            "  <Table>" + _
            "    <PageCtlName>AmtOfInvestment</PageCtlName>" + _
            "    <PageCtlCaption>AmtOfInvestment</PageCtlCaption>" + _
            "  </Table>" + _
            "  <Table>" + _
            "    <PageCtlName>DateOfIssue</PageCtlName>" + _
            "    <PageCtlCaption>DateOfIssue</PageCtlCaption>" + _
            "  </Table>" + _
            "  <Table>" + _
            "    <PageCtlName>DateOfMaturity</PageCtlName>" + _
            "    <PageCtlCaption>DateOfMaturity</PageCtlCaption>" + _
            "  </Table>" + _
            "  <Table>" + _
            "    <PageCtlName>DateOfPurchase</PageCtlName>" + _
            "    <PageCtlCaption>DateOfPurchase</PageCtlCaption>" + _
            "  </Table>" + _
            "  <Table>" + _
            "    <PageCtlName>FaceValue</PageCtlName>" + _
            "    <PageCtlCaption>FaceValue</PageCtlCaption>" + _
            "  </Table>" + _
            "  <Table>" + _
            "    <PageCtlName>InterestParametes</PageCtlName>" + _
            "    <PageCtlCaption>InterestParametes</PageCtlCaption>" + _
            "  </Table>" + _
            "  <Table>" + _
            "    <PageCtlName>intparameters</PageCtlName>" + _
            "    <PageCtlCaption>intparameters</PageCtlCaption>" + _
            "  </Table>" + _
            "  <Table>" + _
            "    <PageCtlName>NameOfSecurity</PageCtlName>" + _
            "    <PageCtlCaption>NameOfSecurity</PageCtlCaption>" + _
            "  </Table>" + _
            "  <Table>" + _
            "    <PageCtlName>NameOftheInstitution</PageCtlName>" + _
            "    <PageCtlCaption>NameOftheInstitution</PageCtlCaption>" + _
            "  </Table>" + _
            "  <Table>" + _
            "    <PageCtlName>NoOfUnits</PageCtlName>" + _
            "    <PageCtlCaption>NoOfUnits</PageCtlCaption>" + _
            "  </Table>" + _
            "  <Table>" + _
            "    <PageCtlName>PeriodInDays</PageCtlName>" + _
            "    <PageCtlCaption>PeriodInDays</PageCtlCaption>" + _
            "  </Table>" + _
            "  <Table>" + _
            "    <PageCtlName>PeriodInMonths</PageCtlName>" + _
            "    <PageCtlCaption>PeriodInMonths</PageCtlCaption>" + _
            "  </Table>" + _
            "  <Table>" + _
            "    <PageCtlName>PeriodInYears</PageCtlName>" + _
            "    <PageCtlCaption>PeriodInYears</PageCtlCaption>" + _
            "  </Table>" + _
            "  <Table>" + _
            "    <PageCtlName>PGCaption</PageCtlName>" + _
            "    <PageCtlCaption>MasterEntryForInvestment</PageCtlCaption>" + _
            "  </Table>" + _
            "  <Table>" + _
            "    <PageCtlName>Price</PageCtlName>" + _
            "    <PageCtlCaption>Price</PageCtlCaption>" + _
            "  </Table>" + _
            "  <Table>" + _
            "    <PageCtlName>ROI</PageCtlName>" + _
            "    <PageCtlCaption>ROI</PageCtlCaption>" + _
            "  </Table>" + _
            "  <Table>" + _
            "    <PageCtlName>TxnDate</PageCtlName>" + _
            "    <PageCtlCaption>TxnDate</PageCtlCaption>" + _
            "  </Table>" + _
            "</DETAIL>"
        Catch
            ' Only string concatenation runs in the Try block, and any exception is passed on
            ' unchanged.
            Throw
        End Try
    End Function

    Private Function FnExeCuteServerTasks(ByVal TaskName As String)
    End Function

End Class
