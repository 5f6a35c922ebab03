' Declares the instance state of a partial ASP.NET page class: helper and data-access objects, a
' delimiter, an empty error-message element, two flags and the names of two .aspx pages. Each
' field is built by its initializer whenever the page is instantiated, in declaration order.
Imports System
Imports System.ComponentModel
Imports System.Data
Imports System.Data.OleDb
Imports System.Web
Imports System.Web.UI
Imports System.Web.UI.WebControls
Imports System.Web.UI.HtmlControls
Imports TTTSecurity
Imports WELNONOFRW
Imports WELNONOFRW.Shared
Imports WELNONOFRW.FRW
Imports WELNONO.DAL_WELNONO
Imports WELNONO.OM_CustInfo
Imports System.Web.Services
Imports System.Web.Script
Imports System.Web.Script.Services
Imports System.Diagnostics
Imports System.Text
Imports System.Web.HttpContext
Imports System.Web.HttpServerUtility
Imports System.Web.UI.Page
Imports System.Math

Partial Public Class UL_CustomerMaster_Add
    Inherits System.Web.UI.Page

    ''' <summary>
    ''' The body is empty, but VB runs all field initializers before it.
    ''' </summary>
    Public Sub New()
    End Sub

#Region " Web Form Designer Generated Code "

    'This call is required by the Web Form Designer.
    <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()

    End Sub

#End Region

    Dim objUIFunctions As New clsUIFunctions
    ''' <summary>
    ''' This line relies on objUIFunctions being created first. Moving it above that declaration
    ''' would call FnGetDelimiter on Nothing and throw.
    ''' </summary>
    Dim StrSeperator As String = objUIFunctions.FnGetDelimiter("GetIt")
    Dim dsXML As New DataSet
    Dim StrErrMsg As String = "<ERRMSG></ERRMSG>"
    Dim blnAllowOverride As Boolean = False
    Dim objAudTrl As New FRW.TTAuditTrail.DAL_AuditTrial
    Dim objSecurity As New WELNONO.SAM.ClsSecurity
    Dim ObjWELNONO As New DAL_WELNONO.clsWELNONO
    Dim objXmlMsg As New FRW.TTXMLMessage.clsXMLMessage
    Dim ObjOmMgr As New OM_MainPage
    Dim objOMan As New OM_CustInfo.OM_CustomerMaster
    Dim objErr As New FRW.TTErrorHandler.ErrorHandler
    Dim objTdll As New FRW.TTDeveloper.StrManip
    Dim objEncoder As New FRW.TTDeveloper.Encoder
    Dim blnHasChildPage As Boolean = True
    Dim StrOpenPageName As String = "UL_CustomerMaster_View.aspx"
    Dim StrAddPageName As String = "UL_CustomerMaster_Add.aspx"


End Class
