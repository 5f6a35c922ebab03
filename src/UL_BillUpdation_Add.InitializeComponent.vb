Imports CustInfo.DAL_CustInfo
Imports CustInfo.OM_CustInfo

Imports System.Xml
Imports System.Data.SqlClient
Imports CustInfo.OM_CustInfo.ReferenceObject
Imports CustInfo.OM_CustInfo.ULCustRefreshObject
Imports CustInfo.OM_CustInfo.UL_BillUpdation
Partial Public Class UL_BillUpdation_Add
    Inherits System.Web.UI.Page

    <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()

    End Sub

End Class
