' Runs the page lifecycle and server-side button handlers for this data-entry screen. Page_Load
' checks login and menu rights, then either builds captions, the schema and the dataset on first
' load or restores them from ViewState and Session on postback. Toolbar and hidden-button clicks
' hand off to the toolbar and event routines. Message confirmations come back through
' btnHdnErrMsg_ServerClick, which reads the ViewState flags IsFromPostBack, IsFromEvent and
' PreTBAction that the other handlers set. blnSkipPostBackEvents lets Page_Load block control
' events for a request, and every handler sends exceptions to the common error page.
Imports System.Resources
Imports System.Web
Imports System.Web.HttpServerUtility
Imports System.Web.UI.Page
Imports System.Xml
Imports WELNONOFRW.FRW
Imports WELNONOFRW.FRW.TTAuditTrail
Imports WELNONOFRW.FRW.TTErrorHandler
Imports WELNONO.SAM
Imports WELNONO.DAL_WELNONO.clsWELNONO

Partial Public Class UL_Cus_OthBnkAcct_Add
    Inherits System.Web.UI.Page


#Region "Declarations"

#End Region


#Region "Page_Load"

    ''' <summary>
    ''' The order matters. Security and state restoration come first, then first-load initialization
    ''' or postback restoration, and finally the entity columns and dsFlds are written back to
    ''' storage and Session. Every early Exit Sub therefore also skips that final write-back.
    ''' </summary>
    Private Sub Page_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Try

            Dim sScript As String
            ' Session.Timeout is in minutes, so it is converted to milliseconds. For example, 20
            ' minutes gives 20*60*1000 = 1,200,000 ms, so FnSessionEnded runs on the client about
            ' when the server session would lapse.
            sScript = "<script language=javascript> window.setTimeout('FnSessionEnded()'," & (Session.Timeout * 60 * 1000) & ")</script>"
            RegisterStartupScript("SessionExp", sScript)

            ' An empty user id means there is no logged-in session. The client is sent to the
            ' login page, and the skip flag stops any control event from running on this request.
            If Session("evUsrId") = "" Then
                Dim strScript As String = "<SCRIPT language='javascript'>FnLinkUp('/UI_login.aspx')</SCRIPT>"
                RegisterStartupScript("Login", strScript)
                blnSkipPostBackEvents = True
                Exit Sub
            End If

            'When the page is loaded first time
            If Not IsPostBack Then
                FnVerifyChildPage()
                FnInitScrSessions()
            Else
                ' Page fields do not survive between requests, so on a postback IsChildPage is
                ' read back from ViewState, where FnVerifyChildPage's result is kept.
                IsChildPage = Me.ViewState("IsChildPage")
            End If

            Session("UNQID") = Session.SessionID
            ' Element 0 of the returned array is "-1" when the menu is valid. Any other value is
            ' treated as a refusal, and its message is in element 1.
            Dim aryStr() As String = objSecurity.FuncisMnuValid(Session("UNQID"), Session("evUsrId"), FnRetPageHdnVal(HdnPageQryStrVal.Value, 1), FnDateTimeStamp(Global_asax.DateFormat), Session("evBrId"), Session("evJobRole"), StrErrMsg)


            ' On the first refusal, the message page is shown with tag "PB" and IsFromPostBack is
            ' set to "True". If the flag is already "True" when the check fails again, the page
            ' goes up to its parent instead of showing the message again.
            If aryStr(0) <> "-1" Then
                If Me.ViewState("IsFromPostBack") = "True" Then
                    ProcBtnUp()
                    Exit Sub
                Else
                    Me.ViewState("IsFromPostBack") = "True"
                    StrRtnErrMsg = aryStr(1)
                    FnShowMsgPage("PB", False)
                    blnSkipPostBackEvents = True
                    Exit Sub
                End If
            End If

            ' The screen type is handed over once through Session. It is copied to ViewState and
            ' the hidden field, then blanked in Session so later loads of other screens do not
            ' pick it up.
            If (Session("evScrType") <> Nothing) And (Trim(Session("evScrType")) <> "") Then
                Me.ViewState("ScrType") = Trim(Session("evScrType"))
                Session("evScrType") = ""

                HdnScrType.Value = Trim(Me.ViewState("ScrType"))
            End If

            'assign Entity values to Storage
            GetEntColFrmStorage()

            ProcRefreshSessions()

            'To register the OM calls if any  added

            If Me.ViewState("OMTaskGroup") <> Nothing Then
                ProcRegStartOMTask(Me.ViewState("OMTaskGroup"), False)
            End If

            'Assignparent values(Customer ID and Caller ID) to OM properties
            FnAsgnPrntValToOMProp()

            If Not IsPostBack Then

                'Default Buttons
                BtnParent.Visible = False

                BtnClose.Visible = False

                'Stop Initial Data Set in view page
                If Left(FnRtnColValue("evOprtnTag"), 1) <> "V" Then
                    FnInitDataset()
                    procInitEntVar()
                Else
                    'to get the dsFlds from session
                    GetDsfldsFrmSession()
                End If

                'call procedure to assign the values to all controls in input page screen
                ProcAsgnEntValues()

                StrXmlCaption = FnXMLforCaption()

                Dim xmldoc As New XmlDocument

                xmldoc.LoadXml(StrXmlCaption)

                'To assign the language values for all captions of Controls

                ProcAsgnValToCaptn(xmldoc)

                'To return the updated caption value

                StrXmlCaption = xmldoc.InnerXml

                'To assign the caption to the object

                objOMan.ScrXmlCaption = StrXmlCaption

                Me.ViewState("StrXmlCaption") = StrXmlCaption


                'Assign the schema to the session  and Assign Scr XML schema to OMan object
                StrDetXmlSchema = dsFlds.GetXmlSchema()
                ' The dsFlds schema is also captured only on first load and carried in ViewState
                ' for postbacks.
                objOMan.ScrXmlSchema = StrDetXmlSchema
                Me.ViewState("StrDetXmlSchema") = StrDetXmlSchema

                objAudTrl.FnCallFrmUIInsertAudit(Session("UNQID"), "Screen", Session("evUsrId"), FnRetPageHdnVal(HdnPageQryStrVal.Value, 1), Format(Now.Date, Global_asax.DateFormat), "PageLoad")
                FnFillcombo(CBOAcctType, "BAcct")

                Dim StrtDt As String = Format(TTDStDate.Text, Global_asax.DateFormat)

                If Left(FnRtnColValue("evOprtnTag"), 1) = "V" Then
                    ProcViewPgOpenAction()
                End If


                'Code to be put in for popup form.


                If Session("BtnTriggered") IsNot Nothing Then

                    ' BtnTriggered is set by BtnParent_ServerClick or by btnHdnErrMsg_ServerClick
                    ' when returning to a child page. It is removed as soon as it is read, so the
                    ' replay runs only once.
                    If Session("BtnTriggered") = "btnGetIt" Then

                        Session.Remove("BtnTriggered")

                        'To force autopostback because of popup from.
                        FnGetItAction()

                    ElseIf Session("BtnTriggered") = "BtnParent" Or Session("BtnTriggered") = "BtnUp" Then

                        Session.Remove("BtnTriggered")
                        Session.Remove("PrntIDs")

                        ' Session keys for this screen are prefixed with the second value of
                        ' HdnPageQryStrVal. PrntTlBarAXN holds the toolbar action to replay. When
                        ' it is empty the method exits, so the write-back at the end is skipped.
                        ' Page_PreRender removes this key after the first load.
                        Dim strToolBarActn As String = Session(FnRetPageHdnVal(HdnPageQryStrVal.Value, 2) & "PrntTlBarAXN")

                        If strToolBarActn = "" Then Exit Sub

                        FnChangeColValues("evOprtnTag", strToolBarActn, False)

                        GetEntColFrmStorage()
                        GetDsfldsFrmSession()

                        'On View and Amend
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

                'Children page processing
                If Left(FnRtnColValue("evOprtnTag"), 1) <> "V" Then

                    ' A child page shows the Parent button and reloads its session values. A
                    ' top-level page shows Close and cancels any pending edit when the toolbar
                    ' value is "Z" or blank.
                    If IsChildPage Then
                        BtnParent.Visible = True
                        FnInitDataset()
                        FnRetSessionVar()
                    Else
                        BtnClose.Visible = True
                        If (ToolTxt.Value = "Z" Or ToolTxt.Value = "") Then
                            ProcCancelAction()
                        End If
                    End If

                    ' FnPageInitFuncs returns "-1" on success. Otherwise IsFromPostBack is set, so
                    ' that when the message is acknowledged, btnHdnErrMsg_ServerClick moves up to
                    ' the parent.
                    Dim ret As Object = FnPageInitFuncs()
                    'For Error handling
                    If ret <> "-1" Then
                        Me.ViewState("IsFromPostBack") = "True"
                        FnShowMsgPage(Left(FnRtnColValue("evOprtnTag"), 1), False)
                        Exit Sub
                    End If

                    FnRetriveFromDs()
                    ' The current toolbar value is prepended with a "#" separator. For example,
                    ' ToolTxt "A" and an existing value "X" give "A#X".
                    HdnDynTlBrChange.Value = ToolTxt.Value & "#" & HdnDynTlBrChange.Value
                    Me.ViewState("DefaultOMTask") = Me.ViewState("OMTaskGroup")

                End If

            Else
                'Form the XSL Detail Schema Page ViewState to Session
                StrDetXmlSchema = Me.ViewState("StrDetXmlSchema")
                ' On postback the caption and schema captured on first load are restored from
                ' ViewState.
                StrXmlCaption = Me.ViewState("StrXmlCaption")
                objOMan.ScrXmlCaption = StrXmlCaption
                objOMan.ScrXmlSchema = StrDetXmlSchema

                'assign values from Storage
                GetEntColFrmStorage()
                GetDsfldsFrmSession()
            End If

            'asinging the Entity column collection values to storage
            AsgnEntColintoStorage()

            'asigning DsFlds into Session
            AsgnDsfldsintoSession()

        Catch ex As Exception
            ' Any failure is published, its message is stored in Session for the error page, and
            ' the browser is redirected there.
            ExceptionManager.Publish(ex)
            Session("TTErrMsg") = TTException.GetErrMsg(Err.Number, Err.Description, strlang, ex)
            Response.Redirect("/Includes/TTErrPage.aspx")
        End Try
    End Sub

    ''' <summary>
    ''' Page_Load sets this flag before ASP.NET raises postback events. When it is set, the override
    ''' below drops the event of the control that caused the postback.
    ''' </summary>
    Private blnSkipPostBackEvents As Boolean = False
    Protected Overrides Sub RaisePostBackEvent(ByVal sourceControl As System.Web.UI.IPostBackEventHandler, ByVal eventArgument As String)
        If blnSkipPostBackEvents Then Exit Sub
        MyBase.RaisePostBackEvent(sourceControl, eventArgument)
    End Sub

#End Region

#Region "PreRender"

    ''' <summary>
    ''' On first load, the per-screen PrntTlBarAXN and CALLED keys are cleared after Page_Load has
    ''' used them. The pending task runs here unless something registered the "ExecuteTask" script
    ''' earlier in the request, which prevents a second run.
    ''' </summary>
    Private Sub Page_PreRender(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.PreRender

        Try
            Dim strScript As String
            Dim strScrId As String = FnRetPageHdnVal(HdnPageQryStrVal.Value, 2)
            If Not IsPostBack Then

                If Not Session(strScrId & "PrntTlBarAXN") Is Nothing Then
                    Session.Remove(strScrId & "PrntTlBarAXN")
                End If

                If Not Session(strScrId & "CALLED") Is Nothing Then
                    Session.Remove(strScrId & "CALLED")
                End If
            End If
            If Not IsStartupScriptRegistered("ExecuteTask") Then
                FnExecuteTask(True)
            End If

            strScript = "<script language=JavaScript>"
            strScript += "fnOnProcessEnd();<"
            strScript += "/script>"

            ' fnOnProcessEnd is registered on every request so the client always finishes its
            ' processing state.
            RegisterStartupScript("OnProcessEnd", strScript)
        Catch ex As Exception
            ExceptionManager.Publish(ex)
            Session("TTErrMsg") = TTException.GetErrMsg(Err.Number, Err.Description, strlang, ex)
            Response.Redirect("/Includes/TTErrPage.aspx")
        End Try
    End Sub

#End Region

#Region "btnToolHidden_ServerClick"

    Private Sub btnToolHidden_ServerClick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnToolHidden.ServerClick
        Try
            FnToolbarActions(ToolTxt.Value.Trim, False)
        Catch ex As Exception
            ExceptionManager.Publish(ex)
            Session("TTErrMsg") = TTException.GetErrMsg(Err.Number, Err.Description, strlang, ex)
            Response.Redirect("/Includes/TTErrPage.aspx")
        End Try
    End Sub

#End Region

#Region "btnHidden_ServerClick"

    Private Sub btnHidden_ServerClick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnHidden.ServerClick
        Try
            btnHidden.Attributes.Add("OnServerClick", "fnOnProcessStart();")
            ' "-1" means the event routine succeeded. Otherwise IsFromEvent becomes
            ' "True#btnHidden". After the message is acknowledged, btnHdnErrMsg_ServerClick splits
            ' this value, focuses btnHidden and leaves the toolbar state alone.
            Dim ret As Object = FnUIEventRtnFuncs("btnHidden", "ServerClick")
            If ret <> "-1" Then
                Me.ViewState("IsFromEvent") = "True" & "#" & "btnHidden"
                FnShowMsgPage(ToolTxt.Value.Trim, False)
                FnGetOMTaskGroup(dsFlds)
                Exit Sub
            Else
                FnRetriveFromDs()
                FnAssgnSessValFrmOM()
                ' A non-empty evOMSplValue is registered verbatim as a startup script.
                If FnRtnColValue("evOMSplValue") <> "" Then
                    Dim strScript As String = FnRtnColValue("evOMSplValue")
                    RegisterStartupScript("btnHidden", strScript)
                End If
            End If
        Catch ex As Exception
            ExceptionManager.Publish(ex)
            Session("TTErrMsg") = TTException.GetErrMsg(Err.Number, Err.Description, strlang, ex)
            Response.Redirect("/Includes/TTErrPage.aspx")
        End Try
    End Sub

#End Region

#Region "BtnGHUToolHidden_ServerClick"

    Private Sub btnGHUHidden_ServerClick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnGHUHidden.ServerClick
        Try
            ' A value of "1" sets both toolbar fields to "Z" and reverts to the previous toolbar
            ' action instead of running the current one.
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

#End Region

#Region "BtnParent_ServerClick"

    Private Sub BtnParent_ServerClick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtnParent.ServerClick

        Try

            ' The parent state is prepared first. BtnTriggered then tells the next Page_Load to
            ' replay the parent's toolbar action.
            ProcBtnUp()

            Session("BtnTriggered") = "BtnParent"

        Catch ex As Exception
            ExceptionManager.Publish(ex)
            Session("TTErrMsg") = TTException.GetErrMsg(Err.Number, Err.Description, strlang, ex)
            Response.Redirect("/Includes/TTErrPage.aspx")
        End Try

    End Sub

#End Region

#Region "BtnClose_ServerClick"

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

#Region "btnGetIt_ServerClick"
    Private Sub btnGetIt_ServerClick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnGetIt.ServerClick
        Try
            FnGetIt()
        Catch ex As Exception
            ExceptionManager.Publish(ex)
            Session("TTErrMsg") = TTException.GetErrMsg(Err.Number, Err.Description, strlang, ex)
            Response.Redirect("/Includes/TTErrPage.aspx")
        End Try
    End Sub
#End Region

#Region "btnHdnErrMsg_ServerClick"

    ''' <summary>
    ''' HdnErrMsgvalue carries the user's answer to a message. "Y" allows an override and re-runs
    ''' the previous action. Any other answer unwinds state according to the ViewState flags.
    ''' </summary>
    Private Sub btnHdnErrMsg_ServerClick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnHdnErrMsg.ServerClick
        Try
            Dim HdnValue As String = HdnErrMsgvalue.Value
            Dim StrArr() As String

            If HdnValue = "Y" Then
                blnAllowOverride = True
                FnChangeColValues("evOprtnTag", Me.ViewState("PreTBAction"), False)
                FnToolbarActions(ToolTxt.Value.Trim, True)
                HdnErrMsgvalue.Value = ""
            Else

                ' This case follows a failed menu check or failed page initialization. It goes up
                ' to the parent, marks a child for replay, and resets the flag so the next
                ' confirmation is handled normally.
                If Me.ViewState("IsFromPostBack") = "True" Then
                    ProcBtnUp()
                    If IsChildPage Then
                        Session("BtnTriggered") = "BtnUp"
                    End If
                    Me.ViewState("IsFromPostBack") = "False"
                    Exit Sub
                End If

                If Not IsNothing(Me.ViewState("IsFromEvent")) Then
                    ' The value stored as "True#btnHidden" splits into two parts. The first
                    ' restores the flag, and the second names the control that receives focus.
                    StrArr = Me.ViewState("IsFromEvent").Split("#")
                    Select Case StrArr.Length
                        Case 0
                            Me.ViewState("IsFromEvent") = "False"
                        Case 1
                            Me.ViewState("IsFromEvent") = StrArr(0)
                        Case 2
                            Me.ViewState("IsFromEvent") = StrArr(0)
                            SetFocus(StrArr(1))
                    End Select
                End If

                ' This branch handles messages that did not come from a control event. With
                ' toolbar "C", a PROCESS-type message and a child page, the current tag is saved
                ' to OprtnTagTemp and the previous action is forced to "M". The screen then
                ' reverts to the previous action and marks the record modified.
                If Me.ViewState("IsFromEvent") <> "True" Then

                    If ToolTxt.Value = "C" Then

                        If Me.FnIsMsgTypeExist(Me.ViewState("StrRtnErrMsg"), UCase("Process")) Then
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
                    ' The event case only clears the flag, leaving the fields and toolbar as they
                    ' were.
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

#Region "Page_Unload"

    ''' <summary>
    ''' At the end of each request, every page-level reference and value is released.
    ''' </summary>
    Private Sub Page_Unload(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Unload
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
            IsChildPage = Nothing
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
