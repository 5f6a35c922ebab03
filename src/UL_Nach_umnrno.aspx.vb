' Holds the per-request state and controls of an ASP.NET page that works with an Excel workbook
' through OLE DB, with SQL Server and with several data-access, security, audit and XML helper
' objects. All fields are created fresh for each request, because ASP.NET builds a new page
' instance every time, so values such as flag, CycleId or fileLocation do not survive a postback
' unless they are stored elsewhere. The controls declared below link this class to the page
' markup.
Imports System.Data.OleDb
Imports System.Web.UI
Imports System.Web.UI.WebControls
Imports System.Web.UI.HtmlControls
Imports System.IO
Imports System.Data.SqlClient
Imports System.Web.HttpServerUtility
Imports System.IO.Path
Imports System.Web
Imports System.Web.Security.AntiXss


Partial Class UL_Nach_umnrno
    Inherits System.Web.UI.Page
    ''' <summary>
    ''' Uses the Jet 4.0 provider with the Excel 8.0 format. HDR=No makes the first sheet row come
    ''' back as data rather than as column names, and IMEX=1 makes columns with mixed types read as
    ''' text.
    ''' </summary>
    Dim connectionString As String = "Provider=Microsoft.Jet.OLEDB.4.0;Data Source=<Full Path of Excel File>; Extended Properties=""Excel 8.0; HDR=No; IMEX=1"" "
    Dim connectionString1 As String
    ''' <summary>
    ''' The connection is created without a connection string, so one must be assigned before Open
    ''' is called, or Open throws.
    ''' </summary>
    Dim SQLconn As New SqlConnection
    Private objDATxn As New TTDataAccess.FRW.TTDataAccess.DAComCon
    Private objBConfg As New WELNONOFRW.FRW.CBS_Config.CBS_Config
    Dim objUIFunctions As New clsUIFunctions
    ''' <summary>
    ''' Field initializers run in declaration order, so this line must stay below objUIFunctions; if
    ''' it moved above, objUIFunctions would still be Nothing and page construction would fail.
    ''' </summary>
    Private StrSeperator As String = objUIFunctions.FnGetDelimiter("GetIt")
    Private objBnkSysGen As New WELNONO.WELNONOGEN.clsWELNONOGEN
    Private dsXML As New DataSet
    Private flag As String
    ''' <summary>
    ''' Error text starts as an empty ERRMSG XML element, not as an empty string.
    ''' </summary>
    Private StrErrMsg As String = "<ERRMSG></ERRMSG>"
    Private blnAllowOverride As Boolean = False
    Private StrRtnErrMsg As String
    Private StrXmlCaption As String
    Private StrDetXmlSchema As String
    Private objAudTrl As New WELNONOFRW.FRW.TTAuditTrail.DAL_AuditTrial
    Private objSecurity As New WELNONO.SAM.ClsSecurity
    Private ObjWELNONO As New WELNONO.DAL_WELNONO.clsWELNONO
    Private objXmlMsg As New WELNONOFRW.FRW.TTXMLMessage.clsXMLMessage
    Private ObjOmMgr As New OM_MainPage
    Private ColnEntVar() As Collection
    Private Property strXmlmsg As String()
    Private objOMan As New WELNONO.OM_CustInfo.OM_Nach_umnrno
    Private flag1 As String
    Private ActionTag As String
    Private objErr As New WELNONOFRW.FRW.TTErrorHandler.ErrorHandler
    Private objTdll As New WELNONOFRW.FRW.TTDeveloper.StrManip
    Private blnHasChildPage As Boolean = False
    ''' <summary>
    ''' The open page and the add page both name this same page.
    ''' </summary>
    Private StrOpenPageName As String = "UL_Nach_umnrno.aspx"
    Private StrAddPageName As String = "UL_Nach_umnrno.aspx"
    Private objDal As New DAL_CustInfo.DAL_Nach_umnrno
    Private strUserID As String
    Private strMnuID As String
    Private strLogDt As String
    Private Coln() As Collection
    ''' <summary>
    ''' While a data reader is open it keeps its connection busy, so each reader needs to be closed
    ''' before that connection runs another command.
    ''' </summary>
    Dim dr As OleDbDataReader
    Dim dr1 As OleDbDataReader
    Private strxml As String
    ''' <summary>
    ''' These commands start with no connection and no command text, so both must be set before they
    ''' are executed.
    ''' </summary>
    Dim cmd As New OleDbCommand
    Dim cmd1 As New OleDbCommand
    Dim cmd2 As New OleDbCommand
    Dim cmddel As New OleDbCommand
    ''' <summary>
    ''' Starts as an empty table with no columns; it receives its schema when it is first filled.
    ''' </summary>
    Private dtExcelRecords As New DataTable
    Private valuedt As String
    Private CycleId As String
    Dim ds As New DataSet
    Dim FileToDelete As String
    Dim fileLocation As String
    Dim fileflag As String
    Dim ErrorFlag As String
    Dim swriter As StreamWriter

#Region " Web Form Designer Generated Code "

    'This call is required by the Web Form Designer.
    <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()

    End Sub
    ''' <summary>
    ''' Protected WithEvents fields are bound to the markup controls that have the same IDs, so
    ''' renaming a field without renaming its control leaves the field as Nothing at run time.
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
    Protected WithEvents msgvalue As System.Web.UI.WebControls.Label
    Protected WithEvents btnGHUHidden As System.Web.UI.HtmlControls.HtmlInputButton
    Protected WithEvents HDNCommon As System.Web.UI.HtmlControls.HtmlInputHidden
    Protected WithEvents HdnErrMsgvalue As System.Web.UI.HtmlControls.HtmlInputHidden
    Protected WithEvents btnHdnErrMsg As System.Web.UI.HtmlControls.HtmlInputButton
    Protected WithEvents btnToolHidden As System.Web.UI.HtmlControls.HtmlInputButton
    Protected WithEvents PrevToolTxt As System.Web.UI.HtmlControls.HtmlInputHidden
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

    'NOTE: The following placeholder declaration is required by the Web Form Designer.
    'Do not delete or move it.
    Private designerPlaceholderDeclaration As System.Object

#End Region

End Class
