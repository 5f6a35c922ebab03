' Declares the server controls of a transfer-detail entry form and the page-level helper objects,
' delimiter, error text and flags that its handlers share. Each request builds a fresh instance of
' this page, so all the objects and values below start over on every request. Field initializers
' run in the order they are written, as part of the constructor. Some initializers depend on
' fields above them, so the order of the declarations matters.
Imports System.Data.SqlClient
Imports System.Web.UI.WebControls
Imports System.Xml
Imports TTSharedMethodsWeb
Imports WELNONOFRW

Partial Public Class UL_TransferDetl_Add
    Inherits System.Web.UI.Page

    ' Windows Web Form Designer generated code
    '-------------------------------------------------------------------------
    Protected WithEvents btnChildMnu As System.Web.UI.HtmlControls.HtmlInputButton
    ''' <summary>
    ''' WithEvents lets handlers in this class attach to these controls with Handles clauses.
    ''' ASP.NET fills each field from the markup control whose ID matches the field name. If a field
    ''' is renamed without changing the ID, the field stays Nothing and any Handles clause on it
    ''' never fires.
    ''' </summary>
    Protected WithEvents BtnParent As System.Web.UI.HtmlControls.HtmlInputButton
    Protected WithEvents BtnClose As System.Web.UI.HtmlControls.HtmlInputButton
    Protected WithEvents BtnHome As System.Web.UI.HtmlControls.HtmlInputButton
    Protected WithEvents BtnLogout As System.Web.UI.HtmlControls.HtmlInputButton
    Protected WithEvents BtnExit As System.Web.UI.HtmlControls.HtmlInputButton
    Protected WithEvents BtnHelp As System.Web.UI.HtmlControls.HtmlInputButton
    Protected WithEvents btnGetIt As System.Web.UI.HtmlControls.HtmlInputButton
    ''' <summary>
    ''' Xml web controls render an XML document, optionally through an XSLT transform, at the point
    ''' where they sit in the page.
    ''' </summary>
    Protected WithEvents Xml1 As System.Web.UI.WebControls.Xml
    Protected WithEvents Xml2 As System.Web.UI.WebControls.Xml
    Protected WithEvents msgvalue As System.Web.UI.WebControls.Label
    Protected WithEvents btnGHUHidden As System.Web.UI.HtmlControls.HtmlInputButton
    ''' <summary>
    ''' Hidden inputs are posted back with the form, so their Value survives each round trip between
    ''' client script and server code without view state.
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

    ''' <summary>
    ''' Hdnxml and hdndt are hidden inputs like the group above; their values reach the server only
    ''' when the form is posted.
    ''' </summary>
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
    ''' <summary>
    ''' The other hidden fields in this block carry values across postbacks in the same way.
    ''' </summary>
    Protected WithEvents HDN_HDU_PK_ID As System.Web.UI.HtmlControls.HtmlInputHidden
    Protected WithEvents HdnDynTlBrChange As System.Web.UI.HtmlControls.HtmlInputHidden
    Protected WithEvents HDN_URL As System.Web.UI.HtmlControls.HtmlInputHidden
    Protected WithEvents HDNDisableAll As System.Web.UI.HtmlControls.HtmlInputHidden
    Protected WithEvents hdnGrdRecStatus As System.Web.UI.HtmlControls.HtmlInputHidden
    Protected WithEvents btnAddToGRDGrdtransfer As System.Web.UI.HtmlControls.HtmlInputButton
    ''' <summary>
    ''' For a DropDownList, the selected value posted by the browser is restored on postback only
    ''' when it matches an item already in the list.
    ''' </summary>
    Protected WithEvents CBONewHra As System.Web.UI.WebControls.DropDownList
    Protected WithEvents CBOOldHra As System.Web.UI.WebControls.DropDownList
    Protected WithEvents CBOProbation As System.Web.UI.WebControls.DropDownList
    ''' <summary>
    ''' Many entry fields share a name stem with a label whose name adds an L prefix, some with a
    ''' V-prefixed label, and some with a D-prefixed TextBox. Any new field should follow the same
    ''' naming pattern so that the controls keep matching their markup IDs.
    ''' </summary>
    Protected WithEvents DTXTDesig As System.Web.UI.WebControls.TextBox
    Protected WithEvents DTXTEmpNo As System.Web.UI.WebControls.TextBox
    Protected WithEvents DTXTNewBrID As System.Web.UI.WebControls.TextBox
    Protected WithEvents DTXTNewDesig As System.Web.UI.WebControls.TextBox
    Protected WithEvents DTXTNewScal As System.Web.UI.WebControls.TextBox
    Protected WithEvents DTXTOldBrID As System.Web.UI.WebControls.TextBox
    Protected WithEvents DTXTOptype As System.Web.UI.WebControls.TextBox
    Protected WithEvents GRDGrdtransfer As Grid
    Protected WithEvents LCBONewHra As System.Web.UI.WebControls.Label
    Protected WithEvents LCBOOldHra As System.Web.UI.WebControls.Label
    Protected WithEvents LCBOProbation As System.Web.UI.WebControls.Label
    Protected WithEvents LTTCNewBasic As System.Web.UI.WebControls.Label
    Protected WithEvents LTTCOldBasic As System.Web.UI.WebControls.Label
    Protected WithEvents LTTDFrmDt_TEXT As System.Web.UI.WebControls.Label
    Protected WithEvents LTTDToDt_TEXT As System.Web.UI.WebControls.Label
    Protected WithEvents LTXTDesig As System.Web.UI.WebControls.Label
    Protected WithEvents LTXTEmpNo As System.Web.UI.WebControls.Label
    Protected WithEvents LTXTNewBrID As System.Web.UI.WebControls.Label
    Protected WithEvents LTXTNewDesig As System.Web.UI.WebControls.Label
    Protected WithEvents LTXTNewScal As System.Web.UI.WebControls.Label
    Protected WithEvents LTXTOldBrID As System.Web.UI.WebControls.Label
    Protected WithEvents LTXTOldScal As System.Web.UI.WebControls.Label
    Protected WithEvents LTXTOptype As System.Web.UI.WebControls.Label
    Protected WithEvents TTCNewBasic As TTtext.FRW.TTtext
    Protected WithEvents TTCOldBasic As TTtext.FRW.TTtext
    Protected WithEvents TTDFrmDt As TTDateWeb.TTControl.TTDateWeb
    Protected WithEvents TTDToDt As TTDateWeb.TTControl.TTDateWeb
    Protected WithEvents TTFTTCNewBasic As System.Web.UI.HtmlControls.HtmlInputButton
    Protected WithEvents TTFTXTEmpNo As System.Web.UI.HtmlControls.HtmlInputButton
    Protected WithEvents TTFTXTNewBrID As System.Web.UI.HtmlControls.HtmlInputButton
    Protected WithEvents TTFTXTNewDesig As System.Web.UI.HtmlControls.HtmlInputButton
    Protected WithEvents TTFTXTNewScal As System.Web.UI.HtmlControls.HtmlInputButton
    Protected WithEvents TTFTXTOptype As System.Web.UI.HtmlControls.HtmlInputButton
    Protected WithEvents TXTDesig As TTtext.FRW.TTtext
    Protected WithEvents TXTEmpNo As TTtext.FRW.TTtext
    Protected WithEvents TXTNewBrID As TTtext.FRW.TTtext
    Protected WithEvents TXTNewDesig As TTtext.FRW.TTtext
    Protected WithEvents TXTNewScal As TTtext.FRW.TTtext
    Protected WithEvents TXTOldBrID As TTtext.FRW.TTtext
    Protected WithEvents TXTOldScal As TTtext.FRW.TTtext
    Protected WithEvents TXTOptype As TTtext.FRW.TTtext
    Protected WithEvents VGRDGrdtransfer As System.Web.UI.WebControls.Label
    Protected WithEvents VTTDFrmDt_TEXT As System.Web.UI.WebControls.Label
    Protected WithEvents VTTDToDt_TEXT As System.Web.UI.WebControls.Label
    Protected WithEvents VTXTEmpNo As System.Web.UI.WebControls.Label
    Protected WithEvents VTXTOptype As System.Web.UI.WebControls.Label
    Protected WithEvents LTXTPGCaption As System.Web.UI.WebControls.Label
    Protected WithEvents btnHidden As System.Web.UI.HtmlControls.HtmlInputButton
    Protected WithEvents divDet As System.Web.UI.HtmlControls.HtmlGenericControl
    Protected WithEvents divKeyF As System.Web.UI.HtmlControls.HtmlGenericControl
    ''' <summary>
    ''' These controls were declared after the main block but are wired the same way, by matching
    ''' ID.
    ''' </summary>
    Protected WithEvents LTXTNewEmpno As System.Web.UI.WebControls.Label
    Protected WithEvents TXTNewEmpno As TTtext.FRW.TTtext
    Protected WithEvents TTFNewEmpno As System.Web.UI.HtmlControls.HtmlInputButton
    Protected WithEvents DTxtNewEmpno As System.Web.UI.WebControls.TextBox
    Protected WithEvents LTTDTransDt_TEXT As System.Web.UI.WebControls.Label
    Protected WithEvents TTDTransDt As TTDateWeb.TTControl.TTDateWeb
    Protected WithEvents VTTDTransDt_TEXT As System.Web.UI.WebControls.Label
    Protected WithEvents LCBOProbExt As System.Web.UI.WebControls.Label
    Protected WithEvents LTTDProbEffDt As System.Web.UI.WebControls.Label
    Protected WithEvents CBOProbExt As System.Web.UI.WebControls.DropDownList
    Protected WithEvents TXTExtmonth As TTtext.FRW.TTtext
    Protected WithEvents TTDProbEffDt As TTDateWeb.TTControl.TTDateWeb
    Protected WithEvents VTTDProbEffDt As System.Web.UI.WebControls.Label
    Protected WithEvents LTXTExtmonth As System.Web.UI.WebControls.Label
    Protected WithEvents TTDSanctionDt As TTDateWeb.TTControl.TTDateWeb
    Protected WithEvents VTTDSanctionDt_TEXT As System.Web.UI.WebControls.Label
    Protected WithEvents LTTDSanctionDt_TEXT As System.Web.UI.WebControls.Label
    Protected WithEvents LTTDRelieveDt_TEXT As System.Web.UI.WebControls.Label
    Protected WithEvents TTDRelieveDt As TTDateWeb.TTControl.TTDateWeb
    Protected WithEvents VTTDRelieveDt_TEXT As System.Web.UI.WebControls.Label
    Protected WithEvents LCBOWheRelieve As System.Web.UI.WebControls.Label
    Protected WithEvents CBOWheRelieve As System.Web.UI.WebControls.DropDownList

    'NOTE: The following placeholder declaration is required by the Web Form Designer.
    Private designerPlaceholderDeclaration As System.Object

    'This call is required by the Web Form Designer.
    <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()

    End Sub

    ''' <summary>
    ''' The constructor only calls the base Page constructor. In Visual Basic the instance field
    ''' initializers below run right after MyBase.New, in declaration order, so every object in the
    ''' region below is created here.
    ''' </summary>
    Public Sub New()
        MyBase.New()
    End Sub

#Region " Class/Global Variable Declaration Section  "

    ''' <summary>
    ''' objUIFunctions must stay declared above StrSeperator, because that field's initializer calls
    ''' it. If objUIFunctions were moved below, it would still be Nothing at that point and
    ''' constructing the page would throw a NullReferenceException.
    ''' </summary>
    Dim objUIFunctions As New clsUIFunctions
    ''' <summary>
    ''' The delimiter is read once per page instance using the key "GetIt". Handlers then reuse this
    ''' one value instead of asking for it again.
    ''' </summary>
    Dim StrSeperator As String = objUIFunctions.FnGetDelimiter("GetIt")
    Dim strlang As String
    ''' <summary>
    ''' dsXML starts as an empty DataSet rather than Nothing, so its Tables collection can be used
    ''' without a null check.
    ''' </summary>
    Dim dsXML As New DataSet
    ''' <summary>
    ''' The error text starts as an empty ERRMSG element rather than an empty string, so it is
    ''' well-formed XML from the start.
    ''' </summary>
    Dim StrErrMsg As String = "<ERRMSG></ERRMSG>"
    ''' <summary>
    ''' Override starts out disabled, and each new request resets it to False.
    ''' </summary>
    Dim blnAllowOverride As Boolean = False
    Dim StrRtnErrMsg As String
    Dim StrXmlCaption As String
    Dim StrDetXmlSchema As String
    ''' <summary>
    ''' dsFlds, unlike dsXML, is not created here. It stays Nothing until something assigns it.
    ''' </summary>
    Dim dsFlds As DataSet
    ''' <summary>
    ''' The objects from here down to objOMan are created eagerly on every request, even if a
    ''' handler never uses them. None of them is carried over to the next request.
    ''' </summary>
    Dim objAudTrl As New FRW.TTAuditTrail.DAL_AuditTrial ''Audit Trial Object
    Dim objSecurity As New SAM.ClsSecurity
    Dim ObjWELNONO As New DAL_WELNONO.clsWELNONO
    Dim objXmlMsg As New FRW.TTXMLMessage.clsXMLMessage
    Dim ObjOmMgr As New OM_MainPage
    ''' <summary>
    ''' The Collection array has no size, so it is Nothing until it is ReDim'd or assigned, and
    ''' indexing it before then throws.
    ''' </summary>
    Dim ColnEntVar() As Collection
    Dim StrScrType As String
    Dim objOMan As New OM_CustInfo.OM_TransferDetl
    ''' <summary>
    ''' IsChildPage and blnHasChildPage are separate flags, and both default to False. Setting one
    ''' does not change the other.
    ''' </summary>
    Dim IsChildPage As Boolean
    ''' <summary>
    ''' ActionTag, like the other uninitialized strings here, is Nothing until assigned. It is not
    ''' an empty string.
    ''' </summary>
    Dim ActionTag As String

    ''' <summary>
    ''' The error handler and string-manipulation helpers are also created once per request, as part
    ''' of page construction.
    ''' </summary>
    Dim objErr As New FRW.TTErrorHandler.ErrorHandler
    Dim objTdll As New FRW.TTDeveloper.StrManip
#End Region
    ''' <summary>
    ''' Private is written out here, but fields declared with Dim inside a class are private too, so
    ''' this field has the same access as the others.
    ''' </summary>
    Private blnHasChildPage As Boolean = False
    ''' <summary>
    ''' StrOpenPageName holds the file name of a sibling page as a relative path. It resolves
    ''' against the folder of the current request.
    ''' </summary>
    Dim StrOpenPageName As String = "UL_TransferDetl_View.aspx"

    ''' <summary>
    ''' StrAddPageName names this page's own file, so it must be changed if the page is renamed.
    ''' </summary>
    Dim StrAddPageName As String = "UL_TransferDetl_Add.aspx"

End Class
