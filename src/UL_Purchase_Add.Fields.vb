' Declares the per-request state of the purchase add page: helper, data-access and audit objects
' plus working values, all created again whenever ASP.NET builds a new page instance.
Imports TTUtils.CommonUtils
Imports TTUtils.CultureInfoUtils
Imports CustomControls
Imports TTSession.SessionObject
Imports ProjectGlobals
Imports System.Data.SqlClient
Imports System.Web.UI.WebControls
Imports System.Text
Imports System.Xml
Imports System.Web
Imports Winnovative
Imports TTLException
Imports WELNONOFRW.FRW.TTErrorHandler
Imports WELNONO.FRW.Calender.TTDateWeb
Imports WELNONOFRW.FRW.TTDeveloper
Imports WELNONOFRW.FRW.TTAuditTrail
Imports WELNONO.DAL_WELNONO
Imports WELNONOFRW.FRW.TTXMLMessage
Imports WELNONOFRW.FRW.TTConstants
Imports WELNONOFRW.FRW.TTConstants.TTConstantValue
Imports WELNONO.SAM
Imports System.Web.UI
Imports WELNONO.OM_CustInfo
Imports WELNONO.DAL_CustInfo

Partial Class UL_Purchase_Add
    Inherits System.Web.UI.Page

#Region "Web Form Designer Generated Code"

    'This call is required by the Web Form Designer.
    <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()

    End Sub

#End Region

#Region "Variables"
    Dim objErr As New ErrorHandler
    Dim objTdll As New StrManip
    Dim objUIFunctions As New clsUIFunctions
    ''' <summary>
    ''' Field initializers run in declaration order, so objUIFunctions must stay declared above this
    ''' line or the call would be made on Nothing.
    ''' </summary>
    Dim StrSeperator As String = objUIFunctions.FnGetDelimiter("GetIt")
    Dim noOfRowAffected As Integer
    Dim dsXML As New DataSet
    ''' <summary>
    ''' Unlike objAudTrl below, this audit object starts as Nothing until assigned elsewhere.
    ''' </summary>
    Dim Audit As DAL_AuditTrial
    Dim strDocSno As String
    ''' <summary>
    ''' Starts as an empty ERRMSG element rather than an empty string.
    ''' </summary>
    Dim StrErrMsg As String = "<ERRMSG></ERRMSG>"
    Dim blnAllowOverride As Boolean = False
    Dim strBaseCurrID As String
    Dim objAudTrl As New DAL_AuditTrial
    Dim objSecurity As New ClsSecurity
    Dim ObjWELNONO As New DAL_WELNONO.clsWELNONO
    Dim objXmlMsg As New clsXMLMessage
    Dim ObjOmMgr As New OM_MainPage
    Dim objOMan As New OM_Purchase
    Dim objEncoder As New WELNONOFRW.FRW.TTDeveloper.Encoder
    Dim dsResults As DataSet
    Dim strBaseLanguage As String
    Dim blnHasChildPage As Boolean = False
    Private intRowLength As Integer
    Dim strCurrPkValue As String
    Dim strOprID As String
    ''' <summary>
    ''' StrAddPageName matches this page's own class name, while StrOpenPageName names the view
    ''' page.
    ''' </summary>
    Dim StrOpenPageName As String = "UL_Purchase_View.aspx"
    Dim StrAddPageName As String = "UL_Purchase_Add.aspx"

    Dim strCalFormate As String
    Dim strDateFormat As String
#End Region

End Class
