Imports System.Xml
Imports System.Data
Imports System.Web
Imports System.Web.UI
Imports System.Web.UI.Page
Imports WELNONOFRW.FRW.TTAuditTrail
Imports System.Web.UI.WebControls
Imports TTControls.WebControls.TTExcelReader
Imports WELNONO.OM_Loans.OM_Nach_mst_Add
Imports WELNONO.DAL_WELNONO.clsWELNONO
Partial Public Class UL_Nach_mst_Add
    Inherits System.Web.UI.Page

#Region "PageLevelDeclaration"
    ''' <summary>
    ''' ASP.NET fills each Protected WithEvents field with the markup control whose id has the same
    ''' name. If a field or its control is renamed alone, the field stays Nothing at run time.
    ''' WithEvents lets methods attach through Handles clauses, so removing it breaks any such
    ''' clause at compile time.
    ''' </summary>
    Protected WithEvents btnChildMnu As System.Web.UI.HtmlControls.HtmlInputButton
    ''' <summary>
    ''' A server handler for one of these HtmlInputButton fields attaches to its ServerClick event,
    ''' which ASP.NET raises during postback event processing, after the page's Load event has run.
    ''' </summary>
    Protected WithEvents BtnParent As System.Web.UI.HtmlControls.HtmlInputButton
    Protected WithEvents BtnClose As System.Web.UI.HtmlControls.HtmlInputButton
    Protected WithEvents BtnHome As System.Web.UI.HtmlControls.HtmlInputButton
    Protected WithEvents BtnLogout As System.Web.UI.HtmlControls.HtmlInputButton
    Protected WithEvents BtnExit As System.Web.UI.HtmlControls.HtmlInputButton
    Protected WithEvents BtnHelp As System.Web.UI.HtmlControls.HtmlInputButton
    Protected WithEvents btnGetIt As System.Web.UI.HtmlControls.HtmlInputButton
    ''' <summary>
    ''' The Xml control writes its XML source at render time, passed through an XSLT transform when
    ''' one is set, so its document or transform must be assigned before the page renders.
    ''' </summary>
    Protected WithEvents Xml1 As System.Web.UI.WebControls.Xml
    Protected WithEvents Xml2 As System.Web.UI.WebControls.Xml
    ''' <summary>
    ''' A Label keeps its Text in view state when view state is enabled, so a message set on one
    ''' request still shows on the next postback unless it is cleared.
    ''' </summary>
    Protected WithEvents msgvalue As System.Web.UI.WebControls.Label
    Protected WithEvents btnGHUHidden As System.Web.UI.HtmlControls.HtmlInputButton
    ''' <summary>
    ''' Hidden inputs post their values back with the form, which is how state crosses requests on
    ''' this page. A value set on the server reaches the browser only if it is set before the page
    ''' renders.
    ''' </summary>
    Protected WithEvents HDNCommon As System.Web.UI.HtmlControls.HtmlInputHidden
    Protected WithEvents HdnPageQryStrVal As System.Web.UI.HtmlControls.HtmlInputHidden
    Protected WithEvents HDNnature As System.Web.UI.HtmlControls.HtmlInputHidden
    Protected WithEvents HDNeligible As System.Web.UI.HtmlControls.HtmlInputHidden
    Protected WithEvents HdnScrType As System.Web.UI.HtmlControls.HtmlInputHidden
    Protected WithEvents HdnErrMsgvalue As System.Web.UI.HtmlControls.HtmlInputHidden
    Protected WithEvents btnHdnErrMsg As System.Web.UI.HtmlControls.HtmlInputButton
    ''' <summary>
    ''' Unlike the hidden fields, txtGetIt is a visible text input, but it reaches the server the
    ''' same way: its Value holds whatever the browser posted.
    ''' </summary>
    Protected WithEvents txtGetIt As System.Web.UI.HtmlControls.HtmlInputText
    Protected WithEvents btnToolHidden As System.Web.UI.HtmlControls.HtmlInputButton
    ''' <summary>
    ''' ToolTxt and PrevToolTxt post back together in the same form, so code on the server that
    ''' compares them sees both values from the same request.
    ''' </summary>
    Protected WithEvents ToolTxt As System.Web.UI.HtmlControls.HtmlInputHidden
    Protected WithEvents PrevToolTxt As System.Web.UI.HtmlControls.HtmlInputHidden
    Protected WithEvents HdnErrMsgTxt As System.Web.UI.HtmlControls.HtmlInputHidden
    Protected WithEvents HdnMenuID As System.Web.UI.HtmlControls.HtmlInputHidden
    Protected WithEvents HdnScreenID As System.Web.UI.HtmlControls.HtmlInputHidden
    Protected WithEvents Hdnxml As System.Web.UI.HtmlControls.HtmlInputHidden
    Protected WithEvents hdndt As System.Web.UI.HtmlControls.HtmlInputHidden

    ''' <summary>
    ''' LBLCmpName is a Label, so it is filled through Text, while the table cells below are filled
    ''' through InnerText or InnerHtml.
    ''' </summary>
    Protected WithEvents LBLCmpName As System.Web.UI.WebControls.Label
    ''' <summary>
    ''' These cells are server-side td elements; InnerText HTML-encodes what is written, InnerHtml
    ''' writes it as raw markup, and setting either one replaces any child content from the markup.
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
    ''' <summary>
    ''' sbProcess is a Label rather than a cell like its neighbours, so it is filled through Text,
    ''' not InnerText or InnerHtml.
    ''' </summary>
    Protected WithEvents sbProcess As System.Web.UI.WebControls.Label
    Protected WithEvents HdnStrTag As System.Web.UI.HtmlControls.HtmlInputHidden
    Protected WithEvents HDN_HDU_PK_ID As System.Web.UI.HtmlControls.HtmlInputHidden
    Protected WithEvents HDNDynTlBrChange As System.Web.UI.HtmlControls.HtmlInputHidden
    Protected WithEvents HDN_URL As System.Web.UI.HtmlControls.HtmlInputHidden

    Protected WithEvents HDNDisableAll As System.Web.UI.HtmlControls.HtmlInputHidden

    ''' <summary>
    ''' Once a DropDownList has items, setting SelectedValue to a value not among them throws
    ''' ArgumentOutOfRangeException, so items must be bound before a stored value is selected; items
    ''' survive postbacks only through view state.
    ''' </summary>
    Protected WithEvents CBOAgentStatus As System.Web.UI.WebControls.DropDownList
    Protected WithEvents CBONatrserv As System.Web.UI.WebControls.DropDownList
    Protected WithEvents DTXTBrID As System.Web.UI.WebControls.TextBox
    Protected WithEvents LCBOAgentStatus As System.Web.UI.WebControls.Label
    Protected WithEvents LTTDExpiryDate_TEXT As System.Web.UI.WebControls.Label
    Protected WithEvents LTTDJoinDate_TEXT As System.Web.UI.WebControls.Label
    Protected WithEvents LTXTNatrserv As System.Web.UI.WebControls.Label
    Protected WithEvents LTXTAgentID As System.Web.UI.WebControls.Label
    Protected WithEvents LTXTAcctID As System.Web.UI.WebControls.Label
    Protected WithEvents LTXTNACAcct As System.Web.UI.WebControls.Label
    Protected WithEvents LTXTMandate As System.Web.UI.WebControls.Label
    Protected WithEvents LTXTAction As System.Web.UI.WebControls.Label
    Protected WithEvents LTXTActype As System.Web.UI.WebControls.Label
    Protected WithEvents LTXTIfsc As System.Web.UI.WebControls.Label
    Protected WithEvents LTXTelephone As System.Web.UI.WebControls.Label
    Protected WithEvents LTXTAcct As System.Web.UI.WebControls.Label
    Protected WithEvents LTXTAgentName As System.Web.UI.WebControls.Label
    Protected WithEvents LTXTBrID As System.Web.UI.WebControls.Label
    Protected WithEvents LTXTTDSLimit As System.Web.UI.WebControls.Label
    Protected WithEvents LTXTMobileno As System.Web.UI.WebControls.Label

    'End of Page Level Declarations

#End Region

#Region "Page Event Handlers"


#End Region

    ''' <summary>
    ''' These declarations sit after the regions rather than inside them; a region only folds text
    ''' in the editor, so where a field sits changes nothing when the code compiles or runs.
    ''' </summary>
    Protected WithEvents LTXTBank As System.Web.UI.WebControls.Label
    Protected WithEvents LTXTBranch As System.Web.UI.WebControls.Label
    Protected WithEvents LTXTAcctno As System.Web.UI.WebControls.Label
    ''' <summary>
    ''' ASP.NET assigns the markup control with this id to this field, so that control must be a
    ''' TTtext.FRW.TTtext or a type derived from it.
    ''' </summary>
    Protected WithEvents TXTFatherName As TTtext.FRW.TTtext
    Protected WithEvents TXTAction As TTtext.FRW.TTtext
    Protected WithEvents TXTdebitamt As TTtext.FRW.TTtext
    Protected WithEvents TXTMaxamt As TTtext.FRW.TTtext
    Protected WithEvents TXTLegacct As TTtext.FRW.TTtext
    Protected WithEvents TXTNacus As TTtext.FRW.TTtext
    Protected WithEvents TXTBname As TTtext.FRW.TTtext
    Protected WithEvents TXTFre As TTtext.FRW.TTtext
    ''' <summary>
    ''' TXTEmail is a plain TextBox; its Text holds the posted value once postback data is loaded,
    ''' and that happens before Load runs.
    ''' </summary>
    Protected WithEvents TXTEmail As System.Web.UI.WebControls.TextBox
    Protected WithEvents TxtApprove As System.Web.UI.WebControls.TextBox
    Protected WithEvents TXTTDSSECTION As System.Web.UI.WebControls.TextBox
    Protected WithEvents TXTELIPERC As System.Web.UI.WebControls.TextBox
    Protected WithEvents TXTELIGOV As System.Web.UI.WebControls.TextBox
    Protected WithEvents TXTPERC As System.Web.UI.WebControls.TextBox
    Protected WithEvents TXTREGNO As System.Web.UI.WebControls.TextBox
    Protected WithEvents TXTImage As System.Web.UI.WebControls.TextBox
    Protected WithEvents TXTPrdID As System.Web.UI.WebControls.TextBox
    Protected WithEvents TXTBank As TTtext.FRW.TTtext
    Protected WithEvents TXTBranch As TTtext.FRW.TTtext
    Protected WithEvents TXTAcctno As TTtext.FRW.TTtext
    Protected WithEvents VTXTConstCode As System.Web.UI.WebControls.Label
    Protected WithEvents CBOEligible As System.Web.UI.WebControls.DropDownList
    Protected WithEvents CBOActype As System.Web.UI.WebControls.DropDownList
    ''' <summary>
    ''' Day, month and year are chosen in separate lists, so combinations that are not real dates
    ''' can be posted: for example day 31 with month 2 makes New DateTime(year, 2, 31) throw
    ''' ArgumentOutOfRangeException.
    ''' </summary>
    Protected WithEvents TTDSday As System.Web.UI.WebControls.DropDownList
    Protected WithEvents TTDSMonth As System.Web.UI.WebControls.DropDownList
    Protected WithEvents TTDSYear As System.Web.UI.WebControls.DropDownList
    ''' <summary>
    ''' The second set of day, month and year lists allows the same invalid combinations as the
    ''' first set, and nothing here ties one set's date to the other's.
    ''' </summary>
    Protected WithEvents TTDEday As System.Web.UI.WebControls.DropDownList
    Protected WithEvents TTDEmonth As System.Web.UI.WebControls.DropDownList
    Protected WithEvents TTDEyear As System.Web.UI.WebControls.DropDownList
    Protected WithEvents TTDCycle As System.Web.UI.WebControls.DropDownList
    Protected WithEvents CBOTDSSECTION As System.Web.UI.WebControls.DropDownList
    Protected WithEvents CBOResidential As System.Web.UI.WebControls.DropDownList
    Protected WithEvents TXTGlHeadID As System.Web.UI.WebControls.TextBox
    ''' <summary>
    ''' excycleid is a hidden input declared among the visible controls; its Value round-trips only
    ''' if the markup holds an input with this id marked runat=server.
    ''' </summary>
    Protected WithEvents excycleid As System.Web.UI.HtmlControls.HtmlInputHidden

    ''' <summary>
    ''' The Web Form designer expects this placeholder declaration, so leave it in place.
    ''' </summary>
    Private designerPlaceholderDeclaration As System.Object

    ''' <summary>
    ''' These fields belong to the page instance, and ASP.NET creates a new instance for each
    ''' request, so every request starts with the strings and the DataSet as Nothing and IsChildPage
    ''' as False.
    ''' </summary>
    Dim strlang As String
    Dim StrRtnErrMsg As String
    Dim StrXmlCaption As String
    Dim StrDetXmlSchema As String
    ''' <summary>
    ''' Until something assigns dsFlds, reading Tables or any other member on it throws
    ''' NullReferenceException.
    ''' </summary>
    Dim dsFlds As System.Data.DataSet
    ''' <summary>
    ''' This is an array of Collection declared without bounds. It stays Nothing until ReDim or
    ''' assignment, so indexing it before then throws.
    ''' </summary>
    Dim ColnEntVar() As Collection
    ''' <summary>
    ''' StrScrType is a plain string, while HdnScrType is a posted hidden input; only the hidden
    ''' input carries a value from one request to the next.
    ''' </summary>
    Dim StrScrType As String
    Dim IsChildPage As Boolean
    ''' <summary>
    ''' ActionTag, like the other private fields here, is lost when the request ends, so a value it
    ''' must keep across postbacks has to be copied into a hidden input before rendering.
    ''' </summary>
    Dim ActionTag As String

End Class
