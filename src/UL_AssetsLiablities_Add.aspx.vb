' Declares the state of an ASP.NET page class: the HTML and web controls it works with, plus
' module-level helper objects and settings. Every helper object comes from a field initializer, so
' all of them are built in declaration order when the constructor runs, before any page event. Two
' page name strings hold the view page and this add page.
Imports System.Xml
Imports WELNONOFRW.FRW.TTErrorHandler


Partial Public Class UL_AssetsLiablities_Add
    Inherits System.Web.UI.Page

#Region " Web Form Designer Generated Code "

    <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()

    End Sub

    ''' <summary>
    ''' ASP.NET fills each WithEvents field with the control in the page markup whose ID matches the
    ''' field name, so renaming a field or a markup ID breaks that link.
    ''' </summary>
    Protected WithEvents btnChildMnu As System.Web.UI.HtmlControls.HtmlInputButton
    Protected WithEvents BtnParent As System.Web.UI.HtmlControls.HtmlInputButton
    Protected WithEvents BtnClose As System.Web.UI.HtmlControls.HtmlInputButton
    Protected WithEvents BtnHome As System.Web.UI.HtmlControls.HtmlInputButton
    Protected WithEvents BtnLogout As System.Web.UI.HtmlControls.HtmlInputButton
    Protected WithEvents BtnExit As System.Web.UI.HtmlControls.HtmlInputButton
    Protected WithEvents BtnHelp As System.Web.UI.HtmlControls.HtmlInputButton
    Protected WithEvents btnGetIt As System.Web.UI.HtmlControls.HtmlInputButton
    Protected WithEvents Xml1 As System.Web.UI.WebControls.Xml
    Protected WithEvents Xml2 As System.Web.UI.WebControls.Xml
    Protected WithEvents msgvalue As System.Web.UI.WebControls.Label
    Protected WithEvents btnGHUHidden As System.Web.UI.HtmlControls.HtmlInputButton
    Protected WithEvents HDNCommon As System.Web.UI.HtmlControls.HtmlInputHidden
    Protected WithEvents HdnPageQryStrVal As System.Web.UI.HtmlControls.HtmlInputHidden
    Protected WithEvents HdnScrType As System.Web.UI.HtmlControls.HtmlInputHidden
    Protected WithEvents HdnErrMsgvalue As System.Web.UI.HtmlControls.HtmlInputHidden
    Protected WithEvents btnHdnErrMsg As System.Web.UI.HtmlControls.HtmlInputButton
    Protected WithEvents txtGetIt As System.Web.UI.HtmlControls.HtmlInputText
    Protected WithEvents btnToolHidden As System.Web.UI.HtmlControls.HtmlInputButton
    Protected WithEvents ToolTxt As System.Web.UI.HtmlControls.HtmlInputHidden
    Protected WithEvents TTDvaluedDt As TTDateWeb.TTControl.TTDateWeb
    Protected WithEvents LTXTPGCaption As System.Web.UI.WebControls.Label
    Protected WithEvents btnHidden As System.Web.UI.HtmlControls.HtmlInputButton
    Protected WithEvents divDet As System.Web.UI.HtmlControls.HtmlGenericControl
    Protected WithEvents divKeyF As System.Web.UI.HtmlControls.HtmlGenericControl

    Private designerPlaceholderDeclaration As System.Object

#End Region

#Region "DECLARATIONS (5.x)"
    Private objUIFunctions As New clsUIFunctions 'document js utility functions'
    ''' <summary>
    ''' This reads the delimiter for the GetIt key from objUIFunctions. Field initializers run top
    ''' to bottom, so objUIFunctions must stay declared above this line; below it, the object would
    ''' still be Nothing here.
    ''' </summary>
    Private StrSeperator As String = objUIFunctions.FnGetDelimiter("GetIt")
    Private strlang As String
    Private dsXML As New DataSet
    ''' <summary>
    ''' This starts as an empty ERRMSG XML element, so the error message is held as an XML fragment,
    ''' not plain text.
    ''' </summary>
    Private StrErrMsg As String = "<ERRMSG></ERRMSG>"
    Private blnAllowOverride As Boolean = False
    Private StrRtnErrMsg As String
    Dim StrXmlCaption As String
    Dim StrDetXmlSchema As String
    Private dsFlds As DataSet 'for Fields collection(Xml as dataset)
    Private objAudTrl As New WELNONOFRW.FRW.TTAuditTrail.DAL_AuditTrial 'Module Level Object for Audit trial class
    Private objSecurity As New WELNONO.SAM.ClsSecurity
    Private ObjWELNONO As New WELNONO.DAL_WELNONO.clsWELNONO
    Private objXmlMsg As New WELNONOFRW.FRW.TTXMLMessage.clsXMLMessage 'Module level object for Xml Message manipulation
    Dim ObjOmMgr As New OM_MainPage
    ''' <summary>
    ''' No array size is given, so this stays Nothing until something assigns it.
    ''' </summary>
    Private ColnEntVar() As Collection
    Private objOMan As New WELNONO.OM_CustInfo.OM_AssetsLiab
    Private IsChildPage As Boolean
    Dim ActionTag As String
    Dim objErr As New ErrorHandler
    Dim objTdll As New WELNONOFRW.FRW.TTDeveloper.StrManip
    Dim objEncoder As New WELNONOFRW.FRW.TTDeveloper.Encoder
    Dim blnHasChildPage As Boolean = False
    Dim StrOpenPageName As String = "UL_AssetsLiablities_View.aspx"
    Dim StrAddPageName As String = "UL_AssetsLiablities_Add.aspx"
#End Region

    ''' <summary>
    ''' The constructor body is empty, but Visual Basic still runs every field initializer above
    ''' when it is called, so each new page instance creates its own helper objects.
    ''' </summary>
    Public Sub New()
    End Sub

End Class
