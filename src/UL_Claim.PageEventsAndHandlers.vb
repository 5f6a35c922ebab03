' Runs the page lifecycle and the hidden-button handlers for the claim page. Page_Load sends users
' with no session user id to login, runs a menu security check, then restores the entity columns
' and dataset from storage. On a first load it builds the caption XML and dataset schema and keeps
' them in ViewState; postbacks read them back instead. Both paths end by writing the entity
' columns and dataset back to storage. blnSkipPostBackEvents lets Page_Load stop control events
' through the RaisePostBackEvent override, and each event handler publishes exceptions, stores a
' message in Session("TTErrMsg") and redirects to the error page.
#Region "Namespaces"

Imports System.Web.UI
Imports WELNONOFRW.FRW.TTErrorHandler
Imports WELNONOFRW.FRW.TTAuditTrail

#End Region

Partial Public Class UL_Claim
    Inherits System.Web.UI.Page

#Region "Page - Events"

#Region "Page - Events - PageLoad"

    ''' <summary>
    ''' Init runs before Load, so any failure in InitializeComponent reaches the error page before
    ''' page state is touched.
    ''' </summary>
    Private Sub Page_Init(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Me.Init
        Try
            InitializeComponent()

        Catch Excep As Exception
            ExceptionManager.Publish(Excep)
            ' Err.Number and Err.Description come from the VB Err object, which is filled in with
            ' the caught exception; strlang selects the message language.
            Session("TTErrMsg") = TTException.GetErrMsg(Err.Number, Err.Description, strlang, Excep)
            Response.Redirect("/Includes/TTErrPage.aspx")
        End Try
    End Sub

    Private Sub Page_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Me.Load
        Try

            Dim StrScripts As String
            ' Session.Timeout is in minutes, so the product is milliseconds: a 20 minute timeout
            ' gives 1,200,000, and FnSessionEnded fires in the browser when the server session
            ' would expire without another request.
            StrScripts = "<script language=javascript> window.setTimeout('FnSessionEnded()'," & Session.Timeout * 60 * 1000 & ")</script>"
            Page.RegisterStartupScript("SessionExp", StrScripts)

            ' With no user id, only the login redirect script is registered; the skip flag stops
            ' button handlers for this request, and the early exit also skips the storage
            ' write-back at the end.
            If (Session("evUsrId") = "") Then
                Dim StrLoginScript As String = "<SCRIPT language='javascript'>FnLinkUp('/UI_login.aspx')</SCRIPT>"
                Page.RegisterStartupScript("Login", StrLoginScript)
                blnSkipPostBackEvents = True
                Exit Sub
            End If

            'Check for Postback
            If Not (Page.IsPostBack) Then
                FnVerifyChildPage()
                FnInitScrSessions()
            Else
                ' On postback the child-page flag comes from ViewState rather than from
                ' FnVerifyChildPage.
                IsChildPage = Me.ViewState("IsChildPage")
            End If

            'Setting for criteria evaluation 
            Session("UNQID") = Session.SessionID

            'Security Check
            Dim AryRole() As String = objSecurity.FuncisMnuValid("" & Session("UNQID") & "", "" & Session("evUsrId") & "", FnRetPageHdnVal(HdnPageQryStrVal.Value, 1), "" & FnDateTimeStamp(Global_asax.DateFormat) & "", "" & Session("evBrId") & "", "" & Session("evJobRole") & "", StrErrMsg)
            ' Any first element other than "-1" means the security check flagged the request. The
            ' first time, the message in AryRole(1) is shown and IsFromPostBack is set. A later
            ' request that still fails the check runs ProcBtnUp instead.
            If Not AryRole(0) = "-1" Then
                If Me.ViewState("IsFromPostBack") = "True" Then
                    Call ProcBtnUp()
                    Exit Sub
                Else
                    Me.ViewState("IsFromPostBack") = "True"
                    StrRtnErrMsg = AryRole(1)
                    FnShowMsgPage("PB", False)
                    blnSkipPostBackEvents = True
                    Exit Sub
                End If
            End If

            ' evScrType is read once: it is copied to ViewState and the hidden field, then cleared
            ' so later requests do not pick it up again.
            If Session("evScrType") <> Nothing And Trim(Session("evScrType")) <> "" Then
                Me.ViewState("ScrType") = Trim(Session("evScrType"))
                Session("evScrType") = ""
                HdnScrType.Value = Trim(Me.ViewState("ScrType"))
            End If

            GetEntColFrmStorage()
            ProcRefreshSessions()

            If Me.ViewState("OMTaskGroup") <> Nothing Then
                ProcRegStartOMTask(Me.ViewState("OMTaskGroup"), False)
            End If

            'Check First Page Load
            If Not Page.IsPostBack Then

                'Invisible the Parent and Close Buttons
                BtnParent.Visible = False
                BtnClose.Visible = False

                ' An operation tag starting with "V" loads the dataset from session instead of
                ' initialising a fresh dataset and entity variables.
                If Left(FnRtnColValue("evOprtnTag"), 1) <> "V" Then

                    FnInitDataset()

                    procInitEntVar()

                Else

                    GetDsfldsFrmSession()

                End If

                ProcAsgnEntValues()

                ' The caption XML is parsed, filled with values by ProcAsgnValToCaptn and
                ' serialised again, so the stored caption carries the assigned values.
                StrXmlCaption = FnXMLforCaption()
                Dim DocCaption As New System.Xml.XmlDocument
                DocCaption.LoadXml(StrXmlCaption)
                Call ProcAsgnValToCaptn(DocCaption)
                StrXmlCaption = DocCaption.InnerXml

                objOMan.ScrXmlCaption = StrXmlCaption
                Me.ViewState("StrXmlCaption") = StrXmlCaption

                StrDetXmlSchema = dsFlds.GetXmlSchema()
                objOMan.ScrXmlSchema = StrDetXmlSchema
                ' Caption and schema go into ViewState because the postback branch below reloads
                ' them from there instead of rebuilding them.
                Me.ViewState("StrDetXmlSchema") = StrDetXmlSchema

                'Audit Trial  
                objAudTrl.FnCallFrmUIInsertAudit("" & Session("UNQID") & "", "Screen", "" & Session("evUsrId") & "", FnRetPageHdnVal(HdnPageQryStrVal.Value, 1), "" & Format(Now.Date, Global_asax.DateFormat) & "", "PageLoad")

                'Calling Function To Process View Mode
                '-----------------------------------------------
                If Left(FnRtnColValue("evOprtnTag"), 1) = "V" Then
                    Call ProcViewPgOpenAction()
                End If

                'Setting Key Press
                '-----------------
                If Not Session("BtnTriggered") Is Nothing Then
                    ' BtnTriggered is set by a button on the previous request, for example
                    ' BtnParent below, and is removed here so it is replayed only once.
                    If Session("BtnTriggered") = "btnGetIt" Then
                        Session.Remove("BtnTriggered")
                        Call FnGetItAction()

                    ElseIf Session("BtnTriggered") = "BtnParent" Or Session("BtnTriggered") = "BtnUp" Then

                        Dim StrPrntAction As String
                        Session.Remove("BtnTriggered")
                        Session.Remove("PrntIDs")
                        StrPrntAction = Session(FnRetPageHdnVal(HdnPageQryStrVal.Value, 2) & "PrntTlBarAXN")
                        ' With no saved parent toolbar action, the sub exits here, which also
                        ' skips the write-back at the end of Page_Load.
                        If StrPrntAction = "" Then Exit Sub
                        Call FnChangeColValues("evOprtnTag", StrPrntAction, False)
                        'Settings Values 
                        Call GetEntColFrmStorage()
                        Call GetDsfldsFrmSession()
                        ' The parent's dataset is copied from its page-keyed session slot into the
                        ' shared "Dsflds" key before the task runs. After the toolbar action is
                        ' replayed, dsFlds is read back from that key and the key is removed.
                        Session("Dsflds") = Session(FnRetPageHdnVal(HdnPageQryStrVal.Value, 2) & "Dsflds")
                        Call FnExecuteTask(False)
                        Call FnRetriveFromDs()

                        ToolTxt.Value = Session(FnRetPageHdnVal(HdnPageQryStrVal.Value, 2) & "PrntTlBarAXN")
                        Call FnToolbarActions(ToolTxt.Value, True)

                        dsFlds = Session("Dsflds")
                        Session.Remove("Dsflds")
                        Call FnRetriveFromDs()

                    End If
                End If
                '-----------------

                If Left(FnRtnColValue("evOprtnTag"), 1) <> "V" Then
                    If IsChildPage Then

                        BtnParent.Visible = True
                        FnInitDataset()
                        'Retriving the session values on click of parent in child screen

                        Call FnRetSessionVar()
                    Else
                        BtnClose.Visible = True

                        ' An empty toolbar value or "Z" is handled as the cancel state; the
                        ' Get-failure handler below also sets "Z".
                        If ToolTxt.Value = "Z" Or ToolTxt.Value = "" Then
                            ProcCancelAction()
                        End If
                    End If

                    Dim ObjRtnVal

                    'Implement the OnPageLoad Javascript function to get the registar script
                    ObjRtnVal = FnPageInitFuncs()

                    ' "-1" means no pending messages. Any other value shows the message page for
                    ' the current operation and marks the next request as coming from that page.
                    If ObjRtnVal <> "-1" Then
                        Me.ViewState("IsFromPostBack") = "True"
                        FnShowMsgPage(Left(FnRtnColValue("evOprtnTag"), 1), False)
                        Exit Sub
                    Else
                        FnRetriveFromDs()

                        ' The current toolbar code is put in front of the existing hidden value,
                        ' separated by "#".
                        HdnDynTlBrChange.Value = ToolTxt.Value & "#" & HdnDynTlBrChange.Value

                        Me.ViewState("DefaultOMTask") = Me.ViewState("OMTaskGroup")
                    End If

                End If

            Else

                StrDetXmlSchema = Me.ViewState("StrDetXmlSchema")

                StrXmlCaption = Me.ViewState("StrXmlCaption")

                objOMan.ScrXmlCaption = StrXmlCaption

                objOMan.ScrXmlSchema = StrDetXmlSchema

                GetEntColFrmStorage()

                GetDsfldsFrmSession()

            End If 'if not page.ispostback then 


            ' Both first-load and postback paths write state back, so the next request finds the
            ' current entity columns and dataset.
            AsgnEntColintoStorage()

            AsgnDsfldsintoSession()

        Catch Excep As Exception
            ExceptionManager.Publish(Excep)
            Session("TTErrMsg") = TTException.GetErrMsg(Err.Number, Err.Description, strlang, Excep)
            Response.Redirect("/Includes/TTErrPage.aspx")

        End Try
    End Sub

    ''' <summary>
    ''' A new page instance handles each request, so the flag starts False every time and only
    ''' Page_Load sets it.
    ''' </summary>
    Private blnSkipPostBackEvents As Boolean = False
    Protected Overrides Sub RaisePostBackEvent(ByVal sourceControl As System.Web.UI.IPostBackEventHandler, ByVal eventArgument As String)
        ' When set, no control postback event (such as a ServerClick below) runs for this request.
        If blnSkipPostBackEvents Then Exit Sub
        MyBase.RaisePostBackEvent(sourceControl, eventArgument)
    End Sub

    Private Sub Page_PreRender(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.PreRender
        Try
            Dim StrScript As String
            Dim StrPageKey As String

            StrPageKey = FnRetPageHdnVal(HdnPageQryStrVal.Value, 2)

            ' On a first load, the page-keyed parent action and CALLED entries are removed after
            ' Page_Load has used them, so a later load does not replay them.
            If Not IsPostBack Then
                If Not Session(StrPageKey & "PrntTlBarAXN") Is Nothing Then
                    Session.Remove(StrPageKey & "PrntTlBarAXN")
                End If

                If Not Session(StrPageKey & "CALLED") Is Nothing Then
                    Session.Remove(StrPageKey & "CALLED")
                End If

            End If

            ' FnExecuteTask(True) runs only when nothing earlier in the request registered the
            ' ExecuteTask script.
            If Not IsStartupScriptRegistered("ExecuteTask") Then
                Call FnExecuteTask(True)
            End If

            StrScript = "<script language=JavaScript>"
            ' fnOnProcessEnd is registered on every render, including error-free postbacks from
            ' any handler.
            StrScript = StrScript + "fnOnProcessEnd();<"
            StrScript = StrScript + "/script>"
            Page.RegisterStartupScript("OnProcessEnd", StrScript)

        Catch Excep As Exception
            ExceptionManager.Publish(Excep)
            Session("TTErrMsg") = TTException.GetErrMsg(Err.Number, Err.Description, strlang, Excep)
            Response.Redirect("/Includes/TTErrPage.aspx")
        End Try
    End Sub

#End Region

#Region "Toolbar - Save Button"

    Private Sub btnToolHidden_ServerClick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnToolHidden.ServerClick
        Try
            ' The trimmed toolbar code from the hidden field selects the action.
            Call FnToolbarActions(ToolTxt.Value.Trim, False)

        Catch Excep As Exception
            ExceptionManager.Publish(Excep)
            Session("TTErrMsg") = TTException.GetErrMsg(Err.Number, Err.Description, strlang, Excep)
            Response.Redirect("/Includes/TTErrPage.aspx")
        End Try
    End Sub

#End Region

#Region "Button - Save Hidden Button"

    Private Sub btnHidden_ServerClick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnHidden.ServerClick
        Try

            btnHidden.Attributes.Add("OnServerClick", "fnOnProcessStart();")

            Dim ObjRtnVal = FnUIEventRtnFuncs("btnHidden", "ServerClick")

            'If any unconfirm messages from OM 
            If ObjRtnVal <> "-1" Then
                Me.ViewState("IsFromEvent") = "True#btnHidden"
                FnShowMsgPage(ToolTxt.Value.Trim, False)
                FnGetOMTaskGroup(dsFlds)
                Exit Sub
            Else
                FnRetriveFromDs()
                Call FnAssgnSessValFrmOM()
                ' A non-empty evOMSplValue is registered as-is as a startup script.
                If Not FnRtnColValue("evOMSplValue") = "" Then
                    Dim StrOMScript As String = FnRtnColValue("evOMSplValue")
                    Page.RegisterStartupScript("btnHidden", StrOMScript)

                End If

            End If

        Catch Excep As Exception
            ExceptionManager.Publish(Excep)
            Session("TTErrMsg") = TTException.GetErrMsg(Err.Number, Err.Description, strlang, Excep)
            Response.Redirect("/Includes/TTErrPage.aspx")
        End Try
    End Sub

#End Region

#Region " btnGHUHidden_ServerClick "

    Private Sub btnGHUHidden_ServerClick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnGHUHidden.ServerClick
        Try
            ' A hidden value of "1" marks a failed Get routine: both current and previous toolbar
            ' codes are reset to "Z" and the earlier toolbar state is restored.
            If HdnErrMsgvalue.Value = "1" Then 'there is failure in Get Routine
                ToolTxt.Value = "Z"
                PrevToolTxt.Value = "Z"

                Call FnChangeToPreTBAction()

            Else

                Call FnGHUToolBarAction(ToolTxt.Value.Trim, False)

            End If

        Catch Excep As Exception
            ExceptionManager.Publish(Excep)
            Session("TTErrMsg") = TTException.GetErrMsg(Err.Number, Err.Description, strlang, Excep)
            Response.Redirect("/Includes/TTErrPage.aspx")

        End Try
    End Sub

#End Region

#Region " BtnParent_ServerClick"

    Private Sub BtnParent_ServerClick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtnParent.ServerClick
        Try

            Call ProcBtnUp()

            ' Setting BtnTriggered after ProcBtnUp makes the next first load run the parent-action
            ' replay branch in Page_Load.
            Session("BtnTriggered") = "BtnParent"

        Catch Excep As Exception
            ExceptionManager.Publish(Excep)
            Session("TTErrMsg") = TTException.GetErrMsg(Err.Number, Err.Description, strlang, Excep)
            Response.Redirect("/Includes/TTErrPage.aspx")
        End Try
    End Sub

#End Region

#Region " BtnClose_ServerClick "

    Private Sub BtnClose_ServerClick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtnClose.ServerClick
        Try

            Call ProcBtnClose()

        Catch Excep As Exception
            ExceptionManager.Publish(Excep)
            Session("TTErrMsg") = TTException.GetErrMsg(Err.Number, Err.Description, strlang, Excep)
            Response.Redirect("/Includes/TTErrPage.aspx")
        End Try
    End Sub

#End Region

#Region "Button - GetIt Hidden button"

    Private Sub btnGetIt_ServerClick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnGetIt.ServerClick
        Try

            ' A direct click calls FnGetIt, while a replay through BtnTriggered in Page_Load calls
            ' FnGetItAction instead.
            Call FnGetIt()

        Catch Excep As Exception
            ExceptionManager.Publish(Excep)
            Session("TTErrMsg") = TTException.GetErrMsg(Err.Number, Err.Description, strlang, Excep)
            Response.Redirect("/Includes/TTErrPage.aspx")
        End Try
    End Sub

#End Region


#End Region

End Class
