' Declares the code-behind fields of an ASP.NET web form: the server and HTML controls defined in
' its markup, plus page-level helper objects and strings. ASP.NET builds a new instance of the
' page class for every request, postbacks included. So every field initializer here runs again on
' each request, and nothing stored in these fields survives to the next request unless it is
' written to a control such as one of the hidden inputs. The initializers run in declaration
' order, and one of them depends on that order.
Imports System.Data
Imports System.Data.OleDb
Imports System.Xml
Imports System.Web
Imports WELNONOFRW.FRW
Imports WELNONO.DAL_WELNONO
Partial Class UL_Selling_Add
    Inherits System.Web.UI.Page

#Region " Web Form Designer Generated Code "

    'This call is required by the Web Form Designer.
    <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()

    End Sub

    ''' <summary>
    ''' Each Protected WithEvents field stands for the control with the same ID in the page markup,
    ''' so the field name and that ID must change together. WithEvents lets methods attach to the
    ''' control's events with a Handles clause.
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
    ''' The HtmlInputHidden fields render as hidden form inputs whose values the browser posts back,
    ''' so they can carry values across requests where plain page fields cannot.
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
    Protected WithEvents HdnDynTlBrChange As System.Web.UI.HtmlControls.HtmlInputHidden
    Protected WithEvents HDN_URL As System.Web.UI.HtmlControls.HtmlInputHidden
    Protected WithEvents HDNDisableAll As System.Web.UI.HtmlControls.HtmlInputHidden
    ''' <summary>
    ''' Fields sharing a suffix are declared together as one input control, two labels and a button;
    ''' for example, TXTAcctID comes with LTXTAcctID, VTXTAcctID and TTFTXTAcctID.
    ''' </summary>
    Protected WithEvents CBOCyID As System.Web.UI.WebControls.DropDownList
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
    Protected WithEvents LLBLBusnDt As System.Web.UI.WebControls.Label
    Protected WithEvents LCHKCHKForIDH As System.Web.UI.WebControls.Label
    Protected WithEvents LTTNInsGrpID As System.Web.UI.WebControls.Label
    Protected WithEvents LTXTAcctID As System.Web.UI.WebControls.Label
    Protected WithEvents LTXTBrID As System.Web.UI.WebControls.Label
    Protected WithEvents LTXTOprID As System.Web.UI.WebControls.Label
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
    Protected WithEvents CHKCHKForIDH As System.Web.UI.WebControls.CheckBox
    Protected WithEvents hdnGrdRecStatus As System.Web.UI.HtmlControls.HtmlInputHidden

    'NOTE: The following placeholder declaration is required by the Web Form Designer.
    'Do not delete or move it.
    Private designerPlaceholderDeclaration As System.Object

#End Region

#Region "Global Declarations"
    ''' <summary>
    ''' Created with each page instance. It must stay declared above StrSeperator, because VB runs
    ''' field initializers in declaration order and the next line calls this object. With the order
    ''' reversed, that call would be made on Nothing and fail.
    ''' </summary>
    Dim objUIFunctions As New clsUIFunctions
    ''' <summary>
    ''' The delimiter comes from calling FnGetDelimiter with the argument "GetIt", once per page
    ''' instance, before any page event runs.
    ''' </summary>
    Dim StrSeperator As String = objUIFunctions.FnGetDelimiter("GetIt")
    ''' <summary>
    ''' Starts as an empty DataSet with no tables and is created anew for each request.
    ''' </summary>
    Dim dsXML As New DataSet
    ''' <summary>
    ''' Starts as an ERRMSG element with no content, so code that reads it before anything is added
    ''' sees an empty message element.
    ''' </summary>
    Dim StrErrMsg As String = "<ERRMSG></ERRMSG>"
    ''' <summary>
    ''' Defaults to False on every request, and stays False unless code sets it to True.
    ''' </summary>
    Dim blnAllowOverride As Boolean = False
    Dim StrXmlCaption As String
    Dim StrDetXmlSchema As String
    'Standard variable for fesrch,lookup,helper function,master Records...
    Dim dsFlds As DataSet
    ''' <summary>
    ''' These helper objects are constructed with each page instance, so every request, postback or
    ''' not, creates all of them even when it uses only some.
    ''' </summary>
    Dim objAudTrl As New WELNONOFRW.FRW.TTAuditTrail.DAL_AuditTrial
    Dim objSecurity As New WELNONO.SAM.ClsSecurity
    Dim ObjWELNONO As New WELNONO.DAL_WELNONO.clsWELNONO
    Dim objXmlMsg As New WELNONOFRW.FRW.TTXMLMessage.clsXMLMessage
    Dim ObjOmMgr As New OM_MainPage                 'declaration for Manager
    Dim objOMan As New WELNONO.CustInfo.OM.OM_Selling
    Dim ActionTag As String
    Dim objErr As New WELNONOFRW.FRW.TTErrorHandler.ErrorHandler
    Dim objTdll As New WELNONOFRW.FRW.TTDeveloper.StrManip
    ''' <summary>
    ''' False on each new request unless code sets it.
    ''' </summary>
    Dim blnHasChildPage As Boolean = False
    ''' <summary>
    ''' Names a different page from this one, given as a bare file name with no folder.
    ''' </summary>
    Dim StrOpenPageName As String = "UL_AcctTransaction_View.aspx"
    ''' <summary>
    ''' Matches this page's own file name, so code that uses it refers back to this same page.
    ''' </summary>
    Dim StrAddPageName As String = "UL_Selling_Add.aspx"
#End Region

End Class
