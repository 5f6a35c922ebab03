Imports System.Data.SqlClient
Imports System.Xml
Imports System.Web.Configuration
Imports System.Web.UI
Imports System.Web.UI.WebControls
Imports System.Web.UI.HtmlControls
Imports System.Web

Partial Public Class UL_CCRPritaLixIssue_Add
    Inherits System.Web.UI.Page

#Region "Controls"

#End Region

#Region "Page Events"
    Private Sub Page_Init(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Init


        Try
            InitializeComponent()

        Catch ex As Exception

            WELNONOFRW.FRW.TTErrorHandler.ExceptionManager.Publish(ex)

            'Set the error message
            Session("TTErrMsg") = WELNONOFRW.FRW.TTErrorHandler.TTException.GetErrMsg(Err.Number, Err.Description, strlang, ex)

            'Call the Error function in the Common Class - you have to create this.

            Response.Redirect("/Includes/TTErrPage.aspx")

        End Try

    End Sub

    Private Sub Page_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Me.Load

        Dim ArrRoleAuth() As String
        Dim strJvScript As String

        Try

            ' A missing session key also matches "" in this comparison, so an absent login is
            ' caught as well. The redirect to the login page is done by client script.
            If Session("evUsrId") = "" Then
                strJvScript = "<SCRIPT language='javascript'>FnLinkUp('/UI_login.aspx')</SCRIPT>"
                RegisterStartupScript("Login", strJvScript)
                blnSkipPostBackEvents = True
                Exit Sub
            End If

            If Not IsPostBack Then

                'Handle child Page primary key, Done by OM
                FnVerifyChildPage()

                'Initialize for the Script sessions
                FnInitScrSessions()

            Else
                ' On postbacks the child-page flag is restored from ViewState.
                IsChildPage = ViewState("IsChildPage")
            End If

            ' The session id is the unique id passed to both the rights check and the audit entry.
            Session("UNQID") = CStr(Session.SessionID)

            ' The timestamp is the date in the application format, two spaces, and the time of
            ' day, for example "<date>  14:05:09.1234567".
            ArrRoleAuth = objSecurity.FuncisMnuValid(CStr(Session("UNQID")), CStr(Session("evUsrId")), FnRetPageHdnVal(HdnPageQryStrVal.Value, 2), FnDateTimeStamp(Global_asax.DateFormat), CStr(Session("evBrId")), CStr(Session("evJobRole")), StrErrMsg)

            ' Any first element other than "-1" fails the menu check, and ArrRoleAuth(1) then
            ' carries the message to show. The first failure shows that message page and sets
            ' IsFromPostBack; a later request with the flag already "True" goes up a level instead
            ' of showing the message again.
            If Not ArrRoleAuth(0) = "-1" Then

                If ViewState("IsFromPostBack") = "True" Then
                    ProcBtnUp()
                    Exit Sub
                Else
                    ViewState("IsFromPostBack") = "True"
                End If

                StrRtnErrMsg = ArrRoleAuth(1)
                FnShowMsgPage("PB", False)
                blnSkipPostBackEvents = True
                Exit Sub

            End If

            ' The screen type is consumed once. It moves from session into ViewState and the
            ' session value is blanked, so later postbacks keep it from ViewState.
            If Session("evScrType") <> Nothing And Not Trim(Session("evScrType")) = "" Then
                ViewState("ScrType") = Trim(Session("evScrType"))
                Session("evScrType") = ""
                HdnScrType.Value = Trim(ViewState("ScrType"))
            End If

            ' The entity collection must be loaded before FnRtnColValue reads the operation tag
            ' below.
            GetEntColFrmStorage() 'Get the entity collection
            ProcRefreshSessions()

            'Initialize Acronyms structures and retrieve caption
            If Not IsPostBack Then

                'Handle Back button of breadcrumb based upon childpage - Done by OM
                If Not IsChildPage Then
                    BtnParent.Visible = False
                End If

                'Initialize for the Breadcrumb and Close button
                BtnClose.Visible = False

                ' An operation tag starting with "V" means view mode, which reuses the stored
                ' dataset. Every other tag builds a fresh one.
                If Not Left(FnRtnColValue("evOprtnTag"), 1) = "V" Then
                    'Scenario 1 : Add and Select Mode
                    'Initialize for the First time.
                    FnInitDataset()
                    procInitEntVar()
                Else
                    'Scenario 2 : View Mode
                    GetDsfldsFrmSession()
                End If

                ProcAsgnEntValues()
                StrXmlCaption = FnXMLforCaption()
                Dim xmlDoc As New XmlDocument
                xmlDoc.LoadXml(StrXmlCaption)
                ProcAsgnValToCaptn(xmlDoc)
                StrXmlCaption = xmlDoc.InnerXml

                objOMan.ScrXmlCaption = StrXmlCaption
                ViewState("StrXmlCaption") = StrXmlCaption

                StrDetXmlSchema = dsFlds.GetXmlSchema()
                objOMan.ScrXmlSchema = StrDetXmlSchema
                ViewState("StrDetXmlSchema") = StrDetXmlSchema

                objAudTrl.FnCallFrmUIInsertAudit(CStr(Session("UNQID")), "Screen", CStr(Session("evUsrId")), FnRetPageHdnVal(HdnPageQryStrVal.Value, 1), Format(Now.Date, Global_asax.DateFormat), "PageLoad")

                'fill combo box                     
                FnFillcombo(CBOCyID, "CY")

                Dim strDateFormat As String

                strDateFormat = Global_asax.DateFormat

                If IsDate(TTDInstrDt.Text) Then TTDInstrDt.Text = Format(CDate(TTDInstrDt.Text), strDateFormat)

                TTBIntAcctTxn.Language = CStr(Session("evUsrBrwLang"))

                FnAssignToDataset()
                Hdnxml.Value = objXmlMsg.FuncSetXMLString(ColnEntVar, dsFlds, StrErrMsg)

                'Open action of the view page, used for printing
                If Left(FnRtnColValue("evOprtnTag"), 1) = "V" Then
                    ProcViewPgOpenAction()
                End If

                'Actions to run as soon as acronyms are selected
                If Not Session("BtnTriggered") Is Nothing Then

                    If Session("BtnTriggered") = "btnGetIt" Then
                        ' The trigger is removed before it is acted on, so a failure in the action
                        ' cannot make it repeat on the next load.
                        Session.Remove("BtnTriggered")
                        FnGetItAction()
                    ElseIf Session("BtnTriggered") = "BtnParent" Or Session("BtnTriggered") = "BtnUp" Then
                        Session.Remove("BtnTriggered")
                        Session.Remove("PrntIDs")
                        ' The parent's toolbar action is kept in session under the page id plus
                        ' "PrntTlBarAXN". If it is empty, the load stops here, before the
                        ' collection and dataset are stored again.
                        Dim ParentAction As String = Session(FnRetPageHdnVal(HdnPageQryStrVal.Value, 2) & "PrntTlBarAXN")

                        If ParentAction = "" Then
                            Exit Sub
                        End If

                        FnChangeColValues("evOprtnTag", ParentAction, False)
                        GetEntColFrmStorage()
                        GetDsfldsFrmSession() 'get the recordset from storage
                        ' FnExecuteTask reads the generic "Dsflds" session key, so the page-keyed
                        ' dataset is copied there first. It is read back and removed right after,
                        ' so the generic key does not outlive this step.
                        Session("Dsflds") = Session(FnRetPageHdnVal(HdnPageQryStrVal.Value, 2) & "Dsflds") 'Insert the recordset in session to execute the OM
                        FnExecuteTask(False)

                        FnRetriveFromDs()
                        ToolTxt.Value = Session(FnRetPageHdnVal(HdnPageQryStrVal.Value, 2) & "PrntTlBarAXN")
                        FnToolbarActions(ToolTxt.Value, True)
                        dsFlds = Session("Dsflds")
                        Session.Remove("Dsflds")
                        FnRetriveFromDs()
                    End If

                End If

                If Not Left(FnRtnColValue("evOprtnTag"), 1) = "V" Then
                    'Call functions here - Call all the functions that you would like to call in the page initilization in this condition.
                    If IsChildPage Then

                        BtnParent.Visible = True
                        FnInitDataset()
                        FnRetSessionVar()
                    Else
                        BtnClose.Visible = True

                        ' A top-level page opened with no toolbar action, or with "Z", starts in
                        ' the cancelled state.
                        If ToolTxt.Value = "Z" Or ToolTxt.Value = "" Then
                            ProcCancelAction()
                        End If
                    End If

                    Dim objRet
                    objRet = FnPageInitFuncs()
                    ' FnPageInitFuncs returns "-1" when initialisation passes. Any other value
                    ' sets IsFromPostBack so that closing the message moves up a level.
                    If Not objRet = "-1" Then
                        ViewState("IsFromPostBack") = "True"
                        FnShowMsgPage(Left(FnRtnColValue("evOprtnTag"), 1), False)
                        Exit Sub
                    End If

                    FnRetriveFromDs() 'Return_Value
                    'To retain the previous View/Edit/New Tool bar status when user comes from error message page
                    HdnDynTlBrChange.Value = ToolTxt.Value & "#" & HdnDynTlBrChange.Value
                    ViewState("DefaultOMTask") = ViewState("OMTaskGroup")

                End If

            Else

                ' On postback, the caption XML and schema come from ViewState, because the first
                ' load built them only once.
                Call FnLoadBsnsOptns()

                FnFormDenomXML(TTBIntAcctTxn, Nothing)

                StrDetXmlSchema = CStr(ViewState("StrDetXmlSchema"))
                StrXmlCaption = CStr(ViewState("StrXmlCaption"))

                objOMan.ScrXmlCaption = StrXmlCaption
                objOMan.ScrXmlSchema = StrDetXmlSchema

                GetEntColFrmStorage()
                GetDsfldsFrmSession()

            End If

            ' These two calls run only when Page_Load reaches its end. Each early Exit Sub above
            ' (login, rights, message page, empty parent action) skips them, so storage then keeps
            ' whatever the previous request left.
            AsgnEntColintoStorage()
            AsgnDsfldsintoSession()

        Catch ex As Exception

            WELNONOFRW.FRW.TTErrorHandler.ExceptionManager.Publish(ex)

            'Set the error message
            Session("TTErrMsg") = WELNONOFRW.FRW.TTErrorHandler.TTException.GetErrMsg(Err.Number, Err.Description, strlang, ex)

            'Call the Error function in the Common Class - you have to create this.

            Response.Redirect("/Includes/TTErrPage.aspx")

        End Try

    End Sub

    Private blnSkipPostBackEvents As Boolean = False
    Protected Overrides Sub RaisePostBackEvent(ByVal sourceControl As System.Web.UI.IPostBackEventHandler, ByVal eventArgument As String)
        If blnSkipPostBackEvents Then Exit Sub
        MyBase.RaisePostBackEvent(sourceControl, eventArgument)
    End Sub

    Private Sub Page_PreRender(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.PreRender
        Dim strJvScript As String
     
        Dim StrPageId As String

        Try
            'For child page
            StrPageId = FnRetPageHdnVal(HdnPageQryStrVal.Value, 2)

            If Not IsPostBack Then

                ' Both keys are page-scoped hand-offs from the parent and are used only on the
                ' first load. PreRender runs after Page_Load has read them, so removing them here
                ' keeps a refresh from replaying the parent action.
                If Not Session(StrPageId & "PrntTlBarAXN") Is Nothing Then
                    Session.Remove(StrPageId & "PrntTlBarAXN")
                End If

                If Not Session(StrPageId & "CALLED") Is Nothing Then
                    Session.Remove(StrPageId & "CALLED")
                End If

            End If

            ' The task is started only if no "ExecuteTask" script is already registered in this
            ' request.
            If Not IsStartupScriptRegistered("ExecuteTask") Then
                'Call this function to trigger the OnFind Acronyms	
                FnExecuteTask(True)
            End If

            If ViewState("OMTaskGroup") <> Nothing Then
                'Call this function to trigger the EndTask OM Function	for all the end tasks.			
                ProcRegStartOMTask(CStr(ViewState("OMTaskGroup")), False)
            End If

            strJvScript = "<script language=JavaScript>"
            ' The script is built in pieces. The result is "<script
            ' language=JavaScript>fnOnProcessEnd();</script>".
            strJvScript += "fnOnProcessEnd();<"
            strJvScript += "/script>"
            RegisterStartupScript("OnProcessEnd", strJvScript)

            ' Get-it runs only when the entered acronym is not empty and matches the one queried
            ' for this view.
            If Not txtGetIt.Value = "" And txtGetIt.Value = HDNQryVUAcronym.Value Then
                Session("ACRONYM") = Nothing
                FnGetIt()
            End If

        Catch ex As Exception

            WELNONOFRW.FRW.TTErrorHandler.ExceptionManager.Publish(ex)

            'Set the error message
            Session("TTErrMsg") = WELNONOFRW.FRW.TTErrorHandler.TTException.GetErrMsg(Err.Number, Err.Description, strlang, ex)

            'Call the Error function in the Common Class - you have to create this.

            Response.Redirect("/Includes/TTErrPage.aspx")
        End Try

    End Sub

#End Region

#Region "Toolbar - Private functions"

    Private Sub btnToolHidden_ServerClick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnToolHidden.ServerClick
        Try
            FnToolbarActions(ToolTxt.Value.Trim, False)
            FnCallAppropriation()

        Catch ex As Exception
            'Publish the error to a global UI that will log the error with an unique number.
            WELNONOFRW.FRW.TTErrorHandler.ExceptionManager.Publish(ex)

            'Set the error message
            Session("TTErrMsg") = WELNONOFRW.FRW.TTErrorHandler.TTException.GetErrMsg(Err.Number, Err.Description, strlang, ex)

            'Call the Error function in the Common Class - you have to create this.

            Response.Redirect("/Includes/TTErrPage.aspx")
        End Try
    End Sub

    Private Sub btnGHUHidden_ServerClick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnGHUHidden.ServerClick
        Try

            ' A value of "1" resets both the current and the previous toolbar actions to "Z".
            If HdnErrMsgvalue.Value = "1" Then
                ToolTxt.Value = "Z"
                PrevToolTxt.Value = "Z"
                FnChangeToPreTBAction()
            Else
                FnGHUToolBarAction(ToolTxt.Value.Trim, False)
                FnCallAppropriation()
            End If
        Catch ex As Exception
            'Publish the error to a global UI that will log the error with an unique number.
            WELNONOFRW.FRW.TTErrorHandler.ExceptionManager.Publish(ex)

            'Set the error message
            Session("TTErrMsg") = WELNONOFRW.FRW.TTErrorHandler.TTException.GetErrMsg(Err.Number, Err.Description, strlang, ex)

            'Call the Error function in the Common Class - you have to create this.

            Response.Redirect("/Includes/TTErrPage.aspx")

        End Try
    End Sub

#End Region

#Region "Button - Get Action"

    Private Sub BtnParent_ServerClick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtnParent.ServerClick
        'Acronyms on Back Button click
        Try

            ' A pending acronym takes precedence over going back. Client script clicks btnGetIt on
            ' the next render.
            If Session("ACRONYM") <> Nothing Then
                txtGetIt.Value = CStr(Session("ACRONYM"))
                Session("ACRONYM") = Nothing
                Dim strJvScript As String

                strJvScript = "<script language=javascript>document.getElementById('btnGetIt').click();</script>"
                RegisterStartupScript("getAcronym", strJvScript)

            Else

                ProcBtnUp()
                ' The trigger is set after ProcBtnUp and is read by the BtnTriggered branch of
                ' Page_Load on a later first load.
                Session("BtnTriggered") = "BtnParent"
            End If

        Catch ex As Exception

            WELNONOFRW.FRW.TTErrorHandler.ExceptionManager.Publish(ex)

            'Set the error message
            Session("TTErrMsg") = WELNONOFRW.FRW.TTErrorHandler.TTException.GetErrMsg(Err.Number, Err.Description, strlang, ex)

            'Call the Error function in the Common Class - you have to create this.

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

#End Region

#Region "Error Handler - button"

    Private Sub btnHdnErrMsg_ServerClick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnHdnErrMsg.ServerClick

        Dim strTempPageId As String
        Dim blnCancelPBActn As Boolean
        Dim StrErrMsgVal As String
        Dim strArgs() As String

        Try
            blnCancelPBActn = False
            StrErrMsgVal = HdnErrMsgvalue.Value 'error meesage value from the user

            ' Overriding applies only when the user answered "Y" and the returned message is of
            ' the BRExceptions type. The previous operation tag is restored and the toolbar action
            ' is run again with blnAllowOverride set.
            If StrErrMsgVal = "Y" And FnIsMsgTypeExist(ViewState("StrRtnErrMsg"), UCase("BRExceptions")) Then
                blnAllowOverride = True
                FnChangeColValues("evOprtnTag", ViewState("PreTBAction"), False) 'Operation tag
                FnToolbarActions(ToolTxt.Value.Trim, True)
                HdnErrMsgvalue.Value = ""
                Exit Sub
            End If

            ' IsFromPostBack is "True" only when Page_Load routed to the message page, after a
            ' failed menu check or a failed FnPageInitFuncs. Closing that message therefore leaves
            ' the page, and the page-keyed stored entity collection and dataset are cleared so the
            ' next load starts fresh.
            If ViewState("IsFromPostBack") = "True" Then
                ProcBtnUp()
                If IsChildPage Then
                    Session("BtnTriggered") = "BtnUp"
                End If
                ViewState("IsFromPostBack") = "False"

                'Child page
                strTempPageId = FnRetPageHdnVal(HdnPageQryStrVal.Value, 2)
                Session(strTempPageId & "EntColl") = Nothing
                Session(strTempPageId & "Dsflds") = Nothing

                Exit Sub
            End If


            If Not IsNothing(ViewState("IsFromEvent")) Then

                ' The value is split on "#". For example, "True#TXTNumDD" keeps "True" in
                ' IsFromEvent and moves the focus to TXTNumDD.
                strArgs = ViewState("IsFromEvent").Split("#")

                Select Case strArgs.Length
                    'This is executed when this function comes from default tool bar action. Here we may not need to change the toolbar 
                    Case 0
                        ViewState("IsFromEvent") = "False"
                        'This is executed from Custom defined tool bar action. Here we may need to change the toolbar if required.
                    Case 1
                        ViewState("IsFromEvent") = strArgs(0)
                        'This is for process events like Delete, cancel etc.., so here we initialise the storage.ie Revert back the values.
                    Case 2
                        ViewState("IsFromEvent") = strArgs(0)
                        SetFocus(strArgs(1))
                End Select

            End If

            If Not ViewState("IsFromEvent") = "True" Then

                If ToolTxt.Value = "C" Then
                    If FnIsMsgTypeExist(ViewState("StrRtnErrMsg"), UCase("Process")) Then
                        ' With the cancel toolbar action and a Process-type message, "N" cancels
                        ' the action. Otherwise, on a page that has child pages, the operation tag
                        ' is kept and the previous action becomes "M".
                        If StrErrMsgVal = "N" Then
                            blnCancelPBActn = True
                        ElseIf blnHasChildPage Then
                            ViewState("OprtnTagTemp") = FnRtnColValue("evOprtnTag")
                            ViewState("PreTBAction") = "M"
                        End If
                    End If
                End If

                FnRetriveFromDs() 'Display the values again after message box action - populating the values again.

                If blnCancelPBActn Then
                    'Revert back the PreTBAction
                    ViewState("PreTBAction") = "Z"
                    ProcCancelAction()
                    'New Requirements:When the user clicks cancel button in the Processing error popup in the view mode then it should navigate back to view mode instead of modify mode
                ElseIf StrScrType = "V" And ViewState("PreTBAction") = "V" Then
                    ViewState("PreTBAction") = "Z"
                    FnChangeColValues("evOprtnTag", ViewState("PreTBAction"), False)
                    FnToolbarActions(ViewState("PreTBAction"), True)
                End If

                ' This runs after both branches above, so the operation tag always ends up equal
                ' to PreTBAction.
                FnChangeColValues("evOprtnTag", ViewState("PreTBAction"), False) 'Operation tag
                ToolTxt.Value = ViewState("PreTBAction")

                FnRecModifyStatus(True)
                FnChangeToPreTBAction()

                Exit Sub
            Else
                ViewState("IsFromEvent") = "False"
            End If

        Catch ex As Exception

            WELNONOFRW.FRW.TTErrorHandler.ExceptionManager.Publish(ex)

            'Set the error message
            Session("TTErrMsg") = WELNONOFRW.FRW.TTErrorHandler.TTException.GetErrMsg(Err.Number, Err.Description, strlang, ex)

            'Call the Error function in the Common Class - you have to create this.

            Response.Redirect("/Includes/TTErrPage.aspx")
        End Try
    End Sub
#End Region

#Region "Unload Events - Page"

    Private Sub Page_Unload(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Me.Unload
        Try

            ActionTag = Nothing
            objErr = Nothing
            objTdll = Nothing
            objUIFunctions = Nothing
            StrSeperator = Nothing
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
            objOMan = Nothing

            'child page variables
            IsChildPage = Nothing
            blnHasChildPage = Nothing
            StrOpenPageName = Nothing
            StrAddPageName = Nothing

        Catch ex As Exception

            WELNONOFRW.FRW.TTErrorHandler.ExceptionManager.Publish(ex)

            'Set the error message
            Session("TTErrMsg") = WELNONOFRW.FRW.TTErrorHandler.TTException.GetErrMsg(Err.Number, Err.Description, strlang, ex)

            'Call the Error function in the Common Class - you have to create this.

            Response.Redirect("/Includes/TTErrPage.aspx")

        End Try
    End Sub

#End Region

End Class
