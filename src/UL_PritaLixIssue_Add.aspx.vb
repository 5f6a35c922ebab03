' Declares the server controls and per-request state of an ASP.NET page. It has no handlers or
' methods with logic, so all behaviour here comes from field initializers, which run in
' declaration order each time the page object is built for a request.
#Region "Imports"
Imports System.Xml
Imports System.Data
Imports System.Data.SqlClient

Imports Application_Defaults_ApplicationDefaults
Imports Microsoft.VisualBasic
Imports System.Web
Imports System.Security.Cryptography
#End Region
Partial Class UL_PritaLixIssue_Add
    Inherits System.Web.UI.Page

#Region "Events"
#Region " Web Form Designer Generated Code "
    ''' <summary>
    ''' WithEvents lets handlers in this class attach to these controls through Handles clauses.
    ''' </summary>
    Protected WithEvents btnChildMnu As Global.System.Web.UI.HtmlControls.HtmlInputButton
    Protected WithEvents BtnHome As Global.System.Web.UI.HtmlControls.HtmlInputButton
    Protected WithEvents BtnLogout As Global.System.Web.UI.HtmlControls.HtmlInputButton
    Protected WithEvents BtnExit As Global.System.Web.UI.HtmlControls.HtmlInputButton
    Protected WithEvents BtnHelp As Global.System.Web.UI.HtmlControls.HtmlInputButton
    Protected WithEvents Xml1 As Global.System.Web.UI.WebControls.Xml
    Protected WithEvents Xml2 As Global.System.Web.UI.WebControls.Xml
    Protected WithEvents msgvalue As Global.System.Web.UI.WebControls.Label
    Protected WithEvents btnGHUHidden As Global.System.Web.UI.HtmlControls.HtmlInputButton
    Protected WithEvents HDNCommon As Global.System.Web.UI.HtmlControls.HtmlInputHidden
    Protected WithEvents btnHdnErrMsg As Global.System.Web.UI.HtmlControls.HtmlInputButton
    Protected WithEvents btnToolHidden As Global.System.Web.UI.HtmlControls.HtmlInputButton

    <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()

    End Sub


    'NOTE: The following placeholder declaration is required by the Web Form Designer.
    'Do not delete or move it.
    Private designerPlaceholderDeclaration As System.Object

    ''' <summary>
    ''' Field initializers below run before this empty constructor body.
    ''' </summary>
    Public Sub New()
    End Sub

#End Region

#Region "Variable Declarations"
    Dim objUIFunctions As New clsUIFunctions
    ''' <summary>
    ''' Needs objUIFunctions, which is declared above it; moved earlier, the call would hit Nothing
    ''' and throw a NullReferenceException.
    ''' </summary>
    Private StrSeperator As String = objUIFunctions.FnGetDelimiter("GetIt")
    Private dsXML As New DataSet
    ''' <summary>
    ''' Starts as an empty ERRMSG element.
    ''' </summary>
    Private StrErrMsg As String = "<ERRMSG></ERRMSG>"
    Private blnAllowOverride As Boolean = False

    Private objAudTrl As New WELNONOFRW.FRW.TTAuditTrail.DAL_AuditTrial
    Private objSecurity As New SAM.ClsSecurity
    Private ObjWELNONO As New DAL_WELNONO.clsWELNONO
    Private objXmlMsg As New WELNONOFRW.FRW.TTXMLMessage.clsXMLMessage
    Private ObjOmMgr As New OM_MainPage
    ''' <summary>
    ''' The array stays Nothing until some code assigns it.
    ''' </summary>
    Private ColnEntVar() As Collection
    Private StrScrType As String
    Private objOMan As New OM_CustInfo.OM_PritaLix
    Private ActionTag As String
    Private objErr As New WELNONOFRW.FRW.TTErrorHandler.ErrorHandler
    Private objTdll As New WELNONOFRW.FRW.TTDeveloper.StrManip

    Private blnHasChildPage As Boolean = False
    ''' <summary>
    ''' The open page and the add page both name this same page.
    ''' </summary>
    Private StrOpenPageName As String = "UL_PritaLixIssue_Add.aspx"
    Private StrAddPageName As String = "UL_PritaLixIssue_Add.aspx"

#End Region

#End Region

End Class
