' Runs the load sequence for a detail screen built on a dataset, XML captions and a schema. Errors
' in init or load are published, the message is stored in session, and the user is redirected to a
' shared error page. Each load schedules a client-side session-expiry script, sends users with no
' session user id to login, and checks menu access. A first request builds or restores the dataset
' and captions, writes an audit entry and replays a button action carried over in session, while a
' postback restores schema and caption from view state. A flag set during load makes the
' RaisePostBackEvent override skip control events for that request.
Imports System.Xml
Partial Public Class UL_DirectorDetail_View
    Inherits System.Web.UI.Page

    Private Sub Page_Init(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Me.Init
        Try
            InitializeComponent()
        Catch ex As Exception
            ' The same publish, store-message and redirect pattern is used in Page_Load, so both
            ' lifecycle stages send failures to one error page.
            WELNONOFRW.FRW.TTErrorHandler.ExceptionManager.Publish(ex)
            Session("TTErrMsg") = WELNONOFRW.FRW.TTErrorHandler.TTException.GetErrMsg(Err.Number, Err.Description, strlang, ex)
            Response.Redirect("/Includes/TTErrPage.aspx")
        End Try
    End Sub
    Private Sub Page_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Me.Load
        Try
            ' Session.Timeout is in minutes, so multiplying by 60 and 1000 gives milliseconds for
            ' setTimeout; 20 minutes becomes 1,200,000.
            Dim strScript As String = "<script language=javascript>" & " window.setTimeout('FnSessionEnded()'," & CStr(Session.Timeout * 60 * 1000) & ")</script>"
            RegisterStartupScript("SessionExp", strScript)
            If Session("evUsrId") = "" Then
                Dim strScr As String = "<SCRIPT language='javascript'>FnLinkUp('/UI_login.aspx')</SCRIPT>"
                RegisterStartupScript("Login", strScr)
                ' Load exits early here, so this flag stops RaisePostBackEvent from running
                ' control handlers against a page that was never set up.
                blnSkipPostBackEvents = True
                Exit Sub
            End If   
            If Not IsPostBack Then
                FnVerifyChildPage()
                FnInitScrSessions()
            Else
                ' On postback the child-page status is read back from view state rather than
                ' worked out again.
                IsChildPage = CBool(ViewState("IsChildPage"))
            End If
            Session("UNQID") = Session.SessionID
            Dim arrRetKeyNValue() As String = objSecurity.FuncisMnuValid(CStr(Session("UNQID")), CStr(Session("evUsrId")), FnRetPageHdnVal(HdnPageQryStrVal.Value, 1), FnDateTimeStamp(Global_asax.DateFormat), CStr(Session("evBrId")), CStr(Session("evJobRole")), StrErrMsg)
            ' Any first element other than "-1" means the menu check failed, and the second
            ' element carries the message to show.
            If arrRetKeyNValue(0) <> "-1" Then
                ' Once the message page has been shown and this flag set, the next postback calls
                ' ProcBtnUp instead of showing the message again.
                If ViewState("IsFromPostBack") = "True" Then
                    ProcBtnUp()
                    Exit Sub
                End If

                ViewState("IsFromPostBack") = "True"
                StrRtnErrMsg = arrRetKeyNValue(1)
                FnShowMsgPage("PB", False)
                blnSkipPostBackEvents = True
                Exit Sub
            End If
            ' The session screen type is used only once: it is copied to view state and the hidden
            ' field, then cleared so later requests do not apply it again.
            If Session("evScrType") <> Nothing And Trim(CStr(Session("evScrType"))) <> "" Then
                ViewState("ScrType") = Trim(CStr(Session("evScrType")))
                Session("evScrType") = ""
                HdnScrType.Value = Trim(CStr(ViewState("ScrType")))
            End If
            GetEntColFrmStorage()
            ProcRefreshSessions()
            If ViewState("OMTaskGroup") <> Nothing Then
                ProcRegStartOMTask(CStr(ViewState("OMTaskGroup")), False)

            End If

            If Not IsPostBack Then

                BtnParent.Visible = False
                BtnClose.Visible = False
                ' Operation tags starting with "V" reuse the dataset held in session, while all
                ' other tags build a fresh dataset and entity variables.
                If (Left(FnRtnColValue("evOprtnTag"), 1) <> "V") Then
                    FnInitDataset()
                    procInitEntVar()
                Else
                    GetDsfldsFrmSession()
                End If

                ProcAsgnEntValues()

                StrXmlCaption = FnXMLforCaption()
                Dim xmlCaption As XmlDocument
                xmlCaption = New XmlDocument
                ' The caption XML is parsed so that values can be assigned into it, then turned
                ' back into a string and kept in view state for postbacks.
                xmlCaption.LoadXml(StrXmlCaption)
                ProcAsgnValToCaptn(xmlCaption)
                StrXmlCaption = xmlCaption.InnerXml
                objOMan.ScrXmlCaption = StrXmlCaption

                ViewState("StrXmlCaption") = StrXmlCaption

                StrDetXmlSchema = dsFlds.GetXmlSchema()
                objOMan.ScrXmlSchema = StrDetXmlSchema
                ViewState("StrDetXmlSchema") = StrDetXmlSchema

                objAudTrl.FnCallFrmUIInsertAudit(CStr(Session("UNQID")), "Screen", CStr(Session("evUsrId")), FnRetPageHdnVal(HdnPageQryStrVal.Value, 1), Format(Now.Date, Global_asax.DateFormat), "PageLoad")

                If (Left(FnRtnColValue("evOprtnTag"), 1) = "V") Then

                    ProcViewPgOpenAction()
                End If

                ' A button action recorded in session before this page loaded is replayed once,
                ' and its key is removed first so a refresh does not repeat it.
                If Not Session("BtnTriggered") Is Nothing Then
                    If Session("BtnTriggered") = "btnGetIt" Then
                        Session.Remove("BtnTriggered")
                        FnGetItAction()
                    ElseIf Session("BtnTriggered") = "BtnParent" Or Session("BtnTriggered") = "BtnUp" Then
                        Session.Remove("BtnTriggered")
                        Session.Remove("PrntIDs")
                        FnChangeColValues("evOprtnTag", CStr(Session(FnRetPageHdnVal(HdnPageQryStrVal.Value, 2) & "PrntTlBarAXN")), False)
                        GetEntColFrmStorage()
                        GetDsfldsFrmSession()
                        ' Keys prefixed with the second hidden query-string part hold the parent
                        ' screen's dataset and toolbar action, which are copied into the shared
                        ' keys here.
                        Session("Dsflds") = Session(FnRetPageHdnVal(HdnPageQryStrVal.Value, 2) & "Dsflds")
                        FnExecuteTask(False)
                        FnRetriveFromDs()
                        ToolTxt.Value = CStr(Session(FnRetPageHdnVal(HdnPageQryStrVal.Value, 2) & "PrntTlBarAXN"))
                        FnToolbarActions(ToolTxt.Value, True)
                        ' After the toolbar action runs, the dataset is taken back from session
                        ' and its key is removed before the fields are filled again.
                        dsFlds = CType(Session("Dsflds"), DataSet)
                        Session.Remove("Dsflds")
                        FnRetriveFromDs()
                    End If
                End If

                If (Left(FnRtnColValue("evOprtnTag"), 1) <> "V") Then
                    If IsChildPage Then
                        BtnParent.Visible = True
                        FnInitDataset()
                        FnRetSessionVar()
                    Else
                        BtnClose.Visible = True
                        If ToolTxt.Value = "Z" Or ToolTxt.Value = "" Then
                            ProcCancelAction()
                        End If
                    End If

                    Dim objRtnVal As Object = FnPageInitFuncs()
                    ' Any result other than "-1" stops the load and shows a message page keyed by
                    ' the tag's first character. The view state flag sends the next postback
                    ' through ProcBtnUp.
                    If objRtnVal <> "-1" Then
                        ViewState("IsFromPostBack") = "True"
                        FnShowMsgPage(Left(FnRtnColValue("evOprtnTag"), 1), False)
                        Exit Sub
                    End If
                    FnRetriveFromDs()

                    ViewState("DefaultOMTask") = ViewState("OMTaskGroup")
                End If
            Else

                StrDetXmlSchema = CStr(ViewState("StrDetXmlSchema"))
                StrXmlCaption = CStr(ViewState("StrXmlCaption"))
                objOMan.ScrXmlCaption = StrXmlCaption
                objOMan.ScrXmlSchema = StrDetXmlSchema
                GetEntColFrmStorage()
                GetDsfldsFrmSession()
            End If


            ' Both the first-request and postback paths end here, so entity columns and the
            ' dataset are always stored for the next request.
            AsgnEntColintoStorage()
            AsgnDsfldsintoSession()

            FnAsgnPrntValToOMProp()

        Catch ex As Exception
            WELNONOFRW.FRW.TTErrorHandler.ExceptionManager.Publish(ex)
            Session("TTErrMsg") = WELNONOFRW.FRW.TTErrorHandler.TTException.GetErrMsg(Err.Number, Err.Description, strlang, ex)
            Response.Redirect("/Includes/TTErrPage.aspx")
        End Try
    End Sub

    Private blnSkipPostBackEvents As Boolean = False
    Protected Overrides Sub RaisePostBackEvent(ByVal sourceControl As System.Web.UI.IPostBackEventHandler, ByVal eventArgument As String)
        ' This skips every control event when Page_Load has flagged an early exit, such as a
        ' missing login or a failed menu check.
        If blnSkipPostBackEvents Then Exit Sub
        MyBase.RaisePostBackEvent(sourceControl, eventArgument)
    End Sub
End Class
