' Runs the page lifecycle for a screen whose state is held in ViewState and Session. Page_Init
' builds the controls. Page_Load checks the login and menu access, then sets up or restores the
' screen's entity columns, dataset, caption XML and schema, and handles returns from parent or
' child screens. Before it ends normally, it saves the columns and dataset back to storage. Some
' early exits set a private flag, which makes RaisePostBackEvent skip control events. Exceptions
' in either handler are published, stored as a session message, and followed by a redirect to the
' shared error page.
Imports System.Xml
Imports System.Data.SqlClient
Imports System.Xml.XPath

Partial Public Class UL_Cus_OthBnkAcct_View
    Inherits System.Web.UI.Page

    Private Sub Page_Init(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Init
        Try
            InitializeComponent()
        Catch ex As Exception
            WELNONOFRW.FRW.TTErrorHandler.ExceptionManager.Publish(ex)
            ' The message comes from the VB Err object together with the exception and is stored
            ' under TTErrMsg before the redirect.
            Session("TTErrMsg") = WELNONOFRW.FRW.TTErrorHandler.TTException.GetErrMsg(Err.Number, Err.Description, strlang, ex)
            Response.Redirect("/Includes/TTErrPage.aspx")
        End Try
    End Sub
    Private Sub Page_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Try
            Dim strScript As String
            Dim ClientScript As String
            ' Session.Timeout is in minutes, so a 20-minute timeout gives 20*60*1000 = 1,200,000
            ' ms before FnSessionEnded runs on the client.
            strScript = "<script language=javascript> window.setTimeout('FnSessionEnded()'," + CStr(Session.Timeout * 60 * 1000) + ")</script>"
            Page.RegisterStartupScript("SessionExp", strScript)
            ' A missing key comes back as Nothing, and VB treats Nothing = "" as True, so an
            ' absent user id also leads to the login script.
            If Session("evUsrId") = "" Then
                ClientScript = "<SCRIPT language='javascript'>FnLinkUp('/UI_login.aspx')</SCRIPT>"
                Page.RegisterStartupScript("Login", ClientScript)
                blnSkipPostBackEvents = True
                Exit Sub
            End If
            'Code Added to Capture Child page info into View State
            If Not IsPostBack Then
                FnVerifyChildPage()
                FnInitScrSessions()
            Else
                ' FnVerifyChildPage runs only on the first request, so postbacks take the child
                ' flag from ViewState.
                IsChildPage = Me.ViewState.Item("IsChildPage")
            End If

            Session("UNQID") = Session.SessionID
            ' A first element of "-1" lets the page continue. Any other value is treated as a
            ' failed menu check, and element 1 holds its message.
            Dim StrRtnMsg() As String = objSecurity.FuncisMnuValid(Session("UNQID"), Session("evUsrId"), FnRetPageHdnVal(HdnPageQryStrVal.Value, 1), FnDateTimeStamp((Global_asax.DateFormat)), Session("evBrId"), Session("evJobRole"), StrErrMsg)
            If StrRtnMsg(0) <> "-1" Then
                ' On the first failure, the page marks ViewState and shows the message page. A
                ' later postback that fails again goes to ProcBtnUp instead.
                If Me.ViewState.Item("IsFromPostBack") = "True" Then
                    ProcBtnUp()
                    Exit Sub
                Else
                    Me.ViewState.Item("IsFromPostBack") = "True"
                    StrRtnErrMsg = StrRtnMsg(1)
                    FnShowMsgPage("PB", False)
                    blnSkipPostBackEvents = True
                    Exit Sub
                End If
            End If
            ' The screen type is moved from Session into ViewState and then cleared, so it applies
            ' only to this page instance. The hidden field exposes it to the client.
            If (Session("evScrType") <> Nothing And Trim(Session("evScrType")) <> "") Then
                Me.ViewState.Item("ScrType") = Trim(Session("evScrType"))
                Session.Item("evScrType") = ""
                HdnScrType.Value = Trim(Me.ViewState.Item("ScrType"))
            End If

            GetEntColFrmStorage()
            ProcRefreshSessions()
            If Me.ViewState.Item("OMTaskGroup") <> Nothing Then
                ProcRegStartOMTask(Me.ViewState.Item("OMTaskGroup"), False)
            End If
            FnAsgnPrntValToOMProp()
            If Not Page.IsPostBack Then
                BtnParent.Visible = False
                BtnClose.Visible = False
                ' An operation tag starting with "V" loads the dataset from session instead of
                ' initialising a new one.
                If Left(FnRtnColValue("evOprtnTag"), 1) <> "V" Then
                    FnInitDataset()
                    procInitEntVar()
                Else
                    GetDsfldsFrmSession()
                End If
                ProcAsgnEntValues()
                StrXmlCaption = FnXMLforCaption()
                Dim xmldocCaption As New XmlDocument
                ' The caption XML is parsed so ProcAsgnValToCaptn can edit the nodes, and then it
                ' is serialised back to a string.
                xmldocCaption.LoadXml(StrXmlCaption)
                ProcAsgnValToCaptn(xmldocCaption)
                StrXmlCaption = xmldocCaption.InnerXml

                objOMan.ScrXmlCaption = StrXmlCaption
                ' The caption and schema are kept in ViewState because postbacks restore them from
                ' there instead of rebuilding them.
                Me.ViewState.Item("StrXmlCaption") = StrXmlCaption

                StrDetXmlSchema = dsFlds.GetXmlSchema()

                objOMan.ScrXmlSchema = StrDetXmlSchema
                Me.ViewState.Item("StrDetXmlSchema") = StrDetXmlSchema
                'Call to AudiTrial if required insert code in dal_audittrial.vb first
                objAudTrl.FnCallFrmUIInsertAudit(Session("UNQID"), "Screen", Session("evUsrId"), FnRetPageHdnVal(HdnPageQryStrVal.Value, 1), Format(Now.Date, (Global_asax.DateFormat)), "PageLoad")


                If Left(FnRtnColValue("evOprtnTag"), 1) = "V" Then
                    ProcViewPgOpenAction()
                End If
                ' BtnTriggered is removed before its action runs, so the action happens only once
                ' for that value.
                If Not Session("BtnTriggered") Is Nothing Then
                    If Session("BtnTriggered") = "btnGetIt" Then

                        'Removing the triggered button from session before the GetIt action
                        Session.Remove("BtnTriggered")
                        FnGetItAction()
                    ElseIf Session("BtnTriggered") = "BtnParent" Or Session("BtnTriggered") = "BtnUp" Then

                        'Removing  button from session variables.
                        Session.Remove("BtnTriggered")
                        Session.Remove("PrntIDs")

                        'Streaming Into Parent Forms.
                        Dim strPrntToolBarAction As String
                        strPrntToolBarAction = Session(FnRetPageHdnVal(HdnPageQryStrVal.Value, 2) & "PrntTlBarAXN")
                        If strPrntToolBarAction = "" Then
                            ' Leaving here also skips the save to storage and session at the end
                            ' of Page_Load.
                            Exit Sub
                        End If
                        Me.FnChangeColValues("evOprtnTag", strPrntToolBarAction, False)
                        GetEntColFrmStorage()
                        GetDsfldsFrmSession()
                        ' The dataset saved under the prefix from hidden value part 2 is staged in
                        ' the Dsflds slot for the task and toolbar calls. It is then copied into
                        ' dsFlds and removed.
                        Session.Item("Dsflds") = Session.Item(FnRetPageHdnVal(HdnPageQryStrVal.Value, 2) & "Dsflds")
                        FnExecuteTask(False)
                        FnRetriveFromDs()
                        ToolTxt.Value = Session.Item(FnRetPageHdnVal(HdnPageQryStrVal.Value, 2) & "PrntTlBarAXN")
                        FnToolbarActions(ToolTxt.Value, True)
                        dsFlds = Session.Item("Dsflds")
                        Session.Remove("Dsflds")
                        FnRetriveFromDs()
                    End If
                End If
                If Left(FnRtnColValue("evOprtnTag"), 1) <> "V" Then
                    ' Child pages show BtnParent and reload from session variables. Top-level
                    ' pages show BtnClose and cancel when the toolbar value is "Z" or empty.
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
                    Dim strPgInitFuncMsg As Object
                    strPgInitFuncMsg = FnPageInitFuncs()
                    ' Only "-1" counts as success. Any other result flags IsFromPostBack and shows
                    ' the message page.
                    If strPgInitFuncMsg <> "-1" Then
                        Me.ViewState.Item("IsFromPostBack") = "True"
                        FnShowMsgPage(Left(FnRtnColValue("evOprtnTag"), 1), False)
                        Exit Sub
                    Else
                        FnRetriveFromDs()
                        ' For example, toolbar "A" and hidden "X" give "A#X".
                        HdnDynTlBrChange.Value = ToolTxt.Value & "#" & HdnDynTlBrChange.Value
                        Me.ViewState.Item("DefaultOMTask") = Me.ViewState.Item("OMTaskGroup")
                    End If

                End If
            Else
                StrDetXmlSchema = Me.ViewState.Item("StrDetXmlSchema")
                StrXmlCaption = Me.ViewState.Item("StrXmlCaption")
                objOMan.ScrXmlCaption = StrXmlCaption
                objOMan.ScrXmlSchema = StrDetXmlSchema
                GetEntColFrmStorage()
                GetDsfldsFrmSession()
            End If
            ' Every request that reaches this point saves state, but the early Exit Sub paths do
            ' not.
            AsgnEntColintoStorage()
            AsgnDsfldsintoSession()
        Catch ex As Exception
            WELNONOFRW.FRW.TTErrorHandler.ExceptionManager.Publish(ex)
            Session("TTErrMsg") = WELNONOFRW.FRW.TTErrorHandler.TTException.GetErrMsg(Err.Number, Err.Description, strlang, ex)
            Response.Redirect("/Includes/TTErrPage.aspx")
        End Try
    End Sub

    ''' <summary>
    ''' Each request creates a new page instance, so this flag starts False every time.
    ''' </summary>
    Private blnSkipPostBackEvents As Boolean = False
    Protected Overrides Sub RaisePostBackEvent(ByVal sourceControl As System.Web.UI.IPostBackEventHandler, ByVal eventArgument As String)
        ' ASP.NET raises control postback events after Load, so a flag set in Page_Load stops
        ' button handlers from running.
        If blnSkipPostBackEvents Then Exit Sub
        MyBase.RaisePostBackEvent(sourceControl, eventArgument)
    End Sub

End Class
