' Runs the page lifecycle and the server-side button events for one screen, with shared state kept
' in Session, ViewState and hidden fields. Page_Load checks the login and the menu rights, then
' loads or initialises the entity columns and the dataset fields. On first load it also builds the
' caption XML and the schema once and replays an action that an earlier click left in Session. The
' RaisePostBackEvent override drops control events when Page_Load has already stopped the request.
' Each handler publishes any exception, stores a message in Session and redirects to the error
' page.
Imports System.Web.UI
Imports System.Web.UI.WebControls
Imports System.Web.UI.HtmlControls
Imports System.Data.SqlClient
Imports System.Web
Imports Microsoft.VisualBasic
Imports System.Xml
Imports WELNONO.COM.PrireLor.UI.Controls
Imports WELNONOFRW.FRW.TTUIFcns
Imports WELNONOFRW.FRW.TTErrorHandler
Imports WELNONOFRW.FRW.TTLOG
Imports WELNONOFRW.FRW.TTFieldValidations
Imports WELNONOFRW.FRW.TTExceptions
Imports TTWebServices
Imports WELNONO.SAM
Imports WELNONOFRW.FRW.TTAuditTrail
Partial Public Class UL_ECSAdv_Add
 Inherits System.Web.UI.Page

 Private Sub Page_Init(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Init
   'CODEGEN: This method call is required by the Web Form Designer
   'Do not modify it using the code editor.
   Try
     InitializeComponent()
   Catch ex As Exception
     ExceptionManager.Publish(ex)
     ' Err.Number and Err.Description come from VB's Err object, which a Catch block fills from
     ' the caught exception.
     Session("TTErrMsg") = TTErrorHandler.TTException.GetErrMsg(Err.Number, Err.Description, strlang, ex)
     Response.Redirect("/Includes/TTErrPage.aspx")
   End Try

 End Sub

 Private Sub Page_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Me.Load
   Dim StrTimeOutScript As String
   Dim ArrRetArr() As String
   Dim StrRegStartupScript As String
   Dim objXml As XmlDocument
   Dim strTextPurpose As String
   Dim objRtnVal As Object
   Dim ef As Exception
   Try
     ' Session.Timeout is in minutes, so a value of 20 gives 20*60*1000 = 1,200,000 ms before the
     ' client runs FnSessionEnded.
     StrTimeOutScript = "<script language=javascript> window.setTimeout('FnSessionEnded()'," & Session.Timeout * 60 * 1000 & ")</script>"

     'Page Load to be invoked for every postback
     RegisterStartupScript("SessionExp", StrTimeOutScript)

     ' A missing user id also compares equal to "" here. Setting blnSkipPostBackEvents keeps every
     ' button handler from running on this request.
     If Session("evUsrId") = "" Then
       StrRegStartupScript = "<SCRIPT language='javascript'>FnLinkUp('" & "/UI_login.aspx" & "')</SCRIPT>"
       RegisterStartupScript("Login", StrRegStartupScript)
       blnSkipPostBackEvents = True
       Exit Sub
     End If

     If Not IsPostBack Then
       FnVerifyChildPage()
       FnInitScrSessions()

     Else
       ' On postback the child-page flag is read back from ViewState instead of being worked out
       ' again.
       IsChildPage = ViewState("IsChildPage")
     End If
     Session("UNQID") = Session.SessionID
     ArrRetArr = objSecurity.FuncisMnuValid(Session("UNQID"), Session("evUsrId"), FnRetPageHdnVal(HdnPageQryStrVal.Value, 1), FnDateTimeStamp(Global_asax.DateFormat), Session("evBrId"), Session("evJobRole"), StrErrMsg)
     ' Any first element other than "-1" means the menu check failed, with the message in element
     ' 1. The first failure shows the message page and sets the marker. A later postback with the
     ' marker set calls ProcBtnUp instead.
     If Not ArrRetArr(0) = "-1" Then
       If ViewState("IsFromPostBack") = "True" Then Call ProcBtnUp() : Exit Sub
       ViewState("IsFromPostBack") = "True"
       StrRtnErrMsg = ArrRetArr(1)
       FnShowMsgPage("PB", False)
       blnSkipPostBackEvents = True
       Exit Sub
     End If

     ' The screen type is used once: it is copied to ViewState and the hidden field, then blanked
     ' in Session so later loads don't pick it up again.
     If Session("evScrType") <> Nothing And Not Trim(Session("evScrType")) = "" Then
       ViewState("ScrType") = Trim(Session("evScrType"))
       Session("evScrType") = ""
       HdnScrType.Value = Trim(ViewState("ScrType"))
     End If


     GetEntColFrmStorage()

     ProcRefreshSessions()


     If Not IsPostBack Then
       If Not IsChildPage Then BtnParent.Visible = False
       BtnClose.Visible = False
       ' An operation tag starting with "V" is the view path, which reuses the dataset fields held
       ' in Session instead of a fresh dataset.
       If Not Left(FnRtnColValue("evOprtnTag"), 1) = "V" Then
         FnInitDataset()
         procInitEntVar()
       Else
         GetDsfldsFrmSession()

       End If

       ProcAsgnEntValues()

       StrXmlCaption = FnXMLforCaption

       ' The caption XML is parsed, filled by ProcAsgnValToCaptn and serialised again. It is kept
       ' in ViewState so postbacks restore it without rebuilding it.
       objXml = New XmlDocument
       objXml.LoadXml(StrXmlCaption)
       ProcAsgnValToCaptn(objXml)
       StrXmlCaption = objXml.InnerXml
       objOMan.ScrXmlCaption = StrXmlCaption
       ViewState("StrXmlCaption") = StrXmlCaption

       StrDetXmlSchema = dsFlds.GetXmlSchema
       objOMan.ScrXmlSchema = StrDetXmlSchema
       ViewState("StrDetXmlSchema") = StrDetXmlSchema

       objAudTrl.FnCallFrmUIInsertAudit(Session("UNQID"), "Screen", Session("evUsrId"), FnRetPageHdnVal(HdnPageQryStrVal.Value, 1), Format(Now.Date, Global_asax.DateFormat), "PageLoad")

       FnFillcombo(CBOPurpose, "ECSADV")

       If Left(FnRtnColValue("evOprtnTag"), 1) = "V" Then ProcViewPgOpenAction()

       ' BtnParent_ServerClick sets this key on the previous request. The key is removed before
       ' acting on it, so the replay happens only once.
       If Not Session("BtnTriggered") Is Nothing Then
         If Session("BtnTriggered") = "btnGetIt" Then
           Session.Remove("BtnTriggered")
           FnGetItAction()
         ElseIf Session("BtnTriggered") = "BtnParent" Or Session("BtnTriggered") = "BtnUp" Then
           Session.Remove("BtnTriggered")
           Session.Remove("PrntIDs")
           strTextPurpose = Session(FnRetPageHdnVal(HdnPageQryStrVal.Value, 2) & "PrntTlBarAXN")
           ' With no stored parent action the load ends here and skips the state saves at the end
           ' of the Try block.
           If strTextPurpose = "" Then Exit Sub
           FnChangeColValues("evOprtnTag", strTextPurpose, False)
           GetEntColFrmStorage()
           GetDsfldsFrmSession()
           ' The per-screen dataset copy is placed under the shared "Dsflds" key while the task
           ' and the toolbar action run. It is then read back into dsFlds and the key is removed,
           ' with a refresh from the dataset before and after.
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

         If IsChildPage = True Then
           BtnParent.Visible = True
           FnInitDataset()
           FnRetSessionVar()
         Else
           BtnClose.Visible = True
           ' An empty toolbar value or "Z" cancels any pending action on a top-level page.
           If ToolTxt.Value = "Z" Or ToolTxt.Value = "" Then ProcCancelAction()
         End If


         objRtnVal = FnPageInitFuncs()
         ' "-1" means the init functions succeeded. Any other value shows the message page for the
         ' operation letter and stops the load.
         If objRtnVal <> "-1" Then
           ViewState("IsFromPostBack") = "True"
           FnShowMsgPage(Left(FnRtnColValue("evOprtnTag"), 1), False)
           Exit Sub
         End If


         FnRetriveFromDs()

         ' The current toolbar value is prefixed to the hidden field with "#" as separator.
         HdnDynTlBrChange.Value = ToolTxt.Value & "#" & HdnDynTlBrChange.Value
         ViewState("DefaultOMTask") = ViewState("OMTaskGroup")
       End If


     Else


       ' Postbacks restore the caption and the schema from ViewState, so they are not built again.
       StrDetXmlSchema = ViewState("StrDetXmlSchema")
       StrXmlCaption = ViewState("StrXmlCaption")
       objOMan.ScrXmlCaption = StrXmlCaption
       objOMan.ScrXmlSchema = StrDetXmlSchema
       GetEntColFrmStorage()
       GetDsfldsFrmSession()
     End If

     ' Entity columns and dataset fields are saved back only when no earlier Exit Sub was taken.
     AsgnEntColintoStorage()
     AsgnDsfldsintoSession()
   Catch ex As Exception

     ExceptionManager.Publish(ex)
     Session("TTErrMsg") = TTErrorHandler.TTException.GetErrMsg(Err.Number, Err.Description, strlang, ex)
     Response.Redirect("/Includes/TTErrPage.aspx")
   End Try
 End Sub

 ''' <summary>
 ''' The flag starts False on each request, since every request builds a new page instance.
 ''' </summary>
 Private blnSkipPostBackEvents As Boolean = False
 Protected Overrides Sub RaisePostBackEvent(ByVal sourceControl As System.Web.UI.IPostBackEventHandler, ByVal eventArgument As String)
   ' Page_Load sets the flag before this runs, so a click can be suppressed.
   If blnSkipPostBackEvents Then Exit Sub
   MyBase.RaisePostBackEvent(sourceControl, eventArgument)
 End Sub

 Private Sub Page_PreRender(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Me.PreRender

   Dim StrRegStartupScript As String
   Dim ScrId As String
   Dim ef As Exception
   Try
     ScrId = FnRetPageHdnVal(HdnPageQryStrVal.Value, 2)

     If Not IsPostBack Then
       ' On first load these one-shot per-screen keys, which Page_Load has already used, are
       ' cleared.
       If Not Session(ScrId & "PrntTlBarAXN") Is Nothing Then Session.Remove(ScrId & "PrntTlBarAXN")
       If Not Session(ScrId & "CALLED") Is Nothing Then Session.Remove(ScrId & "CALLED")
     End If

     ' If an earlier step has already registered the "ExecuteTask" script, the task is not run a
     ' second time.
     If Not IsStartupScriptRegistered("ExecuteTask") Then
       FnExecuteTask(True)
     End If

     If ViewState("OMTaskGroup") <> Nothing Then
       ProcRegStartOMTask(ViewState("OMTaskGroup"), False)
     End If

     StrRegStartupScript = "<script language=JavaScript>"

     ' The string is assembled into a script block that calls fnOnProcessEnd, and it is registered
     ' on every request.
     StrRegStartupScript = StrRegStartupScript & "fnOnProcessEnd();<"
     StrRegStartupScript = StrRegStartupScript & "/script>"
     RegisterStartupScript("OnProcessEnd", StrRegStartupScript)

   Catch ex As Exception
     ExceptionManager.Publish(ex)
     Session("TTErrMsg") = TTErrorHandler.TTException.GetErrMsg(Err.Number, Err.Description, strlang, ex)
     Response.Redirect("/Includes/TTErrPage.aspx")

   End Try
 End Sub

 Private Sub btnToolHidden_ServerClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnToolHidden.ServerClick
   Try
     FnToolbarActions(ToolTxt.Value.Trim, False)
   Catch ex As Exception

     ExceptionManager.Publish(ex)
     Session("TTErrMsg") = TTErrorHandler.TTException.GetErrMsg(Err.Number, Err.Description, strlang, ex)
     Response.Redirect("/Includes/TTErrPage.aspx")
   End Try
 End Sub

 Private Sub btnHidden_ServerClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnHidden.ServerClick
   Dim objRtnVal As Object
   Dim StrSplRtnVal As String
   Dim sef As Exception
   Try

     btnHidden.Attributes.Add("OnServerClick", "fnOnProcessStart();")
     objRtnVal = FnUIEventRtnFuncs("btnHidden", "ServerClick")

     ' A non "-1" result shows the message page, marks the event source in ViewState and takes the
     ' task group from dsFlds. Only success refreshes the fields and the session values.
     If objRtnVal <> "-1" Then
       ViewState("IsFromEvent") = "True#btnHidden"
       FnShowMsgPage(ToolTxt.Value.Trim, False)

       FnGetOMTaskGroup(dsFlds)

       Exit Sub
     End If
     FnRetriveFromDs()

     FnAssgnSessValFrmOM()

     ' A non-empty evOMSplValue is registered as-is as a startup script.
     If Not FnRtnColValue("evOMSplValue") = "" Then
       StrSplRtnVal = FnRtnColValue("evOMSplValue")
       RegisterStartupScript("btnHidden", StrSplRtnVal)
     End If

   Catch ex As Exception

     ExceptionManager.Publish(ex)
     Session("TTErrMsg") = TTErrorHandler.TTException.GetErrMsg(Err.Number, Err.Description, strlang, ex)
     Response.Redirect("/Includes/TTErrPage.aspx")
   End Try
 End Sub

 Private Sub btnGHUHidden_ServerClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnGHUHidden.ServerClick
   Try
     ' When the error flag is "1", both the current and the previous toolbar values are reset to
     ' "Z" before the previous toolbar action is restored.
     If HdnErrMsgvalue.Value = "1" Then

       ToolTxt.Value = "Z"
       PrevToolTxt.Value = "Z"
       FnChangeToPreTBAction()

     Else
       FnGHUToolBarAction(ToolTxt.Value.Trim, False)
     End If

   Catch ex As Exception

     ExceptionManager.Publish(ex)
     Session("TTErrMsg") = TTErrorHandler.TTException.GetErrMsg(Err.Number, Err.Description, strlang, ex)
     Response.Redirect("/Includes/TTErrPage.aspx")
   End Try
 End Sub

 Private Sub BtnParent_ServerClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles BtnParent.ServerClick
   Try
     Call ProcBtnUp()
     ' The marker is set after ProcBtnUp so that the next Page_Load replays the parent action.
     Session("BtnTriggered") = "BtnParent"
   Catch ex As Exception

     ExceptionManager.Publish(ex)
     Session("TTErrMsg") = TTErrorHandler.TTException.GetErrMsg(Err.Number, Err.Description, strlang, ex)
     Response.Redirect("/Includes/TTErrPage.aspx")
   End Try
 End Sub

 Private Sub BtnClose_ServerClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles BtnClose.ServerClick
   Try
     Call ProcBtnClose()
   Catch ex As Exception

     ExceptionManager.Publish(ex)
     Session("TTErrMsg") = TTErrorHandler.TTException.GetErrMsg(Err.Number, Err.Description, strlang, ex)
     Response.Redirect("/Includes/TTErrPage.aspx")
   End Try
 End Sub

 Private Sub btnGetIt_ServerClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnGetIt.ServerClick
   Try
     FnGetIt()
   Catch ex As Exception

     ExceptionManager.Publish(ex)
     Session("TTErrMsg") = TTErrorHandler.TTException.GetErrMsg(Err.Number, Err.Description, strlang, ex)
     Response.Redirect("/Includes/TTErrPage.aspx")
   End Try
 End Sub

End Class
