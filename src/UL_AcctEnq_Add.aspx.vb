' Holds the state for a page set up to read an Excel workbook through OLE DB and to talk to SQL
' Server: connection settings, OLE DB commands and readers, a DataTable for worksheet rows, file
' and writer fields, helper objects, and the page's server controls, including two upload inputs
' and a grid. ASP.NET builds a new page instance for each request, so these fields start afresh on
' every postback, and values such as flags set in one request are gone in the next. Field
' initializers run top to bottom while the instance is built, so an initializer may safely use
' only fields declared above it.
#Region " Imports "

Imports System.Data
Imports System.Data.SqlClient
Imports TTDateWeb.TTDateWeb
Imports TTtext.FRW.TTtext
Imports System.Web
Imports System.Web.UI
Imports System.Web.UI.Page
Imports System.Web.UI.WebControls
Imports System.Web.UI.HtmlControls
Imports System.Math
Imports System.IO
Imports System.IO.StreamWriter
Imports System.Net.Dns
Imports System.Data.OleDb
Imports System.Xml

Imports OM_CustInfo.OM_CustInfo
Imports TTDataAccess.FRW.TTDataAccess.DAComCon
Imports WELNONOFRW.FRW.CBS_Config.CBS_Config
Imports DAL_CustInfo.DAL_AcctEnq
Imports WELNONO.DAL_WELNONO
Imports WELNONOFRW.FRW.TTXMLMessage.clsXMLMessage
Imports WELNONO.OM_CustInfo.OM_AcctEnq
Imports WELNONO.WELNONOGEN.clsWELNONOGEN
Imports WELNONOFRW.FRW.TTAuditTrail.DAL_AuditTrial
Imports WELNONO.WELNONOCommon.clsWELNONOCommon
Imports WELNONO.OM_CustInfo
Imports WELNONO.SAM.ClsSecurity

#End Region
Partial Public Class UL_AcctEnq_Add
    Inherits System.Web.UI.Page

    ''' <summary>
    ''' Jet provider string for the Excel 97-2003 format; HDR=No makes the first worksheet row come
    ''' back as data rather than as column names, and IMEX=1 makes columns with mixed types read as
    ''' text.
    ''' </summary>
    Private connectionString As String = "Provider=Microsoft.Jet.OLEDB.4.0;Data Source=<Full Path of Excel File>; Extended Properties=""Excel 8.0; HDR=No; IMEX=1"" "
    Dim connectionString1 As String
    ''' <summary>
    ''' Created with no connection string, so ConnectionString must be assigned before Open is
    ''' called, or Open fails.
    ''' </summary>
    Dim SQLconn As New SqlConnection
    Dim flag As String

    Dim objDATxn As New TTDataAccess.FRW.TTDataAccess.DAComCon
    Dim objBConfg As New WELNONOFRW.FRW.CBS_Config.CBS_Config
    Dim objUIFunctions As New clsUIFunctions
    ''' <summary>
    ''' This initializer calls into objUIFunctions, so that field has to stay declared above this
    ''' one; if the order were swapped, it would still be Nothing here and building the page would
    ''' throw a NullReferenceException.
    ''' </summary>
    Dim StrSeperator As String = objUIFunctions.FnGetDelimiter("GetIt")

    Dim strlang As String
    Dim objBnkSysGen As New WELNONOGEN.clsWELNONOGEN
    Dim dsXML As New DataSet
    Dim StrErrMsg As String = "<ERRMSG></ERRMSG>"
    Dim blnAllowOverride As Boolean = False
    Dim StrRtnErrMsg As String
    Dim StrXmlCaption As String
    Dim StrDetXmlSchema As String
    Dim dsFlds As DataSet
    Dim objAudTrl As New WELNONOFRW.FRW.TTAuditTrail.DAL_AuditTrial
    Dim objSecurity As New SAM.ClsSecurity
    Dim ObjWELNONO As New clsWELNONO
    Dim objXmlMsg As New WELNONOFRW.FRW.TTXMLMessage.clsXMLMessage
    Dim ObjOmMgr As New OM_MainPage
    ''' <summary>
    ''' Declared without a size, so the array is Nothing until it is assigned or ReDim'd, and
    ''' indexing it before then throws.
    ''' </summary>
    Dim ColnEntVar() As Collection
    Dim StrScrType As String
    Dim objOMan As New OM_AcctEnq
    Dim flag1 As String
    Dim IsChildPage As Boolean
    Dim ActionTag As String
    Dim objErr As New WELNONOFRW.FRW.TTErrorHandler.ErrorHandler
    Dim objTdll As New WELNONOFRW.FRW.TTDeveloper.StrManip
    Dim blnHasChildPage As Boolean = False
    Dim StrOpenPageName As String = "UL_AcctEnq_Add.aspx"
    Dim StrAddPageName As String = "UL_AcctEnq_Add.aspx"
    Dim objDal As New DAL_CustInfo.DAL_AcctEnq
    Dim strUserID As String
    Dim strMnuID As String
    Dim strLogDt As String
    ''' <summary>
    ''' Like ColnEntVar, this is Nothing until assigned.
    ''' </summary>
    Dim Coln() As Collection
    ''' <summary>
    ''' Readers are Nothing until an ExecuteReader result is assigned; an open reader holds its
    ''' connection busy until it is closed.
    ''' </summary>
    Dim dr As OleDbDataReader
    Dim dr1 As OleDbDataReader
    Dim strxml As String

    ''' <summary>
    ''' These commands are created bare, so Connection and CommandText must be set on each before it
    ''' runs.
    ''' </summary>
    Dim cmd As New System.Data.OleDb.OleDbCommand
    Dim cmd1 As New System.Data.OleDb.OleDbCommand
    Dim cmd2 As New System.Data.OleDb.OleDbCommand
    Dim cmddel As New System.Data.OleDb.OleDbCommand

    ''' <summary>
    ''' Rows read from the worksheet are kept here only for the life of the current request.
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
    ''' Nothing until a writer is created, and the file it writes stays locked until it is closed or
    ''' disposed.
    ''' </summary>
    Dim swriter As StreamWriter

    ''' <summary>
    ''' Field initializers run inside this constructor after the base Page constructor, so all the
    ''' helper objects above are created once per request.
    ''' </summary>
    Public Sub New()
    End Sub

#Region " Web Form Designer Generated Code "

    'This call is required by the Web Form Designer.
    <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()

    End Sub

    'NOTE: The following placeholder declaration is required by the Web Form Designer.
    'Do not delete or move it.
    Private designerPlaceholderDeclaration As System.Object

#End Region

#Region "Get Variable Properties"

    ''' <summary>
    ''' Get hands back the very array that was stored, not a copy, so changes made through the
    ''' returned array are seen by every later caller; it is Nothing until first set.
    ''' </summary>
    Private Property strXmlmsg() As String()
        Get
            Return _strXmlmsg
        End Get
        Set(ByVal Value As String())
            _strXmlmsg = Value
        End Set
    End Property
    Private _strXmlmsg As String()
#End Region

#Region "Page Controls Declaration"

    ''' <summary>
    ''' Protected so the class compiled from the markup, which inherits this one, can assign the
    ''' controls with matching IDs; WithEvents lets Handles clauses attach to their events.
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
    ''' <summary>
    ''' The page carries two upload inputs, this HTML one and the FileUpload below, and each is
    ''' reached through its own field.
    ''' </summary>
    Protected WithEvents FILFilePath As HtmlInputFile
    Protected WithEvents LCBOPurpose As Label
    Protected WithEvents LblLoad As Label
    Protected WithEvents LFILFilePath As Label
    Protected WithEvents VCBOPurpose As Label
    Protected WithEvents LTXTPGCaption As Label
    Protected WithEvents btnHidden As HtmlInputButton
    Protected WithEvents divDet As HtmlGenericControl
    Protected WithEvents divKeyF As HtmlGenericControl
    Protected WithEvents Grid_ECS As GridView
    Protected WithEvents Fil_ECS1 As FileUpload
    Protected WithEvents BTNBtnSubmit As HtmlInputButton

#End Region

End Class
