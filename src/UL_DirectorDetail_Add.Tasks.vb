' Handles task dispatch for a director-detail add page. FnExecuteTask reads a task name from a
' posted hidden field, keeps it in ViewState, registers a startup script that runs the client
' tasks, then splits the task group again and copies entered column values to storage.
' FnXMLforCaption gives a fixed map from control names to display captions. FnAsgnPrntValToOMProp
' copies parent menu id, screen id and field data from session into objOMan when the page is a
' child page.
#Region "Imports"
Imports System.Web.UI
Imports System.Web.UI.WebControls
Imports System.Web.UI.HtmlControls
Imports System.Web.Services
Imports System.Web
Imports System.Web.HttpResponse
Imports System.Web.HttpServerUtility
Imports System.Web.HttpRequest
Imports System.Web.HttpApplication
Imports System.Web.HttpApplicationState
Imports System.Web.SessionState
Imports System.Data
Imports System.Configuration.ConfigurationManager
Imports System.Web.Security
Imports System.Security.Principal
Imports System.Runtime.InteropServices
Imports System.Security.Permissions
Imports System.Data.Common
Imports System.DateTime
Imports System.Web.Configuration
Imports System.Delegate
Imports System.Multicast
Imports TTUTILITY
Imports System.Web.Script.Serialization
Imports TTUTILITY.BaseConvert
Imports WELNONO.FRW
Imports WELNONO.CUS
Imports WELNONO.CUS.OM
Imports WELNONO.CUS.DAL
#End Region

Partial Class UL_DirectorDetail_Add
    Inherits System.Web.UI.Page

#Region "Common Variable"
#End Region

#Region "Common Function"
    ''' <summary>
    ''' IsFromPB only picks the script key. The two keys differ, so both scripts can be registered
    ''' in one request. ASP.NET keeps only the first script registered under a given key.
    ''' </summary>
    Function FnExecuteTask(Optional IsFromPB As Boolean = False) As String
        Try

            ''evTaskName Is comming from hidden control,
            ''where usercontrol raises the action of every control with TaskName as an attribute.

            ViewState("ScrTaskName") = FnRtnColValue("evTaskName")
            ' With an empty task name, no script is registered and storage is not updated.
            If ViewState("ScrTaskName") <> "" Then
                Dim strScript As String
                ' The text returned for the task group is wrapped in a script element so the
                ' browser runs it when the page loads.
                strScript = "<SCRIPT language='javascript'>" & FnSplitTaskGrp(ViewState("ScrTaskName"), "FnExecuteTasks") & "</SCRIPT>"
                If IsFromPB = False Then
                    RegisterStartupScript("ExecuteTask", strScript)
                Else
                    RegisterStartupScript("DefaultExecuteTask", strScript)
                End If
                ' The task group is split a second time with an empty second argument, and the
                ' return value is discarded. This happens only after the client script is built.
                FnSplitTaskGrp(ViewState("ScrTaskName"), "")
                AsgnEntColintoStorage()
            End If
        Catch
            ' A bare Throw rethrows the exception with its original stack trace.
            Throw
        End Try
    End Function

    ''' <summary>
    ''' Each Table element pairs a PageCtlName with its PageCtlCaption. CusID and DirCustID share
    ''' the caption "Customer/Folio NO".
    ''' </summary>
    Function FnXMLforCaption() As String
        Try
            Return "<DETAIL>  <Table>    <PageCtlName>ADDRESS</PageCtlName>    <PageCtlCaption>Address</PageCtlCaption>  </Table>  <Table>    <PageCtlName>BrID</PageCtlName>    <PageCtlCaption>Branch ID</PageCtlCaption>  </Table>  <Table>    <PageCtlName>BusnsDt</PageCtlName>    <PageCtlCaption>Business Date</PageCtlCaption>  </Table>  <Table>    <PageCtlName>CurrentWorth</PageCtlName>    <PageCtlCaption>Current Worth</PageCtlCaption>  </Table>  <Table>    <PageCtlName>CusID</PageCtlName>    <PageCtlCaption>Customer/Folio NO</PageCtlCaption>  </Table>  <Table>    <PageCtlName>Dateofvalue</PageCtlName>    <PageCtlCaption>Date of value</PageCtlCaption>  </Table>  <Table>    <PageCtlName>DirCustID</PageCtlName>    <PageCtlCaption>Customer/Folio NO</PageCtlCaption>  </Table>  <Table>    <PageCtlName>DirectorID</PageCtlName>    <PageCtlCaption>Director ID</PageCtlCaption>  </Table>  <Table>    <PageCtlName>DirLName</PageCtlName>    <PageCtlCaption>Director Name</PageCtlCaption>  </Table>  <Table>    <PageCtlName>DirReln</PageCtlName>    <PageCtlCaption>Director Relation</PageCtlCaption>  </Table>  <Table>    <PageCtlName>Exist</PageCtlName>    <PageCtlCaption>DirectorID Exist</PageCtlCaption>  </Table>  <Table>    <PageCtlName>GrdDirDetl</PageCtlName>    <PageCtlCaption>GrdDirDetl</PageCtlCaption>  </Table>  <Table>    <PageCtlName>HdnAddr</PageCtlName>    <PageCtlCaption>HdnAddr</PageCtlCaption>  </Table>  <Table>    <PageCtlName>HdnAddrRd</PageCtlName>    <PageCtlCaption>AddrRd</PageCtlCaption>  </Table>  <Table>    <PageCtlName>HdnOprBrid</PageCtlName>    <PageCtlCaption>OprBrid</PageCtlCaption>  </Table>  <Table>    <PageCtlName>PGCaption</PageCtlName>    <PageCtlCaption>Director Detail</PageCtlCaption>  </Table></DETAIL>"
        Catch
            Throw
        End Try
    End Function

    ''' <summary>
    ''' Task names that match no Case fall through without error.
    ''' </summary>
    Private Function FnExeCuteServerTasks(ByVal TaskName As String)
        Try
            Select Case TaskName
                Case "TskDirId"

                Case "TskDiridHDN"

            End Select
        Catch
            Throw
        End Try
    End Function

    Private Function FnAsgnPrntValToOMProp()
        Try
            If IsChildPage Then
                ' PrntIDs is split on "|". Item 0 is the parent menu id. Item 1 is the parent
                ' screen id and also forms the session key of that screen's field dataset. Further
                ' items are ignored. Example: "M1|S7" sets ParentMnuId "M1" and ParentScrId "S7",
                ' and reads Session("S7DsFlds"). With a single item, ParentScrId and ParentXML are
                ' left unchanged.
                Dim PrntIds() As String = FnSplit(CStr(Session("PrntIDs")), "|")
                Dim DsFlds As DataSet
                For dsi As Int32 = 0 To PrntIds.Length - 1
                    Select Case dsi
                        Case 0
                            objOMan.ParentMnuId = PrntIds(0)
                        Case 1
                            objOMan.ParentScrId = PrntIds(1)
                            DsFlds = Session(PrntIds(1) + "DsFlds")
                            ' If the session holds no dataset under that key, DsFlds is Nothing.
                            ' GetXml then throws, and the Catch rethrows it.
                            objOMan.ParentXML = DsFlds.GetXml()
                    End Select
                Next
            End If
        Catch
            Throw
        End Try
    End Function

#End Region

End Class
