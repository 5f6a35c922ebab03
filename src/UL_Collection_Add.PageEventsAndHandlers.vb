' Runs the lifecycle of a collection-entry screen. Page_Load first checks the user session and the
' menu permission, then either initialises or restores the entity columns and the dsFlds dataset,
' builds the caption XML and schema, and writes the state back to storage and session. Hidden
' server buttons, posted by client script, send toolbar, group-update, event, parent, close and
' get-it actions to shared helper methods. Page_PreRender clears one-time session entries and
' registers the task and end-of-process scripts. State passes between requests through ViewState,
' through session keys prefixed with the screen id, and through blnSkipPostBackEvents, which stops
' control events once Page_Load has bailed out.
Imports System.Data
Imports System.Web
Imports System.Web.UI.WebControls
Imports System.Web.UI.HtmlControls
Imports System.Xml
Imports System.Web.UI
Imports System.Xml.XPath

Imports WELNONO.SAM
Imports WELNONOFRW.FRW.TTErrorHandler
Imports System.Configuration
Imports System.Security.Cryptography

Partial Public Class UL_Collection_Add
    Inherits System.Web.UI.Page

#Region "Controls"
#End Region

#Region "Page_Init,IsParentPage Procedures"

    ''' <summary>
    ''' Each event handler in this file uses the same failure pattern: publish the exception, store
    ''' a message in session under TTErrMsg, and redirect to the shared error page.
    ''' </summary>
    Private Sub Page_Init(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Me.Init
        Try
            InitializeComponent() 'Do not remove this line.Required for Webform Designer Support

        Catch ex As Exception
            ExceptionManager.Publish(ex)
            Session("TTErrMsg") = TTException.GetErrMsg(Err.Number, Err.Description, strlang, ex)
            Response.Redirect("/Includes/TTErrPage.aspx")
        End Try
    End Sub
#End Region

#Region "Page_Load:Process Flow"
    ''' <summary>
    ''' The order of steps matters: session check, child-page detection, menu security, screen type,
    ''' restore from storage, then either first-load setup or postback restore, and finally write
    ''' the state back.
    ''' </summary>
    Private Sub Page_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Me.Load


        Try
            Dim xmlDoc As XmlDocument 'Load the xml Data
            Dim strKey, strVal, strKeysVals, strCmd As String
            Dim aryKeysVals() As String
            Dim strTask As String
            Dim objVal As Object


            'To Management time out in client side(IE5 & IE6)
            strKeysVals = "<script language=javascript> window.setTimeout('FnSessionEnded()'," & (Session.Timeout * 60 * 1000) & ")</script>"
            ' The client timer calls FnSessionEnded once the session timeout, converted from
            ' minutes to milliseconds, has passed; for example a 20 minute timeout gives
            ' 20*60*1000 = 1,200,000 ms.
            RegisterStartupScript("SessionExp", strKeysVals)


            'Check session
            If Session("evUsrId") = "" Then
                ' With no user id in session, the browser is sent to the login page, and
                ' blnSkipPostBackEvents keeps every button handler from running in this request.
                strCmd = "<SCRIPT language='javascript'>FnLinkUp('/UI_login.aspx')</SCRIPT>"
                RegisterStartupScript("Login", strCmd)
                blnSkipPostBackEvents = True
                Exit Sub
            End If

            'checking for child page and initial loading
            If Not IsPostBack Then
               FnVerifyChildPage()'Initial Loading check for Parent Page 
               FnInitScrSessions()'This is initial loading
            Else
               Me.IsChildPage = Me.ViewState("IsChildPage")' after postback :IsChildPage from viewstate
            End If

            Session("UNQID") = Session.SessionID
            ' FuncisMnuValid returns an array whose element 0 is "-1" when the check passes; any
            ' other value is treated as a refusal, and element 1 holds its message.
            aryKeysVals = objSecurity.FuncisMnuValid(Session("UNQID"), Session("evUsrId"), FnRetPageHdnVal(HdnPageQryStrVal.Value, 1), FnDateTimeStamp(Global_asax.DateFormat), Session("evBrId"), Session("evJobRole"), StrErrMsg)
            'WIth this security check, the loading of child page directly from browser is prevented, when the launching menu is disabled

            'Security Check failure
            If aryKeysVals(0) <> "-1" Then
                ' On the first refusal IsFromPostBack is set and the message page is shown; a
                ' refusal after that flag is already set calls ProcBtnUp instead.
                If Me.ViewState("IsFromPostBack") = "True" Then
                    ProcBtnUp()
                    Exit Sub
                Else
                    Me.ViewState("IsFromPostBack") = "True"
                End If

                StrRtnErrMsg = aryKeysVals(1)
                FnShowMsgPage("PB", False)
                blnSkipPostBackEvents = True
                Exit Sub
            End If

            'Getting the Screen Type and assign to viewstate
            If Session("evScrType") <> Nothing And Trim(Session("evScrType")) <> "" Then
                ' The screen type in session is used once: it is copied into ViewState and
                ' HdnScrType, and the session entry is blanked so only this load picks it up.
                Me.ViewState("ScrType") = Trim(Session("evScrType"))
                Session("evScrType") = ""
                HdnScrType.Value = Trim(Me.ViewState("ScrType"))
            End If

            'Getting the values from Storage
            GetEntColFrmStorage()

            'To Refresh the value on postback for user maintained sessions.
            ProcRefreshSessions()

            If Not IsPostBack Then

                'Disabling the Parent button if not child page
                If Me.IsChildPage <> True Then
                    BtnParent.Visible = False
                End If

                BtnClose.Visible = False

                ' An evOprtnTag starting with "V" means view mode, where the dataset is reloaded
                ' from session instead of being set up through FnInitDataset and procInitEntVar.
                If Left(FnRtnColValue("evOprtnTag"), 1) <> "V" Then
                    FnInitDataset()

                    'Calling method for intialising entity variables
                    procInitEntVar()


                Else
                    'Getting the values from Dataset
                    GetDsfldsFrmSession()

                End If

                'Assigning the values to entity variables from entity columns table
                ProcAsgnEntValues()

                StrXmlCaption = FnXMLforCaption()

                xmlDoc = New XmlDocument
                xmlDoc.LoadXml(StrXmlCaption)
                ProcAsgnValToCaptn(xmlDoc)

                StrXmlCaption = xmlDoc.InnerXml

                objOMan.ScrXmlCaption = StrXmlCaption

                ' Caption XML and the dsFlds schema are kept in ViewState because postbacks
                ' restore objOMan from these copies rather than rebuilding them.
                Me.ViewState("StrXmlCaption") = StrXmlCaption

                StrDetXmlSchema = dsFlds.GetXmlSchema()
                objOMan.ScrXmlSchema = StrDetXmlSchema

                Me.ViewState("StrDetXmlSchema") = StrDetXmlSchema

                ' The audit entry is written only on the first load, not on postbacks.
                objAudTrl.FnCallFrmUIInsertAudit(Session("UNQID"), "Screen", Session("evUsrId"), FnRetPageHdnVal(HdnPageQryStrVal.Value, 1), Format(Now.Date, Global_asax.DateFormat), "PageLoad")

                'Binding the purpose combo
                FnFillcombo(CBOPurpose, "Collection")

                If Left(FnRtnColValue("evOprtnTag"), 1) = "V" Then
                    ProcViewPgOpenAction()
                End If

                'triggers automaticaly on page load
                If Session("BtnTriggered") IsNot Nothing Then
                    ' BtnTriggered is set by an earlier request (BtnParent_ServerClick sets
                    ' "BtnParent") and is removed here so the triggered action runs only once.
                    If Session("BtnTriggered") = "btnGetIt" Then
                        Session.Remove("BtnTriggered")
                        FnGetItAction()
                    ElseIf Session("BtnTriggered") = "BtnParent" Or Session("BtnTriggered") = "BtnUp" Then
                        Session.Remove("BtnTriggered")
                        Session.Remove("PrntIDs")

                        strTask = Session(FnRetPageHdnVal(HdnPageQryStrVal.Value, 2) + "PrntTlBarAXN")
                        ' When no parent toolbar action is stored for this screen, the method ends
                        ' here, which also skips the final writes to storage and session.
                        If strTask = "" Then
                            Exit Sub
                        Else
                            FnChangeColValues("evOprtnTag", strTask, False)
                        End If

                        GetEntColFrmStorage()
                        GetDsfldsFrmSession()

                        ' The shared Dsflds session key briefly holds the dataset saved under this
                        ' screen's id; after the toolbar action it becomes dsFlds again and the
                        ' key is removed.
                        Session("Dsflds") = Session(FnRetPageHdnVal(HdnPageQryStrVal.Value, 2) + "Dsflds")
                        'As the ID is already assgined in session collection, we call FnExecuteTask while page_prerender
                        FnExecuteTask(False)

                        FnRetriveFromDs()

                        ToolTxt.Value = Session(FnRetPageHdnVal(HdnPageQryStrVal.Value, 2) + "PrntTlBarAXN")

                        FnToolbarActions(ToolTxt.Value, True)
                        dsFlds = Session("Dsflds")
                        Session.Remove("Dsflds")

                        FnRetriveFromDs()

                    End If
                End If


                If Left(FnRtnColValue("evOprtnTag"), 1) <> "V" Then
                    If IsChildPage Then
                        'This is child page, so set the parent enabling status TRUE
                        BtnParent.Visible = True

                        'Parent ID is There in the Session Collection
                        'So Store It
                        FnInitDataset()
                        FnRetSessionVar()

                    Else
                        'This is parent page
                        BtnClose.Visible = True

                        ' A parent page with no pending toolbar action, either blank or "Z", runs
                        ' the cancel action.
                        If ToolTxt.Value = "Z" Or ToolTxt.Value = "" Then
                            ProcCancelAction()
                        End If
                    End If

                    ' FnPageInitFuncs returns "-1" on success; any other value shows the message
                    ' page for the current operation letter and stops the load.
                    objVal = FnPageInitFuncs()
                    If objVal <> "-1" Then
                        Me.ViewState("IsFromPostBack") = "True"
                        FnShowMsgPage(Left(FnRtnColValue("evOprtnTag"), 1), False)
                        Exit Sub
                    End If

                    FnRetriveFromDs()
                    ' The current toolbar value is put in front of the earlier contents with a "#"
                    ' separator, so "A" before an existing "X" gives "A#X".
                    HdnDynTlBrChange.Value = ToolTxt.Value & "#" & HdnDynTlBrChange.Value

                    ' DefaultOMTask records the OMTaskGroup as it stands at the end of the first
                    ' load.
                    Me.ViewState("DefaultOMTask") = Me.ViewState("OMTaskGroup")
                End If

            Else
                ' On postback nothing is rebuilt: the caption and schema come from ViewState, and
                ' the entity columns and dataset are reloaded from storage and session.
                StrDetXmlSchema = Me.ViewState("StrDetXmlSchema")
                StrXmlCaption = Me.ViewState("StrXmlCaption")
                objOMan.ScrXmlCaption = StrXmlCaption
                objOMan.ScrXmlSchema = StrDetXmlSchema
                GetEntColFrmStorage()
                GetDsfldsFrmSession()
            End If

            ' Every load that reaches this point writes the entity columns and dataset back; each
            ' early Exit Sub path above skips these writes.
            AsgnEntColintoStorage()
            AsgnDsfldsintoSession()
        Catch ex As Exception
            ExceptionManager.Publish(ex)
            Session("TTErrMsg") = TTException.GetErrMsg(Err.Number, Err.Description, strlang, ex)
            Response.Redirect("/Includes/TTErrPage.aspx")
        End Try
    End Sub

    ''' <summary>
    ''' Set in Page_Load when the request must not go on; ASP.NET raises postback events after Load,
    ''' so the check in RaisePostBackEvent stops every ServerClick handler from running.
    ''' </summary>
    Private blnSkipPostBackEvents As Boolean = False
    Protected Overrides Sub RaisePostBackEvent(ByVal sourceControl As System.Web.UI.IPostBackEventHandler, ByVal eventArgument As String)
        If blnSkipPostBackEvents Then Exit Sub
        MyBase.RaisePostBackEvent(sourceControl, eventArgument)
    End Sub
#End Region

#Region "Page_PreRender:Process Flow"
    Private Sub Page_PreRender(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.PreRender

        Dim StrScrId, key, js As String
        Try

            ' StrScrId, the value at index 2 of HdnPageQryStrVal, prefixes the per-screen session
            ' keys such as PrntTlBarAXN, CALLED and Dsflds.
            StrScrId = FnRetPageHdnVal(HdnPageQryStrVal.Value, 2)

            ' On the first load, PrntTlBarAXN and CALLED for this screen are removed only after
            ' Page_Load has already read PrntTlBarAXN, so each value is used by a single load.
            If Not IsPostBack Then
                'Checks in the Collection for data from Parent Page Toolbar Action
                'Removes data from Collection of Child Page which is not needed

                If Session(StrScrId & "PrntTlBarAXN") IsNot Nothing Then
                    Session.Remove(StrScrId & "PrntTlBarAXN")
                End If

                'Chec for the Called Condition in Collection
                If Session((StrScrId) & "CALLED") IsNot Nothing Then
                    Session.Remove((StrScrId) & "CALLED")
                End If
            End If

            'UPLOAD QUERY
            If Not IsStartupScriptRegistered("ExecuteTask") Then
                ' This is skipped when a startup script with the key ExecuteTask is already
                ' registered in this response, so the task is not added twice.
                FnExecuteTask(True)
            End If

            'executing the OMTask on this page
            If Me.ViewState("OMTaskGroup") <> Nothing Then
                ' OMTaskGroup may have been set by Page_Load or by a button handler in this
                ' request; the task script is registered only when it is not Nothing.
                ProcRegStartOMTask(Me.ViewState("OMTaskGroup"), False)
            End If


            'Setting the script of when complete the process
            key = "<script language=JavaScript>"
            key += "fnOnProcessEnd();<"
            key += "/script>"
            ' fnOnProcessEnd is registered after the task scripts, so it follows them in the
            ' rendered page.
            RegisterStartupScript("OnProcessEnd", key)

        Catch ex As Exception
            ExceptionManager.Publish(ex)
            Session("TTErrMsg") = TTException.GetErrMsg(Err.Number, Err.Description, strlang, ex)
            Response.Redirect("/Includes/TTErrPage.aspx")
        End Try
    End Sub
#End Region

#Region "Hidden Button Click Action - btnToolHidden_ServerClick"

    Private Sub btnToolHidden_ServerClick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnToolHidden.ServerClick

       
        Try
            ' ToolTxt carries the toolbar code set by client script; it is trimmed before
            ' dispatch.
            FnToolbarActions(ToolTxt.Value.Trim, False)
        Catch ex As Exception
            ExceptionManager.Publish(ex)
            Session("TTErrMsg") = TTException.GetErrMsg(Err.Number, Err.Description, strlang, ex)
            Response.Redirect("/Includes/TTErrPage.aspx")
        End Try

    End Sub

#End Region
#Region "Hidden Button Click Action - btnHidden_ServerClick"
    Private Sub btnHidden_ServerClick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnHidden.ServerClick

        Dim objVal As Object
        Dim strVal As String

        Try

            btnHidden.Attributes.Add("OnServerClick", "fnOnProcessStart();")

            ' FnUIEventRtnFuncs returns "-1" on success; otherwise the event source is recorded as
            ' "True#btnHidden", the message page is shown, and OMTaskGroup is recomputed from
            ' dsFlds.
            objVal = FnUIEventRtnFuncs("btnHidden", "ServerClick")
            If objVal <> "-1" Then
                Me.ViewState("IsFromEvent") = "True#btnHidden"
                FnShowMsgPage(ToolTxt.Value.Trim, False)
                FnGetOMTaskGroup(dsFlds)
                Exit Sub
            End If

            FnRetriveFromDs()
            FnAssgnSessValFrmOM()

            ' A non-empty evOMSplValue is registered unchanged as the startup script for this
            ' click.
            If FnRtnColValue("evOMSplValue") <> "" Then
                strVal = FnRtnColValue("evOMSplValue")

                RegisterStartupScript("btnHidden", strVal)

            End If

        Catch ex As Exception
            ExceptionManager.Publish(ex)
            Session("TTErrMsg") = TTException.GetErrMsg(Err.Number, Err.Description, strlang, ex)
            Response.Redirect("/Includes/TTErrPage.aspx")
        End Try
    End Sub
#End Region
#Region "Group Data Update Button Click Action - btnGHUHidden_ServerClick"

    Private Sub btnGHUHidden_ServerClick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnGHUHidden.ServerClick

        Try
            ' HdnErrMsgvalue "1" replaces the group update: both the current and previous toolbar
            ' values are reset to Chr(90) ("Z") and the earlier toolbar action is restored.
            If HdnErrMsgvalue.Value = "1" Then
                ToolTxt.Value = Chr(90)
                PrevToolTxt.Value = Chr(90)
                FnChangeToPreTBAction()
                Exit Sub
            End If
            FnGHUToolBarAction(ToolTxt.Value.Trim, False)

        Catch ex As Exception
            ExceptionManager.Publish(ex)
            Session("TTErrMsg") = TTException.GetErrMsg(Err.Number, Err.Description, strlang, ex)
            Response.Redirect("/Includes/TTErrPage.aspx")
        End Try

    End Sub
#End Region
#Region "Parent  Action - BtnParent_ServerClick"
    Private Sub BtnParent_ServerClick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtnParent.ServerClick

        Try
            'confirmation message is not needed, it caused the problem for multiple patient
            ProcBtnUp()
            ' The flag is set after ProcBtnUp so that the next first load in Page_Load replays the
            ' parent's stored toolbar action.
            Session("BtnTriggered") = "BtnParent"
        Catch ex As Exception
            ExceptionManager.Publish(ex)
            Session("TTErrMsg") = TTException.GetErrMsg(Err.Number, Err.Description, strlang, ex)
            Response.Redirect("/Includes/TTErrPage.aspx")
        End Try
    End Sub
#End Region
#Region "Close Action - BtnClose_ServerClick"

    Private Sub BtnClose_ServerClick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtnClose.ServerClick

        Try
            ProcBtnClose()
        Catch ex As Exception
            ExceptionManager.Publish(ex)
            Session("TTErrMsg") = TTException.GetErrMsg(Err.Number, Err.Description, strlang, ex)
            Response.Redirect("/Includes/TTErrPage.aspx")
        End Try
    End Sub
#End Region
#Region "Script Server Control click - btnGetIt_ServerClick"

    Private Sub btnGetIt_ServerClick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnGetIt.ServerClick

        Try
            ' Page_Load has its own path that calls FnGetItAction when the session flag
            ' BtnTriggered is "btnGetIt"; this click goes through FnGetIt instead.
            FnGetIt()
        Catch ex As Exception
            ExceptionManager.Publish(ex)
            Session("TTErrMsg") = TTException.GetErrMsg(Err.Number, Err.Description, strlang, ex)
            Response.Redirect("/Includes/TTErrPage.aspx")
        End Try
    End Sub
#End Region

End Class
