' Declares the server-side members of an ASP.NET page that inherits System.Web.UI.Page. These
' members are framework buttons and hidden inputs, status-bar cells, labels, text and date
' controls for the entry fields, and private helper objects and working state. ASP.NET assigns the
' Protected WithEvents fields to the markup controls with matching IDs, so renaming one side
' without the other breaks the link. Every field declared with New is built once per page
' instance, which means on each request, in declaration order, after MyBase.New and before the
' rest of the constructor.
Imports System.Drawing.Color
Imports System.Xml
Imports System.Data.SqlClient
Imports TTDateWeb.TTControl
Imports System.Math
Imports TTtext.FRW.TTtext
Imports System.Data
Imports WELNONOFRW

Partial Public Class UL_GOIInvestments_Add
    Inherits System.Web.UI.Page

   ''' <summary>
   ''' WithEvents lets Handles clauses attach to these server-run HTML buttons, for example to their
   ''' ServerClick event, without any manual AddHandler.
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
   ''' Hidden inputs round-trip their Value through the browser on each postback, so they can carry
   ''' state between requests that the private fields below lose.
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
   Protected WithEvents HDNDisableAll As System.Web.UI.HtmlControls.HtmlInputHidden

   <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()

   End Sub

   Private designerPlaceholderDeclaration As System.Object

   Private objUIFunctions As New clsUIFunctions


   ''' <summary>
   ''' This initializer calls a method on objUIFunctions, so objUIFunctions must stay declared above
   ''' it. VB runs field initializers top to bottom, so moving objUIFunctions lower would leave it
   ''' Nothing here and raise NullReferenceException while the page is being constructed.
   ''' </summary>
   Private StrSeperator As String = objUIFunctions.FnGetDelimiter("GetIt")
   Private strlang As String
   Private dsXML As New DataSet
   ''' <summary>
   ''' Starts as an ERRMSG root element with no children, so the value is well-formed XML before any
   ''' message is added.
   ''' </summary>
   Private StrErrMsg As String = "<ERRMSG></ERRMSG>"
   ''' <summary>
   ''' Defaults to False for every new page instance; nothing here sets it to True.
   ''' </summary>
   Private blnAllowOverride As Boolean = False
   Private StrRtnErrMsg As String
   Private StrXmlCaption, StrDetXmlSchema As String
   ''' <summary>
   ''' Unlike dsXML, dsFlds has no New and stays Nothing until assigned, so reading it first throws.
   ''' </summary>
   Private dsFlds As DataSet
   Private objAudTrl As New FRW.TTAuditTrail.DAL_AuditTrial

   Private objSecurity As New SAM.ClsSecurity
   Private ObjWELNONO As New DAL_WELNONO.clsWELNONO
   Private objXmlMsg As New FRW.TTXMLMessage.clsXMLMessage
   Private ObjOmMgr As New OM_MainPage
   ''' <summary>
   ''' Declared without bounds, this array is Nothing until it is assigned or ReDim'd, and any
   ''' indexing before that throws.
   ''' </summary>
   Private ColnEntVar() As Collection
   Private StrScrType As String
   ''' <summary>
   ''' Like the other helpers with New, this object is created fresh per request, so it keeps no
   ''' state between postbacks.
   ''' </summary>
   Private objOMan As New OM_CustInfo.OM_GOIInvestments
   Private IsChildPage As Boolean
   Private ActionTag As String
   Private objErr As New FRW.TTErrorHandler.ErrorHandler
   Private objTdll As New FRW.TTDeveloper.StrManip
   Private blnHasChildPage As Boolean = False
   ''' <summary>
   ''' StrAddPageName matches this page's own file name, while StrOpenPageName names the companion
   ''' View page. Both are bare relative names, so they resolve against the current folder.
   ''' </summary>
   Private StrOpenPageName As String = "UL_GOIInvestments_View.aspx"
   Private StrAddPageName As String = "UL_GOIInvestments_Add.aspx"

   ''' <summary>
   ''' Each L-prefixed label pairs by name with an input declared below, for example LTXTAcctID with
   ''' TXTAcctID and LTTDDateIssue_TEXT with TTDDateIssue. Renaming a control means renaming its
   ''' label too.
   ''' </summary>
   Protected WithEvents LTTDDateIssue_TEXT As System.Web.UI.WebControls.Label

   Protected WithEvents LTTDDateMaturity_TEXT As System.Web.UI.WebControls.Label

   Protected WithEvents LTTDDatePurchase_TEXT As System.Web.UI.WebControls.Label

   Protected WithEvents LTXTAccruedINT As System.Web.UI.WebControls.Label

   Protected WithEvents LTXTAcctID As System.Web.UI.WebControls.Label

   Protected WithEvents LTXTAcctIntbal As System.Web.UI.WebControls.Label

   Protected WithEvents LTXTAmountInvestment As System.Web.UI.WebControls.Label

   Protected WithEvents LTXTBookValue As System.Web.UI.WebControls.Label

   Protected WithEvents LTXTCostPrice As System.Web.UI.WebControls.Label

   Protected WithEvents LTXTCredAMT As System.Web.UI.WebControls.Label

   Protected WithEvents LTXTFaceValue As System.Web.UI.WebControls.Label

   Protected WithEvents LTXTInterestmod As System.Web.UI.WebControls.Label

   Protected WithEvents LTXTInvestcat As System.Web.UI.WebControls.Label

   Protected WithEvents LTXTJournalvoc As System.Web.UI.WebControls.Label

   Protected WithEvents LTXTNameSecurity As System.Web.UI.WebControls.Label

   Protected WithEvents LTXTNoUnits As System.Web.UI.WebControls.Label

   Protected WithEvents LTXTPremiumAMT As System.Web.UI.WebControls.Label

   Protected WithEvents LTXTPurchasePrice As System.Web.UI.WebControls.Label

   ''' <summary>
   ''' The three date fields use the TTDateWeb control rather than TTtext, so they are read and set
   ''' through that control's own members.
   ''' </summary>
   Protected WithEvents TTDDateIssue As TTDateWeb.TTControl.TTDateWeb

   Protected WithEvents TTDDateMaturity As TTDateWeb.TTControl.TTDateWeb

   Protected WithEvents TTDDatePurchase As TTDateWeb.TTControl.TTDateWeb

   ''' <summary>
   ''' TTFTXTAcctID is a plain button alongside TXTAcctID and, unlike the other fields, has no label
   ''' of its own.
   ''' </summary>
   Protected WithEvents TTFTXTAcctID As System.Web.UI.HtmlControls.HtmlInputButton

   Protected WithEvents TXTAccruedINT As TTtext.FRW.TTtext

   Protected WithEvents TXTAcctID As TTtext.FRW.TTtext

   Protected WithEvents TXTAcctIntbal As TTtext.FRW.TTtext

   Protected WithEvents TXTAmountInvestment As TTtext.FRW.TTtext

   Protected WithEvents TXTBookValue As TTtext.FRW.TTtext

   Protected WithEvents TXTCostPrice As TTtext.FRW.TTtext

   Protected WithEvents TXTCredAMT As TTtext.FRW.TTtext

   Protected WithEvents TXTFaceValue As TTtext.FRW.TTtext

   Protected WithEvents TXTInterestmod As TTtext.FRW.TTtext

   Protected WithEvents TXTInvestcat As TTtext.FRW.TTtext

   Protected WithEvents TXTJournalvoc As TTtext.FRW.TTtext

   Protected WithEvents TXTNameSecurity As TTtext.FRW.TTtext

   Protected WithEvents TXTNoUnits As TTtext.FRW.TTtext

   Protected WithEvents TXTPremiumAMT As TTtext.FRW.TTtext

   Protected WithEvents TXTPurchasePrice As TTtext.FRW.TTtext

   ''' <summary>
   ''' V-prefixed labels exist only for the three dates, TXTFaceValue and TXTPurchasePrice, a subset
   ''' of the fields.
   ''' </summary>
   Protected WithEvents VTTDDateIssue_TEXT As System.Web.UI.WebControls.Label

   Protected WithEvents VTTDDateMaturity_TEXT As System.Web.UI.WebControls.Label

   Protected WithEvents VTTDDatePurchase_TEXT As System.Web.UI.WebControls.Label

   Protected WithEvents VTXTFaceValue As System.Web.UI.WebControls.Label

   Protected WithEvents VTXTPurchasePrice As System.Web.UI.WebControls.Label

   Protected WithEvents LTXTPGCaption As System.Web.UI.WebControls.Label

   Protected WithEvents btnHidden As System.Web.UI.HtmlControls.HtmlInputButton

   Protected WithEvents divDet As System.Web.UI.HtmlControls.HtmlGenericControl

   Protected WithEvents divKeyF As System.Web.UI.HtmlControls.HtmlGenericControl

   ''' <summary>
   ''' Calls only the base constructor. The field initializers above run right after MyBase.New, so
   ''' each helper object exists before any page event fires.
   ''' </summary>
   Public Sub New()
       MyBase.New()
   End Sub

End Class
