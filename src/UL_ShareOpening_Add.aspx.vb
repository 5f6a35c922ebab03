' Declares the server-side state of the share opening add page. Protected WithEvents fields are
' bound by ASP.NET to the page's controls by ID. Private fields hold helper, data-access and
' security objects, along with working strings and datasets. Field initializers create those
' objects each time a page instance is constructed, which ASP.NET does once per request, so none
' of them outlives a request. The delimiter field calls into the UI-functions object, so their
' declaration order matters, while the constructor and InitializeComponent have empty bodies and
' add nothing beyond the initializers.
#Region "Namespace"

Imports System
Imports System.Data
Imports System.Web.UI
Imports System.Web.UI.WebControls

Imports WELNONOFRW.FRW.TTErrorHandler
Imports WELNONOFRW.FRW.TTDeveloper
Imports WELNONOFRW.FRW

Imports WELNONO.DAL_WELNONO
Imports WELNONO.OM_CustInfo
Imports WELNONO.DAL_CustInfo

#End Region

Partial Public Class UL_ShareOpening_Add
    Inherits System.Web.UI.Page

    '-----------------------------------------------------------------------------------------------------
#Region "Controls"
    ''' <summary>
    ''' These are HTML buttons run at the server. WithEvents lets a Handles clause attach to their
    ''' ServerClick events, and a field stays Nothing if the markup has no runat=server element with
    ''' the same ID.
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
    ''' Hidden inputs send their Value through the browser on every postback. Any value read from
    ''' them came back from the client and may differ from what the server last wrote.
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
    Protected WithEvents HdnSusTxnID As System.Web.UI.HtmlControls.HtmlInputHidden
    Protected WithEvents HdnSusTxnAmt As System.Web.UI.HtmlControls.HtmlInputHidden
    Protected WithEvents HdnBusnsDate As System.Web.UI.HtmlControls.HtmlInputHidden
    Protected WithEvents HDNVUIsChildPage As System.Web.UI.HtmlControls.HtmlInputHidden
    Protected WithEvents HDNVUDynTlBar As System.Web.UI.HtmlControls.HtmlInputHidden
    Protected WithEvents HDNVUClrKeyFlds As System.Web.UI.HtmlControls.HtmlInputHidden
    Protected WithEvents HDNVUClrNonKeyFlds As System.Web.UI.HtmlControls.HtmlInputHidden
    Protected WithEvents HDNVUScrTaskName As System.Web.UI.HtmlControls.HtmlInputHidden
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
    Protected WithEvents HDNDisableAll As System.Web.UI.HtmlControls.HtmlInputHidden
    Protected WithEvents hdnGrdRecStatus As System.Web.UI.HtmlControls.HtmlInputHidden
    ''' <summary>
    ''' These are the page's data-entry controls. The L-prefixed and V-prefixed labels further down
    ''' each share a suffix with one of these inputs; for example, LTXTAcctID and VTXTAcctID pair
    ''' with TXTAcctID.
    ''' </summary>
    Protected WithEvents CBOCyID As System.Web.UI.WebControls.DropDownList
    Protected WithEvents CHKCHKForIDH As System.Web.UI.WebControls.CheckBox
    Protected WithEvents DTXTAcctID As System.Web.UI.WebControls.TextBox
    Protected WithEvents DTXTBrID As System.Web.UI.WebControls.TextBox
    Protected WithEvents DTXTOprID As System.Web.UI.WebControls.TextBox
    Protected WithEvents HDNCusID As System.Web.UI.HtmlControls.HtmlInputHidden
    Protected WithEvents HDNImageHdn As System.Web.UI.HtmlControls.HtmlInputHidden
    Protected WithEvents HDNOprBrID As System.Web.UI.HtmlControls.HtmlInputHidden
    Protected WithEvents HDNOprtnMode As System.Web.UI.HtmlControls.HtmlInputHidden
    Protected WithEvents HDNPrdID As System.Web.UI.HtmlControls.HtmlInputHidden
    Protected WithEvents HDNTxnSrc As System.Web.UI.HtmlControls.HtmlInputHidden
    Protected WithEvents IMGImage As System.Web.UI.HtmlControls.HtmlInputButton
    Protected WithEvents LBLBusnDt As System.Web.UI.WebControls.TextBox
    Protected WithEvents LBLShareAmount As System.Web.UI.WebControls.TextBox
    Protected WithEvents LBLShrAmt As System.Web.UI.WebControls.TextBox
    Protected WithEvents LCBOCyID As System.Web.UI.WebControls.Label
    Protected WithEvents LCHKCHKForIDH As System.Web.UI.WebControls.Label
    Protected WithEvents LIMGImage As System.Web.UI.WebControls.Label
    Protected WithEvents LLBLBusnDt As System.Web.UI.WebControls.Label
    Protected WithEvents LLBLShareAmount As System.Web.UI.WebControls.Label
    Protected WithEvents LLBLShrAmt As System.Web.UI.WebControls.Label
    Protected WithEvents LTTNInsGrpID As System.Web.UI.WebControls.Label
    Protected WithEvents LTTNNoOfShr As System.Web.UI.WebControls.Label
    Protected WithEvents LTXTAcctID As System.Web.UI.WebControls.Label
    Protected WithEvents LTXTBrID As System.Web.UI.WebControls.Label
    Protected WithEvents LTXTCertNo As System.Web.UI.WebControls.Label
    Protected WithEvents LTXTDistFrom As System.Web.UI.WebControls.Label
    Protected WithEvents LTXTDistTo As System.Web.UI.WebControls.Label
    Protected WithEvents LTXTOprID As System.Web.UI.WebControls.Label
    Protected WithEvents TTBCusShrOpening As TTBusnOptions
    Protected WithEvents TTFTTNInsGrpID As System.Web.UI.HtmlControls.HtmlInputButton
    Protected WithEvents TTFTXTAcctID As System.Web.UI.HtmlControls.HtmlInputButton
    Protected WithEvents TTFTXTBrID As System.Web.UI.HtmlControls.HtmlInputButton
    Protected WithEvents TTFTXTOprID As System.Web.UI.HtmlControls.HtmlInputButton
    Protected WithEvents TTNInsGrpID As TTtext.FRW.TTtext
    Protected WithEvents TTNNoOfShr As TTtext.FRW.TTtext
    Protected WithEvents TXTAcctID As TTtext.FRW.TTtext
    Protected WithEvents TXTBrID As TTtext.FRW.TTtext
    Protected WithEvents TXTCertNo As TTtext.FRW.TTtext
    Protected WithEvents TXTDistFrom As TTtext.FRW.TTtext
    Protected WithEvents TXTDistTo As TTtext.FRW.TTtext
    Protected WithEvents TXTOprID As TTtext.FRW.TTtext
    Protected WithEvents VCBOCyID As System.Web.UI.WebControls.Label
    Protected WithEvents VCHKCHKForIDH As System.Web.UI.WebControls.Label
    Protected WithEvents VLBLBusnDt As System.Web.UI.WebControls.Label
    Protected WithEvents VLBLShareAmount As System.Web.UI.WebControls.Label
    Protected WithEvents VLBLShrAmt As System.Web.UI.WebControls.Label
    Protected WithEvents VTTNInsGrpID As System.Web.UI.WebControls.Label
    Protected WithEvents VTTNNoOfShr As System.Web.UI.WebControls.Label
    Protected WithEvents VTXTAcctID As System.Web.UI.WebControls.Label
    Protected WithEvents VTXTBrID As System.Web.UI.WebControls.Label
    Protected WithEvents VTXTCertNo As System.Web.UI.WebControls.Label
    Protected WithEvents VTXTDistFrom As System.Web.UI.WebControls.Label
    Protected WithEvents VTXTDistTo As System.Web.UI.WebControls.Label
    Protected WithEvents VTXTOprID As System.Web.UI.WebControls.Label
#End Region
#Region "Cutomized Controls"
    ''' <summary>
    ''' These controls sit outside the Controls region but bind by ID the same way. Renaming one of
    ''' these fields means renaming the matching markup ID too, or the field stays Nothing.
    ''' </summary>
    Protected WithEvents LTXTPGCaption As System.Web.UI.WebControls.Label
    Protected WithEvents btnHidden As System.Web.UI.HtmlControls.HtmlInputButton
    Protected WithEvents divDet As System.Web.UI.HtmlControls.HtmlGenericControl
    Protected WithEvents divKeyF As System.Web.UI.HtmlControls.HtmlGenericControl
    Protected WithEvents HDNQryVUAcronym As System.Web.UI.HtmlControls.HtmlInputHidden
    Protected WithEvents LTXTSusTxnId As System.Web.UI.WebControls.Label
    Protected WithEvents LTXTSusTxnAmt As System.Web.UI.WebControls.Label
    Protected WithEvents TTFTXTShrSusTxnID As System.Web.UI.HtmlControls.HtmlInputButton
    Protected WithEvents TXTShrSusTxnID As TTtext.FRW.TTtext
    Protected WithEvents TXTSusTxnAmt As TTtext.FRW.TTtext
    Protected WithEvents Textbox1 As System.Web.UI.WebControls.TextBox
    Protected WithEvents Label1 As System.Web.UI.WebControls.Label

#End Region

#Region "Web Form Designer Generated Code"
    <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()

    End Sub

    Private designerPlaceholderDeclaration As System.Object
#End Region

    '-----------------------------------------------------------------------------------------------------
#Region "Variable declaration"
    ''' <summary>
    ''' Class-level Dim fields are Private and belong to one page instance. They are set back to
    ''' these initial values on every request and keep nothing across postbacks.
    ''' </summary>
    Dim ActionTag As String
    Dim objErr As New ErrorHandler
    Dim objTdll As New StrManip
    ''' <summary>
    ''' This line must stay above StrSeperator, because initializers run in declaration order and
    ''' StrSeperator calls FnGetDelimiter on this object. If this line were moved below it,
    ''' objUIFunctions would still be Nothing and construction would throw NullReferenceException.
    ''' </summary>
    Dim objUIFunctions As New clsUIFunctions

    'class level variable declaration
    Dim StrSeperator As String = objUIFunctions.FnGetDelimiter("GetIt")
    Dim strlang As String
    ''' <summary>
    ''' This dataset is created empty here, while dsFlds below stays Nothing until something assigns
    ''' it. Reading dsFlds before it is assigned throws NullReferenceException.
    ''' </summary>
    Dim dsXML As New DataSet
    ''' <summary>
    ''' The field starts as an ERRMSG element with no content, not as an empty string.
    ''' </summary>
    Dim StrErrMsg As String = "<ERRMSG></ERRMSG>"
    ''' <summary>
    ''' Defaults to False, so overriding stays off unless code sets it during the request.
    ''' </summary>
    Dim blnAllowOverride As Boolean = False
    Dim StrRtnErrMsg As String
    Dim StrXmlCaption As String
    Dim StrDetXmlSchema As String
    Dim dsFlds As DataSet

    'Objects Declaration
    Dim objAudTrl As New WELNONOFRW.FRW.TTAuditTrail.DAL_AuditTrial
    ''' <summary>
    ''' Each of these security, data-access and XML-message objects is created anew for every page
    ''' instance by its initializer.
    ''' </summary>
    Dim objSecurity As New SAM.ClsSecurity
    Dim ObjWELNONO As New WELNONO.DAL_WELNONO.clsWELNONO
    Dim objXmlMsg As New  WELNONOFRW.FRW.TTXMLMessage.clsXMLMessage

    'Access to Manager Objects
    Dim ObjOmMgr As New OM_MainPage
    ''' <summary>
    ''' The array is declared without bounds, so it is Nothing until code assigns or ReDims it.
    ''' Indexing it before then throws NullReferenceException.
    ''' </summary>
    Dim ColnEntVar() As Collection
    Dim StrScrType As String
    Dim objOMan As New OM_CUSInstLdgr

    ''' <summary>
    ''' Defaults to False like any Boolean field. blnHasChildPage spells out its False, but both
    ''' fields start the same.
    ''' </summary>
    Dim IsChildPage As Boolean
    Dim blnHasChildPage As Boolean = False


    ''' <summary>
    ''' These page names are plain strings that must match the actual .aspx file names. Renaming
    ''' either file is not checked at build time, so a mismatch only shows up when the name is used.
    ''' </summary>
    Dim StrOpenPageName As String = "UL_ShareOpening_View.aspx"
    Dim StrAddPageName As String = "UL_ShareOpening_Add.aspx"

#End Region

    ''' <summary>
    ''' Visual Basic runs all the field initializers above when this constructor is entered, before
    ''' its empty body. Every New object and the FnGetDelimiter call therefore happen here, and an
    ''' exception from any of them makes page creation fail.
    ''' </summary>
    Public Sub New()
    End Sub

End Class
