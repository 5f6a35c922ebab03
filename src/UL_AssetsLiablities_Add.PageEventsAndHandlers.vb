' Runs the page lifecycle and the hidden-button postbacks of a data-entry screen that has two
' combo boxes and four date fields. Page_Load checks the login and the menu rights, then either
' builds the dataset, captions and schema on the first request or restores them from ViewState and
' storage on postbacks, and finally persists the entity collection and dataset for the next
' request. Client script sets ToolTxt or HdnErrMsgvalue and clicks hidden buttons, whose handlers
' dispatch toolbar actions or resolve a message the user has acknowledged. Flags shared across
' requests live in Session (evUsrId, BtnTriggered, keys prefixed by the page id) and ViewState
' (IsFromPostBack, IsFromEvent, PreTBAction). Every handler publishes exceptions, stores the
' message in Session("TTErrMsg") and redirects to the shared error page.
Imports System.Web
Imports System.Web.UI
Imports System.Xml
Imports System.Web.UI.WebControls
Imports System.Web.UI.HtmlControls
Imports WELNONOFRW.FRW.TTErrorHandler
Imports WELNONOFRW.FRW.TTDeveloper
Imports WELNONOFRW.FRW.TTAuditTrail
Imports WELNONOFRW.FRW.TTXMLMessage
Imports WELNONO.SAM
Imports WELNONO.DAL_WELNONO
Imports WELNONO.OM_CustInfo
Imports TTDateWeb.TTControl.TTDateWeb
Imports System.Threading
Partial Public Class UL_AssetsLiablities_Add
    Inherits System.Web.UI.Page

    Private Sub Page_Init(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Me.Init
        Try
            InitializeComponent()
        Catch ex As Exception
            ExceptionManager.Publish(ex)
            ' The Catch in VB fills the Err object, so Err.Number and Err.Description here
            ' describe ex.
            Session("TTErrMsg") = TTException.GetErrMsg(Err.Number, Err.Description, strlang, ex)
            Response.Redirect("/Includes/TTErrPage.aspx")
        End Try
    End Sub

    Private Sub Page_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Me.Load
        Dim StrSessionScript As String
        Dim StrMnuValid() As String
        Dim StrLoginScript As String
        Dim XmlCaptionDoc As XmlDocument
        Dim StrPrntTlBarAXN As String
        Dim ObjRtnVal As Object
        Try
            ' Session.Timeout is in minutes, so it is converted to milliseconds. For example, 20
            ' minutes gives 1,200,000 ms before FnSessionEnded runs in the browser.
            StrSessionScript = "<script language=javascript> window.setTimeout('FnSessionEnded()'," & Session.Timeout * 60 * 1000 & ")</script>"
            RegisterStartupScript("SessionExp", StrSessionScript)
            ' A missing or empty user id compares equal to "" here. The page then only registers
            ' the redirect to login, and the rest of the load, including the storage at the end,
            ' is skipped.
            If Session("evUsrId") = "" Then
                StrLoginScript = "<SCRIPT language='javascript'>FnLinkUp('/UI_login.aspx')</SCRIPT>"
                RegisterStartupScript("Login", StrLoginScript)
                Exit Sub
            End If
            If Not IsPostBack Then
                FnVerifyChildPage()
                FnInitScrSessions()
            Else
                ' On postbacks the child-page flag is read back from ViewState rather than
                ' verified again.
                IsChildPage = CBool(ViewState("IsChildPage"))
            End If
            Session("UNQID") = Session.SessionID
            ' The unique id is the session id, and the page id is the first part of
            ' HdnPageQryStrVal. A first element of "-1" means the menu is allowed; any other value
            ' is a denial whose message is in element 1.
            StrMnuValid = objSecurity.FuncisMnuValid(CStr(Session("UNQID")), CStr(Session("evUsrId")), FnRetPageHdnVal(HdnPageQryStrVal.Value, 1), FnDateTimeStamp(Global_asax.DateFormat), CStr(Session("evBrId")), CStr(Session("evJobRole")), StrErrMsg)
            If StrMnuValid(0) <> "-1" Then
                ' The first denial shows the message page and marks IsFromPostBack. The next
                ' postback then goes straight to ProcBtnUp instead of repeating the message.
                If ViewState("IsFromPostBack") = "True" Then
                    ProcBtnUp()
                    Exit Sub
                End If
                ViewState("IsFromPostBack") = "True"
                StrRtnErrMsg = StrMnuValid(1)
                FnShowMsgPage("PB", False)
                ' Stops the control events of this request from running after the denial message
                ' is shown.
                blnSkipPostBackEvents = True
                Exit Sub
            End If
            ' evScrType is a one-shot hand-off: it is copied to ViewState and the hidden field,
            ' then cleared so only this load consumes it.
            If Session("evScrType") <> Nothing And Trim(CStr(Session("evScrType"))) <> "" Then
                ViewState("ScrType") = Trim(CStr(Session("evScrType")))
                Session("evScrType") = ""
                HdnScrType.Value = Trim(CStr(ViewState("ScrType")))
            End If
            GetEntColFrmStorage()
            ProcRefreshSessions()
            ' Runs only when an earlier request stored a task group in ViewState.
            If ViewState("OMTaskGroup") <> Nothing Then ProcRegStartOMTask(CStr(ViewState("OMTaskGroup")), False)
            FnAsgnPrntValToOMProp()
            If Not IsPostBack Then
                BtnParent.Visible = False
                BtnClose.Visible = False
                ' An operation tag starting with "V" means view mode, so the dataset comes from
                ' session instead of being freshly initialised.
                If Left(FnRtnColValue("evOprtnTag"), 1) <> "V" Then
                    FnInitDataset()
                    procInitEntVar()
                Else
                    GetDsfldsFrmSession()
                End If
                ProcAsgnEntValues()
                StrXmlCaption = FnXMLforCaption()
                XmlCaptionDoc = New XmlDocument
                ' Captions are built as XML, filled with values, then cached in objOMan and
                ' ViewState so that postbacks can restore them without rebuilding.
                XmlCaptionDoc.LoadXml(StrXmlCaption)
                ProcAsgnValToCaptn(XmlCaptionDoc)
                StrXmlCaption = XmlCaptionDoc.InnerXml
                objOMan.ScrXmlCaption = StrXmlCaption
                ViewState("StrXmlCaption") = StrXmlCaption
                ' The schema of dsFlds is cached the same way for postbacks.
                StrDetXmlSchema = dsFlds.GetXmlSchema()
                objOMan.ScrXmlSchema = StrDetXmlSchema
                ViewState("StrDetXmlSchema") = StrDetXmlSchema
                objAudTrl.FnCallFrmUIInsertAudit(CStr(Session("UNQID")), "Screen", CStr(Session("evUsrId")), FnRetPageHdnVal(HdnPageQryStrVal.Value, 1), Format(Now.Date, Global_asax.DateFormat), "PageLoad")
                FnFillcombo(CBOTypes, "ALT")
                FnFillcombo(CBOAssetType, "AstLiab")
                ' Only text that parses as a date is reformatted to Global_asax.DateFormat; empty
                ' or invalid text is left unchanged.
                If IsDate(TTDvaluedDt.Text) Then TTDvaluedDt.Text = Format(CDate(TTDvaluedDt.Text), Global_asax.DateFormat)
                If IsDate(TTDAcquiredOn.Text) Then TTDAcquiredOn.Text = Format(CDate(TTDAcquiredOn.Text), Global_asax.DateFormat)
                If IsDate(TTDValidFrom.Text) Then TTDValidFrom.Text = Format(CDate(TTDValidFrom.Text), Global_asax.DateFormat)
                If IsDate(TTDValidTo.Text) Then TTDValidTo.Text = Format(CDate(TTDValidTo.Text), Global_asax.DateFormat)
                If Left(FnRtnColValue("evOprtnTag"), 1) = "V" Then ProcViewPgOpenAction()
                ' BtnTriggered is set by BtnParent_ServerClick or btnHdnErrMsg_ServerClick. It is
                ' removed before acting, so a refresh does not replay the action.
                If Not Session("BtnTriggered") Is Nothing Then
                    If Session("BtnTriggered") = "btnGetIt" Then
                        Session.Remove("BtnTriggered")
                        FnGetItAction()
                    ElseIf Session("BtnTriggered") = "BtnParent" Or Session("BtnTriggered") = "BtnUp" Then
                        Session.Remove("BtnTriggered")
                        Session.Remove("PrntIDs")
                        ' The second part of HdnPageQryStrVal is the page id that prefixes the
                        ' parent's session keys. With no stored toolbar action there is nothing to
                        ' restore, and the load ends without the storage calls at its end.
                        StrPrntTlBarAXN = CStr(Session(FnRetPageHdnVal(HdnPageQryStrVal.Value, 2) & "PrntTlBarAXN"))
                        If StrPrntTlBarAXN = "" Then
                            Exit Sub
                        End If
                        FnChangeColValues("evOprtnTag", StrPrntTlBarAXN, False)
                        GetEntColFrmStorage()
                        GetDsfldsFrmSession()
                        ' The parent's dataset is parked in Session("Dsflds") while the task and
                        ' toolbar action run. It is then taken back into dsFlds and the key is
                        ' removed, with FnRetriveFromDs run both before and after.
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
                ' Outside view mode, a child page shows the Parent button and rebuilds its dataset
                ' from session variables. A top-level page shows Close and cancels when the
                ' toolbar value is "Z" or empty.
                If Left(FnRtnColValue("evOprtnTag"), 1) <> "V" Then
                    If IsChildPage Then
                        BtnParent.Visible = True
                        FnInitDataset()
                        FnRetSessionVar()
                    Else
                        BtnClose.Visible = True
                        If ToolTxt.Value = "Z" Or ToolTxt.Value = "" Then ProcCancelAction()
                    End If
                    ObjRtnVal = FnPageInitFuncs()
                    ' "-1" means the initialisation succeeded. Otherwise the message page is keyed
                    ' by the first letter of the operation tag, and IsFromPostBack routes the
                    ' acknowledgement to ProcBtnUp.
                    If ObjRtnVal <> "-1" Then
                        ViewState("IsFromPostBack") = "True"
                        FnShowMsgPage(Left(FnRtnColValue("evOprtnTag"), 1), False)
                        Exit Sub
                    End If
                    FnRetriveFromDs()
                    ' Prepends the current toolbar value with a "#" separator; for example,
                    ' ToolTxt "A" and a hidden value "X" give "A#X".
                    HdnDynTlBrChange.Value = ToolTxt.Value & "#" & HdnDynTlBrChange.Value
                    ' Remembers the initial task group as the default for later requests.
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
            ' Every path that reaches here saves the entity collection and dataset for the next
            ' request; the early Exit Subs above skip this step.
            AsgnEntColintoStorage()
            AsgnDsfldsintoSession()
        Catch ex As Exception
            ExceptionManager.Publish(ex)
            Session("TTErrMsg") = TTException.GetErrMsg(Err.Number, Err.Description, strlang, ex)
            Response.Redirect("/Includes/TTErrPage.aspx")
        End Try
    End Sub

    Private blnSkipPostBackEvents As Boolean = False
    ''' <summary>
    ''' Returning before MyBase stops ASP.NET from dispatching the posted control's event, such as a
    ''' ServerClick handler, for this request.
    ''' </summary>
    Protected Overrides Sub RaisePostBackEvent(ByVal sourceControl As System.Web.UI.IPostBackEventHandler, ByVal eventArgument As String)
        If blnSkipPostBackEvents Then Exit Sub
        MyBase.RaisePostBackEvent(sourceControl, eventArgument)
    End Sub

    Private Sub Page_PreRender(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.PreRender
        Dim StrScript, StrPageId As String
        Try
            If Session("evUsrId") = "" Then Exit Sub
            StrPageId = FnRetPageHdnVal(HdnPageQryStrVal.Value, 2)
            If Not IsPostBack Then
                ' On the first render the page-scoped parent keys are cleared, so they are
                ' consumed only by the first load that reads them.
                If Not Session(StrPageId & "PrntTlBarAXN") Is Nothing Then Session.Remove(StrPageId & "PrntTlBarAXN")
                If Not Session(StrPageId & "CALLED") Is Nothing Then Session.Remove(StrPageId & "CALLED")
            End If
            ' FnExecuteTask(True) runs only when no earlier step of this request has registered an
            ' "ExecuteTask" startup script.
            If Not IsStartupScriptRegistered("ExecuteTask") Then FnExecuteTask(True)
            StrScript = "<script language=JavaScript>"
            ' The pieces join into "<script language=JavaScript>fnOnProcessEnd();</script>", which
            ' runs on every rendered response for a logged-in user.
            StrScript &= "fnOnProcessEnd();<"
            StrScript &= "/script>"
            RegisterStartupScript("OnProcessEnd", StrScript)
        Catch ex As Exception
            ExceptionManager.Publish(ex)
            Session("TTErrMsg") = TTException.GetErrMsg(Err.Number, Err.Description, strlang, ex)
            Response.Redirect("/Includes/TTErrPage.aspx")
        End Try
    End Sub

    Private Sub btnToolHidden_ServerClick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnToolHidden.ServerClick
        Try
            If Session("evUsrId") = "" Then Exit Sub
            ' The client puts the toolbar action code in ToolTxt before clicking, and the trimmed
            ' code is dispatched with False as the second argument.
            FnToolbarActions(ToolTxt.Value.Trim(), False)
        Catch ex As Exception
            ExceptionManager.Publish(ex)
            Session("TTErrMsg") = TTException.GetErrMsg(Err.Number, Err.Description, strlang, ex)
            Response.Redirect("/Includes/TTErrPage.aspx")
        End Try
    End Sub

    Private Sub btnHidden_ServerClick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnHidden.ServerClick
        Dim ObjRtnVal As Object
        Dim StrScript As String
        Try
            If Session("evUsrId") = "" Then Exit Sub
            btnHidden.Attributes.Add("OnServerClick", "fnOnProcessStart();")
            ' A result other than "-1" shows the message page and stores "True#btnHidden".
            ' btnHdnErrMsg_ServerClick later splits that value and refocuses btnHidden once the
            ' message is acknowledged.
            ObjRtnVal = FnUIEventRtnFuncs("btnHidden", "ServerClick")
            If ObjRtnVal <> "-1" Then
                ViewState("IsFromEvent") = "True#btnHidden"
                FnShowMsgPage(ToolTxt.Value.Trim(), False)
                FnGetOMTaskGroup(dsFlds)
                Exit Sub
            End If
            FnRetriveFromDs()
            FnAssgnSessValFrmOM()
            ' A non-empty evOMSplValue is registered verbatim as a startup script.
            If FnRtnColValue("evOMSplValue") <> "" Then
                StrScript = FnRtnColValue("evOMSplValue")
                RegisterStartupScript("btnHidden", StrScript)
            End If
        Catch ex As Exception
            ExceptionManager.Publish(ex)
            Session("TTErrMsg") = TTException.GetErrMsg(Err.Number, Err.Description, strlang, ex)
            Response.Redirect("/Includes/TTErrPage.aspx")
        End Try
    End Sub

    Private Sub btnGHUHidden_ServerClick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnGHUHidden.ServerClick
        Try
            If Session("evUsrId") = "" Then Exit Sub
            ' A value of "1" resets both the current and previous toolbar values to "Z" and
            ' reverts to the previous action; any other value performs the GHU toolbar action.
            If HdnErrMsgvalue.Value = "1" Then
                ToolTxt.Value = "Z"
                PrevToolTxt.Value = "Z"
                FnChangeToPreTBAction()
            Else
                FnGHUToolBarAction(ToolTxt.Value.Trim(), False)
            End If
        Catch ex As Exception
            ExceptionManager.Publish(ex)
            Session("TTErrMsg") = TTException.GetErrMsg(Err.Number, Err.Description, strlang, ex)
            Response.Redirect("/Includes/TTErrPage.aspx")
        End Try
    End Sub

    Private Sub BtnParent_ServerClick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtnParent.ServerClick
        Try
            If Session("evUsrId") = "" Then Exit Sub
            ' BtnTriggered is set after ProcBtnUp so that the parent page's first load, in
            ' Page_Load, replays the Parent action once.
            ProcBtnUp()
            Session("BtnTriggered") = "BtnParent"
        Catch ex As Exception
            ExceptionManager.Publish(ex)
            Session("TTErrMsg") = TTException.GetErrMsg(Err.Number, Err.Description, strlang, ex)
            Response.Redirect("/Includes/TTErrPage.aspx")
        End Try
    End Sub

    Private Sub BtnClose_ServerClick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtnClose.ServerClick
        Try
            If Session("evUsrId") = "" Then Exit Sub
            ProcBtnClose()
        Catch ex As Exception
            ExceptionManager.Publish(ex)
            Session("TTErrMsg") = TTException.GetErrMsg(Err.Number, Err.Description, strlang, ex)
            Response.Redirect("/Includes/TTErrPage.aspx")
        End Try
    End Sub

    Private Sub btnGetIt_ServerClick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnGetIt.ServerClick
        Try
            If Session("evUsrId") = "" Then Exit Sub
            FnGetIt()
        Catch ex As Exception
            ExceptionManager.Publish(ex)
            Session("TTErrMsg") = TTException.GetErrMsg(Err.Number, Err.Description, strlang, ex)
            Response.Redirect("/Includes/TTErrPage.aspx")
        End Try
    End Sub

    Private Sub btnHdnErrMsg_ServerClick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnHdnErrMsg.ServerClick
        Dim StrErrMsgVal As String
        Dim StrEventParts() As String
        Try
            If Session("evUsrId") = "" Then Exit Sub
            StrErrMsgVal = HdnErrMsgvalue.Value
            ' "Y" means the user accepted an overridable message. The toolbar action is re-run
            ' with override allowed under the previous operation tag, and the hidden value is
            ' cleared so it is not reused.
            If StrErrMsgVal = "Y" Then
                blnAllowOverride = True
                FnChangeColValues("evOprtnTag", CStr(ViewState("PreTBAction")), False)
                FnToolbarActions(ToolTxt.Value.Trim(), True)
                HdnErrMsgvalue.Value = ""
            Else
                ' This acknowledges a message shown with IsFromPostBack, from a menu denial or a
                ' failed initialisation. The page goes up, a child page leaves BtnUp for its
                ' parent's load, and the flag is reset.
                If ViewState("IsFromPostBack") = "True" Then
                    ProcBtnUp()
                    If IsChildPage Then Session("BtnTriggered") = "BtnUp"
                    ViewState("IsFromPostBack") = "False"
                    Exit Sub
                End If
                If Not IsNothing(ViewState("IsFromEvent")) Then
                    ' Splitting "True#btnHidden" gives the two parts "True" and "btnHidden", so
                    ' the flag becomes "True" and focus returns to btnHidden. A value without "#"
                    ' gives one part and stays unchanged.
                    StrEventParts = ViewState("IsFromEvent").Split("#")
                    Select Case StrEventParts.Length
                        Case 0
                            ViewState("IsFromEvent") = "False"
                        Case 1
                            ViewState("IsFromEvent") = StrEventParts(0)
                        Case 2
                            ViewState("IsFromEvent") = StrEventParts(0)
                            SetFocus(StrEventParts(1))
                    End Select
                End If
                If ViewState("IsFromEvent") <> "True" Then
                    ' After a "C" action that returned a Process-type message on a page with a
                    ' child page, the current operation tag is kept in OprtnTagTemp and "M"
                    ' becomes the action to restore.
                    If ToolTxt.Value = "C" Then
                        If FnIsMsgTypeExist(ViewState("StrRtnErrMsg"), UCase("Process")) Then
                            If blnHasChildPage Then
                                ViewState("OprtnTagTemp") = FnRtnColValue("evOprtnTag")
                                ViewState("PreTBAction") = "M"
                            End If
                        End If
                    End If
                    ' Restores the form, the operation tag and the toolbar to the action that was
                    ' active before the message.
                    FnRetriveFromDs()
                    FnChangeColValues("evOprtnTag", CStr(ViewState("PreTBAction")), False)
                    ToolTxt.Value = CStr(ViewState("PreTBAction"))
                    FnRecModifyStatus(True)
                    FnChangeToPreTBAction()
                Else
                    ' A message raised by a control event only clears the flag and leaves the form
                    ' as it is.
                    ViewState("IsFromEvent") = "False"
                End If
            End If
        Catch ex As Exception
            ExceptionManager.Publish(ex)
            Session("TTErrMsg") = TTException.GetErrMsg(Err.Number, Err.Description, strlang, ex)
            Response.Redirect("/Includes/TTErrPage.aspx")
        End Try
    End Sub

    Private Sub Page_Unload(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Unload
        Try
            ' Page-level fields are reset when the request ends, so anything needed on the next
            ' request must already be in Session or ViewState by this point.
            ActionTag = Nothing
            objErr = Nothing
            objTdll = Nothing
            objUIFunctions = Nothing
            StrSeperator = Nothing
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
            objOMan = Nothing
            IsChildPage = False
            blnHasChildPage = False
            StrOpenPageName = Nothing
            StrAddPageName = Nothing
        Catch ex As Exception
            ExceptionManager.Publish(ex)
            Session("TTErrMsg") = TTException.GetErrMsg(Err.Number, Err.Description, strlang, ex)
            Response.Redirect("/Includes/TTErrPage.aspx")
        End Try
    End Sub
End Class
