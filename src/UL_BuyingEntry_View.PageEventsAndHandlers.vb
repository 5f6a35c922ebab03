' Runs the page lifecycle and postback handlers for a buying-entry web screen. Page_Load first
' checks the login and menu permission. On first load it builds and caches the caption XML and the
' dataset schema, replays a parent or child toolbar action flagged in Session("BtnTriggered"), and
' runs the page-init functions. On postback it restores that cached state from ViewState and
' Session instead. PreRender clears one-shot session keys and emits the task and process-end
' scripts. The hidden and toolbar buttons route actions through FnToolbarActions, and btnHdnErrMsg
' acts on the user's reply to a message page.
#Region "Imports"
Imports System
Imports System.Web
Imports System.Web.UI
Imports System.Web.UI.WebControls
Imports System.Web.UI.HtmlControls
Imports System.data.SqlClient
Imports System.Web.HttpContext
Imports System.web.Page
Imports System.text
Imports ED = System.IO
Imports System.Drawing.Color
Imports System.web.UI.Control
Imports System.Threading
Imports System.Web.UI.ScriptManager
Imports OM_CustInfo
Imports WELNONO.DAL_WELNONO
Imports WELNONOFRW.FRW.TTXMLMessage

Imports WELNONOFRW.FRW.TTAuditTrail
Imports System.Data
#End Region

#Region " Enterprise Designer generated code "
Partial Public Class UL_BuyingEntry_View
    Inherits System.Web.UI.Page

    'Entity Variables & Related stuff

#Region " Page Load "

    'This Sub is used to check the security for the screen when a new user press the URL of the screen directly.      

    Private Sub Page_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Dim StrEventHndlr As String
        Dim StrResult() As String
        Dim SCRIPT_LOGIN As String
        Dim xmlDoc As System.Xml.XmlDocument
        Try
            ' Session.Timeout is in minutes, so multiplying by 60 and 1000 gives milliseconds. For
            ' example, 20 minutes becomes 1,200,000 ms, after which the client-side FnSessionEnded
            ' runs.
            StrEventHndlr = "<script language=javascript> window.setTimeout('FnSessionEnded()'," & CStr(Session.Timeout * 60 * 1000) & ")</script>"
            RegisterStartupScript("SessionExp", StrEventHndlr)

            ' An empty user id means nobody is logged in. The script sends the browser to the
            ' login page, and the skip flag stops RaisePostBackEvent, so no button handler runs on
            ' this request.
            If Session("evUsrId") = "" Then
                SCRIPT_LOGIN = "<SCRIPT language='javascript'>FnLinkUp('/UI_login.aspx')</SCRIPT>"
                'to go to login screen if the user not logged in
                RegisterStartupScript("Login", SCRIPT_LOGIN)
                blnSkipPostBackEvents = True
                Exit Sub
            End If
            ' On first load the page decides whether it was opened as a child and sets up its
            ' screen sessions. On postback, IsChildPage is read back from ViewState because page
            ' fields do not survive between requests.
            If Not IsPostBack Then

                FnVerifyChildPage()
                FnInitScrSessions()

            Else
                IsChildPage = ViewState("IsChildPage")
            End If

            ' The session id serves as the unique id, and the screen id is the first part of the
            ' hidden query-string value. Any first result element other than "-1" is handled as a
            ' failed menu check.
            Session("UNQID") = Session.SessionID
            StrResult = objSecurity.FuncisMnuValid(Session("UNQID"), Session("evUsrId"), FnRetPageHdnVal(HdnPageQryStrVal.Value, 1), FnDateTimeStamp(Global_asax.DateFormat), Session("evBrId"), Session("evJobRole"), StrErrMsg)
            If Not StrResult(0) = "-1" Then

                ' On the first failure the message page shows StrResult(1) and IsFromPostBack is
                ' set. A later request that fails again goes straight up to the parent via
                ' ProcBtnUp.
                If ViewState("IsFromPostBack") = "True" Then
                    ProcBtnUp()
                    Exit Sub
                Else
                    ViewState("IsFromPostBack") = "True"
                    StrRtnErrMsg = StrResult(1)
                    FnShowMsgPage("PB", False)
                    blnSkipPostBackEvents = True
                    Exit Sub
                End If
            End If

            ' The screen type arrives once through Session. It is copied into ViewState and the
            ' hidden field, then the session value is blanked so the next screen opened does not
            ' inherit it.
            If Session("evScrType") <> Nothing And Trim(Session("evScrType")) <> "" Then
                ViewState("ScrType") = Trim(Session("evScrType"))
                Session("evScrType") = ""
                HdnScrType.Value = Trim(ViewState("ScrType"))
            End If
            ' The entity collection is loaded here, before the first-load branch, because the code
            ' below reads evOprtnTag through FnRtnColValue.
            GetEntColFrmStorage()
            ProcRefreshSessions()


            If Not IsPostBack Then
                If Not IsChildPage Then

                    BtnParent.Visible = False

                End If

                BtnClose.Visible = False

                ' An operation tag starting with "V" is view mode. In that mode the dataset comes
                ' from Session; otherwise a fresh dataset and entity variables are initialised.
                If Not Left(FnRtnColValue("evOprtnTag"), 1) = "V" Then
                    FnInitDataset()
                    procInitEntVar()
                Else
                    GetDsfldsFrmSession()
                End If

                ProcAsgnEntValues()

                ' The caption XML is parsed, filled, serialised again, and stored in both objOMan
                ' and ViewState, so postbacks reuse it instead of rebuilding it.
                StrXmlCaption = FnXMLforCaption()
                xmlDoc = New System.Xml.XmlDocument
                xmlDoc.LoadXml(StrXmlCaption)
                ProcAsgnValToCaptn(xmlDoc)
                StrXmlCaption = xmlDoc.InnerXml

                objOMan.ScrXmlCaption = StrXmlCaption

                ViewState("StrXmlCaption") = StrXmlCaption

                ' The dataset schema is cached in the same way, for the postback branch to
                ' restore.
                StrDetXmlSchema = dsFlds.GetXmlSchema()
                objOMan.ScrXmlSchema = StrDetXmlSchema
                ViewState("StrDetXmlSchema") = StrDetXmlSchema
                objAudTrl.FnCallFrmUIInsertAudit(Session("UNQID"), "Screen", Session.Item("evUsrId"), FnRetPageHdnVal(HdnPageQryStrVal.Value, 1), Format(Now.Date, Global_asax.DateFormat), "PageLoad")

                ' The buy date is reformatted to the application date format only when its text
                ' parses as a date; otherwise it is left as typed.
                If IsDate(TTDBuyDate.Text) Then TTDBuyDate.Text = Format(CDate(TTDBuyDate.Text), Global_asax.DateFormat)

                If Left(FnRtnColValue("evOprtnTag"), 1) = "V" Then
                    ProcViewPgOpenAction()
                End If

                ' BtnTriggered is a one-shot flag and is removed as soon as it is read, so a
                ' refresh does not replay it. "btnGetIt" runs the Get-It action, while "BtnParent"
                ' or "BtnUp" replays the stored parent toolbar action.
                If Not Session("BtnTriggered") Is Nothing Then

                    If Session("BtnTriggered") = "btnGetIt" Then

                        Session.Remove("BtnTriggered")
                        FnGetItAction()

                    ElseIf Session("BtnTriggered") = "BtnParent" Or Session("BtnTriggered") = "BtnUp" Then

                        Session.Remove("BtnTriggered")
                        Session.Remove("PrntIDs")

                        Dim strPrntTlBarAct As String

                        ' The action key is prefixed with the screen id, the second part of the
                        ' hidden value. An empty action leaves the Sub early, which also skips
                        ' writing the entity collection and dataset back to Session at the end.
                        strPrntTlBarAct = CStr(Session(FnRetPageHdnVal(HdnPageQryStrVal.Value, 2) + "PrntTlBarAXN"))
                        If strPrntTlBarAct = "" Then
                            Exit Sub
                        End If

                        'Set Operation Tag for ParentTBAction
                        FnChangeColValues("evOprtnTag", strPrntTlBarAct, False)
                        GetEntColFrmStorage()

                        GetDsfldsFrmSession()
                        ' The screen-keyed dataset is exposed as the generic Session("Dsflds")
                        ' while the task and toolbar action run. It is then read back into dsFlds
                        ' and the generic key is removed.
                        Session("Dsflds") = Session(FnRetPageHdnVal(HdnPageQryStrVal.Value, 2) + "Dsflds")
                        FnExecuteTask(False)
                        FnRetriveFromDs()
                        ToolTxt.Value = Session(FnRetPageHdnVal(HdnPageQryStrVal.Value, 2) + "PrntTlBarAXN")
                        FnToolbarActions(ToolTxt.Value, True)
                        dsFlds = Session("Dsflds")
                        Session.Remove("Dsflds")
                        FnRetriveFromDs()

                    End If

                End If


                ' Outside view mode, a child page shows the parent button and reloads its dataset
                ' and session variables. A top-level page shows Close and cancels when the toolbar
                ' letter is "Z" or empty.
                If Not Left(FnRtnColValue("evOprtnTag"), 1) = "V" Then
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

                    Dim StrResult1 As Object

                    ' FnPageInitFuncs returns "-1" when initialisation succeeds. Any other value
                    ' shows the message page for the current operation letter and ends the load,
                    ' with IsFromPostBack marking the reply handling.
                    StrResult1 = FnPageInitFuncs()

                    If StrResult1 <> "-1" Then
                        ViewState("IsFromPostBack") = "True"

                        FnShowMsgPage(Left(FnRtnColValue("evOprtnTag"), 1), False)

                        Exit Sub
                    End If

                    'Assign values to entity variables grom default dataset
                    FnRetriveFromDs()

                    'Setting Dynamic toolbar behaviour
                    HdnDynTlBrChange.Value = Me.ToolTxt.Value + "#" + Me.HdnDynTlBrChange.Value
                    ' Remembers the task group found on first load as the screen's default task.
                    ViewState("DefaultOMTask") = ViewState("OMTaskGroup")
                End If

            Else

                ' On postback, the caption and schema come from ViewState, and the entity
                ' collection and dataset come from Session.
                StrDetXmlSchema = ViewState("StrDetXmlSchema")

                StrXmlCaption = ViewState("StrXmlCaption")

                objOMan.ScrXmlCaption = StrXmlCaption

                objOMan.ScrXmlSchema = StrDetXmlSchema

                GetEntColFrmStorage()
                GetDsfldsFrmSession()

            End If

            ' Every load that reaches this point writes its state back to Session. The early Exit
            ' Sub paths above do not.
            AsgnEntColintoStorage()
            AsgnDsfldsintoSession()

        Catch ex As Exception
            WELNONOFRW.FRW.TTErrorHandler.ExceptionManager.Publish(ex)
            Session("TTErrMsg") = WELNONOFRW.FRW.TTErrorHandler.TTException.GetErrMsg(Err.Number, Err.Description, strlang, ex)
            Response.Redirect("/Includes/TTErrPage.aspx")

        End Try

    End Sub

    ''' <summary>
    ''' Set by Page_Load, which runs before control postback events, so this override can suppress
    ''' button handlers once the request has been redirected or turned into a message.
    ''' </summary>
    Private blnSkipPostBackEvents As Boolean = False
    Protected Overrides Sub RaisePostBackEvent(ByVal sourceControl As System.Web.UI.IPostBackEventHandler, ByVal eventArgument As String)
        If blnSkipPostBackEvents Then Exit Sub
        MyBase.RaisePostBackEvent(sourceControl, eventArgument)
    End Sub

#End Region
    Private Sub Page_PreRender(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.PreRender
        'This function is used to execute the task from Operation Manager
        Dim StrClientScript As String
        Dim strScrId As String
        Try

            strScrId = FnRetPageHdnVal(HdnPageQryStrVal.Value, 2)
            ' The parent toolbar action and the CALLED marker only matter to the first load after
            ' navigation. They are cleared here, after Page_Load has used them, so later requests
            ' do not replay them.
            If Not IsPostBack Then
                If Not Session(strScrId & "PrntTlBarAXN") Is Nothing Then
                    Session.Remove(strScrId & "PrntTlBarAXN")
                End If

                If Not Session(strScrId & "CALLED") Is Nothing Then
                    Session.Remove(strScrId & "CALLED")
                End If

            End If


            ' The task is executed only if no "ExecuteTask" startup script was registered earlier
            ' in this request, so it is not run twice.
            If Not IsStartupScriptRegistered("ExecuteTask") Then
                FnExecuteTask(True)

            End If

            ' A task group held in ViewState is registered as a startup script on every render,
            ' not only on the request that set it.
            If ViewState("OMTaskGroup") <> Nothing Then
                ProcRegStartOMTask(ViewState("OMTaskGroup"), False)
            End If


            ' Builds a startup script that calls the client-side fnOnProcessEnd on every render,
            ' including postbacks.
            StrClientScript = "<script language=JavaScript>"
            StrClientScript = StrClientScript & "fnOnProcessEnd();<"
            StrClientScript = StrClientScript & "/script>"


            RegisterStartupScript("OnProcessEnd", StrClientScript)


        Catch ex As Exception
            WELNONOFRW.FRW.TTErrorHandler.ExceptionManager.Publish(ex)
            Session("TTErrMsg") = WELNONOFRW.FRW.TTErrorHandler.TTException.GetErrMsg(Err.Number, Err.Description, strlang, ex)
            Response.Redirect("/Includes/TTErrPage.aspx")

        End Try

    End Sub
    ''' <summary>
    ''' Client script fills ToolTxt with the toolbar letter and then clicks this hidden button; the
    ''' trimmed letter selects the action.
    ''' </summary>
    Private Sub btnToolHidden_ServerClick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnToolHidden.ServerClick
        Try
            'This sub is called in new architecture
            FnToolbarActions(Me.ToolTxt.Value.Trim(), False)

        Catch ex As Exception
            WELNONOFRW.FRW.TTErrorHandler.ExceptionManager.Publish(ex)
            Session("TTErrMsg") = WELNONOFRW.FRW.TTErrorHandler.TTException.GetErrMsg(Err.Number, Err.Description, strlang, ex)
            Response.Redirect("/Includes/TTErrPage.aspx")

        End Try
    End Sub
    Private Sub btnHidden_ServerClick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnHidden.ServerClick
        Dim strScript As String
        Dim strTmpIsFromEvent As Object
        Try
            btnHidden.Attributes.Add("OnServerClick", "fnOnProcessStart();")

            ' FnUIEventRtnFuncs returns "-1" to let the event continue. Any other value shows the
            ' message page and stores "True#btnHidden", so the reply handler can restore focus to
            ' this control.
            strTmpIsFromEvent = FnUIEventRtnFuncs("btnHidden", "ServerClick")

            If strTmpIsFromEvent <> "-1" Then
                ViewState("IsFromEvent") = "True#btnHidden"
                FnShowMsgPage(Me.ToolTxt.Value.Trim, False)
                FnGetOMTaskGroup(dsFlds)

                Exit Sub

            End If
            FnRetriveFromDs()
            FnAssgnSessValFrmOM()
            ' A special value produced during the task, if not empty, is emitted as a startup
            ' script.
            If FnRtnColValue("evOMSplValue") <> "" Then
                strScript = FnRtnColValue("evOMSplValue")
                RegisterStartupScript("btnHidden", strScript)
            End If
        Catch ex As Exception
            WELNONOFRW.FRW.TTErrorHandler.ExceptionManager.Publish(ex)
            Session("TTErrMsg") = WELNONOFRW.FRW.TTErrorHandler.TTException.GetErrMsg(Err.Number, Err.Description, strlang, ex)
            Response.Redirect("/Includes/TTErrPage.aspx")
        End Try
    End Sub
    Private Sub btnGHUHidden_ServerClick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnGHUHidden.ServerClick
        Try
            ' A hidden reply of "1" resets both toolbar fields to "Z" and reverts to the previous
            ' toolbar action. Otherwise the current letter goes through FnGHUToolBarAction.
            If HdnErrMsgvalue.Value = "1" Then
                Me.ToolTxt.Value = "Z"
                Me.PrevToolTxt.Value = "Z"
                FnChangeToPreTBAction()
            Else
                FnGHUToolBarAction(Me.ToolTxt.Value.Trim(), False)
            End If
        Catch ex As Exception
            WELNONOFRW.FRW.TTErrorHandler.ExceptionManager.Publish(ex)
            Session("TTErrMsg") = WELNONOFRW.FRW.TTErrorHandler.TTException.GetErrMsg(Err.Number, Err.Description, strlang, ex)
            Response.Redirect("/Includes/TTErrPage.aspx")
        End Try
    End Sub
    Private Sub BtnParent_ServerClick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtnParent.ServerClick
        Try
            'This function is used to return the flow to Parent Screen
            ProcBtnUp()
            ' The flag is set after ProcBtnUp. It is read and removed by Page_Load's first-load
            ' branch, which then replays the stored parent toolbar action.
            Session("BtnTriggered") = "BtnParent"

        Catch ex As Exception
            WELNONOFRW.FRW.TTErrorHandler.ExceptionManager.Publish(ex)
            Session("TTErrMsg") = WELNONOFRW.FRW.TTErrorHandler.TTException.GetErrMsg(Err.Number, Err.Description, strlang, ex)
            Response.Redirect("/Includes/TTErrPage.aspx")

        End Try
    End Sub
    Private Sub BtnClose_ServerClick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtnClose.ServerClick
        Try
            ProcBtnClose()

        Catch ex As Exception
            WELNONOFRW.FRW.TTErrorHandler.ExceptionManager.Publish(ex)
            Session("TTErrMsg") = WELNONOFRW.FRW.TTErrorHandler.TTException.GetErrMsg(Err.Number, Err.Description, strlang, ex)
            Response.Redirect("/Includes/TTErrPage.aspx")

        End Try
    End Sub
    Private Sub btnGetIt_ServerClick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnGetIt.ServerClick
        Try
            FnGetIt()

        Catch ex As Exception
            WELNONOFRW.FRW.TTErrorHandler.ExceptionManager.Publish(ex)
            Session("TTErrMsg") = WELNONOFRW.FRW.TTErrorHandler.TTException.GetErrMsg(Err.Number, Err.Description, strlang, ex)
            Response.Redirect("/Includes/TTErrPage.aspx")

        End Try
    End Sub
    Private Sub btnHdnErrMsg_ServerClick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnHdnErrMsg.ServerClick
        Try
            'Following variables support ReleaseNo based invoking.

            Dim blnRelBasedCallback As Boolean = False
            ' Holds the user's reply from the message page, such as "Y" or "N".
            Dim strErrMsgVal As String = HdnErrMsgvalue.Value

            ' A "Y" reply to a business-rule exception message means the user overrides it. The
            ' override flag is set, the operation tag returns to the previous action, the toolbar
            ' action is re-run, and the reply is cleared.
            If strErrMsgVal = "Y" And FnIsMsgTypeExist(ViewState("StrRtnErrMsg"), UCase("BRExceptions")) Then

                Me.blnAllowOverride = True

                FnChangeColValues("evOprtnTag", ViewState("PreTBAction"), False)
                FnToolbarActions(Me.ToolTxt.Value.Trim(), True)
                Me.HdnErrMsgvalue.Value = ""
            Else
                ' When a load failure produced this message, the reply returns to the parent. A
                ' child page flags "BtnUp" for the parent's next load, and this screen's cached
                ' entity collection and dataset are cleared.
                If ViewState("IsFromPostBack") = "True" Then
                    ProcBtnUp()

                    If IsChildPage Then
                        Session("BtnTriggered") = "BtnUp"
                    End If

                    ViewState("IsFromPostBack") = "False"
                    Dim strScrId As String
                    strScrId = FnRetPageHdnVal(HdnPageQryStrVal.Value, 2)
                    Session(strScrId & "EntColl") = Nothing
                    Session(strScrId & "Dsflds") = Nothing
                    Exit Sub
                End If

                ' The stored value "True#btnHidden" splits into "True" and "btnHidden": the first
                ' part stays as the flag and focus moves to the named control. A value without "#"
                ' is kept unchanged.
                If Not IsNothing(ViewState("IsFromEvent")) Then
                    Dim arr() As String
                    arr = ViewState("IsFromEvent").Split("#")
                    Select Case arr.Length
                        Case 0
                            ViewState("IsFromEvent") = "False"
                        Case 1
                            ViewState("IsFromEvent") = arr(0)
                        Case 2
                            ViewState("IsFromEvent") = arr(0)
                            SetFocus(arr(1))
                    End Select
                End If

                ' Only replies to non-event messages revert the toolbar. For a "C" action with a
                ' Process message, an "N" reply requests a cancel; otherwise, if a child page
                ' exists, the tag is remembered and the previous action becomes "M".
                If ViewState("IsFromEvent") <> "True" Then
                    If Me.ToolTxt.Value = "C" Then
                        If FnIsMsgTypeExist(ViewState("StrRtnErrMsg"), UCase("Process")) Then
                            If strErrMsgVal = "N" Then
                                blnRelBasedCallback = True
                            ElseIf blnHasChildPage Then
                                ViewState("OprtnTagTemp") = FnRtnColValue("evOprtnTag")
                                ViewState("PreTBAction") = "M"
                            End If
                        End If
                    End If

                    FnRetriveFromDs()


                    ' Cancelling sets the previous action to "Z". A view-type screen whose
                    ' previous action was "V" is likewise switched to "Z" and that action is run.
                    If blnRelBasedCallback Then
                        ViewState("PreTBAction") = "Z"
                        ProcCancelAction()
                    ElseIf StrScrType = "V" And ViewState("PreTBAction") = "V" Then
                        ViewState("PreTBAction") = "Z"
                        FnChangeColValues("evOprtnTag", ViewState("PreTBAction"), False)
                        FnToolbarActions(ViewState("PreTBAction"), True)
                    End If

                    ' The operation tag and ToolTxt both take the previous action, the record is
                    ' flagged as modified, and the screen reverts to that toolbar state.
                    FnChangeColValues("evOprtnTag", ViewState("PreTBAction"), False)
                    ToolTxt.Value = ViewState("PreTBAction")
                    FnRecModifyStatus(True)
                    FnChangeToPreTBAction()
                Else
                    ' A message raised from a control event only needs its flag reset; the toolbar
                    ' is left as it is.
                    ViewState("IsFromEvent") = "False"
                End If

            End If

        Catch ex As Exception
            WELNONOFRW.FRW.TTErrorHandler.ExceptionManager.Publish(ex)
            Session("TTErrMsg") = WELNONOFRW.FRW.TTErrorHandler.TTException.GetErrMsg(Err.Number, Err.Description, strlang, ex)
            Response.Redirect("/Includes/TTErrPage.aspx")

        End Try

    End Sub

    Private Sub Page_Unload(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Unload
        Try
            ' Drops the page's references to helper objects, datasets and strings after rendering.
            ' The same values have already been saved to ViewState or Session where later requests
            ' need them.
            objOMan = Nothing
            objTdll = Nothing
            objUIFunctions = Nothing
            StrSeperator = Nothing
            objErr = Nothing
            strlang = Nothing
            dsXML = Nothing
            StrErrMsg = Nothing
            blnAllowOverride = Nothing
            StrRtnErrMsg = Nothing
            StrXmlCaption = Nothing
            StrDetXmlSchema = Nothing
            dsFlds = Nothing
            objAudTrl = Nothing
            objSecurity = Nothing

            ObjWELNONO = Nothing

            objXmlMsg = Nothing
            ObjOmMgr = Nothing

            'Entity Variables & Related stuff        
            ColnEntVar = Nothing

            blnHasChildPage = Nothing
            StrOpenPageName = Nothing
            StrAddPageName = Nothing
        Catch ex As Exception
            WELNONOFRW.FRW.TTErrorHandler.ExceptionManager.Publish(ex)
            Session("TTErrMsg") = WELNONOFRW.FRW.TTErrorHandler.TTException.GetErrMsg(Err.Number, Err.Description, strlang, ex)
            Response.Redirect("/Includes/TTErrPage.aspx")

        End Try
    End Sub

End Class
#End Region
