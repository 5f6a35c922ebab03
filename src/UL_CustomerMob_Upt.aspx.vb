' Code-behind for an ASP.NET Web Forms page that declares the server-side handles for its markup
' controls and creates the helper objects the page relies on. The Protected WithEvents fields are
' bound by ASP.NET to markup elements with matching IDs. The private fields are set by
' initializers that run in the order they are written when the page is built. Because ASP.NET
' builds a new page object for each request, all of this state lasts only for one request, apart
' from values carried in the hidden inputs.
Imports System.Web.UI.Page
Imports System.Web.UI
Imports System.Web.UI.WebControls
Imports System.Web.UI.HtmlControls
Imports System.Web
Imports System.xml
Imports OM_CustInfo
Imports System.Data
Imports System.Data.SqlClient
Imports System.Math
Imports System.Web.mail
Imports System.Xml.XPath
Imports System.Xml.Schema
Imports System.Xml.Serialization
Imports System.Data.OleDb

Imports WELNONOFRW.FRW.TTDeveloper
Imports WELNONOFRW.FRW.TTErrorHandler
Imports WELNONOFRW.FRW.TTXMLMessage
Imports TTtext.FRW
Imports WELNONOFRW.FRW.TTAuditTrail
Imports TTDateWeb.FRW
Imports DAL_CustInfo.OM_CustInfo

Partial Public Class UL_CustomerMob_Upt
    Inherits System.Web.UI.Page

    ''' <summary>
    ''' These fields are Protected so that the page class generated from the markup can assign each
    ''' control whose ID matches the field name. WithEvents lets handlers attach to them through
    ''' Handles clauses.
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
    ''' The two Xml web controls render an XML document on the server, optionally through a
    ''' transform, straight into the page output.
    ''' </summary>
    Protected WithEvents Xml1 As Global.System.Web.UI.WebControls.Xml
    Protected WithEvents Xml2 As Global.System.Web.UI.WebControls.Xml
    Protected WithEvents msgvalue As Global.System.Web.UI.WebControls.Label
    Protected WithEvents btnGHUHidden As Global.System.Web.UI.HtmlControls.HtmlInputButton
    ''' <summary>
    ''' HtmlInputHidden values are posted back with the form, so these fields carry values between
    ''' client script and the server across postbacks.
    ''' </summary>
    Protected WithEvents HDNCommon As Global.System.Web.UI.HtmlControls.HtmlInputHidden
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
    Protected WithEvents hdnGrdRecStatus As Global.System.Web.UI.HtmlControls.HtmlInputHidden
    Protected WithEvents btnAddToGRDDescription As Global.System.Web.UI.HtmlControls.HtmlInputButton
    Protected WithEvents btnAddToGRDDetail As Global.System.Web.UI.HtmlControls.HtmlInputButton
    Protected WithEvents HDNCheckSum As Global.System.Web.UI.HtmlControls.HtmlInputHidden
    Protected WithEvents HDNSNo As Global.System.Web.UI.HtmlControls.HtmlInputHidden
    Protected WithEvents LTXTBrId As Global.System.Web.UI.WebControls.Label
    Protected WithEvents LTXTCusID As Global.System.Web.UI.WebControls.Label
    Protected WithEvents LTXTMemLName As Global.System.Web.UI.WebControls.Label
    Protected WithEvents TTFTXTBrId As Global.System.Web.UI.HtmlControls.HtmlInputButton
    Protected WithEvents TTFTXTCusID As Global.System.Web.UI.HtmlControls.HtmlInputButton
    ''' <summary>
    ''' The two TTtext fields use a control type from the TTtext.FRW library rather than a standard
    ''' HTML input.
    ''' </summary>
    Protected WithEvents TXTDepndLName As Global.TTtext.FRW.TTtext
    Protected WithEvents VTXTMemLName As Global.System.Web.UI.WebControls.Label
    Protected WithEvents btnHidden As Global.System.Web.UI.HtmlControls.HtmlInputButton
    Protected WithEvents divDet As Global.System.Web.UI.HtmlControls.HtmlGenericControl
    Protected WithEvents divKeyF As Global.System.Web.UI.HtmlControls.HtmlGenericControl
    Protected WithEvents upt As Global.System.Web.UI.WebControls.Button
    Protected WithEvents TXTMobNo As Global.TTtext.FRW.TTtext

    Private designerPlaceholderDeclaration As System.Object

    ''' <summary>
    ''' This object must be declared before StrSeperator, because the StrSeperator initializer calls
    ''' into it. Moving this line below that one would leave it Nothing at that point and raise a
    ''' NullReferenceException while the page is being constructed.
    ''' </summary>
    Dim objUIFunctions As New clsUIFunctions
    ''' <summary>
    ''' Evaluated once for each page instance, so the delimiter is fixed for the whole request.
    ''' </summary>
    Private StrSeperator As String = objUIFunctions.FnGetDelimiter("GetIt")
    Dim strlang As String
    Dim dsXML As New DataSet
    ''' <summary>
    ''' Starts as an empty ERRMSG element, so it is well-formed XML even before anything is added to
    ''' it.
    ''' </summary>
    Dim StrErrMsg As String = "<ERRMSG></ERRMSG>"
    ''' <summary>
    ''' Starts at False, so override stays off unless code later sets it.
    ''' </summary>
    Dim blnAllowOverride As Boolean = False
    Dim StrXmlCaption As String
    ''' <summary>
    ''' The helper objects from here down are created eagerly in every request, whether or not the
    ''' request goes on to use them.
    ''' </summary>
    Private objAudTrl As New WELNONOFRW.FRW.TTAuditTrail.DAL_AuditTrial
    Private objSecurity As New WELNONO.SAM.ClsSecurity
    Private ObjWELNONO As New WELNONO.DAL_WELNONO.clsWELNONO

    Dim objXmlMsg As New WELNONOFRW.FRW.TTXMLMessage.clsXMLMessage
    Dim ObjOmMgr As New OM_MainPage

    Dim StrScrType As String

    Dim objOMan As New WELNONO.OM_CustInfo.OM_CustomerMaster
    Dim IsChildPage As Boolean
    Dim ActionTag As String
    Dim objErr As New WELNONOFRW.FRW.TTErrorHandler.ErrorHandler
    Dim objTdll As New WELNONOFRW.FRW.TTDeveloper.StrManip

    Dim objEncoder As New WELNONOFRW.FRW.TTDeveloper.Encoder
    ''' <summary>
    ''' Starts at True, while IsChildPage above has no initializer and so starts at False.
    ''' </summary>
    Dim blnHasChildPage As Boolean = True
    ''' <summary>
    ''' Fixed page file names held as plain strings; they are not checked against existing pages
    ''' when the class is built.
    ''' </summary>
    Dim StrOpenPageName As String = "UL_CustomerMaster_View.aspx"
    Dim StrAddPageName As String = "UL_CustomerMaster_Add.aspx"

    ''' <summary>
    ''' VB runs every field initializer in this class right after MyBase.New returns, in declaration
    ''' order, which is why the order of the fields above matters.
    ''' </summary>
    Public Sub New()
        MyBase.New()
    End Sub

    <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()

    End Sub
End Class
