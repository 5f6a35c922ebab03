' Holds the per-request state for an ASP.NET page that declares a FileUpload control and OLE DB
' objects for reading Excel data, alongside helper objects for configuration, security, audit
' trail, XML messages and data access. Option Strict On forbids implicit narrowing conversions and
' late binding, so assignments among the fields below must convert explicitly. Fields are
' initialized in declaration order when the page object is built. ASP.NET builds a new page object
' for each request, so values kept here last for one request unless copied to hidden inputs or
' other storage.
Option Strict On
Imports TTDateWeb.TTControl
Imports System.Web
Imports System.IO
Imports System.Data.OleDb
Imports System.Web.UI
Imports System.Web.UI.Page
Partial Public Class UL_Collection_Add
    Inherits System.Web.UI.Page

    ''' <summary>
    ''' The Jet 4.0 provider with Excel 8.0 reads workbooks in the .xls format. HDR=No makes the
    ''' first sheet row ordinary data rather than column names, so columns come back as F1, F2 and
    ''' so on. IMEX=1 reads mixed-type columns as text.
    ''' </summary>
    Private connectionString As String = "Provider=Microsoft.Jet.OLEDB.4.0;Data Source=<Full Path of Excel File>; Extended Properties=""Excel 8.0; HDR=No; IMEX=1"" "
    Private connectionString1 As String
    ''' <summary>
    ''' Created without a connection string, so ConnectionString must be set before Open is called.
    ''' </summary>
    Dim SQLconn As New SqlClient.SqlConnection
    Dim flag As String
    Dim objDATxn As New TTDataAccess.FRW.TTDataAccess.DAComCon()
    Dim objBConfg As New WELNONOFRW.FRW.CBS_Config.CBS_Config
    Dim objUIFunctions As New clsUIFunctions
    ''' <summary>
    ''' Runs during field initialization, after objUIFunctions on the line above has been created.
    ''' Placing this line above that one would call FnGetDelimiter on Nothing and throw a
    ''' NullReferenceException when the page is constructed.
    ''' </summary>
    Dim StrSeperator As String = objUIFunctions.FnGetDelimiter("GetIt")

    Dim strlang As String
    Dim objBnkSysGen As New WELNONO.WELNONOGEN.clsWELNONOGEN
    Dim dsXML As New DataSet
    ''' <summary>
    ''' Starts as an empty ERRMSG element, so code reading it gets well-formed XML with no message
    ''' until one is written in.
    ''' </summary>
    Dim StrErrMsg As String = "<ERRMSG></ERRMSG>"
    Dim blnAllowOverride As Boolean = False
    Dim StrXmlCaption As String
    ''' <summary>
    ''' Auto-implemented array property that is Nothing until assigned, so indexing it first throws.
    ''' </summary>
    Private Property strXmlmsg As String()
    Dim objAudTrl As New WELNONOFRW.FRW.TTAuditTrail.DAL_AuditTrial()
    Dim objSecurity As New WELNONO.SAM.ClsSecurity
    Dim ObjWELNONO As New WELNONO.DAL_WELNONO.clsWELNONO
    Dim objXmlMsg As New WELNONOFRW.FRW.TTXMLMessage.clsXMLMessage
    Dim ObjOmMgr As New OM_MainPage
    Dim objOMan As New WELNONO.OM_CustInfo.OM_Collection
    Private flag1 As String
    Private ActionTag As String
    Dim objErr As New WELNONOFRW.FRW.TTErrorHandler.ErrorHandler
    Dim objTdll As New WELNONOFRW.FRW.TTDeveloper.StrManip
    Dim blnHasChildPage As Boolean = False
    ''' <summary>
    ''' Both page-name fields are set to this page's own file name.
    ''' </summary>
    Dim StrOpenPageName As String = "UL_Collection_Add.aspx"
    Dim StrAddPageName As String = "UL_Collection_Add.aspx"
    Dim objDal As New WELNONO.DAL_CustInfo.DAL_Collection
    Dim strUserID As String
    Dim strMnuID As String
    Dim strLogDt As String
    ''' <summary>
    ''' Declared without bounds, so the array is Nothing until ReDim or an assignment gives it a
    ''' size.
    ''' </summary>
    Private Coln() As Collection
    Private dr As OleDbDataReader
    Private dr1 As OleDbDataReader
    Private strxml As String
    ''' <summary>
    ''' Each command starts with no connection and no command text, and both must be set before it
    ''' executes.
    ''' </summary>
    Dim cmd As New OleDbCommand
    Dim cmd1 As New OleDbCommand
    Dim cmd2 As New OleDbCommand
    Dim cmddel As New OleDbCommand
    Dim dtExcelRecords As New DataTable
    Private valuedt As String
    Private CycleId As String
    Dim ds As New DataSet
    Dim FileToDelete As String
    Dim fileLocation As String
    Dim fileflag As String
    Dim ErrorFlag As String
    Dim swriter As System.IO.StreamWriter

    ''' <summary>
    ''' WithEvents lets handler methods attach through Handles clauses. ASP.NET assigns these fields
    ''' from the markup controls whose IDs match their names.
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
    Protected WithEvents HdnScrType As System.Web.UI.HtmlControls.HtmlInputHidden
    Protected WithEvents HdnErrMsgvalue As System.Web.UI.HtmlControls.HtmlInputHidden
    Protected WithEvents btnHdnErrMsg As System.Web.UI.HtmlControls.HtmlInputButton
    Protected WithEvents txtGetIt As System.Web.UI.HtmlControls.HtmlInputText
    Protected WithEvents btnToolHidden As System.Web.UI.HtmlControls.HtmlInputButton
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

    Protected WithEvents HDN_HDU_PK_ID As System.Web.UI.HtmlControls.HtmlInputHidden
    Protected WithEvents HDN_URL As System.Web.UI.HtmlControls.HtmlInputHidden

    Protected WithEvents HDNDisableAll As System.Web.UI.HtmlControls.HtmlInputHidden
    Protected WithEvents BTNBtnGen As System.Web.UI.HtmlControls.HtmlInputButton
    Protected WithEvents DCBOPurpose As System.Web.UI.WebControls.TextBox
    Protected WithEvents LCBOPurpose As System.Web.UI.WebControls.Label
    Protected WithEvents LFILFilePath As System.Web.UI.WebControls.Label
    Protected WithEvents VCBOPurpose As System.Web.UI.WebControls.Label
    Protected WithEvents LTXTPGCaption As System.Web.UI.WebControls.Label
    Protected WithEvents btnHidden As System.Web.UI.HtmlControls.HtmlInputButton
    Protected WithEvents divDet As System.Web.UI.HtmlControls.HtmlGenericControl
    Protected WithEvents divKeyF As System.Web.UI.HtmlControls.HtmlGenericControl
    ''' <summary>
    ''' HasFile is True only on the postback that carried a chosen file.
    ''' </summary>
    Protected WithEvents Fil_ECS1 As System.Web.UI.WebControls.FileUpload
    Protected WithEvents BTNBtnSubmit As System.Web.UI.HtmlControls.HtmlInputButton

    'NOTE: The following placeholder declaration is required by the Web Form Designer.
    'Do not delete or move it.
    Private designerPlaceholderDeclaration As System.Object

    ''' <summary>
    ''' Calls the Page constructor. The field initializers above run right after MyBase.New returns,
    ''' so every helper object exists before any page event fires.
    ''' </summary>
    Public Sub New()
        MyBase.New()
    End Sub

    <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()

    End Sub
End Class
