' Code-behind for an ASP.NET Web Forms page that holds typed references to the page's controls and
' a set of helper objects that are created with each page instance. The WithEvents control fields
' connect to the markup, and the private fields hold per-request state and service objects. Field
' initializers run in declaration order when the page is constructed, so the delimiter field
' relies on the UI helper declared just before it.
Imports System.Web.UI.Page
Imports Microsoft.VisualBasic
Imports WELNONOFRW.FRW
Imports WELNONOFRW.FRW.TTExceptionHandler
Imports WELNONOFRW.FRW.TTDeveloper
Imports WELNONOFRW.FRW.TTCommon
Imports WELNONOFRW.FRW.TTXMLMessage

''' <summary>
''' Name		: UL_MutualFundOpening_Add
''' </summary>
Partial Public Class UL_MutualFundOpening_Add
    Inherits System.Web.UI.Page

    ''' <summary>
    ''' ASP.NET binds each Protected field to the markup control whose ID matches the field name.
    ''' Renaming a field without renaming the control's ID leaves the field Nothing at run time.
    ''' WithEvents lets handlers attach to these controls with a Handles clause.
    ''' </summary>
    Protected WithEvents btnChildMnu As System.Web.UI.HtmlControls.HtmlInputButton
    Protected WithEvents BtnParent As System.Web.UI.HtmlControls.HtmlInputButton
    Protected WithEvents BtnClose As System.Web.UI.HtmlControls.HtmlInputButton
    Protected WithEvents BtnHome As System.Web.UI.HtmlControls.HtmlInputButton
    Protected WithEvents BtnLogout As System.Web.UI.HtmlControls.HtmlInputButton
    Protected WithEvents BtnExit As System.Web.UI.HtmlControls.HtmlInputButton
    Protected WithEvents BtnHelp As System.Web.UI.HtmlControls.HtmlInputButton
    Protected WithEvents Xml1 As System.Web.UI.WebControls.Xml
    Protected WithEvents Xml2 As System.Web.UI.WebControls.Xml
    Protected WithEvents msgvalue As System.Web.UI.WebControls.Label
    Protected WithEvents btnGHUHidden As System.Web.UI.HtmlControls.HtmlInputButton
    ''' <summary>
    ''' Hidden input values travel to the browser and come back on postback, so the server reads
    ''' them from the submitted form rather than from state it keeps itself.
    ''' </summary>
    Protected WithEvents HDNCommon As System.Web.UI.HtmlControls.HtmlInputHidden
    Protected WithEvents HdnErrMsgvalue As System.Web.UI.HtmlControls.HtmlInputHidden
    Protected WithEvents btnHdnErrMsg As System.Web.UI.HtmlControls.HtmlInputButton
    Protected WithEvents btnToolHidden As System.Web.UI.HtmlControls.HtmlInputButton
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
    Protected WithEvents HDNDynTlBrChange As System.Web.UI.HtmlControls.HtmlInputHidden
    Protected WithEvents HDN_URL As System.Web.UI.HtmlControls.HtmlInputHidden
    Protected WithEvents HDNDisableAll As System.Web.UI.HtmlControls.HtmlInputHidden
    Protected WithEvents hdnGrdRecStatus As System.Web.UI.HtmlControls.HtmlInputHidden
    Protected WithEvents CBOCyID As System.Web.UI.WebControls.DropDownList
    Protected WithEvents CHKCHKForIDH As System.Web.UI.WebControls.CheckBox
    Protected WithEvents DTXTAcctID As System.Web.UI.WebControls.TextBox
    Protected WithEvents DTXTBrID As System.Web.UI.WebControls.TextBox
    Protected WithEvents DTXTOprID As System.Web.UI.WebControls.TextBox
    Protected WithEvents HDNOprBrID As System.Web.UI.HtmlControls.HtmlInputHidden
    Protected WithEvents HDNOprtn As System.Web.UI.HtmlControls.HtmlInputHidden
    Protected WithEvents HDNPrdID As System.Web.UI.HtmlControls.HtmlInputHidden
    Protected WithEvents HDNScrID As System.Web.UI.HtmlControls.HtmlInputHidden
    Protected WithEvents HDNTxnSrc As System.Web.UI.HtmlControls.HtmlInputHidden
    Protected WithEvents LBLBusnDt As System.Web.UI.WebControls.TextBox
    Protected WithEvents LCBOCyID As System.Web.UI.WebControls.Label
    Protected WithEvents LCHKCHKForIDH As System.Web.UI.WebControls.Label
    Protected WithEvents LLBLBusnDt As System.Web.UI.WebControls.Label
    Protected WithEvents LTTNInsGrpID As System.Web.UI.WebControls.Label
    Protected WithEvents LTXTAcctID As System.Web.UI.WebControls.Label
    Protected WithEvents LTXTBrID As System.Web.UI.WebControls.Label
    Protected WithEvents LTXTOprID As System.Web.UI.WebControls.Label
    ''' <summary>
    ''' These framework control types come from the imported WELNONOFRW and TTtext namespaces and
    ''' are bound by ID in the same way as the standard controls.
    ''' </summary>
    Protected WithEvents TTBIntAcctTxn As TTBusnOptions
    Protected WithEvents TTFTTNInsGrpID As System.Web.UI.HtmlControls.HtmlInputButton
    Protected WithEvents TTFTXTAcctID As System.Web.UI.HtmlControls.HtmlInputButton
    Protected WithEvents TTFTXTBrID As System.Web.UI.HtmlControls.HtmlInputButton
    Protected WithEvents TTFTXTOprID As System.Web.UI.HtmlControls.HtmlInputButton
    Protected WithEvents TTNInsGrpID As TTtext.FRW.TTtext
    Protected WithEvents TXTAcctID As TTtext.FRW.TTtext
    Protected WithEvents TXTBrID As TTtext.FRW.TTtext
    Protected WithEvents TXTOprID As TTtext.FRW.TTtext
    Protected WithEvents VCBOCyID As System.Web.UI.WebControls.Label
    Protected WithEvents VTTNInsGrpID As System.Web.UI.WebControls.Label
    Protected WithEvents VTXTAcctID As System.Web.UI.WebControls.Label
    Protected WithEvents VTXTBrID As System.Web.UI.WebControls.Label
    Protected WithEvents VTXTOprID As System.Web.UI.WebControls.Label
    Protected WithEvents LTXTPGCaption As System.Web.UI.WebControls.Label
    Protected WithEvents btnHidden As System.Web.UI.HtmlControls.HtmlInputButton
    Protected WithEvents divDet As System.Web.UI.HtmlControls.HtmlGenericControl
    Protected WithEvents divKeyF As System.Web.UI.HtmlControls.HtmlGenericControl
    Protected WithEvents HDNQryVUAcronym As System.Web.UI.HtmlControls.HtmlInputHidden
    Protected WithEvents Label1 As System.Web.UI.WebControls.Label
    Protected WithEvents TxtPurchaseValue As TTtext.FRW.TTtext
    Private designerPlaceholderDeclaration As System.Object

    Private objUIFunctions As New clsUIFunctions
    ''' <summary>
    ''' Instance initializers run top to bottom, so objUIFunctions already exists when
    ''' FnGetDelimiter is called here. Moving this line above the objUIFunctions declaration would
    ''' raise a NullReferenceException while the page is being constructed. The delimiter is fetched
    ''' once for each page instance.
    ''' </summary>
    Private StrSeperator As String = objUIFunctions.FnGetDelimiter("GetIt")
    ''' <summary>
    ''' A new, empty DataSet is created for each page instance, so nothing in it carries over
    ''' between requests.
    ''' </summary>
    Private dsXML As New DataSet
    ''' <summary>
    ''' Starts as an ERRMSG element with no content rather than an empty string, so the value is
    ''' well-formed XML from the start.
    ''' </summary>
    Private StrErrMsg As String = "<ERRMSG></ERRMSG>"
    Private blnAllowOverride As Boolean = False
    Private StrXmlCaption As String
    Private StrDetXmlSchema As String
    ''' <summary>
    ''' Unlike dsXML, this field has no initializer and stays Nothing until code assigns it, so any
    ''' use must come after that assignment.
    ''' </summary>
    Private dsFlds As DataSet
    ''' <summary>
    ''' ASP.NET creates a new page object for every request, so these helper objects are built again
    ''' on each request and do not keep state between requests.
    ''' </summary>
    Private objAudTrl As New WELNONOFRW.FRW.TTAuditTrail.DAL_AuditTrial

    Private objSecurity As New WELNONO.SAM.ClsSecurity
    Private ObjWELNONO As New WELNONO.DAL_WELNONO.clsWELNONO
    Private objXmlMsg As New clsXMLMessage
    Private ObjOmMgr As New OM_MainPage

    Private objOMan As New WELNONO.CustInfo.OM.OM_MutualFundOpening
    ''' <summary>
    ''' ActionTag has no initializer and holds Nothing until it is set.
    ''' </summary>
    Private ActionTag As String
    Private objErr As New WELNONOFRW.FRW.TTErrorHandler.ErrorHandler
    Private objTdll As New WELNONOFRW.FRW.TTDeveloper.StrManip
    Private blnHasChildPage As Boolean = False
    ''' <summary>
    ''' These page names are plain file-name strings and must match the deployed .aspx files
    ''' exactly. StrAddPageName is this page's own file name.
    ''' </summary>
    Private StrOpenPageName As String = "UL_AcctTransaction_View.aspx"
    Private StrAddPageName As String = "UL_MutualFundOpening_Add.aspx"

    ''' <summary>
    ''' Visual Basic runs all the field initializers above after the implicit base Page constructor
    ''' and before this empty body. If any helper constructor or FnGetDelimiter throws, the page
    ''' instance cannot be created.
    ''' </summary>
    Public Sub New()
    End Sub

    <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()

    End Sub

End Class
