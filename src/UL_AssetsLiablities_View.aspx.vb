' Code-behind for a web page that shows an asset and liability record: it declares the page's
' server controls and the helper objects and state fields that the page's handlers share. Browser
' and server exchange values through the hidden inputs and buttons on each postback. The display
' fields come in sets: a caption label, a value text box and, for branch and customer, an extra
' input and a lookup button. Field initializers run in declaration order when each page instance
' is built, so helpers declared with New are ready before any event handler runs.
Imports System.Data.SqlClient

Partial Class UL_AssetsLiablities_View
    Inherits System.Web.UI.Page
#Region " Web Form Designer Generated Code "

    'This call is required by the Web Form Designer.
    <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()

    End Sub

    ''' <summary>
    ''' Protected WithEvents lets the markup bind these controls by ID and lets handlers in this
    ''' class attach to their events through Handles clauses.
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
    ''' <summary>
    ''' Hidden inputs post their values back with the form, so they carry client-side state, such as
    ''' menu, screen, error text and toolbar values, between browser and server across postbacks.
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
    Protected WithEvents hdnGrdRecStatus As System.Web.UI.HtmlControls.HtmlInputHidden
    ''' <summary>
    ''' Branch and customer IDs use the custom TTtext control; each also has a lookup button (TTF
    ''' prefix), a caption label (L prefix) and a text box (D prefix) declared further down.
    ''' </summary>
    Protected WithEvents TXTBrID As TTtext.FRW.TTtext
    Protected WithEvents TXTCusID As TTtext.FRW.TTtext
    ''' <summary>
    ''' The grid is paired with btnAddToGRDAsstLiab for adding rows and with the VGRDAsstLiab label.
    ''' </summary>
    Protected WithEvents GRDAsstLiab As Grid
    Protected WithEvents btnAddToGRDAsstLiab As System.Web.UI.HtmlControls.HtmlInputButton
    Protected WithEvents TTFTXTBrID As System.Web.UI.HtmlControls.HtmlInputButton
    Protected WithEvents TTFTXTCusID As System.Web.UI.HtmlControls.HtmlInputButton
    Protected WithEvents HDNBusnsDt As System.Web.UI.HtmlControls.HtmlInputHidden
    Protected WithEvents HDNOprBrID As System.Web.UI.HtmlControls.HtmlInputHidden
    Protected WithEvents HDNTypeHdn As System.Web.UI.HtmlControls.HtmlInputHidden
    Protected WithEvents LTXTBrID As System.Web.UI.WebControls.Label
    Protected WithEvents LTXTCusID As System.Web.UI.WebControls.Label
    ''' <summary>
    ''' Each LVLB caption label pairs with the VLB text box of the same suffix below, for example
    ''' LVLBAssetVal with VLBAssetVal.
    ''' </summary>
    Protected WithEvents LVLBAcquiredOn As System.Web.UI.WebControls.Label
    Protected WithEvents LVLBAssetID As System.Web.UI.WebControls.Label
    Protected WithEvents LVLBAssetManfact As System.Web.UI.WebControls.Label
    Protected WithEvents LVLBAssetModel As System.Web.UI.WebControls.Label
    Protected WithEvents LVLBAssetSubType As System.Web.UI.WebControls.Label
    Protected WithEvents LVLBAssetType As System.Web.UI.WebControls.Label
    Protected WithEvents LVLBAssetVal As System.Web.UI.WebControls.Label
    Protected WithEvents LVLBNoofItems As System.Web.UI.WebControls.Label
    Protected WithEvents LVLBPresentVal As System.Web.UI.WebControls.Label
    Protected WithEvents LVLBRemarks As System.Web.UI.WebControls.Label
    Protected WithEvents LVLBTypes As System.Web.UI.WebControls.Label
    Protected WithEvents LVLBValidFrom As System.Web.UI.WebControls.Label
    Protected WithEvents LVLBValidTo As System.Web.UI.WebControls.Label
    Protected WithEvents LVLBvaluedDt As System.Web.UI.WebControls.Label
    Protected WithEvents VGRDAsstLiab As System.Web.UI.WebControls.Label
    Protected WithEvents VVLBValidTo As System.Web.UI.WebControls.Label
    Protected WithEvents DTXTBrID As System.Web.UI.WebControls.TextBox
    Protected WithEvents DTXTCusID As System.Web.UI.WebControls.TextBox
    Protected WithEvents VLBAcquiredOn As System.Web.UI.WebControls.TextBox
    Protected WithEvents VLBAssetID As System.Web.UI.WebControls.TextBox
    Protected WithEvents VLBAssetManfact As System.Web.UI.WebControls.TextBox
    Protected WithEvents VLBAssetModel As System.Web.UI.WebControls.TextBox
    Protected WithEvents VLBAssetSubType As System.Web.UI.WebControls.TextBox
    Protected WithEvents VLBAssetType As System.Web.UI.WebControls.TextBox
    Protected WithEvents VLBAssetVal As System.Web.UI.WebControls.TextBox
    Protected WithEvents VLBNoofItems As System.Web.UI.WebControls.TextBox
    Protected WithEvents VLBPresentVal As System.Web.UI.WebControls.TextBox
    Protected WithEvents VLBRemarks As System.Web.UI.WebControls.TextBox
    Protected WithEvents VLBTypes As System.Web.UI.WebControls.TextBox
    Protected WithEvents VLBValidFrom As System.Web.UI.WebControls.TextBox
    Protected WithEvents VLBValidTo As System.Web.UI.WebControls.TextBox
    Protected WithEvents VLBvaluedDt As System.Web.UI.WebControls.TextBox
    Protected WithEvents LTXTPGCaption As System.Web.UI.WebControls.Label
    Protected WithEvents btnHidden As System.Web.UI.HtmlControls.HtmlInputButton
    ''' <summary>
    ''' These generic controls let server code reach the page's div blocks, such as toggling their
    ''' visibility or contents.
    ''' </summary>
    Protected WithEvents divDet As System.Web.UI.HtmlControls.HtmlGenericControl
    Protected WithEvents divKeyF As System.Web.UI.HtmlControls.HtmlGenericControl

    'NOTE: The following placeholder declaration is required by the Web Form Designer.
    'Do not delete or move it.
    Private designerPlaceholderDeclaration As System.Object
#End Region
#Region " Logger declaration"
    ''' <summary>
    ''' objUIFunctions must stay declared above StrSeperator, because VB runs field initializers in
    ''' textual order and StrSeperator calls it; swapping them would call FnGetDelimiter on Nothing
    ''' and throw during page construction.
    ''' </summary>
    Dim objUIFunctions As New clsUIFunctions
    Dim StrSeperator As String = objUIFunctions.FnGetDelimiter("GetIt")
    Dim strlang As String
    ''' <summary>
    ''' dsXML is created empty here, whereas dsFlds further down is declared without New and stays
    ''' Nothing until some code assigns it.
    ''' </summary>
    Dim dsXML As New DataSet()
    ''' <summary>
    ''' The error buffer starts as an empty ERRMSG element rather than an empty string, so it holds
    ''' well-formed XML from the start.
    ''' </summary>
    Dim StrErrMsg As String = "<ERRMSG></ERRMSG>"
    ''' <summary>
    ''' The override flag starts False on every request, because a new page instance is built for
    ''' each one.
    ''' </summary>
    Dim blnAllowOverride As Boolean = False
    Dim StrRtnErrMsg As String
    Dim StrXmlCaption As String
    Dim StrDetXmlSchema As String
    Dim dsFlds As DataSet
    ''' <summary>
    ''' These helper objects are built per page instance, so their state is not shared between
    ''' requests.
    ''' </summary>
    Dim objAudTrl As New WELNONOFRW.FRW.TTAuditTrail.DAL_AuditTrial
    Dim objSecurity As New WELNONO.SAM.ClsSecurity
    Dim ObjWELNONO As New WELNONO.DAL_WELNONO.clsWELNONO
    Dim objXmlMsg As New WELNONOFRW.FRW.TTXMLMessage.clsXMLMessage
    Dim ObjOmMgr As New OM_MainPage
    ''' <summary>
    ''' The Collection array has no size, so it is Nothing until code assigns an array to it.
    ''' </summary>
    Dim ColnEntVar() As Collection
    Dim objErr As New WELNONOFRW.FRW.TTErrorHandler.ErrorHandler
    ''' <summary>
    ''' IsChildPage has no initializer and so defaults to False, the same start value that
    ''' blnHasChildPage sets explicitly below.
    ''' </summary>
    Dim IsChildPage As Boolean
    Dim objTdll As New WELNONOFRW.FRW.TTDeveloper.StrManip
    Dim objOMan As New WELNONO.OM_CustInfo.OM_AssetsLiab
    '*************************************
    Dim blnHasChildPage As Boolean = False
    'This is Open Child Page name. Don't Change the value..
    Dim StrOpenPageName As String = "UL_AssetsLiablities_View.aspx"
    ''' <summary>
    ''' The add page's file name is kept next to the open page name, so that code in this class can
    ''' refer to both companion pages by their file names.
    ''' </summary>
    Dim StrAddPageName As String = "UL_AssetsLiablities_Add.aspx"

#End Region
End Class
