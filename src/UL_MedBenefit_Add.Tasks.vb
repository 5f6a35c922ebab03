' Turns a pipe-separated list of task names into client-side script calls and server-side task
' calls for the medical benefit page, and supplies the page's control captions as XML.
' FnExecuteTask is the entry point: it reads the task list through FnRtnColValue and keeps it in
' ViewState. It then has FnSplitTaskGrp build one JavaScript call per task and registers that
' script to run on page load. A second FnSplitTaskGrp pass hands each task to
' FnExeCuteServerTasks, and AsgnEntColintoStorage runs last.
Imports System.Data.SqlClient
Imports System.Web.UI
Imports System.Web.UI.WebControls
Imports System.Web.Services
Imports Microsoft.VisualBasic
Imports System.Math
Imports System.Web.HttpContext
Imports System.Web.HttpServerUtility

Partial Public Class UL_MedBenefit_Add
    Inherits System.Web.UI.Page

#Region "Fn for Splitting Grp Tasks"
#Region "FnSplitTasksGrp"
    ''' <summary>
    ''' Splits Value on "|" and does one of two things with the segments. With a non-empty FnName it
    ''' returns the joined script calls, so "A|B" with "FnExecuteTasks" gives
    ''' "FnExecuteTasks('A');FnExecuteTasks('B');". With an empty FnName it passes each segment to
    ''' FnExeCuteServerTasks and returns an empty string.
    ''' </summary>
    Private Function FnSplitTaskGrp(ByVal Value As String, ByVal FnName As String) As String
        Try
            Dim strToSplit As String = ""
            Dim i As Integer
            Dim strTaskArr As String()
            strTaskArr = Split(Value, "|")
            Dim Count As Integer = strTaskArr.Length
            ' The For bound is inclusive, so Count is lowered to the last array index.
            Count = Count - 1
            For i = 0 To Count
                If FnName <> "" Then
                    strToSplit += FnName & "('" & strTaskArr(i) & "');"
                Else
                    FnExeCuteServerTasks(strTaskArr(i))
                End If
            Next
            Return strToSplit
        Catch ex As Exception
            Throw
        End Try
    End Function
#End Region
#End Region

#Region "Execute the task"
    Public Function FnExecuteTask(Optional ByVal IsFromPB As Boolean = False) As String
        Try
            ViewState("ScrTaskName") = FnRtnColValue("evTaskName")
            ' When no task name is stored, no script is registered and no server task is run.
            If ViewState("ScrTaskName") <> "" Then

                Dim str As String
                str = "<SCRIPT language='javascript'>" & FnSplitTaskGrp(ViewState("ScrTaskName"), "FnExecuteTasks") & "</SCRIPT>"
                ' Two different startup-script keys let a call with IsFromPB and a call without it
                ' each add their own block. A second registration under the same key would be
                ' dropped.
                If IsFromPB = False Then
                    RegisterStartupScript("ExecuteTask", str)
                Else
                    RegisterStartupScript("DefaultExecuteTask", str)
                End If
                ' The second pass runs the same tasks on the server. Its return value is empty and
                ' is discarded.
                FnSplitTaskGrp(ViewState("ScrTaskName"), "")
                ' Runs only after every server-side task call has been made.
                AsgnEntColintoStorage()
            End If
        Catch ex As Exception
            Throw
        End Try
    End Function
#End Region

#Region "Fn for FnXMLforCaption "
    ''' <summary>
    ''' Returns a fixed DETAIL document with one Table entry per control, each pairing a PageCtlName
    ''' with its display caption. For example, AmtClm maps to "Amount Claimed" and PGCaption maps to
    ''' the page title "Medical Benefit".
    ''' </summary>
    Function FnXMLforCaption() As String
        Try
            Return "<DETAIL>  <Table>    <PageCtlName>AmtClm</PageCtlName>    <PageCtlCaption>Amount Claimed</PageCtlCaption>  </Table>  <Table>    <PageCtlName>AmtDisb</PageCtlName>    <PageCtlCaption>Amount Disbursed</PageCtlCaption>  </Table>  <Table>    <PageCtlName>AmtSanc</PageCtlName>    <PageCtlCaption>Amount Sanctioned</PageCtlCaption>  </Table>  <Table>    <PageCtlName>BalAmt</PageCtlName>    <PageCtlCaption>Balance Amount</PageCtlCaption>  </Table>  <Table>    <PageCtlName>BranchID</PageCtlName>    <PageCtlCaption>Branch ID</PageCtlCaption>  </Table>  <Table>    <PageCtlName>DisbDt</PageCtlName>    <PageCtlCaption>Date of Disbursement</PageCtlCaption>  </Table>  <Table>    <PageCtlName>EmpNo</PageCtlName>    <PageCtlCaption>Employee No</PageCtlCaption>  </Table>  <Table>    <PageCtlName>EmpRel</PageCtlName>    <PageCtlCaption>Relationship To Employee</PageCtlCaption>  </Table>  <Table>    <PageCtlName>EmpTyp</PageCtlName>    <PageCtlCaption>Employee Type</PageCtlCaption>  </Table>  <Table>    <PageCtlName>FrmDt</PageCtlName>    <PageCtlCaption>Hospitalised From Date</PageCtlCaption>  </Table>  <Table>    <PageCtlName>HosAdd</PageCtlName>    <PageCtlCaption>Hospital Address</PageCtlCaption>  </Table>  <Table>    <PageCtlName>HosNme</PageCtlName>    <PageCtlCaption>Hospital Name</PageCtlCaption>  </Table>  <Table>    <PageCtlName>Hospitalisation</PageCtlName>    <PageCtlCaption>Hospitalisation</PageCtlCaption>  </Table>  <Table>    <PageCtlName>MedicalAid</PageCtlName>    <PageCtlCaption>MedicalAid</PageCtlCaption>  </Table>  <Table>    <PageCtlName>MedSancDt</PageCtlName>    <PageCtlCaption>Medical Aid Sanction Date</PageCtlCaption>  </Table>  <Table>    <PageCtlName>PatType</PageCtlName>    <PageCtlCaption>Patient Type</PageCtlCaption>  </Table>  <Table>    <PageCtlName>PGCaption</PageCtlName>    <PageCtlCaption>Medical Benefit</PageCtlCaption>  </Table>  <Table>    <PageCtlName>SacFrYr</PageCtlName>    <PageCtlCaption>Sanctioned For The Year</PageCtlCaption>  </Table>  <Table>    <PageCtlName>SancDt</PageCtlName>    <PageCtlCaption>Sanction Date</PageCtlCaption>  </Table>  <Table>    <PageCtlName>SancRefNo</PageCtlName>    <PageCtlCaption>Sanction Reference No</PageCtlCaption>  </Table>  <Table>    <PageCtlName>ToDt</PageCtlName>    <PageCtlCaption>Hospitalised To Date</PageCtlCaption>  </Table>  <Table>    <PageCtlName>TotElg</PageCtlName>    <PageCtlCaption>Total Eligibility</PageCtlCaption>  </Table></DETAIL>"
        Catch
            Throw
        End Try
    End Function
    ''' <summary>
    ''' Called by FnSplitTaskGrp once for each task segment when no script function name is given.
    ''' </summary>
    Private Function FnExeCuteServerTasks(ByVal TaskName As String)

    End Function
#End Region

End Class
