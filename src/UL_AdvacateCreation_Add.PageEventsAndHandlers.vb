' Runs the web form's page lifecycle: Init builds designer controls, Load checks the login and
' menu access and then either sets up the screen on first request or restores its state on
' postback, PreRender registers the closing client scripts, and two hidden buttons run toolbar and
' framework actions. Load and RaisePostBackEvent share blnSkipPostBackEvents, so a failed check in
' Load stops control events later in the same request. State moves between requests through
' ViewState, hidden fields and Session keys prefixed with the screen id. Every handler reports
' exceptions the same way: it publishes the exception, stores a message in Session("TTErrMsg") and
' redirects to the common error page.
Imports System.Data.SqlClient
Imports System.Web.UI
Imports DAL_CustInfo.CustomerInfo
Imports System.Xml
Imports System.Web.Services
Imports System.Web.UI.WebControls.WebControl
Imports System.Web


Partial Public Class UL_AdvacateCreation_Add
    Inherits System.Web.UI.Page

    Private Sub Page_Init(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Init
        Try

            '
            'CODEGEN: This method call is required by the Web Form Designer
            'Do not modify it using the code editor.
            '
            InitializeComponent()

        Catch ex As Exception
            WELNONOFRW.FRW.TTErrorHandler.ExceptionManager.Publish(ex)

            ' The message is built from the legacy Err number and description together with
            ' strlang, and it is stored before the redirect so the error page can read it from the
            ' session.
            Session("TTErrMsg") = WELNONOFRW.FRW.TTErrorHandler.TTException.GetErrMsg(Err.Number, Err.Description, strlang, ex)

            Response.Redirect("/Includes/TTErrPage.aspx") 'Common Error Page 

        End Try
    End Sub
    Private Sub Page_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Load
        Try


            ' Session.Timeout is in minutes, so multiplying by 60*1000 gives milliseconds; a
            ' 20-minute timeout gives 1,200,000 ms, which calls FnSessionEnded in the browser when
            ' the server session runs out.
            Dim strScript As String = "<script language=javascript> window.setTimeout('FnSessionEnded()'," & Session.Timeout * 60 * 1000 & ")</script>"
            RegisterStartupScript("SessionExp", strScript)
            ' With no user id, the page only registers the login redirect script and sets the skip
            ' flag, so RaisePostBackEvent drops any button event on this request.
            If Session("evUsrId") = "" Then
                Dim strRedirScript As String = "<SCRIPT language='javascript'>FnLinkUp('/UI_login.aspx')</SCRIPT>"
                RegisterStartupScript("Login", strRedirScript)
                blnSkipPostBackEvents = True
                Exit Sub
            End If
            ' IsChildPage is worked out only on the first request; on postbacks it is read back
            ' from ViewState instead of being checked again.
            If Not IsPostBack Then
                'check if current page is child page. 
                FnVerifyChildPage()
                FnInitScrSessions()

            Else
                'check if current page is child page. 
                IsChildPage = Me.ViewState("IsChildPage")
            End If

            'check if current page is valid
            Session("UNQID") = Session.SessionID
            Dim arrvalid() As String = objSecurity.FuncisMnuValid(Session("UNQID"), Session("evUsrId"), FnRetPageHdnVal(HdnPageQryStrVal.Value, 1), FnDateTimeStamp(Global_asax.DateFormat), Session("evBrId"), Session("evJobRole"), StrErrMsg)
            ' FuncisMnuValid signals success with "-1" in element 0; any other value is a failure,
            ' and element 1 holds its message.
            If arrvalid(0) <> "-1" Then ' then Error 
                ' The IsFromPostBack flag makes a failure show the message page only once; a later
                ' failing request that finds the flag set calls ProcBtnUp instead.
                If Me.ViewState("IsFromPostBack") = "True" Then
                    ProcBtnUp()
                    Exit Sub
                Else
                    Me.ViewState("IsFromPostBack") = "True"
                    StrRtnErrMsg = arrvalid(1)
                    FnShowMsgPage("PB", False) ''POST BACK CALL
                    blnSkipPostBackEvents = True
                End If
                Exit Sub
            End If
            ' evScrType is used up once: it is copied to ViewState and the hidden field and then
            ' blanked in Session, so later requests do not apply it again.
            If Session("evScrType") <> Nothing And Trim(Session("evScrType")) <> ("") Then
                Me.ViewState("ScrType") = Trim(Session("evScrType"))
                Session("evScrType") = ""
                HdnScrType.Value = Trim(Me.ViewState("ScrType"))
            End If
            ' The entity columns must be loaded here because ProcRefreshSessions and the mode
            ' checks below read them through FnRtnColValue.
            GetEntColFrmStorage()

            ProcRefreshSessions()
            If Not IsPostBack Then
                If Not IsChildPage Then
                    BtnParent.Visible = False
                End If
                BtnClose.Visible = False
                'In Query mode do not initailize the variables.
                If Left(FnRtnColValue("evOprtnTag"), 1) <> "V" Then
                    FnInitDataset()
                    procInitEntVar()
                Else
                    GetDsfldsFrmSession()
                End If
                ProcAsgnEntValues()
                ' The caption XML is filled through an XmlDocument and, like the dataset schema,
                ' is kept both in objOMan and in ViewState; postbacks restore both from ViewState
                ' in the Else branch below.
                StrXmlCaption = FnXMLforCaption()
                Dim xdocCaption As New System.Xml.XmlDocument
                xdocCaption.LoadXml(StrXmlCaption)
                ProcAsgnValToCaptn(xdocCaption)
                StrXmlCaption = xdocCaption.InnerXml
                objOMan.ScrXmlCaption = StrXmlCaption
                Me.ViewState("StrXmlCaption") = StrXmlCaption
                StrDetXmlSchema = dsFlds.GetXmlSchema()
                objOMan.ScrXmlSchema = StrDetXmlSchema
                Me.ViewState("StrDetXmlSchema") = StrDetXmlSchema
                objAudTrl.FnCallFrmUIInsertAudit(Session("UNQID"), "Screen", Session("evUsrId"), FnRetPageHdnVal(HdnPageQryStrVal.Value, 1), Format(Now.Date, Global_asax.DateFormat), "PageLoad")


                FnFillcombo(CBOAgentStatus, "DSAStatus")
                FnFillcombo(CBOResidential, "DSAResiPrf")
                If IsDate(Me.TTDJoinDate.Text) Then Me.TTDJoinDate.Text = Format(CDate(Me.TTDJoinDate.Text), Global_asax.DateFormat)
                If IsDate(Me.TTDExpiryDate.Text) Then Me.TTDExpiryDate.Text = Format(CDate(Me.TTDExpiryDate.Text), Global_asax.DateFormat)
                If Left(FnRtnColValue("evOprtnTag"), 1) = "V" Then
                    ProcViewPgOpenAction()
                End If

                ' BtnTriggered is removed before its action runs, so it takes effect on one page
                ' load only.
                If Not Session("BtnTriggered") Is Nothing Then
                    If Session("BtnTriggered") = "btnGetIt" Then
                        Session.Remove("BtnTriggered")
                        FnGetItAction()
                    ElseIf Session("BtnTriggered") = "BtnParent" Or Session("BtnTriggered") = "BtnUp" Then
                        Session.Remove("BtnTriggered")
                        Session.Remove("PrntIDs")

                        Dim strPrntToolBarTxt As String
                        strPrntToolBarTxt = Session(FnRetPageHdnVal(HdnPageQryStrVal.Value, 2) & "PrntTlBarAXN")
                        ' With no saved parent toolbar action for this screen, Load returns at
                        ' once and also skips the storage writes at its end.
                        If strPrntToolBarTxt = "" Then Exit Sub

                        FnChangeColValues("evOprtnTag", strPrntToolBarTxt, False)
                        GetEntColFrmStorage()
                        GetDsfldsFrmSession()
                        ' The dataset saved under the screen id is placed under the plain Dsflds
                        ' key for FnExecuteTask and the toolbar action, then loaded into dsFlds,
                        ' and the key is removed.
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
                'In query mode execute the code for page init function.
                If Left(FnRtnColValue("evOprtnTag"), 1) <> "V" Then
                    If IsChildPage = True Then
                        BtnParent.Visible = True
                        FnInitDataset()
                        FnRetSessionVar()
                    Else
                        BtnClose.Visible = True
                        ' On a page that is not a child page, an empty toolbar value or "Z" runs
                        ' the cancel action before the page-init functions.
                        If ToolTxt.Value = "Z" Or ToolTxt.Value = "" Then
                            ProcCancelAction()
                        End If
                    End If
                    Dim BeforeSavePageInit = FnPageInitFuncs()
                    ' FnPageInitFuncs returns "-1" to go on; any other value shows the message
                    ' page for the first letter of the operation tag and ends Load without saving
                    ' state.
                    If BeforeSavePageInit <> "-1" Then
                        Me.ViewState("IsFromPostBack") = "True"
                        FnShowMsgPage(Left(FnRtnColValue("evOprtnTag"), 1), False)
                        Exit Sub
                    End If
                    FnRetriveFromDs()
                    ' The current toolbar value is put in front with a "#" separator; for example,
                    ' ToolTxt "A" and an existing "X#" give "A#X#".
                    HDNDynTlBrChange.Value = ToolTxt.Value & "#" & HDNDynTlBrChange.Value
                    Me.ViewState("DefaultOMTask") = Me.ViewState("OMTaskGroup")
                End If
            Else
                StrDetXmlSchema = Me.ViewState("StrDetXmlSchema")
                StrXmlCaption = Me.ViewState("StrXmlCaption")
                objOMan.ScrXmlCaption = StrXmlCaption
                objOMan.ScrXmlSchema = StrDetXmlSchema
                GetEntColFrmStorage()
                GetDsfldsFrmSession()
            End If
            ' Every path that reaches this point writes the entity columns and the dataset back,
            ' so the next request's GetEntColFrmStorage and GetDsfldsFrmSession see this request's
            ' changes.
            AsgnEntColintoStorage()
            AsgnDsfldsintoSession()
        Catch ex As Exception
            WELNONOFRW.FRW.TTErrorHandler.ExceptionManager.Publish(ex)

            Session("TTErrMsg") = WELNONOFRW.FRW.TTErrorHandler.TTException.GetErrMsg(Err.Number, Err.Description, strlang, ex)

            Response.Redirect("/Includes/TTErrPage.aspx") 'Common Error Page 

        End Try
    End Sub

    ''' <summary>
    ''' Set by Page_Load when the login or page-init checks fail, and read only by
    ''' RaisePostBackEvent; it starts False on every request because the page object is new each
    ''' time.
    ''' </summary>
    Private blnSkipPostBackEvents As Boolean = False
    Protected Overrides Sub RaisePostBackEvent(ByVal sourceControl As System.Web.UI.IPostBackEventHandler, ByVal eventArgument As String)
        ' Returning without calling the base method means no control's postback event handler runs
        ' for this request.
        If blnSkipPostBackEvents Then Exit Sub
        MyBase.RaisePostBackEvent(sourceControl, eventArgument)
    End Sub

    Private Sub Page_PreRender(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.PreRender
        Try


            Dim strScrId As String, strScript As String

            ' The screen id is used as the prefix for the session keys that this screen shares
            ' with its parent and child pages.
            strScrId = FnRetPageHdnVal(HdnPageQryStrVal.Value, 2)

            ' Load has already read these screen-prefixed keys on this first request, so removing
            ' them here keeps them from affecting a later load.
            If IsPostBack = False Then
                If Session(strScrId & "PrntTlBarAXN") IsNot Nothing Then
                    Session.Remove(strScrId & "PrntTlBarAXN")
                End If
                If Session(strScrId & "CALLED") IsNot Nothing Then
                    Session.Remove(strScrId & "CALLED")
                End If

            End If
            ' FnExecuteTask runs here only if nothing earlier in the request has registered the
            ' ExecuteTask script, so the task script is not produced twice.
            If IsStartupScriptRegistered("ExecuteTask") = False Then
                FnExecuteTask(True)
            End If

            If Me.ViewState("OMTaskGroup") <> Nothing Then
                ProcRegStartOMTask(Me.ViewState("OMTaskGroup"), False)
            End If

            ' This script is registered after the task scripts above, so fnOnProcessEnd is queued
            ' behind them among the startup scripts.
            strScript = "<script language=JavaScript>"
            strScript += "fnOnProcessEnd();<"
            strScript += "/script>"
            RegisterStartupScript("OnProcessEnd", strScript)
        Catch ex As Exception
            WELNONOFRW.FRW.TTErrorHandler.ExceptionManager.Publish(ex)

            Session("TTErrMsg") = WELNONOFRW.FRW.TTErrorHandler.TTException.GetErrMsg(Err.Number, Err.Description, strlang, ex)

            Response.Redirect("/Includes/TTErrPage.aspx") 'Common Error Page 

        End Try

    End Sub

    Private Sub btnToolHidden_ServerClick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnToolHidden.ServerClick
        Try


            ' The raw toolbar code is trimmed before dispatch; False is the same flag Load passes
            ' as True when it replays a parent's action.
            FnToolbarActions(ToolTxt.Value.Trim(), False)
        Catch ex As Exception
            WELNONOFRW.FRW.TTErrorHandler.ExceptionManager.Publish(ex)

            Session("TTErrMsg") = WELNONOFRW.FRW.TTErrorHandler.TTException.GetErrMsg(Err.Number, Err.Description, strlang, ex)

            Response.Redirect("/Includes/TTErrPage.aspx") 'Common Error Page 

        End Try

    End Sub
    Private Sub btnHidden_ServerClick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnHidden.ServerClick
        Try


            btnHidden.Attributes.Add("OnServerClick", "fnOnProcessStart();")
            'Never write your code below this line .This is Framework Reserved Code *********************************************************
            Dim FrmwrkRtnVal = FnUIEventRtnFuncs("btnHidden", "ServerClick")
            ' A value other than "-1" from the framework hook marks the event in ViewState as
            ' "True#btnHidden", shows the message page, refreshes the OM task group from dsFlds
            ' and stops the handler.
            If FrmwrkRtnVal <> "-1" Then 'then Error 
                Me.ViewState("IsFromEvent") = "True#btnHidden"
                FnShowMsgPage(ToolTxt.Value.Trim(), False)
                FnGetOMTaskGroup(dsFlds)
                Exit Sub
            End If
            'Framework reserved code ends here
            FnRetriveFromDs()

            FnAssgnSessValFrmOM()

            'Trigger the script received from object manager.
            If FnRtnColValue("evOMSplValue") <> "" Then
                Dim strOMSplScript As String = FnRtnColValue("evOMSplValue")
                RegisterStartupScript("btnHidden", strOMSplScript)
            End If
        Catch ex As Exception
            WELNONOFRW.FRW.TTErrorHandler.ExceptionManager.Publish(ex)

            Session("TTErrMsg") = WELNONOFRW.FRW.TTErrorHandler.TTException.GetErrMsg(Err.Number, Err.Description, strlang, ex)

            Response.Redirect("/Includes/TTErrPage.aspx") 'Common Error Page 

        End Try
    End Sub
End Class
