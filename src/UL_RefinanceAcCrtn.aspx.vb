' Declares the server-side controls and per-request state of a web page for creating a refinance
' account. The page has date pickers, interest and repayment dropdowns, text fields, grids,
' eligibility and account-detail buttons, and panels. It also creates helper objects from
' framework libraries for error handling, string handling, auditing, security, data access and XML
' messages. No page logic appears here. Behaviour comes from event handlers that bind to these
' WithEvents fields. With Option Strict Off, late binding and implicit narrowing conversions
' compile without errors.
Option Strict Off
Option Explicit On
Imports System.Web
Imports TTDateWeb.TTControl
Imports System.Data
Imports System.Web.UI.WebControls.Image
Imports System.Web.UI.HtmlControls
Imports System.Xml

Imports System.Diagnostics
Imports System.Diagnostics.Process
Imports System.ComponentModel

Partial Public Class UL_RefinanceAcCrtn
    Inherits System.Web.UI.Page

#Region " Web Form Designer Generated Code "

    'This call is required by the Web Form Designer.
    <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
    End Sub


    ''' <summary>
    ''' ASP.NET fills each field from the markup control with the same ID, so renaming a field
    ''' without renaming the control leaves it Nothing. WithEvents lets handlers attach through
    ''' Handles clauses.
    ''' </summary>
    Protected WithEvents btnChildMnu As System.Web.UI.HtmlControls.HtmlInputButton
    Protected WithEvents BtnParent As System.Web.UI.HtmlControls.HtmlInputButton
    Protected WithEvents BtnClose As System.Web.UI.HtmlControls.HtmlInputButton
    Protected WithEvents BtnHome As System.Web.UI.HtmlControls.HtmlInputButton
    Protected WithEvents BtnLogout As System.Web.UI.HtmlControls.HtmlInputButton
    Protected WithEvents BtnExit As System.Web.UI.HtmlControls.HtmlInputButton
    Protected WithEvents BtnHelp As System.Web.UI.HtmlControls.HtmlInputButton
    Protected WithEvents btnGetIt As System.Web.UI.HtmlControls.HtmlInputButton
    Protected WithEvents Xml1 As System.Web.UI.WebControls.Xml
    Protected WithEvents Xml2 As System.Web.UI.WebControls.Xml
    Protected WithEvents msgvalue As System.Web.UI.WebControls.Label
    Protected WithEvents btnGHUHidden As System.Web.UI.HtmlControls.HtmlInputButton
    Protected WithEvents HDNCommon As System.Web.UI.HtmlControls.HtmlInputHidden
    Protected WithEvents HdnPageQryStrVal As System.Web.UI.HtmlControls.HtmlInputHidden

    Protected WithEvents TXTTenr As System.Web.UI.WebControls.TextBox
    Protected WithEvents IntrMode As System.Web.UI.WebControls.TextBox
    Protected WithEvents LTXTIntrRt As System.Web.UI.WebControls.Label
    Protected WithEvents TXTIntrRt As System.Web.UI.WebControls.TextBox
    Protected WithEvents LTXTIntrMode As System.Web.UI.WebControls.Label
    Protected WithEvents TXTIntrMode As System.Web.UI.WebControls.TextBox
    Protected WithEvents LTXTIntrCalc As System.Web.UI.WebControls.Label
    Protected WithEvents TXTIntrCalc As System.Web.UI.WebControls.TextBox
    Protected WithEvents LTTDBusnDt_TEXT As System.Web.UI.WebControls.Label
    ''' <summary>
    ''' The four date fields use the TTDateWeb control from the imported TTDateWeb.TTControl
    ''' namespace, not a standard ASP.NET control.
    ''' </summary>
    Protected WithEvents TTDDisbDt As TTDateWeb.TTControl.TTDateWeb
    Protected WithEvents TTDStartDt As TTDateWeb.TTControl.TTDateWeb
    Protected WithEvents TTDIntstdt As TTDateWeb.TTControl.TTDateWeb
    Protected WithEvents TTDMatDt As TTDateWeb.TTControl.TTDateWeb
    Protected WithEvents BtnEligibility As System.Web.UI.WebControls.Button
    Protected WithEvents BtnAcctDetls As System.Web.UI.WebControls.Button
    Protected WithEvents LTXTEId As System.Web.UI.WebControls.Label
    Protected WithEvents TXTEId As System.Web.UI.WebControls.TextBox
    Protected WithEvents LTXTEAppliPrd As System.Web.UI.WebControls.Label
    Protected WithEvents TXTEAppliPrd As System.Web.UI.WebControls.TextBox
    ''' <summary>
    ''' Both grids are standard GridView controls, so their data binding and paging follow the usual
    ''' GridView rules.
    ''' </summary>
    Protected WithEvents EGrid As System.Web.UI.WebControls.GridView
    Protected WithEvents AcctGrid As System.Web.UI.WebControls.GridView
    Protected WithEvents PEligible As System.Web.UI.WebControls.Panel
    Protected WithEvents PAcctDetl As System.Web.UI.WebControls.Panel
    ''' <summary>
    ''' The Global qualifier resolves WELNONO from the root namespace rather than relative to the
    ''' enclosing WELNONO namespace.
    ''' </summary>
    Protected WithEvents GRDAPrdDet As Global.WELNONO.Grid
    Protected WithEvents LTXTRefiOS As System.Web.UI.WebControls.Label
    Protected WithEvents CBOIntFreq As System.Web.UI.WebControls.DropDownList
    Protected WithEvents CBOIntPay As System.Web.UI.WebControls.DropDownList
    Protected WithEvents CBOIntCalc As System.Web.UI.WebControls.DropDownList
    Protected WithEvents CBOIntmode As System.Web.UI.WebControls.DropDownList
    Protected WithEvents TXTRefiOS As System.Web.UI.WebControls.TextBox
    Protected WithEvents CBOPrinrepay As System.Web.UI.WebControls.DropDownList
    Protected WithEvents LTXTSecOS As System.Web.UI.WebControls.Label
    Protected WithEvents LTXTNarr As System.Web.UI.WebControls.Label
    Protected WithEvents TXTNarr As System.Web.UI.WebControls.TextBox
    Protected WithEvents TXTSecOS As System.Web.UI.WebControls.TextBox

    'The following placeholder declaration is required by the Web Form Designer.
    Private designerPlaceholderDeclaration As System.Object

    ''' <summary>
    ''' VB runs the instance field initializers in the Declarations region right after MyBase.New,
    ''' so every helper created with New exists before any page event fires.
    ''' </summary>
    Public Sub New()
        MyBase.New()
    End Sub
#End Region
#Region " Declarations "
    Private ActionTag As String
    ''' <summary>
    ''' ASP.NET builds a new page object for each request, so these helpers and all other field
    ''' values are rebuilt on every postback and nothing carries over between requests.
    ''' </summary>
    Private objErr As New WELNONOFRW.FRW.TTErrorHandler.ErrorHandler
    Private objTdll As New WELNONOFRW.FRW.TTDeveloper.StrManip
    Private objUIFunctions As New clsUIFunctions
    ''' <summary>
    ''' This initializer calls objUIFunctions, which works only because that field is declared, and
    ''' so initialized, above it. Moving this line higher would call a method on Nothing and throw a
    ''' NullReferenceException while the page is being constructed.
    ''' </summary>
    Private StrSeperator As String = objUIFunctions.FnGetDelimiter("GetIt")
    Private strlang As String
    Private dsXML As New DataSet
    ''' <summary>
    ''' The error buffer starts as an empty ERRMSG element rather than an empty string.
    ''' </summary>
    Private StrErrMsg As String = "<ERRMSG></ERRMSG>"
    Private blnAllowOverride As Boolean = False
    Private StrRtnErrMsg As String
    Private StrXmlCaption As String
    Private StrDetXmlSchema As String
    ''' <summary>
    ''' Without New, dsFlds stays Nothing until code assigns a DataSet, so reading it earlier
    ''' throws.
    ''' </summary>
    Private dsFlds As DataSet
    Private objAudTrl As New WELNONOFRW.FRW.TTAuditTrail.DAL_AuditTrial
    Private objSecurity As New Global.WELNONO.SAM.ClsSecurity
    Private ObjWELNONO As New Global.WELNONO.DAL_WELNONO.clsWELNONO
    Private objXmlMsg As New WELNONOFRW.FRW.TTXMLMessage.clsXMLMessage
    Private ObjOmMgr As New OM_MainPage
    ''' <summary>
    ''' The array has no bounds, so it is Nothing until ReDim or an assignment gives it elements.
    ''' </summary>
    Private ColnEntVar() As Collection
    Private objOMan As New Global.WELNONO.OM_CustInfo.OM_RefinanceAcCrtn

    ''' <summary>
    ''' At class level, Dim declares a Private field, and this Boolean defaults to False.
    ''' </summary>
    Dim IsChildPage As Boolean
    Dim blnHasChildPage As Boolean = False
    ''' <summary>
    ''' Both page-name fields start as this same page's file name.
    ''' </summary>
    Private StrOpenPageName As String = "UL_RefinanceAcCrtn.aspx"
    Private StrAddPageName As String = "UL_RefinanceAcCrtn.aspx"
#End Region
End Class
