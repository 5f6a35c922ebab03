#Region "System Namespaces"
Imports System
Imports System.Xml
Imports System.Xml.Xsl
Imports System.Xml.Serialization
Imports System.Xml.XPath
Imports System.Text
Imports System.Data
Imports System.Web
Imports System.Web.UI
Imports System.Web.UI.WebControls
#End Region


Partial Public Class UL_CustomerMaster_Add
    Inherits System.Web.UI.Page
#Region "Variable Declaration"
    ''' <summary>
    ''' Declares the controls and per-request fields of a customer-master add page: many labels, a
    ''' hidden HTML button and two HTML containers. ASP.NET binds each protected field to the page
    ''' control whose ID matches its name.
    ''' </summary>
    Protected WithEvents VTXTConstituent As System.Web.UI.WebControls.Label
    Protected WithEvents VTXTCusID As System.Web.UI.WebControls.Label
    Protected WithEvents VTXTDepndLName As System.Web.UI.WebControls.Label
    Protected WithEvents VTXTEmpId As System.Web.UI.WebControls.Label
    Protected WithEvents VTXTIdNo As System.Web.UI.WebControls.Label
    Protected WithEvents VTXTIdShrtDescr As System.Web.UI.WebControls.Label
    Protected WithEvents VTXTIntroBrID As System.Web.UI.WebControls.Label
    Protected WithEvents VTXTIntroducerID As System.Web.UI.WebControls.Label
    Protected WithEvents VTXTMemFatHusLName As System.Web.UI.WebControls.Label
    Protected WithEvents VTXTMemLName As System.Web.UI.WebControls.Label
    Protected WithEvents VTXTDisco As System.Web.UI.WebControls.Label
    Protected WithEvents VTXTGSTNo As System.Web.UI.WebControls.Label
    Protected WithEvents VTXTPanNo As System.Web.UI.WebControls.Label
    Protected WithEvents VTXTPrdID As System.Web.UI.WebControls.Label
    ''' <summary>
    ''' As with the other WithEvents fields, event handlers can attach to these labels through
    ''' Handles clauses instead of AddHandler calls.
    ''' </summary>
    Protected WithEvents LTXTPGCaption As System.Web.UI.WebControls.Label
    Protected WithEvents LTXTGN_MemberDetails As System.Web.UI.WebControls.Label
    Protected WithEvents LTXTGN_IntroducerDetails As System.Web.UI.WebControls.Label
    Protected WithEvents LTXTGN_ProofOfIdentity As System.Web.UI.WebControls.Label
    Protected WithEvents LTXTGN_ITParticulars As System.Web.UI.WebControls.Label
    Protected WithEvents LTXTGN_EmploymentDetails As System.Web.UI.WebControls.Label
    Protected WithEvents LTXTGN_SpecialInformation As System.Web.UI.WebControls.Label
    Protected WithEvents LTXTGN_PersonalDetails As System.Web.UI.WebControls.Label
    Protected WithEvents LTXTGN_DependentDetails As System.Web.UI.WebControls.Label
    Protected WithEvents LTXTGN_Images As System.Web.UI.WebControls.Label
    ''' <summary>
    ''' This is an HTML control rather than a WebControl, so its markup element needs runat="server"
    ''' for the field to be bound.
    ''' </summary>
    Protected WithEvents btnHidden As System.Web.UI.HtmlControls.HtmlInputButton
    Protected WithEvents divDet As System.Web.UI.HtmlControls.HtmlGenericControl
    Protected WithEvents divKeyF As System.Web.UI.HtmlControls.HtmlGenericControl

    ''' <summary>
    ''' Being private, this field is not reachable from the page class that ASP.NET generates, so it
    ''' is never bound to a control.
    ''' </summary>
    Private designerPlaceholderDeclaration As System.Object

    ''' <summary>
    ''' Dim at class level makes these fields private. A new page instance serves each request, so
    ''' their values are lost between postbacks unless set again.
    ''' </summary>
    Dim strlang As String
    Dim StrXmlCaption As String

    ''' <summary>
    ''' Until assigned, IsChildPage is False and ActionTag is Nothing.
    ''' </summary>
    Dim IsChildPage As Boolean
    Dim ActionTag As String
#End Region

End Class
