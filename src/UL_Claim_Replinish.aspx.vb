' Declares the server-side state of an ASP.NET page: WithEvents fields for the controls in its
' markup, and helper objects for error handling, string work, XML messages, audit, security and
' data access. Visual Basic runs the field initializers in declaration order each time a page
' instance is constructed, after the base Page constructor. Each request therefore gets its own
' fresh helpers, and no field here is Shared across requests. StrSeperator is filled during
' construction from objUIFunctions, so those two declarations must keep their relative order.
Imports System.Web.UI
Imports System.Web.UI.WebControls
Imports System.Data.OleDb
Imports System.Xml
Imports System.Diagnostics
Imports WELNONOFRW.FRW.TTErrorHandler
Imports WELNONOFRW.FRW.TTDeveloper
Imports WELNONOFRW.FRW.TTUtils
Imports WELNONOFRW.FRW.TTXMLMessage
Imports WELNONOFRW.FRW.TTAuditTrail

Imports WELNONO.SAM

Imports OM_CustInfo

Partial Public Class UL_Claim_Replinish

    Inherits System.Web.UI.Page

#Region " Web Form Designer Generated Code "

    <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()

    End Sub

    ''' <summary>
    ''' Protected WithEvents fields are bound by ASP.NET to the markup controls whose IDs match the
    ''' field names. Renaming a field without renaming the control leaves the field Nothing at
    ''' runtime. WithEvents also lets Handles clauses attach to these controls' events.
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
    ''' Xml web controls render an XML document into the page output, optionally transformed by an
    ''' XSLT.
    ''' </summary>
    Protected WithEvents Xml1 As Global.System.Web.UI.WebControls.Xml
    Protected WithEvents Xml2 As Global.System.Web.UI.WebControls.Xml
    Protected WithEvents msgvalue As Global.System.Web.UI.WebControls.Label
    Protected WithEvents btnGHUHidden As Global.System.Web.UI.HtmlControls.HtmlInputButton
    ''' <summary>
    ''' HtmlInputHidden values travel with each form post, so these fields carry client-side state
    ''' such as menu, screen, XML and error text across round trips. That state lives in the
    ''' browser, not in the server session.
    ''' </summary>
    Protected WithEvents HDNCommon As Global.System.Web.UI.HtmlControls.HtmlInputHidden
    Protected WithEvents HdnPageQryStrVal As Global.System.Web.UI.HtmlControls.HtmlInputHidden
    Protected WithEvents HdnScrType As Global.System.Web.UI.HtmlControls.HtmlInputHidden
    Protected WithEvents HdnErrMsgvalue As Global.System.Web.UI.HtmlControls.HtmlInputHidden
    ''' <summary>
    ''' btnHdnErrMsg, btnHidden, btnToolHidden and btnGHUHidden are input buttons that can be
    ''' clicked from client script to start a postback.
    ''' </summary>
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
    ''' Server-side table cells expose their contents as properties, so header and status-bar text
    ''' can be set from code before rendering.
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
    Protected WithEvents TXTRefiAc As Global.TTtext.FRW.TTtext
    Protected WithEvents TXTChequeNo As Global.TTtext.FRW.TTtext
    Protected WithEvents TXTRefiId As Global.TTtext.FRW.TTtext
    ''' <summary>
    ''' These input buttons share names with the text boxes they sit beside, with a TTF prefix and a
    ''' D prefix on the companion TextBox.
    ''' </summary>
    Protected WithEvents TTFTXTEAppliPrd As Global.System.Web.UI.HtmlControls.HtmlInputButton
    Protected WithEvents TTFTXTRefiId As Global.System.Web.UI.HtmlControls.HtmlInputButton
    Protected WithEvents TTFTXTRefiAc As Global.System.Web.UI.HtmlControls.HtmlInputButton
    Protected WithEvents TTFTXTClaimNo As Global.System.Web.UI.HtmlControls.HtmlInputButton
    Protected WithEvents TTDAsonDate As Global.TTDateWeb.TTControl.TTDateWeb
    Protected WithEvents VTTAsonDate_TEXT As Global.System.Web.UI.WebControls.Label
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
    ''' <summary>
    ''' D-prefixed text boxes pair with the like-named TXT fields, such as DTXTRefiAc with
    ''' TXTRefiAc.
    ''' </summary>
    Protected WithEvents DTXTRefiAc As Global.System.Web.UI.WebControls.TextBox
    Protected WithEvents DTXTClaimNo As Global.System.Web.UI.WebControls.TextBox
    Protected WithEvents DTXTEAppliPrd As Global.System.Web.UI.WebControls.TextBox
    Protected WithEvents DTXTRefiId As Global.System.Web.UI.WebControls.TextBox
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
    Protected WithEvents TTNTotAmt As Global.System.Web.UI.WebControls.TextBox
    Protected WithEvents TotDisb As Global.System.Web.UI.WebControls.TextBox
    Protected WithEvents LTXTMbl As Global.System.Web.UI.WebControls.Label
    Protected WithEvents TXTMbl As Global.System.Web.UI.WebControls.TextBox
    Protected WithEvents LTXTTotDisb As Global.System.Web.UI.WebControls.Label
    Protected WithEvents TXTTotDisb As Global.System.Web.UI.WebControls.TextBox
    Protected WithEvents LTXTTotOutstng As Global.System.Web.UI.WebControls.Label
    Protected WithEvents TXTTotOutstng As Global.System.Web.UI.WebControls.TextBox
    Protected WithEvents LTTDBusnDt_TEXT As Global.System.Web.UI.WebControls.Label
    Protected WithEvents TTDBusnDt As Global.TTDateWeb.TTControl.TTDateWeb
    ''' <summary>
    ''' Unlike the HtmlInputButton fields, these are WebControls.Button, which post back and raise a
    ''' server Click event.
    ''' </summary>
    Protected WithEvents BtnEligibility As Global.System.Web.UI.WebControls.Button
    Protected WithEvents BtnAcctDetls As Global.System.Web.UI.WebControls.Button
    Protected WithEvents LTXTEId As Global.System.Web.UI.WebControls.Label
    Protected WithEvents TXTEId As Global.System.Web.UI.WebControls.TextBox
    Protected WithEvents LTXTEAppliPrd As Global.System.Web.UI.WebControls.Label
    Protected WithEvents TXTEAppliPrd As Global.System.Web.UI.WebControls.TextBox
    ''' <summary>
    ''' The page mixes two grid kinds: GridView, and the older DataGrid in gridclaimDet. Each has
    ''' its own event names and binding model, so handlers written for one cannot be reused on the
    ''' other.
    ''' </summary>
    Protected WithEvents EGrid As Global.System.Web.UI.WebControls.GridView
    Protected WithEvents gridclaim As Global.System.Web.UI.WebControls.GridView
    Protected WithEvents gridclaimDet As Global.System.Web.UI.WebControls.DataGrid
    ''' <summary>
    ''' A Panel groups child controls, so setting its Visible property to False omits the whole
    ''' block, such as the eligibility or account section, from the rendered output.
    ''' </summary>
    Protected WithEvents PEligible As Global.System.Web.UI.WebControls.Panel
    Protected WithEvents PAcctDetl As Global.System.Web.UI.WebControls.Panel
    Protected WithEvents GRDAPrdDet As Global.WELNONO.Grid
    Protected WithEvents CBOCDbField As Global.System.Web.UI.WebControls.DropDownList
    Protected WithEvents CBOCondtn As Global.System.Web.UI.WebControls.DropDownList
    Protected WithEvents CBOPriority As Global.System.Web.UI.WebControls.DropDownList
    Protected WithEvents BTNClaimProcess_new As Global.System.Web.UI.HtmlControls.HtmlInputButton

    Private designerPlaceholderDeclaration As System.Object

    ''' <summary>
    ''' Field initializers below run after MyBase.New returns, in the order they are declared.
    ''' </summary>
    Public Sub New()
        MyBase.New()
    End Sub

#End Region

    ''' <summary>
    ''' At class level a field declared with Dim is Private, the same as one declared with Private,
    ''' so these fields are visible only inside this class.
    ''' </summary>
    Dim objErr As New WELNONOFRW.FRW.TTErrorHandler.ErrorHandler
    Private strXMLHeader1 As String
    ''' <summary>
    ''' ActionTag and strXMLHeader1 have no initializer, so they are Nothing until assigned.
    ''' </summary>
    Private ActionTag As String     'placed at the beg. of the page
    Dim objTdll As New StrManip
    Dim objUIFunctions As New clsUIFunctions    'placed at the beg. of the page
    ''' <summary>
    ''' This depends on objUIFunctions already being constructed on the line above. If this
    ''' declaration moved above it, objUIFunctions would still be Nothing and construction would
    ''' throw.
    ''' </summary>
    Dim StrSeperator As String = objUIFunctions.FnGetDelimiter("GetIt")
    Dim strlang As String
    ''' <summary>
    ''' dsXML is created empty here, unlike dsFlds and dsclaim, which stay Nothing until assigned.
    ''' </summary>
    Dim dsXML As New DataSet
    ''' <summary>
    ''' Starts as an empty ERRMSG element rather than Nothing, so the value is a well-formed XML
    ''' fragment even when no error text has been added.
    ''' </summary>
    Dim StrErrMsg As String = "<ERRMSG></ERRMSG>"
    ''' <summary>
    ''' Starts as False, so overriding is off unless code sets it explicitly.
    ''' </summary>
    Dim blnAllowOverride As Boolean = False
    Dim StrRtnErrMsg As String
    Dim StrXmlCaption As String
    Dim StrDetXmlSchema As String
    ''' <summary>
    ''' dsFlds has no New, so reading it before assignment raises a NullReferenceException.
    ''' </summary>
    Dim dsFlds As DataSet
    ''' <summary>
    ''' Audit, security and data-access helpers are built eagerly with every page instance, whether
    ''' or not a given request uses them.
    ''' </summary>
    Dim objAudTrl As New WELNONOFRW.FRW.TTAuditTrail.DAL_AuditTrial
    Dim objSecurity As New WELNONO.SAM.ClsSecurity
    Dim ObjWELNONO As New WELNONO.DAL_WELNONO.clsWELNONO
    Private objXmlMsg As New WELNONOFRW.FRW.TTXMLMessage.clsXMLMessage

    Dim ObjOmMgr As New OM_MainPage
    ''' <summary>
    ''' The array has no bounds, so it is Nothing until ReDim or an assignment gives it elements.
    ''' Indexing it before then throws.
    ''' </summary>
    Private ColnEntVar() As Collection 'For OM Save Object

    ''' <summary>
    ''' objOMan and objdal are separate instances of their types, so each page instance owns its own
    ''' copies.
    ''' </summary>
    Dim objOMan As New WELNONO.OM_CustInfo.OM_Claim_Replinish

    ''' <summary>
    ''' IsChildPage defaults to False because it has no initializer.
    ''' </summary>
    Private IsChildPage As Boolean
    Private blnHasChildPage As Boolean = False
    ''' <summary>
    ''' Both the open target and the add target name this same page, so either action reloads
    ''' UL_Claim_Replinish.aspx instead of going to another page.
    ''' </summary>
    Private StrOpenPageName As String = "UL_Claim_Replinish.aspx"
    Private StrAddPageName As String = "UL_Claim_Replinish.aspx"

    ''' <summary>
    ''' dsclaim starts as Nothing and must be assigned before its tables are read.
    ''' </summary>
    Dim dsclaim As DataSet
    Dim objdal As New WELNONO.DAL_CustInfo.DAL_Claim_Replinish
End Class
