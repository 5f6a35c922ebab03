' Declares this page class's server controls and instance fields without any methods, and its
' field initializers run each time ASP.NET builds the page object, which happens once per request.
Imports Microsoft.VisualBasic
Imports System
Imports System.Xml
Imports System.Web
Imports System.Web.UI
Imports System.Web.UI.WebControls
Imports System.Data
Imports System.String
Imports System.Web.UI.HtmlControls

Partial Public Class UL_Asset_Add
    Inherits System.Web.UI.Page

    ''' <summary>
    ''' ASP.NET assigns each protected WithEvents field the markup control whose ID matches the
    ''' field name, so renaming a field without changing the markup leaves it Nothing.
    ''' </summary>
    Protected WithEvents TXTHardDiskCapacity As Global.TTtext.FRW.TTtext
    Protected WithEvents TXTRamCapacity As Global.TTtext.FRW.TTtext
    Protected WithEvents TXTSpeed As Global.TTtext.FRW.TTtext
    Protected WithEvents LTTDInvoiceDate_TEXT As Global.System.Web.UI.WebControls.Label
    Protected WithEvents LTXTNewAccountID As Global.System.Web.UI.WebControls.Label
    Protected WithEvents TXTNewAccountID As Global.TTtext.FRW.TTtext
    Protected WithEvents Textbox1 As Global.System.Web.UI.WebControls.TextBox
    Protected WithEvents Button1 As Global.System.Web.UI.HtmlControls.HtmlInputButton
    Protected WithEvents LTXTTBrID As Global.System.Web.UI.WebControls.Label
    Protected WithEvents TXTTBrID As Global.TTtext.FRW.TTtext
    Protected WithEvents LTXTBrID As Global.System.Web.UI.WebControls.Label
    Protected WithEvents TXTBrID As Global.TTtext.FRW.TTtext
    Protected WithEvents Button2 As Global.System.Web.UI.HtmlControls.HtmlInputButton
    Protected WithEvents DTXTBrID As Global.System.Web.UI.WebControls.TextBox
    Protected WithEvents VTXTBrID As Global.System.Web.UI.WebControls.Label
    Protected WithEvents DTXTTBrID As Global.System.Web.UI.WebControls.TextBox
    Protected WithEvents VTXTTBrID As Global.System.Web.UI.WebControls.Label

    ' Required by the Web Form Designer.
    Private designerPlaceholderDeclaration As System.Object

#Region " Page level Declarations "

    Dim ActionTag As String
    '****************************
    Dim objErr As New WELNONOFRW.FRW.TTErrorHandler.ErrorHandler
    Dim objTdll As New WELNONOFRW.FRW.TTDeveloper.StrManip
#Region " User defined functions "
    Private objUIFunctions As New clsUIFunctions
    ''' <summary>
    ''' Field initializers run in declaration order, so objUIFunctions must stay above this line; if
    ''' it were declared later it would still be Nothing here and the call would throw.
    ''' </summary>
    Dim StrSeperator As String = objUIFunctions.FnGetDelimiter("GetIt")
#End Region
    Dim strlang As String
    Dim dsXML As New DataSet
    ''' <summary>
    ''' Starts as an empty ERRMSG element rather than an empty string.
    ''' </summary>
    Dim StrErrMsg As String = "<ERRMSG></ERRMSG>"
    Dim blnAllowOverride As Boolean = False
    Dim StrRtnErrMsg As String
    Dim StrXmlCaption As String

    Dim StrDetXmlSchema As String
    Dim dsFlds As DataSet
#End Region
    ''' <summary>
    ''' Each of these New initializers builds a fresh object for every page instance, so no state
    ''' carries over between requests.
    ''' </summary>
    Dim objAudTrl As New WELNONOFRW.FRW.TTAuditTrail.DAL_AuditTrial
    Dim objSecurity As New SAM.ClsSecurity
    Dim ObjWELNONO As New DAL_WELNONO.clsWELNONO
    Dim objXmlMsg As New WELNONOFRW.FRW.TTXMLMessage.clsXMLMessage
    Dim ObjOmMgr As New OM_MainPage
    ''' <summary>
    ''' Declared without a size, so the array is Nothing until code assigns it.
    ''' </summary>
    Dim ColnEntVar() As Collection
    Dim StrScrType As String
    Dim objOMan As New OM_CustInfo.OM_Asset
    Private IsChildPage As Boolean
    Dim objEncoder As New WELNONOFRW.FRW.TTDeveloper.Encoder
    Dim blnHasChildPage As Boolean = False
    ''' <summary>
    ''' Page file names are kept as fields.
    ''' </summary>
    Dim StrOpenPageName As String = "UL_Asset_View.aspx"
    Dim StrAddPageName As String = "UL_Asset_Add.aspx"
End Class
