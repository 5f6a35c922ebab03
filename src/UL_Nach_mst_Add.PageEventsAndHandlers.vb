' Runs the request lifecycle of an ASP.NET entry screen: Page_Load sends users with no session
' user id to the login page, checks menu access and restores entity columns and the dataset from
' storage. On a first request it also builds the caption XML and schema, fills the combos and
' replays any pending parent or child navigation action. RaisePostBackEvent drops control events
' when Page_Load sets blnSkipPostBackEvents, and Page_PreRender registers the task and
' end-of-process scripts. The hidden-button handlers send toolbar actions to FnToolbarActions,
' FnUIEventRtnFuncs and FnGHUToolBarAction. State passes between requests through Session keys,
' many prefixed with the screen id, and through ViewState entries.
#Region "Imports"

Imports Microsoft.VisualBasic
Imports System.Xml
Imports System.Collections.Generic
Imports System.Web.UI.WebControls
Imports WELNONOFRW

#End Region

Partial Public Class UL_Nach_mst_Add
    Inherits System.Web.UI.Page

#Region "Generated ControlMaintenance WebForm Designer Region"

#Region " Desinger Generated Code "

    'REQUIRED BY THE ASP.NET WEB FORM DESIGNER.
    'DO NOT MODIFY.
    Private Sub Page_Init(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Me.Init
        'CODEGEN: REQUIRED BY THE ASP.NET WEB FORM DESIGNER.
        'DO NOT MODIFY THE CODE WITHIN.
        Try
            InitializeComponent()
        Catch objException As Exception
            '""Publishing the exception
            FRW.TTErrorHandler.ExceptionManager.Publish(objException)
            ' VB fills the Err object when the Catch block is entered, so Err.Number and
            ' Err.Description describe objException; the redirect then ends the response on the
            ' error page.
            Session("TTErrMsg") = FRW.TTErrorHandler.TTException.GetErrMsg(Err.Number, Err.Description, strlang, objException)
            Response.Redirect("/Includes/TTErrPage.aspx")
        End Try
    End Sub

#End Region

    Private Sub Page_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Me.Load
        Try
            Dim StrScriptMsg As String
            Dim Retarr() As String
            Dim strScriptLogout As String
            ' Session.Timeout is in minutes, so it is multiplied by 60*1000 to get milliseconds; a
            ' 20-minute timeout gives 1,200,000.
            StrScriptMsg = "<script language=javascript> window.setTimeout('FnSessionEnded()'," & (Session.Timeout * 60 * 1000) & ")</script>"
            RegisterStartupScript("SessionExp", StrScriptMsg)
            ' A missing session value also compares equal to "" here, so an expired session shows
            ' the login script too, and control events are suppressed so no handler runs without a
            ' user.
            If Session("evUsrId") = "" Then
                strScriptLogout = "<SCRIPT language='javascript'>FnLinkUp('/UI_login.aspx')</SCRIPT>"
                RegisterStartupScript("Login", strScriptLogout)
                blnSkipPostBackEvents = True
                Exit Sub
            End If
            ' Only the first request works out whether the page is a child page; postbacks read
            ' the flag back from ViewState.
            If Not IsPostBack Then
                FnVerifyChildPage()
                FnInitScrSessions()
            Else
                IsChildPage = CBool(ViewState("IsChildPage"))
            End If
            ''' Use this following block only for creating Menu in the Page
            Session("UNQID") = Session.SessionID
            ' The first element "-1" means the menu is valid and loading continues; any other
            ' value means the screen is blocked.
            Retarr = objSecurity.FuncisMnuValid(Session("UNQID"), Session("evUsrId"), FnRetPageHdnVal(HdnPageQryStrVal.Value, 1), FnDateTimeStamp(Global_asax.DateFormat), Session("evBrId"), Session("evJobRole"), StrErrMsg)
            If Retarr(0) <> "-1" Then
                ' The first blocked load shows the message page with Retarr(1) and sets
                ' IsFromPostBack; a later blocked load finds that flag and runs ProcBtnUp instead.
                If Me.ViewState("IsFromPostBack") = "True" Then
                    ProcBtnUp()
                Else
                    ViewState("IsFromPostBack") = "True"
                    StrRtnErrMsg = Retarr(1)
                    FnShowMsgPage("PB")
                    blnSkipPostBackEvents = True
                End If
                Exit Sub
            End If
            ''''.................... Upto here
            If ((Session("evScrType") <> Nothing) And (Trim(Session("evScrType")) <> "")) Then
                Me.ViewState("ScrType") = Trim(Session("evScrType"))
                Session("evScrType") = ""
                HdnScrType.Value = Trim(Me.ViewState("ScrType"))
            End If
            GetEntColFrmStorage()
            ProcRefreshSessions()
            If Not IsPostBack Then
                If Not IsChildPage Then BtnParent.Visible = False
                BtnClose.Visible = False
                ' An operation tag starting with "V" reloads the dataset from session, while any
                ' other tag starts a fresh dataset and entity variables.
                If Left(FnRtnColValue("evOprtnTag"), 1) <> "V" Then
                    FnInitDataset()
                    procInitEntVar()
                Else
                    GetDsfldsFrmSession()
                End If
                ProcAsgnEntValues()
                ' The caption XML is built, has values applied through the DOM, then is cached in
                ' the object manager and ViewState, as is the schema, so postbacks restore both
                ' without rebuilding them.
                StrXmlCaption = FnXMLforCaption()
                Dim objCapXml As New XmlDocument
                objCapXml.LoadXml(StrXmlCaption)
                ProcAsgnValToCaptn(objCapXml)
                StrXmlCaption = objCapXml.InnerXml
                objOMan.ScrXmlCaption = StrXmlCaption
                Me.ViewState("StrXmlCaption") = StrXmlCaption
                StrDetXmlSchema = dsFlds.GetXmlSchema()
                objOMan.ScrXmlSchema = StrDetXmlSchema
                Me.ViewState("StrDetXmlSchema") = StrDetXmlSchema
                objAudTrl.FnCallFrmUIInsertAudit(Session("UNQID"), "Screen", Session("evUsrId"), FnRetPageHdnVal(HdnPageQryStrVal.Value, 1), Format(Now.Date, Global_asax.DateFormat), "PageLoad")
                FnFillcombo(CBOEligible, "STELIGIBLE")

                FnFillcombo(Me.CBOTDSSECTION, "TDSSECTION")


                FnFillcombo(CBOAgentStatus, "SERVICE")
                FnFillcombo(CBONatrserv, "STNATURE")
                FnFillcombo(CBOActype, "STActype")

                If Left(FnRtnColValue("evOprtnTag"), 1) = "V" Then
                    ProcViewPgOpenAction()
                End If
                'Changes created to call executeTask Method because after LoanAcctSearch share window close Page InitTask is not inkoving 
                'On 10-Sep-2011
                If Not Session("BtnTriggered") Is Nothing Then
                    If Session("BtnTriggered") = "btnGetIt" Then
                        Session.Remove("BtnTriggered")
                        FnGetItAction()
                    ElseIf (Session("BtnTriggered") = "BtnParent") Or (Session("BtnTriggered") = "BtnUp") Then
                        Session.Remove("BtnTriggered")
                        Session.Remove("PrntIDs")
                        Dim PrntTlBarAXN As String
                        ' Parent keys carry the screen id as a prefix; if there is no stored
                        ' toolbar action, Exit Sub also skips the storage write at the end of
                        ' Page_Load.
                        PrntTlBarAXN = Session(FnRetPageHdnVal(HdnPageQryStrVal.Value, 2) & "PrntTlBarAXN")
                        If PrntTlBarAXN = "" Then Exit Sub
                        FnChangeColValues("evOprtnTag", PrntTlBarAXN)
                        GetEntColFrmStorage()
                        GetDsfldsFrmSession()
                        Session("Dsflds") = Session(FnRetPageHdnVal(HdnPageQryStrVal.Value, 2) & "Dsflds")
                        ' The parent dataset is staged under Session("Dsflds"), and once the
                        ' toolbar action has run, dsFlds is reassigned from it, the temporary key
                        ' is removed and the fields are refreshed again.
                        FnExecuteTask()
                        FnRetriveFromDs()
                        ToolTxt.Value = Session(FnRetPageHdnVal(HdnPageQryStrVal.Value, 2) & "PrntTlBarAXN")
                        FnToolbarActions(ToolTxt.Value, True)
                        dsFlds = Session("Dsflds")
                        Session.Remove("Dsflds")
                        FnRetriveFromDs()
                    End If
                End If
                ''''''*Changes end here*'''''
                If Left(FnRtnColValue("evOprtnTag"), 1) <> "V" Then
                    If IsChildPage Then
                        BtnParent.Visible = True
                        FnInitDataset()
                        FnRetSessionVar()
                    Else
                        BtnClose.Visible = True
                        ' An empty or "Z" toolbar value triggers the cancel action, which is the
                        ' same value btnGHUHidden sets on a validation failure.
                        If ((ToolTxt.Value = "Z") Or (ToolTxt.Value = "")) Then
                            ProcCancelAction()
                        End If
                    End If
                    Dim arrPageInitFuncs
                    arrPageInitFuncs = FnPageInitFuncs()
                    ' Any result other than "-1" shows the message page and leaves early, so the
                    ' dataset and entity columns are not written back on this request.
                    If arrPageInitFuncs <> "-1" Then
                        ViewState("IsFromPostBack") = "True"
                        FnShowMsgPage(Left(FnRtnColValue("evOprtnTag"), 1))
                        Exit Sub
                    End If
                    FnRetriveFromDs()
                    ' The current toolbar value is put in front of the existing contents,
                    ' separated by "#".
                    HDNDynTlBrChange.Value = ToolTxt.Value & "#" & HDNDynTlBrChange.Value

                    ' The current task group is kept as the default for later requests.
                    Me.ViewState("DefaultOMTask") = Me.ViewState("OMTaskGroup")
                End If

            Else
                ' Postbacks restore the caption and schema cached on the first load.
                StrDetXmlSchema = CStr(Me.ViewState("StrDetXmlSchema"))
                StrXmlCaption = CStr(Me.ViewState("StrXmlCaption"))
                objOMan.ScrXmlCaption = StrXmlCaption
                objOMan.ScrXmlSchema = StrDetXmlSchema
                GetEntColFrmStorage()
                GetDsfldsFrmSession()
            End If
            ' Only paths that reach this point store the entity columns and dataset; every earlier
            ' Exit Sub skips it.
            AsgnEntColintoStorage()
            AsgnDsfldsintoSession()

        Catch ex As Exception
            '''Publishing the exception
            FRW.TTErrorHandler.ExceptionManager.Publish(ex)
            Session("TTErrMsg") = FRW.TTErrorHandler.TTException.GetErrMsg(Err.Number, Err.Description, strlang, ex)
            Response.Redirect("/Includes/TTErrPage.aspx")
        End Try
    End Sub

    ''' <summary>
    ''' Set only in Page_Load, which ASP.NET runs before raising postback events, so the flag is
    ''' already known when RaisePostBackEvent reads it.
    ''' </summary>
    Private blnSkipPostBackEvents As Boolean = False
    Protected Overrides Sub RaisePostBackEvent(ByVal sourceControl As System.Web.UI.IPostBackEventHandler, ByVal eventArgument As String)
        ' When the flag is set, the clicked control's server handler never runs.
        If blnSkipPostBackEvents Then Exit Sub
        MyBase.RaisePostBackEvent(sourceControl, eventArgument)
    End Sub

    Private Sub Page_PreRender(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.PreRender
        Try
            Dim StrScript, StrScrId As String
            StrScrId = FnRetPageHdnVal(HdnPageQryStrVal.Value, 2)
            If Not IsPostBack() Then
                ' On a first render the parent-action keys for this screen are cleared so they do
                ' not replay on a later fresh load.
                If Not Session(StrScrId & "PrntTlBarAXN") Is Nothing Then Session.Remove(StrScrId & "PrntTlBarAXN")
                If Not Session(StrScrId & "CALLED") Is Nothing Then Session.Remove(StrScrId & "CALLED")
            End If
            ' FnExecuteTask(True) runs only if no "ExecuteTask" script has been registered earlier
            ' in this request.
            If Not IsStartupScriptRegistered("ExecuteTask") Then FnExecuteTask(True)
            If Me.ViewState("OMTaskGroup") <> Nothing Then
                ProcRegStartOMTask(Me.ViewState("OMTaskGroup"))
            End If
            StrScript = "<script language=JavaScript>"
            ' The pieces join to `<script language=JavaScript>fnOnProcessEnd();</script>`, which
            ' is registered on every render.
            StrScript = StrScript & "fnOnProcessEnd();<"
            StrScript = StrScript & "/script>"
            RegisterStartupScript("OnProcessEnd", StrScript)
        Catch ex As Exception
            '   ''Publishing the exception
            FRW.TTErrorHandler.ExceptionManager.Publish(ex)
            Session("TTErrMsg") = FRW.TTErrorHandler.TTException.GetErrMsg(Err.Number, Err.Description, strlang, ex)
            Response.Redirect("/Includes/TTErrPage.aspx")
        End Try
    End Sub

#End Region

#Region "Methods Defined in WebForm Designer Region"
    Private Sub btnToolHidden_ServerClick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnToolHidden.ServerClick
        Try
            ' The value is trimmed because the client posts it through a hidden field.
            FnToolbarActions(ToolTxt.Value.Trim)
        Catch ex As Exception
            FRW.TTErrorHandler.ExceptionManager.Publish(ex)
            Session("TTErrMsg") = FRW.TTErrorHandler.TTException.GetErrMsg(Err.Number, Err.Description, strlang, ex)
            Response.Redirect("/Includes/TTErrPage.aspx")
        End Try
    End Sub

    Private Sub btnHidden_ServerClick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnHidden.ServerClick
        Try
            btnHidden.Attributes.Add("OnServerClick", "fnOnProcessStart();")
            Dim arrUIEvntFuncs
            ' "-1" means no UI event routine stopped processing; any other value marks the event
            ' source in ViewState, shows the message page and reloads the task group.
            arrUIEvntFuncs = FnUIEventRtnFuncs("btnHidden", "ServerClick")
            If arrUIEvntFuncs <> "-1" Then
                ViewState("IsFromEvent") = "True#btnHidden"
                FnShowMsgPage(ToolTxt.Value.Trim)
                FnGetOMTaskGroup(dsFlds)
                Exit Sub
            End If
            FnRetriveFromDs()
            FnAssgnSessValFrmOM()
            Dim StrSplFnScript As String
            ' A non-empty special value from the object manager is registered as this button's
            ' startup script.
            If FnRtnColValue("evOMSplValue") <> "" Then
                StrSplFnScript = FnRtnColValue("evOMSplValue")
                RegisterStartupScript("btnHidden", StrSplFnScript)
            End If
        Catch ex As Exception
            'Publishing the exception
            FRW.TTErrorHandler.ExceptionManager.Publish(ex)
            Session("TTErrMsg") = FRW.TTErrorHandler.TTException.GetErrMsg(Err.Number, Err.Description, strlang, ex)
            Response.Redirect("/Includes/TTErrPage.aspx")
        End Try
    End Sub
    Private Sub btnGHUHidden_ServerClick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnGHUHidden.ServerClick
        Try
            ' A value of "1" sets both toolbar fields to "Z" (cancel) and restores the previous
            ' toolbar image instead of running the action.
            If HdnErrMsgvalue.Value = "1" Then ''' If validation failes on Prevalidated trnsaction 
                ToolTxt.Value = "Z" ''' Makes ToolbarAction on Cancel
                PrevToolTxt.Value = "Z"
                FnChangeToPreTBAction() ''' Changes the toolbar image to previous one
            Else
                ' Otherwise the trimmed toolbar value is passed to the toolbar handler.
                FnGHUToolBarAction(ToolTxt.Value.Trim)
            End If
        Catch ex As Exception
            'Publishing the exception
            FRW.TTErrorHandler.ExceptionManager.Publish(ex)
            Session("TTErrMsg") = FRW.TTErrorHandler.TTException.GetErrMsg(Err.Number, Err.Description, strlang, ex)
            Response.Redirect("/Includes/TTErrPage.aspx")
        End Try
    End Sub

#End Region


End Class
