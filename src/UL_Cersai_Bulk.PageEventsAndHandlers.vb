' Runs the page lifecycle and the server-side button events of a bulk screen. Page_Load checks the
' login and a menu security call, then builds or restores the screen state: the entity columns,
' the dsFlds dataset, and the caption XML and schema. On a first load it also replays a button
' action left in Session by an earlier request. The button handlers pass their work to the toolbar
' and event routines. State moves between requests through Session, ViewState and hidden fields. A
' flag set in Page_Load can stop the control events of the request, and every handler sends
' failures to a shared error page through Session("TTErrMsg").
Imports System.Web
Imports System.Web.UI
Imports System.Web.UI.WebControls
Imports System.Web.UI.HtmlControls
Imports System.XML
Imports System.Web.HttpServerUtility
Imports Microsoft.VisualBasic
Imports System.Web.SessionState
Imports System.Configuration.ConfigurationManager
Imports WELNONOFRW
Imports WELNONOFRW.FRW
Imports WELNONOFRW.FRW.TTErrorHandler.TTException
Imports WELNONOFRW.FRW.TTSharedFunctions
Partial Public Class UL_Cersai_Bulk
    Inherits System.Web.UI.Page

#Region " Web Form Designer Generated Code "
    Private Sub Page_Init(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Init
        Try
            InitializeComponent()
        Catch ex As Exception
            'Thrown When Failure in InitializeComponent()
            FRW.TTErrorHandler.ExceptionManager.Publish(ex)
            ' The message comes from Err.Number and Err.Description, which VB fills along with the
            ' caught exception, and is kept in Session so the error page can read it after the
            ' redirect.
            Session("TTErrMsg") = FRW.TTErrorHandler.TTException.GetErrMsg(Err.Number, Err.Description, strlang, ex)
            Response.Redirect("/Includes/TTErrPage.aspx")
        End Try
    End Sub
#End Region

#Region "Page_Load"

    Private Sub Page_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Try
            ' Session.Timeout is in minutes, so multiplying by 60 * 1000 gives milliseconds for
            ' setTimeout; for example, 20 minutes becomes 1,200,000 ms, and FnSessionEnded fires
            ' when the server session runs out.
            Dim strSessionEnd As String = "<script language=javascript> window.setTimeout('FnSessionEnded()'," & Session.Timeout * 60 * 1000 & ")</script>"
            RegisterStartupScript("SessionExp", strSessionEnd)
            Dim strLogin As String
            ' With no user id in Session, a script sends the browser to the login page, and
            ' blnSkipPostBackEvents stops every control event of this request, because the rest of
            ' the page state was never set up.
            If Session("evUsrId") = "" Then
                strLogin = ("<SCRIPT language='javascript'>FnLinkUp('/UI_login.aspx')</SCRIPT>")
                RegisterStartupScript("Login", strLogin)
                blnSkipPostBackEvents = True
                Exit Sub
            End If

            ' The child-page check and screen session setup run only on the first load; on
            ' postbacks the flag comes back from ViewState instead.
            If Not Page.IsPostBack Then
                'Function to Check Reference as PopupParent Page
                FnVerifyChildPage()
                FnInitScrSessions()
            Else
                IsChildPage = ViewState("IsChildPage")
            End If

            '------------------Security-----------------------
            Session("UNQID") = Session.SessionID
            Dim Aryretval As String()
            ' The first element of the returned array is "-1" when access is allowed; any other
            ' value means the menu is denied, and element 1 holds the message.
            Aryretval = objSecurity.FuncisMnuValid(Session("UNQID"), Session("evUsrId") _
            , FnRetPageHdnVal(HdnPageQryStrVal.Value, 1), FnDateTimeStamp(Global_asax.DateFormat), Session("evBrId"), Session("evJobRole"), StrErrMsg)
            If Aryretval(0) <> "-1" Then
                ' On the first denial the message page is shown and IsFromPostBack is set, so the
                ' next request runs ProcBtnUp instead; either way the rest of the load is skipped.
                If ViewState("IsFromPostBack") = "True" Then
                    ProcBtnUp()
                Else
                    ViewState("IsFromPostBack") = "True"
                    StrRtnErrMsg = Aryretval(1)
                    FnShowMsgPage("PB", False)
                    blnSkipPostBackEvents = True
                End If
                Exit Sub
            End If
            '------------------Security-----------------------
            '-----------------For Key Field Grid------------------
            If (Session("evScrType") <> Nothing And Trim(Session("evScrType")) <> "") Then
                ' evScrType is used once: it is copied into ViewState and the hidden field, then
                ' cleared in Session so a later screen load does not pick it up.
                ViewState("ScrType") = Trim(Session("evScrType"))
                Session("evScrType") = ""
                HdnScrType.Value = Trim(ViewState("ScrType"))
            End If
            '------------------For Key Field Grid------------------
            GetEntColFrmStorage()
            ProcRefreshSessions()
            If Not IsPostBack Then
                If IsChildPage = False Then BtnParent.Visible = False
                BtnClose.Visible = False
                ' An operation tag starting with "V" is view mode, which reuses the dataset
                ' already in Session instead of building a new one.
                If Left(FnRtnColValue("evOprtnTag"), 1) <> "V" Then
                    FnInitDataset()
                    procInitEntVar()
                Else
                    GetDsfldsFrmSession()
                End If

                ProcAsgnEntValues()
                Dim xmlCaptions As XmlDocument
                ' The caption XML is filled with values and then cached in ViewState along with
                ' the dsFlds schema; postbacks restore both from there and skip rebuilding them.
                StrXmlCaption = FnXMLforCaption()
                xmlCaptions = New XmlDocument
                xmlCaptions.LoadXml(StrXmlCaption)
                ProcAsgnValToCaptn(xmlCaptions)
                StrXmlCaption = xmlCaptions.InnerXml
                objOMan.ScrXmlCaption = StrXmlCaption
                ViewState("StrXmlCaption") = StrXmlCaption
                StrDetXmlSchema = dsFlds.GetXmlSchema()
                objOMan.ScrXmlSchema = StrDetXmlSchema
                ViewState("StrDetXmlSchema") = StrDetXmlSchema

                objAudTrl.FnCallFrmUIInsertAudit(Session("UNQID"), "Screen", Session("evUsrId"), FnRetPageHdnVal(HdnPageQryStrVal.Value, 1), Format(Now.Date, Global_asax.DateFormat), "PageLoad")
                FnFillcombo(CBOPurpose, "BulkCersai")
                If Left(FnRtnColValue("evOprtnTag"), 1) = "V" Then ProcViewPgOpenAction()
                ' BtnTriggered is set by a handler in an earlier request, for example
                ' BtnParent_ServerClick; it is removed first so the replay runs only once.
                If Not Session("BtnTriggered") Is Nothing Then
                    If Session("BtnTriggered") = "btnGetIt" Then
                        Session.Remove("BtnTriggered")
                        FnGetItAction()
                    ElseIf Session("BtnTriggered") = "BtnParent" Or Session("BtnTriggered") = "BtnUp" Then
                        Session.Remove("BtnTriggered")
                        Session.Remove("PrntIDs")
                        ' The parent toolbar action is stored under the screen id, the second part
                        ' of the hidden query value; if it is empty the load ends here, before the
                        ' storage calls at the end of this method.
                        Dim strBtnActn As String = Session(FnRetPageHdnVal(HdnPageQryStrVal.Value, 2) & "PrntTlBarAXN")
                        If (strBtnActn = "") Then Exit Sub
                        FnChangeColValues("evOprtnTag", strBtnActn, False)
                        GetEntColFrmStorage()
                        GetDsfldsFrmSession()
                        ' The screen-specific dataset is copied to the generic "Dsflds" key for
                        ' FnExecuteTask, then read back into dsFlds after the toolbar action, and
                        ' the key is removed.
                        Session("Dsflds") = Session(FnRetPageHdnVal(HdnPageQryStrVal.Value, 2) & "Dsflds")
                        FnExecuteTask(False)
                        FnRetriveFromDs()
                        Me.ToolTxt.Value = Session(FnRetPageHdnVal(HdnPageQryStrVal.Value, 2) & "PrntTlBarAXN")
                        FnToolbarActions(Me.ToolTxt.Value, True)
                        dsFlds = Session("Dsflds")
                        Session.Remove("Dsflds")
                        FnRetriveFromDs()

                    End If
                End If

                If Left(FnRtnColValue("evOprtnTag"), 1) <> "V" Then
                    ' A child page shows the Up button and rebuilds its dataset from session
                    ' values; a standalone page shows Close, and a toolbar value of "Z" or empty
                    ' cancels.
                    If IsChildPage = True Then
                        BtnParent.Visible = True
                        FnInitDataset()
                        FnRetSessionVar()
                    Else
                        BtnClose.Visible = True
                        If ToolTxt.Value = "Z" Or ToolTxt.Value = "" Then ProcCancelAction()
                    End If

                    Dim MyPageInt = FnPageInitFuncs()
                    ' FnPageInitFuncs returns "-1" on success; any other value shows the message
                    ' page and stops the load.
                    If MyPageInt <> "-1" Then
                        ViewState("IsFromPostBack") = "True"
                        FnShowMsgPage(Left(FnRtnColValue("evOprtnTag"), 1), False)
                        Exit Sub
                    End If
                    FnRetriveFromDs()
                    ' Puts the current toolbar value in front of the earlier history; for example,
                    ' "A" with "B" already stored gives "A#B".
                    HdnDynTlBrChange.Value = ToolTxt.Value + "#" + HdnDynTlBrChange.Value
                    ViewState("DefaultOMTask") = ViewState("OMTaskGroup")
                End If
            Else
                StrDetXmlSchema = ViewState("StrDetXmlSchema")
                StrXmlCaption = ViewState("StrXmlCaption")
                objOMan.ScrXmlCaption = StrXmlCaption
                objOMan.ScrXmlSchema = StrDetXmlSchema
                GetEntColFrmStorage()
                GetDsfldsFrmSession()
            End If
            ' Every request that reaches this point writes the entity columns and dataset back, so
            ' the next request can restore them.
            AsgnEntColintoStorage()
            AsgnDsfldsintoSession()
        Catch ex As Exception
            FRW.TTErrorHandler.ExceptionManager.Publish(ex)
            Session("TTErrMsg") = FRW.TTErrorHandler.TTException.GetErrMsg(Err.Number, Err.Description, strlang, ex)
            Response.Redirect("/Includes/TTErrPage.aspx")
        End Try
    End Sub

    ''' <summary>
    ''' Set in Page_Load when the request has to end without running control events.
    ''' </summary>
    Private blnSkipPostBackEvents As Boolean = False
    Protected Overrides Sub RaisePostBackEvent(ByVal sourceControl As System.Web.UI.IPostBackEventHandler, ByVal eventArgument As String)
        ' Postback events are raised after Load, so checking the flag here stops the button
        ' ServerClick handlers from running.
        If blnSkipPostBackEvents Then Exit Sub
        MyBase.RaisePostBackEvent(sourceControl, eventArgument)
    End Sub
#End Region

#Region "Page_PreRender"
    Private Sub Page_PreRender(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.PreRender
        Try
            '-------------------------Parent Form------------------------
            Dim strScrId As String = FnRetPageHdnVal(HdnPageQryStrVal.Value, 2)
            ' By PreRender, Page_Load has already read these parent markers for the screen id, so
            ' clearing them on a first load keeps them from being used twice.
            If Not Page.IsPostBack Then
                If Not Session(strScrId + "PrntTlBarAXN") Is Nothing Then
                    Session.Remove(strScrId & "PrntTlBarAXN")
                End If
                If Not Session(strScrId + "CALLED") Is Nothing Then Session.Remove(strScrId & "CALLED")
            End If
            ' FnExecuteTask(True) runs only if nothing earlier in this request registered an
            ' "ExecuteTask" startup script.
            If Not IsStartupScriptRegistered("ExecuteTask") Then FnExecuteTask(True)
            '-------------------------Parent Form------------------------
            If ViewState("OMTaskGroup") <> Nothing Then
                ProcRegStartOMTask(ViewState("OMTaskGroup"), False)
            End If
            Dim jscript As String
            jscript = "<script language=JavaScript>"
            ' Every render that reaches this point registers a call to fnOnProcessEnd for the
            ' client.
            jscript = jscript & "fnOnProcessEnd();<"
            jscript = jscript & "/script>"
            RegisterStartupScript("OnProcessEnd", jscript)
        Catch ex As Exception
            FRW.TTErrorHandler.ExceptionManager.Publish(ex)
            Session("TTErrMsg") = FRW.TTErrorHandler.TTException.GetErrMsg(Err.Number, Err.Description, strlang, ex)
            Response.Redirect("/Includes/TTErrPage.aspx")
        End Try
    End Sub

#End Region
#Region "Toolbar SEction"

    'Toolbar Hidden button clicked to Server Side Events
    Private Sub btnToolHidden_ServerClick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnToolHidden.ServerClick
        Try
            ' The toolbar code comes from the hidden field, trimmed, and the action routine
            ' dispatches on it.
            FnToolbarActions(ToolTxt.Value.Trim(), False)
        Catch ex As Exception
            FRW.TTErrorHandler.ExceptionManager.Publish(ex)
            Session("TTErrMsg") = FRW.TTErrorHandler.TTException.GetErrMsg(Err.Number, Err.Description, strlang, ex)
            Response.Redirect("/Includes/TTErrPage.aspx")
        End Try
    End Sub
#End Region


#Region "Generate Button "

    'User Defined Events Server Side Events
    Private Sub btnHidden_ServerClick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnHidden.ServerClick
        Try
            btnHidden.Attributes.Add("OnServerClick", "fnOnProcessStart();")
            ' "-1" means the event routine succeeded; any other value shows the message page,
            ' records the event source in ViewState as "True#btnHidden", and recomputes the OM
            ' task group from dsFlds.
            Dim RetVal = FnUIEventRtnFuncs("btnHidden", "ServerClick")
            If RetVal <> "-1" Then
                ViewState("IsFromEvent") = "True#btnHidden"
                FnShowMsgPage(ToolTxt.Value.Trim(), False)
                FnGetOMTaskGroup(dsFlds)
                Exit Sub
            End If
            FnRetriveFromDs()
            FnAssgnSessValFrmOM()
            ' A non-empty evOMSplValue is registered as a startup script exactly as it is.
            If FnRtnColValue("evOMSplValue") <> "" Then
                Dim strValue As String = FnRtnColValue("evOMSplValue")
                RegisterStartupScript("btnHidden", strValue)
            End If
        Catch ex As Exception
            FRW.TTErrorHandler.ExceptionManager.Publish(ex)
            Session("TTErrMsg") = FRW.TTErrorHandler.TTException.GetErrMsg(Err.Number, Err.Description, strlang, ex)
            Response.Redirect("/Includes/TTErrPage.aspx")
        End Try
    End Sub


    Private Sub btnGHUHidden_ServerClick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnGHUHidden.ServerClick
        Try
            ' The value "1" in HdnErrMsgvalue resets both the current and previous toolbar values
            ' to "Z" and goes back to the previous action; any other value runs the GHU toolbar
            ' action.
            If HdnErrMsgvalue.Value = "1" Then
                Me.ToolTxt.Value = "Z"
                Me.PrevToolTxt.Value = "Z"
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
#End Region

#Region "Up button"

    Private Sub BtnParent_ServerClick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtnParent.ServerClick
        Try
            ProcBtnUp()
            ' Set after ProcBtnUp so that Page_Load, on a later first-time load, replays the
            ' parent toolbar action.
            Session("BtnTriggered") = "BtnParent"
        Catch ex As Exception
            FRW.TTErrorHandler.ExceptionManager.Publish(ex)
            Session("TTErrMsg") = FRW.TTErrorHandler.TTException.GetErrMsg(Err.Number, Err.Description, strlang, ex)
            Response.Redirect("/Includes/TTErrPage.aspx")
        End Try

    End Sub
#End Region

#Region "Close Button"

    Private Sub BtnClose_ServerClick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtnClose.ServerClick
        Try
            ProcBtnClose()
        Catch ex As Exception
            FRW.TTErrorHandler.ExceptionManager.Publish(ex)
            Session("TTErrMsg") = FRW.TTErrorHandler.TTException.GetErrMsg(Err.Number, Err.Description, strlang, ex)
            Response.Redirect("/Includes/TTErrPage.aspx")
        End Try
    End Sub

#End Region
    Private Sub btnGetIt_ServerClick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnGetIt.ServerClick
        Try
            ' FnGetIt does all the work; this handler only routes its errors to the error page.
            FnGetIt()
        Catch ex As Exception
            FRW.TTErrorHandler.ExceptionManager.Publish(ex)
            Session("TTErrMsg") = FRW.TTErrorHandler.TTException.GetErrMsg(Err.Number, Err.Description, strlang, ex)
            Response.Redirect("/Includes/TTErrPage.aspx")
        End Try

    End Sub

End Class
