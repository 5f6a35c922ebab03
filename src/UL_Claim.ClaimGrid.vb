Imports System.Data
Imports Microsoft.VisualBasic
Imports System
Imports System.Web
Imports System.Configuration
Imports System.Web.HttpUtility
Imports System.Web.UI
Imports System.Web.UI.WebControls
Imports System.Web.UI.HtmlControls
Imports System.Web.Configuration
Imports System.Data.OleDb
Imports System.Runtime.Serialization.Formatters.Binary
Imports System.Security.Permissions

Imports System.Web.Mail
Imports System.Web.Security.FormsAuthentication

Imports System.Runtime.InteropServices.Marshal
Imports System.Web.UI.Page

Imports ION
Imports WELNONOFRW.FRW
Imports WELNONOFRW.FRW.TTDeveloper

Partial Public Class UL_Claim
    Inherits System.Web.UI.Page

#Region "Page Events"

#End Region


#Region "Other Methods"

    Function FnGridUpdate()

        Try

            Dim dtt_Grid_UP As New DataTable
            Dim DT_NEW As New DataTable
            Dim ds_DropDoneState As DataSet = New DataSet
            Dim ds_DropdownReviewedTable As DataSet = New DataSet
            Dim dspaid As DataSet = New DataSet
            Dim dsun As DataSet = New DataSet
            Dim dtCustomer As DataSet = New DataSet
            Dim dtgrid As DataSet
            Dim dtHeader As DataSet = New DataSet
            Dim DT_LOAN As DataTable = New DataTable
            Dim dt_New_Table As DataTable = New DataTable
            Dim dt_gr_Table As DataTable = New DataTable
            Dim dtgrid_loan As DataSet = New DataSet
            Dim DT_GRID_DS As DataSet = New DataSet
            Dim dt_Grid_Ad As DataSet = New DataSet
            Dim dt_sch As DataSet = New DataSet
            Dim arrDoneState(2) As String
            Dim dscrossRef As New DataSet
            Dim dtCustomer_new As DataSet = New DataSet
            Dim ds_customerSS As DataSet = New DataSet

            Dim NavigationFlag As String
            Dim iCounter As Integer
            Dim iLoop As Integer
            Dim MyLoop As Integer
            Dim totaloutstanding As Double
            Dim checkhidden As String
            Dim myCustomerNo As String
            Dim LastRowIndex As String
            Dim myHandler As String
            Dim Handle As String
            Dim Baf_Id As String
            Dim Status As String
            Dim iTotalRows As Integer

            #Region "Work with contents(Set and Get) of Hiddenfield"
            If Not btnHidden.Value = "" Then
                dtgrid = objStrManip.FnXMLToDS(btnHidden.Value, "")
                dtHeader = dtgrid
                dtt_Grid_UP = dtgrid.Tables(0)
                '//Setting values in grid according to stored  values in the hidden field

                For MyLoop = 0 To datagrid_claim.Items.Count - 1


                    If Not dtgrid.Tables("GRID_DETAIL").Rows(MyLoop).Item("Claimed").ToString = CType(datagrid_claim.Items(MyLoop).Cells(12).FindControl("drpdwnclaim"), DropDownList).SelectedValue Then

                        dtgrid.Tables("GRID_DETAIL").Rows(MyLoop).Item("Claimed") = CType(datagrid_claim.Items(MyLoop).Cells(12).FindControl("drpdwnclaim"), DropDownList).SelectedValue

                    End If
                Next

                btnHidden.Value = dtgrid.GetXml
                datagrid_claim.DataSource = dtgrid
                datagrid_claim.DataBind()
                dtgrid = objStrManip.FnXMLToDS(btnHidden.Value, "")
                dtHeader = dtgrid
                dtt_Grid_UP = dtgrid.Tables(0)
                For iLoop = 0 To datagrid_claim.Items.Count - 1
                    If dtgrid.Tables("GRID_DETAIL").Rows(iLoop).Item("Claimed") = "Yes" Then
                        totaloutstanding = totaloutstanding + Convert.ToDouble(dtgrid.Tables("GRID_DETAIL").Rows(iLoop).Item("OSAMT"))
                    End If
                Next iLoop
                'Calculating the total outstnding based on claimed Yes/No

                totamt.Text = totaloutstanding
            End If

            #End Region

        Catch ex As Exception
            Throw
        End Try

    End Function

#End Region

    ''' <summary>The grid a fetched record keeps (TBLCONTROL.datagrid_claim): its accounts with their own marks, shown
    ''' and kept in btnHidden for the next confirm, as U shows the pending one.</summary>
    Private Sub ProcShowRecGrid()
        Dim StrGrid As String = dsFlds.Tables("TBLCONTROL").Rows(0)("datagrid_claim").ToString
        If StrGrid = "" Then Exit Sub
        btnHidden.Value = StrGrid
        datagrid_claim.DataSource = objTdll.FnXMLToDS(StrGrid, "")
        datagrid_claim.DataBind()
    End Sub

    ''' <summary>Each account's list shows its own mark, so that a confirm keeps the marks the grid shows.</summary>
    Private Sub datagrid_claim_ItemDataBound(ByVal sender As Object, ByVal e As DataGridItemEventArgs) Handles datagrid_claim.ItemDataBound
        If e.Item.FindControl("drpdwnclaim") IsNot Nothing Then CType(e.Item.FindControl("drpdwnclaim"), DropDownList).SelectedValue = DataBinder.Eval(e.Item.DataItem, "Claimed")
    End Sub
End Class
