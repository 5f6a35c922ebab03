' Runs the request lifecycle of a Web Forms screen. Each request first checks the logged-in user
' and menu rights, then restores or builds the screen's dataset, entity collection and caption and
' schema XML. Hidden server buttons then dispatch to the toolbar, get-it, parent, close and
' message-reply logic. The dataset and entity collection are read from storage near the start of
' Page_Load and written back at its end. View state keys such as IsFromPostBack, IsFromEvent and
' PreTBAction carry state between a message page and the later reply handled by btnHdnErrMsg. Each
' event handler publishes any exception, stores the text in session under TTErrMsg and redirects
' to a shared error page.
#Region " Imports "
Imports System.Data
Imports System.Web.UI
Imports WELNONOFRW
Imports WELNONOFRW.FRW
Imports System.Threading
Imports System.Web.UI.WebControls
Imports WELNONOFRW.FRW.TTErrorHandler
Imports WELNONOFRW.FRW.TTDeveloper
Imports System.Web.HttpServerUtility
Imports System.Web.HttpContext
Imports System.Web
Imports System.Xml
Imports System.Security.Cryptography
Imports System.Security.Cryptography.CryptoStream
Imports System.Security.Cryptography.SymmetricAlgorithm
Imports System.Security.Cryptography.FromBase64Transform
Imports System.reflection
#End Region

Partial Public Class UL_RefinanceMst
    Inherits System.Web.UI.Page

#Region " Controls "

#End Region

#Region " Generated Code "

    '-----------------------------------------------------------------------------
    ' Procedure   : Page_Init
    ' Description : initialize component for the page
    '-----------------------------------------------------------------------------
    Private Sub Page_Init(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Init
        Try
            'CODEGEN: This method call is required by the Web Form Designer
            'Do not modify it using the code editor.
            InitializeComponent()
        Catch ex As Exception
            ' The message is built from the VB Err object and the page language, then stored in
            ' session so the error page can show it after the redirect.
            ExceptionManager.Publish(ex) 'To publish error if any
            Session("TTErrMsg") = TTErrorHandler.TTException.GetErrMsg(Err.Number, Err.Description, strlang, ex)
            Response.Redirect("/Includes/TTErrPage.aspx")
        End Try
    End Sub

#End Region

#Region " Variables Declaration "

#End Region

#Region " Page Events "

    '-----------------------------------------------------------------------------
    ' Procedure   : Page_Load
    ' Description : validates the session and menu rights and loads the screen
    '-----------------------------------------------------------------------------
    Private Sub Page_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Me.Load
        Dim StrScript As String
        Dim StrRtnVal() As String
        Dim StrLoginScript As String
        Dim XmlDoc As XmlDocument
        Dim StrPrntAction As String
        Dim ObjRtnVal As Object
        Try
            ' Session.Timeout is in minutes, so it is converted to milliseconds for setTimeout.
            ' For example, 20 minutes gives 20*60*1000 = 1200000, so FnSessionEnded runs in the
            ' browser after that delay.
            StrScript = "<script language=javascript> window.setTimeout('FnSessionEnded()'," & CStr(Session.Timeout * 60 * 1000) & ")</script>"
            RegisterStartupScript("SessionExp", StrScript)

            ' A missing session value compares equal to an empty string in VB, so a lost session
            ' also sends the browser to the login page. The skip flag stops RaisePostBackEvent
            ' from running any button handler on this request.
            If Session("evUsrId") = "" Then
                StrLoginScript = "<SCRIPT language='javascript'>FnLinkUp('/UI_login.aspx')</SCRIPT>"
                RegisterStartupScript("Login", StrLoginScript)
                blnSkipPostBackEvents = True
                Exit Sub
            End If

            If Not IsPostBack Then
                FnVerifyChildPage()
                FnInitScrSessions()
            Else
                ' On a postback the field starts at its default on the new page object, so its
                ' value is reloaded from view state.
                IsChildPage = CBool(ViewState("IsChildPage"))
            End If

            Session("UNQID") = Session.SessionID
            ' The menu check uses the first field of the hidden query-string value. Element 0 of
            ' the result is "-1" when access is allowed; any other value makes element 1 the
            ' message to show.
            StrRtnVal = objSecurity.FuncisMnuValid(CStr(Session("UNQID")), CStr(Session("evUsrId")), FnRetPageHdnVal(HdnPageQryStrVal.Value, 1), FnDateTimeStamp(Global_asax.DateFormat), CStr(Session("evBrId")), CStr(Session("evJobRole")), StrErrMsg)

            If StrRtnVal(0) <> "-1" Then
                ' If the message page was already shown from this path, a second failure goes
                ' straight up to the parent instead of showing the message again.
                If ViewState("IsFromPostBack") = "True" Then
                    ProcBtnUp()
                    Exit Sub
                End If
                ' btnHdnErrMsg reads this flag so that the user's reply to the message calls
                ' ProcBtnUp.
                ViewState("IsFromPostBack") = "True"
                StrRtnErrMsg = StrRtnVal(1)
                FnShowMsgPage("PB", False)
                blnSkipPostBackEvents = True
                Exit Sub
            End If

            ' The screen type is passed only once. It is moved from session into view state and
            ' the hidden field, and the session value is cleared so later pages do not see it.
            If Session("evScrType") <> Nothing And Trim(CStr(Session("evScrType"))) <> "" Then
                ViewState("ScrType") = Trim(CStr(Session("evScrType")))
                Session("evScrType") = ""
                HdnScrType.Value = Trim(CStr(ViewState("ScrType")))
            End If

            GetEntColFrmStorage()
            ProcRefreshSessions()
            ' An OM task group saved in view state by an earlier request is registered again on
            ' every load.
            If ViewState("OMTaskGroup") <> Nothing Then ProcRegStartOMTask(CStr(ViewState("OMTaskGroup")), False)

            If Not IsPostBack Then
                BtnParent.Visible = False
                BtnClose.Visible = False
                ' An operation tag starting with "V" (view) reuses the dataset already in session.
                ' Any other tag creates a new dataset and initialises the entity variables.
                If Left(FnRtnColValue("evOprtnTag"), 1) <> "V" Then
                    FnInitDataset()
                    procInitEntVar()
                Else
                    GetDsfldsFrmSession()
                End If
                ProcAsgnEntValues()
                StrXmlCaption = FnXMLforCaption()
                XmlDoc = New XmlDocument
                XmlDoc.LoadXml(StrXmlCaption)
                ProcAsgnValToCaptn(XmlDoc)
                StrXmlCaption = XmlDoc.InnerXml
                objOMan.ScrXmlCaption = StrXmlCaption
                ViewState("StrXmlCaption") = StrXmlCaption
                StrDetXmlSchema = dsFlds.GetXmlSchema()
                objOMan.ScrXmlSchema = StrDetXmlSchema
                ViewState("StrDetXmlSchema") = StrDetXmlSchema
                objAudTrl.FnCallFrmUIInsertAudit(CStr(Session("UNQID")), "Screen", CStr(Session("evUsrId")), FnRetPageHdnVal(HdnPageQryStrVal.Value, 1), Format(Now.Date, Global_asax.DateFormat), "PageLoad")
                If Left(FnRtnColValue("evOprtnTag"), 1) = "V" Then ProcViewPgOpenAction()

                If Not Session("BtnTriggered") Is Nothing Then
                    If Session("BtnTriggered") = "btnGetIt" Then
                        Session.Remove("BtnTriggered")
                        FnGetItAction()
                    ElseIf Session("BtnTriggered") = "BtnParent" Or Session("BtnTriggered") = "BtnUp" Then
                        Session.Remove("BtnTriggered")
                        Session.Remove("PrntIDs")
                        StrPrntAction = CStr(Session(FnRetPageHdnVal(HdnPageQryStrVal.Value, 2) & "PrntTlBarAXN"))
                        If StrPrntAction = "" Then
                            Exit Sub
                        End If
                        FnChangeColValues("evOprtnTag", StrPrntAction, False)
                        GetEntColFrmStorage()
                        GetDsfldsFrmSession()
                        ' A page-keyed dataset copy is placed under the plain Dsflds key for the
                        ' task and toolbar calls. It is then taken into dsFlds and the temporary
                        ' key is removed.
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

                ' Outside view mode, a child page shows the Parent button and reloads session
                ' variables into a new dataset. A top-level page shows Close and cancels when the
                ' tool code is "Z" or empty.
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
                    ' Any value other than "-1" shows a message page whose mode is the first
                    ' letter of the operation tag. Setting IsFromPostBack first makes the user's
                    ' reply go up to the parent.
                    If ObjRtnVal <> "-1" Then
                        ViewState("IsFromPostBack") = "True"
                        FnShowMsgPage(Left(FnRtnColValue("evOprtnTag"), 1), False)
                        Exit Sub
                    End If
                    FnRetriveFromDs()
                    ' The current tool code is prefixed with "#". For example, ToolTxt "A" and an
                    ' existing value "M" give "A#M".
                    HdnDynTlBrChange.Value = ToolTxt.Value & "#" & HdnDynTlBrChange.Value
                    ViewState("DefaultOMTask") = ViewState("OMTaskGroup")
                End If
            Else
                ' On a postback the caption and schema come from view state and are handed to
                ' objOMan before the stored entities and dataset are read back.
                StrDetXmlSchema = CStr(ViewState("StrDetXmlSchema"))
                StrXmlCaption = CStr(ViewState("StrXmlCaption"))
                objOMan.ScrXmlCaption = StrXmlCaption
                objOMan.ScrXmlSchema = StrDetXmlSchema
                GetEntColFrmStorage()
                GetDsfldsFrmSession()
            End If
            ' Only loads that reach this point persist the entity collection and dataset. Each
            ' Exit Sub above skips this write-back.
            AsgnEntColintoStorage()
            AsgnDsfldsintoSession()
        Catch ex As Exception
            ExceptionManager.Publish(ex) 'To publish error if any
            Session("TTErrMsg") = TTErrorHandler.TTException.GetErrMsg(Err.Number, Err.Description, strlang, ex)
            Response.Redirect("/Includes/TTErrPage.aspx")
        End Try
    End Sub

    ''' <summary>
    ''' Set in Page_Load when the user is not logged in or a rights or init message is shown. A new
    ''' page object is created per request, so the flag starts as False each time.
    ''' </summary>
    Private blnSkipPostBackEvents As Boolean = False
    Protected Overrides Sub RaisePostBackEvent(ByVal sourceControl As System.Web.UI.IPostBackEventHandler, ByVal eventArgument As String)
        ' Returning early means no control's click handler runs for this request.
        If blnSkipPostBackEvents Then Exit Sub
        MyBase.RaisePostBackEvent(sourceControl, eventArgument)
    End Sub

    '-----------------------------------------------------------------------------
    ' Procedure   : Page_PreRender
    ' Description : clears the parent page sessions and registers the end script
    '-----------------------------------------------------------------------------
    Private Sub Page_PreRender(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Me.PreRender
        Dim StrScript As String
        Dim StrPageKey As String
        Try
            ' The page key is the second field of the hidden query-string value. It prefixes the
            ' session keys shared with the parent page.
            StrPageKey = FnRetPageHdnVal(HdnPageQryStrVal.Value, 2)
            If Not IsPostBack Then
                ' These keys are needed only for the first load, so they are removed during that
                ' load's render.
                If Not Session(StrPageKey & "PrntTlBarAXN") Is Nothing Then Session.Remove(StrPageKey & "PrntTlBarAXN")
                If Not Session(StrPageKey & "CALLED") Is Nothing Then Session.Remove(StrPageKey & "CALLED")
            End If
            ' The task script is registered here only if no script under the ExecuteTask key was
            ' registered earlier in this request.
            If Not IsStartupScriptRegistered("ExecuteTask") Then FnExecuteTask(True)
            StrScript = "<script language=JavaScript>"
            StrScript &= "fnOnProcessEnd();<"
            StrScript &= "/script>"
            ' fnOnProcessEnd is registered on every render, matching the fnOnProcessStart
            ' attribute added in btnHidden_ServerClick.
            RegisterStartupScript("OnProcessEnd", StrScript)
        Catch ex As Exception
            ExceptionManager.Publish(ex) 'To publish error if any
            Session("TTErrMsg") = TTErrorHandler.TTException.GetErrMsg(Err.Number, Err.Description, strlang, ex)
            Response.Redirect("/Includes/TTErrPage.aspx")
        End Try
    End Sub

    '-----------------------------------------------------------------------------
    ' Procedure   : btnToolHidden_ServerClick
    ' Description : performs the selected toolbar action
    '-----------------------------------------------------------------------------
    Private Sub btnToolHidden_ServerClick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnToolHidden.ServerClick
        Try
            ' The toolbar action code comes from the hidden ToolTxt field filled in the browser,
            ' trimmed of spaces.
            FnToolbarActions(ToolTxt.Value.Trim(), False)
        Catch ex As Exception
            ExceptionManager.Publish(ex) 'To publish error if any
            Session("TTErrMsg") = TTErrorHandler.TTException.GetErrMsg(Err.Number, Err.Description, strlang, ex)
            Response.Redirect("/Includes/TTErrPage.aspx")
        End Try
    End Sub

    '-----------------------------------------------------------------------------
    ' Procedure   : btnHidden_ServerClick
    ' Description : runs the UI event functions of the hidden button
    '-----------------------------------------------------------------------------
    Private Sub btnHidden_ServerClick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnHidden.ServerClick
        Dim ObjRtnVal As Object
        Dim StrScript As String
        Try
            btnHidden.Attributes.Add("OnServerClick", "fnOnProcessStart();")
            ObjRtnVal = FnUIEventRtnFuncs("btnHidden", "ServerClick")
            ' Any result other than "-1" shows a message. IsFromEvent "True#btnHidden" tells
            ' btnHdnErrMsg to focus btnHidden and keep the current toolbar state.
            If ObjRtnVal <> "-1" Then
                ViewState("IsFromEvent") = "True#btnHidden"
                FnShowMsgPage(ToolTxt.Value.Trim(), False)
                FnGetOMTaskGroup(dsFlds)
                Exit Sub
            End If
            FnRetriveFromDs()
            FnAssgnSessValFrmOM()
            ' A non-empty evOMSplValue is registered as a startup script exactly as the entity
            ' collection holds it.
            If FnRtnColValue("evOMSplValue") <> "" Then
                StrScript = FnRtnColValue("evOMSplValue")
                RegisterStartupScript("btnHidden", StrScript)
            End If
        Catch ex As Exception
            ExceptionManager.Publish(ex) 'To publish error if any
            Session("TTErrMsg") = TTErrorHandler.TTException.GetErrMsg(Err.Number, Err.Description, strlang, ex)
            Response.Redirect("/Includes/TTErrPage.aspx")
        End Try
    End Sub

    '-----------------------------------------------------------------------------
    ' Procedure   : btnGHUHidden_ServerClick
    ' Description : performs the GHU toolbar action
    '-----------------------------------------------------------------------------
    Private Sub btnGHUHidden_ServerClick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnGHUHidden.ServerClick
        Try
            ' A reply value of "1" resets both tool codes to "Z" and returns to the previous
            ' toolbar action instead of running the GHU action.
            If HdnErrMsgvalue.Value = "1" Then
                ToolTxt.Value = "Z"
                PrevToolTxt.Value = "Z"
                FnChangeToPreTBAction()
            Else
                FnGHUToolBarAction(ToolTxt.Value.Trim(), False)
            End If
        Catch ex As Exception
            ExceptionManager.Publish(ex) 'To publish error if any
            Session("TTErrMsg") = TTErrorHandler.TTException.GetErrMsg(Err.Number, Err.Description, strlang, ex)
            Response.Redirect("/Includes/TTErrPage.aspx")
        End Try
    End Sub

    '-----------------------------------------------------------------------------
    ' Procedure   : BtnParent_ServerClick
    ' Description : returns to the parent page
    '-----------------------------------------------------------------------------
    Private Sub BtnParent_ServerClick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtnParent.ServerClick
        Try
            ProcBtnUp()
            Session("BtnTriggered") = "BtnParent"
        Catch ex As Exception
            ExceptionManager.Publish(ex) 'To publish error if any
            Session("TTErrMsg") = TTErrorHandler.TTException.GetErrMsg(Err.Number, Err.Description, strlang, ex)
            Response.Redirect("/Includes/TTErrPage.aspx")
        End Try
    End Sub

    '-----------------------------------------------------------------------------
    ' Procedure   : BtnClose_ServerClick
    ' Description : closes the page
    '-----------------------------------------------------------------------------
    Private Sub BtnClose_ServerClick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtnClose.ServerClick
        Try
            ProcBtnClose()
        Catch ex As Exception
            ExceptionManager.Publish(ex) 'To publish error if any
            Session("TTErrMsg") = TTErrorHandler.TTException.GetErrMsg(Err.Number, Err.Description, strlang, ex)
            Response.Redirect("/Includes/TTErrPage.aspx")
        End Try
    End Sub

    '-----------------------------------------------------------------------------
    ' Procedure   : btnGetIt_ServerClick
    ' Description : performs the get it action
    '-----------------------------------------------------------------------------
    Private Sub btnGetIt_ServerClick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnGetIt.ServerClick
        Try
            FnGetIt()
        Catch ex As Exception
            ExceptionManager.Publish(ex) 'To publish error if any
            Session("TTErrMsg") = TTErrorHandler.TTException.GetErrMsg(Err.Number, Err.Description, strlang, ex)
            Response.Redirect("/Includes/TTErrPage.aspx")
        End Try
    End Sub

    '-----------------------------------------------------------------------------
    ' Procedure   : btnHdnErrMsg_ServerClick
    ' Description : handles the reply to the error message
    '-----------------------------------------------------------------------------
    Private Sub btnHdnErrMsg_ServerClick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnHdnErrMsg.ServerClick
        Dim StrErrValue As String
        Dim StrEvent() As String
        Try
            StrErrValue = HdnErrMsgvalue.Value
            ' A "Y" reply allows override, restores the operation tag saved before the message and
            ' reruns the toolbar action, then clears the reply.
            If StrErrValue = "Y" Then
                blnAllowOverride = True
                FnChangeColValues("evOprtnTag", CStr(ViewState("PreTBAction")), False)
                FnToolbarActions(ToolTxt.Value.Trim(), True)
                HdnErrMsgvalue.Value = ""
            Else
                ' A message raised during Page_Load goes up to the parent. On a child page, BtnUp
                ' is marked so the parent replays its action.
                If ViewState("IsFromPostBack") = "True" Then
                    ProcBtnUp()
                    If IsChildPage Then Session("BtnTriggered") = "BtnUp"
                    ViewState("IsFromPostBack") = "False"
                    Exit Sub
                End If
                If Not IsNothing(ViewState("IsFromEvent")) Then
                    StrEvent = ViewState("IsFromEvent").Split("#")
                    ' Split on "#" separates the stored flag from a control name to focus. For
                    ' example, "True#btnHidden" gives two parts, so the flag becomes "True" and
                    ' btnHidden gets focus.
                    Select Case StrEvent.Length
                        Case 0
                            ViewState("IsFromEvent") = "False"
                        Case 1
                            ViewState("IsFromEvent") = StrEvent(0)
                        Case 2
                            ViewState("IsFromEvent") = StrEvent(0)
                            SetFocus(StrEvent(1))
                    End Select
                End If
                ' A message from a button event leaves the screen as it is and only resets the
                ' flag. Any other message rolls the screen back to the previous toolbar action.
                If ViewState("IsFromEvent") <> "True" Then
                    ' For tool code "C" with a stored PROCESS-type message on a page that has
                    ' child pages, the current tag is kept in OprtnTagTemp and the rollback target
                    ' becomes "M".
                    If ToolTxt.Value = "C" Then
                        If FnIsMsgTypeExist(ViewState("StrRtnErrMsg"), UCase("Process")) Then
                            If blnHasChildPage Then
                                ViewState("OprtnTagTemp") = FnRtnColValue("evOprtnTag")
                                ViewState("PreTBAction") = "M"
                            End If
                        End If
                    End If
                    ' The rollback reloads controls from the dataset and sets both the operation
                    ' tag and ToolTxt to PreTBAction before marking the record modify status and
                    ' switching the toolbar.
                    FnRetriveFromDs()
                    FnChangeColValues("evOprtnTag", CStr(ViewState("PreTBAction")), False)
                    ToolTxt.Value = CStr(ViewState("PreTBAction"))
                    FnRecModifyStatus(True)
                    FnChangeToPreTBAction()
                Else
                    ViewState("IsFromEvent") = "False"
                End If
            End If
        Catch ex As Exception
            ExceptionManager.Publish(ex) 'To publish error if any
            Session("TTErrMsg") = TTErrorHandler.TTException.GetErrMsg(Err.Number, Err.Description, strlang, ex)
            Response.Redirect("/Includes/TTErrPage.aspx")
        End Try
    End Sub

    '-----------------------------------------------------------------------------
    ' Procedure   : Page_Unload
    ' Description : releases the page variables
    '-----------------------------------------------------------------------------
    Private Sub Page_Unload(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Me.Unload
        Try
            ' Page-level references and flags are cleared when the request ends, so child-page,
            ' override and dataset state does not carry over on this object.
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
            ExceptionManager.Publish(ex) 'To publish error if any
            Session("TTErrMsg") = TTErrorHandler.TTException.GetErrMsg(Err.Number, Err.Description, strlang, ex)
            Response.Redirect("/Includes/TTErrPage.aspx")
        End Try
    End Sub

#End Region

End Class
