' Handles the claim page's taskbar actions and the helpers they share. Most action handlers call
' one back-end routine and treat a return of "-1" as success. On any other value they show the
' message page for the current toolbar code in ToolTxt and stop. On success, most of them reload
' the fields with FnRetriveFromDs and prepend the toolbar code to HdnDynTlBrChange. They also set
' the ViewState flags ClrKeyFlds and ClrNonKeyFlds, which decide what a later ProcClearAction
' wipes. The helpers build client script blocks and register them as startup scripts under fixed
' keys ("focus", "OMTask", "OpenReport").
#Region "Imports"

Imports System.Data.SqlClient
Imports System.Web
Imports System.Web.Services
Imports System.Web.UI
Imports System.Web.UI.WebControls
Imports System.Web.UI.HtmlControls
Imports System.Xml
Imports TaskHandler
Imports TTConstant
Imports TaskFactory
Imports TaskInterface
Imports System.Web.UI.html32TextWriter
Imports TTSystem
Imports WELNONOFRW.FRW
Imports System.Collections.ObjectModel


#End Region

Partial Public Class UL_Claim
    Inherits System.Web.UI.Page


#Region "Variable Declaration"

#Region "Variables Declaration"


#End Region
#End Region

#Region "Form Controls Declaration"
#End Region
    ''' <summary>
    ''' Shows the details of the record held in the unauthorised table
    ''' </summary>
    ''' <remarks></remarks>
    Private Sub ProcGetUnauthorised()
        Dim ua As DataSet
        Try

            Dim objRetVal As Object

            ' Loads the unauthorised record. Any result other than "-1" shows the message page for
            ' the current toolbar code and returns before any grid or control changes.
            objRetVal = FnGetUnauthorised()

            If objRetVal <> "-1" Then
                FnShowMsgPage(ToolTxt.Value.Trim, False)
                Exit Sub
            End If

            FnRetriveFromDs()

            ' Hides gridclaim and shows datagrid_claim. gridclaim is still rebound below whenever
            ' the unauthorised call returns data.
            gridclaim.Visible = False
            datagrid_claim.Visible = True
            Dim StrPgStorage() As String

            ' Serialises the entity collection and the field definitions to XML and passes them
            ' with a button name and an event name. In the returned array, element 0 is the status
            ' and element 2 holds the rows as XML.
            StrPgStorage = objOMan.FnCallFrmUnauthorized(objXmlMsg.FuncSetXMLString(ColnEntVar, dsFlds, StrErrMsg), _
           "BTNClaimProcess", _
           "ServerClick", _
           blnAllowOverride)

            ' Only a "-1" status converts element 2 to a dataset and binds it. Otherwise gridclaim
            ' keeps its previous binding.
            If StrPgStorage(0) = "-1" Then
                dsclaim = objTdll.FnXMLToDS(StrPgStorage(2), "")
                gridclaim.DataSource = dsclaim
                gridclaim.DataBind()
            End If

            ' Prepends the current toolbar code and a '#' separator, so history accumulates. For
            ' example, "V" with an existing "E" gives "V#E".
            HdnDynTlBrChange.Value = ToolTxt.Value & "#" & HdnDynTlBrChange.Value

            ' False flags mean a later ProcClearAction leaves both key and non-key controls
            ' untouched and only clears the dataset.
            ViewState("ClrKeyFlds") = False
            ViewState("ClrNonKeyFlds") = False
            ' Leaves the record read-only: non-key fields are shown but not editable, key and
            ' sub-key controls are disabled, and the buttons stay enabled.
            FnShowNonKeyFlds(False, False)
            FnEnableKeyCtls(False)
            FnEnableSubKeyCtls(False)
            FnEnableBtnCtls(True)

            ' Registers under the "focus" key, which ProcClearAction checks so that it does not
            ' register its own focus script.
            SetFocus("txtGetIt")

        Catch
            Throw
        End Try
    End Sub

    ''' <summary>
    ''' This is triggered when the APPR task is fetched from the taskbar
    ''' </summary>
    ''' <remarks></remarks>
    Private Sub ProcApprovalAction()
        Try
            Dim objRetVal As Object

            ' Saves the approval. Reject and confirm follow the same steps and differ only in the
            ' message code passed at the end.
            objRetVal = FnSaveValues()

            If objRetVal <> "-1" Then
                FnShowMsgPage(ToolTxt.Value.Trim, False)
                Exit Sub
            End If

            FnRetriveFromDs()

            HdnDynTlBrChange.Value = ToolTxt.Value & "#" & HdnDynTlBrChange.Value
            ' True flags make the next ProcClearAction wipe both key and non-key controls once the
            ' record has been processed.
            ViewState("ClrKeyFlds") = True
            ViewState("ClrNonKeyFlds") = True
            ' Sets HdnErrMsgTxt to "-1" to mark success, then shows the "AP" message. The True
            ' argument differs from the False used on the failure branch above.
            HdnErrMsgTxt.Value = "-1"
            FnShowMsgPage("AP", True)

        Catch
            Throw
        End Try
    End Sub
    ''' <summary>
    ''' This is triggered when the RJCT task is fetched from the taskbar
    ''' </summary>
    ''' <remarks></remarks>
    Private Sub ProcRejectAction()
        Try
            Dim objRetVal As Object
            ' Saves the rejection through the same routine used by approve and confirm.
            objRetVal = FnSaveValues()

            If objRetVal <> "-1" Then
                FnShowMsgPage(ToolTxt.Value.Trim, False)
                Exit Sub
            End If

            FnRetriveFromDs()
            HdnDynTlBrChange.Value = ToolTxt.Value & "#" & HdnDynTlBrChange.Value
            ViewState("ClrKeyFlds") = True
            ViewState("ClrNonKeyFlds") = True
            HdnErrMsgTxt.Value = "-1"
            ' "R" selects the rejection message.
            FnShowMsgPage("R", True)

        Catch
            Throw
        End Try
    End Sub
    '''<summary>
    ''' This is triggered when the CNFM task is fetched from the taskbar
    ''' </summary>
    ''' <remarks></remarks>
    Private Sub ProcConfirmAction()
        Try
            Dim objRetVal As Object
            ' Saves the confirmation through the same routine used by approve and reject.
            objRetVal = FnSaveValues()

            If objRetVal <> "-1" Then
                FnShowMsgPage(ToolTxt.Value.Trim, False)
                Exit Sub
            End If

            FnRetriveFromDs()

            HdnDynTlBrChange.Value = ToolTxt.Value & "#" & HdnDynTlBrChange.Value
            ViewState("ClrKeyFlds") = True
            ViewState("ClrNonKeyFlds") = True
            HdnErrMsgTxt.Value = "-1"
            ' "CN" selects the confirmation message.
            FnShowMsgPage("CN", True)

        Catch
            Throw
        End Try
    End Sub

    ''' <summary>
    ''' This is triggered when the EXEC task is fetched from the taskbar
    ''' </summary>
    ''' <remarks></remarks>
    Private Sub ProcExecuteAction()
        Try
            Dim objRetVal As Object
            ' Unlike approve, reject and confirm, execute does not reload the fields, extend the
            ' toolbar history or change the clear flags.
            objRetVal = FnExecuteValues()

            If objRetVal <> "-1" Then
                FnShowMsgPage(ToolTxt.Value.Trim, False)
                Exit Sub
            End If
            HdnErrMsgTxt.Value = "-1"
            FnShowMsgPage("E", True)

        Catch
            Throw
        End Try
    End Sub
    ''' <summary>
    ''' This is triggered when the PRNT task is fetched from the taskbar
    ''' </summary>
    ''' <remarks></remarks>
    Private Sub ProcPrintAction()
        Try

            Dim objRetVal As Object
            ' On success, the report URL is read from the first row of TBLCONTROLDEF. If that
            ' table is empty, Rows(0) throws and the Catch rethrows the exception.
            objRetVal = FnPrintValues()
            If objRetVal <> "-1" Then
                FnShowMsgPage(ToolTxt.Value.Trim, False)
                Exit Sub
            End If

            Dim DRow As DataRow
            DRow = dsFlds.Tables("TBLCONTROLDEF").Rows(0)
            ' Opens the report in a popup window through a startup script.
            ProcGenerateRpt(DRow("URL"))
            DRow = Nothing
            FnFocusToFirstCtl()

        Catch
            Throw
        End Try
    End Sub
    ''' <summary>
    ''' This is triggered when the Delete task is fetched from the taskbar
    ''' </summary>
    ''' <remarks></remarks>
    Private Sub ProcDeleteAction()
        Try
            Dim objRetVal As Object

            ' Delete does not set the clear flags, so they keep whatever the previous action left
            ' in ViewState.
            objRetVal = FnDeleteValues()
            If objRetVal <> "-1" Then
                FnShowMsgPage(ToolTxt.Value.Trim, False)
                Exit Sub
            End If

            FnRetriveFromDs()
            HdnDynTlBrChange.Value = ToolTxt.Value & "#" & HdnDynTlBrChange.Value
            HdnErrMsgTxt.Value = "-1"
            FnShowMsgPage("D", True)

        Catch
            Throw
        End Try
    End Sub
    ''' <summary>
    ''' This is triggered when the Cancel task is fetched from the taskbar
    ''' </summary>
    ''' <remarks></remarks>
    Private Sub ProcCancelAction()
        Try
            ' Parent-frame controls are cleared only when this page is not running as a child
            ' page.
            If IsChildPage = False Then
                FnClearParentFrmCtls()
                FnClearParentFrmKeyCtls()
            End If
            ' Empties the status bar texts and the matching entity columns so that status values
            ' do not carry over to the next record.
            sbRecStatus.InnerText = ""
            sbRecModifiedStatus.InnerText = ""
            sbModifiedBy.InnerText = ""
            sbModifiedDate.InnerText = ""
            FnChangeColValues("evRecStatus", "", False)
            FnChangeColValues("evRecModifiedStatus", "", False)
            FnChangeColValues("evModifiedBy", "", False)
            FnChangeColValues("evModifiedDate", "", False)
            Xml2.Visible = False
            ViewState("ClrKeyFlds") = True
            ViewState("ClrNonKeyFlds") = True
            ViewState("FocusToCtrl") = Nothing

            ' The Session key is the second query-string segment plus "PrntTlBarAXN". Clearing it
            ' drops the stored parent toolbar action for this screen.
            Session(FnRetPageHdnVal(HdnPageQryStrVal.Value, 2) & "PrntTlBarAXN") = Nothing

            ' Restores the default OM task group and registers it under the "DefaultOMTask" key
            ' (IsFromPB True). Nothing is registered when no default is stored.
            ViewState("OMTaskGroup") = ViewState("DefaultOMTask")
            If ViewState("OMTaskGroup") <> Nothing Then
                ProcRegStartOMTask(ViewState("OMTaskGroup"), True)
            End If

            'The Below function was being called in common Btn, so moved here
            FnChangeColValues("evTaskName", "", False)

            ' Clears the controls, the dataset and the key controls, then hides the non-key
            ' fields.
            FnClearCtls()
            FnClearDataset()
            FnClearKeyCtls()
            FnShowNonKeyFlds(False, True)


        Catch
            Throw
        End Try
    End Sub
    ''' <summary>
    ''' This is triggered when the CLR task is fetched from the taskbar
    ''' </summary>
    ''' <remarks></remarks>
    Private Sub ProcClearAction()
        Try
            ' The flags set by the previous action decide what is cleared. After approve, both are
            ' True and everything is wiped. After edit, both are False and only the dataset is
            ' cleared.
            If ViewState("ClrKeyFlds") = True Then
                FnClearKeyCtls()
                If IsChildPage = False Then
                    FnClearParentFrmKeyCtls()
                End If
                ' Moves focus only if no "focus" script is registered in this request, so an
                ' explicit SetFocus call takes precedence.
                If IsStartupScriptRegistered("focus") = False Then
                    FnFocusToFirstKCtl()
                End If
            End If
            If ViewState("ClrNonKeyFlds") = True Then
                FnClearCtls()
                If IsChildPage = False Then
                    FnClearParentFrmCtls()
                End If
                If IsStartupScriptRegistered("focus") = False Then
                    FnFocusToFirstCtl()
                End If
            End If
            ' The dataset is cleared whatever the flags say.
            FnClearDataset()
        Catch
            Throw
        End Try

    End Sub
    ''' <summary>
    ''' This is triggered when the Edit task is fetched from the taskbar
    ''' </summary>
    ''' <remarks></remarks>
    Private Sub ProcEditAction()
        Try
            Dim objRetVal As Object

            ' Loads the record for editing. Add and main-page-open use the same call.
            objRetVal = FnRetValues()

            If objRetVal <> "-1" Then
                FnShowMsgPage(ToolTxt.Value.Trim, False)
                Exit Sub
            End If

            FnRetriveFromDs()
            ProcShowRecGrid()

            ' When evRecModifiedStatus is "Y", "D|Y:" is inserted after the separator. For
            ' example, "E" with history "V" gives "E#D|Y:V".
            If FnRtnColValue("evRecModifiedStatus") = "Y" Then
                HdnDynTlBrChange.Value = ToolTxt.Value & "#D|Y:" & HdnDynTlBrChange.Value
            Else
                HdnDynTlBrChange.Value = ToolTxt.Value & "#" & HdnDynTlBrChange.Value
            End If

            ' Both flags False keep the record on screen if a clear follows the edit.
            ViewState("ClrKeyFlds") = False
            ViewState("ClrNonKeyFlds") = False
            FnShowNonKeyFlds(True, True)
            FnEnableBtnCtls(True)
        Catch
            Throw
        End Try
    End Sub
    ''' <summary>
    ''' This is triggered when the Add task is fetched from the taskbar
    ''' </summary>
    ''' <remarks></remarks>
    Private Sub ProcAddAction()
        Try
            Dim objRetVal As Object

            ' Add runs the same load as edit, but then clears the entry controls before reloading
            ' from the dataset.
            objRetVal = FnRetValues()

            If objRetVal <> "-1" Then
                FnShowMsgPage(ToolTxt.Value.Trim, False)
                Exit Sub
            End If
            If IsChildPage = False Then
                FnClearParentFrmCtls()
            End If
            FnClearCtls()
            FnRetriveFromDs()
            HdnDynTlBrChange.Value = ToolTxt.Value & "#" & HdnDynTlBrChange.Value
            ' ClrNonKeyFlds True lets a later clear wipe the entered non-key values while the key
            ' values stay.
            ViewState("ClrKeyFlds") = False
            ViewState("ClrNonKeyFlds") = True
            FnShowNonKeyFlds(True, True)
            FnEnableBtnCtls(True)
        Catch
            Throw
        End Try
    End Sub

    ''' <summary>
    ''' This is triggered when the Edit,Delete,Add task is fetched from the taskbar
    ''' This opens the openener page, with access to the Edit,Delete,Add button 
    ''' </summary>
    ''' <remarks></remarks>
    Private Sub ProcMainPgOpenAction()
        Try
            Dim strMID As String
            Dim strScrId As String
            Dim strMPT As String
            Dim strACR As String
            Dim objRetVal As Object
            ' The hidden value carries four segments, read here as MID, screen id, MPT and ACR.
            ' They are passed back unchanged in the redirect URL.
            strMID = FnRetPageHdnVal(HdnPageQryStrVal.Value, 1)
            strScrId = FnRetPageHdnVal(HdnPageQryStrVal.Value, 2)
            strMPT = FnRetPageHdnVal(HdnPageQryStrVal.Value, 3)
            strACR = FnRetPageHdnVal(HdnPageQryStrVal.Value, 4)

            objRetVal = FnRetValues()

            If objRetVal <> "-1" Then
                FnShowMsgPage(ToolTxt.Value.Trim, False)
                ' "DoLdCMenu" becomes "N" on failure and "Y" once the record has been loaded.
                ViewState("DoLdCMenu") = "N"
                Exit Sub
            Else
                ' Stores the entity collection and the field dataset before redirecting, so the
                ' opened page can read them.
                AsgnEntColintoStorage()
                AsgnDsfldsintoSession()
            End If

            ViewState("DoLdCMenu") = "Y"

            ' CHILD=YES is appended only for child pages. Passing False to Redirect does not end
            ' the response, so execution falls through to the end of the Try block.
            If IsChildPage Then
                Response.Redirect(StrOpenPageName & "?ACR=" & strACR & "&MID=" & strMID & "&SCR=" & strScrId & "&MPT=" & strMPT & "&CHILD=YES", False)
            Else
                Response.Redirect(StrOpenPageName & "?ACR=" & strACR & "&MID=" & strMID & "&SCR=" & strScrId & "&MPT=" & strMPT, False)
            End If


        Catch
            Throw
        End Try

    End Sub
    ''' <summary>
    ''' This is triggered when page is opended from VWTS task
    ''' </summary>
    ''' <remarks></remarks>
    Private Sub ProcViewPgOpenAction()
        Try
            ' Forces view mode "V" before the toolbar is rebuilt, so the history prefix added
            ' below starts with "V".
            ToolTxt.Value = "V"
            FnChangeToPreTBAction()
            FnRetriveFromDs()
            ProcShowRecGrid()
            HdnDynTlBrChange.Value = ToolTxt.Value & "#" & HdnDynTlBrChange.Value
            ViewState("ClrKeyFlds") = False
            ViewState("ClrNonKeyFlds") = False
            FnShowNonKeyFlds(True, False)
            ' Disables all entry controls while leaving the buttons enabled, giving a read-only
            ' view.
            FnEnableCtls(False)
            FnEnableSubCtls(False)
            FnEnableBtnCtls(True)
            SetFocus("txtGetIt")
        Catch
            Throw
        End Try
    End Sub

#Region "Various Method Calls vbCode"

    ''' <summary>
    ''' Set the screen Tool bar buttons and call the method to change them
    ''' </summary>
    ''' <remarks></remarks>
    Private Sub FnChangeToPreTBAction()
        Try
            Dim StrScrType As String
            Dim StrScript As String
            ' The screen type comes from ViewState when it is set. Otherwise it is "Y" if the page
            ' has a child page and "N" if not. The script then builds the toolbar and switches its
            ' buttons for that type.
            If ViewState("ScrType") <> Nothing Then
                StrScrType = ViewState("ScrType")
            Else
                If blnHasChildPage = True Then
                    StrScrType = "Y"
                Else
                    StrScrType = "N"
                End If
            End If
            HdnScrType.Value = Trim(StrScrType)
            StrScript = "<SCRIPT language='javascript'>objTB.Build('" & Trim(StrScrType) _
            & "');objTB.fnChangeTBBtn('" & Trim(StrScrType) & "');</" & "SCRIPT>"
            RegisterStartupScript("ChangeToPreTBAction", StrScript)
        Catch
            Throw
        End Try
    End Sub
    ''' <summary>
    ''' Set the given control as focus
    ''' </summary>
    ''' <param name="ctrl"></param>
    ''' <remarks></remarks>
    Private Sub SetFocus(ByVal ctrl As String)
        Try
            Dim StrScript As String
            ' The client script focuses the element only when it is not disabled. Registering
            ' under the "focus" key means a later registration with the same key in the same
            ' request is ignored.
            StrScript = "<SCRIPT language='javascript'>if (document.getElementById('" & ctrl & "').disabled == false){document.getElementById('" & ctrl & "').focus()};</" & "SCRIPT>"
            RegisterStartupScript("focus", StrScript)
        Catch
            Throw
        End Try
    End Sub

    ''' <summary>
    ''' Register the OM task script on the page
    ''' </summary>
    ''' <remarks></remarks>
    Private Sub ProcRegStartOMTask(ByVal strTaskGroup As String, Optional ByVal IsFromPB As Boolean = False)
        Try
            Dim StrScript As String
            ' strTaskGroup is raw script text wrapped in a script block. The key depends on
            ' IsFromPB, so a default and an ordinary task script can both be registered in one
            ' request.
            StrScript = "<SCRIPT language='javascript'>" & strTaskGroup & "</" & "SCRIPT>"
            If IsFromPB = False Then
                RegisterStartupScript("OMTask", StrScript)
            Else
                RegisterStartupScript("DefaultOMTask", StrScript)
            End If
        Catch
            Throw
        End Try
    End Sub
    ''' <summary>
    ''' Clear OMTask dataset
    ''' </summary>
    ''' <param name="dsFlds"></param>
    ''' <remarks></remarks>
    Private Sub ProcClearOMTaskDS(ByRef dsFlds As DataSet)
        Try
            Dim i As Integer
            ' Blanks every control attribute column in every TBLOMTASK row. The rows themselves
            ' stay, and the caller's dataset is changed in place.
            For i = 0 To dsFlds.Tables("TBLOMTASK").Rows.Count - 1
                Dim drCtlClear As DataRow
                drCtlClear = dsFlds.Tables("TBLOMTASK").Rows(i)
                drCtlClear.Item("CTLID") = ""
                drCtlClear.Item("ENABLE") = ""
                drCtlClear.Item("VISIBLE") = ""
                drCtlClear.Item("READONLY") = ""
                drCtlClear.Item("ROWHIDE") = ""
                drCtlClear.Item("CLEARCTL") = ""
                drCtlClear.Item("FOCUSTOCTRL") = ""
                drCtlClear = Nothing
            Next
        Catch
            Throw
        End Try
    End Sub
    ''' <summary>
    ''' Assign the passed array values as captions for the passed control
    ''' </summary>
    ''' <param name="xmlDoc"></param>
    ''' <remarks></remarks>
    Private Sub ProcAsgnCaptn(ByRef xmlDoc As System.Xml.XmlDocument, ByVal DView As DataView)
        ' The first query-string segment is the prefix. A control name is the prefix plus one
        ' separator character plus the page control name, so Mid starts at Len(prefix)+2. For
        ' example, prefix "M1" and name "M1_txtAmt" give "txtAmt".
        Dim strPrefix As String = FnRetPageHdnVal(HdnPageQryStrVal.Value, 1)
        Try
            Dim i As Integer
            Dim nodeList As XmlNodeList
            Dim PNode As XmlNode
            Dim StrXPath As String

            For i = 0 To DView.Count - 1
                ' Finds the DETAIL/Table node whose PageCtlName matches. Its first PageCtlCaption
                ' gets the view row's Value, and names with no match are skipped.
                StrXPath = "DETAIL/Table[PageCtlName='" & Mid(DView(i)("Name"), Len(strPrefix) + 2) & "']/PageCtlName"
                PNode = xmlDoc.SelectSingleNode(StrXPath)
                If IsNothing(PNode) = False Then
                    nodeList = PNode.ParentNode().SelectNodes("PageCtlCaption")
                    If nodeList.Count > 0 Then
                        nodeList.Item(0).InnerText = DView(i)("Value")
                    End If
                End If
            Next

        Catch
            Throw
        End Try
    End Sub

    ''' <summary>
    ''' Generate report
    ''' </summary>
    ''' <param name="StrReportPath"></param>
    ''' <remarks></remarks>
    Private Sub ProcGenerateRpt(ByVal StrReportPath As String)
        Try
            Dim StrScript As String
            ' Doubles backslashes so the path survives inside the JavaScript string literal, for
            ' example "a\b" becomes "a\\b".
            StrReportPath = StrReportPath.Replace("\", "\\")
            StrScript = "<script language='javascript'>" & "window.open('" _
            & StrReportPath & "','OpenReport','" _
            & "width=450,height=400,menubar=yes,resizable=yes,status=no,location=no,titlebar=no,scrollbars=yes,modal=yes')" _
            & "</" & "script>"
            RegisterStartupScript("OpenReport", StrScript)
        Catch
            Throw
        End Try
    End Sub
    ''' <summary>
    ''' Reads the menu id of the page for the captions of the entry fields
    ''' </summary>
    ''' <param name="xmlDoc"></param>
    ''' <remarks></remarks>
    Private Sub ProcAsgnValToCaptn(ByRef xmlDoc As System.Xml.XmlDocument)
        Try
            Dim MId As String
            MId = FnRetPageHdnVal(HdnPageQryStrVal.Value, 1)
        Catch
            Throw
        End Try
    End Sub
#End Region

End Class
