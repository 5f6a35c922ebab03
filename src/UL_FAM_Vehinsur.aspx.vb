' Holds the server-side handles for one web page's controls and a few per-request working fields,
' and has no methods of its own. ASP.NET assigns each Protected WithEvents field to the markup
' control whose ID matches its name, so a field renamed here without also renaming the control
' stays Nothing. The controls are plain HTML buttons, hidden inputs, text inputs, table cells,
' labels, text boxes, two Xml controls and two custom date and text controls. The private fields
' at the end carry strings, a DataSet, an array of Collection and a flag.
Option Explicit On
Option Strict On
Imports System.Web.UI
Imports System.Web.UI.WebControls
Imports System.Web.UI.HtmlControls
Imports System.Data

Imports System.Web
Imports System.Xml
Imports System.Xml.XPath

Imports WELNONO.OM
Imports WELNONO.COM
Imports WELNONO.UI.CLS.GenCls

Partial Public Class UL_FAM_Vehinsur
    Inherits System.Web.UI.Page

    ''' <summary>
    ''' Each button is an HtmlInputButton, so a server handler attaches through Handles on its
    ''' ServerClick event, which WithEvents makes possible.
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
    ''' Each Xml control renders an XML document or string, optionally through an XSLT transform,
    ''' straight into the page output.
    ''' </summary>
    Protected WithEvents Xml1 As Global.System.Web.UI.WebControls.Xml
    Protected WithEvents Xml2 As Global.System.Web.UI.WebControls.Xml
    Protected WithEvents msgvalue As Global.System.Web.UI.WebControls.Label
    Protected WithEvents btnGHUHidden As Global.System.Web.UI.HtmlControls.HtmlInputButton
    ''' <summary>
    ''' Hidden inputs travel with the form post, so their Value strings are how client script and
    ''' server code pass state across postbacks.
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
    ''' <summary>
    ''' LLBLExpiryDate is a Label, while LBLExpiryDate further down is a TextBox, so the two names
    ''' must not be swapped when editing.
    ''' </summary>
    Protected WithEvents LLBLExpiryDate As Global.System.Web.UI.WebControls.Label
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
    Protected WithEvents HDNDynTlBrChange As Global.System.Web.UI.HtmlControls.HtmlInputHidden
    Protected WithEvents HDN_URL As Global.System.Web.UI.HtmlControls.HtmlInputHidden
    Protected WithEvents HDNDisableAll As Global.System.Web.UI.HtmlControls.HtmlInputHidden
    Protected WithEvents CBOAgentStatus As Global.System.Web.UI.WebControls.DropDownList
    Protected WithEvents DTXTAgentID As Global.System.Web.UI.WebControls.TextBox
    Protected WithEvents DTXTAssetID As Global.System.Web.UI.WebControls.TextBox
    Protected WithEvents DTXTBrID As Global.System.Web.UI.WebControls.TextBox
    Protected WithEvents DTXTTxnBrID As Global.System.Web.UI.WebControls.TextBox
    Protected WithEvents DTXTTxnID As Global.System.Web.UI.WebControls.TextBox
    Protected WithEvents LCBOAgentStatus As Global.System.Web.UI.WebControls.Label
    Protected WithEvents LTTDExpiryDate_TEXT As Global.System.Web.UI.WebControls.Label
    Protected WithEvents LTTDJoinDate_TEXT As Global.System.Web.UI.WebControls.Label
    Protected WithEvents LTTDTxnDate_TEXT As Global.System.Web.UI.WebControls.Label
    Protected WithEvents LTXTAssetID As Global.System.Web.UI.WebControls.Label
    Protected WithEvents LTXTAgentName As Global.System.Web.UI.WebControls.Label
    Protected WithEvents LTXTAssetname As Global.System.Web.UI.WebControls.Label
    Protected WithEvents LTXTBrID As Global.System.Web.UI.WebControls.Label
    Protected WithEvents LTXTTxnBrID As Global.System.Web.UI.WebControls.Label
    Protected WithEvents LTXTTxnID As Global.System.Web.UI.WebControls.Label
    Protected WithEvents LTXTTDSLimit As Global.System.Web.UI.WebControls.Label
    Protected WithEvents LTXTTDSRate As Global.System.Web.UI.WebControls.Label
    ''' <summary>
    ''' The Global prefix resolves these types from the root namespace, so no enclosing namespace
    ''' with the same leading name can shadow them.
    ''' </summary>
    Protected WithEvents TTDExpiryDate As Global.TTtext.FRW.TTtext
    Protected WithEvents LBLExpiryDate As Global.System.Web.UI.WebControls.TextBox
    Protected WithEvents TTDJoinDate As Global.TTDateWeb.TTControl.TTDateWeb

    Private designerPlaceholderDeclaration As System.Object

    ''' <summary>
    ''' Dim at class level makes these fields Private, and a new Page instance is built for every
    ''' request, so none of them keeps its value across postbacks unless it is restored from a
    ''' hidden input or similar state.
    ''' </summary>
    Dim strlang As String

    Dim StrRtnErrMsg As String
    Dim StrXmlCaption As String
    Dim StrDetXmlSchema As String
    ''' <summary>
    ''' dsFlds starts as Nothing and must be assigned before any table in it is read.
    ''' </summary>
    Dim dsFlds As DataSet


    ''' <summary>
    ''' ColnEntVar is declared without bounds, so it is Nothing until a ReDim sizes it, and each VB
    ''' Collection inside it is indexed from 1, not 0.
    ''' </summary>
    Dim ColnEntVar() As Collection
    Dim StrScrType As String
    ''' <summary>
    ''' IsChildPage defaults to False on each request until code sets it.
    ''' </summary>
    Dim IsChildPage As Boolean
    Dim ActionTag As String


End Class
