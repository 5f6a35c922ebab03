' Declares the per-request state of an ASP.NET page: helper and data-access objects, OLE DB
' objects for reading an Excel workbook through the Jet provider, and the server controls the
' markup binds to. The page runs no logic of its own beyond field initialisation, which happens in
' declaration order each time the page is constructed. One initializer calls into another field's
' object, so the order of the class-level declarations matters.
Imports System.Xml
Imports System.Data.SqlClient
Imports System.Data.Common
Imports System.Data.OleDb
Imports System.String
Imports System.IO
Imports System.Web.UI.WebControls

Imports WELNONOFRW.FRW.CBS_Config
Imports WELNONOFRW.FRW.TTClient.Client
Imports WELNONOFRW.FRW.TTDeveloper
Imports WELNONOFRW.FRW.TTDataAccess.FRW.TTDataAccess
Imports WELNONOFRW.FRW.TTErrorHandler
Imports System.Web.UI
Imports WELNONO.DAL_WELNONO
Imports WELNONO.WELNONOExceptionHandler
Imports System.Data.Sql
Imports System.Drawing
Imports WELNONO.Exception_Handler
Imports WELNONOFRW.FRW.TTAuditTrail

Imports System.IO.File
Imports WELNONO.OM_CustInfo
Imports System.Web.HttpContext
Imports WELNONO.DAL_CustInfo


Partial Public Class UL_ECSAdv_Add
    Inherits System.Web.UI.Page

    ''' <summary>
    ''' HDR=No makes the provider treat the first sheet row as data rather than column names, so
    ''' columns come back with generic names; IMEX=1 reads mixed-type columns as text.
    ''' </summary>
    Dim connectionString As String = "Provider=Microsoft.Jet.OLEDB.4.0;Data Source=<Full Path of Excel File>; Extended Properties=""Excel 8.0; HDR=No; IMEX=1"" "
    Dim connectionString1 As String
    ''' <summary>
    ''' The connection is created with no connection string, so ConnectionString must be assigned
    ''' before Open is called.
    ''' </summary>
    Dim SQLconn As New SqlConnection
    Dim flag As String
#Region "Class Level Declarations"

    ''' <summary>
    ''' ASP.NET builds a new page instance for each request, so every object created in these
    ''' initializers lives only for that request and is not shared between users.
    ''' </summary>
    Private objDATxn As New TTDataAccess.FRW.TTDataAccess.DAComCon
    Private objBConfg As New WELNONOFRW.FRW.CBS_Config.CBS_Config
    Private objUIFunctions As New clsUIFunctions
    ''' <summary>
    ''' This initializer calls a method on objUIFunctions, which works only because that field is
    ''' declared on the line above and is therefore already constructed; moving this line above it
    ''' would leave objUIFunctions as Nothing and throw when the page is created.
    ''' </summary>
    Private StrSeperator As String = objUIFunctions.FnGetDelimiter("GetIt")
    Private strlang As String
    Private objBnkSysGen As New WELNONO.WELNONOGEN.clsWELNONOGEN
    Private dsXML As New DataSet
    ''' <summary>
    ''' The error text starts as an empty ERRMSG element rather than Nothing, so string or XML
    ''' handling of it does not need a null check.
    ''' </summary>
    Private StrErrMsg As String = "<ERRMSG></ERRMSG>"
    Private blnAllowOverride As Boolean = False
    Private StrRtnErrMsg As String
    Private StrXmlCaption As String
    Private StrDetXmlSchema As String
    Private dsFlds As DataSet
    Private objAudTrl As New WELNONOFRW.FRW.TTAuditTrail.DAL_AuditTrial
    Private objSecurity As New SAM.ClsSecurity

    Private ObjWELNONO As New DAL_WELNONO.clsWELNONO
    Private objXmlMsg As New WELNONOFRW.FRW.TTXMLMessage.clsXMLMessage
    Dim ObjOmMgr As New OM_MainPage
    ''' <summary>
    ''' Declared without bounds, so the array is Nothing until it is sized or assigned, and indexing
    ''' it before then throws.
    ''' </summary>
    Private ColnEntVar() As Collection
    Private StrScrType As String
    Private objOMan As New OM_ECSAdv
    Private flag1 As String
    Private IsChildPage As Boolean
    Private ActionTag As String
    Private objErr As New WELNONOFRW.FRW.TTErrorHandler.ErrorHandler
    Private objTdll As New WELNONOFRW.FRW.TTDeveloper.StrManip
    Private blnHasChildPage As Boolean = False
    ''' <summary>
    ''' Both page-name fields hold the same value, so the open and add targets resolve to this page.
    ''' </summary>
    Private StrOpenPageName As String = "UL_ECSAdv_Add.aspx"
    Private StrAddPageName As String = "UL_ECSAdv_Add.aspx"
    Private objDal As New DAL_CustInfo.DAL_ECSAvd

    Private strUserID As String
    Private strMnuID As String
    Private strLogDt As String

    Private Coln() As Collection
    ''' <summary>
    ''' An OleDbDataReader keeps its connection busy until it is closed, so each reader held in
    ''' these fields must be closed before another command runs on the same connection.
    ''' </summary>
    Dim dr As OleDbDataReader
    Dim dr1 As OleDbDataReader
    Dim strxml As String
    Dim cmd As New OleDbCommand
    Dim cmd1 As New OleDbCommand
    Dim cmd2 As New OleDbCommand
    Dim cmddel As New OleDbCommand
    ''' <summary>
    ''' The table is allocated up front, so filling it adds rows to an existing empty table rather
    ''' than requiring a null check.
    ''' </summary>
    Dim dtExcelRecords As New DataTable
    Dim valuedt As String
    Dim CycleId As String
    Dim ds As New DataSet
    Private FileToDelete As String
    Private fileLocation As String
    Private fileflag As String
    Private ErrorFlag As String

    ''' <summary>
    ''' Left unassigned, so the writer is Nothing until opened; text written through it reaches the
    ''' file only after a flush, close or dispose.
    ''' </summary>
    Private swriter As IO.StreamWriter
#End Region
    ''' <summary>
    ''' Auto-implemented array property, Nothing until assigned.
    ''' </summary>
    Private Property strXmlmsg() As String()
    ''' <summary>
    ''' WithEvents lets event-handler methods attach to this control with a Handles clause instead
    ''' of wiring it up by hand.
    ''' </summary>
    Protected WithEvents btnChildMnu As System.Web.UI.HtmlControls.HtmlInputButton

#Region " Web Form Designer Generated Code "

    'This call is required by the Web Form Designer.
    <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()

    End Sub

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
    Protected WithEvents TTDValuedt As TTDateWeb.TTControl.TTDateWeb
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
    Protected WithEvents BTNBtnGen As System.Web.UI.HtmlControls.HtmlInputButton
    Protected WithEvents CBOPurpose As System.Web.UI.WebControls.DropDownList
    Protected WithEvents DCBOPurpose As System.Web.UI.WebControls.TextBox
    ''' <summary>
    ''' Two upload controls are declared, one as the HTML input type and one as the WebForms
    ''' FileUpload type, and each exposes its own posted file.
    ''' </summary>
    Protected WithEvents FILFilePath As System.Web.UI.HtmlControls.HtmlInputFile
    Protected WithEvents LCBOPurpose As System.Web.UI.WebControls.Label
    Protected WithEvents LFILFilePath As System.Web.UI.WebControls.Label
    Protected WithEvents VCBOPurpose As System.Web.UI.WebControls.Label
    Protected WithEvents LTXTPGCaption As System.Web.UI.WebControls.Label
    Protected WithEvents btnHidden As System.Web.UI.HtmlControls.HtmlInputButton
    Protected WithEvents divDet As System.Web.UI.HtmlControls.HtmlGenericControl
    Protected WithEvents divKeyF As System.Web.UI.HtmlControls.HtmlGenericControl
    Protected WithEvents Fil_ECS1 As System.Web.UI.WebControls.FileUpload
    Protected WithEvents BTNBtnSubmit As System.Web.UI.HtmlControls.HtmlInputButton

    Private designerPlaceholderDeclaration As System.Object

#End Region

    ''' <summary>
    ''' Field initializers run at the start of this constructor, after the base Page constructor, so
    ''' an exception in any of them, such as the delimiter lookup, surfaces as a failure to
    ''' construct the page.
    ''' </summary>
    Public Sub New()
    End Sub

End Class
