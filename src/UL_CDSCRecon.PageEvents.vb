' Runs the page lifecycle for this screen: Init builds the controls, Load checks the login and
' menu access and restores or builds the screen state, RaisePostBackEvent drops control events
' once Load has bailed out, and PreRender clears one-shot session keys and registers the client
' scripts. Load restores entity values and the field dataset at its start and writes them back to
' ViewState and Session at its end, so later requests see the current values. Caption XML and
' schema are built once on first load and then reloaded from ViewState on postbacks. Any exception
' is published, and its message is put in Session before a redirect to the shared error page.
Imports System.Data.SqlClient
Imports System.Xml
Imports System.Web.UI.WebControls
Imports System.Web.UI
Imports System.Web.UI.HtmlControls
Imports System.Web.UI.Page
Imports System.Web
Imports System.Web.Security
Imports System.Web.Mail
Imports WELNONOFRW.FRW.TTErrorHandler

Partial Class UL_CDSCRecon

    Inherits System.Web.UI.Page
#Region "Global Value Define"

    '<TTFooter>

    '</TTFooter>
    'Page Level Var declarations for the Generated Form Controls

#End Region

#Region "Page Events"
    Private Sub Page_Init(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Me.Init
        Try
            InitializeComponent()
        Catch ex As Exception
            ExceptionManager.Publish(ex)
            ' The VB Err object holds the number and description of the caught exception, and the
            ' text is kept in Session so the error page can read it after the redirect.
            Session("TTErrMsg") = TTException.GetErrMsg(Err.Number, Err.Description, strlang, ex)
            Response.Redirect("/Includes/TTErrPage.aspx")
        End Try
    End Sub

    Private Sub Page_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Me.Load
        'Put user code to initialize the page here
        'This Code has to be included in All Pages
        Dim StrSession As String
        Dim ArrRtn() As String
        Dim strChildTlBarAXN As String
        Try
            ' The session timeout is in minutes, so it is turned into milliseconds for setTimeout.
            ' For example, 20 minutes gives 20*60*1000 = 1,200,000 ms, and FnSessionEnded then
            ' fires on the client when the server session would expire.
            StrSession = "<script language=javascript> window.setTimeout('FnSessionEnded()'," & Session.Timeout * 60 * 1000 & ")</script>"
            Page.RegisterStartupScript("SessionExp", StrSession)
            ' With no user id, the page sends the browser to the login page, sets the flag that
            ' suppresses control events, and leaves before any state is restored.
            If (Session("evUsrId") = "") Then
                Dim StrLogin As String
                StrLogin = "<SCRIPT language='javascript'>FnLinkUp('/UI_login.aspx')</SCRIPT>"
                Page.RegisterStartupScript("Login", StrLogin)
                blnSkipPostBackEvents = True
                Exit Sub
            End If
            'This Code has to be included in All Pages
            If Not Page.IsPostBack Then
                'Any Controls Refresh or Variable doesn't required if it is calls for Post Back
                'Any DataSet retrieved data into Dataset,not required for Refresh only for the first time
                FnVerifyChildPage()  'Enable this methid to Check it is child page 
                FnInitScrSessions()

            Else
                ' Page fields do not survive between requests, so the child-page flag set on first
                ' load is read back from ViewState.
                IsChildPage = ViewState("IsChildPage") 'Retrieve the Child Page Var from VIewState
            End If
            Session("UNQID") = Session.SessionID()
            ArrRtn = objSecurity.FuncisMnuValid(Session("UNQID"), Session("evUsrId"), FnRetPageHdnVal(HdnPageQryStrVal.Value, 1), FnDateTimeStamp(Global_asax.DateFormat), Session("evBrId"), Session("evJobRole"), StrErrMsg)
            ' Any first element other than "-1" is a refusal, and the second element holds its
            ' message. The first refusal shows the message page and marks IsFromPostBack. A later
            ' request with that mark set calls ProcBtnUp instead.
            If Not ArrRtn(0) = "-1" Then
                If ViewState("IsFromPostBack") = "True" Then
                    ProcBtnUp()
                    Exit Sub
                End If
                ViewState("IsFromPostBack") = "True"
                StrRtnErrMsg = ArrRtn(1)
                FnShowMsgPage("PB", False)
                blnSkipPostBackEvents = True
                Exit Sub
            End If
            '-------------------------------
            'Additional Code to set the ScrType from SearchGrid
            '-------------------------------
            If Session("evScrType") <> Nothing And Not (Trim(Session("evScrType")) = "") Then
                ViewState("ScrType") = Trim(Session("evScrType"))
                Session("evScrType") = ""
                HdnScrType.Value = Trim(ViewState("ScrType"))
            End If

            'Retrieve Values from the Storage 
            GetEntColFrmStorage() 'Updated Entity Values from ViewState throuth StoreworkFlds
            ProcRefreshSessions() 'Individual Refresh and Preliminary tasks

            'Explicit Menu Loaded for CheckBox Changes
            If ViewState("DoLdCMenu") = "Y" Then
                ' The child menu is reloaded from the current toolbar text when the DoLdCMenu mark
                ' is "Y".
                ProcChildMenu(ToolTxt.Value.Trim)
            End If
            'Execute this for the First Time
            If Not Page.IsPostBack Then

                If IsChildPage = False Then
                    BtnParent.Visible = False

                End If
                BtnClose.Visible = False

                ' An operation tag that starts with "V" means view mode, so the fields come from
                ' Session and no fresh dataset is built.
                If Not Left(FnRtnColValue("evOprtnTag"), 1) = "V" Then
                    FnInitDataset()
                    procInitEntVar()
                Else
                    GetDsfldsFrmSession()
                End If
                ProcAsgnEntValues()
                StrXmlCaption = FnXMLforCaption()
                Dim xdocCap As New XmlDocument
                ' The caption XML is filled with values and then serialised back. Malformed XML
                ' makes LoadXml throw, which sends the user to the error page.
                xdocCap.LoadXml(StrXmlCaption)
                ProcAsgnValToCaptn(xdocCap)
                StrXmlCaption = xdocCap.InnerXml

                objOMan.ScrXmlCaption = StrXmlCaption

                ' Caption and schema are kept in ViewState so that postbacks can restore them
                ' without rebuilding.
                ViewState("StrXmlCaption") = StrXmlCaption

                StrDetXmlSchema = dsFlds.GetXmlSchema()
                objOMan.ScrXmlSchema = StrDetXmlSchema
                ViewState("StrDetXmlSchema") = StrDetXmlSchema
                objAudTrl.FnCallFrmUIInsertAudit(Session("UNQID"), "Screen", Session("evUsrId"), FnRetPageHdnVal(HdnPageQryStrVal.Value, 1), Format(Now.Date, Global_asax.DateFormat), "PageLoad")
                save.Enabled = False
                If Left(FnRtnColValue("evOprtnTag"), 1) = "V" Then
                    ProcViewPgOpenAction()
                End If

                'Ending Code to execute this for the First Time

                If Not Session("BtnTriggered") Is Nothing Then
                    ' The trigger mark is removed before it is acted on, so it runs only once.
                    If Session("BtnTriggered") = "btnGetIt" Then
                        Session.Remove("BtnTriggered")
                        FnGetItAction()
                    ElseIf Session("BtnTriggered") = "BtnParent" Or Session("BtnTriggered") = "BtnUp" Then
                        Session.Remove("BtnTriggered")
                        Session.Remove("PrntIDs")
                        strChildTlBarAXN = Session(FnRetPageHdnVal(HdnPageQryStrVal.Value, 2) + "PrntTlBarAXN")
                        ' With no stored parent toolbar action, Load leaves here and skips the
                        ' remaining first-load setup as well as the storage writes at its end.
                        If strChildTlBarAXN = "" Then
                            Exit Sub
                        End If
                        FnChangeColValues("evOprtnTag", strChildTlBarAXN, False)
                        GetEntColFrmStorage()
                        GetDsfldsFrmSession()

                        ' The saved dataset is staged under the plain "Dsflds" key for the task
                        ' and retrieval calls. It is read back into dsFlds and removed once the
                        ' toolbar action has run.
                        Session("Dsflds") = Session(FnRetPageHdnVal(HdnPageQryStrVal.Value, 2) + "Dsflds")
                        FnExecuteTask(False)
                        FnRetriveFromDs()
                        ToolTxt.Value = Session(FnRetPageHdnVal(HdnPageQryStrVal.Value, 2) + "PrntTlBarAXN")
                        ' An action of "U" is changed to "Z" in both the entity column and the
                        ' toolbar text before the toolbar actions run.
                        If ToolTxt.Value = "U" Then
                            FnChangeColValues("evOprtnTag", "Z", False)
                            ToolTxt.Value = "Z"
                        End If

                        FnToolbarActions(ToolTxt.Value, True)

                        dsFlds = CType(Session("Dsflds"), DataSet)
                        Session.Remove("Dsflds")
                        FnRetriveFromDs()
                    End If
                End If

                If Not Left(FnRtnColValue("evOprtnTag"), 1) = "V" Then
                    If IsChildPage Then
                        BtnParent.Visible = True
                        FnInitDataset()
                        FnRetSessionVar()
                        'Added the Code to set the Child Page Parent Session Ids 
                    Else
                        BtnClose.Visible = True
                        ' On a top-level page, an empty toolbar or "Z" runs the cancel action.
                        If ToolTxt.Value = "Z" Or ToolTxt.Value = "" Then
                            ProcCancelAction()
                        End If
                    End If

                    Dim objRtn As Object
                    objRtn = FnPageInitFuncs()
                    ' FnPageInitFuncs returns "-1" on success. Any other result shows the message
                    ' page for the current operation letter and stops the load.
                    If Not objRtn = "-1" Then
                        ViewState("IsFromPostBack") = "True"
                        FnShowMsgPage(Left(FnRtnColValue("evOprtnTag"), 1), False)
                        Exit Sub
                    End If
                    FnRetriveFromDs()
                    ' The toolbar value is put in front with a "#" separator: for example, "Z" and
                    ' "abc" become "Z#abc".
                    HdnDynTlBrChange.Value = ToolTxt.Value & "#" & HdnDynTlBrChange.Value
                    ViewState("DefaultOMTask") = ViewState("OMTaskGroup")
                End If
            Else
                'Retrieve the workflow ControlArray Values from the ViewState Object
                'after an event execution by the VBMethods
                StrDetXmlSchema = ViewState("StrDetXmlSchema")
                StrXmlCaption = ViewState("StrXmlCaption")
                objOMan.ScrXmlCaption = StrXmlCaption
                objOMan.ScrXmlSchema = StrDetXmlSchema

                GetEntColFrmStorage()

                GetDsfldsFrmSession()

            End If

            ' These writes run on every path that reaches here, so the next request's restore
            ' calls see this request's values.
            AsgnEntColintoStorage()  'Assign Entity Values into ViewState Storevar,since Viewstate Object data may change
            AsgnDsfldsintoSession()

        Catch ex As Exception
            ExceptionManager.Publish(ex)
            Session("TTErrMsg") = TTException.GetErrMsg(Err.Number, Err.Description, strlang, ex)
            Response.Redirect("/Includes/TTErrPage.aspx")
        End Try

    End Sub

    ''' <summary>
    ''' The flag is set by Load's early exits. A new page instance is built for each request, so it
    ''' starts as False every time.
    ''' </summary>
    Private blnSkipPostBackEvents As Boolean = False
    Protected Overrides Sub RaisePostBackEvent(ByVal sourceControl As System.Web.UI.IPostBackEventHandler, ByVal eventArgument As String)
        ' Postback events are raised after Load, so checking the flag here keeps click handlers
        ' from running on a page that did not finish loading.
        If blnSkipPostBackEvents Then Exit Sub
        MyBase.RaisePostBackEvent(sourceControl, eventArgument)
    End Sub

    Private Sub Page_PreRender(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Me.PreRender
        Dim strScript As String
        Dim StrScrTag As String
        Try
            StrScrTag = FnRetPageHdnVal(HdnPageQryStrVal.Value, 2)
            If Not Page.IsPostBack Then
                ' On first load, the parent-toolbar and CALLED keys for this screen tag are
                ' cleared, so they affect only this one load.
                If Not Session(StrScrTag & "PrntTlBarAXN") Is Nothing Then
                    Session.Remove(StrScrTag & "PrntTlBarAXN")
                End If
                If Not Session(StrScrTag & "CALLED") Is Nothing Then
                    Session.Remove(StrScrTag & "CALLED")
                End If
            End If
            ' FnExecuteTask(True) runs only when no "ExecuteTask" script has been registered
            ' during this request.
            If Not Page.IsStartupScriptRegistered("ExecuteTask") Then
                FnExecuteTask(True)
            End If
            'This code is to assign the groupname to the grid 
            'This Code has to be included in All Pages
            If Not ViewState("OMTaskGroup") = Nothing Then
                ProcRegStartOMTask(ViewState("OMTaskGroup").ToString, False)
            End If

            strScript = "<script language=JavaScript>"
            ' The concatenated pieces still form a normal closing script tag. The script is
            ' registered after the event handlers have run, so fnOnProcessEnd is sent with this
            ' response.
            strScript = strScript & "fnOnProcessEnd();<"
            strScript = strScript & "/script>"
            'This Code has to be included in All Pages
            Page.RegisterStartupScript("OnProcessEnd", strScript)
        Catch ex As Exception
            ExceptionManager.Publish(ex)
            Session("TTErrMsg") = TTException.GetErrMsg(Err.Number, Err.Description, strlang, ex)
            Response.Redirect("/Includes/TTErrPage.aspx")
        End Try
    End Sub

#End Region

End Class
