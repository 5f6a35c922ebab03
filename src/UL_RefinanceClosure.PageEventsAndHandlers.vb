' Runs the page lifecycle and server-click handlers for the refinance closure screen. Page_Load
' sets a client session-expiry timer, checks for a logged-in user and the menu validation result,
' and then takes one of two paths. On first load it builds the dataset, captions and schema and
' may replay a toolbar action handed back from a child page. On postback it restores captions and
' schema from ViewState. Both paths end by writing entity columns and the dataset back to storage.
' The click handlers pass through shared ViewState keys (IsFromPostBack, IsFromEvent,
' PreTBAction), so the message-page reply in btnHdnErrMsg can resume whatever raised the message.
' Per-screen session keys are prefixed with the screen id.
#Region " Namespaces "

Imports System
Imports System.Xml
Imports System.Web.UI
Imports System.Web.UI.WebControls
Imports System.Web
Imports System.Web.HttpServerUtility

Imports WELNONO.SAM
Imports WELNONOFRW
Imports System.Data.SqlClient

#End Region

Partial Public Class UL_RefinanceClosure
    Inherits System.Web.UI.Page

#Region " Controls "

#End Region

#Region " Init Event "

    ''' <summary>
    ''' InitializeComponent runs here, and a failure goes through the same publish, store and
    ''' redirect path that every handler in this class uses.
    ''' </summary>
    Private Sub Page_Init(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Init
        Try
            InitializeComponent()
        Catch ex As Exception
            ' The message is stored in Session("TTErrMsg") before redirecting, so the error page
            ' can read it on the next request.
            FRW.TTErrorHandler.ExceptionManager.Publish(ex)
            Session("TTErrMsg") = FRW.TTErrorHandler.TTException.GetErrMsg(Err.Number, Err.Description, strLang, ex)
            Response.Redirect("/Includes/TTErrPage.aspx")
        End Try
    End Sub

#End Region

#Region " Page Load Event "

    Private Sub Page_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Try
            'Session Expiry Check
            Dim StrStart As String = "<script language=javascript> window.setTimeout('FnSessionEnded()'," & _
            ((Session.Timeout * 60) * 1000) & ")</script>"
            ' Timeout is in minutes and setTimeout wants milliseconds; with a 20-minute timeout
            ' the client calls FnSessionEnded after 20*60*1000 = 1200000 ms.
            Page.RegisterStartupScript("SessionExp", StrStart)


            'Login Chk.
            If Session("evUsrId") = "" Then
                ' With no user id in session, a client script sends the browser to the login page.
                ' Setting blnSkipPostBackEvents stops any clicked button's handler from running in
                ' this request.
                Dim LogInPageUrl As String = "/UI_login.aspx"
                Dim strlogin As String = "<SCRIPT language='javascript'>FnLinkUp('" & LogInPageUrl & "')</SCRIPT>"
                Page.RegisterStartupScript("Login", strlogin)
                blnSkipPostBackEvents = True
                Exit Sub
            End If

            'To check the page is loaded first time or was it a post back 
            If Not IsPostBack Then
                ' Child-page status is worked out only on first load and is read back from
                ' ViewState on postbacks; CBool turns a missing entry into False.
                FnVerifyChildPage()
                FnInitScrSessions()
            Else
                IsChildPage = CBool(ViewState("IsChildPage"))
            End If
            ' The session id is copied to UNQID because the security and audit calls below take it
            ' as their key.
            Session("UNQID") = Session.SessionID

            'Menu Validation Check..
            Dim strArr() As String = objSecurity.FuncisMnuValid(Session("UNQID"), Session("evUsrId"), FnRetPageHdnVal(HdnPageQryStrVal.Value, 1), FnDateTimeStamp(Global_asax.DateFormat), Session("evBrId"), Session("evJobRole"), StrErrMsg)

            ' The menu check returns "-1" in element 0 when the menu is valid; otherwise element 1
            ' holds the message. The first failure marks IsFromPostBack and shows the message
            ' page. A later load that fails with the flag already set goes straight to ProcBtnUp.
            If Not strArr(0) = "-1" Then
                If Me.ViewState("IsFromPostBack") = "True" Then
                    ProcBtnUp()
                    Exit Sub
                Else
                    Me.ViewState("IsFromPostBack") = "True"
                End If
                StrRtnErrMsg = strArr(1)
                FnShowMsgPage("PB", False)
                blnSkipPostBackEvents = True
                Exit Sub

            Else
                'Assigning to ViewState..
                If Session("evScrType") <> Nothing And Trim(Session("evScrType")) <> "" Then
                    ' The screen type arrives once through the session and is moved into ViewState
                    ' and HdnScrType, then cleared so a later screen does not pick it up.
                    Me.ViewState("ScrType") = Trim(Session("evScrType"))
                    Session("evScrType") = ""
                    HdnScrType.Value = Trim(Me.ViewState("ScrType"))
                End If
            End If

            ' Entity columns must be reloaded before any FnRtnColValue call below, because those
            ' reads depend on them.
            GetEntColFrmStorage()
            ProcRefreshSessions()

            If Me.ViewState("OMTaskGroup") <> Nothing Then
                ' Re-registers the OM task group remembered in ViewState on every load that
                ' reaches this point.
                ProcRegStartOMTask(Me.ViewState("OMTaskGroup"), False)
            End If

            'Load screen
            If Not IsPostBack Then
                BtnParent.Visible = False
                BtnClose.Visible = False
                ' An operation tag starting with "V" takes the dataset already in session instead
                ' of building a fresh one; the same test later triggers ProcViewPgOpenAction.
                If Not Left(FnRtnColValue("evOprtnTag"), 1) = "V" Then
                    FnInitDataset()
                    procInitEntVar()
                Else
                    'If View,then get DsFlds From Session
                    GetDsfldsFrmSession()
                End If
                ProcAsgnEntValues()
                ' The caption XML is built, filled with values and serialized again. It is kept on
                ' objOMan and in ViewState so postbacks can restore it without rebuilding it.
                StrXmlCaption = FnXMLforCaption()

                Dim xmlCaption As New XmlDocument
                xmlCaption.LoadXml(StrXmlCaption)
                ProcAsgnValToCaptn(xmlCaption)
                StrXmlCaption = xmlCaption.InnerXml

                objOMan.ScrXmlCaption = StrXmlCaption
                ViewState("StrXmlCaption") = StrXmlCaption

                ' The dataset schema is kept in the same two places as the caption, for the same
                ' reason.
                StrDetXmlSchema = dsFlds.GetXmlSchema
                objOMan.ScrXmlSchema = StrDetXmlSchema
                ViewState("StrDetXmlSchema") = StrDetXmlSchema

                ' The PageLoad audit entry is written on first load only, never on postbacks.
                objAudTrl.FnCallFrmUIInsertAudit(Session("UNQID"), "Screen", Session("evUsrId"), FnRetPageHdnVal(HdnPageQryStrVal.Value, 1), Format(Now.Date, Global_asax.DateFormat), "PageLoad")

                Dim EffDate As String
                EffDate = Format(TTDAsonDate.Text, Global_asax.DateFormat)

                If Left(FnRtnColValue("evOprtnTag"), 1) = "V" Then
                    ProcViewPgOpenAction()
                End If

                '08-Nov-2007  Call button aciton when user comes from child page 
                'and triggered by OnParentRefresh event
                If Session("BtnTriggered") Is Nothing = False Then
                    ' BtnTriggered is set by the Up button or by the message-reply handler before
                    ' returning here. Each branch removes it so the action is replayed once.
                    If Session("BtnTriggered") = "btnGetIt" Then
                        Session.Remove("BtnTriggered")
                        FnGetItAction()
                    ElseIf Session("BtnTriggered") = "BtnParent" Or _
                           Session("BtnTriggered") = "BtnUp" Then
                        Session.Remove("BtnTriggered")
                        Session.Remove("PrntIDs")

                        ' The child's toolbar action is stored under the screen id plus
                        ' "PrntTlBarAXN". If it is empty the load ends here, which also skips the
                        ' storage writes at the end of the method.
                        Dim strChildTB As String = Session(FnRetPageHdnVal(HdnPageQryStrVal.Value, 2) & "PrntTlBarAXN")
                        If strChildTB = "" Then Exit Sub

                        'Prepare for Refresh scenario...
                        FnChangeColValues("evOprtnTag", strChildTB, False)
                        'to get the values from child page
                        GetEntColFrmStorage()
                        GetDsfldsFrmSession()
                        ' The dataset saved under the screen-id key is parked in Session("Dsflds")
                        ' while the task and toolbar action run. It is then read back into dsFlds
                        ' and removed, and the controls are refreshed from it a second time.
                        Session("Dsflds") = Session(FnRetPageHdnVal(HdnPageQryStrVal.Value, 2) & "Dsflds")
                        FnExecuteTask(False)
                        FnRetriveFromDs()
                        'To perform action for button clicked on child screen for
                        ToolTxt.Value = Session(FnRetPageHdnVal(HdnPageQryStrVal.Value, 2) & "PrntTlBarAXN")
                        FnToolbarActions(ToolTxt.Value, True)
                        dsFlds = Session("Dsflds")
                        Session.Remove("Dsflds")
                        FnRetriveFromDs()
                    End If
                End If

                If Not Left(FnRtnColValue("evOprtnTag"), 1) = "V" Then

                    ' Outside view mode, a child page shows the Up button and reloads its session
                    ' values. A top-level page shows Close and cancels when the toolbar value is
                    ' "Z" or empty.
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
                    Dim err As Object
                    ' FnPageInitFuncs returns "-1" on success. Any other value shows the message
                    ' page and sets IsFromPostBack, so the user's reply is routed through
                    ' ProcBtnUp.
                    err = FnPageInitFuncs()

                    If Not err = "-1" Then
                        Me.ViewState("IsFromPostBack") = "True"
                        FnShowMsgPage(Left(FnRtnColValue("evOprtnTag"), 1), False)
                        Exit Sub
                    End If

                    FnRetriveFromDs()
                    ' Prepends the current toolbar value with a "#" separator; for example "A" in
                    ' front of an existing "M" gives "A#M".
                    HdnDynTlBrChange.Value = ToolTxt.Value & "#" & HdnDynTlBrChange.Value

                    ' Saves the OM task group as the default for later loads of this screen.
                    Me.ViewState("DefaultOMTask") = Me.ViewState("OMTaskGroup")
                End If
            Else

                'to restore the values from viewstate i.e before Post back
                StrDetXmlSchema = Me.ViewState("StrDetXmlSchema")
                ' Postbacks restore caption and schema from ViewState and hand them back to
                ' objOMan, since these were built only on first load.
                StrXmlCaption = Me.ViewState("StrXmlCaption")
                objOMan.ScrXmlCaption = StrXmlCaption
                objOMan.ScrXmlSchema = StrDetXmlSchema

                'Prepare for Refresh scenario...
                GetEntColFrmStorage()
                GetDsfldsFrmSession()

            End If
            ' Every load that reaches here writes entity columns and the dataset back, so the next
            ' request's Get calls see this request's changes.
            AsgnEntColintoStorage()
            AsgnDsfldsintoSession()

        Catch ex As Exception
            FRW.TTErrorHandler.ExceptionManager.Publish(ex)
            Session("TTErrMsg") = FRW.TTErrorHandler.TTException.GetErrMsg(Err.Number, Err.Description, strLang, ex)
            Response.Redirect("/Includes/TTErrPage.aspx")
        End Try

    End Sub

    ''' <summary>
    ''' Set by Page_Load when login or menu validation fails.
    ''' </summary>
    Private blnSkipPostBackEvents As Boolean = False
    Protected Overrides Sub RaisePostBackEvent(ByVal sourceControl As System.Web.UI.IPostBackEventHandler, ByVal eventArgument As String)
        ' While the flag is set, no control's postback handler runs for this request.
        If blnSkipPostBackEvents Then Exit Sub
        MyBase.RaisePostBackEvent(sourceControl, eventArgument)
    End Sub

#End Region

#Region " PreRender Event "

    Private Sub Page_PreRender(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.PreRender
        Try
            Dim strScript As String
            ' The second field of the hidden query-string value is the screen id that prefixes the
            ' per-screen session keys.
            Dim strScrId As String = FnRetPageHdnVal(HdnPageQryStrVal.Value, 2)

            'To remove session value which is stored to remember toolbar button clicked by user 
            'in parent page i.e is retrived during refresh parent page
            If Not IsPostBack Then
                ' On first load, the child's toolbar action and CALLED marker are cleared here,
                ' after Page_Load has consumed them, so they are not replayed on the next load.
                If Not Session(strScrId & "PrntTlBarAXN") Is Nothing Then
                    Session.Remove(strScrId & "PrntTlBarAXN")
                End If
                If Not Session(strScrId & "CALLED") Is Nothing Then
                    Session.Remove(strScrId & "CALLED")
                End If
            End If

            ' To Execute Task
            If Not IsStartupScriptRegistered("ExecuteTask") Then FnExecuteTask(True)

            ' FnExecuteTask runs only if no ExecuteTask startup script is registered yet.
            ' fnOnProcessEnd is then registered on every render that reaches here, with the
            ' closing tag built in pieces.
            strScript = "<script language=JavaScript>"
            strScript += "fnOnProcessEnd();<"
            strScript += "/script>"
            Page.RegisterStartupScript("OnProcessEnd", strScript)
        Catch ex As Exception
            FRW.TTErrorHandler.ExceptionManager.Publish(ex)
            Session("TTErrMsg") = FRW.TTErrorHandler.TTException.GetErrMsg(Err.Number, Err.Description, strLang, ex)
            Response.Redirect("/Includes/TTErrPage.aspx")
        End Try
    End Sub

#End Region

#Region " TOOLBAR ServerClick "

    ''' <summary>
    ''' ToolTxt carries the toolbar code chosen on the client, and it is trimmed before dispatch.
    ''' </summary>
    Private Sub btnToolHidden_ServerClick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnToolHidden.ServerClick
        Try
            ' Call the ToolbarAction Function based on toolbar button clicked
            FnToolbarActions(ToolTxt.Value.Trim, False)
        Catch ex As Exception
            FRW.TTErrorHandler.ExceptionManager.Publish(ex)
            Session("TTErrMsg") = FRW.TTErrorHandler.TTException.GetErrMsg(Err.Number, Err.Description, strLang, ex)
            Response.Redirect("/Includes/TTErrPage.aspx")
        End Try
    End Sub

#End Region

#Region " btnHidden ServerClick "

    Private Sub btnHidden_ServerClick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnHidden.ServerClick
        Dim objOMRes As Object, strOMSpl As String
        Try
            ' Adds fnOnProcessStart to the button's attributes on each server click.
            btnHidden.Attributes.Add("OnServerClick", "fnOnProcessStart();")

            'Call to Execute Function and Validation Functions at UI Level for ServerClick Event....
            objOMRes = FnUIEventRtnFuncs("btnHidden", "ServerClick")
            ' A result other than "-1" stores "True#btnHidden" in IsFromEvent. The message-reply
            ' handler later splits this into a flag and the control to focus.
            If Not objOMRes = "-1" Then
                Me.ViewState("IsFromEvent") = "True#btnHidden"
                FnShowMsgPage(ToolTxt.Value.Trim, False)
                FnGetOMTaskGroup(dsFlds)
                Exit Sub
            End If
            FnRetriveFromDs()
            FnAssgnSessValFrmOM()

            ' A non-empty OM special value is emitted as a startup script under the key
            ' "btnHidden".
            If FnRtnColValue("evOMSplValue") <> "" Then
                strOMSpl = FnRtnColValue("evOMSplValue")
                Page.RegisterStartupScript("btnHidden", strOMSpl)
            End If
        Catch ex As Exception
            FRW.TTErrorHandler.ExceptionManager.Publish(ex)
            Session("TTErrMsg") = FRW.TTErrorHandler.TTException.GetErrMsg(Err.Number, Err.Description, strLang, ex)
            Response.Redirect("/Includes/TTErrPage.aspx")
        End Try
    End Sub

#End Region

#Region " btnGHUHidden ServerClick "

    Private Sub btnGHUHidden_ServerClick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnGHUHidden.ServerClick
        Try
            ' When HdnErrMsgvalue is "1", both toolbar values are reset to "Z" and the screen
            ' returns to its previous action instead of running the GHU action.
            If HdnErrMsgvalue.Value = "1" Then 'Resticts the user when Enquiry shows the message
                ToolTxt.Value = "Z"
                PrevToolTxt.Value = "Z"
                FnChangeToPreTBAction()
            Else
                FnGHUToolBarAction(ToolTxt.Value.Trim, False)
            End If

        Catch ex As Exception
            FRW.TTErrorHandler.ExceptionManager.Publish(ex)
            Session("TTErrMsg") = FRW.TTErrorHandler.TTException.GetErrMsg(Err.Number, Err.Description, strLang, ex)
            Response.Redirect("/Includes/TTErrPage.aspx")
        End Try
    End Sub

#End Region

#Region " btnParent_ServerClick(Up Button) "

    ''' <summary>
    ''' ProcBtnUp runs first, then BtnTriggered is set so the parent's next first load replays the
    ''' child's toolbar action.
    ''' </summary>
    Private Sub BtnParent_ServerClick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtnParent.ServerClick
        Try
            'Assisgn Parent Dataset values to Ctrls
            ProcBtnUp()
            Session("BtnTriggered") = "BtnParent"
        Catch ex As Exception
            FRW.TTErrorHandler.ExceptionManager.Publish(ex)
            Session("TTErrMsg") = FRW.TTErrorHandler.TTException.GetErrMsg(Err.Number, Err.Description, strLang, ex)
            Response.Redirect("/Includes/TTErrPage.aspx")
        End Try
    End Sub

#End Region

#Region " btnClose_ServerClick(Close Button) "

    Private Sub BtnClose_ServerClick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtnClose.ServerClick
        Try
            ProcBtnClose()
        Catch ex As Exception
            FRW.TTErrorHandler.ExceptionManager.Publish(ex)
            Session("TTErrMsg") = FRW.TTErrorHandler.TTException.GetErrMsg(Err.Number, Err.Description, strLang, ex)
            Response.Redirect("/Includes/TTErrPage.aspx")
        End Try
    End Sub
#End Region

#Region " GetIt ServerClick "

    ''' <summary>
    ''' FnGetIt runs for every GetIt click; no other state is checked here.
    ''' </summary>
    Private Sub btnGetIt_ServerClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnGetIt.ServerClick
        Try
            'to handle the GetIt action for Enq/Auth 
            FnGetIt()
        Catch ex As Exception
            FRW.TTErrorHandler.ExceptionManager.Publish(ex)
            Session("TTErrMsg") = FRW.TTErrorHandler.TTException.GetErrMsg(Err.Number, Err.Description, strLang, ex)
            Response.Redirect("/Includes/TTErrPage.aspx")
        End Try
    End Sub

#End Region

#Region "btnHdnErrMsg_ServerClick"
    Private Sub btnHdnErrMsg_ServerClick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnHdnErrMsg.ServerClick
        Dim strFrmBtn, strSplit() As String
        Try
            strFrmBtn = HdnErrMsgvalue.Value
            ' A "Y" reply allows override, restores the operation tag from PreTBAction, re-runs
            ' the toolbar action and clears the reply value.
            If strFrmBtn = "Y" Then
                blnAllowOverride = True
                FnChangeColValues("evOprtnTag", Me.ViewState("PreTBAction"), False)
                FnToolbarActions(ToolTxt.Value.Trim, True)
                HdnErrMsgvalue.Value = ""
                Exit Sub
            Else
                ' IsFromPostBack comes from a failed menu check or init. It is answered with
                ' ProcBtnUp and then reset; on a child page the parent is also flagged.
                If Me.ViewState("IsFromPostBack") = "True" Then
                    ProcBtnUp()
                    If IsChildPage Then Session("BtnTriggered") = "BtnUp"
                    Me.ViewState("IsFromPostBack") = "False"
                    Exit Sub
                End If
                If Not IsNothing(Me.ViewState("IsFromEvent")) Then
                    ' Splitting "True#btnHidden" gives two parts, so the flag becomes "True" and
                    ' focus moves to btnHidden. A value without "#" is stored as it is.
                    strSplit = Me.ViewState("IsFromEvent").Split("#")
                    Select Case strSplit.Length
                        Case 0
                            Me.ViewState("IsFromEvent") = "False"
                        Case 1
                            Me.ViewState("IsFromEvent") = strSplit(0)
                        Case 2
                            Me.ViewState("IsFromEvent") = strSplit(0)
                            SetFocus(strSplit(1))
                    End Select
                End If

                ' For replies that were not from an event, toolbar "C" with a Process message on a
                ' screen with child pages saves the operation tag and forces PreTBAction to "M".
                ' The screen is then put back to PreTBAction.
                If Me.ViewState("IsFromEvent") <> "True" Then
                    'The Message hides the full page while user presses on any of the toolbar tasks.
                    If ToolTxt.Value = "C" Then
                        If FnIsMsgTypeExist(ViewState("StrRtnErrMsg"), Strings.UCase(("Process"))) Then
                            If blnHasChildPage Then
                                me.ViewState("OprtnTagTemp") = FnRtnColValue("evOprtnTag")
                                me.ViewState("PreTBAction") = "M"
                            End If
                        End If
                    End If

                    FnRetriveFromDs()
                    FnChangeColValues("evOprtnTag", Me.ViewState("PreTBAction"), False)
                    ToolTxt.Value = Me.ViewState("PreTBAction")
                    FnRecModifyStatus(True)
                    FnChangeToPreTBAction()
                Else
                    ' After an event-raised message, the flag is only cleared and the screen state
                    ' is left alone.
                    Me.ViewState("IsFromEvent") = "False"
                End If
            End If
        Catch ex As Exception
            FRW.TTErrorHandler.ExceptionManager.Publish(ex)
            Session("TTErrMsg") = FRW.TTErrorHandler.TTException.GetErrMsg(Err.Number, Err.Description, strLang, ex)
            Response.Redirect("/Includes/TTErrPage.aspx")
        End Try
    End Sub
#End Region

End Class
