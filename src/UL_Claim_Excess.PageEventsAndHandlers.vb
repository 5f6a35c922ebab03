' Runs the claims-excess screen's page lifecycle and its postback button handlers. Page_Load
' checks the login and the menu rights, then either builds the dataset, caption XML and schema on
' the first request or restores them from ViewState and session on postbacks, and always saves the
' entity collection and dataset back at the end. A RaisePostBackEvent override drops the clicked
' control's event when Load sets blnSkipPostBackEvents. The handlers pass work to the toolbar and
' task routines and share ViewState flags (IsFromPostBack, IsFromEvent, PreTBAction) with
' btnHdnErrMsg, which acts on the user's reply from the message page. Each handler publishes any
' exception and redirects to a common error page.
Imports System.Xml
Imports System.Xml.XPath
Imports System.Web.UI
Imports System.Web.UI.WebControls
Imports WELNONOFRW.FRW.TTErrorHandler
Partial Public Class UL_Claim_Excess
    Inherits System.Web.UI.Page

#Region " Windows Form Designer generated code "

    ''' <summary>
    ''' Any failure is published, a message built from Err.Number, Err.Description and strlang goes
    ''' into Session("TTErrMsg") so it survives the redirect, and the browser is sent to the shared
    ''' error page.
    ''' </summary>
    Private Sub Page_Init(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Me.Init
        Try
            InitializeComponent()
        Catch ex As Exception
            ExceptionManager.Publish(ex)
            Session("TTErrMsg") = TTException.GetErrMsg(Err.Number, Err.Description, strlang, ex)
            Response.Redirect("/Includes/TTErrPage.aspx")
        End Try
    End Sub

#End Region


    Private Sub Page_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Me.Load
        Try
            Dim strSess, strScript() As String
            Dim strScrpt As String
            ' Session.Timeout is in minutes, so a 20-minute timeout gives 20*60*1000 = 1,200,000
            ' ms before FnSessionEnded fires in the browser.
            strSess = "<script language=javascript> window.setTimeout('FnSessionEnded()'," & Session.Timeout * 60 * 1000 & ")</script>"
            RegisterStartupScript("SessionExp", strSess)
            ' With no user id the page registers a jump to the login page, sets the skip flag so
            ' no button handler runs on this request, and leaves before any session data is read.
            If Session("evUsrId") = "" Then
                strScrpt = "<SCRIPT language='javascript'>FnLinkUp('/UI_login.aspx')</SCRIPT>"
                RegisterStartupScript("Login", strScrpt)
                blnSkipPostBackEvents = True
                Exit Sub
            End If
            ' A first request runs the child-page check and screen session setup, while postbacks
            ' read IsChildPage back from ViewState.
            If Me.IsPostBack = False Then
                FnVerifyChildPage()
                FnInitScrSessions()
            Else
                IsChildPage = Me.ViewState("IsChildPage")
            End If
            Session("UNQID") = Session.SessionID
            ' FuncisMnuValid returns a string array: a first element of "-1" lets the load
            ' continue, and any other value takes the message path with element 1 as the text.
            strScript = objSecurity.FuncisMnuValid(Session("UNQID"), Session("evUsrId"), FnRetPageHdnVal(HdnPageQryStrVal.Value, 1), FnDateTimeStamp(Global_asax.DateFormat), Session("evBrId"), Session("evJobRole"), StrErrMsg)

            If Not strScript(0) = "-1" Then
                ' The first failure stores the message, shows the message page and sets
                ' IsFromPostBack, so a later failing load goes straight to ProcBtnUp instead of
                ' showing the message again.
                If Me.ViewState("IsFromPostBack") = "True" Then
                    ProcBtnUp()
                    Exit Sub
                Else
                    Me.ViewState("IsFromPostBack") = "True"
                    StrRtnErrMsg = strScript(1)
                    FnShowMsgPage("PB", False)
                    blnSkipPostBackEvents = True
                    Exit Sub
                End If
            End If
            ' The screen type passed in through session is used only once: it is copied to
            ' ViewState and the hidden field, then cleared so later requests do not pick it up
            ' again.
            If Session("evScrType") <> Nothing And Not Trim(Session("evScrType")) = "" Then
                Me.ViewState("ScrType") = Trim(Session("evScrType"))
                Session("evScrType") = ""
                HdnScrType.Value = Trim(Me.ViewState("ScrType"))
            End If

            GetEntColFrmStorage()
            ProcRefreshSessions()
            '___ Spawning Other Active Task
            If Me.ViewState("OMTaskGroup") <> Nothing Then
                ProcRegStartOMTask(Me.ViewState("OMTaskGroup"), False)
            End If
            If Not IsPostBack Then
                BtnParent.Visible = False
                BtnClose.Visible = False
                ' An operation tag starting with "V" reuses the dataset fields already in session,
                ' and any other tag starts a new dataset and entity variables.
                If Not Left(FnRtnColValue("evOprtnTag"), 1) = "V" Then
                    FnInitDataset()
                    procInitEntVar()
                Else
                    GetDsfldsFrmSession()
                End If
                ProcAsgnEntValues()
                ' The caption XML is loaded into an XmlDocument so ProcAsgnValToCaptn can fill in
                ' values, then written back. Caption and schema go into ViewState because
                ' postbacks restore them only from there.
                StrXmlCaption = FnXMLforCaption()
                Dim objXmlDoc As XmlDocument
                objXmlDoc = New XmlDocument
                objXmlDoc.LoadXml(StrXmlCaption)
                ProcAsgnValToCaptn(objXmlDoc)
                StrXmlCaption = objXmlDoc.InnerXml
                objOMan.ScrXmlCaption = StrXmlCaption
                Me.ViewState("StrXmlCaption") = StrXmlCaption
                StrDetXmlSchema = dsFlds.GetXmlSchema()
                objOMan.ScrXmlSchema = StrDetXmlSchema

                Me.ViewState("StrDetXmlSchema") = StrDetXmlSchema
                objAudTrl.FnCallFrmUIInsertAudit(Session("UNQID"), "Screen", Session("evUsrId"), FnRetPageHdnVal(HdnPageQryStrVal.Value, 1), Format(Now.Date, Global_asax.DateFormat), "PageLoad")
                ' The as-on date is rewritten in the application date format only when it parses
                ' as a date. Any other text is left as is.
                If IsDate(TTDAsonDate.Text) Then TTDAsonDate.Text = Format(CDate(TTDAsonDate.Text), Global_asax.DateFormat)
                If Left(FnRtnColValue("evOprtnTag"), 1) = "V" Then
                    ProcViewPgOpenAction()
                End If

                ' BtnTriggered is set by a handler on an earlier request and acted on once here.
                ' Each branch removes it first, so the action is never replayed twice.
                If Not Session("BtnTriggered") Is Nothing Then
                    If Session("BtnTriggered") = "btnGetIt" Then
                        Session.Remove("BtnTriggered")
                        FnGetItAction()
                    ElseIf Session("BtnTriggered") = "BtnParent" Or Session("BtnTriggered") = "BtnUp" Then
                        Session.Remove("BtnTriggered")
                        Session.Remove("PrntIDs")
                        Dim strAction As String
                        strAction = Session(FnRetPageHdnVal(HdnPageQryStrVal.Value, 2) & "PrntTlBarAXN")
                        ' An empty parent action leaves Page_Load at this point, which also skips
                        ' the storage writes at the end of Page_Load.
                        If strAction = "" Then Exit Sub
                        FnChangeColValues("evOprtnTag", strAction, False)
                        GetEntColFrmStorage()
                        GetDsfldsFrmSession()
                        ' Session("Dsflds") holds this screen's saved dataset while the task and
                        ' toolbar action run, then it is copied into dsFlds and removed.
                        Session.Item("Dsflds") = Session(FnRetPageHdnVal(HdnPageQryStrVal.Value, 2) & "Dsflds")
                        FnExecuteTask(False)
                        FnRetriveFromDs()
                        ToolTxt.Value = Session.Item(FnRetPageHdnVal(HdnPageQryStrVal.Value, 2) & "PrntTlBarAXN")
                        FnToolbarActions(ToolTxt.Value, True)
                        dsFlds = Session.Item("Dsflds")
                        Session.Remove("Dsflds")
                        FnRetriveFromDs()
                    End If
                End If
                If Not Left(FnRtnColValue("evOprtnTag"), 1) = "V" Then
                    ' A child page shows the parent button and reloads its dataset from session
                    ' variables. A top-level page shows the close button and cancels when the
                    ' toolbar value is "Z" or empty.
                    If IsChildPage Then
                        BtnParent.Visible = True
                        FnInitDataset()
                        FnRetSessionVar()
                    Else
                        BtnClose.Visible = True
                        If ToolTxt.Value = "Z" Or ToolTxt.Value = "" Then
                            ProcCancelAction()
                        End If
                    End If
                    Dim objReturn As Object
                    objReturn = FnPageInitFuncs()
                    ' Any result other than "-1" shows the message page for the operation tag's
                    ' first letter. IsFromPostBack makes the user's reply take the ProcBtnUp route
                    ' in btnHdnErrMsg.
                    If Not objReturn = "-1" Then
                        Me.ViewState("IsFromPostBack") = "True"
                        FnShowMsgPage(Left(FnRtnColValue("evOprtnTag"), 1), False)
                        Exit Sub
                    End If
                    FnRetriveFromDs()
                    ' Puts the current toolbar value in front of the hidden field's value: toolbar
                    ' "M" and a field of "A" give "M#A".
                    HdnDynTlBrChange.Value = ToolTxt.Value & "#" & HdnDynTlBrChange.Value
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
            ' Every path that gets this far saves the entity collection and dataset for the next
            ' request, but the early Exit Sub paths do not.
            AsgnEntColintoStorage()
            AsgnDsfldsintoSession()

        Catch ex As Exception
            ExceptionManager.Publish(ex)
            Session("TTErrMsg") = TTException.GetErrMsg(Err.Number, Err.Description, strlang, ex)
            Response.Redirect("/Includes/TTErrPage.aspx")
        End Try
    End Sub

    ''' <summary>
    ''' Page_Load runs before postback events are raised, so setting this flag there drops the
    ''' clicked control's handler for that request.
    ''' </summary>
    Private blnSkipPostBackEvents As Boolean = False
    Protected Overrides Sub RaisePostBackEvent(ByVal sourceControl As System.Web.UI.IPostBackEventHandler, ByVal eventArgument As String)
        If blnSkipPostBackEvents Then Exit Sub
        MyBase.RaisePostBackEvent(sourceControl, eventArgument)
    End Sub

    Private Sub Page_PreRender(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Me.PreRender
        Try
            Dim strScrId, strScript As String
            ' The second part of the hidden query-string value is the screen key used as a prefix
            ' for this screen's session entries.
            strScrId = FnRetPageHdnVal(HdnPageQryStrVal.Value, 2)
            ' Page_Load has already used the parent toolbar action and CALLED entries by first
            ' render, so they are removed here.
            If Not IsPostBack Then
                If Not Session(strScrId & "PrntTlBarAXN") Is Nothing Then
                    Session.Remove(strScrId & "PrntTlBarAXN")
                End If
                If Not Session(strScrId & "CALLED") Is Nothing Then
                    Session.Remove(strScrId & "CALLED")
                End If
            End If

            ' FnExecuteTask(True) runs only when no "ExecuteTask" script has been registered
            ' earlier in this request, which keeps the task from running twice.
            If Not IsStartupScriptRegistered("ExecuteTask") Then
                FnExecuteTask(True)
            End If
            strScript = "<script language=JavaScript>"
            strScript = strScript & "fnOnProcessEnd();<"
            strScript = strScript & "/script>"
            ' This is registered on every render that reaches it, so the client-side
            ' fnOnProcessEnd runs after each response.
            RegisterStartupScript("OnProcessEnd", strScript)
        Catch ex As Exception
            ExceptionManager.Publish(ex)
            Session("TTErrMsg") = TTException.GetErrMsg(Err.Number, Err.Description, strlang, ex)
            Response.Redirect("/Includes/TTErrPage.aspx")
        End Try
    End Sub
#Region "System event "
    Private Sub btnToolHidden_ServerClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnToolHidden.ServerClick
        Try
            FnToolbarActions(ToolTxt.Value.Trim, False)
        Catch ex As Exception
            ExceptionManager.Publish(ex)
            Session("TTErrMsg") = TTException.GetErrMsg(Err.Number, Err.Description, strlang, ex)
            Response.Redirect("/Includes/TTErrPage.aspx")
        End Try
    End Sub

    Private Sub btnHidden_ServerClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnHidden.ServerClick
        Dim objReturn As Object
        Dim strScript As String
        Try
            btnHidden.Attributes.Add("OnServerClick", "fnOnProcessStart();")

            ' A "-1" result lets the event go on. Any other result shows the message page and
            ' records "True#btnHidden" so btnHdnErrMsg can later put focus back on this button.
            objReturn = FnUIEventRtnFuncs("btnHidden", "ServerClick")
            If Not objReturn = "-1" Then
                Me.ViewState("IsFromEvent") = "True#btnHidden"
                FnShowMsgPage(ToolTxt.Value.Trim, False)
                FnGetOMTaskGroup(dsFlds)
                Exit Sub
            End If
            FnRetriveFromDs()
            FnAssgnSessValFrmOM()
            ' A non-empty evOMSplValue is registered exactly as it is, as a startup script for the
            ' browser.
            If Not FnRtnColValue("evOMSplValue") = "" Then
                strScript = FnRtnColValue("evOMSplValue")
                RegisterStartupScript("btnHidden", strScript)
            End If
        Catch ex As Exception
            ExceptionManager.Publish(ex)
            Session("TTErrMsg") = TTException.GetErrMsg(Err.Number, Err.Description, strlang, ex)
            Response.Redirect("/Includes/TTErrPage.aspx")
        End Try
    End Sub


    Private Sub btnGHUHidden_ServerClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnGHUHidden.ServerClick
        Try
            ' A hidden value of "1" sets both toolbar fields to "Z" and goes back to the earlier
            ' action. Any other value runs the GHU toolbar action.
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

    Private Sub BtnParent_ServerClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles BtnParent.ServerClick
        Try
            ProcBtnUp()
            ' The flag is set after ProcBtnUp so the next first-load (the BtnTriggered check in
            ' Page_Load) replays the parent's toolbar action.
            Session("BtnTriggered") = "BtnParent"
        Catch ex As Exception
            ExceptionManager.Publish(ex)
            Session("TTErrMsg") = TTException.GetErrMsg(Err.Number, Err.Description, strlang, ex)
            Response.Redirect("/Includes/TTErrPage.aspx")
        End Try
    End Sub
    Private Sub BtnClose_ServerClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles BtnClose.ServerClick
        Try
            ProcBtnClose()
        Catch ex As Exception
            ExceptionManager.Publish(ex)
            Session("TTErrMsg") = TTException.GetErrMsg(Err.Number, Err.Description, strlang, ex)
            Response.Redirect("/Includes/TTErrPage.aspx")
        End Try
    End Sub
    Private Sub btnGetIt_ServerClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnGetIt.ServerClick
        Try
            FnGetIt()
        Catch ex As Exception
            ExceptionManager.Publish(ex)
            Session("TTErrMsg") = TTException.GetErrMsg(Err.Number, Err.Description, strlang, ex)
            Response.Redirect("/Includes/TTErrPage.aspx")
        End Try
    End Sub

#End Region

#Region "Standard Claims Handler Screen Routine"
    Private Sub btnHdnErrMsg_ServerClick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnHdnErrMsg.ServerClick
        Try
            Dim strVal As String
            Dim strAction() As String
            strVal = HdnErrMsgvalue.Value
            ' "Y" means the user accepted the override: the operation tag is restored from
            ' PreTBAction and the toolbar action is run again with blnAllowOverride, then the
            ' hidden value is cleared.
            If strVal = "Y" Then
                blnAllowOverride = True
                FnChangeColValues("evOprtnTag", Me.ViewState("PreTBAction"), False)
                FnToolbarActions(ToolTxt.Value.Trim, True)
                HdnErrMsgvalue.Value = ""
            ElseIf Me.ViewState("IsFromPostBack") = "True" Then
                ProcBtnUp()
                If IsChildPage Then
                    Session("BtnTriggered") = "BtnUp"
                End If
                Me.ViewState("IsFromPostBack") = "False"
                Exit Sub
            Else
                ' The stored value is split on "#": "True#btnHidden" gives two parts, so the value
                ' becomes "True" and focus moves to btnHidden.
                If Not IsNothing(Me.ViewState("IsFromEvent")) Then
                    strAction = Me.ViewState("IsFromEvent").Split("#")
                    Select Case strAction.Length
                        Case 0
                            Me.ViewState("IsFromEvent") = "False"
                        Case 1
                            Me.ViewState("IsFromEvent") = strAction(0)
                        Case 2
                            Me.ViewState("IsFromEvent") = strAction(0)
                            SetFocus(strAction(1))
                    End Select
                End If
                ' For a message that did not come from an event, the page returns to the toolbar
                ' action it had before the message. After "C", a Process message on a page with
                ' child pages saves the current tag in OprtnTagTemp and switches PreTBAction to
                ' "M".
                If Me.ViewState("IsFromEvent") <> "True" Then
                    If ToolTxt.Value = "C" Then
                        If FnIsMsgTypeExist(Me.ViewState("StrRtnErrMsg"), UCase("Process")) Then
                            If blnHasChildPage Then
                                Me.ViewState("OprtnTagTemp") = FnRtnColValue("evOprtnTag")
                                Me.ViewState("PreTBAction") = "M"
                            End If
                        End If
                    End If

                    FnRetriveFromDs()
                    FnChangeColValues("evOprtnTag", Me.ViewState("PreTBAction"), False)
                    ToolTxt.Value = Me.ViewState("PreTBAction")
                    FnRecModifyStatus(True)
                    FnChangeToPreTBAction()

                Else
                    ' An event-raised message is only acknowledged here, and the flag is reset so
                    ' the next message is judged fresh.
                    Me.ViewState("IsFromEvent") = "False"
                End If
            End If

        Catch ex As Exception
            ExceptionManager.Publish(ex)
            Session("TTErrMsg") = TTException.GetErrMsg(Err.Number, Err.Description, strlang, ex)
            Response.Redirect("/Includes/TTErrPage.aspx")
        End Try
    End Sub

#End Region

End Class
