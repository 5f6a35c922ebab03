' Declares the fields of a web page class: server-control fields bound to the page markup, helper
' objects, and state variables, plus an empty constructor. The control fields are Protected
' WithEvents, so ASP.NET can bind them to markup elements by name and methods can attach to their
' events through Handles clauses. The helper objects are built by field initializers. These run in
' declaration order each time the page class is instantiated, which ASP.NET does once per request.
Imports Microsoft.VisualBasic
Imports System.Xml
Imports WELNONOFRW.FRW

Partial Public Class UL_Cus_OthBnkAcct_View
    Inherits System.Web.UI.Page

    ''' <summary>
    ''' Each control field must keep the same name as the ID of its element in the page markup,
    ''' because ASP.NET binds markup controls to code-behind fields by matching names. Renaming only
    ''' one side breaks that link.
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
    ''' Hidden inputs are posted back with the form, so their values survive a round trip between
    ''' the browser and the server.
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
    Protected WithEvents hdnGrdRecStatus As System.Web.UI.HtmlControls.HtmlInputHidden

#Region " Variables declaration "

    Dim objUIFunctions As New clsUIFunctions


    ''' <summary>
    ''' Computed once per page instance during construction, from whatever FnGetDelimiter returns
    ''' for the "GetIt" key.
    ''' </summary>
    Dim StrSeperator As String = objUIFunctions.FnGetDelimiter("GetIt")
    Dim strlang As String
    Private dsXML As New DataSet
    ''' <summary>
    ''' Starts as an XML fragment holding an empty ERRMSG element rather than as an empty string.
    ''' </summary>
    Dim StrErrMsg As String = "<ERRMSG></ERRMSG>"
    Dim blnAllowOverride As Boolean = False
    Private StrRtnErrMsg As String
    Private StrXmlCaption As String
    Private StrDetXmlSchema As String
    Private dsFlds As DataSet
    ''' <summary>
    ''' These helpers are created for every page instance, so each request gets its own objects and
    ''' none of their state carries over to the next request.
    ''' </summary>
    Private objAudTrl As New WELNONOFRW.FRW.TTAuditTrail.DAL_AuditTrial()
    Private objSecurity As New WELNONO.SAM.ClsSecurity()
    Dim ObjWELNONO As New WELNONO.DAL_WELNONO.clsWELNONO
    Private objXmlMsg As New WELNONOFRW.FRW.TTXMLMessage.clsXMLMessage()
    Private ObjOmMgr As New OM_MainPage()
    ''' <summary>
    ''' This array of Collection is declared without a size and is Nothing. It must be allocated,
    ''' for example with ReDim, before any element is read or set.
    ''' </summary>
    Private ColnEntVar() As Collection
    Private objErr As New WELNONOFRW.FRW.TTErrorHandler.ErrorHandler
    ''' <summary>
    ''' Not initialised, so it starts False, the same value that blnAllowOverride and
    ''' blnHasChildPage are given explicitly.
    ''' </summary>
    Private IsChildPage As Boolean
    Dim objTdll As New WELNONOFRW.FRW.TTDeveloper.StrManip()  'A TTDLL class for String Manipulation
    Dim objOMan As New WELNONO.OM_CustInfo.OM_OthBnkAcct()
    Private blnHasChildPage As Boolean = False
    ''' <summary>
    ''' StrOpenPageName equals this page's own file name, and StrAddPageName names a sibling page.
    ''' Both are plain strings, so renaming either .aspx file means updating them by hand.
    ''' </summary>
    Dim StrOpenPageName As String = "UL_Cus_OthBnkAcct_View.aspx"
    Dim StrAddPageName As String = "UL_Cus_OthBnkAcct_Add.aspx"
    Protected WithEvents TXTBrId As TTtext.FRW.TTtext
    Protected WithEvents TXTCusId As TTtext.FRW.TTtext


    ''' <summary>
    ''' A ComponentArt grid control, bound to the markup by name like the HTML controls above.
    ''' </summary>
    Protected WithEvents GRDAddress As ComponentArt.Web.UI.Grid


    Protected WithEvents btnAddToGRDAddress As System.Web.UI.HtmlControls.HtmlInputButton

    Protected WithEvents TTFTXTBrId As System.Web.UI.HtmlControls.HtmlInputButton
    Protected WithEvents TTFTXTCusId As System.Web.UI.HtmlControls.HtmlInputButton

    Protected WithEvents HDNAcctTypeHdn As System.Web.UI.HtmlControls.HtmlInputHidden

    Protected WithEvents HDNBusnsDt As System.Web.UI.HtmlControls.HtmlInputHidden
    Protected WithEvents HDNOprBrID As System.Web.UI.HtmlControls.HtmlInputHidden

    ''' <summary>
    ''' The labels and text boxes below share base names with the inputs above under different
    ''' prefixes. For example, LTXTBrId, VTXTBrId and DTXTBrId sit alongside TXTBrId. Keep each
    ''' group's names in step when renaming.
    ''' </summary>
    Protected WithEvents LTXTBrId As System.Web.UI.WebControls.Label
    Protected WithEvents LTXTCusId As System.Web.UI.WebControls.Label

    Protected WithEvents LVLBAcctNo As System.Web.UI.WebControls.Label
    Protected WithEvents LVLBAcctType As System.Web.UI.WebControls.Label
    Protected WithEvents LVLBBnkBranch As System.Web.UI.WebControls.Label
    Protected WithEvents LVLBBnkName As System.Web.UI.WebControls.Label
    Protected WithEvents LVLBPrimaryAcct As System.Web.UI.WebControls.Label
    Protected WithEvents LVLBStDate As System.Web.UI.WebControls.Label

    Protected WithEvents VGRDAddress As System.Web.UI.WebControls.Label
    Protected WithEvents VTXTBrId As System.Web.UI.WebControls.Label
    Protected WithEvents VTXTCusId As System.Web.UI.WebControls.Label

    Protected WithEvents VVLBAcctNo As System.Web.UI.WebControls.Label
    Protected WithEvents VVLBAcctType As System.Web.UI.WebControls.Label

    Protected WithEvents DTXTBrId As System.Web.UI.WebControls.TextBox
    Protected WithEvents DTXTCusId As System.Web.UI.WebControls.TextBox


    Protected WithEvents VLBAcctNo As System.Web.UI.WebControls.TextBox
    Protected WithEvents VLBAcctType As System.Web.UI.WebControls.TextBox
    Protected WithEvents VLBBnkBranch As System.Web.UI.WebControls.TextBox
    Protected WithEvents VLBBnkName As System.Web.UI.WebControls.TextBox
    Protected WithEvents VLBPrimaryAcct As System.Web.UI.WebControls.TextBox
    Protected WithEvents VLBStDate As System.Web.UI.WebControls.TextBox
    Protected WithEvents LTXTPGCaption As System.Web.UI.WebControls.Label
    Protected WithEvents btnHidden As System.Web.UI.HtmlControls.HtmlInputButton
    Protected WithEvents divDet As System.Web.UI.HtmlControls.HtmlGenericControl
    Protected WithEvents divKeyF As System.Web.UI.HtmlControls.HtmlGenericControl


#End Region

#Region " WebForm Designer Generated Code "

    'This call is required by the Web Form Designer.
    <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()

    End Sub

    Private designerPlaceholderDeclaration As System.Object

#End Region

    ''' <summary>
    ''' The body is empty, but the constructor still does work. When it runs, the field initializers
    ''' above execute first in declaration order, creating every helper object before any page event
    ''' fires.
    ''' </summary>
    Public Sub New()
    End Sub

End Class
