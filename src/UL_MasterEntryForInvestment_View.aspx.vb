' Declares the server-side state of an ASP.NET page that shows one investment record: command
' buttons, hidden fields that carry values between browser and server, caption labels paired with
' TTtext input controls, and two Xml controls. Every control field is WithEvents, so a method in
' the class can attach to its events with a Handles clause. The other fields are created with each
' page instance, and their initializers run in declaration order, which is why objUIFunctions must
' stay above StrSeperator. The empty constructor and InitializeComponent add no behaviour beyond
' that.
Imports System.DATA
Imports System.DATA.SqlClient
Imports System.Web.UI.Page


Imports System.Xml


Imports System.Web.UI

Imports System.Web.UI.WebControls

Imports System.web

Imports System.web.HttpContext

Imports System.Web.HttpServerUtility

Imports System.Web.UI.HtmlControls
Imports System.Web.UI.WebControls.WebControl
Imports System.Web.SessionState
Imports System.Web.Security

Imports WELNONOFRW.FRW

Imports WELNONO.OM_CustInfo

Imports TTTEXT.FRW


Imports System.Xml.Xsl
Partial Public Class UL_MasterEntryForInvestment_View
    Inherits System.Web.UI.Page

    ''' <summary>
    ''' As HtmlInputButton controls, these buttons raise ServerClick on the server when the browser
    ''' posts back through them.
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
    ''' The Xml web control renders an XML document, optionally through an XSLT transform, which is
    ''' what the System.Xml.Xsl import supports.
    ''' </summary>
    Protected WithEvents Xml1 As Global.System.Web.UI.WebControls.Xml
    Protected WithEvents Xml2 As Global.System.Web.UI.WebControls.Xml
    Protected WithEvents msgvalue As Global.System.Web.UI.WebControls.Label
    Protected WithEvents btnGHUHidden As Global.System.Web.UI.HtmlControls.HtmlInputButton
    ''' <summary>
    ''' Hidden inputs send their Value back with each form post, so the server can read what client
    ''' script wrote into them, and client script can read what the server set.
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
    ''' ADDAddress and BTNInterestParametes pair with the captions LADDAddress and
    ''' LBTNInterestParametes declared below.
    ''' </summary>
    Protected WithEvents ADDAddress As Global.System.Web.UI.HtmlControls.HtmlInputButton
    Protected WithEvents BTNInterestParametes As Global.System.Web.UI.HtmlControls.HtmlInputButton
    Protected WithEvents HDNAddHdn As Global.System.Web.UI.HtmlControls.HtmlInputHidden
    Protected WithEvents HDNAddRdOnly As Global.System.Web.UI.HtmlControls.HtmlInputHidden
    Protected WithEvents HDNintparameters As Global.System.Web.UI.HtmlControls.HtmlInputHidden
    Protected WithEvents LADDAddress As Global.System.Web.UI.WebControls.Label
    Protected WithEvents LBTNInterestParametes As Global.System.Web.UI.WebControls.Label
    ''' <summary>
    ''' These fifteen labels match the fifteen TTtext fields that follow, one for one by suffix:
    ''' LTXTAcctID goes with TXTAcctID, and so on through LTXTTxnDate with TXTTxnDate.
    ''' </summary>
    Protected WithEvents LTXTAcctID As Global.System.Web.UI.WebControls.Label
    Protected WithEvents LTXTAmtOfInvestment As Global.System.Web.UI.WebControls.Label
    Protected WithEvents LTXTDateOfIssue As Global.System.Web.UI.WebControls.Label
    Protected WithEvents LTXTDateOfMaturity As Global.System.Web.UI.WebControls.Label
    Protected WithEvents LTXTDateOfPurchase As Global.System.Web.UI.WebControls.Label
    Protected WithEvents LTXTFaceValue As Global.System.Web.UI.WebControls.Label
    Protected WithEvents LTXTNameOfSecurity As Global.System.Web.UI.WebControls.Label
    Protected WithEvents LTXTNameOftheInstitution As Global.System.Web.UI.WebControls.Label
    Protected WithEvents LTXTNoOfUnits As Global.System.Web.UI.WebControls.Label
    Protected WithEvents LTXTPeriodInDays As Global.System.Web.UI.WebControls.Label
    Protected WithEvents LTXTPeriodInMonths As Global.System.Web.UI.WebControls.Label
    Protected WithEvents LTXTPeriodInYears As Global.System.Web.UI.WebControls.Label
    Protected WithEvents LTXTPrice As Global.System.Web.UI.WebControls.Label
    Protected WithEvents LTXTROI As Global.System.Web.UI.WebControls.Label
    Protected WithEvents LTXTTxnDate As Global.System.Web.UI.WebControls.Label
    ''' <summary>
    ''' The type is written Global.TTtext.FRW.TTtext, while the import reads TTTEXT.FRW. VB resolves
    ''' namespace names without regard to case, so both refer to the same namespace.
    ''' </summary>
    Protected WithEvents TXTAcctID As Global.TTtext.FRW.TTtext
    Protected WithEvents TXTAmtOfInvestment As Global.TTtext.FRW.TTtext
    Protected WithEvents TXTDateOfIssue As Global.TTtext.FRW.TTtext
    Protected WithEvents TXTDateOfMaturity As Global.TTtext.FRW.TTtext
    Protected WithEvents TXTDateOfPurchase As Global.TTtext.FRW.TTtext
    Protected WithEvents TXTFaceValue As Global.TTtext.FRW.TTtext
    Protected WithEvents TXTNameOfSecurity As Global.TTtext.FRW.TTtext
    Protected WithEvents TXTNameOftheInstitution As Global.TTtext.FRW.TTtext
    Protected WithEvents TXTNoOfUnits As Global.TTtext.FRW.TTtext
    Protected WithEvents TXTPeriodInDays As Global.TTtext.FRW.TTtext
    Protected WithEvents TXTPeriodInMonths As Global.TTtext.FRW.TTtext
    Protected WithEvents TXTPeriodInYears As Global.TTtext.FRW.TTtext
    Protected WithEvents TXTPrice As Global.TTtext.FRW.TTtext
    Protected WithEvents TXTROI As Global.TTtext.FRW.TTtext
    Protected WithEvents TXTTxnDate As Global.TTtext.FRW.TTtext
    Protected WithEvents LTXTPGCaption As Global.System.Web.UI.WebControls.Label
    Protected WithEvents btnHidden As Global.System.Web.UI.HtmlControls.HtmlInputButton
    Protected WithEvents divKeyF As Global.System.Web.UI.HtmlControls.HtmlGenericControl
    Protected WithEvents divDet As Global.System.Web.UI.HtmlControls.HtmlGenericControl

    Private designerPlaceholderDeclaration As System.Object

    ''' <summary>
    ''' This must be created before StrSeperator. Moving it below the next line would make that
    ''' initializer call a method on Nothing and throw a NullReferenceException while the page is
    ''' being constructed.
    ''' </summary>
    Dim objUIFunctions As New clsUIFunctions
    ''' <summary>
    ''' The delimiter is looked up once per page instance, using the key "GetIt". Its actual value
    ''' comes from clsUIFunctions.
    ''' </summary>
    Dim StrSeperator As String = objUIFunctions.FnGetDelimiter("GetIt")
    Dim strlang As String

    ''' <summary>
    ''' The DataSet is allocated up front, so code reading it finds zero tables rather than Nothing.
    ''' </summary>
    Dim dsXML As New System.Data.DataSet
    ''' <summary>
    ''' It starts as an empty ERRMSG element, so it is still well-formed XML when no error text has
    ''' been added.
    ''' </summary>
    Dim StrErrMsg As String = "<ERRMSG></ERRMSG>"


    ''' <summary>
    ''' It starts as False and changes only if code in the class assigns it.
    ''' </summary>
    Dim blnAllowOverride As Boolean = False
    Dim StrRtnErrMsg As String
    Dim StrXmlCaption As String

    Dim StrDetXmlSchema As String
    ''' <summary>
    ''' This has no initializer, so it is Nothing until assigned. Unlike dsXML, touching its tables
    ''' first throws an exception.
    ''' </summary>
    Dim dsFlds As DataSet

    ''' <summary>
    ''' These helpers cover the audit trail, security, data access, XML messages and the main page
    ''' object. Each page instance creates its own set, and ASP.NET builds a new page object for
    ''' every request.
    ''' </summary>
    Dim objAudTrl As New WELNONOFRW.FRW.TTAuditTrail.DAL_AuditTrial
    Dim objSecurity As New SAM.ClsSecurity
    Dim ObjWELNONO As New WELNONO.DAL_WELNONO.clsWELNONO
    Dim objXmlMsg As New WELNONOFRW.FRW.TTXMLMessage.clsXMLMessage
    Dim ObjOmMgr As New OM_MainPage
    ''' <summary>
    ''' This is an array of Collection left as Nothing. It must be sized, for example with ReDim,
    ''' before any element is used.
    ''' </summary>
    Dim ColnEntVar() As Collection
    Dim StrScrType As String

    ''' <summary>
    ''' An error-handler instance is created alongside the other helpers.
    ''' </summary>
    Dim objErr As New WELNONOFRW.FRW.TTErrorHandler.ErrorHandler
    ''' <summary>
    ''' Being an unassigned Boolean, this defaults to False, as does blnHasChildPage below.
    ''' </summary>
    Dim IsChildPage As Boolean
    Dim objTdll As New WELNONOFRW.FRW.TTDeveloper.StrManip

    ''' <summary>
    ''' This object is separate from ObjOmMgr above; the two are different types and hold no state
    ''' in common in this class.
    ''' </summary>
    Dim objOMan As New OM_MasterEntryForInvestment

    Dim blnHasChildPage As Boolean = False
    ''' <summary>
    ''' These two file names differ only in the _View and _Add suffix. If either .aspx file is
    ''' renamed, the matching string must be changed by hand, because nothing checks it at compile
    ''' time.
    ''' </summary>
    Dim StrOpenPageName As String = "UL_MasterEntryForInvestment_View.aspx"
    Dim StrAddPageName As String = "UL_MasterEntryForInvestment_Add.aspx"

    ''' <summary>
    ''' The body is empty, but VB places the field initializers above into this constructor, after
    ''' the implicit call to the base Page constructor. So constructing the page creates every
    ''' helper object and reads the delimiter.
    ''' </summary>
    Public Sub New()
    End Sub

    <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()

    End Sub

End Class
