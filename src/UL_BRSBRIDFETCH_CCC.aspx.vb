' Holds the per-request state and server controls for an ASP.NET page that uploads a spreadsheet,
' picks a value date and purpose, and works with the records read from the file. The fields hold
' shared helpers (data access, configuration, audit trail, security, XML messages, error
' handling), OLE DB command, reader and DataTable fields for spreadsheet rows, and the WithEvents
' controls bound to the markup. ASP.NET builds a new page instance for each request, so all these
' fields start fresh every time and keep nothing between postbacks.
Imports System.Web.UI
Imports System.Web.UI.WebControls
Imports TTControl
Imports Microsoft.VisualBasic.FileIO
Imports tEXT = TTControl.TTTextBox
Imports System.Data.Odbc
Imports System.Data.OleDb
Imports System.IO


Partial Class UL_BRSBRIDFETCH_CCC
    Inherits System.Web.UI.Page

#Region "Variables Declaration"
    Private SQLconn As New SqlClient.SqlConnection
    Dim objDATxn As New TTDataAccess.FRW.TTDataAccess.DAComCon 'Data access UI Functions
    Dim objBConfg As New WELNONOFRW.FRW.CBS_Config.CBS_Config 'To Get the Report folder Path
    ''' <summary>
    ''' Must stay declared above StrSeperator, because field initializers run in declaration order
    ''' and FnGetDelimiter would otherwise be called on Nothing.
    ''' </summary>
    Dim objUIFunctions As New clsUIFunctions 'Local UI functions
    'to get Parameter
    Private StrSeperator As String = objUIFunctions.FnGetDelimiter("GetIt")
    Dim objBnkSysGen As New WELNONO.WELNONOGEN.clsWELNONOGEN
    'Used for XML Manipulation
    Dim dsXML As DataSet = New DataSet
    ''Variables used for Error Message displaying 
    Dim StrErrMsg As String = "<ERRMSG></ERRMSG>"
    ''' <summary>
    ''' Starts False on every request, since nothing here keeps it between postbacks.
    ''' </summary>
    Dim blnAllowOverride As Boolean = False
    Dim StrRtnErrMsg As String
    Dim StrXmlCaption As String
    Dim StrDetXmlSchema As String
    Dim objAudTrl As New WELNONOFRW.FRW.TTAuditTrail.DAL_AuditTrial 'Add Audit Trail
    Dim objSecurity As New WELNONO.SAM.ClsSecurity
    Dim ObjWELNONO As New WELNONO.DAL_WELNONO.clsWELNONO
    Dim objXmlMsg As New WELNONOFRW.FRW.TTXMLMessage.clsXMLMessage
    Dim ObjOmMgr As New OM_MainPage
    ''' <summary>
    ''' Declared without a size, so the array stays Nothing until a method assigns it.
    ''' </summary>
    Dim ColnEntVar() As Collection
    Dim objOMan As New WELNONO.OM_CustInfo.OM_BRSBRIDFETCH_CCC
    Dim flag As String
    Dim flag1 As String
    Dim ActionTag As String
    Dim objErr As New WELNONOFRW.FRW.TTErrorHandler.ErrorHandler
    Dim objTdll As New WELNONOFRW.FRW.TTDeveloper.StrManip


    ''' <summary>
    ''' Starts False, so the page has no child page unless code sets this.
    ''' </summary>
    Private blnHasChildPage As Boolean = False
    ''' <summary>
    ''' The open and add page names are the same, so both open and add stay on this page.
    ''' </summary>
    Dim StrOpenPageName As String = "UL_BRSBRIDFETCH_CCC.aspx"
    Dim StrAddPageName As String = "UL_BRSBRIDFETCH_CCC.aspx"
    Dim objDal As New WELNONO.DAL_CustInfo.DAL_BRSBRIDFETCH_CCC
    Dim strUserID As String
    Dim strMnuID As String
    Dim strLogDt As String
    Dim Coln() As Collection
    ''' <summary>
    ''' The two reader fields let separate methods share one open reader, but an open
    ''' OleDbDataReader keeps its connection busy until it is closed.
    ''' </summary>
    Dim dr As OleDbDataReader
    Dim dr1 As OleDbDataReader
    Dim strxml As String
    ''' <summary>
    ''' Each command is created along with the page, so all methods in a request share it and any
    ''' parameters added to it.
    ''' </summary>
    Dim cmd As New OleDbCommand
    Dim cmd1 As New OleDbCommand
    Dim cmd2 As New OleDbCommand
    Dim cmddel As New OleDbCommand
    ''' <summary>
    ''' Is shared by the methods of one request and holds the spreadsheet rows after they are read.
    ''' </summary>
    Dim dtExcelRecords As New DataTable
    Dim valuedt As String
    Dim CycleId As String
    Dim ds As New DataSet
    Dim FileToDelete As String
    Dim fileLocation As String
    Dim fileflag As String
    Dim ErrorFlag As String
    Private swriter As StreamWriter
    ''' <summary>
    ''' In the Jet options, HDR=No treats the first spreadsheet row as data, not column names, and
    ''' IMEX=1 reads columns of mixed types as text.
    ''' </summary>
    Dim connectionString As String = "Provider=Microsoft.Jet.OLEDB.4.0;Data Source=<Full Path of Excel File>; Extended Properties=""Excel 8.0; HDR=No; IMEX=1"" "
    Dim connectionString1 As String
#End Region


    ' UL_BRSBRIDFETCH_CCC.Aspx
    ' Description : A component of the module "IC" used to enter/Amend/View/Authorize
    ' UL_BRSBRIDFETCH_CCC.Aspx Details.
    ' Created on : 11-OCT-2010

    Public Sub New()
        ' Runs the base Page constructor, which the Page lifecycle needs before any event fires.
        MyBase.New()
    End Sub

#Region "Property Procedure"
    ''' <summary>
    ''' Returns and stores the same array reference held in _strXmlmsg, so a caller that changes an
    ''' element changes the stored message too.
    ''' </summary>
    Private Property strXmlmsg() As String()
        Get
            Return _strXmlmsg
        End Get
        Set(ByVal value As String())
            _strXmlmsg = value
        End Set
    End Property

#End Region

#Region " Web Form Designer Generated Code "

    'This call is required by the Web Form Designer.
    <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()

    End Sub
    ''' <summary>
    ''' ASP.NET fills WithEvents fields from markup controls with matching IDs, so renaming one here
    ''' also means changing the markup.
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
    ''' <summary>
    ''' A custom date control that supplies the value date, and hdndt is a hidden field next to it.
    ''' </summary>
    Protected WithEvents TTDValuedt As TTDateWeb.TTControl.TTDateWeb
    Protected WithEvents LBLCmpName As System.Web.UI.WebControls.Label
    Protected WithEvents tdMenuPath As System.Web.UI.HtmlControls.HtmlTableCell
    Protected WithEvents tdBankName As System.Web.UI.HtmlControls.HtmlTableCell
    Protected WithEvents tdPrdDesc As System.Web.UI.HtmlControls.HtmlTableCell
    Protected WithEvents tdBusDt As System.Web.UI.HtmlControls.HtmlTableCell
    Protected WithEvents sbUsrPnl As System.Web.UI.HtmlControls.HtmlTableCell
    Protected WithEvents sbDatePnl As System.Web.UI.HtmlControls.HtmlTableCell
    Protected WithEvents sbOprTag As System.Web.UI.HtmlControls.HtmlTableCell
    Protected WithEvents sbProcess As System.Web.UI.WebControls.Label
    Protected WithEvents HdnStrTag As System.Web.UI.HtmlControls.HtmlInputHidden
    Protected WithEvents HDN_HDU_PK_ID As System.Web.UI.HtmlControls.HtmlInputHidden
    Protected WithEvents HDN_URL As System.Web.UI.HtmlControls.HtmlInputHidden
    Protected WithEvents BTNBtnGen As System.Web.UI.HtmlControls.HtmlInputButton
    Protected WithEvents CBOPurpose As System.Web.UI.WebControls.DropDownList
    Protected WithEvents DCBOPurpose As System.Web.UI.WebControls.TextBox
    ''' <summary>
    ''' This page declares two upload controls: this HTML input and Fil_ECS1, which is a server
    ''' FileUpload, and each one exposes the posted file in its own way.
    ''' </summary>
    Protected WithEvents FILFilePath As System.Web.UI.HtmlControls.HtmlInputFile
    Protected WithEvents VCBOPurpose As System.Web.UI.WebControls.Label
    Private designerPlaceholderDeclaration As System.Object
    Private _strXmlmsg() As String
    Protected WithEvents btnHidden As System.Web.UI.HtmlControls.HtmlInputButton
    Protected WithEvents divDet As System.Web.UI.HtmlControls.HtmlGenericControl
    Protected WithEvents divKeyF As System.Web.UI.HtmlControls.HtmlGenericControl
    ''' <summary>
    ''' A WebControls FileUpload that exposes the posted file through its own properties, not
    ''' through the HtmlInputFile members.
    ''' </summary>
    Protected WithEvents Fil_ECS1 As System.Web.UI.WebControls.FileUpload
    Protected WithEvents BTNBtnSubmit As System.Web.UI.HtmlControls.HtmlInputButton

#End Region

End Class
