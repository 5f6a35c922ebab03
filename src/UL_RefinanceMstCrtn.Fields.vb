' Holds the per-instance state and server-control fields of a partial ASP.NET page class. Visual
' Basic runs instance field initializers in declaration order, as part of building each page
' object, so helper objects are created before any later field initializer that calls them. The
' separator value is fetched this way once for every page instance.
Imports System.Xml
Imports System.Web
Imports OM_CustInfo
Imports DAL_CustInfo
Imports WELNONOFRW
Partial Public Class UL_RefinanceMstCrtn
    Inherits System.Web.UI.Page

#Region "Global_Variables"
    'Page Specific Objects
    Private ActionTag As String
    Dim objErr As New FRW.TTErrorHandler.ErrorHandler()
    Dim objTdll As New FRW.TTDeveloper.StrManip
    ''' <summary>
    ''' Keep this declaration above the separator field, because that field's initializer calls this
    ''' object and would find it Nothing if the order were swapped.
    ''' </summary>
    Dim objUIFunctions As New clsUIFunctions
    'Page Specific Global Variables
    Dim StrSeperator As String = objUIFunctions.FnGetDelimiter("GetIt")
    Dim strlang As String
    Dim dsXML As New System.Data.DataSet
    Dim StrErrMsg As String = "<ERRMSG></ERRMSG>"   'Variable for Holding Procedure Level ErrorMessages
    Dim blnAllowOverride As Boolean = False         'Boolean to Hold if error should be allowed to override 
    Dim StrRtnErrMsg As String                      'Variable for Holding Procedure Level ErrorMessages
    Dim StrXmlCaption As String
    Dim StrDetXmlSchema As String
    ''' <summary>
    ''' Has no New, so it stays Nothing until assigned, unlike dsXML, which gets a fresh DataSet
    ''' with every page instance.
    ''' </summary>
    Dim dsFlds As System.Data.DataSet
    'Auditrail
    Dim objAudTrl As New FRW.TTAuditTrail.DAL_AuditTrial
    Dim objSecurity As New WELNONO.SAM.ClsSecurity()
    Dim ObjWELNONO As New DAL_WELNONO.clsWELNONO
    Dim objXmlMsg As New FRW.TTXMLMessage.clsXMLMessage
    Dim ObjOmMgr As New OM_MainPage
    ''' <summary>
    ''' The array has no size, so it is Nothing until code assigns or ReDims it.
    ''' </summary>
    Dim ColnEntVar() As Microsoft.VisualBasic.Collection
    Dim objOMan As New OM_CustInfo.OM_RefinanceMstCrtn
    ''' <summary>
    ''' Has no initializer, so it starts as False like blnHasChildPage.
    ''' </summary>
    Dim IsChildPage As Boolean
    Dim blnHasChildPage As Boolean = False
    ''' <summary>
    ''' The open and add page names start with the same value.
    ''' </summary>
    Dim StrOpenPageName As String = "UL_RefinanceMst.aspx"
    Dim StrAddPageName As String = "UL_RefinanceMst.aspx"
#End Region

    ''' <summary>
    ''' The constructor body is empty because the field initializers above already run during
    ''' construction, before this body.
    ''' </summary>
    Public Sub New()
    End Sub

#Region " Web Form Designer Generated Code "
    'This call is required by the Web Form Designer.
    <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()

    End Sub

    Private designerPlaceholderDeclaration As System.Object
#End Region

#Region "Wed Method Inialization"
    ''' <summary>
    ''' WithEvents lets Handles clauses bind to these controls, and ASP.NET assigns each protected
    ''' field whose name matches a control ID in the markup.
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

#End Region

    Protected WithEvents btnGHUHidden As System.Web.UI.HtmlControls.HtmlInputButton
    Protected WithEvents HDNCommon As System.Web.UI.HtmlControls.HtmlInputHidden
    Protected WithEvents HdnPageQryStrVal As System.Web.UI.HtmlControls.HtmlInputHidden
    'hidden field for scr type
    Protected WithEvents HdnScrType As System.Web.UI.HtmlControls.HtmlInputHidden
    Protected WithEvents HdnErrMsgvalue As System.Web.UI.HtmlControls.HtmlInputHidden
    Protected WithEvents btnHdnErrMsg As System.Web.UI.HtmlControls.HtmlInputButton

    Protected WithEvents txtGetIt As System.Web.UI.HtmlControls.HtmlInputText
    Protected WithEvents btnToolHidden As System.Web.UI.HtmlControls.HtmlInputButton
    Protected WithEvents ToolTxt As System.Web.UI.HtmlControls.HtmlInputHidden
    Protected WithEvents PrevToolTxt As System.Web.UI.HtmlControls.HtmlInputHidden

    Protected WithEvents PEligible As System.Web.UI.WebControls.Panel
    Protected WithEvents PAcctDetl As System.Web.UI.WebControls.Panel
    Protected WithEvents GRDAPrdDet As WELNONO.Grid
End Class
