' Runs the request cycle for an add/maintenance screen. Page_Load checks the session user and menu
' access, restores entity columns and the dataset, and on first load builds captions, schema,
' combo lists and toolbar state before writing that state back to session storage. A flag set
' during load stops postback events through the RaisePostBackEvent override when login or access
' checks fail. PreRender clears one-shot session keys and queues task and closing scripts.
' Hidden-button handlers route postbacks into toolbar, UI-event and navigation routines, and each
' event handler publishes exceptions and redirects to a shared error page.
Imports System
Imports System.Data
Imports System.Data.SqlClient
Imports System.Xml
Imports System.web
Imports System.web.UI
Imports System.web.UI.WebControls
Imports System.EventArgs
Imports System.Security.Cryptography
Imports WELNONO.SAM
Imports WELNONOFRW.FRW
Imports WELNONOFRW.FRW.TTErrorHandler

Partial Public Class UL_15GH_mst_Add
    Inherits System.Web.UI.Page

    Private Sub Page_Init(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Init
        'CODEGEN: This method call is required by the Web Form Designer
        'Do not modify it using the code editor.
        Try
            InitializeComponent()
        Catch ex As Exception

            ' On failure the exception is published, a user message is stored in the session under
            ' TTErrMsg, and the browser goes to the common error page; the handlers below repeat
            ' these three steps.
            ExceptionManager.Publish(ex)
            Session("TTErrMsg") = TTException.GetErrMsg(Err.Number, Err.Description, strlang, ex)
            Response.Redirect("/Includes/TTErrPage.aspx")
        End Try
    End Sub

    Private Sub Page_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Try
            ' Session.Timeout is in minutes, so a 20-minute timeout schedules FnSessionEnded after
            ' 20*60*1000 = 1200000 milliseconds.
            Dim SessionMsg As String = "<script language=javascript> window.setTimeout('FnSessionEnded()'," & (Session.Timeout * 60 * 1000) & ")</script>"
            RegisterStartupScript("SessionExp", SessionMsg)

            ' With no user id the client is sent to login by script, and blnSkipPostBackEvents
            ' stops any control event from running for this request.
            If Session("evUsrId") = "" Then
                Dim strRedirectPage As String = "<SCRIPT language='javascript'>FnLinkUp('/UI_login.aspx')</SCRIPT>"
                RegisterStartupScript("Login", strRedirectPage)
                blnSkipPostBackEvents = True
                Exit Sub
            End If
            If Not IsPostBack Then 'First Time Load
                FnVerifyChildPage()

                ' Initilisation of screen log dets
                FnInitScrSessions()

            Else 'Post Back
                ' On postbacks IsChildPage is read back from ViewState rather than worked out
                ' again.
                IsChildPage = CBool(ViewState("IsChildPage"))
            End If

            Session("UNQID") = Session.SessionID
            ' Checks access to this menu entry for the user, branch and job role; any first
            ' element other than "-1" is the error case, with the message in element 1.
            Dim tmpFuncCollection() As String = objSecurity.FuncisMnuValid(CStr(Session("UNQID")), CStr(Session("evUsrId")), FnRetPageHdnVal(HdnPageQryStrVal.Value, 1), FnDateTimeStamp(Global_asax.DateFormat), _
                                      CStr(Session("evBrId")), CStr(Session("evJobRole")), StrErrMsg)
            If Not tmpFuncCollection(0) = "-1" Then 'Error Condition
                ' The IsFromPostBack marker tells a repeated failure apart: the first time the
                ' message page is shown, later ones move up through ProcBtnUp instead.
                If ViewState("IsFromPostBack") = "True" Then
                    ProcBtnUp()
                    Exit Sub
                Else
                    ViewState("IsFromPostBack") = "True"
                    StrRtnErrMsg = tmpFuncCollection(1)
                    FnShowMsgPage("PB", False)
                    blnSkipPostBackEvents = True
                    Exit Sub
                End If
            End If


            'For Work Flow Screens Only
            If (Session("evScrType") <> Nothing) And (Not (Trim(Session("evScrType")) = "")) Then
                ' The work-flow screen type moves from the session into ViewState and the session
                ' value is cleared, so it applies only to this page.
                ViewState("ScrType") = Trim(Session("evScrType"))
                Session("evScrType") = ""
                HdnScrType.Value = Trim(CStr(ViewState("ScrType")))
            End If

            ' Entity columns are loaded here, ahead of the FnRtnColValue reads of evOprtnTag
            ' further down.
            GetEntColFrmStorage()
            ProcRefreshSessions()

            If Not IsPostBack Then

                If Not IsChildPage Then
                    BtnParent.Visible = False
                End If

                BtnClose.Visible = False
                ' An operation tag starting with "V" is view mode; then the dataset is taken from
                ' the session instead of being built fresh.
                If Not Left(FnRtnColValue("evOprtnTag"), 1) = "V" Then
                    FnInitDataset()
                    procInitEntVar()

                Else
                    GetDsfldsFrmSession()
                End If

                ProcAsgnEntValues()
                ' Caption XML is built, filled with values, then kept in objOMan and ViewState
                ' together with the dataset schema, so postbacks can restore both without
                ' rebuilding.
                StrXmlCaption = FnXMLforCaption()
                Dim objXmlCaption As XmlDocument = New XmlDocument
                objXmlCaption.LoadXml(StrXmlCaption)
                ProcAsgnValToCaptn(objXmlCaption)
                StrXmlCaption = objXmlCaption.InnerXml
                objOMan.ScrXmlCaption = StrXmlCaption
                ViewState("StrXmlCaption") = StrXmlCaption
                StrDetXmlSchema = dsFlds.GetXmlSchema
                objOMan.ScrXmlSchema = StrDetXmlSchema
                ViewState("StrDetXmlSchema") = StrDetXmlSchema
                ' Writes a "Screen" audit entry for this page load, dated today in the application
                ' date format.
                objAudTrl.FnCallFrmUIInsertAudit(CStr(Session("UNQID")), "Screen", CStr(Session("evUsrId")), FnRetPageHdnVal(HdnPageQryStrVal.Value, 1), Format(Now.Date, Global_asax.DateFormat), "PageLoad")

                FnFillcombo(CBOEligible, "STELIGIBLE")
                FnFillcombo(CBOTDSSECTION, "TDSSECTION")
                FnFillcombo(CBOAgentStatus, "SERVICE")
                FnFillcombo(CBONatrserv, "STNATURE")
                FnFillcombo(CBOActype, "STActype")
                If Left(FnRtnColValue("evOprtnTag"), 1) = "V" Then
                    ProcViewPgOpenAction()
                End If

                ' BtnTriggered is a one-shot marker left by an earlier request, such as
                ' BtnParent_ServerClick; it is removed before acting so a refresh does not repeat
                ' the action.
                If Not Session("BtnTriggered") Is Nothing Then
                    If Session("BtnTriggered") = "btnGetIt" Then
                        Session.Remove("BtnTriggered")
                        FnGetItAction()
                    ElseIf Session("BtnTriggered") = "BtnParent" Or Session("BtnTriggered") = "BtnUp" Then
                        Session.Remove("BtnTriggered")
                        Session.Remove("PrntIDs")
                        ' The parent toolbar action is saved under a key prefixed with the screen
                        ' id; when it is empty there is nothing to replay and the rest of the
                        ' first-load setup is skipped.
                        Dim strUpPntAxn As String = Session(FnRetPageHdnVal(HdnPageQryStrVal.Value, 2) & "PrntTlBarAXN")
                        If strUpPntAxn = "" Then
                            Exit Sub
                        Else
                            FnChangeColValues("evOprtnTag", strUpPntAxn, False)
                            GetEntColFrmStorage()
                            GetDsfldsFrmSession()
                            ' The parent dataset passes through Session("Dsflds") for the task and
                            ' toolbar calls, then is copied back into dsFlds and removed from the
                            ' session.
                            Session("Dsflds") = Session(FnRetPageHdnVal(HdnPageQryStrVal.Value, 2) & "Dsflds")
                            FnExecuteTask(False)
                            FnRetriveFromDs()
                            ToolTxt.Value = Session(FnRetPageHdnVal(HdnPageQryStrVal.Value, 2) & "PrntTlBarAXN")
                            FnToolbarActions(ToolTxt.Value, True)
                            dsFlds = CType(Session("Dsflds"), DataSet)
                            Session.Remove("Dsflds")
                            FnRetriveFromDs()
                        End If
                    End If
                End If

                ' Outside view mode a child page shows the parent button and reloads its columns,
                ' while a top-level page shows Close and cancels when the toolbar value is "Z" or
                ' empty.
                If Not Left(FnRtnColValue("evOprtnTag"), 1) = "V" Then
                    If IsChildPage Then
                        BtnParent.Visible = True

                        FnInitDataset()
                        FnRetSessionVar() 'Retrieving the Entity Columns from the Session
                    Else

                        BtnClose.Visible = True 'For Operations Other than View

                        If ToolTxt.Value = "Z" Or ToolTxt.Value = "" Then
                            ProcCancelAction()
                        End If
                    End If
                    Dim ObjectError As Object = FnPageInitFuncs()
                    ' Page init routines return "-1" on success; any other value marks
                    ' IsFromPostBack and shows the message page for the current operation.
                    If ObjectError <> "-1" Then
                        ViewState("IsFromPostBack") = "True"
                        FnShowMsgPage(Left(FnRtnColValue("evOprtnTag"), 1), False)
                        Exit Sub
                    End If
                    FnRetriveFromDs()
                    ' Prepends the toolbar value with a "#" separator, so "A" and an existing "X"
                    ' give "A#X".
                    HDNDynTlBrChange.Value = ToolTxt.Value & "#" & HDNDynTlBrChange.Value
                    ' Keeps the current OM task group as the default for later requests.
                    ViewState("DefaultOMTask") = ViewState("OMTaskGroup")
                End If

            Else
                ' On postback the schema and caption saved on first load are restored from
                ' ViewState instead of being rebuilt.
                StrDetXmlSchema = CType(ViewState("StrDetXmlSchema"), String)
                StrXmlCaption = CType(ViewState("StrXmlCaption"), String)
                objOMan.ScrXmlCaption = StrXmlCaption
                objOMan.ScrXmlSchema = StrDetXmlSchema
                GetEntColFrmStorage()
                GetDsfldsFrmSession()
            End If
            ' State is written back on every path that reaches here; the early Exit Sub paths
            ' above skip this step.
            AsgnEntColintoStorage()
            AsgnDsfldsintoSession()
        Catch ex As Exception
            ExceptionManager.Publish(ex)
            Session("TTErrMsg") = TTException.GetErrMsg(Err.Number, Err.Description, strlang, ex)
            Response.Redirect("/Includes/TTErrPage.aspx")
        End Try
    End Sub

    ''' <summary>
    ''' Set in Page_Load when login or access checks fail; read in RaisePostBackEvent to drop the
    ''' control event for that request.
    ''' </summary>
    Private blnSkipPostBackEvents As Boolean = False
    Protected Overrides Sub RaisePostBackEvent(ByVal sourceControl As System.Web.UI.IPostBackEventHandler, ByVal eventArgument As String)
        If blnSkipPostBackEvents Then Exit Sub
        MyBase.RaisePostBackEvent(sourceControl, eventArgument)
    End Sub

    Private Sub Page_PreRender(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.PreRender
        Try
            ' The second part of the hidden query-string value is the screen id used to prefix
            ' this screen's session keys.
            Dim strScrId As String = FnRetPageHdnVal(HdnPageQryStrVal.Value, 2)
            If Not IsPostBack Then
                ' Clearing these keys on first render means the parent action replayed in
                ' Page_Load is used only once.
                If Not Session(strScrId & "PrntTlBarAXN") Is Nothing Then
                    Session.Remove(strScrId & "PrntTlBarAXN")
                End If
                If Not Session(strScrId & "CALLED") Is Nothing Then
                    Session.Remove(strScrId & "CALLED")
                End If
            End If
            ' Skipped when a script under the ExecuteTask key is already registered for this
            ' response.
            If Not Me.IsStartupScriptRegistered("ExecuteTask") Then
                FnExecuteTask(True)
            End If
            ' A pending OM task group is registered as a startup task on every render, postbacks
            ' included.
            If ViewState("OMTaskGroup") <> Nothing Then
                ProcRegStartOMTask(CStr(ViewState("OMTaskGroup")), False)
            End If
            '  registering OnProcessEnd Script is called after all the Textbox script are executed.
            Dim strOnProcessEndScript As String
            strOnProcessEndScript = "<script language=JavaScript>"
            strOnProcessEndScript = strOnProcessEndScript & "fnOnProcessEnd();<"
            strOnProcessEndScript = strOnProcessEndScript & "/script>"
            RegisterStartupScript("OnProcessEnd", strOnProcessEndScript)

        Catch ex As Exception
            ExceptionManager.Publish(ex)
            Session("TTErrMsg") = TTException.GetErrMsg(Err.Number, Err.Description, strlang, ex)
            Response.Redirect("/Includes/TTErrPage.aspx")
        End Try
    End Sub

#Region "Button Actions"
    Private Sub btnToolHidden_ServerClick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnToolHidden.ServerClick
        Try
            ' The hidden toolbar button carries the chosen action in ToolTxt, trimmed before
            ' dispatch.
            FnToolbarActions(ToolTxt.Value.Trim, False)
        Catch ex As Exception
            ExceptionManager.Publish(ex)
            Session("TTErrMsg") = TTException.GetErrMsg(Err.Number, Err.Description, strlang, ex)
            Response.Redirect("/Includes/TTErrPage.aspx")
        End Try
    End Sub
    Private Sub btnHidden_ServerClick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnHidden.ServerClick
        Try
            btnHidden.Attributes.Add("OnServerClick", "fnOnProcessStart();")
            Dim ObjectError As Object = FnUIEventRtnFuncs("btnHidden", "ServerClick")
            ' A result other than "-1" records the event source as "True#btnHidden", shows the
            ' message page and recomputes the OM task group from dsFlds.
            If ObjectError <> "-1" Then
                ViewState("IsFromEvent") = "True#btnHidden"
                FnShowMsgPage(ToolTxt.Value.Trim, False)
                FnGetOMTaskGroup(dsFlds)
                Exit Sub
            End If
            FnRetriveFromDs()
            FnAssgnSessValFrmOM()
            ' A non-empty evOMSplValue is registered as a startup script exactly as returned.
            If Not FnRtnColValue("evOMSplValue") = "" Then
                Dim OMSplValue As String = FnRtnColValue("evOMSplValue")
                RegisterStartupScript("btnHidden", OMSplValue)
            End If
        Catch ex As Exception
            ExceptionManager.Publish(ex)
            Session("TTErrMsg") = TTException.GetErrMsg(Err.Number, Err.Description, strlang, ex)
            Response.Redirect("/Includes/TTErrPage.aspx")
        End Try
    End Sub
    Private Sub btnGHUHidden_ServerClick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnGHUHidden.ServerClick
        Try
            ' An error flag of "1" sets both current and previous toolbar values to "Z" before
            ' reverting to the previous toolbar action.
            If HdnErrMsgvalue.Value = "1" Then
                ToolTxt.Value = "Z"
                PrevToolTxt.Value = "Z"
                FnChangeToPreTBAction()
            Else
                FnGHUToolBarAction(ToolTxt.Value.Trim, False)
            End If
        Catch ex As Exception
            ExceptionManager.Publish(ex)
            Session("TTErrMsg") = TTException.GetErrMsg(Err.Number, Err.Description, strlang, ex)
            Response.Redirect("/Includes/TTErrPage.aspx")
        End Try
    End Sub
    Private Sub BtnParent_ServerClick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtnParent.ServerClick
        Try
            ProcBtnUp()
            ' The marker is read and removed by Page_Load on the next first-time load to replay
            ' the parent's toolbar action.
            Session("BtnTriggered") = "BtnParent"
        Catch ex As Exception
            ExceptionManager.Publish(ex)
            Session("TTErrMsg") = TTException.GetErrMsg(Err.Number, Err.Description, strlang, ex)
            Response.Redirect("/Includes/TTErrPage.aspx")
        End Try
    End Sub
    Private Sub BtnClose_ServerClick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtnClose.ServerClick
        Try
            ProcBtnClose()
        Catch ex As Exception
            ExceptionManager.Publish(ex)
            Session("TTErrMsg") = TTException.GetErrMsg(Err.Number, Err.Description, strlang, ex)
            Response.Redirect("/Includes/TTErrPage.aspx")
        End Try
    End Sub

    Private Sub btnGetIt_ServerClick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnGetIt.ServerClick
        Try
            ' Any failure inside FnGetIt goes to the shared error page like the other handlers.
            FnGetIt()
        Catch ex As Exception
            ExceptionManager.Publish(ex)
            Session("TTErrMsg") = TTException.GetErrMsg(Err.Number, Err.Description, strlang, ex)
            Response.Redirect("/Includes/TTErrPage.aspx")
        End Try
    End Sub

#End Region 'End of Button Actions

End Class
