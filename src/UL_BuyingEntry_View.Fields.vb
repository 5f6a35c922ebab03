' Declares the server controls that the page binds by ID, along with the helper objects and
' working values each page instance carries. The controls fall into three groups: hidden inputs
' and buttons that carry state and commands through each form post, caption labels paired with
' text or date inputs for the entry fields, and table cells and labels that show status values.
' Every helper is an instance field, so each request's new page object gets fresh copies and
' shares none between requests. Instance field initializers run in declaration order, and one
' initializer reads a helper declared above it, so the order of declarations matters.
Imports System.Web.UI.WebControls.WebControl
Imports System.Web.UI.WebControls
Imports System.Web.UI.HtmlControls
Imports WELNONOFRW.FRW
Imports System.Xml
Imports System.Data.SqlClient
Imports System.Web.UI

Partial Public Class UL_BuyingEntry_View
    Inherits System.Web.UI.Page

    ''' <summary>
    ''' WithEvents lets Handles clauses attach to these buttons' events. ASP.NET fills each
    ''' protected field from the markup control whose ID matches its name, so renaming a field means
    ''' renaming that ID too.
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
    ''' Hidden inputs post their values back with the form, so whatever the server writes into them
    ''' comes back on the next postback without any server-side session storage.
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
    ''' These table cells are written from the server as plain HTML cells, not as inputs, so their
    ''' contents are not posted back.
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
    Protected WithEvents HdnDynTlBrChange As Global.System.Web.UI.HtmlControls.HtmlInputHidden
    Protected WithEvents HDN_URL As Global.System.Web.UI.HtmlControls.HtmlInputHidden
    Protected WithEvents HDNDisableAll As Global.System.Web.UI.HtmlControls.HtmlInputHidden
    ''' <summary>
    ''' Each caption label is the input's name with an L prefix: LTXTQuantity goes with TXTQuantity,
    ''' and LTTDBuyDate_TEXT goes with TTDBuyDate. When adding a field, add both declarations and
    ''' both markup IDs.
    ''' </summary>
    Protected WithEvents LTTDBuyDate_TEXT As Global.System.Web.UI.WebControls.Label
    Protected WithEvents LTXTAcctID As Global.System.Web.UI.WebControls.Label
    Protected WithEvents LTXTBankAccount As Global.System.Web.UI.WebControls.Label
    Protected WithEvents LTXTBroker As Global.System.Web.UI.WebControls.Label
    Protected WithEvents LTXTBrokerageamt As Global.System.Web.UI.WebControls.Label
    Protected WithEvents LTXTChequeNo As Global.System.Web.UI.WebControls.Label
    Protected WithEvents LTXTFundType As Global.System.Web.UI.WebControls.Label
    Protected WithEvents LTXTInvestmentType As Global.System.Web.UI.WebControls.Label
    Protected WithEvents LTXTLockInType As Global.System.Web.UI.WebControls.Label
    Protected WithEvents LTXTNAVPrice As Global.System.Web.UI.WebControls.Label
    Protected WithEvents LTXTNetrate As Global.System.Web.UI.WebControls.Label
    Protected WithEvents LTXTQuantity As Global.System.Web.UI.WebControls.Label
    Protected WithEvents LTXTSTT As Global.System.Web.UI.WebControls.Label
    Protected WithEvents LTXTTotalValue As Global.System.Web.UI.WebControls.Label
    Protected WithEvents LTXTVoucherDate As Global.System.Web.UI.WebControls.Label
    Protected WithEvents LTXTVoucherNo As Global.System.Web.UI.WebControls.Label
    ''' <summary>
    ''' The buy date uses the TTDateWeb control, while every other entry field uses the TTtext
    ''' control type.
    ''' </summary>
    Protected WithEvents TTDBuyDate As Global.TTDateWeb.TTControl.TTDateWeb
    Protected WithEvents TXTAcctID As Global.TTtext.FRW.TTtext
    Protected WithEvents TXTBankAccount As Global.TTtext.FRW.TTtext
    Protected WithEvents TXTBroker As Global.TTtext.FRW.TTtext
    Protected WithEvents TXTBrokerageamt As Global.TTtext.FRW.TTtext
    Protected WithEvents TXTChequeNo As Global.TTtext.FRW.TTtext
    Protected WithEvents TXTFundType As Global.TTtext.FRW.TTtext
    Protected WithEvents TXTInvestmentType As Global.TTtext.FRW.TTtext
    Protected WithEvents TXTLockInType As Global.TTtext.FRW.TTtext
    Protected WithEvents TXTNAVPrice As Global.TTtext.FRW.TTtext
    Protected WithEvents TXTNetrate As Global.TTtext.FRW.TTtext
    Protected WithEvents TXTQuantity As Global.TTtext.FRW.TTtext
    Protected WithEvents TXTSTT As Global.TTtext.FRW.TTtext
    Protected WithEvents TXTTotalValue As Global.TTtext.FRW.TTtext
    Protected WithEvents TXTVoucherDate As Global.TTtext.FRW.TTtext
    Protected WithEvents TXTVoucherNo As Global.TTtext.FRW.TTtext
    ''' <summary>
    ''' Only the buy date and the account ID have a V-prefixed label alongside their L-prefixed
    ''' caption.
    ''' </summary>
    Protected WithEvents VTTDBuyDate_TEXT As Global.System.Web.UI.WebControls.Label
    Protected WithEvents VTXTAcctID As Global.System.Web.UI.WebControls.Label
    Protected WithEvents LTXTPGCaption As Global.System.Web.UI.WebControls.Label
    Protected WithEvents btnHidden As Global.System.Web.UI.HtmlControls.HtmlInputButton
    Protected WithEvents divKeyF As Global.System.Web.UI.HtmlControls.HtmlGenericControl

#Region " Web Form Designer Generated Code "

    <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()

    End Sub

    Private designerPlaceholderDeclaration As System.Object

#End Region


#Region "DECLARATION SECTION"

#Region "Common Variables"
    ''' <summary>
    ''' This line must stay above StrSeperator. Field initializers run top to bottom, so moving it
    ''' below would make FnGetDelimiter run on Nothing and throw NullReferenceException while the
    ''' page is being constructed.
    ''' </summary>
    Dim objUIFunctions As New clsUIFunctions
    ''' <summary>
    ''' The delimiter is fetched once per page instance by passing the key "GetIt" to
    ''' clsUIFunctions.
    ''' </summary>
    Dim StrSeperator As String = objUIFunctions.FnGetDelimiter("GetIt")
    Dim strlang As String
    ''' <summary>
    ''' dsXML starts as an empty DataSet. dsFlds, declared below, starts as Nothing, so it must be
    ''' assigned before any code reads from it.
    ''' </summary>
    Dim dsXML As New DataSet
    ''' <summary>
    ''' Starts as an empty ERRMSG element, so the error text is well-formed XML even before any
    ''' message is added.
    ''' </summary>
    Dim StrErrMsg As String = "<ERRMSG></ERRMSG>"
    ''' <summary>
    ''' Starts False and changes only if something sets it during the request.
    ''' </summary>
    Dim blnAllowOverride As Boolean = False
    Dim StrRtnErrMsg As String
    Dim StrXmlCaption As String
    Dim StrDetXmlSchema As String
    Dim dsFlds As DataSet

    ''' <summary>
    ''' These helpers are constructed with every page instance, whether or not the request that
    ''' created it ever uses them.
    ''' </summary>
    Dim objAudTrl As New WELNONOFRW.FRW.TTAuditTrail.DAL_AuditTrial
    Dim objSecurity As New WELNONO.SAM.ClsSecurity
    Dim ObjWELNONO As New WELNONO.DAL_WELNONO.clsWELNONO
    Dim objXmlMsg As New WELNONOFRW.FRW.TTXMLMessage.clsXMLMessage
    Dim ObjOmMgr As New OM_MainPage
    ''' <summary>
    ''' Declared without a size, so the array stays Nothing until something assigns it.
    ''' </summary>
    Dim ColnEntVar() As Collection
    Dim StrScrType As String
    Dim objErr As New WELNONOFRW.FRW.TTErrorHandler.ErrorHandler
    ''' <summary>
    ''' Defaults to False because it has no initializer.
    ''' </summary>
    Dim IsChildPage As Boolean
    Dim objTdll As New WELNONOFRW.FRW.TTDeveloper.StrManip

#End Region

    ''' <summary>
    ''' This helper is specific to this page and is created next to the common helpers declared
    ''' above.
    ''' </summary>
    Dim objOMan As New OM_CustInfo.OM_BuyingEntry

#End Region


#Region "If ChildPage has child"
    '-----------------------------------START--------------------------------------------
    '-------------------------------------------------------------------------------------
    '-Description	: This function used to specify "page name" which is used as open 
    '                   page in view page and this page is openend in edit mode so that the controls 
    '-                  within the page is enable mode
    '-------------------------------------------------------------------------------------

    Dim blnHasChildPage As Boolean = False
    ''' <summary>
    ''' StrOpenPageName holds the file name of this same page, while StrAddPageName holds a sibling
    ''' add page. Both are bare file names with no folder, so they must change if either page is
    ''' renamed or moved.
    ''' </summary>
    Dim StrOpenPageName As String = "UL_BuyingEntry_View.aspx"
    Dim StrAddPageName As String = "UL_BuyingEntry_Add.aspx"

#End Region


End Class
