' Holds the customer master view page's per-instance state: helper and data-access objects, a
' delimiter, an error-message string, two flags and the view and add page names, all set when the
' page object is built.
Partial Public Class UL_CustomerMaster_View
    Inherits System.Web.UI.Page

    Dim objTdll As New WELNONOFRW.FRW.TTDeveloper.StrManip
    Dim objOMan As New OM_CustInfo.OM_CustomerMaster()
    Dim objUIFunctions As New clsUIFunctions
    ''' <summary>
    ''' VB runs field initializers in declaration order, so objUIFunctions must stay declared above
    ''' this line or the call would hit Nothing.
    ''' </summary>
    Dim StrSeperator As String = objUIFunctions.FnGetDelimiter("GetIt")
    Dim dsXML As New DataSet
    ''' <summary>
    ''' Starts as an empty ERRMSG element.
    ''' </summary>
    Dim StrErrMsg As String = "<ERRMSG></ERRMSG>"
    Dim blnAllowOverride As Boolean = False
    Dim objAudTrl As New WELNONOFRW.FRW.TTAuditTrail.DAL_AuditTrial()
    Dim objSecurity As New SAM.ClsSecurity
    Dim ObjWELNONO As New DAL_WELNONO.clsWELNONO
    Dim objXmlMsg As New WELNONOFRW.FRW.TTXMLMessage.clsXMLMessage
    Dim ObjOmMgr As New OM_MainPage
    Dim objErr As New WELNONOFRW.FRW.TTErrorHandler.ErrorHandler()
    Dim objEncoder As New WELNONOFRW.FRW.TTDeveloper.Encoder()
    Dim blnHasChildPage As Boolean = True
    Dim StrOpenPageName As String = "UL_CustomerMaster_View.aspx"
    Dim StrAddPageName As String = "UL_CustomerMaster_Add.aspx"

    ''' <summary>
    ''' The field initializers above still run when this empty constructor is called.
    ''' </summary>
    Public Sub New()
    End Sub

    'This call is required by the Web Form Designer.
    <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
    End Sub

End Class
