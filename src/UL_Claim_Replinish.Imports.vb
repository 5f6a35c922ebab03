Imports System.Data.SqlClient
Imports Microsoft.VisualBasic
Imports System.Convert
Imports System.Web
Imports System.Web.UI
Imports System.Web.UI.WebControls
Imports System.Web.UI.HtmlControls
Imports System.Web.Services
Imports System.Web.Services.WebService
Imports TTDataAccess.DB
Imports WELNONOFRW
Imports TTExceptionHandler
Imports System.Web.Script.Serialization
Imports System.Data.OleDb
Imports OM_CustInfo

Partial Public Class UL_Claim_Replinish
    Inherits System.Web.UI.Page

#Region "Designer Variables"























#End Region
End Class
