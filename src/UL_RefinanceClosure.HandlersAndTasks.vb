Imports System.Data
Imports System.Data.SqlClient
Imports System.Web.Services
Imports System.Web.HttpContext
Imports System.Web
Imports System.Web.UI.WebControls
Imports System.Web.UI
Imports Microsoft.VisualBasic

Partial Public Class UL_RefinanceClosure
    Inherits System.Web.UI.Page

    Function FnXMLforCaption() As String
        Try
            Return "<DETAIL>  <Table>    <PageCtlName>RefiAc</PageCtlName>    <PageCtlCaption>Account ID</PageCtlCaption>  </Table>  <Table>    <PageCtlName>BrID</PageCtlName>    <PageCtlCaption>Branch ID</PageCtlCaption>  </Table>  <Table>    <PageCtlName>Purpose</PageCtlName>    <PageCtlCaption>Purpose</PageCtlCaption>  </Table>  <Table>    <PageCtlName>OprBrID</PageCtlName>    <PageCtlCaption>OprBrID</PageCtlCaption>  </Table>  <Table>    <PageCtlName>PGCaption</PageCtlName>    <PageCtlCaption>Post Dated Cheque Details</PageCtlCaption>  </Table>  <Table>    <PageCtlName>RefiId</PageCtlName>    <PageCtlCaption>Product ID</PageCtlCaption>  </Table> <Table>    <PageCtlName>ClaimNo</PageCtlName>    <PageCtlCaption>Claim No</PageCtlCaption>  </Table><Table>    <PageCtlName>ClaimAmt</PageCtlName>    <PageCtlCaption>Claim Amount</PageCtlCaption>  </Table><Table>    <PageCtlName>RevClaimAmt</PageCtlName>    <PageCtlCaption>Revised Claim Amount</PageCtlCaption>  </Table><Table>    <PageCtlName>ContPersn</PageCtlName>    <PageCtlCaption>Contact Person</PageCtlCaption>  </Table><Table>    <PageCtlName>RevTenr</PageCtlName>    <PageCtlCaption>Revised Tenure</PageCtlCaption>  </Table> <Table>    <PageCtlName>Email</PageCtlName>    <PageCtlCaption>Email</PageCtlCaption>  </Table> <Table>    <PageCtlName>ExROI</PageCtlName>    <PageCtlCaption>Existing ROI</PageCtlCaption>  </Table> <Table>    <PageCtlName>ExTenr</PageCtlName>    <PageCtlCaption>Existing Tenure</PageCtlCaption>  </Table><Table>    <PageCtlName>ExEMI</PageCtlName>    <PageCtlCaption>Existing EMI</PageCtlCaption>  </Table> </DETAIL>"
        Catch
            Throw
        End Try
    End Function

    Private Function FnExeCuteServerTasks(ByVal TaskName As String)

    End Function
    Private Sub BTNClaimProcess_new_ServerClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles BTNClaimProcess_new.ServerClick
        Dim strRetMessage() As String
        Dim dsClaimTemp As DataSet

        Try
            gridclaim.Visible = True
            gridclaimDet.Visible = True
            FnAssignToDataset()
            FnRetriveFromDs()
            strRetMessage = objOMan.FnCallFrmUIEvent(objXmlMsg.FuncSetXMLString(ColnEntVar, dsFlds, StrErrMsg), "BTNClaimProcess_new", "ServerClick", Me.blnAllowOverride)
            If strRetMessage(0) = "-1" Then
                dsclaim = objTdll.FnXMLToDS(strRetMessage(1), "")

                dsClaimTemp = dsclaim.Copy
                gridclaimDet.DataSource = dsClaimTemp
                gridclaimDet.DataBind()

            End If
        Catch
            Throw
        End Try
    End Sub
    Protected Sub gridclaim_PageIndexChanging(ByVal sender As Object, ByVal e As GridViewPageEventArgs)
        Dim strRetMessage() As String

        gridclaim.Visible = True
        gridclaim.PageIndex = e.NewPageIndex

        strRetMessage = objOMan.FnCallFrmUIEvent(objXmlMsg.FuncSetXMLString(ColnEntVar, dsFlds, StrErrMsg), "BTNClaimProcess_new", "ServerClick", Me.blnAllowOverride)
        If strRetMessage(0) = "-1" Then
            dsclaim = objTdll.FnXMLToDS(strRetMessage(1), "")
            gridclaim.DataSource = dsclaim
            gridclaim.DataBind()
        End If
    End Sub
    Function FnGridUpdate()
        Try
            Dim objStrManip As New WELNONOFRW.FRW.TTDeveloper.StrManip
            Dim dtAcctDetls As New DataTable, dtCurDate As New DataTable, dtTemp As New DataTable
            Dim dsCurDate As New DataSet, dsNewAcDtls As New DataSet, dsAcc As New DataSet
            Dim drpDwnLitcl As DropDownList, dsAccValn As New DataSet, rngValnType As RangeValidator
            Dim dsGridVal As DataSet, dsValnType As DataSet, dtValCom As DataRow
            Dim BtnClicky As Boolean, ValnType As String, dtValn As DataTable
            Dim dtValnType As DataTable, RowCounter As Integer
            Dim dsAcctName1 As New DataSet
            Dim dtCustDet As New DataTable, dsPoolLoan As New DataSet
            Dim dsSPPoolLoan As New DataSet, dsSPgridPool As New DataSet
            Dim drNewRow As DataRow, dsGridpool As New DataSet, dsGridPoolLoan As New DataSet
            Dim dtClaim As New DataSet, ClaimAmt As Double
            Dim i As Integer, dtGrid As New DataTable, dtClaimAmt As New DataTable

            Dim Claim(2) As String

            If Not btnHidden.Value = "" Then
                Dim dsNewg As DataSet
                dsNewg = objStrManip.FnXMLToDS(btnHidden.Value, "")
                dsNewAcDtls = dsNewg
                dtAcctDetls = dsNewg.Tables.Item(0)
                For i = 0 To gridclaimDet.Items.Count - 1
                    If Not dsNewg.Tables.Item("Table1").Rows(i).Item("Claimed").ToString = CType(gridclaimDet.Items(i).Cells(7).FindControl("drpdwnclaim"), DropDownList).SelectedValue Then
                        dsNewg.Tables.Item("Table1").Rows(i).Item("Claimed") = CType(gridclaimDet.Items(i).Cells(7).FindControl("drpdwnclaim"), DropDownList).SelectedValue

                    End If
                Next
                btnHidden.Value = dsNewg.GetXml
                gridclaimDet.DataSource = dsNewg.Tables.Item("Table1")
                gridclaimDet.DataBind()

                Dim dsNewAccg As DataSet
                dsNewAccg = objStrManip.FnXMLToDS(btnHidden.Value, "")
                dsNewAcDtls = dsNewAccg
                dtAcctDetls = dsNewAccg.Tables.Item(0)
                For i = 0 To gridclaimDet.Items.Count - 1
                    If dsNewAccg.Tables.Item("Table1").Rows(i).Item("Claimed") = "Yes" Then
                        ClaimAmt = ClaimAmt + Convert.ToDouble(dsNewAccg.Tables.Item("Table1").Rows(i).Item("Totos"))
                    End If
                Next
                TXTClaimAmt.Text = ClaimAmt
                TTNTotAmt.Text = ClaimAmt
            End If
        Catch ex As Exception
            Throw
        End Try
    End Function

    ''' <summary>Each account's list shows its own mark, so that a confirm keeps the marks the grid shows.</summary>
    Private Sub gridclaimDet_ItemDataBound(ByVal sender As Object, ByVal e As DataGridItemEventArgs) Handles gridclaimDet.ItemDataBound
        If e.Item.FindControl("drpdwnclaim") IsNot Nothing Then CType(e.Item.FindControl("drpdwnclaim"), DropDownList).SelectedValue = DataBinder.Eval(e.Item.DataItem, "Claimed")
    End Sub
End Class
