' Declares the code-behind half of an ASP.NET Web Forms page. It holds helper and data-access
' objects that are created with each page instance, and Protected WithEvents fields for the
' controls in the page markup. The class generated from the markup inherits from this one, so
' ASP.NET assigns each control to the field whose name matches its ID. WithEvents lets handlers
' attach to those controls with Handles clauses. Field initializers run in declaration order every
' time a request constructs the page.
Imports System.Web
Imports System.Xml
Imports System.Xml.Xsl
Imports System.Xml.XPath
Imports System.Web.UI
Imports System.Web.UI.WebControls
Imports System.Web.UI.HtmlControls
Imports System.Web.Security
Imports System.Security.Principal
Imports System.Data.SqlClient
Imports System.Web.Services
Imports System.Text

Partial Public Class UL_ShareAccountInstance_Add
    Inherits System.Web.UI.Page

#Region "PageLevelObjectDeclarations"
    ''' <summary>
    ''' Must stay declared above StrSeperator. VB runs field initializers top to bottom, and
    ''' StrSeperator's initializer calls a method on this object, which would still be Nothing if
    ''' the two were swapped.
    ''' </summary>
    Private objUIFunctions As New clsUIFunctions
    ''' <summary>
    ''' Computed once per page instance by passing the literal "GetIt". The returned value is kept
    ''' for the rest of that request.
    ''' </summary>
    Private StrSeperator As String = objUIFunctions.FnGetDelimiter("GetIt")
    Private strlang As String
    Private dsXML As New DataSet
    ''' <summary>
    ''' Starts as a well-formed but empty ERRMSG element rather than Nothing, so it can be parsed as
    ''' XML before any message is added.
    ''' </summary>
    Private StrErrMsg As String = "<ERRMSG></ERRMSG>"
    Private blnAllowOverride As Boolean = False
    Private StrRtnErrMsg As String
    Private StrXmlCaption As String
    Private StrDetXmlSchema As String
    ''' <summary>
    ''' Unlike dsXML, this is declared without New, so it stays Nothing until something assigns a
    ''' DataSet to it.
    ''' </summary>
    Private dsFlds As DataSet
    ''' <summary>
    ''' Each field declared with New here is constructed along with the page itself, on every
    ''' request, whether or not that request uses it.
    ''' </summary>
    Private objAudTrl As New WELNONOFRW.FRW.TTAuditTrail.DAL_AuditTrial
    Private objSecurity As New WELNONO.SAM.ClsSecurity
    Private ObjWELNONO As New WELNONO.DAL_WELNONO.clsWELNONO
    Private objXmlMsg As New WELNONOFRW.FRW.TTXMLMessage.clsXMLMessage
    Private ObjOmMgr As New OM_MainPage
    ''' <summary>
    ''' An array of VB Collection objects declared without bounds. It is Nothing until an array is
    ''' assigned, so indexing it before then throws a NullReferenceException.
    ''' </summary>
    Private ColnEntVar() As Collection
    Private objOMan As New WELNONO.OM_CustInfo.OM_ShareAccountInstance
    Private IsChildPage As Boolean
    Private ActionTag As String

    Private objErr As New WELNONOFRW.FRW.TTErrorHandler.ErrorHandler
    Private objTdll As New WELNONOFRW.FRW.TTDeveloper.StrManip
    Private objEncoder As New WELNONOFRW.FRW.TTDeveloper.Encoder
    Private blnHasChildPage As Boolean = False
    ''' <summary>
    ''' Both page-name fields are initialized to this page's own file name.
    ''' </summary>
    Private StrOpenPageName As String = "UL_ShareAccountInstance_Add.aspx"
    Private StrAddPageName As String = "UL_ShareAccountInstance_Add.aspx"

#End Region

#Region "DHTMLWindow"
#End Region

#Region "WebFormDesignerDeclarations"

    <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()

    End Sub

    ''' <summary>
    ''' These fields are Protected rather than Private because the class generated from the markup
    ''' inherits from this one and fills each field by matching control ID. Renaming a field here
    ''' must be matched in the markup, or the field stays Nothing.
    ''' </summary>
    Protected WithEvents btnChildMnu As System.Web.UI.HtmlControls.HtmlInputButton
    Protected WithEvents BtnParent As System.Web.UI.HtmlControls.HtmlInputButton
    Protected WithEvents BtnClose As System.Web.UI.HtmlControls.HtmlInputButton
    Protected WithEvents BtnHome As System.Web.UI.HtmlControls.HtmlInputButton
    Protected WithEvents BtnLogout As System.Web.UI.HtmlControls.HtmlInputButton
    Protected WithEvents BtnExit As System.Web.UI.HtmlControls.HtmlInputButton
    Protected WithEvents BtnHelp As System.Web.UI.HtmlControls.HtmlInputButton
    Protected WithEvents btnGetIt As System.Web.UI.HtmlControls.HtmlInputButton
    ''' <summary>
    ''' Xml Web controls render an XML document, optionally through an XSLT transform, at their
    ''' position in the page.
    ''' </summary>
    Protected WithEvents Xml1 As System.Web.UI.WebControls.Xml
    Protected WithEvents Xml2 As System.Web.UI.WebControls.Xml
    Protected WithEvents msgvalue As System.Web.UI.WebControls.Label
    Protected WithEvents btnGHUHidden As System.Web.UI.HtmlControls.HtmlInputButton
    ''' <summary>
    ''' HtmlInputHidden values are posted back with the form, so these fields can carry state
    ''' between browser script and the server across round trips.
    ''' </summary>
    Protected WithEvents HDNCommon As System.Web.UI.HtmlControls.HtmlInputHidden
    Protected WithEvents HdnPageQryStrVal As System.Web.UI.HtmlControls.HtmlInputHidden
    Protected WithEvents HdnScrType As System.Web.UI.HtmlControls.HtmlInputHidden
    Protected WithEvents HdnErrMsgvalue As System.Web.UI.HtmlControls.HtmlInputHidden
    Protected WithEvents btnHdnErrMsg As System.Web.UI.HtmlControls.HtmlInputButton
    Protected WithEvents txtGetIt As System.Web.UI.HtmlControls.HtmlInputText
    Protected WithEvents btnToolHidden As System.Web.UI.HtmlControls.HtmlInputButton
    Protected WithEvents ToolTxt As System.Web.UI.HtmlControls.HtmlInputHidden
    Protected WithEvents PrevToolTxt As System.Web.UI.HtmlControls.HtmlInputHidden
    Protected WithEvents HdnErrMsgTxt As System.Web.UI.HtmlControls.HtmlInputHidden
    Protected WithEvents HdnMenuID As System.Web.UI.HtmlControls.HtmlInputHidden
    Protected WithEvents HdnScreenID As System.Web.UI.HtmlControls.HtmlInputHidden
    Protected WithEvents Hdnxml As System.Web.UI.HtmlControls.HtmlInputHidden
    Protected WithEvents hdndt As System.Web.UI.HtmlControls.HtmlInputHidden
    Protected WithEvents LBLCmpName As System.Web.UI.WebControls.Label
    ''' <summary>
    ''' These HtmlTableCell fields are td elements marked runat=server. Setting their InnerText or
    ''' InnerHtml on the server changes what the cell shows.
    ''' </summary>
    Protected WithEvents tdMenuPath As System.Web.UI.HtmlControls.HtmlTableCell
    Protected WithEvents tdBankName As System.Web.UI.HtmlControls.HtmlTableCell
    Protected WithEvents tdPrdDesc As System.Web.UI.HtmlControls.HtmlTableCell
    Protected WithEvents tdBusDt As System.Web.UI.HtmlControls.HtmlTableCell
    Protected WithEvents sbModifiedBy As System.Web.UI.HtmlControls.HtmlTableCell
    Protected WithEvents sbModifiedDate As System.Web.UI.HtmlControls.HtmlTableCell
    Protected WithEvents sbRecStatus As System.Web.UI.HtmlControls.HtmlTableCell
    Protected WithEvents sbRecModifiedStatus As System.Web.UI.HtmlControls.HtmlTableCell
    Protected WithEvents sbUsrPnl As System.Web.UI.HtmlControls.HtmlTableCell
    Protected WithEvents sbDatePnl As System.Web.UI.HtmlControls.HtmlTableCell
    Protected WithEvents sbOprTag As System.Web.UI.HtmlControls.HtmlTableCell
    Protected WithEvents sbProcess As System.Web.UI.WebControls.Label
    Protected WithEvents HdnStrTag As System.Web.UI.HtmlControls.HtmlInputHidden
    Protected WithEvents HDN_HDU_PK_ID As System.Web.UI.HtmlControls.HtmlInputHidden
    Protected WithEvents HdnDynTlBrChange As System.Web.UI.HtmlControls.HtmlInputHidden
    Protected WithEvents HDN_URL As System.Web.UI.HtmlControls.HtmlInputHidden
    ''' <summary>
    ''' The Global qualifier resolves TTtext from the root namespace. Without it, the name could be
    ''' looked up inside the enclosing WELNONO namespace instead.
    ''' </summary>
    Protected WithEvents TXTAcctID As Global.TTtext.FRW.TTtext
    Protected WithEvents TXTBrID As Global.TTtext.FRW.TTtext
    Protected WithEvents TXTConstituent As Global.TTtext.FRW.TTtext
    Protected WithEvents TXTCusID As Global.TTtext.FRW.TTtext
    Protected WithEvents TXTPlaceOfLanding As Global.TTtext.FRW.TTtext
    Protected WithEvents TXTPrdID As Global.TTtext.FRW.TTtext
    Protected WithEvents TXTRepatriateCountry As Global.TTtext.FRW.TTtext
    ''' <summary>
    ''' Plain HTML input buttons. Their server-side click arrives through the ServerClick event,
    ''' which WithEvents makes available to Handles clauses.
    ''' </summary>
    Protected WithEvents TTFTXTAcctID As System.Web.UI.HtmlControls.HtmlInputButton
    Protected WithEvents TTFTXTBrID As System.Web.UI.HtmlControls.HtmlInputButton
    Protected WithEvents TTFTXTConstituent As System.Web.UI.HtmlControls.HtmlInputButton
    Protected WithEvents TTFTXTCusID As System.Web.UI.HtmlControls.HtmlInputButton
    Protected WithEvents TTFTXTPrdID As System.Web.UI.HtmlControls.HtmlInputButton
    Protected WithEvents HDNBusnsDt As System.Web.UI.HtmlControls.HtmlInputHidden
    Protected WithEvents HDNOprBrID As System.Web.UI.HtmlControls.HtmlInputHidden
    Protected WithEvents HDNShrType As System.Web.UI.HtmlControls.HtmlInputHidden
    ''' <summary>
    ''' By default a DropDownList keeps its items in view state, so its list and selected value
    ''' survive a postback without being rebuilt.
    ''' </summary>
    Protected WithEvents CBOAcctCyID As System.Web.UI.WebControls.DropDownList
    Protected WithEvents LCBOAcctCyID As System.Web.UI.WebControls.Label
    Protected WithEvents LLBLWhetherRepatriate As System.Web.UI.WebControls.Label
    Protected WithEvents LMULRemarks As System.Web.UI.WebControls.Label
    Protected WithEvents LTTDDtOfLandingIndia_TEXT As System.Web.UI.WebControls.Label
    Protected WithEvents LTTDDtOfLeaving_TEXT As System.Web.UI.WebControls.Label
    Protected WithEvents LTXTAcctID As System.Web.UI.WebControls.Label
    Protected WithEvents LTXTBrID As System.Web.UI.WebControls.Label
    Protected WithEvents LTXTConstituent As System.Web.UI.WebControls.Label
    Protected WithEvents LTXTCusID As System.Web.UI.WebControls.Label
    Protected WithEvents LTXTPlaceOfLanding As System.Web.UI.WebControls.Label
    Protected WithEvents LTXTPrdID As System.Web.UI.WebControls.Label
    Protected WithEvents LTXTRepatriateCountry As System.Web.UI.WebControls.Label
    Protected WithEvents VCBOAcctCyID As System.Web.UI.WebControls.Label
    Protected WithEvents VTTDDtOfLandingIndia_TEXT As System.Web.UI.WebControls.Label
    Protected WithEvents VTTDDtOfLeaving_TEXT As System.Web.UI.WebControls.Label
    Protected WithEvents VTXTAcctID As System.Web.UI.WebControls.Label
    Protected WithEvents VTXTBrID As System.Web.UI.WebControls.Label
    Protected WithEvents VTXTConstituent As System.Web.UI.WebControls.Label
    Protected WithEvents VTXTCusID As System.Web.UI.WebControls.Label
    Protected WithEvents VTXTPrdID As System.Web.UI.WebControls.Label
    ''' <summary>
    ''' These are server TextBox controls, so their Text values are posted back with the form and
    ''' restored on the server.
    ''' </summary>
    Protected WithEvents DTXTAcctID As System.Web.UI.WebControls.TextBox
    Protected WithEvents DTXTBrID As System.Web.UI.WebControls.TextBox
    Protected WithEvents DTXTConstituent As System.Web.UI.WebControls.TextBox
    Protected WithEvents DTXTCusID As System.Web.UI.WebControls.TextBox
    Protected WithEvents DTXTPrdID As System.Web.UI.WebControls.TextBox
    ''' <summary>
    ''' Despite the LBL prefix, this field is declared as a TextBox rather than a Label, so it
    ''' accepts and posts back user input.
    ''' </summary>
    Protected WithEvents LBLWhetherRepatriate As System.Web.UI.WebControls.TextBox
    Protected WithEvents MULRemarks As System.Web.UI.WebControls.TextBox
    ''' <summary>
    ''' Global again anchors the lookup at the root, so TTDateWeb cannot be confused with a
    ''' same-named type nested under WELNONO.
    ''' </summary>
    Protected WithEvents TTDDtOfLandingIndia As Global.TTDateWeb.TTControl.TTDateWeb
    Protected WithEvents TTDDtOfLeaving As Global.TTDateWeb.TTControl.TTDateWeb
    Protected WithEvents LTXTPGCaption As System.Web.UI.WebControls.Label
    Protected WithEvents BtnHidden As System.Web.UI.HtmlControls.HtmlInputButton
    ''' <summary>
    ''' Server-side div elements. Code can change their Visible property or attributes to show or
    ''' hide whole sections of the page; a div with Visible False is not rendered at all.
    ''' </summary>
    Protected WithEvents divDet As System.Web.UI.HtmlControls.HtmlGenericControl
    Protected WithEvents divKeyF As System.Web.UI.HtmlControls.HtmlGenericControl

    'The following placeholder declaration is required by the Web Form Designer.
    Private designerPlaceholderDeclaration As System.Object

#End Region

#Region "PageInitEvents"
#End Region

#Region "PageLoadEvents"
#End Region

#Region "FunctionToInitializeControls"
#End Region

#Region "FunctionsForToolBarClickEvents"
#End Region

#Region "AutoEventsAndFunctions"
#End Region

#Region "Events"

#End Region

End Class

#Region "Partial_Class"
#End Region
