' Partial code-behind for an ASP.NET page that holds the page's shared state. The fields are
' created with each page instance: UI, security, audit, XML-message and error-handling helpers, an
' error-message buffer, override and child-page flags, and the names of a companion view page and
' this add page. The constructor adds nothing beyond that field setup.
Imports DAL_CustInfo
Imports WELNONOFRW.FRW.CDBNull
Imports WELNONOFRW.FRW.TTAuditTrail
Imports WELNONOFRW.FRW.TTXMLMessage
Imports System.Data
Imports TTDateWeb
Imports TTtext.FRW
Imports System.Web
Imports System.Data.SqlTypes
Imports System.Web.UI
Imports System.Web.UI.WebControls
Imports System.Web.UI.HtmlControls
Imports WELNONOFRW.FRW
Imports System.Xml.XPath

Partial Public Class UL_SuplBillUpdation_Add
    Inherits System.Web.UI.Page

    Private designerPlaceholderDeclaration As System.Object

    Dim objUIFunctions As New clsUIFunctions
    ''' <summary>
    ''' VB runs field initialisers in declaration order, so objUIFunctions must stay declared above
    ''' this line. Otherwise it is still Nothing here, and constructing the page throws.
    ''' </summary>
    Private StrSeperator As String = objUIFunctions.FnGetDelimiter("GetIt")
    Dim strlang As String

    Dim dsXML As New DataSet
    Dim StrErrMsg As String = "<ERRMSG></ERRMSG>"
    Dim blnAllowOverride As Boolean = False
    Dim StrRtnErrMsg As String
    Dim StrXmlCaption As String
    Dim StrDetXmlSchema As String
    Dim dsFlds As DataSet
    Dim objAudTrl As New WELNONOFRW.FRW.TTAuditTrail.DAL_AuditTrial
    Dim objSecurity As New WELNONO.SAM.ClsSecurity 'Creating Instance for Security Class    
    Dim ObjWELNONO As New WELNONO.DAL_WELNONO.clsWELNONO
    Dim objXmlMsg As New WELNONOFRW.FRW.TTXMLMessage.clsXMLMessage
    Dim ObjOmMgr As New OM_MainPage
    Dim ColnEntVar() As Collection
    Dim StrScrType As String
    Dim objOMan As New WELNONO.OM_CustInfo.OM_SuplBillupdation
    Dim IsChildPage As Boolean
    Dim ActionTag As String
    Dim objErr As New WELNONOFRW.FRW.TTErrorHandler.ErrorHandler
    Dim objTdll As New WELNONOFRW.FRW.TTDeveloper.StrManip
    Dim blnHasChildPage As Boolean = False

    'Row Highlighting
    Dim StrOpenPageName As String = "UL_BillUpdation_View.aspx"
    ''' <summary>
    ''' This names this page's own file, matching the class name.
    ''' </summary>
    Dim StrAddPageName As String = "UL_SuplBillUpdation_Add.aspx"

    ''' <summary>
    ''' ASP.NET needs this public parameterless constructor to create the page. All field
    ''' initialisers run before its empty body.
    ''' </summary>
    Public Sub New()
    End Sub

End Class
