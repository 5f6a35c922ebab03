Imports System.Web
Imports System.IO
Imports System.Web.UI
Imports System.Web.UI.WebControls
Imports System.Web.UI.HtmlControls
Imports System.Web.Configuration.WebConfigurationManager
Imports System.IO.Path
Imports System.Data.SqlClient
Imports WELNONOFRW
Imports WELNONOFRW.FRW.TTErrorHandler


Partial Public Class UL_AdvacateCreation_Add
    Inherits System.Web.UI.Page

    ''' <summary>
    ''' These fields are Protected so the page class built from the markup can bind its server
    ''' controls to them. Each name must match a control ID in the markup exactly; a field whose
    ''' name matches no ID stays Nothing and fails on first use.
    ''' </summary>
    Protected WithEvents btnChildMnu As Global.System.Web.UI.HtmlControls.HtmlInputButton
    Protected WithEvents BtnParent As Global.System.Web.UI.HtmlControls.HtmlInputButton
    Protected WithEvents BtnClose As Global.System.Web.UI.HtmlControls.HtmlInputButton
    Protected WithEvents BtnHome As Global.System.Web.UI.HtmlControls.HtmlInputButton
    Protected WithEvents BtnLogout As Global.System.Web.UI.HtmlControls.HtmlInputButton
    Protected WithEvents BtnExit As Global.System.Web.UI.HtmlControls.HtmlInputButton
    Protected WithEvents BtnHelp As Global.System.Web.UI.HtmlControls.HtmlInputButton
    Protected WithEvents btnGetIt As Global.System.Web.UI.HtmlControls.HtmlInputButton
    Protected WithEvents Xml1 As Global.System.Web.UI.WebControls.Xml
    Protected WithEvents Xml2 As Global.System.Web.UI.WebControls.Xml
    Protected WithEvents msgvalue As Global.System.Web.UI.WebControls.Label
    Protected WithEvents btnGHUHidden As Global.System.Web.UI.HtmlControls.HtmlInputButton
    Protected WithEvents HDNCommon As Global.System.Web.UI.HtmlControls.HtmlInputHidden
    Protected WithEvents TXTAddress3 As Global.TTtext.FRW.TTtext
    Protected WithEvents LTXTFY1 As Global.System.Web.UI.WebControls.Label
    Protected WithEvents TXTFY1 As Global.TTtext.FRW.TTtext
    Protected WithEvents LTXTFY2 As Global.System.Web.UI.WebControls.Label
    Protected WithEvents TXTFY2 As Global.TTtext.FRW.TTtext
    Protected WithEvents LTXTFY3 As Global.System.Web.UI.WebControls.Label
    Protected WithEvents TXTFY3 As Global.TTtext.FRW.TTtext
    Protected WithEvents LTXTFY4 As Global.System.Web.UI.WebControls.Label
    Protected WithEvents TXTFY4 As Global.TTtext.FRW.TTtext
    Protected WithEvents LTXTFY5 As Global.System.Web.UI.WebControls.Label
    Protected WithEvents TXTFY5 As Global.TTtext.FRW.TTtext
    Protected WithEvents LTXTFY6 As Global.System.Web.UI.WebControls.Label
    Protected WithEvents TXTFY6 As Global.TTtext.FRW.TTtext
    Protected WithEvents GRDDSADet As Global.Grid
    Protected WithEvents LTXTConstCode As Global.System.Web.UI.WebControls.Label
    Protected WithEvents TXTConstCode As Global.TTtext.FRW.TTtext
    Protected WithEvents LTXTProof As Global.System.Web.UI.WebControls.Label
    Protected WithEvents TXTProof As Global.TTtext.FRW.TTtext
    Protected WithEvents LTXTFatherName As Global.System.Web.UI.WebControls.Label
    Protected WithEvents LTXTCity As Global.System.Web.UI.WebControls.Label
    Protected WithEvents LTXTState As Global.System.Web.UI.WebControls.Label
    Protected WithEvents LTXTPincode As Global.System.Web.UI.WebControls.Label
    Protected WithEvents LTXTResidential As Global.System.Web.UI.WebControls.Label
    Protected WithEvents LTXTMobile As Global.System.Web.UI.WebControls.Label
    Protected WithEvents LTXTFax As Global.System.Web.UI.WebControls.Label
    Protected WithEvents LTXTEmail As Global.System.Web.UI.WebControls.Label
    Protected WithEvents LTXTBank As Global.System.Web.UI.WebControls.Label
    Protected WithEvents LTXTBranch As Global.System.Web.UI.WebControls.Label
    Protected WithEvents LTXTAcctno As Global.System.Web.UI.WebControls.Label
    Protected WithEvents TXTFatherName As Global.TTtext.FRW.TTtext
    Protected WithEvents TXTCity As Global.TTtext.FRW.TTtext
    Protected WithEvents TXTState As Global.TTtext.FRW.TTtext
    Protected WithEvents TXTPincode As Global.TTtext.FRW.TTtext
    Protected WithEvents TXTMobile As Global.TTtext.FRW.TTtext
    Protected WithEvents TXTFax As Global.TTtext.FRW.TTtext
    ''' <summary>
    ''' This is a standard TextBox, unlike the other entry fields, which are TTtext. Code written
    ''' for TTtext members does not apply to it without a separate branch.
    ''' </summary>
    Protected WithEvents TXTEmail As Global.System.Web.UI.WebControls.TextBox
    Protected WithEvents TXTBank As Global.TTtext.FRW.TTtext
    Protected WithEvents TXTBranch As Global.TTtext.FRW.TTtext
    Protected WithEvents TXTAcctno As Global.TTtext.FRW.TTtext
    Protected WithEvents VTXTConstCode As Global.System.Web.UI.WebControls.Label
    Protected WithEvents CBOResidential As Global.System.Web.UI.WebControls.DropDownList

#Region " Web Form Designer Generated Code "

    'This call is required by the Web Form Designer.
    <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()

    End Sub


    'NOTE: The following placeholder declaration is required by the Web Form Designer.
    'Do not delete or move it.
    Private designerPlaceholderDeclaration As System.Object

#End Region

#Region "Global Variable Declaration "
    Private objUIFunctions As New clsUIFunctions()
    ''' <summary>
    ''' Field initializers run in declaration order, so objUIFunctions must stay declared above this
    ''' line. If this line moved above it, objUIFunctions would still be Nothing here and building
    ''' the page would throw a NullReferenceException.
    ''' </summary>
    Private StrSeperator As String = objUIFunctions.FnGetDelimiter("GetIt")   'Constants declared for  Delimitter 
    ''' <summary>
    ''' This is Nothing until assigned, so any lookup keyed on the language must run after it is
    ''' set.
    ''' </summary>
    Private strlang As String                                                 'Constant assigned to store the language name eg: ENG for English.
    ''' <summary>
    ''' This is created here as an empty DataSet with no tables. Code reading a table from it must
    ''' first check that the table has been loaded.
    ''' </summary>
    Private dsXML As New DataSet()                                            'To Save The XML file Data from the Control Xml file
    ''' <summary>
    ''' This starts as an empty ERRMSG root element rather than an empty string, so it is
    ''' well-formed XML that holds no messages until some are added.
    ''' </summary>
    Private StrErrMsg As String = "<ERRMSG></ERRMSG>"                         'To Save The XML file Data from the Error Xml file

    ''' <summary>
    ''' This defaults to False, so override stays off unless it is set later in the request.
    ''' </summary>
    Private blnAllowOverride As Boolean = False                               'For checking whether the override is checked or not from the request querystring
    Private StrRtnErrMsg As String                                            'USed in the SHowError section to find the Exist Error Message
    Private StrXmlCaption As String                                           'Used to store the Caption of the Control
    Private StrDetXmlSchema As String                                         'Get the schma from the Control XMl
    ''' <summary>
    ''' This is not created here, so it is Nothing until assigned. Unlike dsXML it cannot be used
    ''' straight away.
    ''' </summary>
    Private dsFlds As DataSet                                                 'used for checking whether the field is of which type
    Private objAudTrl As New FRW.TTAuditTrail.DAL_AuditTrial                  'To save the data for Audit Trail
    Private objSecurity As New SAM.ClsSecurity                                'To check the Security for the page
    Private ObjWELNONO As New DAL_WELNONO.clsWELNONO              'For using the Functions in service to get the Structure and Data from the database
    Private objXmlMsg As New FRW.TTXMLMessage.clsXMLMessage                   'For getting the value in the XML file which is in $$$ $$$. TO get the Element from Xml file
    Private ObjOmMgr As New OM_MainPage                                       'OM Manager used to save the field value.
    ''' <summary>
    ''' This is declared without a size, so the array is Nothing until it is assigned or given a
    ''' size with ReDim. Indexing it before that throws.
    ''' </summary>
    Private ColnEntVar() As Collection                                        'Collectio used in EnableDisableToolstrip Function
    Private StrScrType As String                                              'Used to store the Screen Type for assigning edit,Auth,view,enq
    Private objOMan As New OM_Loans.OM_UL_ValuerCreation_Add
#End Region

#Region "Enable Or sets properties of Page Controls"
    ''' <summary>
    ''' This defaults to False until it is set.
    ''' </summary>
    Private IsChildPage As Boolean                                ' declared to check the Screen Type
    ''' <summary>
    ''' This is Nothing until assigned, so comparisons against it must allow for an unset value.
    ''' </summary>
    Private ActionTag As String                                   'Defined to Check for the Grid to save the data unconditionally

    ''' <summary>
    ''' Dim at class level declares a Private field, the same as the Private declarations around it.
    ''' </summary>
    Dim objErr As New ErrorHandler
    Private objTdll As New FRW.TTDeveloper.StrManip
    ''' <summary>
    ''' This defaults to False, so the page is treated as having no child pages unless it is set.
    ''' </summary>
    Private blnHasChildPage As Boolean = False            'flag to check whether Page has Child Pages.
    Private StrOpenPageName As String = "UL_AdvacateCreation_Add.aspx"           ' Used for ACCRUNC/ADEPOREV Add Screen.
    ''' <summary>
    ''' This matches this page's own file name, so renaming the .aspx file means changing this value
    ''' as well.
    ''' </summary>
    Private StrAddPageName As String = "UL_AdvacateCreation_Add.aspx"            ' Used for ACCRUNC/ADEPOREV Add Screen.
#End Region

    ''' <summary>
    ''' The field initializers run as part of this constructor. Web Forms builds a new page instance
    ''' for every request, so every New object declared here is created again per request and
    ''' nothing here is shared between requests or users.
    ''' </summary>
    Public Sub New()
    End Sub

End Class
