' Declares the code-behind fields of an ASP.NET page class: controls bound through WithEvents,
' page-level state, and helper objects that are created every time a page instance is built. There
' are no event handlers or request logic here.
Imports System.Web.UI
Imports Microsoft.VisualBasic
Imports System.Web.UI.WebControls
Imports System.Web.HttpContext
Imports System
Imports System.Xml
Imports System.Data
Imports System.Web
Imports System.Web.Caching
Imports system.String
Imports System.EventArgs
Imports System.Web.UI.HtmlControls
Partial Public Class UL_ShareClosure_Add
    Inherits System.Web.UI.Page
    ''' <summary>
    ''' Because these fields are declared WithEvents, Handles clauses can bind to the events of
    ''' these controls, and ASP.NET links each field to the markup control that has the same ID.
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
    Protected WithEvents HdnScrType As System.Web.UI.HtmlControls.HtmlInputHidden
    Protected WithEvents HdnErrMsgvalue As System.Web.UI.HtmlControls.HtmlInputHidden
    Protected WithEvents btnHdnErrMsg As System.Web.UI.HtmlControls.HtmlInputButton
    Protected WithEvents txtGetIt As System.Web.UI.HtmlControls.HtmlInputText
    Protected WithEvents btnToolHidden As System.Web.UI.HtmlControls.HtmlInputButton
    Protected WithEvents ToolTxt As System.Web.UI.HtmlControls.HtmlInputHidden
    Protected WithEvents VTXTCertNo As Label
    Protected WithEvents VTXTDistFrom As Label
    Protected WithEvents VTXTDistTo As Label
    Protected WithEvents VTXTOprID As Label
    Protected WithEvents LTXTPGCaption As Label
    Protected WithEvents btnHidden As HtmlInputButton
    Protected WithEvents divDet As HtmlGenericControl
    Protected WithEvents divKeyF As HtmlGenericControl
    Protected WithEvents HDNQryVUAcronym As HtmlInputHidden
    Private designerPlaceholderDeclaration As System.Object
    Dim ActionTag As String
    ''' <summary>
    ''' Each object created with New in a field initializer is built once per page instance, which
    ''' means once per request, because ASP.NET creates a new page object for every request.
    ''' </summary>
    Dim objErr As New WELNONOFRW.FRW.TTErrorHandler.ErrorHandler
    Dim objTdll As New WELNONOFRW.FRW.TTDeveloper.StrManip
    Dim objUIFunctions As New clsUIFunctions()
    ''' <summary>
    ''' This field initializer runs during construction, before any page event, and uses
    ''' objUIFunctions. Field initializers run in textual order, so objUIFunctions must remain
    ''' declared above this line or this call sees Nothing.
    ''' </summary>
    Dim StrSeperator As String = objUIFunctions.FnGetDelimiter("GetIt")
    Dim strlang As String
    Dim dsXML As New DataSet
    ''' <summary>
    ''' Starts as an ERRMSG XML element that has no content.
    ''' </summary>
    Dim StrErrMsg As String = "<ERRMSG></ERRMSG>"
    Dim blnAllowOverride As Boolean = False
    Dim StrXmlCaption As String
    Dim objAudTrl As New WELNONOFRW.FRW.TTAuditTrail.DAL_AuditTrial
    Dim objSecurity As New WELNONO.SAM.ClsSecurity
    Dim ObjWELNONO As New WELNONO.DAL_WELNONO.clsWELNONO
    Dim objXmlMsg As New WELNONOFRW.FRW.TTXMLMessage.clsXMLMessage
    Dim ObjOmMgr As New OM_MainPage
    Dim StrScrType As String
    Dim objOMan As New WELNONO.OM_CustInfo.OM_CUSInstLdgr()
    Dim blnHasChildPage As Boolean = False
    Dim StrOpenPageName As String = "UL_ShareClosure_View.aspx"
    Dim StrAddPageName As String = "UL_ShareClosure_Add.aspx"

    ''' <summary>
    ''' The field initializers above run when this constructor is called, before its empty body.
    ''' </summary>
    Public Sub New()
    End Sub

    <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()

    End Sub
End Class
