Imports System.Data
Imports System.Web
Imports System.Web.UI.WebControls
Imports WELNONOFRW
Imports WELNONO.OM_CustInfo
Partial Class UL_Claim_Reject
    Inherits System.Web.UI.Page

    Public Function FnXMLforCaption() As String
        Try
            Return "<DETAIL>" & _
                   "  <Table>" & _
                   "    <PageCtlName>RefiAc</PageCtlName>" & _
                   "    <PageCtlCaption>Account ID</PageCtlCaption>" & _
                   "  </Table>" & _
                   "  <Table>" & _
                   "    <PageCtlName>BrID</PageCtlName>" & _
                   "    <PageCtlCaption>Branch ID</PageCtlCaption>" & _
                   "  </Table>" & _
                   "  <Table>" & _
                   "    <PageCtlName>Purpose</PageCtlName>" & _
                   "    <PageCtlCaption>Purpose</PageCtlCaption>" & _
                   "  </Table>" & _
                   "  <Table>" & _
                   "    <PageCtlName>OprBrID</PageCtlName>" & _
                   "    <PageCtlCaption>OprBrID</PageCtlCaption>" & _
                   "  </Table>" & _
                   "  <Table>" & _
                   "    <PageCtlName>PGCaption</PageCtlName>" & _
                   "    <PageCtlCaption>Post Dated Cheque Details</PageCtlCaption>" & _
                   "  </Table>" & _
                   "  <Table>" & _
                   "    <PageCtlName>RefiId</PageCtlName>" & _
                   "    <PageCtlCaption>Product ID</PageCtlCaption>" & _
                   "  </Table>" & _
                   " <Table>" & _
                   "    <PageCtlName>ClaimNo</PageCtlName>" & _
                   "    <PageCtlCaption>Claim No</PageCtlCaption>" & _
                   "  </Table>" & _
                   "<Table>" & _
                   "    <PageCtlName>ClaimAmt</PageCtlName>" & _
                   "    <PageCtlCaption>Claim Amount</PageCtlCaption>" & _
                   "  </Table>" & _
                   "<Table>" & _
                   "    <PageCtlName>RevClaimAmt</PageCtlName>" & _
                   "    <PageCtlCaption>Revised Claim Amount</PageCtlCaption>" & _
                   "  </Table>" & _
                   "<Table>" & _
                   "    <PageCtlName>ContPersn</PageCtlName>" & _
                   "    <PageCtlCaption>Contact Person</PageCtlCaption>" & _
                   "  </Table>" & _
                   "<Table>" & _
                   "    <PageCtlName>RevTenr</PageCtlName>" & _
                   "    <PageCtlCaption>Revised Tenure</PageCtlCaption>" & _
                   "  </Table>" & _
                    " <Table>" & _
                   "    <PageCtlName>Email</PageCtlName>" & _
                   "    <PageCtlCaption>Email</PageCtlCaption>" & _
                   "  </Table>" & _
                    " <Table>" & _
                   "    <PageCtlName>ExROI</PageCtlName>" & _
                   "    <PageCtlCaption>Existing ROI</PageCtlCaption>" & _
                   "  </Table>" & _
                    " <Table>" & _
                   "    <PageCtlName>ExTenr</PageCtlName>" & _
                   "    <PageCtlCaption>Existing Tenure</PageCtlCaption>" & _
                   "  </Table>" & _
                   "<Table>" & _
                   "    <PageCtlName>ExEMI</PageCtlName>" & _
                   "    <PageCtlCaption>Existing EMI</PageCtlCaption>" & _
                   "  </Table>" & _
                   " </DETAIL>"
        Catch
            Throw
        End Try
    End Function
    Private Function FnExeCuteServerTasks(ByVal TaskName As String)
        Try
        Catch
            Throw
        End Try
    End Function

    Private Sub BTNClaimProcess_new_ServerClick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BTNClaimProcess_new.ServerClick
        Try
            gridclaim.Visible = True
            gridclaimdet.Visible = True
            Call FnAssignToDataset()
            Call FnRetriveFromDs()
            Dim strArr() As String
            strArr = objOMan.FnCallFrmUIEvent(objXmlMsg.FuncSetXMLString(ColnEntVar, dsFlds, StrErrMsg), "BTNClaimProcess_new", "ServerClick", blnAllowOverride)
            If strArr(0) = "-1" Then
                dsclaim = objTdll.FnXMLToDS(strArr(1), "")
                gridclaim.DataSource = dsclaim
                gridclaim.DataBind()
                Dim dsclaimdet As DataSet = dsclaim.Copy
                dsclaimdet.Tables.Remove("SAM_tClaim")
                gridclaimdet.DataSource = dsclaimdet
                gridclaimdet.DataBind()
            End If
        Catch
            gridclaim.Visible = False
            gridclaimdet.Visible = False
            Throw
        End Try
    End Sub

    Protected Sub gridclaim_PageIndexChanging(sender As Object, e As System.Web.UI.WebControls.GridViewPageEventArgs)

        gridclaim.Visible = True
        gridclaim.PageIndex = e.NewPageIndex
        Dim strArr() As String
        strArr = objOMan.FnCallFrmUIEvent(objXmlMsg.FuncSetXMLString(ColnEntVar, dsFlds, StrErrMsg), "BTNClaimProcess_new", "ServerClick", blnAllowOverride)
        If strArr(0) = "-1" Then
            dsclaim = objTdll.FnXMLToDS(strArr(1), "")
            gridclaim.DataSource = dsclaim
            gridclaim.DataBind()
        End If
    End Sub
    Public Function FnGridUpdate()
        Try
            Dim objSTRMANIP As New FRW.TTDeveloper.StrManip
            Dim dt1 As New DataTable
            Dim dst As DataSet
            Dim myrow As DataRow
            Dim dt2 As New DataTable
            Dim ds As New DataSet
            Dim ds1 As New DataSet
            Dim ds2 As New DataSet
            Dim ds3 As New DataSet
            Dim ds4 As New DataSet
            Dim ds5 As New DataSet
            Dim ds6 As New DataSet
            Dim chkdt1 As New DataTable
            Dim chkdt2 As New DataTable
            Dim chkdt3 As New DataTable
            Dim ds7 As New DataSet
            Dim ds8 As New DataSet
            Dim ds9 As New DataSet
            Dim ds10 As New DataSet
            Dim strAr(2) As String
            Dim ds11 As New DataSet
            Dim ds12 As New DataSet
            Dim dst1 As DataSet
            If btnHidden.Value <> "" Then
                dst1 = objSTRMANIP.FnXMLToDS(btnHidden.Value, "")
                ds2 = dst1

                dt2 = dst1.Tables(0)

                For i As Integer = 0 To gridclaimdet.Items.Count - 1
                    If Not dst1.Tables("Table1").Rows(i).Item("Rejected").ToString = CType(gridclaimdet.Items(i).Cells(7).FindControl("drpdwnclaim"), DropDownList).SelectedValue Then
                        dst1.Tables("Table1").Rows(i).Item("Rejected") = CType(gridclaimdet.Items(i).Cells(7).FindControl("drpdwnclaim"), DropDownList).SelectedValue
                    End If
                Next
                btnHidden.Value = dst1.GetXml
                gridclaimdet.DataSource = dst1.Tables("Table1")
                gridclaimdet.DataBind()
                dst1 = objSTRMANIP.FnXMLToDS(btnHidden.Value, "")
                ds2 = dst1

                dt2 = dst1.Tables(0)

                Dim sum As Double
                For i As Integer = 0 To gridclaimdet.Items.Count - 1
                    If dst1.Tables("Table1").Rows(i).Item("Rejected") = "Yes" Then
                        sum += Convert.ToDouble(dst1.Tables("Table1").Rows(i).Item("OSAMT"))
                    End If
                Next
                TXTClaimAmt.Text = sum
                TTNTotAmt.Text = sum
            End If
        Catch ex As Exception
            Throw
        End Try
    End Function

    ''' <summary>The grid a fetched record keeps (TBLCONTROL.gridclaimdet): its accounts with their own marks, shown
    ''' and kept in btnHidden for the next confirm, as U shows the pending one.</summary>
    Private Sub ProcShowRecGrid()
        Dim StrGrid As String = dsFlds.Tables("TBLCONTROL").Rows(0)("gridclaimdet").ToString
        If StrGrid = "" Then Exit Sub
        btnHidden.Value = StrGrid
        gridclaimdet.DataSource = objTdll.FnXMLToDS(StrGrid, "").Tables("Table1")
        gridclaimdet.DataBind()
    End Sub

    ''' <summary>Each account's list shows its own mark, so that a confirm keeps the marks the grid shows.</summary>
    Private Sub gridclaimdet_ItemDataBound(ByVal sender As Object, ByVal e As DataGridItemEventArgs) Handles gridclaimdet.ItemDataBound
        If e.Item.FindControl("drpdwnclaim") IsNot Nothing Then CType(e.Item.FindControl("drpdwnclaim"), DropDownList).SelectedValue = DataBinder.Eval(e.Item.DataItem, "Rejected")
    End Sub
End Class
