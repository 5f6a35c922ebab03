Imports System
Imports System.Data
Imports System.Math
Imports System.Web.UI
Imports System.Web.UI.WebControls
Imports System.Web.UI.HtmlControls
Imports System.Xml
Imports WELNONOFRW.FRW.TTDeveloper
Imports WELNONOFRW.FRW.TTErrorHandler
Imports WELNONOFRW.FRW.TTAuditTrail
Imports System.Data.OleDb
Imports System.Web.UI.WebControls.WebControl
Imports WELNONOFRW.FRW.TTXMLMessage
Imports System.Web
Imports WELNONO.DAL_WELNONO
Imports System.Web.Services
Imports System.Web.Script.Services
Imports System.Web.Services.Protocols

Imports WELNONO.OM_CustInfo
Imports WELNONO.SAM

Partial Public Class UL_ShareSales_Add
    Inherits System.Web.UI.Page

    Dim ActionTag As String
    'define error handler class 
    Private objErr As New ErrorHandler    'This is the Error Handler which shoud be placed on Page_load of every page 
    Private objTdll As New StrManip   'Base Manipulation function class STARTS
    Dim objUIFunctions As New clsUIFunctions
    ''' <summary>
    ''' Field initializers run in declaration order, so objUIFunctions must stay declared above this
    ''' line or the delimiter lookup meets a null object.
    ''' </summary>
    Dim StrSeperator As String = objUIFunctions.FnGetDelimiter("GetIt")
    Dim strlang As String
    Dim dsXML As New DataSet
    ''' <summary>
    ''' Starts as an empty ERRMSG element, so it is well-formed XML even when no error is recorded.
    ''' </summary>
    Dim StrErrMsg As String = "<ERRMSG></ERRMSG>"
    Dim blnAllowOverride As Boolean = False             'this variable is used to over ride a condition where a sub page is not allowed to open from this page
    '     this is a page level variable. 
    Dim StrXmlCaption As String
    Dim objAudTrl As New DAL_AuditTrial
    Dim objSecurity As New SAM.ClsSecurity()      'Its Used to avoid SERVICE BROKER 
    Dim ObjWELNONO As New DAL_WELNONO.clsWELNONO
    Dim objXmlMsg As clsXMLMessage = New clsXMLMessage
    Private ObjOmMgr As New OM_MainPage

    Dim StrScrType As String
    Dim objOMan As New OM_CUSInstLdgr
    Dim blnHasChildPage As Boolean = False
    Dim StrOpenPageName As String = "UL_ShareSales_View.aspx"
    Dim StrAddPageName As String = "UL_ShareSales_Add.aspx"

    ''' <summary>
    ''' Every field initializer above runs inside this constructor, and ASP.NET builds a new page
    ''' instance per request, so they all run again on each request.
    ''' </summary>
    Public Sub New()
    End Sub
End Class
