Imports System.Xml
Imports WELNONOFRW.FRW
Imports WELNONOFRW.FRW.TTErrorHandler
Imports WELNONO.FRWHelperWebControls
Imports System.Web.UI
Imports System.Web.UI.WebControls
Imports System.Web.UI.HtmlControls

Partial Public Class UL_Asset_Add
    Inherits System.Web.UI.Page

#Region " Web Form Designer Generated Code "

    Private Sub Page_Init(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Init
        'CODEGEN: This method call is required by the Web Form Designer
        'Do not modify it using the code editor.
        Try
            InitializeComponent()
        Catch exp As Exception
            ExceptionManager.Publish(exp)
            Session("TTErrMsg") = TTErrorHandler.TTException.GetErrMsg(Err.Number, Err.Description, strlang, exp)
            Response.Redirect("/Includes/TTErrPage.aspx")
        End Try
    End Sub

#End Region
#Region "References"
    '*** Defining Globle Scope the Variables which are used In Functions 
#End Region

#Region "Page Load"

    Private Sub Page_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Me.Load
        Dim strscript As String
        Dim ScrTypeArr() As String
        Try
            ' Session.Timeout is in minutes and setTimeout takes milliseconds, so a 20-minute
            ' timeout gives 20 * 60 * 1000 = 1,200,000 ms before FnSessionEnded runs in the
            ' browser.
            strscript = "<script language=javascript> window.setTimeout('FnSessionEnded()'," & Session.Timeout * 60 * 1000 & ")</script>"
            RegisterStartupScript("SessionExp", strscript)
            Dim LoginScript As String
            ' Without a user id only the login redirect script is registered and the rest of
            ' the load is skipped, so no menu check, audit entry or session storage happens.
            If Session("evUsrId") = "" Then
                LoginScript = "<SCRIPT language='javascript'>FnLinkUp('/UI_login.aspx')</SCRIPT>"
                RegisterStartupScript("Login", LoginScript)
                blnSkipPostBackEvents = True
                Exit Sub
            End If

            ' The child-page flag is worked out only on the first request; postbacks read it
            ' back from ViewState instead.
            If Not IsPostBack Then
                FnVerifyChildPage()
                FnInitScrSessions()
            Else
                IsChildPage = ViewState("IsChildPage")
            End If
            ' UNQID must be set before the menu check and the audit call, which both pass it
            ' as the unique id.
            Session("UNQID") = Session.SessionID
            ScrTypeArr = objSecurity.FuncisMnuValid(Session("UNQID"), Session("evUsrId"), FnRetPageHdnVal(HdnPageQryStrVal.Value, 1), FnDateTimeStamp(Global_asax.DateFormat), Session("evBrId"), Session("evJobRole"), StrErrMsg)
            ' Element 0 equal to "-1" means the menu is valid; any other value denies access,
            ' and element 1 holds the message to show.
            If ScrTypeArr(0) <> "-1" Then
                ' The first denial sets IsFromPostBack and shows the message page; a later
                ' request with the flag already set goes up to the parent instead.
                If Me.ViewState("IsFromPostBack") = "True" Then
                    ProcBtnUp()
                    Exit Sub
                Else
                    Me.ViewState("IsFromPostBack") = "True"
                    StrRtnErrMsg = ScrTypeArr(1)
                    FnShowMsgPage("PB", False)
                    blnSkipPostBackEvents = True
                    Exit Sub
                End If
            End If
            ' evScrType is used once: it is copied to ViewState and the hidden field, then
            ' cleared so later pages do not pick it up.
            If Session("evScrType") <> Nothing And Trim(Session("evScrType")) <> "" Then
                ViewState("ScrType") = Trim(Session("evScrType"))
                Session("evScrType") = ""
                HdnScrType.Value = Trim(ViewState("ScrType"))
            End If

            GetEntColFrmStorage()
            ProcRefreshSessions()
            If Not IsPostBack Then

                If Not IsChildPage Then BtnParent.Visible = False
                BtnClose.Visible = False
                ' Operation tags starting with "V" reload the dataset from session; all other
                ' tags start from a fresh dataset and entity values.
                If Left(FnRtnColValue("evOprtnTag"), 1) <> "V" Then
                    FnInitDataset()
                    procInitEntVar()
                Else
                    GetDsfldsFrmSession()
                End If
                ProcAsgnEntValues()
                StrXmlCaption = FnXMLforCaption()
                Dim xmldocCaption As New System.Xml.XmlDocument
                xmldocCaption.LoadXml(StrXmlCaption)
                ProcAsgnValToCaptn(xmldocCaption)
                ' InnerXml is read after ProcAsgnValToCaptn so the stored caption includes the
                ' assigned values.
                StrXmlCaption = xmldocCaption.InnerXml

                objOMan.ScrXmlCaption = StrXmlCaption
                ' Caption XML and dataset schema are kept in ViewState because postbacks
                ' restore them from there rather than rebuilding them.
                ViewState("StrXmlCaption") = StrXmlCaption
                StrDetXmlSchema = dsFlds.GetXmlSchema
                objOMan.ScrXmlSchema = StrDetXmlSchema
                ViewState("StrDetXmlSchema") = StrDetXmlSchema
                objAudTrl.FnCallFrmUIInsertAudit(Session("UNQID"), "Screen", Session("evUsrId"), FnRetPageHdnVal(HdnPageQryStrVal.Value, 1), Format(Now.Date, Global_asax.DateFormat), "PageLoad")
                FnFillcombo(CBOAssetType, "ASSET")


                Dim DateTextas As String
                DateTextas = Format(TTDDateOfPurchase.Text, Global_asax.DateFormat)
                DateTextas = Format(TTDDateOfInstall.Text, Global_asax.DateFormat)
                DateTextas = Format(TTDGuranteeExpDate.Text, Global_asax.DateFormat)
                DateTextas = Format(TTDClosureDate.Text, Global_asax.DateFormat)

                If Left(FnRtnColValue("evOprtnTag"), 1) = "V" Then
                    ProcViewPgOpenAction()
                End If
                'Change the tool bar according to the session Button
                If Not Session("BtnTriggered") Is Nothing Then
                    ' The trigger is removed before it is acted on, so it is handled on one
                    ' load only.
                    If Session("BtnTriggered") = "btnGetIt" Then
                        Session.Remove("BtnTriggered")
                        FnGetItAction()
                    ElseIf Session("BtnTriggered") = "BtnParent" Or Session("BtnTriggered") = "BtnUp" Then
                        Session.Remove("BtnTriggered")
                        Session.Remove("PrntIDs")
                        Dim BtnIdSes As String
                        BtnIdSes = Session(FnRetPageHdnVal(HdnPageQryStrVal.Value, 2) & "PrntTlBarAXN")
                        ' Returning here also skips storing entity columns and the dataset
                        ' back to session at the end of the load.
                        If BtnIdSes = "" Then Exit Sub
                        FnChangeColValues("evOprtnTag", BtnIdSes, False)
                        GetEntColFrmStorage()
                        GetDsfldsFrmSession()
                        ' Session("Dsflds") is a temporary hand-off: it is loaded from the
                        ' parent's copy, read back into dsFlds after the toolbar actions, then
                        ' removed.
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
                    If IsChildPage Then
                        BtnParent.Visible = True
                        FnInitDataset()
                        FnRetSessionVar()
                    Else
                        BtnClose.Visible = True
                        ' On a top-level page, a toolbar value of "Z" or empty runs the cancel
                        ' action before the init functions.
                        If ToolTxt.Value = "Z" Or ToolTxt.Value = "" Then
                            ProcCancelAction()
                        End If
                    End If

                    Dim PageInitFunRtnErr
                    PageInitFunRtnErr = FnPageInitFuncs()
                    ' Any result other than "-1" is an error: the message page is shown for
                    ' the current operation and the rest of the load stops.
                    If PageInitFunRtnErr <> "-1" Then
                        Me.ViewState("IsFromPostBack") = "True"
                        FnShowMsgPage(Left(FnRtnColValue("evOprtnTag"), 1), False)
                        Exit Sub
                    End If
                    FnRetriveFromDs()
                    ' The current toolbar value is put in front with a "#" separator, e.g. "A"
                    ' before "B" gives "A#B".
                    HDNDynTlBrChange.Value = ToolTxt.Value & "#" & HDNDynTlBrChange.Value
                    ' The task group present after the first load is kept as the default.
                    Me.ViewState("DefaultOMTask") = Me.ViewState("OMTaskGroup")
                End If

            Else
                ' Postbacks take caption and schema from ViewState, as saved on the first
                ' load.
                StrDetXmlSchema = ViewState("StrDetXmlSchema")
                StrXmlCaption = ViewState("StrXmlCaption")
                objOMan.ScrXmlCaption = StrXmlCaption
                objOMan.ScrXmlSchema = StrDetXmlSchema
                GetEntColFrmStorage()
                GetDsfldsFrmSession()
            End If

            ' Entity columns and the dataset are saved back on every request that reaches this
            ' point, so the next postback can restore them.
            AsgnEntColintoStorage()
            AsgnDsfldsintoSession()
            HDNDate.Value = Session("evBusnsDt")
        Catch exp As Exception
            ' The message is kept in session because the redirect ends this request and the
            ' error page reads it from there.
            ExceptionManager.Publish(exp)
            Session("TTErrMsg") = TTErrorHandler.TTException.GetErrMsg(Err.Number, Err.Description, strlang, exp)
            Response.Redirect("/Includes/TTErrPage.aspx")
        End Try
    End Sub

    Private blnSkipPostBackEvents As Boolean = False
    Protected Overrides Sub RaisePostBackEvent(ByVal sourceControl As System.Web.UI.IPostBackEventHandler, ByVal eventArgument As String)
        If blnSkipPostBackEvents Then Exit Sub
        MyBase.RaisePostBackEvent(sourceControl, eventArgument)
    End Sub
#End Region

#Region "PreRender Event"
    Private Sub Page_PreRender(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.PreRender
        Dim StrScript As String
        Dim strScrId As String
        Try
            strScrId = FnRetPageHdnVal(HdnPageQryStrVal.Value, 2)
            If Not IsPostBack Then
                ' The parent toolbar action and CALLED keys are read during the first load and
                ' cleared here, so they apply to one load only.
                If Not Session(strScrId & "PrntTlBarAXN") Is Nothing Then Session.Remove(strScrId & "PrntTlBarAXN")
                If Not Session(strScrId & "CALLED") Is Nothing Then Session.Remove(strScrId & "CALLED")
            End If
            ' The task script is registered only when no ExecuteTask script exists yet, so the
            ' same key is not registered twice.
            If Not IsStartupScriptRegistered("ExecuteTask") Then FnExecuteTask(True)
            If Me.ViewState("OMTaskGroup") <> Nothing Then ProcRegStartOMTask(Me.ViewState("OMTaskGroup"), False)
            StrScript = "<script language=JavaScript>"
            StrScript = StrScript & "fnOnProcessEnd();<"
            StrScript = StrScript & "/script>"
            RegisterStartupScript("OnProcessEnd", StrScript)
        Catch exp As Exception
            ExceptionManager.Publish(exp)
            Session("TTErrMsg") = TTErrorHandler.TTException.GetErrMsg(Err.Number, Err.Description, strlang, exp)
            Response.Redirect("/Includes/TTErrPage.aspx")
        End Try
    End Sub
#End Region

#Region " Button Events "
    Private Sub btnToolHidden_ServerClick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnToolHidden.ServerClick
        Try
            FnToolbarActions(ToolTxt.Value.Trim(), False)
        Catch exp As Exception
            ExceptionManager.Publish(exp)
            Session("TTErrMsg") = TTErrorHandler.TTException.GetErrMsg(Err.Number, Err.Description, strlang, exp)
            Response.Redirect("/Includes/TTErrPage.aspx")
        End Try
    End Sub

    Private Sub btnHidden_ServerClick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnHidden.ServerClick
        Try
            Dim RetVal
            btnHidden.Attributes.Add("OnServerClick", "fnOnProcessStart();")
            RetVal = FnUIEventRtnFuncs("btnHidden", "ServerClick")
            ' Any result other than "-1" marks the event as coming from btnHidden, shows the
            ' message and reloads the task group without refreshing fields from the dataset.
            If RetVal <> "-1" Then
                Me.ViewState("IsFromEvent") = "True#btnHidden"
                FnShowMsgPage(ToolTxt.Value.Trim, False)
                FnGetOMTaskGroup(dsFlds)
                Exit Sub
            End If
            FnRetriveFromDs()
            FnAssgnSessValFrmOM()
            ' A non-empty evOMSplValue is registered as a startup script exactly as returned.
            If FnRtnColValue("evOMSplValue") <> "" Then
                Dim StrScript As String = FnRtnColValue("evOMSplValue")
                RegisterStartupScript("btnHidden", StrScript)
            End If

        Catch exp As Exception
            ExceptionManager.Publish(exp)
            Session("TTErrMsg") = TTErrorHandler.TTException.GetErrMsg(Err.Number, Err.Description, strlang, exp)
            Response.Redirect("/Includes/TTErrPage.aspx")
        End Try
    End Sub

    Private Sub btnGHUHidden_ServerClick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnGHUHidden.ServerClick
        Try
            ' An error flag of "1" resets both current and previous toolbar values to "Z"
            ' before returning to the earlier toolbar state.
            If HdnErrMsgvalue.Value = "1" Then
                ToolTxt.Value = "Z"
                PrevToolTxt.Value = "Z"
                FnChangeToPreTBAction()
            Else
                FnGHUToolBarAction(ToolTxt.Value.Trim(), False)
            End If
        Catch exp As Exception
            ExceptionManager.Publish(exp)
            Session("TTErrMsg") = TTErrorHandler.TTException.GetErrMsg(Err.Number, Err.Description, strlang, exp)
            Response.Redirect("/Includes/TTErrPage.aspx")
        End Try

    End Sub

    Private Sub BtnParent_ServerClick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtnParent.ServerClick
        Try
            ProcBtnUp()
            ' The trigger is set after ProcBtnUp so that the next first load of this page
            ' takes the parent branch in Page_Load.
            Session("BtnTriggered") = "BtnParent"
        Catch exp As Exception
            ExceptionManager.Publish(exp)
            Session("TTErrMsg") = TTErrorHandler.TTException.GetErrMsg(Err.Number, Err.Description, strlang, exp)
            Response.Redirect("/Includes/TTErrPage.aspx")
        End Try
    End Sub
    Private Sub BtnClose_ServerClick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtnClose.ServerClick
        Try
            ProcBtnClose()

        Catch exp As Exception
            ExceptionManager.Publish(exp)
            Session("TTErrMsg") = TTErrorHandler.TTException.GetErrMsg(Err.Number, Err.Description, strlang, exp)
            Response.Redirect("/Includes/TTErrPage.aspx")
        End Try
    End Sub
    Private Sub btnGetIt_ServerClick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnGetIt.ServerClick
        Try
            FnGetIt()
        Catch exp As Exception
            ExceptionManager.Publish(exp)
            Session("TTErrMsg") = TTErrorHandler.TTException.GetErrMsg(Err.Number, Err.Description, strlang, exp)
            Response.Redirect("/Includes/TTErrPage.aspx")
        End Try
    End Sub
#End Region
End Class
