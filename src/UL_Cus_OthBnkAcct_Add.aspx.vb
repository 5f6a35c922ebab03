' Declares the server-side half of an ASP.NET page class: the controls that the page markup
' exposes to code, and the helper objects, data sets and state strings the page keeps. ASP.NET
' builds a new page object for each request, so every field initializer runs once per request.
' Nothing in these fields survives a postback unless it is written into a control such as a hidden
' input. The class is Partial, so other declarations of the same class can add handlers and logic
' that use these fields.
#Region "Imports..."
Imports System.Web.UI
Imports System.Web.UI.WebControls
Imports System.Xml
Imports System.Data
Imports System.Data.SqlClient
Imports System.Web.Configuration




Imports WELNONO.WebUI
Imports WELNONOFRW.FRW
Imports WELNONOFRW.FRW.TTAuditTrail
Imports WELNONOFRW.FRW.DataFRW
Imports WELNONOFRW.FRW.TTDateFunctions
Imports WELNONOFRW.FRW.TTErrorHandler
Imports WELNONOFRW.FRW.TTCurrFunctions
Imports WELNONOFRW.FRW.TTMathFunctions
Imports WELNONOFRW.FRW.TTXMLMessage
Imports WELNONO.DataAccessLayer
Imports WELNONO.DAL_WELNONO
Imports WELNONO.DataItems.DAL.WELNONODAL
Imports WELNONOFRW.FRW.TTDeveloper


Imports DAL_CustInfo
Imports WELNONO.OM_CustInfo

#End Region

Partial Public Class UL_Cus_OthBnkAcct_Add
    Inherits System.Web.UI.Page

#Region "Controls"

    ''' <summary>
    ''' Each control field is Protected so that the class ASP.NET generates from the markup, which
    ''' derives from this one, can assign it the control whose ID matches the field name. WithEvents
    ''' lets handler methods attach to it with a Handles clause. A field whose name matches no
    ''' control ID stays Nothing.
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
    ''' The HtmlInputHidden fields carry string values through the browser form, so their Value
    ''' survives postbacks where ordinary fields of this class do not.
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
    Protected WithEvents hdnGrdRecStatus As Global.System.Web.UI.HtmlControls.HtmlInputHidden
    ''' <summary>
    ''' TTtext, Grid and TTDateWeb are control types from referenced libraries. Grid has no
    ''' namespace here and is resolved through the Imports at the top of the file.
    ''' </summary>
    Protected WithEvents TXTAcctNo As Global.TTtext.FRW.TTtext
    Protected WithEvents TXTBnkBranch As Global.TTtext.FRW.TTtext
    Protected WithEvents TXTBnkName As Global.TTtext.FRW.TTtext
    Protected WithEvents TXTBrId As Global.TTtext.FRW.TTtext
    Protected WithEvents TXTCusId As Global.TTtext.FRW.TTtext
    Protected WithEvents GRDAddress As Grid
    Protected WithEvents btnAddToGRDAddress As Global.System.Web.UI.HtmlControls.HtmlInputButton
    Protected WithEvents TTFTXTBrId As Global.System.Web.UI.HtmlControls.HtmlInputButton
    Protected WithEvents TTFTXTCusId As Global.System.Web.UI.HtmlControls.HtmlInputButton
    Protected WithEvents HDNAcctTypeHdn As Global.System.Web.UI.HtmlControls.HtmlInputHidden
    Protected WithEvents HDNBusnsDt As Global.System.Web.UI.HtmlControls.HtmlInputHidden
    Protected WithEvents HDNOprBrID As Global.System.Web.UI.HtmlControls.HtmlInputHidden
    Protected WithEvents CHKPrimaryAcct As Global.System.Web.UI.WebControls.CheckBox
    Protected WithEvents CBOAcctType As Global.System.Web.UI.WebControls.DropDownList
    ''' <summary>
    ''' The L- and V-prefixed labels come in sets that share the suffix of an input control, for
    ''' example LTXTAcctNo and VTXTAcctNo with TXTAcctNo. Keep the suffixes in step when renaming a
    ''' control.
    ''' </summary>
    Protected WithEvents LCBOAcctType As Global.System.Web.UI.WebControls.Label
    Protected WithEvents LCHKPrimaryAcct As Global.System.Web.UI.WebControls.Label
    Protected WithEvents LTTDStDate_TEXT As Global.System.Web.UI.WebControls.Label
    Protected WithEvents LTXTAcctNo As Global.System.Web.UI.WebControls.Label
    Protected WithEvents LTXTBnkBranch As Global.System.Web.UI.WebControls.Label
    Protected WithEvents LTXTBnkName As Global.System.Web.UI.WebControls.Label
    Protected WithEvents LTXTBrId As Global.System.Web.UI.WebControls.Label
    Protected WithEvents LTXTCusId As Global.System.Web.UI.WebControls.Label
    Protected WithEvents VCBOAcctType As Global.System.Web.UI.WebControls.Label
    Protected WithEvents VGRDAddress As Global.System.Web.UI.WebControls.Label
    Protected WithEvents VTTDStDate_TEXT As Global.System.Web.UI.WebControls.Label
    Protected WithEvents VTXTAcctNo As Global.System.Web.UI.WebControls.Label
    Protected WithEvents VTXTBnkBranch As Global.System.Web.UI.WebControls.Label
    Protected WithEvents VTXTBnkName As Global.System.Web.UI.WebControls.Label
    Protected WithEvents VTXTBrId As Global.System.Web.UI.WebControls.Label
    Protected WithEvents VTXTCusId As Global.System.Web.UI.WebControls.Label
    Protected WithEvents DTXTBrId As Global.System.Web.UI.WebControls.TextBox
    Protected WithEvents DTXTCusId As Global.System.Web.UI.WebControls.TextBox
    Protected WithEvents TTDStDate As Global.TTDateWeb.TTControl.TTDateWeb
    Protected WithEvents LTXTPGCaption As Global.System.Web.UI.WebControls.Label
    Protected WithEvents btnHidden As Global.System.Web.UI.HtmlControls.HtmlInputButton
    Protected WithEvents divDet As Global.System.Web.UI.HtmlControls.HtmlGenericControl
    Protected WithEvents divKeyF As Global.System.Web.UI.HtmlControls.HtmlGenericControl

#End Region

#Region " Web Form Designer Generated Code "

    'Required by the Web Form Designer.
    <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()

    End Sub

    'Placeholder declaration used by the Web Form Designer.
    Private designerPlaceholderDeclaration As System.Object

#End Region

#Region "Variables declaaration"

    ''' <summary>
    ''' objUIFunctions must stay declared above StrSeperator. VB runs field initializers in
    ''' declaration order, so if it were moved below, it would still be Nothing when FnGetDelimiter
    ''' is called, and constructing the page would throw.
    ''' </summary>
    Private objUIFunctions As New clsUIFunctions
    ''' <summary>
    ''' Holds whatever FnGetDelimiter returns for the key "GetIt". It is computed once per page
    ''' instance rather than on each use.
    ''' </summary>
    Private StrSeperator As String = objUIFunctions.FnGetDelimiter("GetIt")
    ''' <summary>
    ''' Class-level Dim fields are Private. String fields without an initializer, such as strlang,
    ''' start as Nothing.
    ''' </summary>
    Dim strlang As String
    Dim dsXML As New DataSet
    ''' <summary>
    ''' StrErrMsg starts as an empty ERRMSG element rather than Nothing, so it is well-formed XML
    ''' from its first use.
    ''' </summary>
    Dim StrErrMsg As String = "<ERRMSG></ERRMSG>"
    ''' <summary>
    ''' Because the page object is rebuilt on every request, blnAllowOverride returns to False each
    ''' time.
    ''' </summary>
    Dim blnAllowOverride As Boolean = False
    Dim StrRtnErrMsg As String
    Dim StrXmlCaption As String
    Dim StrDetXmlSchema As String
    ''' <summary>
    ''' Unlike dsXML, dsFlds is not instantiated and stays Nothing until something assigns it.
    ''' </summary>
    Dim dsFlds As DataSet

    ''' <summary>
    ''' The audit-trail, security, data-access and XML-message helpers are created for every page
    ''' instance, whether or not a given request uses them.
    ''' </summary>
    Dim objAudTrl As New DAL_AuditTrial
    Dim objSecurity As New SAM.ClsSecurity

    Dim ObjWELNONO As New DAL_WELNONO.clsWELNONO
    Dim objXmlMsg As New clsXMLMessage

    Dim ObjOmMgr As New OM_MainPage
    ''' <summary>
    ''' ColnEntVar is an unsized array, so it is Nothing until a ReDim or an assignment gives it
    ''' elements. Indexing it before then throws.
    ''' </summary>
    Dim ColnEntVar() As Collection

    ''' <summary>
    ''' objOMan is typed and created explicitly as an OM_OthBnkAcct, separately from ObjOmMgr.
    ''' </summary>
    Private objOMan As OM_OthBnkAcct = New OM_OthBnkAcct

    ''' <summary>
    ''' IsChildPage starts False and ActionTag starts Nothing on every request.
    ''' </summary>
    Dim IsChildPage As Boolean
    Dim ActionTag As String

    Dim objErr As New ErrorHandler
    Dim objTdll As New StrManip
    ''' <summary>
    ''' blnHasChildPage is set to False explicitly, which is also the default for a Boolean field.
    ''' </summary>
    Dim blnHasChildPage As Boolean = False

    ''' <summary>
    ''' StrAddPageName equals this page's own file name, so any reference built from it points back
    ''' to this page and must change if the file is renamed. StrOpenPageName names a companion page
    ''' file.
    ''' </summary>
    Dim StrOpenPageName As String = "UL_Cus_OthBnkAcct_View.aspx"
    Dim StrAddPageName As String = "UL_Cus_OthBnkAcct_Add.aspx"
#End Region

    ''' <summary>
    ''' VB runs all the field initializers above when this constructor executes, after the base Page
    ''' constructor and before this empty body. Any exception from an initializer therefore surfaces
    ''' here.
    ''' </summary>
    Public Sub New()
    End Sub

End Class
