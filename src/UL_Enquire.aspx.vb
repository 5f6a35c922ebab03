' Declares the server controls and per-request fields of an ASP.NET enquiry page: input boxes,
' hidden fields, status cells, a file upload, a grid, and OLE DB objects for reading an Excel
' workbook. The class has no logic of its own, and its only method, InitializeComponent, is empty.
' Instance fields are created when the page object is built, and ASP.NET builds a new page object
' for every request. So nothing held in these fields carries over between postbacks unless it is
' written to hidden inputs, session or similar storage.
Imports System.Math
Imports System.Data.OleDb
Imports TTDataAccess.FRW.TTDataAccess.DAComCon
Imports System.Xml
Imports System.Data.SqlClient
Imports System.Web.UI.Page
Imports System.Web
Imports System.Web.UI
Imports System.Web.UI.WebControls
Imports System.Web.UI.HtmlControls
Imports System.Web.Security
Imports System.IO
Imports System.Web.Configuration

Imports WELNONOFRW.FRW.CBS_Config
Imports WELNONO.DAL_WELNONO.clsWELNONO

Imports System.String

Imports WELNONO.WELNONOGEN
Imports WELNONO.DAL_WELNONO
Imports WELNONO.SAM
Imports WELNONOFRW

Imports WELNONOFRW.FRW.TTAuditTrail
Imports WELNONOFRW.FRW.TTXMLMessage
Imports System.Web.UI.WebControls.GridView
Imports System.Web.HttpResponse
Imports System.Web.UI.WebControls.DataGrid
Imports System.Web.UI.WebControls.DropDownList

Imports WELNONO.OM_CustInfo
Imports WELNONO.DAL_CustInfo

Imports WELNONOFRW.FRW.TTErrorHandler

Imports WELNONOFRW.FRW.TTErrorHandler.ErrorHandler
Imports WELNONOFRW.FRW.TTXMLMessage.clsXMLMessage
Imports WELNONOFRW.FRW.TTDeveloper.StrManip

Partial Public Class UL_Enquire
    Inherits System.Web.UI.Page

    ''' <summary>
    ''' Jet 4.0 OLE DB settings for an Excel 8.0 workbook. HDR=No makes the first sheet row count as
    ''' data rather than headers, so columns come back with default names such as F1, F2. IMEX=1
    ''' makes mixed-type columns read as text.
    ''' </summary>
    Dim connectionString As String = "Provider=Microsoft.Jet.OLEDB.4.0;Data Source=<Full Path of Excel File>; Extended Properties=""Excel 8.0; HDR=No; IMEX=1"" "
    Dim connectionString1 As String
    ' Declare the objects


    Dim SQLconn As New System.Data.SqlClient.SqlConnection
    Private flag As String

    ''' <summary>
    ''' The page framework assigns each of these fields from the server control whose ID matches the
    ''' field name. Renaming a field without its control leaves the field Nothing at run time.
    ''' </summary>
    Protected WithEvents btnChildMnu As HtmlInputButton
    Protected WithEvents BtnParent As HtmlInputButton
    Protected WithEvents BtnClose As HtmlInputButton
    Protected WithEvents BtnHome As HtmlInputButton
    Protected WithEvents BtnLogout As HtmlInputButton
    Protected WithEvents BtnExit As HtmlInputButton
    Protected WithEvents BtnHelp As HtmlInputButton
    Protected WithEvents btnGetIt As HtmlInputButton
    Protected WithEvents DTXTAccountId As TextBox
    Protected WithEvents DTXTBranchId As TextBox
    Protected WithEvents DTXTProductId As TextBox
    Protected WithEvents LTXTAccountId As Label
    Protected WithEvents LTXTBranchId As Label
    Protected WithEvents LTXTProductId As Label
    Protected WithEvents LTXTLoad As Label
    Protected WithEvents TTFTXTAccountId As HtmlInputButton
    Protected WithEvents TTFTXTBranchId As HtmlInputButton
    Protected WithEvents TTFTXTProductId As HtmlInputButton
    Protected WithEvents TXTAccountId As TTtext.FRW.TTtext
    Protected WithEvents TXTBranchId As TTtext.FRW.TTtext
    Protected WithEvents TXTProductId As TTtext.FRW.TTtext
    Protected WithEvents VTXTAccountId As Label
    Protected WithEvents VTXTBranchId As Label
    Protected WithEvents VTXTProductId As Label
    Protected WithEvents Xml1 As System.Web.UI.WebControls.Xml
    Protected WithEvents Xml2 As System.Web.UI.WebControls.Xml
    Protected WithEvents msgvalue As Label
    Protected WithEvents btnGHUHidden As HtmlInputButton
    Protected WithEvents HDNCommon As HtmlInputHidden
    Protected WithEvents HdnPageQryStrVal As HtmlInputHidden
    Protected WithEvents HdnScrType As HtmlInputHidden
    Protected WithEvents HdnErrMsgvalue As HtmlInputHidden
    Protected WithEvents btnHdnErrMsg As HtmlInputButton
    Protected WithEvents txtGetIt As HtmlInputText
    Protected WithEvents btnToolHidden As HtmlInputButton
    Protected WithEvents ToolTxt As HtmlInputHidden
    Protected WithEvents PrevToolTxt As HtmlInputHidden
    Protected WithEvents HdnErrMsgTxt As HtmlInputHidden
    Protected WithEvents HdnMenuID As HtmlInputHidden
    Protected WithEvents HdnScreenID As HtmlInputHidden
    Protected WithEvents Hdnxml As HtmlInputHidden
    Protected WithEvents hdndt As HtmlInputHidden
    Protected WithEvents TTDValuedt As TTDateWeb.TTControl.TTDateWeb
    Protected WithEvents LBLCmpName As Label
    Protected WithEvents tdMenuPath As HtmlTableCell
    Protected WithEvents tdBankName As HtmlTableCell
    Protected WithEvents tdPrdDesc As HtmlTableCell
    Protected WithEvents tdBusDt As HtmlTableCell
    Protected WithEvents sbModifiedBy As HtmlTableCell
    Protected WithEvents sbModifiedDate As HtmlTableCell
    Protected WithEvents sbRecStatus As HtmlTableCell
    Protected WithEvents sbRecModifiedStatus As HtmlTableCell
    Protected WithEvents sbUsrPnl As HtmlTableCell
    Protected WithEvents sbDatePnl As HtmlTableCell
    Protected WithEvents sbOprTag As HtmlTableCell
    Protected WithEvents sbProcess As Label
    Protected WithEvents HdnStrTag As HtmlInputHidden
    Protected WithEvents HDN_HDU_PK_ID As HtmlInputHidden
    Protected WithEvents HdnDynTlBrChange As HtmlInputHidden
    Protected WithEvents HDN_URL As HtmlInputHidden
    Protected WithEvents HDNDisableAll As HtmlInputHidden
    Protected WithEvents BTNBtnGen As HtmlInputButton
    Protected WithEvents CBOPurpose As DropDownList
    Protected WithEvents DCBOPurpose As TextBox
    Protected WithEvents FILFilePath As HtmlInputFile
    Protected WithEvents LCBOPurpose As Label
    Protected WithEvents LblLoad As Label
    Protected WithEvents LFILFilePath As Label
    Protected WithEvents VCBOPurpose As Label
    Protected WithEvents LTXTPGCaption As Label
    Protected WithEvents btnHidden As HtmlInputButton
    Protected WithEvents divDet As HtmlGenericControl
    Protected WithEvents divKeyF As HtmlGenericControl
    Protected WithEvents Grid_ECS As System.Web.UI.WebControls.GridView
    Protected WithEvents Fil_ECS1 As System.Web.UI.WebControls.FileUpload
    Protected WithEvents BTNBtnSubmit As System.Web.UI.HtmlControls.HtmlInputButton

    Private designerPlaceholderDeclaration As System.Object

    <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()

    End Sub

    ''' <summary>
    ''' These objects are created again with each new page instance, so they live for one request
    ''' only.
    ''' </summary>
    Dim objDATxn As New TTDataAccess.FRW.TTDataAccess.DAComCon
    Dim objBConfg As New WELNONOFRW.FRW.CBS_Config.CBS_Config
    Dim objUIFunctions As New clsUIFunctions
    ''' <summary>
    ''' Class-level initializers run in declaration order, so objUIFunctions must stay declared
    ''' above this line. If it came after, it would still be Nothing here, and building the page
    ''' would throw before any event ran.
    ''' </summary>
    Dim StrSeperator As String = objUIFunctions.FnGetDelimiter("GetIt")

    Dim strlang As String

    Dim objBnkSysGen As New WELNONO.WELNONOGEN.clsWELNONOGEN()
    Dim dsXML As New Data.DataSet()

    ''' <summary>
    ''' Starts as an empty ERRMSG element rather than an empty string, so the error text is XML from
    ''' the outset.
    ''' </summary>
    Dim StrErrMsg As String = "<ERRMSG></ERRMSG>"
    Dim blnAllowOverride As Boolean = False
    Dim StrRtnErrMsg As String
    ''' <summary>
    ''' An auto-implemented property holding an array. It is Nothing until something assigns it, so
    ''' any indexing must check for that first.
    ''' </summary>
    Private Property strXmlmsg As String()
    Dim StrXmlCaption As String

    Dim StrDetXmlSchema As String
    Dim dsFlds As Data.DataSet
    Dim objAudTrl As New WELNONOFRW.FRW.TTAuditTrail.DAL_AuditTrial
    Dim objSecurity As New WELNONO.SAM.ClsSecurity()
    Dim ObjWELNONO As New WELNONO.DAL_WELNONO.clsWELNONO()
    Dim objXmlMsg As New WELNONOFRW.FRW.TTXMLMessage.clsXMLMessage()
    Dim ObjOmMgr As New OM_MainPage()
    Private ColnEntVar() As Collection
    Dim StrScrType As String
    Dim objOMan As New WELNONO.OM_CustInfo.OM_Enquire
    Dim flag1 As String
    Dim IsChildPage As Boolean
    Dim ActionTag As String
    Dim objErr As New WELNONOFRW.FRW.TTErrorHandler.ErrorHandler
    Dim objTdll As New WELNONOFRW.FRW.TTDeveloper.StrManip()

    ''' <summary>
    ''' Both page names point back to this same page, so opening a record and adding one navigate to
    ''' one place.
    ''' </summary>
    Dim blnHasChildPage As Boolean = False
    Dim StrOpenPageName As String = "UL_Enquire.aspx"
    Dim StrAddPageName As String = "UL_Enquire.aspx"

    Dim objDal As New WELNONO.DAL_CustInfo.DAL_Enquire

    Dim strUserID As String
    Dim strMnuID As String
    Dim strLogDt As String

    Dim Coln() As Collection
    ''' <summary>
    ''' An open OleDbDataReader ties up its connection until it is closed. A reader must therefore
    ''' be closed before another command runs on that connection.
    ''' </summary>
    Dim dr As OleDbDataReader
    Dim dr1 As OleDbDataReader
    Dim strxml As String
    Dim cmd As New OleDbCommand
    Dim cmd1 As New OleDbCommand
    Dim cmd2 As New OleDbCommand
    Dim cmddel As New OleDbCommand
    ''' <summary>
    ''' Starts as an empty table with no columns. A fill from the workbook supplies the column set,
    ''' named per the HDR setting above.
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
    ''' Declared without an instance, so it is Nothing until assigned. Text written through it
    ''' reaches its stream only once it is flushed or closed.
    ''' </summary>
    Dim swriter As StreamWriter

End Class
