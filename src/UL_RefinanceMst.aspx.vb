' Declares the server-side state of a Web Forms page. It creates helper objects for error
' handling, string work, audit logging, security, XML messages and data access, along with flags
' and page names. It also declares the HTML and web controls that the page markup binds to by ID,
' which are all WithEvents fields so event handlers can attach to them.
Imports OM_CustInfo
Imports OM_CustInfo.OM_CustInfo.OM_InvPool
Imports DAL_CustInfo.DAL_CustInfo
Imports System.Data
Imports System.Runtime.InteropServices.Marshal
Imports System.Web.UI
Imports System.Web.UI.WebControls
Imports WELNONO.DAL_WELNONO
Imports WELNONOFRW.FRW
Imports System.Xml
Imports System.Xml.Serialization
Imports System.Web.UI.HtmlControls
Imports System.Web
Imports WELNONO.SAM
Imports System.ComponentModel.TypeConverter


Partial Public Class UL_RefinanceMst
    Inherits System.Web.UI.Page

#Region " Web Form Designer Generated Code "

    'This call is required by the Web Form Designer.
    <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()

    End Sub

    'NOTE: The following placeholder declaration is required by the Web Form Designer.
    'Do not delete or move it.
    Private designerPlaceholderDeclaration As System.Object

#End Region

    Dim ActionTag As String
    ''' <summary>
    ''' ASP.NET builds a new page instance for each request, so these helper objects and the values
    ''' below start fresh every time. Nothing stored in them carries over to a postback.
    ''' </summary>
    Dim objErr As New WELNONOFRW.FRW.TTErrorHandler.ErrorHandler
    Dim objTdll As New WELNONOFRW.FRW.TTDeveloper.StrManip
    Dim objUIFunctions As New clsUIFunctions 'CREATING OBJECT FOR CLASS clsUIFunctions
    ''' <summary>
    ''' Instance field initializers run in declaration order, so objUIFunctions already exists when
    ''' this delimiter is fetched. Moving this line above the objUIFunctions declaration would call
    ''' through Nothing and fail when the page is constructed.
    ''' </summary>
    Dim StrSeperator As String = objUIFunctions.FnGetDelimiter("GetIt")
    Dim strlang As String
    Dim dsXML As New DataSet
    Dim StrErrMsg As String = "<ERRMSG></ERRMSG>" 'for error message checking
    Dim blnAllowOverride As Boolean = False 'for error checking purpose
    Dim StrXmlCaption As String ''for error block in initializetemp info() : Wav-2353
    Dim StrDetXmlSchema As String '[ Detail page tag ] : Wav-2353
    'logging info
    Dim dsFlds As DataSet
    Dim objAudTrl As New WELNONOFRW.FRW.TTAuditTrail.DAL_AuditTrial
    Dim objSecurity As New WELNONO.SAM.ClsSecurity
    Dim ObjWELNONO As New DAL_WELNONO.clsWELNONO
    Dim objXmlMsg As New WELNONOFRW.FRW.TTXMLMessage.clsXMLMessage

    Dim ObjOmMgr As New OM_MainPage
    Dim objOMan As New WELNONO.OM_CustInfo.OM_RefinanceMst

    Dim blnHasChildPage As Boolean = False
    ''' <summary>
    ''' Both the open target and the add target are set to this page's own file.
    ''' </summary>
    Dim StrOpenPageName As String = "UL_RefinanceMst.aspx"
    Dim StrAddPageName As String = "UL_RefinanceMst.aspx"

    ''' <summary>
    ''' The WithEvents fields let Handles clauses attach event handlers to these controls. Each
    ''' control's ID in the markup must match its field name for the field to be populated.
    ''' </summary>
    Protected WithEvents btnChildMnu As System.Web.UI.HtmlControls.HtmlInputButton
    Protected WithEvents BtnParent As System.Web.UI.HtmlControls.HtmlInputButton
    Protected WithEvents BtnClose As System.Web.UI.HtmlControls.HtmlInputButton
    Protected WithEvents BtnHome As System.Web.UI.HtmlControls.HtmlInputButton
    Protected WithEvents BtnLogout As System.Web.UI.HtmlControls.HtmlInputButton
    Protected WithEvents BtnExit As System.Web.UI.HtmlControls.HtmlInputButton
    Protected WithEvents BtnHelp As System.Web.UI.HtmlControls.HtmlInputButton
    Protected WithEvents Xml1 As System.Web.UI.WebControls.Xml
    Protected WithEvents Xml2 As System.Web.UI.WebControls.Xml
    Protected WithEvents msgvalue As System.Web.UI.WebControls.Label
    Protected WithEvents btnGHUHidden As System.Web.UI.HtmlControls.HtmlInputButton
    ''' <summary>
    ''' The hidden inputs round-trip their values between the browser and the server on each
    ''' postback.
    ''' </summary>
    Protected WithEvents HDNCommon As System.Web.UI.HtmlControls.HtmlInputHidden
    Protected WithEvents HdnErrMsgvalue As System.Web.UI.HtmlControls.HtmlInputHidden
    Protected WithEvents btnHdnErrMsg As System.Web.UI.HtmlControls.HtmlInputButton
    Protected WithEvents btnToolHidden As System.Web.UI.HtmlControls.HtmlInputButton
    Protected WithEvents PrevToolTxt As System.Web.UI.HtmlControls.HtmlInputHidden
    Protected WithEvents PEligible As System.Web.UI.WebControls.Panel
    Protected WithEvents PAcctDetl As System.Web.UI.WebControls.Panel
    Protected WithEvents PlaceHolder1 As System.Web.UI.WebControls.PlaceHolder
    Protected WithEvents LBTNFetch As System.Web.UI.WebControls.Label
    Protected WithEvents BTNFetch As System.Web.UI.HtmlControls.HtmlInputButton

End Class
