Imports System.Xml
Imports System.Web.Configuration
Imports System.Xml.XPath
Imports System.Web
Imports System.Web.HttpRequest
Imports System.Web.UI
Imports System.Web.UI.WebControls
Imports System.Web.UI.HtmlControls
Imports System.Web.Mail
Imports System.Web.Mail.SmtpMail
Imports System.Math
Imports System.Web.HttpServerUtility
Imports System.Data.SqlClient
Imports System.DateTime
Imports TTDateWeb.TTDateWeb


Partial Public Class UL_EmpLeave_Add
    Inherits System.Web.UI.Page

    Private Sub Page_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Load
        Try

            Dim StrScript As String
            Dim arrRetVal() As String
            Dim docCaption As XmlDocument
            Dim StrClckdButton As String
            Dim objVal As Object

            ' Session.Timeout is in minutes and setTimeout takes milliseconds, so 20 minutes gives
            ' 20 * 60 * 1000 = 1200000. The script is registered on every request, so the client
            ' timer restarts from each response.
            StrScript = "<script language=javascript> window.setTimeout('FnSessionEnded()'," & ((Session.Timeout * 60) * 1000) & ")</script>"
            RegisterStartupScript("SessionExp", StrScript)

            ' Late-bound comparison treats a missing session value as "", so an absent user id
            ' also leads to the login page. Exit Sub skips all further loading.
            If Session("evUsrId") = "" Then
                StrScript = "<SCRIPT language='javascript'>FnLinkUp('/UI_login.aspx')</SCRIPT>"
                RegisterStartupScript("Login", StrScript)
                blnSkipPostBackEvents = True
                Exit Sub
            End If

            'The below part is added to ensure the code which gets executed when page is loaded for the first time does not get executed again on PostBack and visa-versa 
            If Not IsPostBack Then
                'The below function is added to check whether given screen is Parent/Child and store the value in the hidden control so that this value can be fetched whenever required.
                FnVerifyChildPage()

                'The below function is added to make sure session and screen variables are initialized to empty at the start
                FnInitScrSessions()
            Else
                'The below part is added to get the Parent/Child information from the view state
                IsChildPage = ViewState("IsChildPage")
            End If

            ' Every security and audit call below is keyed by this value, so it must be set before
            ' the menu check.
            Session("UNQID") = Session.SessionID

            ' A result of "-1" in element 0 means access was granted. Any other value carries the
            ' message text in element 1.
            arrRetVal = objSecurity.FuncisMnuValid(Session("UNQID"), Session("evUsrId"), FnRetPageHdnVal(HdnPageQryStrVal.Value, 1), FnDateTimeStamp(Global_asax.DateFormat), Session("evBrId"), Session("evJobRole"), StrErrMsg)

            'The IF condition is added to check whether error occurs in the above function or not.
            If arrRetVal(0) <> "-1" Then
                'The below IF condition is added to check whether this post back is special post back based on the hidden control value.
                If ViewState("IsFromPostBack") = "True" Then
                    'if special post back occured because of clicking of one of the navigation button, then have to follow up the Tool bar click action.
                    'Like if user clicked on the ToolbarUp button and the page post back to show error message then have to follow-up the Toolbar Click action be processed after some condition’s checking.
                    'Like if error condition is like there is no record in the database then toolbarClick action is continued.
                    ProcBtnUp()
                Else
                    'This part is added to set the  POST Back flag to 'True', on the condition that there is Security/Management Errors.
                    ViewState("IsFromPostBack") = "True"
                    'The String 'StrRtnErrMsg" is used to store the Error Message
                    StrRtnErrMsg = arrRetVal(1)

                    FnShowMsgPage("PB", False)
                    blnSkipPostBackEvents = True
                End If
                ' Both branches stop here, so nothing on the screen is loaded when the menu check
                ' fails.
                Exit Sub
            End If

            '---------------------------------------------------------------------------------------------------------
            '        Code to get the values of Trantab,DbtTab,ColTab of the default
            '        Screen Var types(V,M,N) (should be called only once from the page
            '        load)
            '---------------------------------------------------------------------------------------------------------
            If Session("evScrType") <> Nothing And Trim(Session("evScrType")) <> "" Then
                'To store the ScrType in the ViewState to retrieve incase the user makes any change in the browser directly.
                'This is becoz we do not pass the fromTask Parameter and so we need to store the fromTask value to pass to the OM 
                ViewState("ScrType") = Trim(Session("evScrType"))
                'In case of child Page clicking on parent button all the session variable need to pass so, not clear the session varaibles scrtype has cleared in additional entry point page.
                Session("evScrType") = ""
                ' The session value is cleared just above, so ViewState and this hidden field are
                ' the only places the screen type survives on later postbacks.
                HdnScrType.Value = Trim(ViewState("ScrType"))
            End If
            ' This runs on first load and on postback alike, before the session arrays are
            ' refreshed.
            GetEntColFrmStorage()

            '----------------------------------------------------------------------------
            '  Function to retrieve the array of values stored in session
            '----------------------------------------------------------------------------
            ProcRefreshSessions()

            '***************************************************************************************************
            'NOTE: The below code should be executed only once from the page LOAD Not on every page refresh.
            'This can be also used like to execute the code written in this block for First Time when page is LOADED
            '  eg: If Not IsPostBack then from the PageLoad event
            '***************************************************************************************************
            If Not IsPostBack Then
                'If the screen is not a Child then make Invisible the Parent Button on page load 
                If IsChildPage = False Then
                    ' A child screen has the Parent button made visible again further down, unless
                    ' it opens in view mode.
                    BtnParent.Visible = False
                End If
                'No Parent item is available when screen is load. So hide the close button.
                BtnClose.Visible = False

                ' Only the first character of the operation tag is tested. View mode reuses the
                ' dataset held in session, and other modes start a new one.
                If Left(FnRtnColValue("evOprtnTag"), 1) <> "V" Then
                    FnInitDataset()
                    procInitEntVar()
                Else
                    GetDsfldsFrmSession()

                End If

                'Function to load values retrieved into the page
                ProcAsgnEntValues()
                ' ProcAsgnValToCaptn edits the loaded document in place, and InnerXml reads back
                ' the edited text.
                StrXmlCaption = FnXMLforCaption()
                docCaption = New XmlDocument
                docCaption.LoadXml(StrXmlCaption)
                ProcAsgnValToCaptn(docCaption)
                StrXmlCaption = docCaption.InnerXml
                objOMan.ScrXmlCaption = StrXmlCaption
                ' The caption and schema are cached in ViewState so postbacks can restore them
                ' without rebuilding.
                ViewState("StrXmlCaption") = StrXmlCaption
                StrDetXmlSchema = dsFlds.GetXmlSchema
                objOMan.ScrXmlSchema = StrDetXmlSchema
                ViewState("StrDetXmlSchema") = StrDetXmlSchema

                ' The PageLoad audit entry is written only on the first load, not on postbacks.
                objAudTrl.FnCallFrmUIInsertAudit(Session("UNQID"), "Screen", Session("evUsrId"), FnRetPageHdnVal(HdnPageQryStrVal.Value, 1), Format(Now.Date, Global_asax.DateFormat), "PageLoad")

                FnFillcombo(CBOLevTyp, "LevTyp")
                If IsDate(TTDBalDt.Text) Then TTDBalDt.Text = Format(CDate(TTDBalDt.Text), Global_asax.DateFormat)
                If IsDate(TTDFrmDt.Text) Then TTDFrmDt.Text = Format(CDate(TTDFrmDt.Text), Global_asax.DateFormat)
                If IsDate(TTDToDt.Text) Then TTDToDt.Text = Format(CDate(TTDToDt.Text), Global_asax.DateFormat)
                If IsDate(TTDAppliDt.Text) Then TTDAppliDt.Text = Format(CDate(TTDAppliDt.Text), Global_asax.DateFormat)
                If IsDate(TTDSancDt.Text) Then TTDSancDt.Text = Format(CDate(TTDSancDt.Text), Global_asax.DateFormat)
                If IsDate(TTDEncshDt.Text) Then TTDEncshDt.Text = Format(CDate(TTDEncshDt.Text), Global_asax.DateFormat)
                If IsDate(TTDLFCDt.Text) Then TTDLFCDt.Text = Format(CDate(TTDLFCDt.Text), Global_asax.DateFormat)
                If IsDate(TTDSLCrdtDt.Text) Then TTDSLCrdtDt.Text = Format(CDate(TTDSLCrdtDt.Text), Global_asax.DateFormat)
                If IsDate(TTDSLCrdtEndDt.Text) Then TTDSLCrdtEndDt.Text = Format(CDate(TTDSLCrdtEndDt.Text), Global_asax.DateFormat)
                FnFillcombo(CBOPayTyp, "NaturPay")
                FnFillcombo(CBOPrefix, "WheRep")
                FnFillcombo(CBOSufix, "WheRep")
                If Left(FnRtnColValue("evOprtnTag"), 1) = "V" Then
                    ProcViewPgOpenAction()
                End If

                '---------------------------------------------------------------------------------------------------------
                '  Function to over ride the toolbar action in case of special post back for btnGetit or BtnUp/BtnParent
                '---------------------------------------------------------------------------------------------------------
                If Not Session("BtnTriggered") Is Nothing Then
                    ' The trigger is removed before acting, so the override runs only once per
                    ' hand-off.
                    If Session("BtnTriggered") = "btnGetIt" Then
                        Session.Remove("BtnTriggered")
                        FnGetItAction()
                    ElseIf Session("BtnTriggered") = "BtnParent" Or Session("BtnTriggered") = "BtnUp" Then
                        Session.Remove("BtnTriggered")
                        Session.Remove("PrntIDs")
                        StrClckdButton = Session(FnRetPageHdnVal(HdnPageQryStrVal.Value, 2) & "PrntTlBarAXN")
                        ' Without a stored parent action the rest of Page_Load is skipped,
                        ' including saving the collection and dataset to storage.
                        If StrClckdButton = "" Then Exit Sub
                        FnChangeColValues("evOprtnTag", StrClckdButton, False)
                        GetEntColFrmStorage()
                        GetDsfldsFrmSession()
                        ' The parent's dataset is parked under "Dsflds" only for the replay below.
                        ' It is then copied back into dsFlds and removed so it does not linger in
                        ' session.
                        Session("Dsflds") = Session(FnRetPageHdnVal(HdnPageQryStrVal.Value, 2) & "Dsflds")
                        FnExecuteTask(False)
                        FnRetriveFromDs()

                        ToolTxt.Value = Session(FnRetPageHdnVal(HdnPageQryStrVal.Value, 2) & "PrntTlBarAXN")
                        FnToolbarActions(ToolTxt.Value, True)

                        dsFlds = Session("Dsflds")
                        Session.Remove("Dsflds")
                        FnRetriveFromDs()
                    End If
                End If
                '---------------------------------------------------------------------------------------------------------
                '  To override the initial toolbar action from Post back page to the Z action processing
                '---------------------------------------------------------------------------------------------------------
                If Left(FnRtnColValue("evOprtnTag"), 1) <> "V" Then
                    If IsChildPage Then
                        BtnParent.Visible = True
                        FnInitDataset()
                        FnRetSessionVar()
                    Else
                        'The Parent is and no child item is available when screen is load. So visible the close Button
                        BtnClose.Visible = True
                        ' An empty toolbar value is handled the same as "Z" and cancels to the
                        ' initial state.
                        If ToolTxt.Value = "Z" Or ToolTxt.Value = "" Then
                            ProcCancelAction()
                        End If
                    End If

                    objVal = FnPageInitFuncs()
                    ' FnPageInitFuncs returns "-1" on success. Anything else shows a message and
                    ' stops loading.
                    If objVal <> "-1" Then
                        ViewState("IsFromPostBack") = "True"
                        FnShowMsgPage(Left(FnRtnColValue("evOprtnTag"), 1), False)
                        Exit Sub
                    Else
                        FnRetriveFromDs()
                        ' The current action is prepended with a "#" separator. For example, "N"
                        ' and an existing "M" give "N#M".
                        HdnDynTlBrChange.Value = ToolTxt.Value & "#" & HdnDynTlBrChange.Value
                        ' Stores the initial OM tasks in ViewState
                        ViewState("DefaultOMTask") = ViewState("OMTaskGroup")
                    End If
                End If
            Else
                ' Postbacks restore the cached caption and schema from ViewState instead of
                ' rebuilding them.
                StrDetXmlSchema = ViewState("StrDetXmlSchema")
                StrXmlCaption = ViewState("StrXmlCaption")
                objOMan.ScrXmlCaption = StrXmlCaption
                objOMan.ScrXmlSchema = StrDetXmlSchema
                GetEntColFrmStorage()
                GetDsfldsFrmSession()
            End If

            ' The collection and dataset are saved on every request that reaches this point. The
            ' early exits above skip this save.
            AsgnEntColintoStorage()
            AsgnDsfldsintoSession()

            ' These totals are reset to 0 on every request, including postbacks. Values from an
            ' earlier request are not kept.
            CType(TXTNoDays, TextBox).Text = 0
            CType(TXTInterday, TextBox).Text = 0
            CType(TTCEncshAmt, TextBox).Text = 0
            ' The leave check runs only in "N" mode, and only when employee number, leave type and
            ' balance date are all filled.
            If (CType(TXTEmpNo, TextBox).Text <> "") And (CBOLevTyp.SelectedValue <> "") And (TTDBalDt.Text <> "") And ToolTxt.Value = "N" Then
                FnLvCheck()
            End If

            If ToolTxt.Value = "N" Then
                SetFocus("TTDFrmDt_TEXT")
            End If

            If CBOLevTyp.SelectedValue = "PL" Then
                LBLFrcDays.Text = "/11"
            Else
                LBLFrcDays.Text = ""
            End If

        Catch ex As Exception
            'This is used to publish the Excpetion using Enterprise Library
            objErr.ExceptionManager.Publish(ex)
            'Dofferent session varible used for diffrent language constant script.  
            Session("TTErrMsg") = objErr.TTException.GetErrMsg(Err.Number, Err.Description, strlang, ex)

            ' The error text goes through session because the redirect starts a new request.
            Response.Redirect("/Includes/TTErrPage.aspx")
        End Try
    End Sub

    Private blnSkipPostBackEvents As Boolean = False
    Protected Overrides Sub RaisePostBackEvent(ByVal sourceControl As System.Web.UI.IPostBackEventHandler, ByVal eventArgument As String)
        If blnSkipPostBackEvents Then Exit Sub
        MyBase.RaisePostBackEvent(sourceControl, eventArgument)
    End Sub

#Region "Page Events in the sequence of execution"

    Private Sub Page_PreRender(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.PreRender
        Dim StrScript As String
        Dim StrPrntPage As String
        Try
            ' Hand-off keys in session are prefixed with the parent page name taken from the
            ' hidden query-string value.
            StrPrntPage = FnRetPageHdnVal(HdnPageQryStrVal.Value, 2)
            ' PreRender runs after Page_Load and the click handlers, so the parent's toolbar
            ' action and call marker are removed only after they have been read.
            If Not IsPostBack Then
                If Not Session(StrPrntPage & "PrntTlBarAXN") Is Nothing Then
                    Session.Remove(StrPrntPage & "PrntTlBarAXN")
                End If
                If Not Session(StrPrntPage & "CALLED") Is Nothing Then
                    Session.Remove(StrPrntPage & "CALLED")
                End If
            End If

            ' This avoids registering the task script a second time when an earlier step already
            ' did.
            If Not IsStartupScriptRegistered("ExecuteTask") Then
                FnExecuteTask(True)
            End If

            If ViewState("OMTaskGroup") <> Nothing Then
                ProcRegStartOMTask(ViewState("OMTaskGroup"), False)
            End If

            StrScript = "<script language=JavaScript>"
            StrScript = StrScript & "fnOnProcessEnd();<"
            StrScript = StrScript & "/script>"
            RegisterStartupScript("OnProcessEnd", StrScript)

        Catch ex As Exception
            'This is used tso publish the Excpetion using Enterprise Library
            objErr.ExceptionManager.Publish(ex)
            'Dofferent session varible used for diffrent language constant script.  
            Session("TTErrMsg") = objErr.TTException.GetErrMsg(Err.Number, Err.Description, strlang, ex)

            Response.Redirect("/Includes/TTErrPage.aspx")
        End Try


    End Sub

    Private Sub btnToolHidden_ServerClick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnToolHidden.ServerClick
        Try
            ' The toolbar code is trimmed, because values are compared as single letters such as
            ' "N", "C" or "Z".
            FnToolbarActions(ToolTxt.Value.Trim, False)

        Catch ex As Exception
            'This is used to publish the Excpetion using Enterprise Library
            objErr.ExceptionManager.Publish(ex)
            'Dofferent session varible used for diffrent language constant script.  
            Session("TTErrMsg") = objErr.TTException.GetErrMsg(Err.Number, Err.Description, strlang, ex)

            Response.Redirect("/Includes/TTErrPage.aspx")
        End Try

    End Sub

    Private Sub btnHidden_ServerClick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnHidden.ServerClick
        Dim objVal As Object
        Dim strSpl As String
        Try
            btnHidden.Attributes.Add("OnServerClick", "fnOnProcessStart();")
            ' "-1" means the event functions succeeded. Any other value shows a message instead of
            ' loading results.
            objVal = FnUIEventRtnFuncs("btnHidden", "ServerClick")
            If objVal <> "-1" Then
                ' "True#btnHidden" is split when the message is dismissed. "True" marks an
                ' event-raised message, and the second part is the control to focus.
                ViewState("IsFromEvent") = "True" & "#" & "btnHidden"
                FnShowMsgPage(ToolTxt.Value.Trim, False)

                'Following fn. is used to accommodate OMTask
                FnGetOMTaskGroup(dsFlds)

            Else
                FnRetriveFromDs()
                FnAssgnSessValFrmOM()
                ' The OM special value is registered as a startup script exactly as returned.
                If FnRtnColValue("evOMSplValue") <> "" Then
                    strSpl = FnRtnColValue("evOMSplValue")
                    RegisterStartupScript("btnHidden", strSpl)
                End If


            End If
        Catch ex As Exception
            'This is used to publish the Excpetion using Enterprise Library
            objErr.ExceptionManager.Publish(ex)
            'Dofferent session varible used for diffrent language constant script.  
            Session("TTErrMsg") = objErr.TTException.GetErrMsg(Err.Number, Err.Description, strlang, ex)

            Response.Redirect("/Includes/TTErrPage.aspx")
        End Try

    End Sub

    Private Sub btnGHUHidden_ServerClick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnGHUHidden.ServerClick
        Try
            ' A value of "1" abandons the action and returns the toolbar to "Z".
            If HdnErrMsgvalue.Value = "1" Then
                ToolTxt.Value = "Z"
                PrevToolTxt.Value = "Z"
                FnChangeToPreTBAction()
            Else
                FnGHUToolBarAction(ToolTxt.Value.Trim, False)
            End If

        Catch ex As Exception
            'This is used to publish the Excpetion using Enterprise Library
            objErr.ExceptionManager.Publish(ex)
            'Dofferent session varible used for diffrent language constant script.  
            Session("TTErrMsg") = objErr.TTException.GetErrMsg(Err.Number, Err.Description, strlang, ex)

            Response.Redirect("/Includes/TTErrPage.aspx")
        End Try
    End Sub

    Private Sub BtnParent_ServerClick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtnParent.ServerClick
        Try
            ' The trigger is set after ProcBtnUp. A first-time Page_Load reads and removes it to
            ' replay the parent's toolbar action.
            ProcBtnUp()

            'To know.. what is the clicked button in Parent page for executing the previous screen toolbar activity.
            Session("BtnTriggered") = "BtnParent"

        Catch ex As Exception
            'This is used to publish the Excpetion using Enterprise Library
            objErr.ExceptionManager.Publish(ex)
            'Dofferent session varible used for diffrent language constant script.  
            Session("TTErrMsg") = objErr.TTException.GetErrMsg(Err.Number, Err.Description, strlang, ex)

            Response.Redirect("/Includes/TTErrPage.aspx")
        End Try
    End Sub

    Private Sub BtnClose_ServerClick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtnClose.ServerClick
        Try
            ProcBtnClose()
        Catch ex As Exception
            'This is used to publish the Excpetion using Enterprise Library
            objErr.ExceptionManager.Publish(ex)
            'Dofferent session varible used for diffrent language constant script.  
            Session("TTErrMsg") = objErr.TTException.GetErrMsg(Err.Number, Err.Description, strlang, ex)

            Response.Redirect("/Includes/TTErrPage.aspx")
        End Try
    End Sub

    Private Sub btnGetIt_ServerClick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnGetIt.ServerClick
        Try
            FnGetIt()
        Catch ex As Exception
            'This is used to publish the Excpetion using Enterprise Library
            objErr.ExceptionManager.Publish(ex)
            'Dofferent session varible used for diffrent language constant script.  
            Session("TTErrMsg") = objErr.TTException.GetErrMsg(Err.Number, Err.Description, strlang, ex)

            Response.Redirect("/Includes/TTErrPage.aspx")
        End Try
    End Sub

    Private Sub btnHdnErrMsg_ServerClick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnHdnErrMsg.ServerClick
        Dim blnResetTool As Boolean
        Dim StrErrMsgVal As String
        Dim strToFocus As String
        Dim strSupFuns() As String
        Dim StrPrntPage As String
        Try
            blnResetTool = False
            StrErrMsgVal = HdnErrMsgvalue.Value
            ' Answering "Y" to a business-rule exception re-runs the previous action with
            ' overriding allowed.
            If StrErrMsgVal = "Y" And FnIsMsgTypeExist(ViewState("StrRtnErrMsg"), UCase("BRExceptions")) Then
                blnAllowOverride = True
                FnChangeColValues("evOprtnTag", ViewState("PreTBAction"), False)
                FnToolbarActions(ToolTxt.Value.Trim, True)
                HdnErrMsgvalue.Value = ""
                Exit Sub

            End If

            ' The message came from a failed security or initialisation check, so the screen goes
            ' up a level rather than back to the form.
            If ViewState("IsFromPostBack") = "True" Then
                ProcBtnUp()
                If IsChildPage Then
                    Session("BtnTriggered") = "BtnUp"

                End If
                ViewState("IsFromPostBack") = "False"

                'added this code to clear all the session when user cleared  the message
                StrPrntPage = FnRetPageHdnVal(HdnPageQryStrVal.Value, 2)
                ' The parent-prefixed collection and dataset are cleared so they are not reused
                ' after the message is dismissed.
                Session(StrPrntPage & "EntColl") = Nothing
                Session(StrPrntPage & "Dsflds") = Nothing
                Exit Sub
            End If

            'When ErrMsgSevr is different of FatalError "U-Critical"
            If Not IsNothing(ViewState("IsFromEvent")) Then
                ' A one-part value is kept as is. A two-part value keeps the flag and sets focus
                ' to the named control. For example, "True#btnHidden" becomes "True" with focus on
                ' btnHidden.
                strSupFuns = ViewState("IsFromEvent").Split("#")


                Select Case strSupFuns.Length
                    Case 0
                        ViewState("IsFromEvent") = "False"
                    Case 1
                        ViewState("IsFromEvent") = strSupFuns(0)
                    Case 2
                        ViewState("IsFromEvent") = strSupFuns(0)
                        strToFocus = strSupFuns(1)
                        SetFocus(strToFocus)
                End Select
            End If

            ' Messages raised by control events only reset the flag. The previous toolbar action
            ' is restored only for toolbar-driven messages.
            If ViewState("IsFromEvent") <> "True" Then
                ' New checks are included below for completing the BR tasks in Z Action
                If ToolTxt.Value = "C" Then
                    If FnIsMsgTypeExist(ViewState("StrRtnErrMsg"), UCase("Process")) Then
                        ' For a "Process" message on "C", answering "N" cancels. On a screen with
                        ' child pages, the operation tag is kept and editing continues in "M".
                        If StrErrMsgVal = "N" Then

                            blnResetTool = True
                        ElseIf blnHasChildPage Then
                            ViewState("OprtnTagTemp") = FnRtnColValue("evOprtnTag")
                            ViewState("PreTBAction") = "M"
                        End If
                    End If
                End If

                'Is not FatalError
                FnRetriveFromDs()

                ' Cancelling sets the previous action to "Z", so the lines after this restore "Z".
                If blnResetTool Then
                    ViewState("PreTBAction") = "Z"
                    ProcCancelAction()
                ElseIf StrScrType = "V" And ViewState("PreTBAction") = "V" Then
                    ViewState("PreTBAction") = "Z"
                    FnChangeColValues("evOprtnTag", ViewState("PreTBAction"), False)
                    FnToolbarActions(ViewState("PreTBAction"), True)

                End If
                ' The operation tag and toolbar value are set from the stored previous action on
                ' every path through this branch.
                FnChangeColValues("evOprtnTag", ViewState("PreTBAction"), False)
                ToolTxt.Value = ViewState("PreTBAction")
                'Change row color when modified
                FnRecModifyStatus(True)
                FnChangeToPreTBAction()

            Else
                ViewState("IsFromEvent") = "False"
            End If
        Catch ex As Exception
            'This is used to publish the Excpetion using Enterprise Library
            objErr.ExceptionManager.Publish(ex)
            'Dofferent session varible used for diffrent language constant script.  
            Session("TTErrMsg") = objErr.TTException.GetErrMsg(Err.Number, Err.Description, strlang, ex)

            Response.Redirect("/Includes/TTErrPage.aspx")
        End Try
    End Sub

#End Region

    Private Sub Page_Unload(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Unload
        Try
            ' Shared references are released when the page unloads. Each request builds a new page
            ' instance.
            ActionTag = Nothing
            'get the reference of  objects which is created in page load.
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
            IsChildPage = Nothing
            blnHasChildPage = Nothing
            StrOpenPageName = Nothing
            StrAddPageName = Nothing

        Catch ex As Exception
            'This is used to publish the Excpetion using Enterprise Library
            objErr.ExceptionManager.Publish(ex)
            'Dofferent session varible used for diffrent language constant script.  
            Session("TTErrMsg") = objErr.TTException.GetErrMsg(Err.Number, Err.Description, strlang, ex)

            Response.Redirect("/Includes/TTErrPage.aspx")
        End Try

    End Sub

End Class
