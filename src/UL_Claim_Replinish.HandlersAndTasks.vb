Imports System.Web.UI.Page
Imports System.Web.UI
Imports System.Web.UI.WebControls


Partial Public Class UL_Claim_Replinish
    Inherits System.Web.UI.Page



    Function FnXMLforCaption() As String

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
      "  </Table> " & _
      "<Table>" & _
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
      "  </Table> " & _
      "<Table>" & _
      "    <PageCtlName>Email</PageCtlName>" & _
      "    <PageCtlCaption>Email</PageCtlCaption>" & _
      "  </Table> " & _
       "<Table>" & _
      "    <PageCtlName>ExROI</PageCtlName>" & _
      "    <PageCtlCaption>Existing ROI</PageCtlCaption>" & _
      "  </Table> " & _
       "<Table>" & _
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
    End Function

    Private Sub BTNClaimProcess_new_ServerClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles BTNClaimProcess_new.ServerClick

        Try

            Dim dsNew As DataSet
            gridclaim.Visible = True
            gridclaimDet.Visible = True
            FnAssignToDataset()
            FnRetriveFromDs()


            Dim strRes() As String

            strRes = objOMan.FnCallFrmUIEvent(objXmlMsg.FuncSetXMLString(ColnEntVar, dsFlds, StrErrMsg), "BTNClaimProcess_new", "ServerClick", blnAllowOverride)

            If strRes(0) = "-1" Then


                dsclaim = objTdll.FnXMLToDS(strRes(1), "")

                gridclaim.DataSource = dsclaim

                gridclaim.DataBind()

                dsNew = dsclaim.Copy


                ' Remove the claim header table
                dsNew.Tables.Remove("SAM_tClaim")
                gridclaimDet.DataSource = dsNew
                gridclaimDet.DataBind()


            End If
        Catch
            Throw
        End Try
    End Sub

    Protected Sub gridclaim_PageIndexChanging(ByVal sender As Object, ByVal e As System.Web.UI.WebControls.GridViewPageEventArgs)

        gridclaim.Visible = True
        gridclaim.PageIndex = e.NewPageIndex
        Dim strRes As String()
        Dim dsnew As DataSet
        strRes = objOMan.FnCallFrmUIEvent(objXmlMsg.FuncSetXMLString(ColnEntVar, dsFlds, StrErrMsg), "BTNClaimProcess_new", "ServerClick", blnAllowOverride)
        If strRes(0) = "-1" Then
            dsclaim = objTdll.FnXMLToDS(strRes(1), "")
            gridclaim.DataSource = dsclaim
            gridclaim.DataBind()
        End If

    End Sub

Function FnGridUpdate()
    Dim totalAmt As Double
    Try
        Dim objXml As New WELNONOFRW.FRW.TTDeveloper.StrManip
        Dim dsclaim As New DataSet
        Dim dtClaim As New DataTable
        Dim dsfinal As New DataSet
        Dim dtFinal As New DataTable
        Dim dsFinal1 As New DataSet
        Dim dsFinal2 As New DataSet
        Dim dsFinal3 As New DataSet
        Dim dsFinal4 As New DataSet
        Dim dsFinal5 As New DataSet
        Dim dsFinal6 As New DataSet
        Dim dtFinal6 As New DataTable
        Dim dtFinal7 As New DataTable
        Dim dtFinal9 As New DataTable
        Dim dsFinal8 As New DataSet
        Dim dsFinal10 As New DataSet
        Dim dsFinal11 As New DataSet
        Dim dsfinal12 As New DataSet
        Dim strClaimRow(2) As String


        '*************Start for Gridview Row update*************
        Dim dsMain As DataSet
        Dim dsFinal13 As New DataSet


        If Not btnHidden.Value = "" Then
            dsMain = objXml.FnXMLToDS(btnHidden.Value, "")
            dsfinal = dsMain
            dtFinal = dsMain.Tables("Table1")
            Dim x As Integer
            Dim y As Integer
            For x = 0 To (gridclaimDet.Items.Count - 1)
                If dsMain.Tables("Table1").Rows(x)("Claimed").ToString <> CType(gridclaimDet.Items(x).Cells(7).FindControl("drpdwnclaim"), DropDownList).SelectedValue Then
                    dsMain.Tables("Table1").Rows(x)("Claimed") = CType(gridclaimDet.Items(x).Cells(7).FindControl("drpdwnclaim"), DropDownList).SelectedValue
                End If
            Next
            btnHidden.Value = dsMain.GetXml
            gridclaimDet.DataSource = dsMain.Tables("Table1")
            gridclaimDet.DataBind()

            dsMain = objXml.FnXMLToDS(btnHidden.Value, "")
            dsfinal = dsMain
            dtFinal = dsMain.Tables("Table1")
            For x = 0 To (gridclaimDet.Items.Count - 1)
                If dsMain.Tables("Table1").Rows(x)("Claimed") = "Yes" Then
                    totalAmt += Convert.ToDouble(dsMain.Tables("Table1").Rows(x)("Totos"))
                End If
            Next
            TXTClaimAmt.Text = CStr(totalAmt)
            TTNTotAmt.Text = CStr(totalAmt)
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
        gridclaimDet.DataSource = objTdll.FnXMLToDS(StrGrid, "").Tables("Table1")
        gridclaimDet.DataBind()
    End Sub

    ''' <summary>Each account's list shows its own mark, so that a confirm keeps the marks the grid shows.</summary>
    Private Sub gridclaimDet_ItemDataBound(ByVal sender As Object, ByVal e As DataGridItemEventArgs) Handles gridclaimDet.ItemDataBound
        If e.Item.FindControl("drpdwnclaim") IsNot Nothing Then CType(e.Item.FindControl("drpdwnclaim"), DropDownList).SelectedValue = DataBinder.Eval(e.Item.DataItem, "Claimed")
    End Sub
End Class
