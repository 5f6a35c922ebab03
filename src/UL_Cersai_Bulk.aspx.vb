' Declares the instance state and server controls of a web page that uploads a spreadsheet file,
' reads it through Jet OLE DB, and works with several data-access, security, audit and XML-message
' helper objects. Every field initializer runs when ASP.NET builds the page instance for a
' request, so each request starts with fresh helper objects, commands and an empty DataTable.
' Initializers run top to bottom, which is why a field computed from another helper must be
' declared after it. The Protected WithEvents fields bind to controls of the same ID in the
' markup.
#Region "Namespace OF The Page"
Imports System
Imports System.Web
Imports System.Xml

Imports System.Data
Imports System.Data.SqlClient
Imports System.Data.OleDb
Imports System.IO

Imports System.Web.UI

Imports System.Web.UI.WebControls


Imports System.Drawing.Color
Imports System.Math

Imports Microsoft.VisualBasic
Imports System.Exception
Imports System.Web.Mail
Imports System.Web.UI.HtmlControls



Imports TTControl
Imports WELNONO.OM_CustInfo
Imports WELNONO.DAL_CustInfo
Imports WELNONOFRW.FRW.CBS_Config
Imports WELNONOFRW.FRW.TTAuditTrail
Imports TTDataAccess.FRW.TTDataAccess
Imports WELNONOFRW.FRW.TTErrorHandler
Imports TTDataAccess.FRW.TTMessages
Imports WELNONOFRW.FRW.TTXMLMessage
Imports WELNONOFRW.FRW.TTDeveloper
#End Region

Partial Public Class UL_Cersai_Bulk
    Inherits System.Web.UI.Page

    ''' <summary>
    ''' Jet 4.0 with "Excel 8.0" reads the binary .xls format. HDR=No makes the first sheet row come
    ''' back as data with default column names (F1, F2, …), and IMEX=1 reads mixed-type columns as
    ''' text, so numeric cells arrive as strings. The Data Source text must be replaced with a real
    ''' file path before a connection is opened, or the open fails.
    ''' </summary>
    Dim connectionString As String = "Provider=Microsoft.Jet.OLEDB.4.0;Data Source=<Full Path of Excel File>; Extended Properties=""Excel 8.0; HDR=No; IMEX=1"" "
    Dim connectionString1 As String
    ''' <summary>
    ''' Created with no connection string and not opened, so ConnectionString must be set before
    ''' Open is called.
    ''' </summary>
    Dim SQLconn As New SqlConnection
    Dim flag As String
    ''' <summary>
    ''' Auto-implemented property holding a string array; it is Nothing until something assigns it.
    ''' </summary>
    Private Property strXmlmsg() As String()
    Dim objDATxn As New TTDataAccess.FRW.TTDataAccess.DAComCon
    Dim objBConfg As New WELNONOFRW.FRW.CBS_Config.CBS_Config
    Dim objUIFunctions As New clsUIFunctions
    ''' <summary>
    ''' Evaluated at construction by calling objUIFunctions, so it must stay below the line that
    ''' creates objUIFunctions. Moved above it, objUIFunctions would still be Nothing and page
    ''' construction would throw a NullReferenceException.
    ''' </summary>
    Dim StrSeperator As String = objUIFunctions.FnGetDelimiter("GetIt")
    Dim strlang As String
    Dim objBnkSysGen As New WELNONO.WELNONOGEN.clsWELNONOGEN
    Dim dsXML As New System.Data.DataSet
    Dim StrErrMsg As String = "<ERRMSG></ERRMSG>" 'Stores the XML error message in XML format
    Dim blnAllowOverride As Boolean = False 'Stores whether Incompatibility(Warning) to be over ridden or not.
    Dim StrRtnErrMsg As String
    Dim StrXmlCaption As String 'Stores the Xml Caption
    Dim StrDetXmlSchema As String 'Stores the XSD File relative path
    Dim dsFlds As System.Data.DataSet
    Private objAudTrl As New WELNONOFRW.FRW.TTAuditTrail.DAL_AuditTrial
    Dim objSecurity As New WELNONO.SAM.ClsSecurity
    Private ObjWELNONO As New WELNONO.DAL_WELNONO.clsWELNONO
    Dim objXmlMsg As New WELNONOFRW.FRW.TTXMLMessage.clsXMLMessage
    Dim ObjOmMgr As New OM_MainPage
    ''' <summary>
    ''' Declared without a size, so the array is Nothing until it is created or ReDim'd, and
    ''' indexing it before then throws.
    ''' </summary>
    Dim ColnEntVar() As Collection
    Dim StrScrType As String
    Dim objOMan As New WELNONO.OM_CustInfo.OM_Cersai_Bulk
    Dim flag1 As String
    Dim IsChildPage As Boolean
    Dim ActionTag As String
    Dim objErr As New WELNONOFRW.FRW.TTErrorHandler.ErrorHandler
    Dim objTdll As New WELNONOFRW.FRW.TTDeveloper.StrManip
    Dim blnHasChildPage As Boolean = False       'Checks whether the Page has got Child Screen
    Dim StrOpenPageName As String = "UL_Cersai_Bulk.aspx" 'Stores the View/Edit screen name
    ''' <summary>
    ''' Both screen names are this same page, so view/edit and add navigation both reopen it.
    ''' </summary>
    Dim StrAddPageName As String = "UL_Cersai_Bulk.aspx" 'Stores the Add screen name
    Private objDal As New WELNONO.DAL_CustInfo.DAL_Cersai_Bulk
    Dim strUserID As String 'Stores the logged in user detail
    Dim strMnuID As String 'Stores the menu id  detail
    Dim strLogDt As String 'Stores the login date detail
    ''' <summary>
    ''' Like ColnEntVar, this array is Nothing until it is sized.
    ''' </summary>
    Dim Coln() As Collection
    ''' <summary>
    ''' The readers are Nothing until a command executes. An open OleDbDataReader keeps its
    ''' connection busy, so it must be closed before another command runs on that connection.
    ''' </summary>
    Dim dr As OleDbDataReader
    Dim dr1 As OleDbDataReader
    Dim strxml As String
    ''' <summary>
    ''' Four separate command objects are created once per request and are reused for each
    ''' statement.
    ''' </summary>
    Dim cmd As New OleDbCommand
    Dim cmd1 As New OleDbCommand
    Dim cmd2 As New OleDbCommand
    Dim cmddel As New OleDbCommand
    ''' <summary>
    ''' Starts empty on every request, because the page instance is rebuilt each time.
    ''' </summary>
    Dim dtExcelRecords As New DataTable
    Dim valuedt As String
    Dim CycleId As String
    Dim ds As New DataSet
    Dim FileToDelete As String
    Dim fileLocation As String
    Dim fileflag As String
    Dim ErrorFlag As String
    ''' <summary>
    ''' Nothing until assigned; whoever opens it must close it to flush buffered text and release
    ''' the file handle.
    ''' </summary>
    Dim swriter As StreamWriter

    ''' <summary>
    ''' VB runs all the field initializers above after the implicit base constructor call and before
    ''' this empty body.
    ''' </summary>
    Public Sub New()
    End Sub

#Region " Web Form Designer Generated Code "

    <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()

    End Sub

    ''' <summary>
    ''' Each WithEvents field is filled by ASP.NET with the markup control of the same ID. Renaming
    ''' a field without changing the control ID leaves it Nothing, and any Handles clause on it
    ''' stops firing.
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
    ''' <summary>
    ''' Date input control of type TTDateWeb, bound by ID like the other fields.
    ''' </summary>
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
    ''' <summary>
    ''' Drop-down list declared alongside the text box DCBOPurpose and the labels LCBOPurpose and
    ''' VCBOPurpose, which share the CBOPurpose suffix.
    ''' </summary>
    Protected WithEvents CBOPurpose As System.Web.UI.WebControls.DropDownList
    Protected WithEvents DCBOPurpose As System.Web.UI.WebControls.TextBox
    ''' <summary>
    ''' HtmlInputFile; the enclosing form needs enctype="multipart/form-data" for the posted file to
    ''' reach the server.
    ''' </summary>
    Protected WithEvents FILFilePath As System.Web.UI.HtmlControls.HtmlInputFile
    Protected WithEvents LCBOPurpose As System.Web.UI.WebControls.Label
    Protected WithEvents LFILFilePath As System.Web.UI.WebControls.Label
    Protected WithEvents VCBOPurpose As System.Web.UI.WebControls.Label
    Protected WithEvents LTXTPGCaption As System.Web.UI.WebControls.Label
    Protected WithEvents btnHidden As System.Web.UI.HtmlControls.HtmlInputButton
    Protected WithEvents divDet As System.Web.UI.HtmlControls.HtmlGenericControl
    Protected WithEvents divKeyF As System.Web.UI.HtmlControls.HtmlGenericControl
    ''' <summary>
    ''' Server-side FileUpload control, declared separately from the HtmlInputFile above; each binds
    ''' only to the markup control with its own ID.
    ''' </summary>
    Protected WithEvents Fil_ECS1 As System.Web.UI.WebControls.FileUpload
    ''' <summary>
    ''' HTML input button. Its ServerClick event reaches the server only because the field is
    ''' declared WithEvents and the control is runat=server.
    ''' </summary>
    Protected WithEvents BTNBtnSubmit As System.Web.UI.HtmlControls.HtmlInputButton

    'NOTE: The following placeholder declaration is required by the Web Form Designer.
    'Do not delete or move it.
    Private designerPlaceholderDeclaration As System.Object

#End Region

End Class
