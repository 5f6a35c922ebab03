' Declares the server-side fields of a partial ASP.NET page class, which inherits Page and
' contains no event handlers or other logic. The WithEvents control fields connect the code to the
' page markup: buttons, hidden inputs, labels, table cells, two Xml controls and a grid. The plain
' fields below them hold helper objects, strings and flags that are created when the page object
' is constructed. ASP.NET builds a new page instance for each request, so none of these fields
' carry state from one request to the next.
Imports System
Imports System.IO 'StringWriter
Imports System.Xml 'XmlDocument
Imports System.Xml.Serialization 'XmlSerializer
Imports System.Web
Imports System.Web.UI
Imports System.Web.UI.WebControls
Imports System.Web.UI.HtmlControls
Imports System.Web.Configuration
Imports WELNONOFRW.FRW
Imports System.Web.UI.Page
Imports System.Data.SqlClient
Imports OM_CustInfo
Imports WELNONO.DAL_WELNONO
Imports System.Data
Imports System.Xml.XPath
Imports System.Web.Services.WebService
Imports System.Web.Services
Imports System.Web.Script.Services
Imports System.Web.Script.Serialization
Imports System.ComponentModel
Imports WELNONO.CUS.OM

Partial Public Class UL_DirectorDetail_View
    Inherits System.Web.UI.Page

    ''' <summary>
    ''' ASP.NET binds each WithEvents field to the markup control whose ID matches the field name.
    ''' Renaming a field without renaming its control leaves the field Nothing. WithEvents allows
    ''' handlers to attach through Handles clauses.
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
    ''' The HtmlInputHidden fields post their Value back with the form, so they carry data between
    ''' browser script and server code across postbacks.
    ''' </summary>
    Protected WithEvents HDNCommon As System.Web.UI.HtmlControls.HtmlInputHidden
    Protected WithEvents HdnDynTlBrChange As System.Web.UI.HtmlControls.HtmlInputHidden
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
    Protected WithEvents hdnGrdRecStatus As System.Web.UI.HtmlControls.HtmlInputHidden
    Protected WithEvents ADDADDRESS As System.Web.UI.HtmlControls.HtmlInputButton
    ''' <summary>
    ''' Several inputs come with companion fields that share their base name and add a prefix. For
    ''' example, TXTCusID has LTXTCusID, VTXTCusID, DTXTCusID and TTFTXTCusID, and TXTBrID has the
    ''' same set.
    ''' </summary>
    Protected WithEvents TXTCusID As TTtext.FRW.TTtext
    Protected WithEvents TTFTXTBrID As System.Web.UI.HtmlControls.HtmlInputButton
    Protected WithEvents HDNDirLName As System.Web.UI.HtmlControls.HtmlInputHidden
    Protected WithEvents VHDNDateofvalue As System.Web.UI.WebControls.Label
    Protected WithEvents LCHKExist As System.Web.UI.WebControls.Label
    Protected WithEvents DTXTCusID As System.Web.UI.WebControls.TextBox
    Protected WithEvents VADDADDRESS As System.Web.UI.WebControls.Label
    Protected WithEvents VTXTBrID As System.Web.UI.WebControls.Label
    Protected WithEvents HDNDateofvalue As System.Web.UI.HtmlControls.HtmlInputHidden
    Protected WithEvents HDNCurrentWorth As System.Web.UI.HtmlControls.HtmlInputHidden
    Protected WithEvents HDNDirCustID As System.Web.UI.HtmlControls.HtmlInputHidden
    Protected WithEvents HDNHdnAddrRd As System.Web.UI.HtmlControls.HtmlInputHidden
    Protected WithEvents HDNDirectorID As System.Web.UI.HtmlControls.HtmlInputHidden
    Protected WithEvents HDNHdnAddr As System.Web.UI.HtmlControls.HtmlInputHidden
    Protected WithEvents VHDNCurrentWorth As System.Web.UI.WebControls.Label
    Protected WithEvents VHDNDirLName As System.Web.UI.WebControls.Label
    Protected WithEvents btnAddToGRDGrdDirDetl As System.Web.UI.HtmlControls.HtmlInputButton
    Protected WithEvents TXTBrID As TTtext.FRW.TTtext
    Protected WithEvents LTXTBrID As System.Web.UI.WebControls.Label
    Protected WithEvents CHKExist As System.Web.UI.WebControls.CheckBox
    Protected WithEvents VTXTCusID As System.Web.UI.WebControls.Label
    Protected WithEvents VGRDGrdDirDetl As System.Web.UI.WebControls.Label
    Protected WithEvents LTXTCusID As System.Web.UI.WebControls.Label
    Protected WithEvents LADDADDRESS As System.Web.UI.WebControls.Label
    Protected WithEvents DTXTBrID As System.Web.UI.WebControls.TextBox
    ''' <summary>
    ''' GRDGrdDirDetl shares its base name with the label VGRDGrdDirDetl and the button
    ''' btnAddToGRDGrdDirDetl.
    ''' </summary>
    Protected WithEvents GRDGrdDirDetl As Grid
    Protected WithEvents HDNBusnsDt As System.Web.UI.HtmlControls.HtmlInputHidden
    Protected WithEvents HDNDirReln As System.Web.UI.HtmlControls.HtmlInputHidden
    Protected WithEvents TTFTXTCusID As System.Web.UI.HtmlControls.HtmlInputButton
    Protected WithEvents LTXTPGCaption As System.Web.UI.WebControls.Label
    Protected WithEvents btnHidden As System.Web.UI.HtmlControls.HtmlInputButton
    Protected WithEvents divDet As System.Web.UI.HtmlControls.HtmlGenericControl
    Protected WithEvents divKeyF As System.Web.UI.HtmlControls.HtmlGenericControl

    'NOTE: The following placeholder declaration is required by the Web Form Designer.
    'Do not modify it using the code editor.
    Dim designerPlaceholderDeclaration As System.Object

    <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()

    End Sub

    ''' <summary>
    ''' This field must stay declared above StrSeperator. VB runs field initializers in textual
    ''' order, and the next line calls a method on this object. If the order were reversed, that
    ''' call would run while objUIFunctions is still Nothing and page construction would fail.
    ''' </summary>
    Private objUIFunctions As New clsUIFunctions
    ''' <summary>
    ''' The delimiter is fetched once per page instance, when the object is constructed, and is not
    ''' fetched again on each use.
    ''' </summary>
    Dim StrSeperator As String = objUIFunctions.FnGetDelimiter("GetIt")
    Dim strlang As String ''LanguageChange
    Dim dsXML As New DataSet()
    ''' <summary>
    ''' The error message starts as an empty ERRMSG element, not as Nothing, so string operations on
    ''' it work before any error is recorded.
    ''' </summary>
    Dim StrErrMsg As String = "<ERRMSG></ERRMSG>"
    ''' <summary>
    ''' Override is disallowed until code sets this flag to True.
    ''' </summary>
    Dim blnAllowOverride As Boolean = False
    Dim StrRtnErrMsg As String
    Dim StrXmlCaption, StrDetXmlSchema As String
    ''' <summary>
    ''' Unlike dsXML above, dsFlds has no initializer and stays Nothing until it is assigned.
    ''' </summary>
    Private dsFlds As DataSet
    ''' <summary>
    ''' Each helper object here is created with New for every page instance, so requests never share
    ''' one instance.
    ''' </summary>
    Dim objAudTrl As New WELNONOFRW.FRW.TTAuditTrail.DAL_AuditTrial
    Dim objSecurity As New SAM.ClsSecurity
    Dim ObjWELNONO As New DAL_WELNONO.clsWELNONO
    Dim objXmlMsg As New WELNONOFRW.FRW.TTXMLMessage.clsXMLMessage
    Dim ObjOmMgr As New OM_MainPage
    ''' <summary>
    ''' The array is declared without bounds, so it is Nothing until it is sized with ReDim or
    ''' assigned. Indexing it before then throws.
    ''' </summary>
    Dim ColnEntVar() As Collection ' declaring the array to hold the Info for Each Row
    Dim objErr As New WELNONOFRW.FRW.TTErrorHandler.ErrorHandler
    ''' <summary>
    ''' IsChildPage starts as False, which is the Boolean default, because it has no initializer.
    ''' </summary>
    Dim IsChildPage As Boolean
    Dim objTdll As New WELNONOFRW.FRW.TTDeveloper.StrManip
    Dim objOMan As New clsOM_CusDirDet
    Dim blnHasChildPage As Boolean = False
    ''' <summary>
    ''' This name matches this page's own file name. StrAddPageName names a separate page file.
    ''' </summary>
    Dim StrOpenPageName As String = "UL_DirectorDetail_View.aspx"
    Dim StrAddPageName As String = "UL_DirectorDetail_Add.aspx"

End Class
