' Runs the request cycle of an ASP.NET Web Forms page. Each request checks that a user id is in
' session, checks menu access, and restores entity columns and the field dataset from storage. On
' first load it builds captions, the schema, an audit entry and combo contents, then runs the
' page-init functions; on postback it restores the caption XML and schema from ViewState instead.
' Hidden HTML buttons that client script clicks send toolbar, OM task, parent, close and get-it
' actions to helper methods of the class. State passes between requests through Session keys
' prefixed with the page id read from HdnPageQryStrVal, and through ViewState flags such as
' IsFromPostBack and OMTaskGroup.
Imports System.Web.UI
Imports System.Web.UI.WebControls
Imports System.Web.UI.HtmlControls

Imports System.Xml
Imports System.Data
Imports System.Resources

Imports WELNONOFRW.FRW
Imports WELNONOFRW.FRW.TTAuditTrail
Imports WELNONOFRW.FRW.TTErrorHandler
Imports TTtext
Imports TTDateWeb
Imports WELNONO.SAM
Partial Public Class UL_PritaLixIssue_Add
    Inherits System.Web.UI.Page

#Region "Page Variable Declaration"

    'Multi Lanuages 
    Dim strlang As String
    ''' <summary>
    ''' Holds the message text from the menu check; it is set just before FnShowMsgPage is called.
    ''' </summary>
    Dim StrRtnErrMsg As String
    ''' <summary>
    ''' Caption XML is built only on first load and saved in ViewState, because fields are rebuilt
    ''' on every request.
    ''' </summary>
    Dim StrXmlCaption As String
    ''' <summary>
    ''' The dataset schema is kept the same way as the caption XML, so postbacks can give it back to
    ''' objOMan.
    ''' </summary>
    Dim StrDetXmlSchema As String
    ''' <summary>
    ''' Field dataset for the screen, filled from FnInitDataset or from session on each request.
    ''' </summary>
    Dim dsFlds As DataSet

    'FA ObjectDeclaration 
    ''' <summary>
    ''' Page fields are rebuilt on every request, so this flag is set on first load and read back
    ''' from ViewState on postback.
    ''' </summary>
    Dim IsChildPage As Boolean

#End Region

#Region "Page Control Initialization"

    ''' <summary>
    ''' If InitializeComponent fails, the exception is published, a message is stored in
    ''' Session("TTErrMsg") and the browser is sent to the shared error page; every handler below
    ''' uses this same pattern.
    ''' </summary>
    Private Sub Page_Init(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Init
        'Put user code to initialize the page here
        Try
            InitializeComponent()
        Catch ex As Exception
            ExceptionManager.Publish(ex)  'FRW Message
            Session("TTErrMsg") = TTErrorHandler.TTException.GetErrMsg(Err.Number, Err.Description, strlang, ex)
            Response.Redirect("/Includes/TTErrPage.aspx")
        End Try
    End Sub

#End Region

#Region "Page Load"

    Private Sub Page_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Try
            ' Session.Timeout is in minutes, so it is turned into milliseconds: a 20 minute
            ' timeout gives 20*60*1000 = 1200000 ms before FnSessionEnded runs in the browser.
            Dim script As String = "<script language=javascript> window.setTimeout('FnSessionEnded()'," & Session.Timeout * 60 * 1000 & ")</script>"
            RegisterStartupScript("SessionExp", script)

            ' With no user id, client script sends the browser to login, and blnSkipPostBackEvents
            ' stops any button handler from running on this request.
            If Session("evUsrId") = "" Then
                Dim StrStrtUpScripts As String = "<SCRIPT language='javascript'>FnLinkUp('/UI_login.aspx')</SCRIPT>"
                RegisterStartupScript("Login", StrStrtUpScripts)
                blnSkipPostBackEvents = True
                Exit Sub
            End If

            ' Whether the page is a child is worked out once on first load; postbacks read it back
            ' from ViewState.
            If Not IsPostBack Then
                FnVerifyChildPage()
                FnInitScrSessions()
            Else
                IsChildPage = ViewState("IsChildPage")
            End If


            ' The session id is the unique id passed to the menu check and the audit call below.
            Session("UNQID") = Session.SessionID

            ' The second argument is part 2 of the hidden query-string value, which is the same
            ' page id used to prefix Session keys elsewhere.
            Dim strarr() As String = objSecurity.FuncisMnuValid(Session("UNQID"), Session("evUsrId"), FnRetPageHdnVal(HdnPageQryStrVal.Value, 2), (FnDateTimeStamp(Global_asax.DateFormat)), Session("evBrId"), Session("evJobRole"), StrErrMsg)
            ' A first element other than "-1" shows the message page with strarr(1) and marks
            ' IsFromPostBack, so the next postback takes the ProcBtnUp path instead.
            If strarr(0) <> "-1" Then
                If ViewState("IsFromPostBack") = "True" Then
                    ProcBtnUp()
                    Exit Sub
                Else
                    ViewState("IsFromPostBack") = "True"
                    StrRtnErrMsg = strarr(1)
                    FnShowMsgPage("PB", False)
                    blnSkipPostBackEvents = True
                    Exit Sub
                End If
            End If

            ' The screen type in session is used once: it is moved into ViewState and the hidden
            ' field, then cleared so a later page does not pick it up.
            If Session("evScrType") <> Nothing And Trim(Session("evScrType")) <> "" Then
                ViewState("ScrType") = Trim(Session("evScrType"))
                Session("evScrType") = ""
                HdnScrType.Value = Trim(ViewState("ScrType"))
            End If

            ' Entity columns must be loaded before any FnRtnColValue read below.
            GetEntColFrmStorage()
            ProcRefreshSessions()

            If Not IsPostBack Then
                If IsChildPage = False Then BtnParent.Visible = False
                BtnClose.Visible = False
                ' An operation tag starting with "V" means the dataset is taken from session
                ' instead of being initialised fresh.
                If Left(FnRtnColValue("evOprtnTag"), 1) <> "V" Then

                    FnInitDataset()
                    procInitEntVar()
                Else
                    GetDsfldsFrmSession()
                End If

                ProcAsgnEntValues()

                StrXmlCaption = FnXMLforCaption()
                Dim Doc As XmlDocument = New XmlDocument
                Doc.LoadXml(StrXmlCaption)

                ProcAsgnValToCaptn(Doc)

                StrXmlCaption = Doc.InnerXml()

                ' Caption and schema go to objOMan now and to ViewState for postbacks, which
                ' restore them further down in the Else branch.
                objOMan.ScrXmlCaption = StrXmlCaption
                ViewState("StrXmlCaption") = StrXmlCaption

                StrDetXmlSchema = dsFlds.GetXmlSchema()
                objOMan.ScrXmlSchema = StrDetXmlSchema
                ViewState("StrDetXmlSchema") = StrDetXmlSchema

                ' Added for Audit Trail
                objAudTrl.FnCallFrmUIInsertAudit(Session("UNQID"), "Screen", Session("evUsrId"), FnRetPageHdnVal(HdnPageQryStrVal.Value, 1), Format(Now.Date, Global_asax.DateFormat), "PageLoad")

                FnFillcombo(CBOCyID, "cy")
                TTBIntAcctTxn.Language = Session("evUsrBrwLang")
                TXTAcctID.AutoPostBack = True

                If Left(FnRtnColValue("evOprtnTag"), 1) = "V" Then
                    ProcViewPgOpenAction()
                End If

                ' BtnTriggered is set by an earlier request (BtnParent_ServerClick sets
                ' "BtnParent") so that the action can be replayed once the page loads again.
                If Session("BtnTriggered") Is Nothing = False Then
                    If Session("BtnTriggered") = "btnGetIt" Then
                        Session.Remove("BtnTriggered")
                        FnGetItAction()
                    ElseIf Session("BtnTriggered") = "BtnParent" Or Session("BtnTriggered") = "BtnUp" Then
                        Session.Remove("BtnTriggered")
                        Session.Remove("PrntIDs")
                        ' The parent toolbar action is kept under a key prefixed with the page id;
                        ' if it is empty, this Exit Sub also skips saving state at the end of
                        ' Page_Load.
                        Dim tlBarAction As String = Session(FnRetPageHdnVal(HdnPageQryStrVal.Value, 2) & "PrntTlBarAXN")
                        If tlBarAction = "" Then Exit Sub
                        FnChangeColValues("evOprtnTag", tlBarAction, False)
                        GetEntColFrmStorage()
                        GetDsfldsFrmSession()
                        ' The parent dataset is parked in Session("Dsflds") before the task and
                        ' toolbar action run, then copied back into dsFlds and removed, so those
                        ' calls cannot overwrite it.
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

                If Left(FnRtnColValue("evOprtnTag"), 1) <> "V" Then

                    ' A child page shows BtnParent and reloads its dataset from session values; a
                    ' top-level page shows BtnClose and cancels when the toolbar is empty or "Z".
                    If IsChildPage = True Then
                        BtnParent.Visible = True
                        FnInitDataset()
                        FnRetSessionVar()

                    Else
                        BtnClose.Visible = True
                        If ToolTxt.Value = "Z" Or ToolTxt.Value = "" Then
                            ProcCancelAction()
                        End If
                    End If

                    Dim objRetVal As Object = FnPageInitFuncs()
                    ' Any result other than "-1" shows the message page, using the first letter of
                    ' the operation tag, and ends the load early.
                    If objRetVal <> "-1" Then
                        ViewState("IsFromPostBack") = "True"
                        FnShowMsgPage(Left(FnRtnColValue("evOprtnTag"), 1), False)
                        Exit Sub
                    End If
                    FnRetriveFromDs()

                    ' The current toolbar value is put in front of the previous history with a
                    ' "#": ToolTxt "A" and an old value "X" give "A#X".
                    HdnDynTlBrChange.Value = ToolTxt.Value & "#" & HdnDynTlBrChange.Value
                    ' The first OM task group is remembered as the default for later actions.
                    ViewState("DefaultOMTask") = ViewState("OMTaskGroup")
                End If
            Else
                ' On postback the caption and schema come from ViewState, because the fields
                ' holding them are empty on each new request.
                FnLoadBsnsOptns()
                FnFormDenomXML(TTBIntAcctTxn, Nothing)
                StrDetXmlSchema = ViewState("StrDetXmlSchema")
                StrXmlCaption = ViewState("StrXmlCaption")
                objOMan.ScrXmlCaption = StrXmlCaption
                objOMan.ScrXmlSchema = StrDetXmlSchema


                GetEntColFrmStorage()
                GetDsfldsFrmSession()

            End If

            ' Storage and session are written at the end so that the next request's
            ' GetEntColFrmStorage and GetDsfldsFrmSession see this request's changes; the early
            ' Exit Sub paths skip this.
            AsgnEntColintoStorage()
            AsgnDsfldsintoSession()
        Catch ex As Exception
            ExceptionManager.Publish(ex)  'FRW Message
            Session("TTErrMsg") = TTErrorHandler.TTException.GetErrMsg(Err.Number, Err.Description, strlang, ex)
            Response.Redirect("/Includes/TTErrPage.aspx")
        End Try
    End Sub

    ''' <summary>
    ''' When this flag is True, Page_Load has already decided the request, and no control postback
    ''' handler should run.
    ''' </summary>
    Private blnSkipPostBackEvents As Boolean = False
    ''' <summary>
    ''' The base call is skipped when the flag is set, so no ServerClick handler below fires on that
    ''' request.
    ''' </summary>
    Protected Overrides Sub RaisePostBackEvent(ByVal sourceControl As System.Web.UI.IPostBackEventHandler, ByVal eventArgument As String)
        If blnSkipPostBackEvents Then Exit Sub
        MyBase.RaisePostBackEvent(sourceControl, eventArgument)
    End Sub

    Private Sub Page_PreRender(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.PreRender

        Try
            Dim ScriptTxt As String
            Dim StrPageId As String = FnRetPageHdnVal(HdnPageQryStrVal.Value, 2)
            If Not IsPostBack Then
                ' The one-shot parent keys are removed here in PreRender, after Page_Load has read
                ' them on first load.
                If Not Session(StrPageId & "PrntTlBarAXN") Is Nothing Then
                    Session.Remove(StrPageId & "PrntTlBarAXN")
                End If
                If Not Session(StrPageId & "CALLED") Is Nothing Then
                    Session.Remove(StrPageId & "CALLED")
                End If
            End If

            ' The task runs here only if nothing earlier in the request has registered the
            ' ExecuteTask script.
            If Not IsStartupScriptRegistered("ExecuteTask") Then
                FnExecuteTask(True)
            End If

            If ViewState("OMTaskGroup") <> Nothing Then
                ProcRegStartOMTask(ViewState("OMTaskGroup"), False)
            End If

            ' The closing tag is split across two strings; fnOnProcessEnd runs on every render,
            ' matching fnOnProcessStart on btnHidden.
            ScriptTxt = "<script language=JavaScript>"
            ScriptTxt = ScriptTxt & "fnOnProcessEnd();<"
            ScriptTxt = ScriptTxt & "/script>"
            RegisterStartupScript("OnProcessEnd", ScriptTxt)

            ' FnGetIt runs only when the typed value matches the query acronym, and any stored
            ' ACRONYM is cleared first.
            If txtGetIt.Value <> "" And txtGetIt.Value = HDNQryVUAcronym.Value Then
                Session("ACRONYM") = Nothing
                FnGetIt()
            End If

        Catch ex As Exception
            ExceptionManager.Publish(ex)  'FRW Message
            Session("TTErrMsg") = TTErrorHandler.TTException.GetErrMsg(Err.Number, Err.Description, strlang, ex)
            Response.Redirect("/Includes/TTErrPage.aspx")
        End Try

    End Sub

#End Region

#Region "Execute On ToolBar Click"

    ''' <summary>
    ''' Client script puts the toolbar code in ToolTxt and then clicks this hidden button.
    ''' </summary>
    Private Sub btnToolHidden_ServerClick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnToolHidden.ServerClick
        Try
            FnToolbarActions(ToolTxt.Value.Trim, False)
            FnCallAppropriation()
        Catch ex As Exception
            ExceptionManager.Publish(ex)  'FRW Message
            Session("TTErrMsg") = TTErrorHandler.TTException.GetErrMsg(Err.Number, Err.Description, strlang, ex)
            Response.Redirect("/Includes/TTErrPage.aspx")
        End Try
    End Sub

    Private Sub btnHidden_ServerClick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnHidden.ServerClick

        Try
            ' The client start hook is attached again on each click.
            btnHidden.Attributes.Add("OnServerClick", "fnOnProcessStart();")

            Dim objRetVal As Object = FnUIEventRtnFuncs("btnHidden", "ServerClick")
            ' A result other than "-1" marks ViewState with "True#btnHidden", shows the message
            ' page for the current toolbar code and works out the OM task group.
            If objRetVal <> "-1" Then
                ViewState("IsFromEvent") = "True#btnHidden"
                FnShowMsgPage(ToolTxt.Value.Trim(), False)
                FnGetOMTaskGroup(dsFlds)
                Exit Sub
            End If

            FnRetriveFromDs()
            FnAssgnSessValFrmOM()
            ' Any special value from the OM result is registered as-is as a startup script.
            If FnRtnColValue("evOMSplValue") <> "" Then
                Dim strSplValue As String = FnRtnColValue("evOMSplValue")
                RegisterStartupScript("btnHidden", strSplValue)
            End If

        Catch ex As Exception
            ExceptionManager.Publish(ex)  'FRW Message
            Session("TTErrMsg") = TTErrorHandler.TTException.GetErrMsg(Err.Number, Err.Description, strlang, ex)
            Response.Redirect("/Includes/TTErrPage.aspx")
        End Try
    End Sub


    Private Sub btnGHUHidden_ServerClick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnGHUHidden.ServerClick
        Try
            ' An error flag of "1" resets both toolbar fields to "Z" and goes back to the previous
            ' toolbar action.
            If HdnErrMsgvalue.Value = "1" Then
                ToolTxt.Value = "Z"
                PrevToolTxt.Value = "Z"
                FnChangeToPreTBAction()
            Else
                FnGHUToolBarAction(ToolTxt.Value.Trim, False)

                FnCallAppropriation()
            End If
        Catch ex As Exception
            ExceptionManager.Publish(ex)  'FRW Message
            Session("TTErrMsg") = TTErrorHandler.TTException.GetErrMsg(Err.Number, Err.Description, strlang, ex)
            Response.Redirect("/Includes/TTErrPage.aspx")
        End Try
    End Sub

    Private Sub BtnParent_ServerClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles BtnParent.ServerClick
        Try
            ' When an acronym is waiting, it is put into txtGetIt and a script clicks btnGetIt in
            ' the browser; otherwise the page goes up a level and records BtnParent for Page_Load
            ' to replay.
            If Session("ACRONYM") <> Nothing Then

                txtGetIt.Value = Session("ACRONYM")
                Session("ACRONYM") = Nothing
                Dim ScriptTxt As String = "<script language=javascript>document.getElementById('btnGetIt').click();</script>"
                RegisterStartupScript("getAcronym", ScriptTxt)
            Else
                ProcBtnUp()
                Session("BtnTriggered") = "BtnParent"
            End If
        Catch ex As Exception
            ExceptionManager.Publish(ex)  'FRW Message
            Session("TTErrMsg") = TTErrorHandler.TTException.GetErrMsg(Err.Number, Err.Description, strlang, ex)
            Response.Redirect("/Includes/TTErrPage.aspx")
        End Try
    End Sub

    Private Sub BtnClose_ServerClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles BtnClose.ServerClick
        Try
            ProcBtnClose()
        Catch ex As Exception
            ExceptionManager.Publish(ex)  'FRW Message
            Session("TTErrMsg") = TTErrorHandler.TTException.GetErrMsg(Err.Number, Err.Description, strlang, ex)
            Response.Redirect("/Includes/TTErrPage.aspx")
        End Try
    End Sub

    Private Sub btnGetIt_ServerClick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnGetIt.ServerClick
        Try
            FnGetIt()

        Catch ex As Exception
            ExceptionManager.Publish(ex)  'FRW Message
            Session("TTErrMsg") = TTErrorHandler.TTException.GetErrMsg(Err.Number, Err.Description, strlang, ex)
            Response.Redirect("/Includes/TTErrPage.aspx")
        End Try
    End Sub


#End Region


#Region "Control Declarations"

    ''' <summary>
    ''' WithEvents lets the Handles clauses above bind to these controls.
    ''' </summary>
    Protected WithEvents BtnParent As System.Web.UI.HtmlControls.HtmlInputButton

    Protected WithEvents BtnClose As System.Web.UI.HtmlControls.HtmlInputButton

    Protected WithEvents btnGetIt As System.Web.UI.HtmlControls.HtmlInputButton
    Protected WithEvents HdnPageQryStrVal As System.Web.UI.HtmlControls.HtmlInputHidden
    Protected WithEvents HdnScrType As System.Web.UI.HtmlControls.HtmlInputHidden
    Protected WithEvents HdnErrMsgvalue As System.Web.UI.HtmlControls.HtmlInputHidden
    Protected WithEvents txtGetIt As System.Web.UI.HtmlControls.HtmlInputText
    Protected WithEvents VTXTCheqNo As System.Web.UI.WebControls.Label
    Protected WithEvents TXTCheqNo As TTtext.FRW.TTtext
    Protected WithEvents TTFTXTCheqNo As System.Web.UI.HtmlControls.HtmlInputButton
    Protected WithEvents LTXTCheqNo As System.Web.UI.WebControls.Label
    Protected WithEvents DTXTCheqNo As System.Web.UI.WebControls.TextBox
    Protected WithEvents LTTDInstrDt_TEXT As System.Web.UI.WebControls.Label
    Protected WithEvents TTDInstrDt As TTDateWeb.TTControl.TTDateWeb
    Protected WithEvents VTTDInstrDt_TEXT As System.Web.UI.WebControls.Label
    Protected WithEvents LTXTDistTo As System.Web.UI.WebControls.Label
    Protected WithEvents VTXTDistTo As System.Web.UI.WebControls.Label
    Protected WithEvents TXTDistTo As TTtext.FRW.TTtext
#End Region


End Class
