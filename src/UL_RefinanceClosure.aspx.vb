' Declares an ASP.NET page class for refinance closure that holds helper objects, datasets and
' string settings as instance fields. Because the page is created anew per request, each
' initializer below runs once per request.
#Region "Imports"
Imports System.Web.UI
Imports System.Web.UI.HtmlControls
Imports System.Web.UI.WebControls
Imports System.Web.Services
Imports WELNONOFRW.FRW
Imports WELNONOFRW.FRW.TTErrorHandler
Imports WELNONOFRW.FRW.TTDeveloper
Imports WELNONOFRW.FRW.TTXMLMessage
Imports WELNONOFRW.FRW.TTAuditTrail
Imports WELNONO.SAM
Imports WELNONO.DAL_WELNONO
Imports WELNONO.DAL_CustInfo
Imports WELNONO.OM_CustInfo
Imports System.Collections.ObjectModel
#End Region

Partial Public Class UL_RefinanceClosure
    Inherits System.Web.UI.Page

#Region " Declarations "
    Dim strXMLHeader1 As String
    Dim ActionTag As String
    Dim objErr As New ErrorHandler
    Dim objTdll As New StrManip
    Dim objUIFunctions As New clsUIFunctions
    ''' <summary>
    ''' Field initializers run in declaration order, so objUIFunctions above must be declared first
    ''' or this call would hit Nothing.
    ''' </summary>
    Dim StrSeperator As String = objUIFunctions.FnGetDelimiter("GetIt")
    Dim strlang As String
    Dim dsXML As New DataSet()
    Dim StrErrMsg As String = "<ERRMSG></ERRMSG>"
    Dim blnAllowOverride As Boolean = False
    Dim objAudTrl As New DAL_AuditTrial
    Dim objSecurity As New ClsSecurity
    Dim ObjWELNONO As New clsWELNONO
    Dim objXmlMsg As New clsXMLMessage
    Dim StrRtnErrMsg As String
    Dim StrXmlCaption As String
    Dim StrDetXmlSchema As String
    ''' <summary>
    ''' Unlike dsXML, this and dsclaim start as Nothing until assigned.
    ''' </summary>
    Dim dsFlds As DataSet
    Dim ObjOmMgr As New OM_MainPage
    ''' <summary>
    ''' Declared without bounds, so the array is Nothing until sized.
    ''' </summary>
    Dim ColnEntVar() As Microsoft.VisualBasic.Collection
    Dim objOMan As New OM_RefinanceClosure
    Dim IsChildPage As Boolean
    Dim blnHasChildPage As Boolean = False
    Dim StrOpenPageName As String = "UL_RefinanceClosure.aspx"
    Dim StrAddPageName As String = "UL_RefinanceClosure.aspx"
    Dim dsclaim As DataSet
    Dim objdal As New DAL_CustInfo.DAL_RefinanceClosure


#End Region

    ''' <summary>
    ''' In Visual Basic the field initializers above run right after MyBase.New returns.
    ''' </summary>
    Public Sub New()
        MyBase.New()
    End Sub

    <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
    End Sub

    Private designerPlaceholderDeclaration As System.Object

End Class
