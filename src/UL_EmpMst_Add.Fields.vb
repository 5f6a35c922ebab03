' Holds the field state for the employee master add page. Each page instance creates its own
' helper objects for UI, data access, security, audit trail, XML messages and error handling,
' along with a delimiter, an empty error message element, two false flags, and the view and add
' page names.
Imports System.Web
Imports System.Web.UI
Imports System.Web.UI.WebControls
Imports System.Web.UI.HtmlControls
Imports System.Drawing
Imports System.Xml
Imports System.Web.Services


Partial Class UL_EmpMst_Add
    Inherits System.Web.UI.Page

    Public Sub New()
    End Sub

#Region " Web Form Designer Generated Code "

    <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()

    End Sub

#End Region

    Private objUIFunctions As New clsUIFunctions
    ''' <summary>
    ''' Field initializers run in declaration order, so objUIFunctions must stay declared above this
    ''' line, or the call would run on Nothing.
    ''' </summary>
    Private StrSeperator As String = objUIFunctions.FnGetDelimiter("GetIt")
    Private dsXML As New DataSet
    Private StrErrMsg As String = "<ERRMSG></ERRMSG>"
    Private blnAllowOverride As Boolean = False
    Private objAudTrl As New WELNONOFRW.FRW.TTAuditTrail.DAL_AuditTrial
    Private objSecurity As New SAM.ClsSecurity()
    Private ObjWELNONO As New DAL_WELNONO.clsWELNONO
    Private objXmlMsg As New WELNONOFRW.FRW.TTXMLMessage.clsXMLMessage
    Private ObjOmMgr As New OM_MainPage
    Private objOMan As New OM_CustInfo.OM_EmpMaster
    Private objErr As New WELNONOFRW.FRW.TTErrorHandler.ErrorHandler
    Private objTdll As New WELNONOFRW.FRW.TTDeveloper.StrManip
    Private blnHasChildPage As Boolean = False
    Private StrOpenPageName As String = "UL_EmpMst_View.aspx"
    Private StrAddPageName As String = "UL_EmpMst_Add.aspx"
End Class
