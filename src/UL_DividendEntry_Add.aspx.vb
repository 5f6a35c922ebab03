' Declares the code-behind for an ASP.NET page: the fields bound to the page's markup controls,
' plus the helper, data-access and audit objects the page builds for itself. ASP.NET creates a new
' instance of the page class for every request, including postbacks, so every field initializer
' below runs again each time. Only values placed in form controls such as the hidden inputs
' survive a round trip. The initializers run in declaration order, and one of them reads a field
' declared just above it, so the order of declarations matters.
Imports System.Web.UI
Imports WELNONOFRW.FRW
Imports WELNONOFRW.FRW.TTErrorHandler
Imports WELNONOFRW.FRW.TTDeveloper.StrManip
Imports System.Collections.ObjectModel
Imports WELNONO.CustInfo.OM
Imports WELNONO.CustInfo.BS
Imports WELNONO.Util.Error_Handling
Imports WELNONO.UL_AcctTxnInfo.OM
Imports System.Data
Imports System.Xml


Partial Public Class UL_DividendEntry_Add
    Inherits System.Web.UI.Page

    ''' <summary>
    ''' Each control field is Protected and WithEvents. This lets the class that ASP.NET generates
    ''' from the markup assign it by matching control ID, and lets handlers attach with Handles
    ''' clauses. A field whose name has no matching markup ID stays Nothing.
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
    ''' Hidden inputs are posted back with the form, so these fields are how values set on the
    ''' server or in client script reach the next request. Plain class fields are rebuilt on each
    ''' request and cannot do this.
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
    Protected WithEvents HdnDynTlBrChange As Global.System.Web.UI.HtmlControls.HtmlInputHidden
    Protected WithEvents HDN_URL As Global.System.Web.UI.HtmlControls.HtmlInputHidden
    Protected WithEvents HDNDisableAll As Global.System.Web.UI.HtmlControls.HtmlInputHidden
    ''' <summary>
    ''' The label fields prefixed L and V sit beside the input they are named after, such as
    ''' LCBOCyID and VCBOCyID for CBOCyID. Keep these names in step with the markup IDs when
    ''' renaming an input.
    ''' </summary>
    Protected WithEvents CBOCyID As Global.System.Web.UI.WebControls.DropDownList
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
    Protected WithEvents LLBLBusnDt As Global.System.Web.UI.WebControls.Label
    Protected WithEvents LCHKCHKForIDH As Global.System.Web.UI.WebControls.Label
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
    Protected WithEvents CHKCHKForIDH As Global.System.Web.UI.WebControls.CheckBox
    Protected WithEvents hdnGrdRecStatus As Global.System.Web.UI.HtmlControls.HtmlInputHidden

#Region " Web Form Designer Generated Code "

    'This call is required by the Web Form Designer.
    <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()

    End Sub

    Private designerPlaceholderDeclaration As System.Object

#End Region

#Region "Page Variables"

    ''' <summary>
    ''' This must stay declared above StrSeperator, because that field's initializer calls a method
    ''' on this object.
    ''' </summary>
    Dim objUIFunctions As New clsUIFunctions
    ''' <summary>
    ''' The delimiter is fetched once per page instance with the key "GetIt". Class-level
    ''' initializers run top to bottom, so moving this line above objUIFunctions would call the
    ''' method on Nothing and throw NullReferenceException while the page is being constructed.
    ''' </summary>
    Dim StrSeperator As String = objUIFunctions.FnGetDelimiter("GetIt")
    Dim strlang As String
    ''' <summary>
    ''' This starts as an empty DataSet rather than Nothing, so code can add tables to it without
    ''' creating it first.
    ''' </summary>
    Dim dsXML As DataSet = New DataSet
    ''' <summary>
    ''' This starts as an empty ERRMSG element, so the string is well-formed XML even when no
    ''' message has been put into it.
    ''' </summary>
    Dim StrErrMsg As String = "<ERRMSG></ERRMSG>"
    ''' <summary>
    ''' This defaults to False on every request. Setting it on one request has no effect on the
    ''' next.
    ''' </summary>
    Dim blnAllowOverride As Boolean = False
    Dim StrRtnErrMsg As String
    Dim StrXmlCaption As String
    Dim StrDetXmlSchema As String
    ''' <summary>
    ''' Unlike dsXML, this is left as Nothing and must be assigned before any member of it is used.
    ''' </summary>
    Dim dsFlds As DataSet
    ''' <summary>
    ''' A new audit-trail object is built with each page instance, so it holds no state shared
    ''' between requests.
    ''' </summary>
    Dim objAudTrl As WELNONOFRW.FRW.TTAuditTrail.DAL_AuditTrial = New WELNONOFRW.FRW.TTAuditTrail.DAL_AuditTrial()

    Dim objSecurity As New SAM.ClsSecurity
    Dim ObjWELNONO As New DAL_WELNONO.clsWELNONO
    Dim objXmlMsg As New WELNONOFRW.FRW.TTXMLMessage.clsXMLMessage
    Dim ObjOmMgr As OM_MainPage = New OM_MainPage
    ''' <summary>
    ''' This declares an array of Collection with no size, so it is Nothing until an array is
    ''' assigned to it.
    ''' </summary>
    Dim ColnEntVar() As Collection
    Dim StrScrType As String
    ''' <summary>
    ''' The full namespace is written out here, although WELNONO.CustInfo.OM is also imported at
    ''' the top.
    ''' </summary>
    Dim objOMan As WELNONO.CustInfo.OM.OM_DividendEntry = New WELNONO.CustInfo.OM.OM_DividendEntry
    ''' <summary>
    ''' A Boolean field defaults to False in Visual Basic. The page counts as not being a child
    ''' until this is set during the request.
    ''' </summary>
    Dim IsChildPage As Boolean
    Dim ActionTag As String
    Dim objErr As TTErrorHandler.ErrorHandler = New TTErrorHandler.ErrorHandler()
    Dim objTdll As TTDeveloper.StrManip = New TTDeveloper.StrManip()
    Dim blnHasChildPage As Boolean = False
    ''' <summary>
    ''' Names the view page, as a file name only with no folder.
    ''' </summary>
    Dim StrOpenPageName As String = "UL_AcctTransaction_View.aspx"
    ''' <summary>
    ''' Holds this page's own file name. If the .aspx file is renamed, this string must change too.
    ''' </summary>
    Dim StrAddPageName As String = "UL_DividendEntry_Add.aspx"

#End Region

    ''' <summary>
    ''' Visual Basic runs all the field initializers above right after MyBase.New returns and before
    ''' any later statements in this constructor. Any failure in those initializers, such as the
    ''' delimiter lookup, therefore surfaces as a failure to construct the page.
    ''' </summary>
    Public Sub New()
        MyBase.New()
    End Sub

#Region "Control Events"

#End Region

End Class
