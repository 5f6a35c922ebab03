Imports System.Web.UI
Imports System.Web
Imports System.Web.UI.WebControls
Imports System.Data.SqlClient
Imports System.XML
Imports System.Xml.XPath
Imports System.Web.UI.HtmlControls

Partial Class UL_PerBenefit_Add

    Inherits System.Web.UI.Page

#Region " Controls Declarations "

#End Region

End Class
