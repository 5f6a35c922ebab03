' Runs the page life cycle and the server-side button events for this investment view page.
' Page_Load checks the login and menu permission. On the first request it builds or restores the
' entity collection, the field dataset, the caption XML and the schema. On postbacks it restores
' them from view state and session, and at the end it writes them back to storage. The event
' handlers route toolbar, hidden-button and message-box answers into shared helpers, and PreRender
' registers the closing client scripts. State passes between requests through ViewState keys
' (IsFromPostBack, PreTBAction, IsFromEvent) and through session keys prefixed with the page id.
Imports System.Web.UI
Imports System.Web.UI.WebControls
Imports System.Web.UI.HtmlControls
Imports DAL_CustInfo
Imports WELNONOFRW
Imports WELNONO.DAL_WELNONO
Imports OM_CustInfo
Imports WELNONOFRW.FRW
Imports WELNONO.SAM


Partial Public Class UL_GOIInvestments_View
    Inherits System.Web.UI.Page

    ''' <summary>
    ''' Per-request fields; Page_Unload resets several of them, along with shared helpers, when the
    ''' page is torn down.
    ''' </summary>
    Dim strlang As String
    Dim StrRtnErrMsg As String
    Dim StrXmlCaption As String
    Dim StrDetXmlSchema As String
    Dim dsFlds As DataSet
    Dim ColnEntVar() As Collection
    Dim StrScrType As String
    ''' <summary>
    ''' On postbacks this is restored from ViewState("IsChildPage"). It decides whether BtnParent or
    ''' BtnClose is shown and whether a message answer records BtnUp in session.
    ''' </summary>
    Dim IsChildPage As Boolean

    ''' <summary>
    ''' Declared WithEvents so the Handles clauses below can bind their ServerClick events.
    ''' </summary>
    Protected WithEvents BtnParent As System.Web.UI.HtmlControls.HtmlInputButton
    Protected WithEvents BtnClose As System.Web.UI.HtmlControls.HtmlInputButton
    Protected WithEvents btnGetIt As System.Web.UI.HtmlControls.HtmlInputButton
    Protected WithEvents HdnPageQryStrVal As System.Web.UI.HtmlControls.HtmlInputHidden
    Protected WithEvents HdnScrType As System.Web.UI.HtmlControls.HtmlInputHidden
    Protected WithEvents HdnErrMsgvalue As System.Web.UI.HtmlControls.HtmlInputHidden
    Protected WithEvents ToolTxt As System.Web.UI.HtmlControls.HtmlInputHidden
    Protected WithEvents PrevToolTxt As System.Web.UI.HtmlControls.HtmlInputHidden
    Protected WithEvents HdnDynTlBrChange As System.Web.UI.HtmlControls.HtmlInputHidden
    Protected WithEvents btnHidden As System.Web.UI.HtmlControls.HtmlInputButton

    Private Sub Page_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Load
        Dim StrScript As String
        Dim StrMnuValid() As String
        Dim StrLogin As String
        Dim XmlDoc As System.Xml.XmlDocument
        Dim StrPrntAxn As String
        Dim ObjRtnVal As Object
        Try
            ' Converts the session timeout from minutes to milliseconds, e.g. 20 minutes gives
            ' 20*60*1000 = 1200000, so the client calls FnSessionEnded when the server session
            ' would expire.
            StrScript = "<script language=javascript> window.setTimeout('FnSessionEnded()'," & CStr(Session.Timeout * 60 * 1000) & ")</script>"
            RegisterStartupScript("SessionExp", StrScript)
            ' A missing key also passes this test, since VB compares Nothing equal to an empty
            ' string. The login redirect script is registered and button events are suppressed, so
            ' no handler runs without a user.
            If Session("evUsrId") = "" Then
                StrLogin = "<SCRIPT language='javascript'>FnLinkUp('/UI_login.aspx')</SCRIPT>"
                RegisterStartupScript("Login", StrLogin)
                blnSkipPostBackEvents = True
                Exit Sub
            End If
            ' The first request does the child-page check and the screen session setup; later
            ' requests only read the stored child flag back.
            If Not IsPostBack Then
                FnVerifyChildPage()
                FnInitScrSessions()
            Else
                IsChildPage = CBool(ViewState("IsChildPage"))
            End If
            ' The session id is used as the unique id passed to the security and audit calls.
            Session("UNQID") = Session.SessionID
            StrMnuValid = objSecurity.FuncisMnuValid(CStr(Session("UNQID")), CStr(Session("evUsrId")), FnRetPageHdnVal(HdnPageQryStrVal.Value, 1), FnDateTimeStamp(Global_asax.DateFormat), CStr(Session("evBrId")), CStr(Session("evJobRole")), StrErrMsg)
            ' Element 0 equal to "-1" means the menu check passed. Otherwise, the first failing
            ' request shows the message in element 1 and marks IsFromPostBack. A later failing
            ' request that sees the mark calls ProcBtnUp instead.
            If StrMnuValid(0) <> "-1" Then
                If ViewState("IsFromPostBack") = "True" Then
                    ProcBtnUp()
                    Exit Sub
                End If
                ViewState("IsFromPostBack") = "True"
                StrRtnErrMsg = StrMnuValid(1)
                FnShowMsgPage("PB", False)
                blnSkipPostBackEvents = True
                Exit Sub
            End If
            ' The screen type arrives once through session. It is copied into ViewState and the
            ' hidden field, then cleared so it does not carry over to another screen.
            If Session("evScrType") <> Nothing And Trim(CStr(Session("evScrType"))) <> "" Then
                ViewState("ScrType") = Trim(CStr(Session("evScrType")))
                Session("evScrType") = ""
                HdnScrType.Value = Trim(CStr(ViewState("ScrType")))
            End If
            ' The entity collection must be loaded before FnRtnColValue reads evOprtnTag below.
            GetEntColFrmStorage()
            ProcRefreshSessions()
            If Not IsPostBack Then
                If Not IsChildPage Then BtnParent.Visible = False
                BtnClose.Visible = False
                ' When the operation tag does not start with "V", a fresh dataset and entity
                ' variables are built. Otherwise the dataset is restored from session.
                If Left(FnRtnColValue("evOprtnTag"), 1) <> "V" Then
                    FnInitDataset()
                    procInitEntVar()
                Else
                    GetDsfldsFrmSession()
                End If
                ProcAsgnEntValues()
                ' The caption XML is parsed so ProcAsgnValToCaptn can edit the document, then
                ' serialised back. It is kept in objOMan and ViewState so postbacks (see the Else
                ' branch) reuse it without rebuilding.
                StrXmlCaption = FnXMLforCaption()
                XmlDoc = New System.Xml.XmlDocument
                XmlDoc.LoadXml(StrXmlCaption)
                ProcAsgnValToCaptn(XmlDoc)
                StrXmlCaption = XmlDoc.InnerXml
                objOMan.ScrXmlCaption = StrXmlCaption
                ViewState("StrXmlCaption") = StrXmlCaption
                ' The schema of the field dataset is saved the same way for postbacks.
                StrDetXmlSchema = dsFlds.GetXmlSchema()
                objOMan.ScrXmlSchema = StrDetXmlSchema
                ViewState("StrDetXmlSchema") = StrDetXmlSchema
                objAudTrl.FnCallFrmUIInsertAudit(CStr(Session("UNQID")), "Screen", CStr(Session("evUsrId")), FnRetPageHdnVal(HdnPageQryStrVal.Value, 1), Format(Now.Date, Global_asax.DateFormat), "PageLoad")
                If Left(FnRtnColValue("evOprtnTag"), 1) = "V" Then ProcViewPgOpenAction()
                ' BtnTriggered is set by a previous request's handler (BtnParent_ServerClick or
                ' the message answer). It is removed before use so the replay happens only once.
                If Not Session("BtnTriggered") Is Nothing Then
                    If Session("BtnTriggered") = "btnGetIt" Then
                        Session.Remove("BtnTriggered")
                        FnGetItAction()
                    ElseIf Session("BtnTriggered") = "BtnParent" Or Session("BtnTriggered") = "BtnUp" Then
                        Session.Remove("BtnTriggered")
                        Session.Remove("PrntIDs")
                        ' Reads the parent toolbar action saved under this page's id. Returning
                        ' when it is empty also skips the storage writes at the end of the method.
                        StrPrntAxn = CStr(Session(FnRetPageHdnVal(HdnPageQryStrVal.Value, 2) & "PrntTlBarAXN"))
                        If StrPrntAxn = "" Then
                            Exit Sub
                        End If
                        FnChangeColValues("evOprtnTag", StrPrntAxn, False)
                        GetEntColFrmStorage()
                        GetDsfldsFrmSession()
                        ' Session("Dsflds") temporarily holds this page's stored dataset. The
                        ' toolbar action runs, then dsFlds is reloaded from that copy and the key
                        ' is removed.
                        Session("Dsflds") = Session(FnRetPageHdnVal(HdnPageQryStrVal.Value, 2) & "Dsflds")
                        FnExecuteTask(False)
                        FnRetriveFromDs()
                        ToolTxt.Value = CStr(Session(FnRetPageHdnVal(HdnPageQryStrVal.Value, 2) & "PrntTlBarAXN"))
                        FnToolbarActions(ToolTxt.Value, True)
                        dsFlds = CType(Session("Dsflds"), DataSet)
                        Session.Remove("Dsflds")
                        FnRetriveFromDs()
                    End If
                End If
                ' Child pages show BtnParent and reinitialise their data. Top-level pages show
                ' Close and cancel when the toolbar code is "Z" or empty.
                If Left(FnRtnColValue("evOprtnTag"), 1) <> "V" Then
                    If IsChildPage Then
                        BtnParent.Visible = True
                        FnInitDataset()
                        FnRetSessionVar()
                    Else
                        BtnClose.Visible = True
                        If ToolTxt.Value = "Z" Or ToolTxt.Value = "" Then ProcCancelAction()
                    End If
                    ' As with the menu check, "-1" means success. Any other value shows the
                    ' message page and marks IsFromPostBack so the message answer goes up a level.
                    ObjRtnVal = FnPageInitFuncs()
                    If ObjRtnVal <> "-1" Then
                        ViewState("IsFromPostBack") = "True"
                        FnShowMsgPage(Left(FnRtnColValue("evOprtnTag"), 1), False)
                        Exit Sub
                    End If
                    FnRetriveFromDs()
                    ' Prepends the current toolbar code and "#", e.g. ToolTxt "A" with an existing
                    ' value "X" gives "A#X".
                    HdnDynTlBrChange.Value = ToolTxt.Value & "#" & HdnDynTlBrChange.Value
                    ViewState("DefaultOMTask") = ViewState("OMTaskGroup")
                End If
            Else
                StrDetXmlSchema = CStr(ViewState("StrDetXmlSchema"))
                StrXmlCaption = CStr(ViewState("StrXmlCaption"))
                objOMan.ScrXmlCaption = StrXmlCaption
                objOMan.ScrXmlSchema = StrDetXmlSchema
                GetEntColFrmStorage()
                GetDsfldsFrmSession()
            End If
            ' Every path that reaches here persists the entity collection and dataset for the next
            ' request.
            AsgnEntColintoStorage()
            AsgnDsfldsintoSession()
        Catch ex As Exception
            WELNONOFRW.FRW.TTErrorHandler.ExceptionManager.Publish(ex)
            Session("TTErrMsg") = WELNONOFRW.FRW.TTErrorHandler.TTException.GetErrMsg(Err.Number, Err.Description, strlang, ex)
            Response.Redirect("/Includes/TTErrPage.aspx")
        End Try
    End Sub

    ''' <summary>
    ''' Set by Page_Load when it has already redirected to login or shown a message; a new page
    ''' instance starts each request with False.
    ''' </summary>
    Private blnSkipPostBackEvents As Boolean = False
    ''' <summary>
    ''' When the flag is set, control postback events such as ServerClick are not raised for this
    ''' request.
    ''' </summary>
    Protected Overrides Sub RaisePostBackEvent(ByVal sourceControl As System.Web.UI.IPostBackEventHandler, ByVal eventArgument As String)
        If blnSkipPostBackEvents Then Exit Sub
        MyBase.RaisePostBackEvent(sourceControl, eventArgument)
    End Sub

    Private Sub Page_PreRender(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.PreRender
        Dim StrScript As String
        Dim StrPageId As String
        Try
            ' The page id prefixes the session keys that the parent and child pages share.
            StrPageId = FnRetPageHdnVal(HdnPageQryStrVal.Value, 2)
            If Not IsPostBack Then
                ' Only on the first request, these keys are removed after Page_Load has consumed
                ' them so a later load does not act on them again.
                If Not Session(StrPageId & "PrntTlBarAXN") Is Nothing Then Session.Remove(StrPageId & "PrntTlBarAXN")
                If Not Session(StrPageId & "CALLED") Is Nothing Then Session.Remove(StrPageId & "CALLED")
            End If
            ' Runs the task here unless an earlier step already registered the ExecuteTask script
            ' this request.
            If Not IsStartupScriptRegistered("ExecuteTask") Then FnExecuteTask(True)
            If ViewState("OMTaskGroup") <> Nothing Then ProcRegStartOMTask(CStr(ViewState("OMTaskGroup")), False)
            StrScript = "<script language=JavaScript>"
            ' The pieces join into "<script language=JavaScript>fnOnProcessEnd();</script>",
            ' registered on every request so the client runs fnOnProcessEnd after the page loads.
            StrScript += "fnOnProcessEnd();<"
            StrScript += "/script>"
            RegisterStartupScript("OnProcessEnd", StrScript)
        Catch ex As Exception
            WELNONOFRW.FRW.TTErrorHandler.ExceptionManager.Publish(ex)
            Session("TTErrMsg") = WELNONOFRW.FRW.TTErrorHandler.TTException.GetErrMsg(Err.Number, Err.Description, strlang, ex)
            Response.Redirect("/Includes/TTErrPage.aspx")
        End Try
    End Sub

    Private Sub btnToolHidden_ServerClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnToolHidden.ServerClick
        Try
            ' The trimmed toolbar code from the hidden field drives the action; False is the
            ' second argument, where Page_Load's replay passes True.
            FnToolbarActions(ToolTxt.Value.Trim(), False)
        Catch ex As Exception
            WELNONOFRW.FRW.TTErrorHandler.ExceptionManager.Publish(ex)
            Session("TTErrMsg") = WELNONOFRW.FRW.TTErrorHandler.TTException.GetErrMsg(Err.Number, Err.Description, strlang, ex)
            Response.Redirect("/Includes/TTErrPage.aspx")
        End Try
    End Sub

    Private Sub btnHidden_ServerClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnHidden.ServerClick
        Dim ObjRtnVal As Object
        Dim StrScript As String
        Try
            ' Adds the attribute on each click, so it is rendered in the response to this
            ' postback.
            btnHidden.Attributes.Add("OnServerClick", "fnOnProcessStart();")
            ObjRtnVal = FnUIEventRtnFuncs("btnHidden", "ServerClick")
            ' Any value other than "-1" is a message. "True#btnHidden" is stored so the message
            ' answer handler can restore focus to btnHidden afterwards.
            If ObjRtnVal <> "-1" Then
                ViewState("IsFromEvent") = "True#btnHidden"
                FnShowMsgPage(ToolTxt.Value.Trim(), False)
                FnGetOMTaskGroup(dsFlds)
                Exit Sub
            End If
            FnRetriveFromDs()
            FnAssgnSessValFrmOM()
            ' A special value from the object manager is sent to the client as a startup script
            ' under the btnHidden key.
            If FnRtnColValue("evOMSplValue") <> "" Then
                StrScript = FnRtnColValue("evOMSplValue")
                RegisterStartupScript("btnHidden", StrScript)
            End If
        Catch ex As Exception
            WELNONOFRW.FRW.TTErrorHandler.ExceptionManager.Publish(ex)
            Session("TTErrMsg") = WELNONOFRW.FRW.TTErrorHandler.TTException.GetErrMsg(Err.Number, Err.Description, strlang, ex)
            Response.Redirect("/Includes/TTErrPage.aspx")
        End Try
    End Sub

    Private Sub btnGHUHidden_ServerClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnGHUHidden.ServerClick
        Try
            ' An answer of "1" resets both toolbar codes to "Z" and returns to the previous
            ' toolbar state instead of running the GHU action.
            If HdnErrMsgvalue.Value = "1" Then
                ToolTxt.Value = "Z"
                PrevToolTxt.Value = "Z"
                FnChangeToPreTBAction()
            Else
                FnGHUToolBarAction(ToolTxt.Value.Trim(), False)
            End If
        Catch ex As Exception
            WELNONOFRW.FRW.TTErrorHandler.ExceptionManager.Publish(ex)
            Session("TTErrMsg") = WELNONOFRW.FRW.TTErrorHandler.TTException.GetErrMsg(Err.Number, Err.Description, strlang, ex)
            Response.Redirect("/Includes/TTErrPage.aspx")
        End Try
    End Sub

    Private Sub BtnParent_ServerClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles BtnParent.ServerClick
        Try
            ProcBtnUp()
            ' Recorded after going up so the next first-request Page_Load replays the parent
            ' toolbar action.
            Session("BtnTriggered") = "BtnParent"
        Catch ex As Exception
            WELNONOFRW.FRW.TTErrorHandler.ExceptionManager.Publish(ex)
            Session("TTErrMsg") = WELNONOFRW.FRW.TTErrorHandler.TTException.GetErrMsg(Err.Number, Err.Description, strlang, ex)
            Response.Redirect("/Includes/TTErrPage.aspx")
        End Try
    End Sub

    Private Sub BtnClose_ServerClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles BtnClose.ServerClick
        Try
            ProcBtnClose()
        Catch ex As Exception
            WELNONOFRW.FRW.TTErrorHandler.ExceptionManager.Publish(ex)
            Session("TTErrMsg") = WELNONOFRW.FRW.TTErrorHandler.TTException.GetErrMsg(Err.Number, Err.Description, strlang, ex)
            Response.Redirect("/Includes/TTErrPage.aspx")
        End Try
    End Sub

    Private Sub btnGetIt_ServerClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnGetIt.ServerClick
        Try
            FnGetIt()
        Catch ex As Exception
            WELNONOFRW.FRW.TTErrorHandler.ExceptionManager.Publish(ex)
            Session("TTErrMsg") = WELNONOFRW.FRW.TTErrorHandler.TTException.GetErrMsg(Err.Number, Err.Description, strlang, ex)
            Response.Redirect("/Includes/TTErrPage.aspx")
        End Try
    End Sub

    ''' <summary>
    ''' Handles the answer to a message shown earlier. HdnErrMsgvalue holds the user's reply, and
    ''' ViewState holds the message text and the toolbar action to return to.
    ''' </summary>
    Private Sub btnHdnErrMsg_ServerClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnHdnErrMsg.ServerClick
        Dim blnCancel As Boolean
        Dim StrValue As String
        Dim StrPageId As String
        Dim StrArr() As String
        Try
            blnCancel = False
            StrValue = HdnErrMsgvalue.Value
            ' A "Y" reply to a BRExceptions message allows override, restores the previous
            ' operation tag and reruns the toolbar action.
            If StrValue = "Y" And FnIsMsgTypeExist(ViewState("StrRtnErrMsg"), UCase("BRExceptions")) Then
                blnAllowOverride = True
                FnChangeColValues("evOprtnTag", CStr(ViewState("PreTBAction")), False)
                FnToolbarActions(ToolTxt.Value.Trim(), True)
                HdnErrMsgvalue.Value = ""
            Else
                ' The message came from Page_Load, so the page goes up a level. It flags BtnUp for
                ' child pages and clears this page's stored entities and dataset.
                If ViewState("IsFromPostBack") = "True" Then
                    ProcBtnUp()
                    If IsChildPage Then Session("BtnTriggered") = "BtnUp"
                    ViewState("IsFromPostBack") = "False"
                    StrPageId = FnRetPageHdnVal(HdnPageQryStrVal.Value, 2)
                    Session(StrPageId & "EntColl") = Nothing
                    Session(StrPageId & "Dsflds") = Nothing
                    Exit Sub
                End If
                ' Splits the marker set by an event, e.g. "True#btnHidden" gives "True" and focus
                ' on btnHidden; with any other count of parts the value is left as it was.
                If Not IsNothing(ViewState("IsFromEvent")) Then
                    StrArr = ViewState("IsFromEvent").Split("#")
                    Select Case StrArr.Length
                        Case 0
                            ViewState("IsFromEvent") = "False"
                        Case 1
                            ViewState("IsFromEvent") = StrArr(0)
                        Case 2
                            ViewState("IsFromEvent") = StrArr(0)
                            SetFocus(StrArr(1))
                    End Select
                End If
                ' Not from an event, so the page returns to the previous toolbar state after the
                ' message.
                If ViewState("IsFromEvent") <> "True" Then
                    ' For a "C" action with a Process message, "N" cancels; otherwise a page with
                    ' a child keeps its operation tag and returns to "M".
                    If ToolTxt.Value = "C" Then
                        If FnIsMsgTypeExist(ViewState("StrRtnErrMsg"), UCase("Process")) Then
                            If StrValue = "N" Then
                                blnCancel = True
                            ElseIf blnHasChildPage Then
                                ViewState("OprtnTagTemp") = FnRtnColValue("evOprtnTag")
                                ViewState("PreTBAction") = "M"
                            End If
                        End If
                    End If
                    FnRetriveFromDs()
                    If blnCancel Then
                        ViewState("PreTBAction") = "Z"
                        ProcCancelAction()
                    ElseIf StrScrType = "V" And ViewState("PreTBAction") = "V" Then
                        ViewState("PreTBAction") = "Z"
                        FnChangeColValues("evOprtnTag", CStr(ViewState("PreTBAction")), False)
                        FnToolbarActions(CStr(ViewState("PreTBAction")), True)
                    End If
                    ' On every branch here, the operation tag and toolbar code end up equal to
                    ' PreTBAction before the page returns to that action.
                    FnChangeColValues("evOprtnTag", CStr(ViewState("PreTBAction")), False)
                    ToolTxt.Value = CStr(ViewState("PreTBAction"))
                    FnRecModifyStatus(True)
                    FnChangeToPreTBAction()
                Else
                    ' Clears the event marker so the next message answer takes the toolbar path.
                    ViewState("IsFromEvent") = "False"
                End If
            End If
        Catch ex As Exception
            WELNONOFRW.FRW.TTErrorHandler.ExceptionManager.Publish(ex)
            Session("TTErrMsg") = WELNONOFRW.FRW.TTErrorHandler.TTException.GetErrMsg(Err.Number, Err.Description, strlang, ex)
            Response.Redirect("/Includes/TTErrPage.aspx")
        End Try
    End Sub

    ''' <summary>
    ''' Runs after rendering; it drops helper references and resets the flags so nothing carries
    ''' into a later use of these fields.
    ''' </summary>
    Private Sub Page_Unload(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Unload
        Try
            objOMan = Nothing
            objTdll = Nothing
            objUIFunctions = Nothing
            StrSeperator = Nothing
            objErr = Nothing
            strlang = Nothing
            dsXML = Nothing
            StrErrMsg = Nothing
            blnAllowOverride = False
            StrRtnErrMsg = Nothing
            StrXmlCaption = Nothing
            StrDetXmlSchema = Nothing
            dsFlds = Nothing
            objAudTrl = Nothing
            objSecurity = Nothing
            ObjWELNONO = Nothing
            objXmlMsg = Nothing
            ObjOmMgr = Nothing
            ColnEntVar = Nothing
            blnHasChildPage = False
            StrOpenPageName = Nothing
            StrAddPageName = Nothing
        Catch ex As Exception
            WELNONOFRW.FRW.TTErrorHandler.ExceptionManager.Publish(ex)
            Session("TTErrMsg") = WELNONOFRW.FRW.TTErrorHandler.TTException.GetErrMsg(Err.Number, Err.Description, strlang, ex)
            Response.Redirect("/Includes/TTErrPage.aspx")
        End Try
    End Sub

End Class
