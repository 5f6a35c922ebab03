' Declares the server-side fields of an ASP.NET page: the buttons, hidden inputs, labels, text
' boxes, check box, grid and date control it exposes to event handling, plus the helper objects
' each request starts with. Every control is a protected WithEvents field that ASP.NET assigns
' from the page markup by matching its ID, so handlers with Handles clauses can bind to it.
' ASP.NET builds a new page instance for each request, so the other fields are created again every
' time and keep nothing between postbacks. Field initializers run in declaration order before the
' empty constructor body, and one initializer depends on an earlier field.
Imports System.Data.OleDb
Imports System.Math
Imports System.String
Imports System.Web
Imports System.Web.Security
Imports System.Web.UI
Imports System.Web.UI.HtmlControls
Imports System.Web.UI.WebControls
Imports System.Xml
Imports System.Xml.XPath
Imports System.Web.HttpContext
Imports System.Web.HttpServerUtility


Imports DAL_CustInfo
Imports OM_CustInfo

Imports TTDateWeb.TTControl

Imports WELNONOFRW.FRW.TTDate

Partial Public Class UL_DirectorDetail_Add
    Inherits System.Web.UI.Page

    ''' <summary>
    ''' A field's name must equal the ID of its control in the markup, or the field stays Nothing
    ''' and any Handles clause on it never fires; renaming a field means renaming the markup ID as
    ''' well.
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
    ''' Hidden inputs round-trip their Value through the browser on each postback, so unlike the
    ''' plain fields further down they can carry state from one request to the next.
    ''' </summary>
    Protected WithEvents HDNCommon As Global.System.Web.UI.HtmlControls.HtmlInputHidden
    Protected WithEvents HdnDynTlBrChange As Global.System.Web.UI.HtmlControls.HtmlInputHidden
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
    Protected WithEvents hdnGrdRecStatus As Global.System.Web.UI.HtmlControls.HtmlInputHidden
    Protected WithEvents ADDADDRESS As Global.System.Web.UI.HtmlControls.HtmlInputButton
    Protected WithEvents LTXTDirReln As Global.System.Web.UI.WebControls.Label
    Protected WithEvents LTTDDateofvalue_TEXT As Global.System.Web.UI.WebControls.Label
    ''' <summary>
    ''' Several inputs come with companion fields that share the input's name behind a prefix
    ''' (TXTCusID with LTXTCusID, VTXTCusID, DTXTCusID and TTFTXTCusID); keep each group's names in
    ''' step with the markup when changing one.
    ''' </summary>
    Protected WithEvents TXTCusID As Global.TTtext.FRW.TTtext
    Protected WithEvents TTFTXTBrID As Global.System.Web.UI.HtmlControls.HtmlInputButton
    Protected WithEvents HDNHdnOprBrid As Global.System.Web.UI.HtmlControls.HtmlInputHidden
    Protected WithEvents DTXTDirectorID As Global.System.Web.UI.WebControls.TextBox
    Protected WithEvents LCHKExist As Global.System.Web.UI.WebControls.Label
    Protected WithEvents VTTNCurrentWorth As Global.System.Web.UI.WebControls.Label
    Protected WithEvents TXTDirectorID As Global.TTtext.FRW.TTtext
    Protected WithEvents TXTDirCustID As Global.TTtext.FRW.TTtext
    Protected WithEvents DTXTCusID As Global.System.Web.UI.WebControls.TextBox
    Protected WithEvents LTXTDirectorID As Global.System.Web.UI.WebControls.Label
    Protected WithEvents VADDADDRESS As Global.System.Web.UI.WebControls.Label
    Protected WithEvents TTFTXTDirReln As Global.System.Web.UI.HtmlControls.HtmlInputButton
    Protected WithEvents VTXTBrID As Global.System.Web.UI.WebControls.Label
    Protected WithEvents TXTDirReln As Global.TTtext.FRW.TTtext
    Protected WithEvents DTXTDirReln As Global.System.Web.UI.WebControls.TextBox
    Protected WithEvents TTFTXTDirectorID As Global.System.Web.UI.HtmlControls.HtmlInputButton
    Protected WithEvents VHDNHdnAddr As Global.System.Web.UI.WebControls.Label
    Protected WithEvents LTTNCurrentWorth As Global.System.Web.UI.WebControls.Label
    Protected WithEvents HDNHdnAddrRd As Global.System.Web.UI.HtmlControls.HtmlInputHidden
    Protected WithEvents VTTDDateofvalue_TEXT As Global.System.Web.UI.WebControls.Label
    Protected WithEvents HDNHdnAddr As Global.System.Web.UI.HtmlControls.HtmlInputHidden
    Protected WithEvents btnAddToGRDGrdDirDetl As Global.System.Web.UI.HtmlControls.HtmlInputButton
    Protected WithEvents TXTDirLName As Global.TTtext.FRW.TTtext
    Protected WithEvents TXTBrID As Global.TTtext.FRW.TTtext
    Protected WithEvents LTXTBrID As Global.System.Web.UI.WebControls.Label
    Protected WithEvents CHKExist As Global.System.Web.UI.WebControls.CheckBox
    Protected WithEvents VTXTCusID As Global.System.Web.UI.WebControls.Label
    Protected WithEvents VGRDGrdDirDetl As Global.System.Web.UI.WebControls.Label
    Protected WithEvents LTXTCusID As Global.System.Web.UI.WebControls.Label
    Protected WithEvents DTXTDirCustID As Global.System.Web.UI.WebControls.TextBox
    Protected WithEvents LTXTDirLName As Global.System.Web.UI.WebControls.Label
    Protected WithEvents TTNCurrentWorth As Global.TTtext.FRW.TTtext
    Protected WithEvents TTFTXTDirCustID As Global.System.Web.UI.HtmlControls.HtmlInputButton
    Protected WithEvents LADDADDRESS As Global.System.Web.UI.WebControls.Label
    Protected WithEvents LTXTDirCustID As Global.System.Web.UI.WebControls.Label
    Protected WithEvents DTXTBrID As Global.System.Web.UI.WebControls.TextBox
    ''' <summary>
    ''' Declared by the short name Grid, so the type must resolve through one of the namespaces
    ''' imported above.
    ''' </summary>
    Protected WithEvents GRDGrdDirDetl As Grid
    Protected WithEvents HDNBusnsDt As Global.System.Web.UI.HtmlControls.HtmlInputHidden
    Protected WithEvents TTFTXTCusID As Global.System.Web.UI.HtmlControls.HtmlInputButton
    Protected WithEvents TTDDateofvalue As Global.TTDateWeb.TTControl.TTDateWeb
    Protected WithEvents VTXTDirLName As Global.System.Web.UI.WebControls.Label
    Protected WithEvents LTXTPGCaption As Global.System.Web.UI.WebControls.Label
    Protected WithEvents btnHidden As Global.System.Web.UI.HtmlControls.HtmlInputButton
    Protected WithEvents divDet As Global.System.Web.UI.HtmlControls.HtmlGenericControl
    Protected WithEvents divKeyF As Global.System.Web.UI.HtmlControls.HtmlGenericControl

    Private designerPlaceholderDeclaration As System.Object

    ''' <summary>
    ''' Created when the page object is created, which must happen before the next line's
    ''' initializer can use it.
    ''' </summary>
    Dim objUIFunctions As New clsUIFunctions
    ''' <summary>
    ''' Evaluated during page construction and calls through objUIFunctions, declared just above;
    ''' field initializers run in textual order, so moving this line above that field would call
    ''' through Nothing and throw before any page event runs.
    ''' </summary>
    Dim StrSeperator As String = objUIFunctions.FnGetDelimiter("GetIt")
    Dim strlang As String
    ''' <summary>
    ''' Built empty for each request; only dsXML is created up front, while dsFlds and dsRow below
    ''' stay Nothing until assigned.
    ''' </summary>
    Dim dsXML As New DataSet
    ''' <summary>
    ''' Starts as an empty ERRMSG element rather than Nothing, so it is already a well-formed XML
    ''' fragment before any message is placed in it.
    ''' </summary>
    Dim StrErrMsg As String = "<ERRMSG></ERRMSG>"
    ''' <summary>
    ''' Set to False explicitly, which is also the Boolean default; it resets on every request like
    ''' the other plain fields.
    ''' </summary>
    Dim blnAllowOverride As Boolean = False
    Dim StrRtnErrMsg As String
    Dim StrXmlCaption As String
    Dim StrDetXmlSchema As String
    ''' <summary>
    ''' Declared without New, so this field and dsRow are Nothing until assigned, and reading a
    ''' member of either before that throws.
    ''' </summary>
    Dim dsFlds As DataSet
    Dim dsRow As DataRow
    ''' <summary>
    ''' Each helper object from here to objOMan is constructed for every request, since the page
    ''' instance is new each time, and their constructors run before the page constructor body.
    ''' </summary>
    Dim objAudTrl As New WELNONOFRW.FRW.TTAuditTrail.DAL_AuditTrial
    Dim objSecurity As New WELNONO.SAM.ClsSecurity
    Dim ObjWELNONO As New WELNONO.DAL_WELNONO.clsWELNONO
    Dim objXmlMsg As New WELNONOFRW.FRW.TTXMLMessage.clsXMLMessage
    Dim ObjOmMgr As New OM_MainPage
    ''' <summary>
    ''' An array declared without bounds, so it is Nothing until assigned or given elements with
    ''' ReDim; indexing it before then throws.
    ''' </summary>
    Dim ColnEntVar() As Collection
    Dim objOMan As New WELNONO.CUS.OM.clsOM_CusDirDet
    ''For Redirects
    Dim IsChildPage As Boolean
    ''' <summary>
    ''' Starts as Nothing, as IsChildPage starts as False; a value needed across postbacks has to be
    ''' restored from a hidden field or other request state.
    ''' </summary>
    Dim ActionTag As String
    Dim objErr As New WELNONOFRW.FRW.TTErrorHandler.ErrorHandler
    Dim objTdll As New WELNONOFRW.FRW.TTDeveloper.StrManip
    ' Tool Bar Variable
    Dim blnHasChildPage As Boolean = False
    ''' <summary>
    ''' Holds a bare file name with no path, so it resolves relative to the current request's folder
    ''' if used as a URL.
    ''' </summary>
    Dim StrOpenPageName As String = "UL_DirectorDetail_View.aspx"
    ''' <summary>
    ''' Matches this page's own file name, so renaming the page file means changing this string as
    ''' well.
    ''' </summary>
    Dim StrAddPageName As String = "UL_DirectorDetail_Add.aspx"

    ''' <summary>
    ''' Empty body: all setup shown here happens in field initializers, which Visual Basic runs
    ''' before this body, in the order the fields are declared.
    ''' </summary>
    Public Sub New()
    End Sub

    <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
    End Sub
End Class
