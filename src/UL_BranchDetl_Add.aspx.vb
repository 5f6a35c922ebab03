' Declares the server-side fields of an ASP.NET Web Forms page class and no methods, so this code
' fixes no call order. The fields are handles to navigation buttons, hidden inputs, XML and
' status-bar display controls, and the entry controls for account, branch and product keys, asset,
' tax, guarantee, insurance, closure, remark and branch premises details. Every control field is
' Protected WithEvents, so the page class ASP.NET builds from the markup can assign it when a
' runat server control with the same id exists, and methods of this class can attach handlers with
' Handles clauses. The private fields at the end hold per-request state that starts at default
' values each time a page instance is created.
Imports System.Data
Imports Validations
Imports WELNONOFRW.FRW.TTDeveloper
Imports WELNONOFRW.FRW
Imports WELNONO.OM_CSValAndOper
Imports System.Web.UI
Imports WELNONO.OM_CustInfo
Imports WELNONO.DAl_CustInfo
Imports System.Xml
Imports Microsoft.VisualBasic

Imports WELNONO.DAL_WELNONO

Partial Public Class UL_BranchDetl_Add
    Inherits System.Web.UI.Page

    ''' <summary>
    ''' These HtmlInputButton fields wrap plain HTML input buttons; because they are declared
    ''' WithEvents, a method of this class can handle their ServerClick event with a Handles clause,
    ''' and that event can only be raised on a postback from a control rendered with runat server
    ''' and a matching id.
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
    ''' Xml web controls render an XML document, optionally through an XSLT transform, from whatever
    ''' document and transform are set on them before rendering; if none is set they render nothing.
    ''' </summary>
    Protected WithEvents Xml1 As System.Web.UI.WebControls.Xml
    Protected WithEvents Xml2 As System.Web.UI.WebControls.Xml
    ''' <summary>
    ''' A Label renders its Text as a span, so a message placed here appears only in the response in
    ''' which it is set, unless view state keeps it across postbacks.
    ''' </summary>
    Protected WithEvents msgvalue As System.Web.UI.WebControls.Label
    Protected WithEvents btnGHUHidden As System.Web.UI.HtmlControls.HtmlInputButton
    ''' <summary>
    ''' HtmlInputHidden values travel with the posted form, so on a postback the server reads
    ''' whatever Value the last render or client script left in the field; they carry state between
    ''' the browser and the server but the browser can change them, so a value read here is only
    ''' what the client sent.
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
    ''' HtmlTableCell fields let server code set the InnerText or InnerHtml of a cell; these cells
    ''' are display targets only and post nothing back with the form.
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
    Protected WithEvents HDNDynTlBrChange As System.Web.UI.HtmlControls.HtmlInputHidden
    Protected WithEvents HDN_URL As System.Web.UI.HtmlControls.HtmlInputHidden
    Protected WithEvents HDNDisableAll As System.Web.UI.HtmlControls.HtmlInputHidden
    ''' <summary>
    ''' DataBound TextBox fields; across the class each of the seven TextBoxes prefixed DTXT has an
    ''' HtmlInputButton prefixed TTFTXT with the same suffix, for example DTXTBrID with TTFTXTBrID
    ''' and DTXTOldAcctLink with TTFTXTOldAcctLink.
    ''' </summary>
    Protected WithEvents DTXTAccountID As System.Web.UI.WebControls.TextBox
    Protected WithEvents DTXTBrID As System.Web.UI.WebControls.TextBox
    Protected WithEvents DTXTPrdID As System.Web.UI.WebControls.TextBox
    Protected WithEvents HDNOprBrId As System.Web.UI.HtmlControls.HtmlInputHidden
    ''' <summary>
    ''' Labels prefixed L and V sit beside the entry control with the same suffix; TXTBrID, for
    ''' example, has LTXTBrID, DTXTBrID, VTXTBrID and TTFTXTBrID declared alongside it.
    ''' </summary>
    Protected WithEvents LTXTAccountID As System.Web.UI.WebControls.Label
    Protected WithEvents LTXTBrID As System.Web.UI.WebControls.Label
    Protected WithEvents LTXTPrdID As System.Web.UI.WebControls.Label
    Protected WithEvents TTFTXTAccountID As System.Web.UI.HtmlControls.HtmlInputButton
    Protected WithEvents TTFTXTBrID As System.Web.UI.HtmlControls.HtmlInputButton
    Protected WithEvents TTFTXTPrdID As System.Web.UI.HtmlControls.HtmlInputButton
    ''' <summary>
    ''' The Global qualifier makes TTtext resolve from the root namespace, so an imported namespace
    ''' with a member of the same name cannot change which type this field uses; the same holds for
    ''' every TTtext and TTDateWeb field below.
    ''' </summary>
    Protected WithEvents TXTBrID As Global.TTtext.FRW.TTtext
    Protected WithEvents VTXTBrID As System.Web.UI.WebControls.Label
    Protected WithEvents VTXTPrdID As System.Web.UI.WebControls.Label
    Protected WithEvents LTXTPGCaption As System.Web.UI.WebControls.Label
    Protected WithEvents btnHidden As System.Web.UI.HtmlControls.HtmlInputButton
    ''' <summary>
    ''' HtmlGenericControl wraps an element such as a div; setting Visible to False on the server
    ''' stops that element and everything inside it from being rendered at all, not merely hiding it
    ''' in the browser.
    ''' </summary>
    Protected WithEvents divDet As System.Web.UI.HtmlControls.HtmlGenericControl
    Protected WithEvents divKeyF As System.Web.UI.HtmlControls.HtmlGenericControl
    Protected WithEvents TxtInsuranceCompanyValue As Global.TTtext.FRW.TTtext
    Protected WithEvents TxtInsuranceValue As Global.TTtext.FRW.TTtext
    Protected WithEvents TxtPremiumPaid As Global.TTtext.FRW.TTtext
    Protected WithEvents HDNDate As System.Web.UI.HtmlControls.HtmlInputHidden
    Protected WithEvents LTXTGN_AssetDetails As System.Web.UI.WebControls.Label
    Protected WithEvents LTXTAssetSubCategory As System.Web.UI.WebControls.Label
    Protected WithEvents TXTAssetSubCategory As Global.TTtext.FRW.TTtext
    Protected WithEvents DTXTAssetSubCategory As System.Web.UI.WebControls.TextBox
    Protected WithEvents VTXTAssetSubCategory As System.Web.UI.WebControls.Label
    Protected WithEvents LTXTAssetDesc As System.Web.UI.WebControls.Label
    Protected WithEvents TXTAssetDesc As Global.TTtext.FRW.TTtext
    Protected WithEvents VTXTAssetDesc As System.Web.UI.WebControls.Label
    Protected WithEvents LTXTSellerCode As System.Web.UI.WebControls.Label
    Protected WithEvents TXTSellerCode As Global.TTtext.FRW.TTtext
    Protected WithEvents DTXTSellerCode As System.Web.UI.WebControls.TextBox
    Protected WithEvents VTXTSellerCode As System.Web.UI.WebControls.Label
    Protected WithEvents LCBOAssetType As System.Web.UI.WebControls.Label
    ''' <summary>
    ''' A DropDownList keeps its items and selection in view state, so its items must be filled
    ''' before the selection is read on a postback or SelectedValue comes back empty.
    ''' </summary>
    Protected WithEvents CBOAssetType As System.Web.UI.WebControls.DropDownList
    Protected WithEvents VCBOAssetType As System.Web.UI.WebControls.Label
    Protected WithEvents LTXTInvoiceNo As System.Web.UI.WebControls.Label
    Protected WithEvents TXTInvoiceNo As Global.TTtext.FRW.TTtext
    Protected WithEvents VTXTInvoiceNo As System.Web.UI.WebControls.Label
    ''' <summary>
    ''' TTDateWeb fields are date entry controls, each followed by a V label whose name ends in
    ''' _TEXT and most preceded by an L label with the same ending.
    ''' </summary>
    Protected WithEvents TTDInvoiceDate As Global.TTDateWeb.TTControl.TTDateWeb
    Protected WithEvents VTTDInvoiceDate_TEXT As System.Web.UI.WebControls.Label
    Protected WithEvents LTTDDateOfPurchase_TEXT As System.Web.UI.WebControls.Label
    Protected WithEvents TTDDateOfPurchase As Global.TTDateWeb.TTControl.TTDateWeb
    Protected WithEvents VTTDDateOfPurchase_TEXT As System.Web.UI.WebControls.Label
    Protected WithEvents LTTDDateOfInstall_TEXT As System.Web.UI.WebControls.Label
    Protected WithEvents TTDDateOfInstall As Global.TTDateWeb.TTControl.TTDateWeb
    Protected WithEvents VTTDDateOfInstall_TEXT As System.Web.UI.WebControls.Label
    Protected WithEvents LTXTQty As System.Web.UI.WebControls.Label
    ''' <summary>
    ''' Quantity, price-for-quantity and total price are separate controls; nothing declared in this
    ''' class ties their values together.
    ''' </summary>
    Protected WithEvents TXTQty As Global.TTtext.FRW.TTtext
    Protected WithEvents VTXTQty As System.Web.UI.WebControls.Label
    Protected WithEvents LTXTPriceForQty As System.Web.UI.WebControls.Label
    Protected WithEvents TXTPriceForQty As Global.TTtext.FRW.TTtext
    Protected WithEvents VTXTPriceForQty As System.Web.UI.WebControls.Label
    Protected WithEvents LTXTTotalPrice As System.Web.UI.WebControls.Label
    Protected WithEvents TXTTotalPrice As Global.TTtext.FRW.TTtext
    Protected WithEvents LTXTBasePrice As System.Web.UI.WebControls.Label
    Protected WithEvents TXTBasePrice As Global.TTtext.FRW.TTtext
    ''' <summary>
    ''' Each tax amount box is paired with a box of the same name ending in Per, the TDS pair being
    ''' TXTTDS and TXTTDSTPer; the pairing exists only in the names here, and no code in this class
    ''' keeps the two values consistent.
    ''' </summary>
    Protected WithEvents LTXTCGST As System.Web.UI.WebControls.Label
    Protected WithEvents TXTCGST As Global.TTtext.FRW.TTtext
    Protected WithEvents LTXTCGSTPer As System.Web.UI.WebControls.Label
    Protected WithEvents TXTCGSTPer As Global.TTtext.FRW.TTtext
    Protected WithEvents LTXTSGST As System.Web.UI.WebControls.Label
    Protected WithEvents TXTSGST As Global.TTtext.FRW.TTtext
    Protected WithEvents LTXTSGSTPer As System.Web.UI.WebControls.Label
    Protected WithEvents TXTSGSTPer As Global.TTtext.FRW.TTtext
    Protected WithEvents LTXTUTGST As System.Web.UI.WebControls.Label
    Protected WithEvents TXTUTGST As Global.TTtext.FRW.TTtext
    Protected WithEvents LTXTUTGSTPer As System.Web.UI.WebControls.Label
    Protected WithEvents TXTUTGSTPer As Global.TTtext.FRW.TTtext
    Protected WithEvents LTXTIGST As System.Web.UI.WebControls.Label
    Protected WithEvents TXTIGST As Global.TTtext.FRW.TTtext
    Protected WithEvents LTXTIGSTPer As System.Web.UI.WebControls.Label
    Protected WithEvents TXTIGSTPer As Global.TTtext.FRW.TTtext
    Protected WithEvents LTXTTDS As System.Web.UI.WebControls.Label
    Protected WithEvents TXTTDS As Global.TTtext.FRW.TTtext
    Protected WithEvents LTXTTDSTPer As System.Web.UI.WebControls.Label
    Protected WithEvents TXTTDSTPer As Global.TTtext.FRW.TTtext
    Protected WithEvents LTXTNumber As System.Web.UI.WebControls.Label
    Protected WithEvents TXTNumber As Global.TTtext.FRW.TTtext
    Protected WithEvents LTXTGN_GuranteeDetails As System.Web.UI.WebControls.Label
    Protected WithEvents LTXTServiceProvider As System.Web.UI.WebControls.Label
    Protected WithEvents TXTServiceProvider As Global.TTtext.FRW.TTtext
    Protected WithEvents DTXTServiceProvider As System.Web.UI.WebControls.TextBox
    Protected WithEvents VTXTServiceProvider As System.Web.UI.WebControls.Label
    Protected WithEvents LTXTGuranteePeriod As System.Web.UI.WebControls.Label
    ''' <summary>
    ''' The guarantee period is a free text control and the expiry date a separate date control, so
    ''' neither value is derived from the other by anything declared here.
    ''' </summary>
    Protected WithEvents TXTGuranteePeriod As Global.TTtext.FRW.TTtext
    Protected WithEvents VTXTGuranteePeriod As System.Web.UI.WebControls.Label
    Protected WithEvents LTTDGuranteeExpDate_TEXT As System.Web.UI.WebControls.Label
    Protected WithEvents TTDGuranteeExpDate As Global.TTDateWeb.TTControl.TTDateWeb
    Protected WithEvents VTTDGuranteeExpDate_TEXT As System.Web.UI.WebControls.Label
    Protected WithEvents Label1 As System.Web.UI.WebControls.Label
    Protected WithEvents LTXTPolicyNo As System.Web.UI.WebControls.Label
    ''' <summary>
    ''' The policy number box is named TxtPolicyNo, with a lower-case xt, unlike most TXT-prefixed
    ''' fields; the parser matches control ids to field names without regard to case, so a markup id
    ''' of TXTPolicyNo would still fill it.
    ''' </summary>
    Protected WithEvents TxtPolicyNo As Global.TTtext.FRW.TTtext
    Protected WithEvents LTXTDateOfInsurance As System.Web.UI.WebControls.Label
    Protected WithEvents TTDDateOfInsurance As Global.TTDateWeb.TTControl.TTDateWeb
    Protected WithEvents VTTDDateOfInsurance_TEXT As System.Web.UI.WebControls.Label
    Protected WithEvents LTXTDateOfExpiry As System.Web.UI.WebControls.Label
    Protected WithEvents TTDDateOfExpiry As Global.TTDateWeb.TTControl.TTDateWeb
    Protected WithEvents VTTDDateOfExpiry_TEXT As System.Web.UI.WebControls.Label
    Protected WithEvents LTXTInsuranceCompanyValue As System.Web.UI.WebControls.Label
    Protected WithEvents LTXTInsuranceValue As System.Web.UI.WebControls.Label
    Protected WithEvents LTXTPremiumPaid As System.Web.UI.WebControls.Label
    Protected WithEvents LTXTProvForDepre As System.Web.UI.WebControls.Label
    Protected WithEvents TXTProvForDepre As Global.TTtext.FRW.TTtext
    Protected WithEvents LTXTClosureMode As System.Web.UI.WebControls.Label
    Protected WithEvents TXTClosureMode As Global.TTtext.FRW.TTtext
    Protected WithEvents LTTDClosureDate_TEXT As System.Web.UI.WebControls.Label
    Protected WithEvents TTDClosureDate As Global.TTDateWeb.TTControl.TTDateWeb
    Protected WithEvents VTTDClosureDate_TEXT As System.Web.UI.WebControls.Label
    Protected WithEvents LTXTOldAcctLink As System.Web.UI.WebControls.Label
    Protected WithEvents TXTOldAcctLink As Global.TTtext.FRW.TTtext
    Protected WithEvents DTXTOldAcctLink As System.Web.UI.WebControls.TextBox
    Protected WithEvents VTXTOldAcctLink As System.Web.UI.WebControls.Label
    Protected WithEvents LMULSplRmk1 As System.Web.UI.WebControls.Label
    ''' <summary>
    ''' Two separate multi-line remark boxes, each with its own L label and no V label.
    ''' </summary>
    Protected WithEvents MULSplRmk1 As System.Web.UI.WebControls.TextBox
    Protected WithEvents LMULSplRmk2 As System.Web.UI.WebControls.Label
    Protected WithEvents MULSplRmk2 As System.Web.UI.WebControls.TextBox
    ''' <summary>
    ''' These four buttons pair with DTXTAssetSubCategory, DTXTSellerCode, DTXTServiceProvider and
    ''' DTXTOldAcctLink by suffix.
    ''' </summary>
    Protected WithEvents TTFTXTAssetSubCategory As System.Web.UI.HtmlControls.HtmlInputButton
    Protected WithEvents TTFTXTSellerCode As System.Web.UI.HtmlControls.HtmlInputButton
    Protected WithEvents TTFTXTServiceProvider As System.Web.UI.HtmlControls.HtmlInputButton
    Protected WithEvents TTFTXTOldAcctLink As System.Web.UI.HtmlControls.HtmlInputButton
    Protected WithEvents LTXTHardDiskCapacity As System.Web.UI.WebControls.Label
    Protected WithEvents LTXTRamCapacity As System.Web.UI.WebControls.Label
    Protected WithEvents LTXTSpeed As System.Web.UI.WebControls.Label
    Protected WithEvents TXTHardDiskCapacity As Global.TTtext.FRW.TTtext
    Protected WithEvents TXTRamCapacity As Global.TTtext.FRW.TTtext
    Protected WithEvents TXTSpeed As Global.TTtext.FRW.TTtext
    Protected WithEvents LTTDInvoiceDate_TEXT As System.Web.UI.WebControls.Label
    Protected WithEvents cboCategory As System.Web.UI.WebControls.DropDownList
    ''' <summary>
    ''' Branch premises fields, from branch name and address to the amount boxes for carpet, rental
    ''' deposit, rent and maintenance, are all free text TTtext controls.
    ''' </summary>
    Protected WithEvents TXTBrName As Global.TTtext.FRW.TTtext
    Protected WithEvents TXTBraddress As Global.TTtext.FRW.TTtext
    Protected WithEvents TXTLndLodName As Global.TTtext.FRW.TTtext
    Protected WithEvents TXTLPCertain As Global.TTtext.FRW.TTtext
    Protected WithEvents TXTLPOption As Global.TTtext.FRW.TTtext
    Protected WithEvents TXTRentInceYr As Global.TTtext.FRW.TTtext
    Protected WithEvents TXTRentIncePercent As Global.TTtext.FRW.TTtext
    Protected WithEvents TXTCarpet As Global.TTtext.FRW.TTtext
    Protected WithEvents TXTRentalDpt As Global.TTtext.FRW.TTtext
    Protected WithEvents TXTRent As Global.TTtext.FRW.TTtext
    Protected WithEvents TXTMtc As Global.TTtext.FRW.TTtext
    ''' <summary>
    ''' The two TTDLFrom and TTDLTo date controls are independent, so nothing in this class requires
    ''' the first date to fall before the second.
    ''' </summary>
    Protected WithEvents TTDLFrom As Global.TTDateWeb.TTControl.TTDateWeb
    Protected WithEvents TTDLTo As Global.TTDateWeb.TTControl.TTDateWeb

    ''' <summary>
    ''' Typed Object and Private, this field holds Nothing until assigned, and code outside this
    ''' class cannot reach it.
    ''' </summary>
    Private designerPlaceholderDeclaration As System.Object

    ''' <summary>
    ''' Dim at class level makes these fields Private instance members; a new page instance is
    ''' created for each request, so their values never survive from one postback to the next.
    ''' </summary>
    Dim ActionTag As String
    Dim strlang As String
    Dim StrRtnErrMsg As String
    Dim StrXmlCaption As String
    Dim StrDetXmlSchema As String
    ''' <summary>
    ''' The DataSet starts as Nothing, so any code reading its Tables before assigning it raises a
    ''' NullReferenceException.
    ''' </summary>
    Dim dsFlds As DataSet
    ''' <summary>
    ''' Declared with empty parentheses, this is an array reference that stays Nothing until ReDim
    ''' or an assignment gives it elements; reading ColnEntVar(0) before that raises a
    ''' NullReferenceException.
    ''' </summary>
    Dim ColnEntVar() As Collection

    Dim StrScrType As String
    ''' <summary>
    ''' A Boolean field defaults to False, so a page instance counts as not a child page until code
    ''' sets this flag.
    ''' </summary>
    Dim IsChildPage As Boolean

End Class
