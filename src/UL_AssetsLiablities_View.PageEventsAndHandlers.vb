' Runs the lifecycle and hidden-button postbacks for an ASP.NET screen whose state lives in a
' field dataset, entity columns, ViewState and Session. Page_Load checks the session user and menu
' access, then builds or restores the dataset and entity columns. It builds the caption XML and
' schema on first load, reloads them from ViewState on postbacks, and finally writes the dataset
' and columns back to storage. When Page_Load sends the user to login or an access message, it
' sets blnSkipPostBackEvents so that RaisePostBackEvent drops the pending button click.
' Page-name-prefixed Session keys and the one-shot "BtnTriggered" key pass toolbar state between
' parent and child pages.
#Region "Directives"
Imports System.Collections.ObjectModel
Imports System.Xml
Imports WELNONOFRW.FRW.TTDataFilter.FtrClasesGen.Collecn
Imports WELNONOFRW.FRW.TTErrorHandler
Imports System.Web
Imports System.Web.UI
Imports System.Web.UI.WebControls
Imports WELNONOFRW.FRW
Imports System.Math
Imports WELNONO.SAM
#End Region

Partial Public Class UL_AssetsLiablities_View
    Inherits System.Web.UI.Page


#Region "Declarations"

#End Region


#Region "Page Lifecyle Events"
    ''' <summary>
    ''' The order matters: session check, child-page detection, access check, entity columns and
    ''' sessions, OM task, then first-load setup or postback restore, and last the storing steps.
    ''' </summary>
    Private Sub Page_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Me.Load
        Try
            'Add Session Expiry Code
            Dim StrScript As String
            ' Session.Timeout is in minutes, so it is converted to milliseconds for setTimeout;
            ' with a 20-minute timeout the script fires after 20*60*1000 = 1,200,000 ms.
            StrScript = "<script language=javascript> window.setTimeout('FnSessionEnded()'," + CStr(Session.Timeout * 60 * 1000) + ")</script>"
            RegisterStartupScript("SessionExp", StrScript)

            Dim StrLnkText As String

            'Check session evUsrId
            If Session("evUsrId") = "" Then
                StrLnkText = "<SCRIPT language='javascript'>FnLinkUp('/UI_login.aspx')</SCRIPT>"
                RegisterStartupScript("Login", StrLnkText)
                ' Without this flag, the server click that caused the postback would still run
                ' after the login script is queued.
                blnSkipPostBackEvents = True
                Exit Sub
            End If

            If Not IsPostBack Then
                FnVerifyChildPage()

                'Sets initial values for the screen session variables from the session variable
                FnInitScrSessions()
            Else
                ' Page fields do not survive between requests, and FnVerifyChildPage runs only on
                ' first load, so postbacks take the child-page flag from ViewState.
                IsChildPage = Me.ViewState.Item("IsChildPage")
            End If

            'Access Enhancement -- Start
            Session("UNQID") = Session.SessionID
            Dim strAllowDenyUrl() As String

            ' The returned array holds a status in element 0, where "-1" lets the page continue,
            ' and a message in element 1 that is shown when access is refused.
            strAllowDenyUrl = objSecurity.FuncisMnuValid(Session("UNQID"), Session("evUsrId"), FnRetPageHdnVal(HdnPageQryStrVal.Value, 1), FnDateTimeStamp(Global_asax.DateFormat), Session("evBrId"), Session("evJobRole"), StrErrMsg)

            'Checks to see that the user is valid 
            If Not strAllowDenyUrl(0) = "-1" Then
                ' IsFromPostBack makes refusal a two-step process: the first refusal shows the
                ' message page and sets the flag, and the next load with the flag set moves up
                ' through ProcBtnUp.
                If Me.ViewState("IsFromPostBack") = "True" Then
                    ProcBtnUp()
                Else
                    Me.ViewState("IsFromPostBack") = "True"
                    StrRtnErrMsg = strAllowDenyUrl(1)
                    FnShowMsgPage("PB", False)
                    blnSkipPostBackEvents = True
                End If
                Exit Sub
            End If

            ' The screen type is taken from Session only once: it is copied to ViewState and the
            ' hidden field, then cleared so later pages do not inherit it.
            If Session("evScrType") <> Nothing And Not Trim(Session("evScrType")) = "" Then
                Me.ViewState("ScrType") = Trim(Session("evScrType"))
                Session("evScrType") = ""
                HdnScrType.Value = Trim(Me.ViewState("ScrType"))
            End If
            'Access Enhancement -- End

            'Get entity columns 
            GetEntColFrmStorage()

            'Set the parameters in Sessions
            ProcRefreshSessions()

            ' OMTaskGroup is kept in ViewState, so the start task is registered again on every
            ' load once a group has been stored.
            If Me.ViewState("OMTaskGroup") <> Nothing Then
                ProcRegStartOMTask(Me.ViewState("OMTaskGroup"), False)
            End If

            FnAsgnPrntValToOMProp()

            If Not IsPostBack Then
                BtnParent.Visible = False
                BtnClose.Visible = False
                ' An operation tag starting with "V" marks view mode, which reuses the dataset
                ' held in Session instead of building a new one.
                If Left(FnRtnColValue("evOprtnTag"), 1) <> "V" Then
                    'Setting up the fields table and initializes the Dataset
                    FnInitDataset()

                    'Initializing entity variables 
                    procInitEntVar()

                Else
                    'Gets the fields dataset from the session variable 
                    GetDsfldsFrmSession()
                End If
                ProcAsgnEntValues()

                ' The caption XML is loaded into a document so ProcAsgnValToCaptn can fill in
                ' values, and is then serialized back into the same string.
                StrXmlCaption = FnXMLforCaption()

                Dim objXmlDoc As New System.Xml.XmlDocument
                objXmlDoc.LoadXml(StrXmlCaption)

                ProcAsgnValToCaptn(objXmlDoc)

                StrXmlCaption = objXmlDoc.InnerXml

                objOMan.ScrXmlCaption = StrXmlCaption
                ' Both caption and schema go into ViewState so that postbacks can restore them
                ' without rebuilding them.
                Me.ViewState("StrXmlCaption") = StrXmlCaption

                StrDetXmlSchema = dsFlds.GetXmlSchema()

                objOMan.ScrXmlSchema = StrDetXmlSchema

                'Stores the schema as a viewstate var 
                Me.ViewState("StrDetXmlSchema") = StrDetXmlSchema

                'Access Enhancement -- Start
                'Calling Audit trail DB method for tracing every screen under menu that is opened on page init
                objAudTrl.FnCallFrmUIInsertAudit(Session("UNQID"), "Screen", Session("evUsrId"), FnRetPageHdnVal(HdnPageQryStrVal.Value, 1), Format(Now.Date, Global_asax.DateFormat), "PageLoad")
                'Access Enhancement -- End

                If Left(FnRtnColValue("evOprtnTag"), 1) = "V" Then
                    'View Page Code
                    ProcViewPgOpenAction()
                End If

                'Validation -- Checks if Get it button is clicked then do not call startup events
                If Not Session("BtnTriggered") Is Nothing Then
                    ' BtnTriggered is set by the parent and up handlers before they navigate, and
                    ' it is removed here so the replay runs on only one first load.
                    If Session("BtnTriggered") = "btnGetIt" Then
                        Session.Remove("BtnTriggered")
                        FnGetItAction()
                    ElseIf Session("BtnTriggered") = "BtnParent" Or Session("BtnTriggered") = "BtnUp" Then
                        Session.Remove("BtnTriggered")
                        Session.Remove("PrntIDs")
                        Dim evPrevOprtnTagVal As String
                        ' The key is prefixed with the page name from the hidden query-string
                        ' value, so each page keeps its own saved toolbar action.
                        evPrevOprtnTagVal = Session(FnRetPageHdnVal(HdnPageQryStrVal.Value, 2) & "PrntTlBarAXN")

                        If evPrevOprtnTagVal = "" Then
                            ' Leaving here also skips AsgnEntColintoStorage and
                            ' AsgnDsfldsintoSession at the end of the method.
                            Exit Sub
                        End If

                        FnChangeColValues("evOprtnTag", evPrevOprtnTagVal, False)
                        'Get entity columns 
                        GetEntColFrmStorage()
                        GetDsfldsFrmSession()
                        ' The page-prefixed dataset is copied into the shared "Dsflds" key,
                        ' reloaded into dsFlds after the toolbar replay, and then removed.
                        Session("Dsflds") = Session(FnRetPageHdnVal(HdnPageQryStrVal.Value, 2) & "Dsflds")
                        'Code Execution Started
                        FnExecuteTask(False)
                        FnRetriveFromDs()
                        ToolTxt.Value = CStr(Session(FnRetPageHdnVal(HdnPageQryStrVal.Value, 2) & "PrntTlBarAXN"))
                        ' The saved toolbar action is replayed with True, the same flag
                        ' btnHdnErrMsg_ServerClick passes when re-running an action.
                        FnToolbarActions(ToolTxt.Value, True)
                        dsFlds = Session("Dsflds")
                        Session.Remove("Dsflds")
                        FnRetriveFromDs()
                        'Code Execution Over
                    End If
                End If

                If Not Left(FnRtnColValue("evOprtnTag"), 1) = "V" Then
                    ' Child pages show the parent button and rebuild their dataset from session
                    ' variables; top pages show Close and cancel when the toolbar holds "Z" or
                    ' nothing.
                    If Me.IsChildPage Then
                        BtnParent.Visible = True
                        FnInitDataset()
                        FnRetSessionVar()
                    Else
                        BtnClose.Visible = True
                        If ToolTxt.Value = "Z" Or ToolTxt.Value = "" Then
                            ProcCancelAction()
                        End If
                    End If

                    Dim objVar As Object
                    'Procedure Call To Initialize Views,Fields,Buttons to Required value
                    objVar = FnPageInitFuncs()

                    ' FnPageInitFuncs returns "-1" on success; any other value shows the message
                    ' page for the current operation letter and arms IsFromPostBack for the reply.
                    If objVar <> "-1" Then
                        Me.ViewState("IsFromPostBack") = "True"
                        FnShowMsgPage(Left(FnRtnColValue("evOprtnTag"), 1), False)
                        Exit Sub
                    End If

                    FnRetriveFromDs()

                    ' The current toolbar value is prepended with a "#" separator; for example,
                    ' ToolTxt "A" and an empty hidden value give "A#".
                    HdnDynTlBrChange.Value = ToolTxt.Value + "#" + HdnDynTlBrChange.Value
                    ' The group active after first-load setup is remembered as the default OM
                    ' task.
                    Me.ViewState("DefaultOMTask") = Me.ViewState("OMTaskGroup")

                End If

            Else
                ' On postback the caption and schema come from ViewState and are handed to objOMan
                ' again, because objOMan is cleared in Page_Unload.
                StrDetXmlSchema = Me.ViewState("StrDetXmlSchema")
                StrXmlCaption = Me.ViewState("StrXmlCaption")
                objOMan.ScrXmlCaption = StrXmlCaption
                objOMan.ScrXmlSchema = StrDetXmlSchema
                GetEntColFrmStorage()
                GetDsfldsFrmSession()
            End If
            ' Writing the columns and dataset back lets the next request restore them; every
            ' earlier Exit Sub skips this.
            AsgnEntColintoStorage()
            AsgnDsfldsintoSession()
        Catch ex As Exception
            ' Every handler in this class follows the same pattern: publish the exception, store a
            ' message for the error page, and redirect to it.
            ExceptionManager.Publish(ex)
            Session("TTErrMsg") = TTException.GetErrMsg(Err.Number, Err.Description, strlang, ex)
            Response.Redirect("/Includes/TTErrPage.aspx")
        End Try
    End Sub

    ''' <summary>
    ''' The flag starts as False for every request because each request creates a new page instance.
    ''' </summary>
    Private blnSkipPostBackEvents As Boolean = False
    Protected Overrides Sub RaisePostBackEvent(ByVal sourceControl As System.Web.UI.IPostBackEventHandler, ByVal eventArgument As String)
        ' Page_Load runs before postback events, so a flag set there suppresses the button handler
        ' for that request.
        If blnSkipPostBackEvents Then Exit Sub
        MyBase.RaisePostBackEvent(sourceControl, eventArgument)
    End Sub

    Private Sub Page_PreRender(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Me.PreRender
        Dim StrScript As String
        Try
            Dim strPageName As String
            ' The page name from the hidden query-string value is the prefix of the per-page
            ' Session keys.
            strPageName = FnRetPageHdnVal(HdnPageQryStrVal.Value, 2)

            ' On first render the per-page parent action and call markers are cleared, so the
            ' replay in Page_Load cannot run twice.
            If Not IsPostBack Then
                If Not Session(strPageName & "PrntTlBarAXN") Is Nothing Then
                    Session.Remove(strPageName & "PrntTlBarAXN")
                End If

                If Not Session(strPageName & "CALLED") Is Nothing Then
                    Session.Remove(strPageName & "CALLED")
                End If
            End If

            ' FnExecuteTask(True) is skipped when a startup script named "ExecuteTask" is already
            ' registered for this response.
            If Not IsStartupScriptRegistered("ExecuteTask") Then
                FnExecuteTask(True)
            End If

            'OnProcessEnd Script
            StrScript = "<script language=JavaScript>"
            ' fnOnProcessEnd is queued on every response, including postbacks.
            StrScript += "fnOnProcessEnd();<"
            StrScript += "/script>"
            RegisterStartupScript("OnProcessEnd", StrScript)
        Catch ex As Exception
            ExceptionManager.Publish(ex)
            Session("TTErrMsg") = TTException.GetErrMsg(Err.Number, Err.Description, strlang, ex)
            Response.Redirect("/Includes/TTErrPage.aspx")
        End Try
    End Sub
#End Region

#Region "Toolbar Button Server Click Events"
    Private Sub btnToolHidden_ServerClick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnToolHidden.ServerClick
        Try
            ' The client puts the toolbar action code in ToolTxt before posting through this
            ' hidden button, and the trimmed code is passed with False.
            FnToolbarActions(ToolTxt.Value.Trim, False)
        Catch ex As Exception
            ExceptionManager.Publish(ex)
            Session("TTErrMsg") = TTException.GetErrMsg(Err.Number, Err.Description, strlang, ex)
            Response.Redirect("/Includes/TTErrPage.aspx")
        End Try
    End Sub


    Private Sub btnHidden_ServerClick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnHidden.ServerClick
        Dim objVar As Object
        Dim strScript As String
        Try
            btnHidden.Attributes.Add("OnServerClick", "fnOnProcessStart();")
            ' FnUIEventRtnFuncs returns "-1" on success; any other value shows the message page
            ' and records which event raised it.
            objVar = FnUIEventRtnFuncs("btnHidden", "ServerClick")
            If objVar <> "-1" Then
                ' "True#btnHidden" is split by btnHdnErrMsg_ServerClick into the event flag and
                ' the control to focus once the message is answered.
                Me.ViewState("IsFromEvent") = "True#btnHidden"
                FnShowMsgPage(ToolTxt.Value.Trim, False)

                FnGetOMTaskGroup(dsFlds)
                Exit Sub
            End If
            FnRetriveFromDs()
            FnAssgnSessValFrmOM()
            'server events action added
            If FnRtnColValue("evOMSplValue") <> "" Then
                strScript = FnRtnColValue("evOMSplValue")
                RegisterStartupScript("btnHidden", strScript)
            End If
        Catch ex As Exception
            ExceptionManager.Publish(ex)
            Session("TTErrMsg") = TTException.GetErrMsg(Err.Number, Err.Description, strlang, ex)
            Response.Redirect("/Includes/TTErrPage.aspx")
        End Try
    End Sub

    Private Sub btnGHUHidden_ServerClick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnGHUHidden.ServerClick
        Try
            ' A reply of "1" resets both the current and the previous toolbar action to "Z" before
            ' returning to the previous action.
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
            ' The marker is read and removed on the next first load of a page, which then replays
            ' that page's saved toolbar action.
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
            FnGetIt()
        Catch ex As Exception
            ExceptionManager.Publish(ex)
            Session("TTErrMsg") = TTException.GetErrMsg(Err.Number, Err.Description, strlang, ex)
            Response.Redirect("/Includes/TTErrPage.aspx")
        End Try
    End Sub

    ''' <summary>
    ''' The message page posts its reply through this button: "Y" re-runs the pending action with
    ''' override allowed, and any other reply either moves up or restores the previous toolbar
    ''' action.
    ''' </summary>
    Private Sub btnHdnErrMsg_ServerClick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnHdnErrMsg.ServerClick
        Dim StrErrMsgValue As String
        Dim SplitVar() As String

        Try
            StrErrMsgValue = HdnErrMsgvalue.Value

            If StrErrMsgValue = "Y" Then
                blnAllowOverride = True
                ' The operation tag is restored to the action saved before the message so the
                ' toolbar action runs against the right mode.
                FnChangeColValues("evOprtnTag", Me.ViewState("PreTBAction"), False)
                FnToolbarActions(ToolTxt.Value.Trim, True)
                HdnErrMsgvalue.Value = ""
            Else

                ' This is the reply to an access refusal or failed page init; child pages also set
                ' "BtnUp" so the page they return to replays its parent action.
                If Me.ViewState("IsFromPostBack") = "True" Then
                    ProcBtnUp()
                    If IsChildPage Then
                        Session("BtnTriggered") = "BtnUp"
                    End If
                    Me.ViewState("IsFromPostBack") = "False"
                    Exit Sub
                End If

                If Not IsNothing(Me.ViewState("IsFromEvent")) Then
                    ' For example, "True#btnHidden" splits into 2 parts, leaving "True" as the
                    ' flag and moving focus to btnHidden; a value without "#" is kept as it is.
                    SplitVar = Me.ViewState("IsFromEvent").Split("#")
                    Select Case SplitVar.Length
                        Case 0
                            Me.ViewState("IsFromEvent") = "False"
                        Case 1
                            Me.ViewState("IsFromEvent") = SplitVar(0)
                        Case 2
                            Me.ViewState("IsFromEvent") = SplitVar(0)
                            SetFocus(SplitVar(1))
                    End Select
                End If

                If Me.ViewState("IsFromEvent") <> "True" Then
                    If Me.ToolTxt.Value = "C" Then
                        ' Only when the toolbar action is "C" and the stored message has a
                        ' Process-type entry does a page with children keep its original tag and
                        ' fall back to "M".
                        If FnIsMsgTypeExist(Me.ViewState("StrRtnErrMsg"), UCase("Process")) Then
                            'ONLY IF CONFIRMATION MESSAGE EXIST THEN SET THE FOLLOWING
                            If blnHasChildPage Then
                                'storing the original operation tag value
                                Me.ViewState("OprtnTagTemp") = FnRtnColValue("evOprtnTag")
                                'assigning the previous tb action for Parent to "M" (i.e Modify)
                                Me.ViewState("PreTBAction") = "M"
                            End If
                        End If
                    End If

                    FnRetriveFromDs()
                    FnChangeColValues("evOprtnTag", Me.ViewState("PreTBAction"), False)   'CHANGES THE OPERATION TAG TO PREV VALUE

                    ToolTxt.Value = Me.ViewState("PreTBAction")
                    ' The record is marked as modified before the previous toolbar action is
                    ' restored.
                    FnRecModifyStatus(True) 'WRITING A PROC FOR MAKING THE RECORD AS MODIFIED

                    FnChangeToPreTBAction() 'CALLING THE OBJECT TO MAKE PREVIOUS TB ACTION

                Else
                    ' The event flag is reset so it affects only one reply.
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

#Region "To make the object null"
    ''' <summary>
    ''' Clears the page's fields at the end of each request; the values kept for later requests are
    ''' in ViewState and Session.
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
            ColnEntVar = Nothing
            blnHasChildPage = Nothing
            StrOpenPageName = Nothing
            StrAddPageName = Nothing
        Catch ex As Exception
            ExceptionManager.Publish(ex)
            Session("TTErrMsg") = TTException.GetErrMsg(Err.Number, Err.Description, strlang, ex)
            Response.Redirect("/Includes/TTErrPage.aspx")
        End Try
    End Sub
#End Region

End Class
