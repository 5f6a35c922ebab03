#Region "Imports"
Imports System
Imports System.Data.SqlClient
Imports System.Web
Imports System.Web.Mail
Imports System.Web.UI
Imports System.Web.UI.WebControls
Imports System.Web.UI.HtmlControls
Imports System.Xml
Imports System.ComponentModel
Imports System.Math
Imports System.IO.Stream
Imports System.Web.HttpServerUtility
Imports Microsoft.VisualBasic
Imports TTtext.FRW
Imports WELNONOFRW.FRW.TTErrorHandler
Imports WELNONOFRW.FRW.TTAuditTrail
Imports System.Web.UI.Page
#End Region

Partial Public Class UL_ValuerCreation_Add : Inherits System.Web.UI.Page
#Region " Web Form Designer Generated Code "
    Protected WithEvents LTXTFY1 As System.Web.UI.WebControls.Label
    Protected WithEvents TXTFY1 As TTtext.FRW.TTtext
    Protected WithEvents LTXTFY2 As System.Web.UI.WebControls.Label
    Protected WithEvents TXTFY2 As TTtext.FRW.TTtext
    Protected WithEvents LTXTFY3 As System.Web.UI.WebControls.Label
    Protected WithEvents TXTFY3 As TTtext.FRW.TTtext
    Protected WithEvents LTXTFY4 As System.Web.UI.WebControls.Label
    Protected WithEvents TXTFY4 As TTtext.FRW.TTtext
    Protected WithEvents LTXTFY5 As System.Web.UI.WebControls.Label
    Protected WithEvents TXTFY5 As TTtext.FRW.TTtext
    Protected WithEvents LTXTFY6 As System.Web.UI.WebControls.Label
    Protected WithEvents TXTFY6 As TTtext.FRW.TTtext
    Protected WithEvents GRDDSADet As Grid

    Protected WithEvents LTXTConstCode As System.Web.UI.WebControls.Label
    Protected WithEvents TXTConstCode As TTtext.FRW.TTtext
    Protected WithEvents LTXTProof As System.Web.UI.WebControls.Label
    Protected WithEvents TXTProof As TTtext.FRW.TTtext
    Protected WithEvents LTXTFatherName As System.Web.UI.WebControls.Label
    Protected WithEvents LTXTCity As System.Web.UI.WebControls.Label
    Protected WithEvents LTXTState As System.Web.UI.WebControls.Label
    Protected WithEvents LTXTPincode As System.Web.UI.WebControls.Label
    Protected WithEvents LTXTResidential As System.Web.UI.WebControls.Label
    Protected WithEvents LTXTMobile As System.Web.UI.WebControls.Label
    Protected WithEvents LTXTFax As System.Web.UI.WebControls.Label
    Protected WithEvents LTXTEmail As System.Web.UI.WebControls.Label
    Protected WithEvents LTXTBank As System.Web.UI.WebControls.Label
    Protected WithEvents LTXTBranch As System.Web.UI.WebControls.Label
    Protected WithEvents LTXTAcctno As System.Web.UI.WebControls.Label
    Protected WithEvents TXTFatherName As TTtext.FRW.TTtext
    Protected WithEvents TXTCity As TTtext.FRW.TTtext
    Protected WithEvents TXTState As TTtext.FRW.TTtext
    Protected WithEvents TXTPincode As TTtext.FRW.TTtext
    Protected WithEvents TXTMobile As TTtext.FRW.TTtext
    Protected WithEvents TXTFax As TTtext.FRW.TTtext
    Protected WithEvents TXTEmail As System.Web.UI.WebControls.TextBox
    Protected WithEvents TXTBank As TTtext.FRW.TTtext
    Protected WithEvents TXTBranch As TTtext.FRW.TTtext
    Protected WithEvents TXTAcctno As TTtext.FRW.TTtext
    Protected WithEvents VTXTConstCode As System.Web.UI.WebControls.Label
    
#End Region

#Region "Page Events"

    ''' <summary>
    ''' Page Init
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    Private Sub Page_Init(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Init
        Try
            '
            'CODEGEN: This method call is required by the Web Form Designer
            'Do not modify it using the code editor.    
            '      
            InitializeComponent()
        Catch ex As Exception
            ExceptionManager.Publish(ex)
            Session("TTErrMsg") = TTException.GetErrMsg(Err.Number, Err.Description, strlang, ex)
            Response.Redirect("/Includes/TTErrPage.aspx")
        End Try
    End Sub

    ''' <summary>
    ''' PageLoad
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    Private Sub Page_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Me.Load
        Try
            '---- Max failed login attempts---------------
            Dim script As String = "<script language=javascript> window.setTimeout('FnSessionEnded()'," & Session.Timeout * 60 * 1000 & ")</script>"
            RegisterStartupScript("SessionExp", script)
            '----------------------------------------------------------------------- 
            If Session.Item("evUsrId") = "" Then
                Dim StrUrlProc As String = "<SCRIPT language='javascript'>FnLinkUp('/UI_login.aspx')</SCRIPT>"
                RegisterStartupScript("Login", StrUrlProc)
                blnSkipPostBackEvents = True
                Exit Sub
            End If
            If Not Page.IsPostBack Then
                FnVerifyChildPage()
                FnInitScrSessions()
            Else
                IsChildPage = CBool(ViewState("IsChildPage"))
            End If
            Session("UNQID") = Session.SessionID
            Dim ArrMnuAcs() As String = objSecurity.FuncisMnuValid(Session("UNQID"), Session("evUsrId"), FnRetPageHdnVal(HdnPageQryStrVal.Value, 1), FnDateTimeStamp(Global_asax.DateFormat), Session("evBrId"), Session("evJobRole"), StrErrMsg)
            If ArrMnuAcs(0) <> "-1" Then
                If Me.ViewState("IsFromPostBack") = "True" Then
                    ProcBtnUp()
                Else
                    Me.ViewState("IsFromPostBack") = "True"
                    StrRtnErrMsg = ArrMnuAcs(1)
                    FnShowMsgPage("PB", False)
                    blnSkipPostBackEvents = True
                End If
                Exit Sub
            End If
            If Session("evScrType") <> Nothing And Trim(Session("evScrType")) <> "" Then
                Me.ViewState("ScrType") = Trim(Session("evScrType"))
                Session("evScrType") = ""
                HdnScrType.Value = Trim(CStr(Me.ViewState("ScrType")))
            End If
            GetEntColFrmStorage()
            ProcRefreshSessions()
            If Not Page.IsPostBack Then
                If Not IsChildPage Then BtnParent.Visible = False
                BtnClose.Visible = False
                If Left(FnRtnColValue("evOprtnTag"), 1) <> "V" Then
                    FnInitDataset()
                    procInitEntVar()
                Else
                    GetDsfldsFrmSession()
                End If
                ProcAsgnEntValues()
                StrXmlCaption = FnXMLforCaption()
                Dim docCaption As XmlDocument = New XmlDocument
                docCaption.LoadXml(StrXmlCaption)
                ProcAsgnValToCaptn(docCaption)
                StrXmlCaption = docCaption.InnerXml()
                objOMan.ScrXmlCaption = StrXmlCaption
                Me.ViewState("StrXmlCaption") = StrXmlCaption
                StrDetXmlSchema = dsFlds.GetXmlSchema()
                objOMan.ScrXmlSchema = StrDetXmlSchema
                Me.ViewState("StrDetXmlSchema") = StrDetXmlSchema
                objAudTrl.FnCallFrmUIInsertAudit(Session("UNQID"), "Screen", Session("evUsrId"), FnRetPageHdnVal(HdnPageQryStrVal.Value, 1), Format(Now.Date(), Global_asax.DateFormat), "PageLoad")
                FnFillcombo(CBOAgentStatus, "DSAStatus")
                FnFillcombo(CBOResidential, "DSAResiPrf")
                If IsDate(TTDJoinDate.Text) Then TTDJoinDate.Text = Format(CDate(TTDJoinDate.Text), Global_asax.DateFormat)
                If IsDate(TTDExpiryDate.Text) Then TTDExpiryDate.Text = Format(CDate(TTDExpiryDate.Text), Global_asax.DateFormat)
                If Left(FnRtnColValue("evOprtnTag"), 1) = "V" Then
                    ProcViewPgOpenAction()            'special case
                End If
                If Not Session("BtnTriggered") Is Nothing Then
                    If Session("BtnTriggered") = "btnGetIt" Then
                        'Session Initialisation that happens only once per Customer
                        Session.Remove("BtnTriggered")
                        FnGetItAction()
                    ElseIf Session("BtnTriggered") = "BtnParent" Or Session("BtnTriggered") = "BtnUp" Then
                        'Session Initialisation that happens only once per Customer
                        Session.Remove("BtnTriggered")
                        Session.Remove("PrntIDs")
                        Dim StrPrntAction As String = Session(FnRetPageHdnVal(HdnPageQryStrVal.Value, 2) & "PrntTlBarAXN")
                        If StrPrntAction = "" Then Exit Sub
                        FnChangeColValues("evOprtnTag", StrPrntAction, False)
                        GetEntColFrmStorage()
                        GetDsfldsFrmSession()
                        Session("Dsflds") = Session(FnRetPageHdnVal(HdnPageQryStrVal.Value, 2) & "Dsflds")
                        FnExecuteTask(False)
                        FnRetriveFromDs()
                        ToolTxt.Value = Session(FnRetPageHdnVal(HdnPageQryStrVal.Value, 2) & "PrntTlBarAXN")
                        FnToolbarActions(ToolTxt.Value, True)
                        dsFlds = Session("Dsflds")
                        Session.Remove("Dsflds")
                        FnRetriveFromDs()
                    End If
                End If
                If Left(FnRtnColValue("evOprtnTag"), 1) <> "V" Then
                    If IsChildPage Then
                        BtnParent.Visible = True
                        FnInitDataset()
                        FnRetSessionVar()
                    Else
                        BtnClose.Visible = True
                        If ToolTxt.Value = "Z" Or ToolTxt.Value = "" Then ProcCancelAction()
                    End If
                    If FnPageInitFuncs() <> "-1" Then
                        Me.ViewState("IsFromPostBack") = "True"
                        FnShowMsgPage(Left(FnRtnColValue("evOprtnTag"), 1), False)
                        Exit Sub
                    End If
                    FnRetriveFromDs()
                    HDNDynTlBrChange.Value = ToolTxt.Value & "#" & HDNDynTlBrChange.Value
                    Me.ViewState("DefaultOMTask") = Me.ViewState("OMTaskGroup")
                End If
            Else
                StrDetXmlSchema = Me.ViewState("StrDetXmlSchema")
                StrXmlCaption = Me.ViewState("StrXmlCaption")
                objOMan.ScrXmlCaption = StrXmlCaption
                objOMan.ScrXmlSchema = StrDetXmlSchema
                GetEntColFrmStorage()
                GetDsfldsFrmSession()
            End If
            AsgnEntColintoStorage()
            AsgnDsfldsintoSession()
        Catch ex As Exception
            ExceptionManager.Publish(ex)
            Session("TTErrMsg") = TTException.GetErrMsg(Err.Number, Err.Description, strlang, ex)
            Response.Redirect("/Includes/TTErrPage.aspx")
        End Try
    End Sub

    Private blnSkipPostBackEvents As Boolean = False
    Protected Overrides Sub RaisePostBackEvent(ByVal sourceControl As System.Web.UI.IPostBackEventHandler, ByVal eventArgument As String)
        If blnSkipPostBackEvents Then Exit Sub
        MyBase.RaisePostBackEvent(sourceControl, eventArgument)
    End Sub

    ''' <summary>
    ''' Page PreRender
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    Private Sub Page_PreRender(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Me.PreRender
        Try
            Dim strScrId As String = FnRetPageHdnVal(HdnPageQryStrVal.Value, 2)
            If Not IsPostBack Then
                'Session Initialisation that happens only once per Customer
                If Not Session(strScrId & "PrntTlBarAXN") Is Nothing Then
                    Session.Remove(strScrId & "PrntTlBarAXN")
                End If
                If Not Session(strScrId & "CALLED") Is Nothing Then
                    Session.Remove(strScrId & "CALLED")
                End If
            End If
            If Not IsStartupScriptRegistered("ExecuteTask") Then FnExecuteTask(True)
            If Me.ViewState("OMTaskGroup") <> Nothing Then ProcRegStartOMTask(Me.ViewState("OMTaskGroup"), False)
            RegisterStartupScript("OnProcessEnd", "<script language=JavaScript>fnOnProcessEnd();</script>")
        Catch ex As Exception
            ExceptionManager.Publish(ex)
            Session("TTErrMsg") = TTException.GetErrMsg(Err.Number, Err.Description, strlang, ex)
            Response.Redirect("/Includes/TTErrPage.aspx")
        End Try
    End Sub

#End Region

#Region " Control Events "
    ''' <summary>
    ''' Hidden toolbar button click
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    Private Sub btnToolHidden_ServerClick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnToolHidden.ServerClick
        Try
            FnToolbarActions(ToolTxt.Value.Trim(), False)
        Catch ex As Exception
            ExceptionManager.Publish(ex)
            Session("TTErrMsg") = TTException.GetErrMsg(Err.Number, Err.Description, strlang, ex)
            Response.Redirect("/Includes/TTErrPage.aspx")
        End Try
    End Sub

    ''' <summary>
    '''  Hidden button click
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    Private Sub btnHidden_ServerClick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnHidden.ServerClick
        Try
            btnHidden.Attributes.Add("OnServerClick", "fnOnProcessStart();")
            If FnUIEventRtnFuncs("btnHidden", "ServerClick") <> "-1" Then
                Me.ViewState("IsFromEvent") = "True#btnHidden"
                FnShowMsgPage(ToolTxt.Value.Trim(), False)
                FnGetOMTaskGroup(dsFlds)
                Exit Sub
            End If
            FnRetriveFromDs()
            FnAssgnSessValFrmOM()
            If FnRtnColValue("evOMSplValue") <> "" Then
                RegisterStartupScript("btnHidden", FnRtnColValue("evOMSplValue"))
            End If
        Catch ex As Exception
            ExceptionManager.Publish(ex)
            Session("TTErrMsg") = TTException.GetErrMsg(Err.Number, Err.Description, strlang, ex)
            Response.Redirect("/Includes/TTErrPage.aspx")
        End Try
    End Sub

#End Region

End Class
