Imports System.Data.OleDb
Imports System
Imports System.DateTime
Imports System.Web.UI.WebControls
Imports WELNONOFRW.FRW
Imports WELNONOFRW.FRW.TTDeveloper
Partial Public Class UL_Claim_Excess
    Inherits System.Web.UI.Page

    Dim dsFlds As DataSet

    Dim ColnEntVar As Collection()

    Dim dsclaim As DataSet

    Protected WithEvents gridclaim As Global.System.Web.UI.WebControls.GridView
    Protected WithEvents gridclaimDet As Global.System.Web.UI.WebControls.DataGrid
    Protected WithEvents BTNClaimProcess_new As Global.System.Web.UI.HtmlControls.HtmlInputButton

    Public Function FnXMLforCaption() As String
        Try
         FnXMLforCaption = "<DETAIL>" & _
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


   
    Private Sub BTNClaimProcess_new_ServerClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles BTNClaimProcess_new.ServerClick
        Try


            gridclaim.Visible = True
            gridclaimDet.Visible = True

            FnAssignToDataset()
            FnRetriveFromDs()

            Dim err() As String = objOMan.FnCallFrmUIEvent(objXmlMsg.FuncSetXMLString(ColnEntVar, dsFlds, StrErrMsg), "BTNClaimProcess_new", "ServerClick", blnAllowOverride)

            If err(0) = "-1" Then
                dsclaim = objTdll.FnXMLToDS(err(1))
                Dim ds As DataSet
                ds = dsclaim.Copy
                gridclaimDet.DataSource = ds
                gridclaimDet.DataBind()
            End If
        Catch
            Throw
        End Try
    End Sub

    Protected Sub gridclaim_PageIndexChanging(ByVal sender As Object, ByVal e As System.Web.UI.WebControls.GridViewPageEventArgs)


        gridclaim.Visible = True

        gridclaim.PageIndex = e.NewPageIndex
        Dim err() As String = objOMan.FnCallFrmUIEvent(objXmlMsg.FuncSetXMLString(ColnEntVar, dsFlds, StrErrMsg), "BTNClaimProcess_new", "ServerClick", blnAllowOverride)

        If err(0) = "-1" Then
            dsclaim = objTdll.FnXMLToDS(err(1))
            gridclaim.DataSource = dsclaim
            gridclaim.DataBind()
        End If

    End Sub
    Public Function FnGridUpdate()
        Try
            Dim ds1 As New DataSet
            Dim dssum As DataSet
            Dim DsGridInfo As DataSet
            Dim DsTempGridInfo2 As DataSet
            Dim DsTempGridInfo As DataSet
            Dim DsGridSave As DataSet
            Dim DsHstySave As DataSet

            Dim dtTempGridInfo As New DataTable
            Dim dtTempGridInfo2 As New DataTable
            Dim DsNew As New DataSet

            Dim dr As DataRow
            Dim DRTempGridInfo As DataRow
            Dim DTCredChkGridInfo As DataTable
            Dim dscredchk As DataSet

            Dim objstrmanip As TTDeveloper.StrManip
            Dim i, intcount, j As Integer
            Dim GridSel As Integer
            Dim strRefiId As String
            Dim strGridValues As String()
            Dim arrGridUpdateValue() As String
            Dim columnName As String
            Dim strRcptNo As String
            Dim strRcptNm As String

            Dim strappid_cd As String
            Dim strCustCd As String
            Dim strapptype As String
            Dim strRowValues As String

            Dim ds As DataSet
            Dim dssave As DataSet
            Dim dsclaim As DataSet
       
            Dim dblTpye As Double

            Dim TotalCount As Double = 0
            Dim flag = 0
            Dim strclaim As String
            Dim strclnam1, strdob As String
            Dim err As String()
            Dim strmob, fam_item, case_no, item_id, nov_date, pt_stage As String
            Dim cust_type, tran_type As String
            objstrmanip = New TTDeveloper.StrManip
            dtTempGridInfo = New DataTable
            dtTempGridInfo2 = New DataTable
            DsTempGridInfo = New DataSet
            dssave = New DataSet
            DTCredChkGridInfo = New DataTable
            dsclaim = New DataSet
            DsGridInfo = New DataSet
            dssum = New DataSet
            DsGridSave = New DataSet
            DsHstySave = New DataSet
            strGridValues = New String(2) {}
            ds = New DataSet()
            dscredchk = New DataSet()

            If Not btnHidden.Value = "" Then

                DsTempGridInfo2 = objstrmanip.FnXMLToDS(btnHidden.Value)
                DsTempGridInfo = DsTempGridInfo2
                dtTempGridInfo = DsTempGridInfo2.Tables(0)
                For i = 0 To (gridclaimDet.Items.Count - 1) Step 1

                    If DsTempGridInfo2.Tables("Table1").Rows(i)("Claimed").ToString() <> CType(gridclaimDet.Items(i).Cells(7).FindControl("drpdwnclaim"), DropDownList).SelectedValue Then
                        DsTempGridInfo2.Tables("Table1").Rows(i)("Claimed") = CType(gridclaimDet.Items(i).Cells(7).FindControl("drpdwnclaim"), DropDownList).SelectedValue


                    End If
                Next
                btnHidden.Value = DsTempGridInfo2.GetXml
                gridclaimDet.DataSource = DsTempGridInfo2.Tables("Table1")
                gridclaimDet.DataBind()

                DsTempGridInfo2 = objstrmanip.FnXMLToDS(btnHidden.Value)
                DsTempGridInfo = DsTempGridInfo2
                dtTempGridInfo = DsTempGridInfo2.Tables(0)

                For i = 0 To (gridclaimDet.Items.Count - 1) Step 1

                    If DsTempGridInfo2.Tables("Table1").Rows(i)("Claimed") = "Yes" Then

                        TotalCount = TotalCount + Convert.ToDouble(DsTempGridInfo2.Tables("Table1").Rows(i)("Totos"))


                    End If
                Next

                TXTClaimAmt.Text = TotalCount
                TTNTotAmt.Text = TotalCount

            End If
        Catch
            Throw
        End Try
    End Function

    ''' <summary>The grid a fetched record keeps (TBLCONTROL.datagrid_claim): its accounts with their own marks, shown
    ''' and kept in btnHidden for the next confirm, as U shows the pending one.</summary>
    Private Sub ProcShowRecGrid()
        Dim StrGrid As String = dsFlds.Tables("TBLCONTROL").Rows(0)("datagrid_claim").ToString
        If StrGrid = "" Then Exit Sub
        btnHidden.Value = StrGrid
        gridclaimDet.DataSource = objTdll.FnXMLToDS(StrGrid, "").Tables("Table1")
        gridclaimDet.DataBind()
    End Sub

    ''' <summary>Each account's list shows its own mark, so that a confirm keeps the marks the grid shows.</summary>
    Private Sub gridclaimDet_ItemDataBound(ByVal sender As Object, ByVal e As DataGridItemEventArgs) Handles gridclaimDet.ItemDataBound
        If e.Item.FindControl("drpdwnclaim") IsNot Nothing Then CType(e.Item.FindControl("drpdwnclaim"), DropDownList).SelectedValue = DataBinder.Eval(e.Item.DataItem, "Claimed")
    End Sub
End Class
