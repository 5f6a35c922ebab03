' Runs the page lifecycle and server-side button handlers for this web form, keeping an entity
' column collection, a fields dataset, ViewState and Session in step across requests. Each request
' checks for a logged-in user and validates the menu, then restores the entity collection and
' dataset from storage. First loads build caption XML and schema, run page init functions and
' replay any parent/up navigation flagged in Session; postbacks restore these from ViewState. The
' hidden-button handlers pass control between requests through ViewState keys (IsFromPostBack,
' IsFromEvent, PreTBAction) and Session("BtnTriggered"). Every handler publishes any exception,
' stores its message in Session("TTErrMsg") and redirects to the shared error page.
#Region "Imports Directives"
Imports System.Web
Imports System.Web.UI
Imports System.Web.UI.WebControls
Imports System.Data.SqlClient
Imports System.Xml
Imports WELNONO.FormatField
Imports System.Web.UI.BasePage
Imports DAL_CustInfo
Imports OM_CustInfo
Imports System.Collections.ObjectModel
Imports System.Web.UI.PageStatePersister
Imports System.Configuration
Imports System.Web.Configuration
Imports System.Threading
Imports WELNONOFRW
#End Region

Partial Public Class UL_Claim_Reject
    Inherits System.Web.UI.Page

#Region "Procedure "
    Private Sub Page_Init(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Me.Init
        'CODEGEN: This method is required by the Web Form Designer
        'Do not modify it using the code editor.
        Try
            InitializeComponent()

        Catch ex As Exception
            ' The same publish, store, redirect sequence is repeated in every handler below, so a
            ' failure never renders a half-built page.
            FRW.TTErrorHandler.ExceptionManager.Publish(ex)
            Session("TTErrMsg") = FRW.TTErrorHandler.TTException.GetErrMsg(Err.Number, Err.Description, strlang, ex)
            Response.Redirect("/Includes/TTErrPage.aspx")
        End Try
    End Sub
    Private Sub Page_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Me.Load
        'Put user code to initialize the page here
        Try
            ' The timer fires FnSessionEnded when the session times out; Session.Timeout is in
            ' minutes, so a 20-minute timeout gives 20*60*1000 = 1,200,000 ms.
            Dim StrTms As String = "<script language=javascript> window.setTimeout('FnSessionEnded()'," & Session.Timeout * 60 * 1000 & ")</script>"
            Page.RegisterStartupScript("SessionExp", StrTms)
            ' An empty user id means no login: the page sends the browser to the login page and
            ' sets blnSkipPostBackEvents so that no control event handler runs for this request.
            If Session("evUsrId") = "" Then
                Dim StrScript As String = "<SCRIPT language='javascript'>FnLinkUp('/UI_login.aspx')</SCRIPT>"
                Page.RegisterStartupScript("Login", StrScript)
                blnSkipPostBackEvents = True
                Exit Sub
            End If
            ' Child-page status is worked out only on the first request; on postbacks it is read
            ' back from ViewState.
            If Not IsPostBack Then
                FnVerifyChildPage()
                FnInitScrSessions()
            Else
                IsChildPage = ViewState("IsChildPage")
            End If
            ' The session id is the unique id passed to the menu check and the audit call.
            Session("UNQID") = Session.SessionID
            'To check menu validation
            Dim StrValidate() As String = objSecurity.FuncisMnuValid(Session("UNQID"), Session("evUsrId"), FnRetPageHdnVal(HdnPageQryStrVal.Value, 1), FnDateTimeStamp(Global_asax.DateFormat), Session("evBrId"), Session("evJobRole"), StrErrMsg)
            ' Element 0 of the validation result is "-1" on success. On the first failure the
            ' message is shown and IsFromPostBack is set. A later load that still fails with that
            ' flag set calls ProcBtnUp instead of showing the message again.
            If Not StrValidate(0) = "-1" Then
                If ViewState("IsFromPostBack") = "True" Then
                    ProcBtnUp()
                    Exit Sub
                End If
                ViewState("IsFromPostBack") = "True"
                StrRtnErrMsg = StrValidate(1)
                FnShowMsgPage("PB", False)
                blnSkipPostBackEvents = True
                Exit Sub
            End If
            ' The screen type in Session is used once: it is copied to ViewState and the hidden
            ' field, then cleared so that later loads do not apply it again.
            If Session("evScrType") <> Nothing And Not Trim(Session("evScrType")) = "" Then
                ViewState("ScrType") = Trim(Session("evScrType"))
                Session("evScrType") = ""
                HdnScrType.Value = Trim(ViewState("ScrType"))
            End If
            ' The entity collection must be restored before ProcRefreshSessions and before any
            ' FnRtnColValue read below.
            GetEntColFrmStorage()
            ProcRefreshSessions()   'To Set the Session of the page with whatever valued stored in hidden field

            ' A recorded OM task group is registered again on every request, postbacks included.
            If ViewState("OMTaskGroup") <> Nothing Then
                ProcRegStartOMTask(ViewState("OMTaskGroup"), False)
            End If

            If Not IsPostBack Then
                BtnParent.Visible = False
                BtnClose.Visible = False
                ' An operation tag beginning with "V" reuses the dataset fields held in Session;
                ' any other tag builds a fresh dataset and entity values.
                If Not Left(FnRtnColValue("evOprtnTag"), 1) = "V" Then
                    FnInitDataset()
                    procInitEntVar()
                Else
                    GetDsfldsFrmSession()
                End If
                ProcAsgnEntValues()
                ' The caption XML is loaded into an XmlDocument so ProcAsgnValToCaptn can fill in
                ' the field captions, then serialized back to a string.
                StrXmlCaption = FnXMLforCaption()
                Dim OXmlDocCaption As XmlDocument
                OXmlDocCaption = New XmlDocument
                OXmlDocCaption.LoadXml(StrXmlCaption)
                'Now assign the screen fields captions into XmlCaption document
                ProcAsgnValToCaptn(OXmlDocCaption)
                StrXmlCaption = OXmlDocCaption.InnerXml
                'Store the Strings into ScrXmlCaption and ScrXMLSchema Properties
                objOMan.ScrXmlCaption = StrXmlCaption
                ' The caption and schema strings are kept in ViewState so postbacks can restore
                ' them without rebuilding them.
                ViewState("StrXmlCaption") = StrXmlCaption

                StrDetXmlSchema = dsFlds.GetXmlSchema
                objOMan.ScrXmlSchema = StrDetXmlSchema
                ViewState("StrDetXmlSchema") = StrDetXmlSchema
                objAudTrl.FnCallFrmUIInsertAudit(Session("UNQID"), "Screen", Session("evUsrId"), FnRetPageHdnVal(HdnPageQryStrVal.Value, 1), Format(Now.Date, Global_asax.DateFormat), "PageLoad")
                Dim StrDt As String = Format(TTDAsonDate.Text, Global_asax.DateFormat)
                If Left(FnRtnColValue("evOprtnTag"), 1) = "V" Then
                    ProcViewPgOpenAction()
                End If
                ' BtnTriggered is set by a previous request's handler, for example
                ' BtnParent_ServerClick. It is removed here so it acts on one load only.
                If Not Session("BtnTriggered") Is Nothing Then
                    If Session("BtnTriggered") = "btnGetIt" Then
                        Session.Remove("BtnTriggered")
                        FnGetItAction()
                    ElseIf Session("BtnTriggered") = "BtnParent" Or Session("BtnTriggered") = "BtnUp" Then
                        'Actions for frame navigators
                        Session.Remove("BtnTriggered")
                        Session.Remove("PrntIDs")
                        ' The parent toolbar action is stored under the screen id, which is
                        ' element 2 of the hidden query-string value. When it is empty, the load
                        ' ends here and the storage sync at the end of the method is skipped.
                        Dim StrBtnParentActn As String = Session(FnRetPageHdnVal(HdnPageQryStrVal.Value, 2) & "PrntTlBarAXN")
                        If StrBtnParentActn = "" Then
                            Exit Sub
                        End If
                        ' The parent action is replayed: the operation tag is set, entity and
                        ' dataset are reloaded, and the screen's saved dataset is copied into
                        ' Session("Dsflds") for the task and toolbar action. dsFlds is then taken
                        ' back from Session("Dsflds") and that key is removed.
                        FnChangeColValues("evOprtnTag", StrBtnParentActn, False)
                        GetEntColFrmStorage()
                        GetDsfldsFrmSession()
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
                If Not Left(FnRtnColValue("evOprtnTag"), 1) = "V" Then
                    ' A child page shows the Parent button and rebuilds its dataset from session
                    ' values. Any other page shows Close and cancels when the toolbar value is "Z"
                    ' or empty.
                    If IsChildPage Then
                        BtnParent.Visible = True
                        FnInitDataset()
                        FnRetSessionVar()
                    Else
                        BtnClose.Visible = True
                        If (ToolTxt.Value = "Z") Or (ToolTxt.Value = "") Then
                            ProcCancelAction()
                        End If
                    End If
                    Dim objReturn As Object
                    objReturn = FnPageInitFuncs()
                    ' Any result other than "-1" shows a message and sets IsFromPostBack, so the
                    ' OK postback in btnHdnErrMsg_ServerClick goes up a level.
                    If objReturn <> "-1" Then
                        ViewState("IsFromPostBack") = "True"
                        FnShowMsgPage(Left(FnRtnColValue("evOprtnTag"), 1), False)
                        Exit Sub
                    End If
                    FnRetriveFromDs()
                    ' The current toolbar value is prepended with a "#" separator; for example,
                    ' "A" with an existing "B" gives "A#B".
                    HdnDynTlBrChange.Value = ToolTxt.Value & "#" & HdnDynTlBrChange.Value
                    'Setting Deafult OMTAskGroup
                    ViewState("DefaultOMTask") = ViewState("OMTaskGroup")
                End If
            Else
                ' Postbacks restore the caption and schema saved on first load, then reload the
                ' entity collection and dataset.
                StrDetXmlSchema = ViewState("StrDetXmlSchema")
                StrXmlCaption = ViewState("StrXmlCaption")
                objOMan.ScrXmlCaption = StrXmlCaption
                objOMan.ScrXmlSchema = StrDetXmlSchema
                GetEntColFrmStorage()
                GetDsfldsFrmSession()
            End If
            ' The final sync runs only when no earlier Exit Sub has left the method.
            AsgnEntColintoStorage()   'To Keep Hidden field, viewstate, Session and Entity collection in sync
            AsgnDsfldsintoSession()
        Catch ex As Exception
            FRW.TTErrorHandler.ExceptionManager.Publish(ex)
            Session("TTErrMsg") = FRW.TTErrorHandler.TTException.GetErrMsg(Err.Number, Err.Description, strlang, ex)
            Response.Redirect("/Includes/TTErrPage.aspx")
        End Try
    End Sub

    ''' <summary>
    ''' This flag is set during Load to suppress control events. RaisePostBackEvent runs after Load,
    ''' so a flag set there takes effect in the same request.
    ''' </summary>
    Private blnSkipPostBackEvents As Boolean = False
    Protected Overrides Sub RaisePostBackEvent(ByVal sourceControl As System.Web.UI.IPostBackEventHandler, ByVal eventArgument As String)
        If blnSkipPostBackEvents Then Exit Sub
        MyBase.RaisePostBackEvent(sourceControl, eventArgument)
    End Sub

    Private Sub Page_PreRender(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Me.PreRender
        Try
            Dim ScrId As String = FnRetPageHdnVal(HdnPageQryStrVal.Value, 2)
            If Not IsPostBack Then
                ' After a first load has used these one-shot keys for this screen, they are
                ' removed so the next load does not replay them.
                If Not Session(ScrId & "PrntTlBarAXN") Is Nothing Then
                    Session.Remove(ScrId & "PrntTlBarAXN")
                End If
                If Not Session(ScrId & "CALLED") Is Nothing Then
                    Session.Remove(ScrId & "CALLED")
                End If
            End If
            ' The task is executed at render time unless a startup script with the key
            ' "ExecuteTask" is already registered in this request.
            If Not IsStartupScriptRegistered("ExecuteTask") Then
                FnExecuteTask(True)
            End If
            ' Registers a client call to fnOnProcessEnd on every render.
            Dim StrOPEnd As String = "<script language=JavaScript>"
            StrOPEnd = StrOPEnd & "fnOnProcessEnd();<"
            StrOPEnd = StrOPEnd + "/script>"
            Page.RegisterStartupScript("OnProcessEnd", StrOPEnd)
        Catch ex As Exception
            FRW.TTErrorHandler.ExceptionManager.Publish(ex)
            Session("TTErrMsg") = FRW.TTErrorHandler.TTException.GetErrMsg(Err.Number, Err.Description, strlang, ex)
            Response.Redirect("/Includes/TTErrPage.aspx")
        End Try
    End Sub
#End Region

    Private Sub btnToolHidden_ServerClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnToolHidden.ServerClick
        'Server Code
        Try
            ' The toolbar action code comes from the hidden ToolTxt field, trimmed.
            FnToolbarActions(ToolTxt.Value.Trim(), False)
        Catch ex As Exception
            FRW.TTErrorHandler.ExceptionManager.Publish(ex)
            Session("TTErrMsg") = FRW.TTErrorHandler.TTException.GetErrMsg(Err.Number, Err.Description, strlang, ex)
            Response.Redirect("/Includes/TTErrPage.aspx")
        End Try
    End Sub
    Private Sub btnHidden_ServerClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnHidden.ServerClick
        Dim objReturn As Object
        Dim lstr As String
        Try
            btnHidden.Attributes.Add("OnServerClick", "fnOnProcessStart();")
            ' FnUIEventRtnFuncs returns "-1" on success. Otherwise IsFromEvent is set to
            ' "True#btnHidden", so that after the message is confirmed, focus returns to btnHidden
            ' and the toolbar state is left as it is.
            objReturn = FnUIEventRtnFuncs("btnHidden", "ServerClick")
            If objReturn <> "-1" Then
                'To display the Message
                ViewState("IsFromEvent") = "True" & "#" & "btnHidden"
                FnShowMsgPage(ToolTxt.Value.Trim(), False)
                FnGetOMTaskGroup(dsFlds)
                Exit Sub
            Else
                FnRetriveFromDs()
                FnAssgnSessValFrmOM()
                ' A non-empty evOMSplValue is registered unchanged as a startup script.
                If Not FnRtnColValue("evOMSplValue") = "" Then
                    lstr = FnRtnColValue("evOMSplValue")
                    RegisterStartupScript("btnHidden", lstr)
                End If
            End If

        Catch ex As Exception
            FRW.TTErrorHandler.ExceptionManager.Publish(ex)
            Session("TTErrMsg") = FRW.TTErrorHandler.TTException.GetErrMsg(Err.Number, Err.Description, strlang, ex)
            Response.Redirect("/Includes/TTErrPage.aspx")
        End Try
    End Sub
    Private Sub btnGHUHidden_ServerClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnGHUHidden.ServerClick
        Try
            ' A hidden message value of "1" sets both the current and previous toolbar values to
            ' "Z" before reverting to the previous action; any other value runs the GHU toolbar
            ' action.
            If HdnErrMsgvalue.Value = "1" Then
                ToolTxt.Value = "Z"
                PrevToolTxt.Value = "Z"
                FnChangeToPreTBAction()
            Else
                FnGHUToolBarAction(ToolTxt.Value.Trim(), False)
            End If
        Catch ex As Exception
            FRW.TTErrorHandler.ExceptionManager.Publish(ex)
            Session("TTErrMsg") = FRW.TTErrorHandler.TTException.GetErrMsg(Err.Number, Err.Description, strlang, ex)
            Response.Redirect("/Includes/TTErrPage.aspx")
        End Try
    End Sub
    Private Sub BtnParent_ServerClick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtnParent.ServerClick
        'Using these buttons you can traverse to Parent Page
        Try
            ' Setting BtnTriggered after ProcBtnUp makes the next first load replay the parent
            ' toolbar action.
            ProcBtnUp()
            Session("BtnTriggered") = "BtnParent"
        Catch ex As Exception
            FRW.TTErrorHandler.ExceptionManager.Publish(ex)
            Session("TTErrMsg") = FRW.TTErrorHandler.TTException.GetErrMsg(Err.Number, Err.Description, strlang, ex)
            Response.Redirect("/Includes/TTErrPage.aspx")
        End Try

    End Sub
    Private Sub BtnClose_ServerClick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtnClose.ServerClick
        Try
            ProcBtnClose()
        Catch ex As Exception
            FRW.TTErrorHandler.ExceptionManager.Publish(ex)
            Session("TTErrMsg") = FRW.TTErrorHandler.TTException.GetErrMsg(Err.Number, Err.Description, strlang, ex)
            Response.Redirect("/Includes/TTErrPage.aspx")
        End Try
    End Sub
    Private Sub btnGetIt_ServerClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnGetIt.ServerClick
        Try
            FnGetIt()
        Catch ex As Exception

            FRW.TTErrorHandler.ExceptionManager.Publish(ex)
            Session("TTErrMsg") = FRW.TTErrorHandler.TTException.GetErrMsg(Err.Number, Err.Description, strlang, ex)
            Response.Redirect("/Includes/TTErrPage.aspx")
        End Try
    End Sub
    Private Sub btnHdnErrMsg_ServerClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnHdnErrMsg.ServerClick
        'This event is used to execute code after clicking OK button of Error Msg on client side
        Try
            Dim StrMsgval As String
            StrMsgval = HdnErrMsgvalue.Value
            Select Case (StrMsgval)
                ' "Y" reruns the previous toolbar action with uniqueness override allowed. The
                ' hidden value is then cleared so a later confirmation does not repeat the
                ' override.
                Case "Y"
                    blnAllowOverride = True
                    'In order to over ride the uniqueness
                    FnChangeColValues("evOprtnTag", ViewState("PreTBAction"), False)
                    FnToolbarActions(ToolTxt.Value.Trim(), True)
                    HdnErrMsgvalue.Value = "" 'To flush out the value of value of input hidden field
                Case Else
                    'Handles the ErrMessage return value.
                    If ViewState("IsFromPostBack") = "True" Then
                        ProcBtnUp()
                        'Secondary Screen
                        If IsChildPage Then Session("BtnTriggered") = "BtnUp"
                        ViewState("IsFromPostBack") = "False"
                        Exit Sub
                    End If
                    If Not IsNothing(ViewState("IsFromEvent")) Then
                        Dim arrStr() As String
                        ' For example, "True#btnHidden" splits into two parts: IsFromEvent becomes
                        ' "True" and focus moves to btnHidden.
                        arrStr = ViewState("IsFromEvent").Split("#")
                        Select Case (arrStr.Length)
                            Case 0
                                ViewState("IsFromEvent") = "False"
                            Case 1
                                ViewState("IsFromEvent") = arrStr(0)
                            Case 2
                                ViewState("IsFromEvent") = arrStr(0)
                                SetFocus(arrStr(1))
                        End Select
                    End If
                    ' Outside an event, the screen reverts to the previous toolbar action and
                    ' re-enables record-dependent controls. When ToolTxt is "C", a PROCESS-type
                    ' message is present and the page has child pages, the operation tag is
                    ' stashed first and the previous action becomes "M".
                    If ViewState("IsFromEvent") <> "True" Then
                        If ToolTxt.Value = "C" Then
                            If Me.FnIsMsgTypeExist(ViewState("StrRtnErrMsg"), UCase("Process")) Then
                                If blnHasChildPage Then
                                    ViewState("OprtnTagTemp") = FnRtnColValue("evOprtnTag")
                                    ViewState("PreTBAction") = "M"
                                End If
                            End If
                        End If

                        FnRetriveFromDs()
                        FnChangeColValues("evOprtnTag", ViewState("PreTBAction"), False)
                        ToolTxt.Value = ViewState("PreTBAction")
                        FnRecModifyStatus(True) 'To re-enable the record dependent controls
                        FnChangeToPreTBAction()
                    Else
                        ' After an event message, only the flag is reset and the toolbar state is
                        ' left as it is.
                        ViewState("IsFromEvent") = "False"
                    End If

            End Select
        Catch ex As Exception
            FRW.TTErrorHandler.ExceptionManager.Publish(ex)
            Session("TTErrMsg") = FRW.TTErrorHandler.TTException.GetErrMsg(Err.Number, Err.Description, strlang, ex)
            Response.Redirect("/Includes/TTErrPage.aspx")
        End Try
    End Sub
End Class
