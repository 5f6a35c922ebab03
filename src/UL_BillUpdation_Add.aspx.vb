' Declares the state of an ASP.NET page as fields: helper objects created with each page instance,
' a delimiter fetched when the page is constructed, error-message XML and flags, and two page file
' names.
Imports System.Data

Imports WELNONOFRW.FRW.TTXMLMessage
Imports WELNONO.SAM
Imports WELNONOFRW.FRW.TTurlstring
Imports TTtext.FRW
Imports WELNONOFRW.FRW.TTErrorHandler
Imports WELNONOFRW.FRW.TTDeveloper

Imports WELNONO.OM_CustInfo
Imports WELNONO.DAL_WELNONO
Imports WELNONOFRW.FRW.TTAuditTrail
#Region "Class: UL_BillUpdation_Add"
Partial Class UL_BillUpdation_Add
    Inherits System.Web.UI.Page
    Private designerPlaceholderDeclaration As System.Object
    Dim objUIFunctions As New clsUIFunctions
    ''' <summary>
    ''' Field initializers run in declaration order, so objUIFunctions on the line above must stay
    ''' declared before this call.
    ''' </summary>
    Dim StrSeperator As String = objUIFunctions.FnGetDelimiter("GetIt")
    Dim strlang As String
    Dim dsXML As New DataSet
    ''' <summary>
    ''' Starts as an empty ERRMSG element rather than Nothing.
    ''' </summary>
    Dim StrErrMsg As String = "<ERRMSG></ERRMSG>"
    Dim blnAllowOverride As Boolean = False
    Dim StrRtnErrMsg As String
    Dim StrXmlCaption As String
    Dim StrDetXmlSchema As String
    Dim dsFlds As DataSet
    Dim objAudTrl As New DAL_AuditTrial
    Dim objSecurity As New ClsSecurity
    Dim ObjWELNONO As New clsWELNONO
    Dim objXmlMsg As New clsXMLMessage
    Dim ObjOmMgr As New OM_MainPage
    Dim ColnEntVar() As Collection
    Dim StrScrType As String
    Dim objOMan As New OM_Billupdation
    Dim IsChildPage As Boolean
    Dim ActionTag As String
    Dim objErr As New ErrorHandler
    Dim objTdll As New StrManip
    Dim blnHasChildPage As Boolean = False

    ''' <summary>
    ''' These two .aspx page names are plain strings, so renaming either page file means updating
    ''' them here too.
    ''' </summary>
    Dim StrOpenPageName As String = "UL_BillUpdation_View.aspx"
    Dim StrAddPageName As String = "UL_BillUpdation_Add.aspx"
End Class
#End Region
