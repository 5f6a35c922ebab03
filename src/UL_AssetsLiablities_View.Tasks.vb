' Supplies caption text for the page's controls as a fixed XML string, and copies parent-screen
' identifiers from session state onto objOMan when the page runs as a child page. The parent
' values arrive as one '|'-delimited string in Session("PrntIDs"). The second piece of that string
' also names a DataSet held in session, and that DataSet's XML is passed on as well. Each method
' catches only to rethrow, so failures reach the caller unchanged.
Imports System.Data
Imports TTTranDAL
Imports System.Data.SqlClient
Imports System.Security.Principal
Imports System.Web.Security
Imports System.Web
Imports TTDateWeb.DateWeb
Imports System.Web.UI
Imports System.Web.UI.WebControls
Imports System.Web.UI.HtmlControls
Imports DALDBAccess.DBManager.Connection
Imports DALDBAccess.DBManager.DBDataDeclare
Imports ProcBase
Imports DALDBAccess
Imports WELNONO.Utility
Partial Public Class UL_AssetsLiablities_View
    Inherits System.Web.UI.Page
#Region "Function-FnXMLforCaption"

    Public Function FnXMLforCaption() As String


        Try
            ' Each Table element pairs a PageCtlName with the caption shown for it, so a caption
            ' changes only by editing this literal.
            Return "<DETAIL>  <Table>    <PageCtlName>AcquiredOn</PageCtlName>    <PageCtlCaption>Acquired On</PageCtlCaption>  </Table>  <Table>    <PageCtlName>AssetID</PageCtlName>    <PageCtlCaption>Reference No</PageCtlCaption>  </Table>  <Table>    <PageCtlName>AssetManfact</PageCtlName>    <PageCtlCaption>Manfacturer</PageCtlCaption>  </Table>  <Table>    <PageCtlName>AssetModel</PageCtlName>    <PageCtlCaption>Model</PageCtlCaption>  </Table>  <Table>    <PageCtlName>AssetSubType</PageCtlName>    <PageCtlCaption>SubType</PageCtlCaption>  </Table>  <Table>    <PageCtlName>AssetType</PageCtlName>    <PageCtlCaption>Type</PageCtlCaption>  </Table>  <Table>    <PageCtlName>AssetVal</PageCtlName>    <PageCtlCaption>Total Value</PageCtlCaption>  </Table>  <Table>    <PageCtlName>AsstLiab</PageCtlName>    <PageCtlCaption>AsstLiab</PageCtlCaption>  </Table>  <Table>    <PageCtlName>BrID</PageCtlName>    <PageCtlCaption>Branch ID</PageCtlCaption>  </Table>  <Table>    <PageCtlName>BusnsDt</PageCtlName>    <PageCtlCaption>BusnsDt</PageCtlCaption>  </Table>  <Table>    <PageCtlName>CusID</PageCtlName>    <PageCtlCaption>Customer/Folio NO</PageCtlCaption>  </Table>  <Table>    <PageCtlName>NoofItems</PageCtlName>    <PageCtlCaption>Number of Items</PageCtlCaption>  </Table>  <Table>    <PageCtlName>OprBrID</PageCtlName>    <PageCtlCaption>OprBrID</PageCtlCaption>  </Table>  <Table>    <PageCtlName>PGCaption</PageCtlName>    <PageCtlCaption>Assets and Liabilities</PageCtlCaption>  </Table>  <Table>    <PageCtlName>PresentVal</PageCtlName>    <PageCtlCaption>Present Value</PageCtlCaption>  </Table>  <Table>    <PageCtlName>Remarks</PageCtlName>    <PageCtlCaption>Remarks</PageCtlCaption>  </Table>  <Table>    <PageCtlName>TypeHdn</PageCtlName>    <PageCtlCaption>TypeHdn</PageCtlCaption>  </Table>  <Table>    <PageCtlName>Types</PageCtlName>    <PageCtlCaption>Assets and Liabilities</PageCtlCaption>  </Table>  <Table>    <PageCtlName>ValidFrom</PageCtlName>    <PageCtlCaption>Valid From</PageCtlCaption>  </Table>  <Table>    <PageCtlName>ValidTo</PageCtlName>    <PageCtlCaption>Valid To</PageCtlCaption>  </Table>  <Table>    <PageCtlName>valuedDt</PageCtlName>    <PageCtlCaption>Valued Date</PageCtlCaption>  </Table></DETAIL>"
        Catch
            Throw
        End Try
    End Function

#End Region


#Region "Methods-Web Form Designer Generated Code"

#Region "Function - Fn Execute Server Tasks"

    ''' <summary>
    ''' The Try block is empty, so any TaskName does nothing and the function returns Nothing.
    ''' </summary>
    Private Function FnExeCuteServerTasks(ByVal TaskName As String)
        Try

        Catch
            Throw
        End Try
    End Function

#End Region

#End Region


#Region "function - Fn Asgn Prnt Val To Page Ctl"


#End Region

#Region " Function - Fn Asgn Prnt Val To OM Prop"

    Private Function FnAsgnPrntValToOMProp()
        Try

            ' Parent values are copied only for child pages; otherwise objOMan is left untouched.
            If IsChildPage = True Then

                Dim PrntIDs() As String
                PrntIDs = FnSplit(Session("PrntIDs"), "|")
                Dim Co As Integer
                Dim Ctr As Integer
                ' Co is the last index of the split pieces, so the loop visits each piece once.
                Co = PrntIDs.Length - 1
                ' For example, if Session("PrntIDs") holds "M1|S1|X", ParentMnuId becomes "M1" and
                ' ParentScrId becomes "S1". ParentXML then comes from Session("S1DsFlds"), and "X"
                ' is ignored.
                For Ctr = 0 To Co
                    ' Only positions 0 and 1 are mapped. With a single piece, ParentScrId and
                    ' ParentXML keep their previous values.
                    Select Case Ctr
                        Case 0
                            objOMan.ParentMnuId = PrntIDs(0)
                        Case 1
                            objOMan.ParentScrId = PrntIDs(1)
                            Dim ds As DataSet
                            ' The DataSet is looked up by the parent screen id plus "DsFlds". If
                            ' nothing is stored under that key, ds is Nothing, the GetXml call
                            ' throws, and the Catch rethrows it.
                            ds = Session(PrntIDs(1) & "DsFlds")
                            objOMan.ParentXML = ds.GetXml
                    End Select
                Next Ctr

            End If
        Catch
            Throw
        End Try

    End Function

#End Region


End Class
