' Declares the server controls and helper objects of an ASP.NET page class that inherits Page, and
' adds no behaviour of its own. The controls are WithEvents fields that the page framework fills
' from the markup by matching control IDs, so each field name has to match an ID there. The Dim
' fields below them are private per-instance state. Their initializers run in declaration order
' each time the page object is constructed, and ASP.NET builds a new page object for every
' request, so no field here carries state from one request to the next.
Imports System.Xml
Imports System.Data
Imports System.Web.UI
Imports System.Web.UI.WebControls
Imports System.Web
Imports System.Web.HttpServerUtility
Imports System.Web.UI.HtmlControls
Imports WELNONOFRW.FRW.TTAuditTrail
Imports WELNONOFRW.FRW.TTErrorHandler
Imports WELNONOFRW.FRW.TTXMLMessage
Imports WELNONOFRW.FRW.TTDeveloper
Imports WELNONO.DAL_WELNONO
Imports WELNONO.SAM
Imports WELNONO.OM_CustInfo
Imports WELNONOFRW.FRW.DataBase.DataAccess
Imports System.Web.Services
Imports System.Web.Services.Protocols
Imports System.Web.Script.Services
Imports System.Web.Services.WebService
Imports System.Web.HttpContext
Imports System.Security

Partial Public Class UL_Sales_Add
    Inherits System.Web.UI.Page

    ''' <summary>
    ''' WithEvents lets handlers bind to these controls through Handles clauses; renaming a field
    ''' without renaming the matching markup ID leaves it Nothing and breaks any handler bound to
    ''' it.
    ''' </summary>
    Protected WithEvents btnChildMnu As Global.System.Web.UI.HtmlControls.HtmlInputButton
    Protected WithEvents BtnParent As Global.System.Web.UI.HtmlControls.HtmlInputButton
    Protected WithEvents BtnClose As Global.System.Web.UI.HtmlControls.HtmlInputButton
    Protected WithEvents BtnHome As Global.System.Web.UI.HtmlControls.HtmlInputButton
    Protected WithEvents BtnLogout As Global.System.Web.UI.HtmlControls.HtmlInputButton
    Protected WithEvents BtnExit As Global.System.Web.UI.HtmlControls.HtmlInputButton
    Protected WithEvents BtnHelp As Global.System.Web.UI.HtmlControls.HtmlInputButton
    Protected WithEvents btnGetIt As Global.System.Web.UI.HtmlControls.HtmlInputButton
    ''' <summary>
    ''' These two Xml controls render XML content in the page; they are assigned from the markup
    ''' like the other controls.
    ''' </summary>
    Protected WithEvents Xml1 As Global.System.Web.UI.WebControls.Xml
    Protected WithEvents Xml2 As Global.System.Web.UI.WebControls.Xml
    Protected WithEvents msgvalue As Global.System.Web.UI.WebControls.Label
    Protected WithEvents btnGHUHidden As Global.System.Web.UI.HtmlControls.HtmlInputButton
    ''' <summary>
    ''' Each HtmlInputHidden renders an input of type hidden whose Value is posted back with the
    ''' form, which is how these fields can carry values between the browser and the server across
    ''' postbacks.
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
    ''' From here the controls form groups that share a suffix (for example TXTAcctID, LTXTAcctID,
    ''' VTXTAcctID, DTXTAcctID and TTFTXTAcctID), so a rename has to cover every member of a group
    ''' and its markup IDs.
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
    ''' <summary>
    ''' This field uses the project's own TTBusnOptions control type rather than a standard web
    ''' control.
    ''' </summary>
    Protected WithEvents TTBIntAcctTxn As Global.WELNONO.TTBusnOptions
    Protected WithEvents TTFTTNInsGrpID As Global.System.Web.UI.HtmlControls.HtmlInputButton
    Protected WithEvents TTFTXTAcctID As Global.System.Web.UI.HtmlControls.HtmlInputButton
    Protected WithEvents TTFTXTBrID As Global.System.Web.UI.HtmlControls.HtmlInputButton
    Protected WithEvents TTFTXTOprID As Global.System.Web.UI.HtmlControls.HtmlInputButton
    ''' <summary>
    ''' These fields use the TTtext control type from the TTtext.FRW namespace rather than the
    ''' standard TextBox.
    ''' </summary>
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
    Protected WithEvents LTXTDepreAmt As Global.System.Web.UI.WebControls.Label
    Protected WithEvents VTXTDepreAmt As Global.System.Web.UI.WebControls.Label
    Protected WithEvents TXTDepreAmt As Global.TTtext.FRW.TTtext

    ''' <summary>
    ''' This object is declared and never assigned in the code shown, so it stays Nothing.
    ''' </summary>
    Private designerPlaceholderDeclaration As System.Object

    ''' <summary>
    ''' This must stay declared before StrSeperator, because the next initializer calls it. If the
    ''' two were swapped, the call would run on Nothing and throw a NullReferenceException while the
    ''' page object is being built.
    ''' </summary>
    Dim objUIFunctions As New clsUIFunctions
    ''' <summary>
    ''' The delimiter is fetched once per page instance by passing the key "GetIt" to
    ''' FnGetDelimiter, so every use of StrSeperator in the same request sees the same value.
    ''' </summary>
    Dim StrSeperator As String = objUIFunctions.FnGetDelimiter("GetIt")

    Dim strlang As String
    ''' <summary>
    ''' dsXML starts as a new, empty DataSet, so code can add tables to it straight away without a
    ''' null check.
    ''' </summary>
    Dim dsXML As New DataSet
    ''' <summary>
    ''' The error message starts as an empty ERRMSG element, so it is already well-formed XML before
    ''' anything is added to it.
    ''' </summary>
    Dim StrErrMsg As String = "<ERRMSG></ERRMSG>"
    ''' <summary>
    ''' Both flags start False on every request, because the page object is rebuilt each time.
    ''' </summary>
    Dim blnAllowOverride As Boolean = False
    Dim StrRtnErrMsg As String
    Dim StrXmlCaption As String
    Dim StrDetXmlSchema As String
    ''' <summary>
    ''' dsFlds has no New, so it stays Nothing until something assigns it; reading it earlier throws
    ''' a NullReferenceException.
    ''' </summary>
    Dim dsFlds As DataSet
    Dim objAudTrl As New DAL_AuditTrial
    Dim objSecurity As New ClsSecurity
    Dim ObjWELNONO As New DAL_WELNONO.clsWELNONO
    Dim objXmlMsg As New clsXMLMessage
    Dim ObjOmMgr As New OM_MainPage
    ''' <summary>
    ''' The array is declared without a size, so ColnEntVar is Nothing until it is assigned or
    ''' ReDim'd.
    ''' </summary>
    Dim ColnEntVar() As Collection
    Dim StrScrType As String
    Dim objOMan As New OM_CustInfo.OM_Sales
    Dim IsChildPage As Boolean
    Dim ActionTag As String
    Dim objErr As New ErrorHandler
    Dim objTdll As New StrManip
    Dim blnHasChildPage As Boolean = False
    ''' <summary>
    ''' The two page file names are kept as plain strings, so renaming either .aspx file means
    ''' changing the matching literal here.
    ''' </summary>
    Dim StrOpenPageName As String = "UL_AcctTransaction_View.aspx"
    Dim StrAddPageName As String = "UL_Sales_Add.aspx"

    ''' <summary>
    ''' The constructor body is empty, but VB still runs every field initializer above (after the
    ''' base Page constructor) whenever an instance is created. That includes the FnGetDelimiter
    ''' call, so an exception there fails page construction.
    ''' </summary>
    Public Sub New()
    End Sub

    <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()

    End Sub

End Class
