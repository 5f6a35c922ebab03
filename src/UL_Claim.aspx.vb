' Declares the server-side fields of a Web Forms page class: WithEvents references to the page's
' buttons, hidden inputs, text boxes, labels, date controls, grids, panels and drop-down lists,
' plus helper objects and string state. The constructor and InitializeComponent have empty bodies,
' so all setup here comes from field initializers. Those initializers run in textual order each
' time a page instance is built, which is why the helper objects are declared before the fields
' that call them. ASP.NET builds a new page object per request, so none of this state carries over
' between requests by itself.
Imports System.Xml
Imports System.Data
Imports System.Web.UI.WebControls
Imports WELNONOFRW.FRW.TTErrorHandler
Imports WELNONOFRW.FRW.TTDateHandler
Imports WELNONOFRW.FRW.TTDeveloper
Imports System.Data.SqlClient
Imports System.Web.UI
Imports WELNONO.DAL_WELNONO
Imports WELNONOFRW.FRW.TTDBAccess
Imports WELNONO.SAM
Imports System.Web
Imports System.Web.HttpServerUtility
Imports WELNONOFRW.FRW.TTXMLMessage
Imports System.Web.UI.HtmlControls
Imports System.Web.Services

Imports WELNONO.OM_CustInfo.OM_Claim
Imports WELNONO.OM_CustInfo
Imports System.Array

Partial Public Class UL_Claim
    Inherits System.Web.UI.Page

    ''' <summary>
    ''' These Protected WithEvents fields are the link between markup and code: a control in the
    ''' page markup whose ID matches a field name is bound to that field, and WithEvents lets a
    ''' method attach to its events with a Handles clause.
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
    ''' Hidden inputs keep their Value across postbacks because the browser posts them back with the
    ''' form, so they can carry state between client script and server code.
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
    ''' <summary>
    ''' TTtext is a text control type from a separate assembly, referenced by its full
    ''' Global-qualified name so it cannot clash with an imported type of the same name.
    ''' </summary>
    Protected WithEvents TXTRefiAc As Global.TTtext.FRW.TTtext
    Protected WithEvents TXTChequeNo As Global.TTtext.FRW.TTtext
    Protected WithEvents TXTRefiId As Global.TTtext.FRW.TTtext
    Protected WithEvents TTFTXTEAppliPrd As Global.System.Web.UI.HtmlControls.HtmlInputButton
    Protected WithEvents TTFTXTRefiId As Global.System.Web.UI.HtmlControls.HtmlInputButton
    Protected WithEvents HDNOprBrID As Global.System.Web.UI.HtmlControls.HtmlInputHidden
    Protected WithEvents HDNROI As Global.System.Web.UI.HtmlControls.HtmlInputHidden
    Protected WithEvents HDNEMI As Global.System.Web.UI.HtmlControls.HtmlInputHidden
    Protected WithEvents HDNTENR As Global.System.Web.UI.HtmlControls.HtmlInputHidden
    Protected WithEvents CBOPurpose As Global.System.Web.UI.WebControls.DropDownList
    Protected WithEvents LCBOPurpose As Global.System.Web.UI.WebControls.Label
    Protected WithEvents LTTDChequeDt_TEXT As Global.System.Web.UI.WebControls.Label
    Protected WithEvents LTXTRefiAc As Global.System.Web.UI.WebControls.Label
    Protected WithEvents LTXTChequeNo As Global.System.Web.UI.WebControls.Label
    Protected WithEvents LTXTRefiId As Global.System.Web.UI.WebControls.Label
    Protected WithEvents VCBOPurpose As Global.System.Web.UI.WebControls.Label
    Protected WithEvents VTTDChequeDt_TEXT As Global.System.Web.UI.WebControls.Label
    Protected WithEvents VTXTRefiAc As Global.System.Web.UI.WebControls.Label
    Protected WithEvents VTXTChequeNo As Global.System.Web.UI.WebControls.Label
    Protected WithEvents VTXTRefiId As Global.System.Web.UI.WebControls.Label
    Protected WithEvents DTXTRefiAc As Global.System.Web.UI.WebControls.TextBox
    Protected WithEvents DTXTEAppliPrd As Global.System.Web.UI.WebControls.TextBox
    Protected WithEvents DTXTRefiId As Global.System.Web.UI.WebControls.TextBox
    ''' <summary>
    ''' TTDateWeb is a date control from a separate assembly, referenced by its fully qualified
    ''' name.
    ''' </summary>
    Protected WithEvents TTDChequeDt As Global.TTDateWeb.TTControl.TTDateWeb
    Protected WithEvents LTXTPGCaption As Global.System.Web.UI.WebControls.Label
    Protected WithEvents btnHidden As Global.System.Web.UI.HtmlControls.HtmlInputButton
    Protected WithEvents divDet As Global.System.Web.UI.HtmlControls.HtmlGenericControl
    Protected WithEvents divKeyF As Global.System.Web.UI.HtmlControls.HtmlGenericControl
    Protected WithEvents LTXTClaimNo As Global.System.Web.UI.WebControls.Label
    Protected WithEvents TXTClaimNo As Global.System.Web.UI.WebControls.TextBox
    Protected WithEvents LTXTClaimAmt As Global.System.Web.UI.WebControls.Label
    Protected WithEvents TXTClaimAmt As Global.System.Web.UI.WebControls.TextBox
    Protected WithEvents LTXTEligiId As Global.System.Web.UI.WebControls.Label
    Protected WithEvents TXTEligiId As Global.System.Web.UI.WebControls.TextBox
    Protected WithEvents LTXTContPersn As Global.System.Web.UI.WebControls.Label
    Protected WithEvents TXTContPersn As Global.System.Web.UI.WebControls.TextBox
    Protected WithEvents LTXTEmail As Global.System.Web.UI.WebControls.Label
    Protected WithEvents TXTEmail As Global.System.Web.UI.WebControls.TextBox
    Protected WithEvents TotDisb As Global.System.Web.UI.WebControls.TextBox
    Protected WithEvents LTXTMbl As Global.System.Web.UI.WebControls.Label
    Protected WithEvents TXTMbl As Global.System.Web.UI.WebControls.TextBox
    Protected WithEvents LTXTTotDisb As Global.System.Web.UI.WebControls.Label
    Protected WithEvents TXTTotDisb As Global.System.Web.UI.WebControls.TextBox
    Protected WithEvents LTXTTotOutstng As Global.System.Web.UI.WebControls.Label
    Protected WithEvents TXTTotOutstng As Global.System.Web.UI.WebControls.TextBox
    Protected WithEvents totamt As Global.System.Web.UI.WebControls.TextBox
    Protected WithEvents LTTDBusnDt_TEXT As Global.System.Web.UI.WebControls.Label
    Protected WithEvents TTDBusnDt As Global.TTDateWeb.TTControl.TTDateWeb
    Protected WithEvents BtnEligibility As Global.System.Web.UI.WebControls.Button
    Protected WithEvents BtnAcctDetls As Global.System.Web.UI.WebControls.Button
    Protected WithEvents LTXTEId As Global.System.Web.UI.WebControls.Label
    Protected WithEvents TXTEId As Global.System.Web.UI.WebControls.TextBox
    Protected WithEvents LTXTEAppliPrd As Global.System.Web.UI.WebControls.Label
    Protected WithEvents TXTEAppliPrd As Global.System.Web.UI.WebControls.TextBox
    ''' <summary>
    ''' EGrid and gridclaim are standard GridView controls, while datagrid_claim further down is the
    ''' older DataGrid type.
    ''' </summary>
    Protected WithEvents EGrid As Global.System.Web.UI.WebControls.GridView
    Protected WithEvents gridclaim As Global.System.Web.UI.WebControls.GridView
    Protected WithEvents PEligible As Global.System.Web.UI.WebControls.Panel
    Protected WithEvents PAcctDetl As Global.System.Web.UI.WebControls.Panel
    ''' <summary>
    ''' The type Grid is written without a namespace, so it is resolved through the Imports list at
    ''' the top; removing or reordering those imports can break this declaration and GRDGrdPayDet.
    ''' </summary>
    Protected WithEvents GRDAPrdDet As Grid
    Protected WithEvents CBOCDbField As Global.System.Web.UI.WebControls.DropDownList
    Protected WithEvents CBOCondtn As Global.System.Web.UI.WebControls.DropDownList
    Protected WithEvents CBOPriority As Global.System.Web.UI.WebControls.DropDownList
    Protected WithEvents BTNClaimProcess As Global.System.Web.UI.HtmlControls.HtmlInputButton
    Protected WithEvents GRDGrdPayDet As Grid
    Protected WithEvents TXTBrId As Global.TTtext.FRW.TTtext
    Protected WithEvents TXTCusId As Global.TTtext.FRW.TTtext
    Protected WithEvents TXTAcctid As Global.TTtext.FRW.TTtext
    Protected WithEvents TXTSancAmt As Global.TTtext.FRW.TTtext
    Protected WithEvents TXTDisbAmt As Global.TTtext.FRW.TTtext
    Protected WithEvents TXTSancDt As Global.TTtext.FRW.TTtext
    Protected WithEvents TXTOsAmt As Global.TTtext.FRW.TTtext
    Protected WithEvents TXTLoctn As Global.TTtext.FRW.TTtext
    Protected WithEvents TXTCategory As Global.TTtext.FRW.TTtext
    Protected WithEvents TXTRoi As Global.TTtext.FRW.TTtext
    Protected WithEvents TXTEmi As Global.TTtext.FRW.TTtext
    Protected WithEvents TXTIIR As Global.TTtext.FRW.TTtext
    Protected WithEvents datagrid_claim As Global.System.Web.UI.WebControls.DataGrid

    ''' <summary>
    ''' Its type is System.Object, so it holds Nothing until something assigns it.
    ''' </summary>
    Private designerPlaceholderDeclaration As System.Object

    Dim strXMLHeader1 As String
    Dim ActionTag As String
    ''' <summary>
    ''' At class level Dim declares a Private field, and each As New here creates its object when
    ''' the page instance is constructed, before the body of Sub New runs.
    ''' </summary>
    Dim objErr As New WELNONOFRW.FRW.TTErrorHandler.ErrorHandler
    Dim objTdll As New WELNONOFRW.FRW.TTDeveloper.StrManip
    Dim objUIFunctions As New clsUIFunctions
    ''' <summary>
    ''' This initializer depends on objUIFunctions already existing. Because field initializers run
    ''' top to bottom, objUIFunctions on the line above is constructed first. Moving this line above
    ''' that declaration would make the call run against Nothing and raise NullReferenceException
    ''' during page construction.
    ''' </summary>
    Dim StrSeperator As String = objUIFunctions.FnGetDelimiter("GetIt")
    Dim strlang As String
    ''' <summary>
    ''' dsXML starts as an empty DataSet, unlike dsFlds and dsclaim, which stay Nothing until
    ''' assigned.
    ''' </summary>
    Dim dsXML As New DataSet
    ''' <summary>
    ''' Starts as an empty ERRMSG element rather than Nothing, so any read before an error is
    ''' recorded gets well-formed XML text.
    ''' </summary>
    Dim StrErrMsg As String = "<ERRMSG></ERRMSG>"
    ''' <summary>
    ''' Starts False on every request, because the page object and its fields are rebuilt each time.
    ''' </summary>
    Dim blnAllowOverride As Boolean = False
    ''' <summary>
    ''' It has no initializer, so it is Nothing until assigned; string concatenation treats that as
    ''' an empty string, but calling a member on it would throw.
    ''' </summary>
    Dim StrRtnErrMsg As String
    Dim StrXmlCaption As String 'To store Page Caption
    ''' <summary>
    ''' It has no initializer, so it holds Nothing until some code assigns it.
    ''' </summary>
    Dim StrDetXmlSchema As String
    ''' <summary>
    ''' dsFlds holds Nothing until assigned, so code that reads its tables needs an assignment or a
    ''' Nothing check first.
    ''' </summary>
    Dim dsFlds As DataSet
    Dim objAudTrl As New WELNONOFRW.FRW.TTAuditTrail.DAL_AuditTrial
    Dim objSecurity As New ClsSecurity

    Dim ObjWELNONO As New clsWELNONO
    Dim objXmlMsg As New clsXMLMessage
    Dim ObjOmMgr As New OM_MainPage


    ''' <summary>
    ''' This is an array of Collection declared without a size, so the array itself is Nothing until
    ''' ReDim or an assignment gives it elements.
    ''' </summary>
    Dim ColnEntVar() As Collection
    Dim objOMan As New OM_Claim


    ''' <summary>
    ''' A class-level Boolean with no initializer starts as False.
    ''' </summary>
    Dim IsChildPage As Boolean
#Region "Declaration of page Specific"

    ''' <summary>
    ''' The explicit False equals the default, so this flag stays False unless code sets it during
    ''' the request.
    ''' </summary>
    Dim blnHasChildPage As Boolean = False


    ''' <summary>
    ''' Both page-name fields point to this page's own file.
    ''' </summary>
    Dim StrOpenPageName As String = "UL_Claim.aspx"
    Dim StrAddPageName As String = "UL_Claim.aspx"

#End Region
    ''' <summary>
    ''' dsclaim has no initializer, so it is Nothing until code assigns a DataSet to it.
    ''' </summary>
    Dim dsclaim As DataSet
    ''' <summary>
    ''' This is a second StrManip instance alongside objTdll, and each page instance creates both.
    ''' </summary>
    Dim objStrManip As New WELNONOFRW.FRW.TTDeveloper.StrManip

    ''' <summary>
    ''' The body is empty, but constructing the page still runs every field initializer above,
    ''' including the FnGetDelimiter call.
    ''' </summary>
    Public Sub New()
    End Sub

    <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()

    End Sub
End Class
