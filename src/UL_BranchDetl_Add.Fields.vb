' Holds the fields of the UL_BranchDetl_Add page: helper objects, a delimiter, an empty
' error-message element and page-name strings, all set up when each page instance is constructed.
Imports System.Web.Services
Imports System.Web.Services.Protocols
Imports System.Xml
Imports WELNONOFRW
Imports WELNONOFRW.FRW
Imports WELNONO.UTIL
Imports System.Web.UI
Imports System.Web

Partial Public Class UL_BranchDetl_Add
    Inherits System.Web.UI.Page

    Dim objErr As New FRW.TTErrorHandler.ErrorHandler
    Dim objTdll As New FRW.TTDeveloper.StrManip
    Dim objUIFunctions As New clsUIFunctions
    ''' <summary>
    ''' Field initializers run in declaration order, so objUIFunctions already exists here; moving
    ''' this line above it would call FnGetDelimiter on Nothing.
    ''' </summary>
    Dim StrSeperator As String = objUIFunctions.FnGetDelimiter("GetIt")
    Dim dsXML As New DataSet
    Dim dtCLIENT As DataTable
    Dim StrErrMsg As String = "<ERRMSG></ERRMSG>"
    Dim blnAllowOverride As Boolean = False
    Dim objAudTrl As New FRW.TTAuditTrail.DAL_AuditTrial
    Dim objSecurity As New SAM.ClsSecurity

    Dim ObjWELNONO As New WELNONO.DAL_WELNONO.clsWELNONO
    Dim objXmlMsg As New FRW.TTXMLMessage.clsXMLMessage
    Dim ObjOmMgr As New OM_MainPage

    Dim objOMan As New OM_CustInfo.OM_BranchDetl
    Dim objEncoder As New FRW.TTDeveloper.Encoder()

    Dim blnHasChildPage As Boolean = False
    Dim StrOpenPageName As String = "UL_Purchase_View.aspx"
    Dim StrAddPageName As String = "UL_BranchDetl_Add.aspx"

    ''' <summary>
    ''' The field initializers above run right after MyBase.New, so each page instance gets its own
    ''' helper objects.
    ''' </summary>
    Public Sub New()
        MyBase.New()
    End Sub

    <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
    End Sub

End Class
