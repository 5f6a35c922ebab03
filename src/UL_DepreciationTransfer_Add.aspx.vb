Imports System.Web
Imports System.Web.UI
Imports System.Web.UI.WebControls
Imports System.Xml
Imports System.Web.UI.HtmlControls
Imports WELNONOFRW.FRW

Imports System.ComponentModel
Partial Class UL_DepreciationTransfer_Add
    Inherits System.Web.UI.Page

    ''' <summary>
    ''' Each field below must keep the same name as the ID of its control in the page markup,
    ''' because ASP.NET assigns the control to the field by that match. A renamed field stays
    ''' Nothing at run time. WithEvents lets methods of this class attach to the control's events
    ''' through Handles clauses.
    ''' </summary>
    Protected WithEvents btnChildMnu As Global.System.Web.UI.HtmlControls.HtmlInputButton
    Protected WithEvents BtnParent As Global.System.Web.UI.HtmlControls.HtmlInputButton
    Protected WithEvents BtnClose As Global.System.Web.UI.HtmlControls.HtmlInputButton
    Protected WithEvents BtnHome As Global.System.Web.UI.HtmlControls.HtmlInputButton
    Protected WithEvents BtnLogout As Global.System.Web.UI.HtmlControls.HtmlInputButton
    Protected WithEvents BtnExit As Global.System.Web.UI.HtmlControls.HtmlInputButton
    Protected WithEvents BtnHelp As Global.System.Web.UI.HtmlControls.HtmlInputButton
    Protected WithEvents btnGetIt As Global.System.Web.UI.HtmlControls.HtmlInputButton
    Protected WithEvents Xml1 As Global.System.Web.UI.WebControls.Xml
    Protected WithEvents Xml2 As Global.System.Web.UI.WebControls.Xml
    Protected WithEvents msgvalue As Global.System.Web.UI.WebControls.Label
    Protected WithEvents btnGHUHidden As Global.System.Web.UI.HtmlControls.HtmlInputButton
    ''' <summary>
    ''' The browser posts hidden inputs back with the form, so values that client script writes into
    ''' them reach the server on the next postback.
    ''' </summary>
    Protected WithEvents HDNCommon As Global.System.Web.UI.HtmlControls.HtmlInputHidden
    Protected WithEvents HdnPageQryStrVal As Global.System.Web.UI.HtmlControls.HtmlInputHidden
    Protected WithEvents HdnScrType As Global.System.Web.UI.HtmlControls.HtmlInputHidden
    Protected WithEvents HdnErrMsgvalue As Global.System.Web.UI.HtmlControls.HtmlInputHidden
    Protected WithEvents btnHdnErrMsg As Global.System.Web.UI.HtmlControls.HtmlInputButton
    Protected WithEvents txtGetIt As Global.System.Web.UI.HtmlControls.HtmlInputText
    Protected WithEvents btnToolHidden As Global.System.Web.UI.HtmlControls.HtmlInputButton
    Protected WithEvents ToolTxt As Global.System.Web.UI.HtmlControls.HtmlInputHidden
    Protected WithEvents PrevToolTxt As Global.System.Web.UI.HtmlControls.HtmlInputHidden
    Protected WithEvents HdnErrMsgTxt As Global.System.Web.UI.HtmlControls.HtmlInputHidden
    Protected WithEvents HdnMenuID As Global.System.Web.UI.HtmlControls.HtmlInputHidden
    Protected WithEvents HdnScreenID As Global.System.Web.UI.HtmlControls.HtmlInputHidden
    Protected WithEvents Hdnxml As Global.System.Web.UI.HtmlControls.HtmlInputHidden
    Protected WithEvents hdndt As Global.System.Web.UI.HtmlControls.HtmlInputHidden
    Protected WithEvents LBLCmpName As Global.System.Web.UI.WebControls.Label
    ''' <summary>
    ''' The fields from here through sbOprTag are HtmlTableCell fields, so server code can set their
    ''' inner text or attributes directly. sbProcess, by contrast, is a Label.
    ''' </summary>
    Protected WithEvents tdMenuPath As Global.System.Web.UI.HtmlControls.HtmlTableCell
    Protected WithEvents tdBankName As Global.System.Web.UI.HtmlControls.HtmlTableCell
    Protected WithEvents tdPrdDesc As Global.System.Web.UI.HtmlControls.HtmlTableCell
    Protected WithEvents tdBusDt As Global.System.Web.UI.HtmlControls.HtmlTableCell
    Protected WithEvents sbModifiedBy As Global.System.Web.UI.HtmlControls.HtmlTableCell
    Protected WithEvents sbModifiedDate As Global.System.Web.UI.HtmlControls.HtmlTableCell
    Protected WithEvents sbRecStatus As Global.System.Web.UI.HtmlControls.HtmlTableCell
    Protected WithEvents sbRecModifiedStatus As Global.System.Web.UI.HtmlControls.HtmlTableCell
    Protected WithEvents sbUsrPnl As Global.System.Web.UI.HtmlControls.HtmlTableCell
    Protected WithEvents sbDatePnl As Global.System.Web.UI.HtmlControls.HtmlTableCell
    Protected WithEvents sbOprTag As Global.System.Web.UI.HtmlControls.HtmlTableCell
    Protected WithEvents sbProcess As Global.System.Web.UI.WebControls.Label
    Protected WithEvents HdnStrTag As Global.System.Web.UI.HtmlControls.HtmlInputHidden
    Protected WithEvents HDN_HDU_PK_ID As Global.System.Web.UI.HtmlControls.HtmlInputHidden
    Protected WithEvents HDNDynTlBrChange As Global.System.Web.UI.HtmlControls.HtmlInputHidden
    Protected WithEvents HDN_URL As Global.System.Web.UI.HtmlControls.HtmlInputHidden
    Protected WithEvents HDNDisableAll As Global.System.Web.UI.HtmlControls.HtmlInputHidden
    Protected WithEvents hdnGrdRecStatus As Global.System.Web.UI.HtmlControls.HtmlInputHidden
    ''' <summary>
    ''' As a server DropDownList, its items and selection survive postbacks through view state
    ''' unless view state is disabled in the markup.
    ''' </summary>
    Protected WithEvents CBOCyID As Global.System.Web.UI.WebControls.DropDownList
    Protected WithEvents CHKCHKForIDH As Global.System.Web.UI.WebControls.CheckBox
    Protected WithEvents DTXTAcctID As Global.System.Web.UI.WebControls.TextBox
    Protected WithEvents DTXTBrID As Global.System.Web.UI.WebControls.TextBox
    Protected WithEvents DTXTOprID As Global.System.Web.UI.WebControls.TextBox
    Protected WithEvents HDNOprBrID As Global.System.Web.UI.HtmlControls.HtmlInputHidden
    Protected WithEvents HDNOprtn As Global.System.Web.UI.HtmlControls.HtmlInputHidden
    Protected WithEvents HDNPrdID As Global.System.Web.UI.HtmlControls.HtmlInputHidden
    Protected WithEvents HDNScrID As Global.System.Web.UI.HtmlControls.HtmlInputHidden
    Protected WithEvents HDNTxnSrc As Global.System.Web.UI.HtmlControls.HtmlInputHidden
    Protected WithEvents LBLBusnDt As Global.System.Web.UI.WebControls.TextBox
    Protected WithEvents LCBOCyID As Global.System.Web.UI.WebControls.Label
    Protected WithEvents LCHKCHKForIDH As Global.System.Web.UI.WebControls.Label
    Protected WithEvents LLBLBusnDt As Global.System.Web.UI.WebControls.Label
    Protected WithEvents LTTNInsGrpID As Global.System.Web.UI.WebControls.Label
    Protected WithEvents LTXTAcctID As Global.System.Web.UI.WebControls.Label
    Protected WithEvents LTXTBrID As Global.System.Web.UI.WebControls.Label
    Protected WithEvents LTXTOprID As Global.System.Web.UI.WebControls.Label
    Protected WithEvents TTBIntAcctTxn As Global.WELNONO.TTBusnOptions
    Protected WithEvents TTFTTNInsGrpID As Global.System.Web.UI.HtmlControls.HtmlInputButton
    Protected WithEvents TTFTXTAcctID As Global.System.Web.UI.HtmlControls.HtmlInputButton
    Protected WithEvents TTFTXTBrID As Global.System.Web.UI.HtmlControls.HtmlInputButton
    Protected WithEvents TTFTXTOprID As Global.System.Web.UI.HtmlControls.HtmlInputButton
    Protected WithEvents TTNInsGrpID As Global.TTtext.FRW.TTtext
    Protected WithEvents TXTAcctID As Global.TTtext.FRW.TTtext
    Protected WithEvents TXTBrID As Global.TTtext.FRW.TTtext
    Protected WithEvents TXTOprID As Global.TTtext.FRW.TTtext
    Protected WithEvents VCBOCyID As Global.System.Web.UI.WebControls.Label
    Protected WithEvents VTTNInsGrpID As Global.System.Web.UI.WebControls.Label
    Protected WithEvents VTXTAcctID As Global.System.Web.UI.WebControls.Label
    Protected WithEvents VTXTBrID As Global.System.Web.UI.WebControls.Label
    Protected WithEvents VTXTOprID As Global.System.Web.UI.WebControls.Label
    Protected WithEvents LTXTPGCaption As Global.System.Web.UI.WebControls.Label
    Protected WithEvents btnHidden As Global.System.Web.UI.HtmlControls.HtmlInputButton
    Protected WithEvents divDet As Global.System.Web.UI.HtmlControls.HtmlGenericControl
    Protected WithEvents divKeyF As Global.System.Web.UI.HtmlControls.HtmlGenericControl
    Protected WithEvents HDNQryVUAcronym As Global.System.Web.UI.HtmlControls.HtmlInputHidden

    ''' <summary>
    ''' This is declared before StrSeperator because VB runs field initializers in declaration
    ''' order. The instance must already exist when the next line calls FnGetDelimiter on it.
    ''' </summary>
    Dim objUIFunctions As clsUIFunctions = New clsUIFunctions
    ''' <summary>
    ''' This is computed once per page instance from the "GetIt" key, so the value is fixed for the
    ''' rest of that request.
    ''' </summary>
    Private StrSeperator As String = objUIFunctions.FnGetDelimiter("GetIt")
    Private strlang As String
    Private dsXML As New DataSet
    ''' <summary>
    ''' It starts as an empty ERRMSG element rather than an empty string, so it is already a
    ''' well-formed XML fragment that holds no message.
    ''' </summary>
    Private StrErrMsg As String = "<ERRMSG></ERRMSG>"
    ''' <summary>
    ''' This defaults to False, so override stays off unless code in the class sets it.
    ''' </summary>
    Dim blnAllowOverride As Boolean = False
    Dim StrRtnErrMsg As String
    Dim StrXmlCaption As String
    ''' <summary>
    ''' These schema and dataset fields have no initializer, so each one is Nothing until code
    ''' assigns it.
    ''' </summary>
    Private StrDetXmlSchema As String
    Private dsFlds As DataSet
    ''' <summary>
    ''' Every field initialized with New is built during page construction. ASP.NET creates a fresh
    ''' page object for each request, so these objects are not shared between requests.
    ''' </summary>
    Dim objAudTrl As New TTAuditTrail.DAL_AuditTrial

    Dim objSecurity As New SAM.ClsSecurity
    Private ObjWELNONO As New WELNONO.DAL_WELNONO.clsWELNONO
    Dim objXmlMsg As New WELNONOFRW.FRW.TTXMLMessage.clsXMLMessage
    Private ObjOmMgr As New OM_MainPage
    ''' <summary>
    ''' The array is declared without bounds, so it is Nothing until code assigns it or sizes it
    ''' with ReDim.
    ''' </summary>
    Private ColnEntVar() As Collection
    Private StrScrType As String
    Dim objOMan As New OM_CustInfo.OM_DepreciationTransfer
    ''' <summary>
    ''' This Boolean defaults to False and the string to Nothing, since neither has an initializer.
    ''' </summary>
    Private IsChildPage As Boolean
    Private ActionTag As String
    Dim objErr As New TTErrorHandler.ErrorHandler

    Dim objTdll As New WELNONOFRW.FRW.TTDeveloper.StrManip
    ''' <summary>
    ''' This starts False, so the page is treated as having no child page until code in the class
    ''' changes it.
    ''' </summary>
    Dim blnHasChildPage As Boolean = False
    ''' <summary>
    ''' Both page-name fields hold this page's own file name, so code that navigates using either
    ''' one returns to this same form.
    ''' </summary>
    Dim StrOpenPageName As String = "UL_DepreciationTransfer_Add.aspx"
    Dim StrAddPageName As String = "UL_DepreciationTransfer_Add.aspx"

    ''' <summary>
    ''' The field initializers above run inside this constructor immediately after MyBase.New, one
    ''' by one in the order they are declared.
    ''' </summary>
    Public Sub New()
        MyBase.New()
    End Sub

#Region " Web Form Designer Generated Code "

    'This call is required by the designer.
    <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
    End Sub

    'NOTE: The following placeholder declaration is required by the Web Form Designer.
    Private designerPlaceholderDeclaration As System.Object

#End Region


End Class
