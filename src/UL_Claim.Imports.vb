Imports System
Imports System.Web
Imports System.Web.UI
Imports System.Web.UI.WebControls
Imports System.Web.UI.HtmlControls
Imports TTDataAccess
Imports System.Web.Services.Protocols
Imports Microsoft.VisualBasic
Imports System.Web.Script.Serialization
Imports System.Data.OleDb
Imports DAL_CustInfo
Imports OM_CustInfo
Imports OM_CustInfo.UL_Claim_PROPCOL


Partial Public Class UL_Claim
    Inherits System.Web.UI.Page

#Region " Codes Inserted by verion control on Sat May 05 07:00:00 IST 2007 Version 7.3 "

#End Region

End Class
