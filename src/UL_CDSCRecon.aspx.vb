' Declares the server-side controls and page-level helper objects for an ASP.NET Web Forms page
' that inherits System.Web.UI.Page. Partial lets other declarations of UL_CDSCRecon merge into one
' class. ASP.NET builds a new page instance for every request, so each field below is re-created
' and re-initialised on every request and postback. Only the hidden input controls carry values
' between requests, because they post back with the form.
Imports System.Data.SqlClient
Imports TTTool
Imports TTXMLTool
Imports TTSignInfoTool
Imports WELNONO.clsTTACNG
Imports WELNONOFrw.ClsGlobal
Imports WELNONO.SAM
Imports WELNONO.FetchScrData
Imports WELNONO.DAL_WELNONO
Imports WELNONO.OM_CustInfo
Imports Microsoft.VisualBasic.Collection
Imports WELNONOFrw.HiQPdfToolkitFactory
Imports WELNONOFrw

Partial Class UL_CDSCRecon
    Inherits System.Web.UI.Page

#Region " Web Form Designer Generated Code "

    'This call is required by the Web Form Designer.
    <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()

    End Sub

    ''' <summary>
    ''' The buttons are declared WithEvents so that subs in this class can bind to their events with
    ''' a Handles clause. Protected access lets the class generated from the markup, which inherits
    ''' this one, attach each field to the control with the same ID.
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
    ''' Two Xml web controls, so the page can show two separately transformed XML fragments.
    ''' </summary>
    Protected WithEvents Xml1 As Global.System.Web.UI.WebControls.Xml
    Protected WithEvents Xml2 As Global.System.Web.UI.WebControls.Xml
    Protected WithEvents msgvalue As Global.System.Web.UI.WebControls.Label
    Protected WithEvents btnGHUHidden As Global.System.Web.UI.HtmlControls.HtmlInputButton
    ''' <summary>
    ''' Hidden inputs keep their value across postbacks because the browser submits them with the
    ''' form, unlike the instance fields further down.
    ''' </summary>
    Protected WithEvents HDNCommon As Global.System.Web.UI.HtmlControls.HtmlInputHidden
    Protected WithEvents HdnScrType As Global.System.Web.UI.HtmlControls.HtmlInputHidden
    Protected WithEvents HdnErrMsgvalue As Global.System.Web.UI.HtmlControls.HtmlInputHidden
    Protected WithEvents btnHdnErrMsg As Global.System.Web.UI.HtmlControls.HtmlInputButton
    Protected WithEvents txtGetIt As Global.System.Web.UI.HtmlControls.HtmlInputText
    Protected WithEvents btnToolHidden As Global.System.Web.UI.HtmlControls.HtmlInputButton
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
    ''' <summary>
    ''' Hidden inputs and status-bar table cells; the cells are HtmlTableCell objects, so their
    ''' content can be set on the server before rendering.
    ''' </summary>
    Protected WithEvents HDN_HDU_PK_ID As Global.System.Web.UI.HtmlControls.HtmlInputHidden
    Protected WithEvents HDN_URL As Global.System.Web.UI.HtmlControls.HtmlInputHidden
    Protected WithEvents HDNDisableAll As Global.System.Web.UI.HtmlControls.HtmlInputHidden
    Protected WithEvents hdnGrdRecStatus As Global.System.Web.UI.HtmlControls.HtmlInputHidden
    Protected WithEvents btnAddToGRDDescription As Global.System.Web.UI.HtmlControls.HtmlInputButton
    Protected WithEvents btnAddToGRDDetail As Global.System.Web.UI.HtmlControls.HtmlInputButton
    Protected WithEvents DTXTBrId As Global.System.Web.UI.WebControls.TextBox
    Protected WithEvents DTXTCusID As Global.System.Web.UI.WebControls.TextBox
    Protected WithEvents HDNAddressHdn As Global.System.Web.UI.HtmlControls.HtmlInputHidden
    Protected WithEvents HDNAddressRdOnly As Global.System.Web.UI.HtmlControls.HtmlInputHidden
    Protected WithEvents HDNAutoNum As Global.System.Web.UI.HtmlControls.HtmlInputHidden
    Protected WithEvents HDNBusnsDate As Global.System.Web.UI.HtmlControls.HtmlInputHidden
    Protected WithEvents HDNCheckSum As Global.System.Web.UI.HtmlControls.HtmlInputHidden
    Protected WithEvents HDNConstypeHdn As Global.System.Web.UI.HtmlControls.HtmlInputHidden
    Protected WithEvents HDNImageHdn As Global.System.Web.UI.HtmlControls.HtmlInputHidden
    Protected WithEvents HDNMnuID As Global.System.Web.UI.HtmlControls.HtmlInputHidden
    Protected WithEvents HDNNewCusID As Global.System.Web.UI.HtmlControls.HtmlInputHidden
    Protected WithEvents HDNOprBrId As Global.System.Web.UI.HtmlControls.HtmlInputHidden
    Protected WithEvents HDNScrMVal As Global.System.Web.UI.HtmlControls.HtmlInputHidden
    Protected WithEvents HDNShrType As Global.System.Web.UI.HtmlControls.HtmlInputHidden
    Protected WithEvents HDNSNo As Global.System.Web.UI.HtmlControls.HtmlInputHidden
    Protected WithEvents LTXTBrId As Global.System.Web.UI.WebControls.Label
    Protected WithEvents TTFTXTBrId As Global.System.Web.UI.HtmlControls.HtmlInputButton
    ''' <summary>
    ''' Control type from the TTtext.FRW namespace, declared like the standard controls so its
    ''' events can also be handled here.
    ''' </summary>
    Protected WithEvents TXTDepndLName As Global.TTtext.FRW.TTtext
    Protected WithEvents btnHidden As Global.System.Web.UI.HtmlControls.HtmlInputButton
    Protected WithEvents divDet As Global.System.Web.UI.HtmlControls.HtmlGenericControl
    Protected WithEvents divKeyF As Global.System.Web.UI.HtmlControls.HtmlGenericControl
    ''' <summary>
    ''' Standard web controls: two Buttons, a GridView and a DropDownList whose selection is sent
    ''' back on postback.
    ''' </summary>
    Protected WithEvents upt As Global.System.Web.UI.WebControls.Button
    Protected WithEvents save As Global.System.Web.UI.WebControls.Button
    Protected WithEvents grid1 As Global.System.Web.UI.WebControls.GridView
    Protected WithEvents ddlcdsc As Global.System.Web.UI.WebControls.DropDownList

    'NOTE: The following placeholder declaration is required by the Web Form Designer.
    'Do not delete or move it.
    Private designerPlaceholderDeclaration As System.Object

#End Region

#Region "Class Level Variable"

    ''' <summary>
    ''' Instance field initialisers run in declaration order, after MyBase.New and before the
    ''' constructor body. This object must therefore stay above StrSeperator.
    ''' </summary>
    Dim objUIFunctions As clsUIFunctions = New clsUIFunctions()
    ''' <summary>
    ''' Calls FnGetDelimiter on objUIFunctions while the instance is being built. If objUIFunctions
    ''' were declared below this line, it would still be Nothing here and the call would throw a
    ''' NullReferenceException.
    ''' </summary>
    Dim StrSeperator As String = objUIFunctions.FnGetDelimiter("GetIt")
    ''' <summary>
    ''' Starts as Nothing; no initialiser sets a language.
    ''' </summary>
    Dim strlang As String        ' to carry out default language

    ''' <summary>
    ''' New, empty DataSet for each request; it holds no tables until something loads them.
    ''' </summary>
    Dim dsXML As New DataSet         'To store the xml Data

    ''' <summary>
    ''' Starts as an ERRMSG element with no content, so it is well-formed XML before any message is
    ''' added.
    ''' </summary>
    Dim StrErrMsg As String = "<ERRMSG></ERRMSG>"
    ''' <summary>
    ''' Defaults to False on each request, because the field is re-created with the page.
    ''' </summary>
    Dim blnAllowOverride As Boolean = False
    Dim StrXmlCaption As String

    'Audit Trail
    Dim objAudTrl As New FRW.TTAuditTrail.DAL_AuditTrial

    'for checking org level secuity
    Dim objSecurity As New SAM.ClsSecurity
    ''' <summary>
    ''' Like the other helper objects here, it is created eagerly for every page instance, whether
    ''' or not the request uses it.
    ''' </summary>
    Dim ObjWELNONO As New DAL_WELNONO.clsWELNONO ' Common Class Object Defined 

    'For Default common xml msg 
    Dim objXmlMsg As New FRW.TTXMLMessage.clsXMLMessage

    Dim ObjOmMgr As New OM_MainPage

    ''' <summary>
    ''' Object of type OM_CDSCRecon, created once per page instance together with the other helpers.
    ''' </summary>
    Dim objOMan As New OM_CDSCRecon
    ''' <summary>
    ''' Declared without an initialiser, so it is Nothing until assigned.
    ''' </summary>
    Dim ActionTag As String

    'Error Handler
    Dim objErr As New FRW.TTErrorHandler.ErrorHandler
    ''' <summary>
    ''' StrManip and Encoder instances from the FRW.TTDeveloper namespace, held for the life of the
    ''' request.
    ''' </summary>
    Dim objTdll As New FRW.TTDeveloper.StrManip
    Dim objEncoder As New FRW.TTDeveloper.Encoder
    ''' <summary>
    ''' Defaults to True on every request.
    ''' </summary>
    Dim blnHasChildPage As Boolean = True
    ''' <summary>
    ''' Page file names kept as plain relative strings; renaming either .aspx file needs a matching
    ''' change here.
    ''' </summary>
    Dim StrOpenPageName As String = "UL_CustomerMaster_View.aspx"
    Dim StrAddPageName As String = "UL_CustomerMaster_Add.aspx"

#End Region

    ''' <summary>
    ''' Empty constructor. VB inserts the field initialisers above after the implicit base
    ''' constructor call, so every field is already set when New returns.
    ''' </summary>
    Public Sub New()
    End Sub

End Class
