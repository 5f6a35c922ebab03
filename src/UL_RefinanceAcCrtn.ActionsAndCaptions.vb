' Handles the page's toolbar actions, client-side script registration and caption assignment. Each
' data action calls its Fn* worker and treats a return of "-1" as success. Any other return shows
' the message page with the current toolbar code in ToolTxt and False. On success the action
' reloads the controls from the dataset and prepends the toolbar code to HdnDynTlBrChange. It then
' sets the ViewState flags ClrKeyFlds and ClrNonKeyFlds, which ProcClearAction later reads to
' decide which controls to empty. The script helpers register blocks under fixed keys such as
' "focus", and ProcClearAction checks that key, so the order of calls within a request matters.
#Region "Imports.."
Imports System.Web
Imports System.Web.UI
Imports System.Web.UI.HtmlControls
Imports System.Web.UI.WebControls
Imports System.Xml
Imports Microsoft.VisualBasic
Imports System.Data
Imports System.Web.Services
Imports System.Web.Script.Services
Imports System.Web.Script.Serialization
Imports System.Web.Services.Protocols
Imports OM_CustInfo
Imports DAL_CustInfo

#End Region

Partial Public Class UL_RefinanceAcCrtn
    Inherits System.Web.UI.Page

#Region "PB Methods"

#Region "ProcDraftAction"
    ''' <summary>
    ''' Saves the record through FnSaveValues. On success it reloads the screen from the dataset,
    ''' flags both key and non-key fields for clearing, and shows the "F" message with True. Any
    ''' other return shows the message for the current toolbar code instead.
    ''' </summary>
    Private Sub ProcDraftAction()
        Try

            Dim StrRetVal
            StrRetVal = FnSaveValues()
            If StrRetVal <> "-1" Then
                FnShowMsgPage(ToolTxt.Value.Trim, False)
            Else
                FnRetriveFromDs()
                ' Prepends the current toolbar code and a "#" separator to the existing value. For
                ' example, ToolTxt "A" and a previous value "B" give "A#B".
                HdnDynTlBrChange.Value = ToolTxt.Value & "#" & HdnDynTlBrChange.Value

                ' These flags are read by ProcClearAction. Setting both to True means the next
                ' clear empties both the key and the non-key controls.
                ViewState("ClrKeyFlds") = True
                ViewState("ClrNonKeyFlds") = True
                ' Marks the message state as successful before the success message page is shown.
                HdnErrMsgTxt.Value = "-1"
                FnShowMsgPage("F", True)
            End If
        Catch
            Throw
        End Try
    End Sub
#End Region

#Region "ProcGetHistoryAction"
    ''' <summary>
    ''' Loads history values and keeps every field on screen, so both clear flags are False. The
    ''' non-key fields are shown with (False, True), buttons are enabled, and focus moves to
    ''' txtGetIt.
    ''' </summary>
    Private Sub ProcGetHistoryAction()
        Try
            Dim StrRetVal
            StrRetVal = FnGetHistoryValues()
            If StrRetVal <> "-1" Then
                FnShowMsgPage(ToolTxt.Value.Trim, False)
                Exit Sub
            Else
                FnRetriveFromDs()
                HdnDynTlBrChange.Value = ToolTxt.Value & "#" & HdnDynTlBrChange.Value
                ViewState("ClrKeyFlds") = False
                ViewState("ClrNonKeyFlds") = False
                FnShowNonKeyFlds(False, True)
                FnEnableBtnCtls(True)
                SetFocus("txtGetIt")
                Exit Sub
            End If
        Catch
            Throw
        End Try
    End Sub
#End Region

#Region "ProcGetDraftAction"
    ''' <summary>
    ''' Same flow as ProcGetHistoryAction, with two differences: the non-key fields are shown with
    ''' True as the first argument, and no focus script is registered.
    ''' </summary>
    Private Sub ProcGetDraftAction()
        Try
            Dim StrRetVal
            StrRetVal = FnGetDraftValues()
            If StrRetVal <> "-1" Then
                FnShowMsgPage(ToolTxt.Value.Trim, False)
                Exit Sub
            Else

                FnRetriveFromDs()
                HdnDynTlBrChange.Value = ToolTxt.Value & "#" & HdnDynTlBrChange.Value

                ViewState("ClrKeyFlds") = False
                ViewState("ClrNonKeyFlds") = False
                FnShowNonKeyFlds(True, True)
                FnEnableBtnCtls(True)
                Exit Sub
            End If
        Catch
            Throw
        End Try
    End Sub
#End Region

#Region "ProcGetUnauthorised"
    ''' <summary>
    ''' Loads unauthorised values and then disables both the key and sub-key controls. Only the
    ''' buttons stay enabled, so the record can be acted on but not re-keyed.
    ''' </summary>
    Private Sub ProcGetUnauthorised()
        Try
            Dim StrRetVal
            StrRetVal = FnGetUnauthorised()
            If StrRetVal <> "-1" Then
                FnShowMsgPage(ToolTxt.Value.Trim, False)
                Exit Sub
            Else
                FnRetriveFromDs()
                HdnDynTlBrChange.Value = ToolTxt.Value & "#" & HdnDynTlBrChange.Value
                ViewState("ClrKeyFlds") = False
                ViewState("ClrNonKeyFlds") = False
                FnShowNonKeyFlds(False, False)
                FnEnableKeyCtls(False)
                FnEnableSubKeyCtls(False)
                FnEnableBtnCtls(True)
                SetFocus("txtGetIt")
            End If
            ' Reached on both branches, so the method returns here whether or not the fetch
            ' succeeded.
            Exit Sub
        Catch
            Throw
        End Try
    End Sub
#End Region

#Region "ProcApprovalAction"
    ''' <summary>
    ''' Identical to ProcDraftAction except for the success message code "AP". The save goes through
    ''' FnSaveValues, and on success both field groups are flagged for clearing.
    ''' </summary>
    Private Sub ProcApprovalAction()
        Try
            Dim StrRetVal
            StrRetVal = FnSaveValues()
            If StrRetVal <> "-1" Then
                FnShowMsgPage(ToolTxt.Value.Trim, False)
            Else
                FnRetriveFromDs()
                HdnDynTlBrChange.Value = ToolTxt.Value & "#" & HdnDynTlBrChange.Value

                ViewState("ClrKeyFlds") = True
                ViewState("ClrNonKeyFlds") = True
                HdnErrMsgTxt.Value = "-1"
                FnShowMsgPage("AP", True)
            End If
        Catch
            Throw
        End Try
    End Sub
#End Region

#Region "ProcRejectAction"
    ''' <summary>
    ''' Same save-then-clear flow as ProcApprovalAction, ending with message code "R".
    ''' </summary>
    Private Sub ProcRejectAction()
        Try
            Dim StrRetVal
            StrRetVal = FnSaveValues()
            If StrRetVal <> "-1" Then
                FnShowMsgPage(ToolTxt.Value.Trim, False)
            Else
                FnRetriveFromDs()
                HdnDynTlBrChange.Value = ToolTxt.Value & "#" & HdnDynTlBrChange.Value
                ViewState("ClrKeyFlds") = True
                ViewState("ClrNonKeyFlds") = True
                HdnErrMsgTxt.Value = "-1"
                FnShowMsgPage("R", True)
            End If
        Catch
            Throw
        End Try
    End Sub
#End Region

#Region "ProcConfirmAction"
    ''' <summary>
    ''' Same save-then-clear flow as ProcApprovalAction, ending with message code "CN".
    ''' </summary>
    Private Sub ProcConfirmAction()
        Try
            Dim StrRetVal
            StrRetVal = FnSaveValues()
            If StrRetVal <> "-1" Then
                FnShowMsgPage(ToolTxt.Value.Trim, False)
            Else
                FnRetriveFromDs()
                HdnDynTlBrChange.Value = ToolTxt.Value & "#" & HdnDynTlBrChange.Value
                ViewState("ClrKeyFlds") = True
                ViewState("ClrNonKeyFlds") = True
                HdnErrMsgTxt.Value = "-1"
                FnShowMsgPage("CN", True)
            End If
        Catch
            Throw
        End Try
    End Sub
#End Region

#Region "ProcExecuteAction"
    ''' <summary>
    ''' Runs FnExecuteValues. Unlike the save actions, it does not reload from the dataset, change
    ''' the toolbar value or touch the clear flags on success. It only sets the message state and
    ''' shows "E".
    ''' </summary>
    Private Sub ProcExecuteAction()
        Try
            Dim StrRetVal
            StrRetVal = FnExecuteValues()
            If StrRetVal <> "-1" Then
                FnShowMsgPage(ToolTxt.Value.Trim, False)
            Else
                HdnErrMsgTxt.Value = "-1"
                FnShowMsgPage("E", True)
            End If
        Catch
            Throw
        End Try
    End Sub
#End Region

#Region "ProcPrintAction"
    ''' <summary>
    ''' Prepares the print through FnPrintValues, then opens the report URL held in the first row of
    ''' TBLCONTROLDEF. Rows(0) throws if that table has no rows.
    ''' </summary>
    Private Sub ProcPrintAction()
        Try
            Dim StrRetVal
            StrRetVal = FnPrintValues()
            If StrRetVal <> "-1" Then
                FnShowMsgPage(ToolTxt.Value.Trim, False)
            Else
                Dim StrReportPath As String
                With dsFlds.Tables("TBLCONTROLDEF").Rows(0)
                    StrReportPath = .Item("URL")
                End With

                ' Only registers a startup script that opens the report window. The report itself
                ' is opened by the browser after this response is rendered.
                ProcGenerateRpt(StrReportPath)

                'REM TO SET FOCUS TO THE FIRST CONTROL 
                FnFocusToFirstCtl()
            End If
        Catch
            Throw
        End Try
    End Sub
#End Region

#Region "ProcDeleteAction"
    ''' <summary>
    ''' Deletes through FnDeleteValues and reloads from the dataset. The clear flags are left as an
    ''' earlier action set them, so a later ProcClearAction follows those earlier values.
    ''' </summary>
    Private Sub ProcDeleteAction()
        Try
            Dim StrRetVal
            StrRetVal = FnDeleteValues()
            If StrRetVal <> "-1" Then
                FnShowMsgPage(ToolTxt.Value.Trim, False)
            Else
                FnRetriveFromDs()
                HdnDynTlBrChange.Value = ToolTxt.Value & "#" & HdnDynTlBrChange.Value
                HdnErrMsgTxt.Value = "-1"
                FnShowMsgPage("D", True)
            End If
        Catch
            Throw
        End Try
    End Sub
#End Region

#Region "ProcCancelAction"
    ''' <summary>
    ''' Resets the page to an empty state. It clears the parent form's controls only when this is
    ''' not a child page, blanks the status bar and its hidden columns, and hides Xml2. It flags
    ''' both field groups for clearing, drops the stored focus target and removes this screen's
    ''' toolbar session entry. It then restores and re-registers the default OM task and empties the
    ''' controls, dataset and key controls.
    ''' </summary>
    Private Sub ProcCancelAction()
        Try
            'REM Clearing Parent form Ctls and Key Ctls while Cancel Action
            'REM Clearing Parent form Ctls and Key Ctls should not clear while child page cancel action
            If IsChildPage = False Then
                'REM Clearing Parent form Ctls
                FnClearParentFrmCtls()
                'REM Clearing Parent form Key Ctls
                FnClearParentFrmKeyCtls()
            End If
            'REM To clear status information area while cancel
            sbRecStatus.InnerText = ""
            ' The status bar labels are cleared here, and the matching hidden columns are blanked
            ' below so the two stay in step.
            sbRecModifiedStatus.InnerText = ""
            sbModifiedBy.InnerText = ""
            sbModifiedDate.InnerText = ""

            'REM to the work mode in page binder which in hidden state
            FnChangeColValues("evRecStatus", "", False)
            FnChangeColValues("evRecModifiedStatus", "", False)
            FnChangeColValues("evModifiedBy", "", False)
            FnChangeColValues("evModifiedDate", "", False)

            'REM to be added to clear xml control
            Xml2.Visible = False

            ' Both flags are set so that a following ProcClearAction also empties every field
            ' group.
            ViewState("ClrKeyFlds") = True
            ViewState("ClrNonKeyFlds") = True

            'REM To clear focus information area while cancel
            ViewState("FocusToCtrl") = Nothing

            'REM free the page session while click "Cancel"
            Session(FnRetPageHdnVal(HdnPageQryStrVal.Value, 2) & "PrntTlBarAXN") = Nothing
            ' Replaces any task group chosen during the session with the default one stored in
            ' ViewState.
            ViewState("OMTaskGroup") = ViewState("DefaultOMTask")
            If (ViewState("OMTaskGroup") <> Nothing) Then
                ' Passing True registers the script under the "DefaultOMTask" key rather than
                ' "OMTask", so it can coexist with a task script registered in the same request.
                ProcRegStartOMTask(ViewState("OMTaskGroup"), True)
            End If

            'REM To clear Action Info while cancel
            FnChangeColValues("evTaskName", "", False)

            ' Non-key controls are cleared before the dataset and then the key controls, so
            ' nothing is left to be reloaded from stale data.
            FnClearCtls()
            FnClearDataset()
            FnClearKeyCtls()

            ' The non-key fields are shown with (False, True) after the clear, matching the state
            ' used by ProcGetHistoryAction.
            FnShowNonKeyFlds(False, True)

        Catch
            Throw
        End Try
    End Sub
#End Region

#Region "ProcClearAction"
    ''' <summary>
    ''' Clears only what the last action flagged. Key controls, and the parent form's key controls
    ''' when this is not a child page, are cleared when ClrKeyFlds is True. Non-key controls and the
    ''' parent's are cleared when ClrNonKeyFlds is True. The dataset is cleared in every case.
    ''' </summary>
    Private Sub ProcClearAction()
        Try
            If ViewState("ClrKeyFlds") = True Then
                FnClearKeyCtls()

                'REM Clearing parent form Key Ctls
                If IsChildPage = False Then
                    FnClearParentFrmKeyCtls()
                End If

                ' SetFocus registers its script under "focus". A focus target already set earlier
                ' in the request is therefore kept, and the first-key-control default is skipped.
                If Not IsStartupScriptRegistered("focus") Then
                    FnFocusToFirstKCtl()
                End If
            End If

            If ViewState("ClrNonKeyFlds") = True Then
                FnClearCtls()

                'REM Clearing Parent form Ctls
                If IsChildPage = False Then
                    FnClearParentFrmCtls()
                End If

                ' The same "focus" check applies here. When both flags are set, the key-field
                ' branch runs first and its focus script, if registered under that key, wins.
                If Not IsStartupScriptRegistered("focus") Then
                    FnFocusToFirstCtl()
                End If
            End If

            FnClearDataset()
        Catch
            Throw
        End Try
    End Sub
#End Region

#Region "ProcEditAction"
    ''' <summary>
    ''' Loads the record for editing through FnRetValues, keeps every field and enables editing of
    ''' the non-key fields and the buttons.
    ''' </summary>
    Private Sub ProcEditAction()
        Try
            Dim StrRetVal
            StrRetVal = FnRetValues()
            If StrRetVal <> "-1" Then
                FnShowMsgPage(ToolTxt.Value.Trim, False)
                Exit Sub
            Else
                FnRetriveFromDs()
                ' When the record's modified-status column is "Y", "D|Y:" is inserted after the
                ' separator. For example, ToolTxt "A" and a previous value "B" give "A#D|Y:B".
                If FnRtnColValue("evRecModifiedStatus") = "Y" Then
                    HdnDynTlBrChange.Value = ToolTxt.Value & "#" & "D|Y:" & HdnDynTlBrChange.Value
                Else
                    HdnDynTlBrChange.Value = ToolTxt.Value & "#" & HdnDynTlBrChange.Value
                End If

                ViewState("ClrKeyFlds") = False
                ViewState("ClrNonKeyFlds") = False
                FnShowNonKeyFlds(True, True)
                FnEnableBtnCtls(True)
                Exit Sub
            End If
        Catch
            Throw
        End Try
    End Sub
#End Region

#Region "ProcAddAction"
    ''' <summary>
    ''' Prepares a new entry. Existing values, including the parent form's when this is not a child
    ''' page, are cleared before FnRetriveFromDs, so the reload starts from blank controls.
    ''' </summary>
    Private Sub ProcAddAction()
        Try
            Dim StrRetVal
            StrRetVal = FnRetValues()
            If StrRetVal <> "-1" Then
                FnShowMsgPage(ToolTxt.Value.Trim, False)
                Exit Sub
            Else

                'REM Clearing Parent form Ctls
                If IsChildPage = False Then
                    FnClearParentFrmCtls()
                End If

                'REM To clear the controls while add
                FnClearCtls()

                FnRetriveFromDs()

                HdnDynTlBrChange.Value = ToolTxt.Value & "#" & HdnDynTlBrChange.Value

                ' Key fields are kept for the next clear and only non-key fields are flagged, so
                ' the entered key survives a clear during add.
                ViewState("ClrKeyFlds") = False
                ViewState("ClrNonKeyFlds") = True
                FnShowNonKeyFlds(True, True)
                FnEnableBtnCtls(True)
                Exit Sub
            End If
        Catch
            Throw
        End Try
    End Sub
#End Region


#End Region

#Region "Private Sub ProcMainPgOpenAction"
    ''' <summary>
    ''' Opens the target page. It reads the module id, screen id, MPT and ACR from segments 1 to 4
    ''' of HdnPageQryStrVal and loads values. On success it stores the entity columns and dsFlds for
    ''' the next page, then redirects with those four values in the query string.
    ''' </summary>
    Private Sub ProcMainPgOpenAction()
        Try
            Dim StrModuleID As String
            Dim StrScrId As String
            Dim StrMPT As String
            Dim StrAcr As String

            StrModuleID = FnRetPageHdnVal(HdnPageQryStrVal.Value, 1)
            StrScrId = FnRetPageHdnVal(HdnPageQryStrVal.Value, 2)
            StrMPT = FnRetPageHdnVal(HdnPageQryStrVal.Value, 3)
            StrAcr = FnRetPageHdnVal(HdnPageQryStrVal.Value, 4)

            Dim StrRetVal
            StrRetVal = FnRetValues()
            If StrRetVal <> "-1" Then
                FnShowMsgPage(ToolTxt.Value.Trim, False)
                ' Stored as "N" on failure and "Y" on success, so later code in the request can
                ' tell whether the menu should load.
                ViewState("DoLdCMenu") = "N"
                Exit Sub
            Else
                ' Storage and session must be filled before the redirect, because the opened page
                ' reads them on its first request.
                AsgnEntColintoStorage()
                AsgnDsfldsintoSession()
                ViewState("DoLdCMenu") = "Y"

                ' Child pages add CHILD=YES to the query string. Otherwise both URLs carry the
                ' same ACR, MID, SCR and MPT order.
                If IsChildPage = True Then
                    ' Passing False does not end the response, so the rest of the page lifecycle
                    ' still runs after the redirect is set.
                    Response.Redirect((StrOpenPageName & ("?ACR=" & (StrAcr & ("&MID=" & (StrModuleID & ("&SCR=" & (StrScrId & ("&MPT=" & (StrMPT & "&CHILD=YES"))))))))), False)
                Else
                    Response.Redirect((StrOpenPageName & ("?ACR=" & (StrAcr & ("&MID=" & (StrModuleID & ("&SCR=" & (StrScrId & ("&MPT=" & StrMPT)))))))), False)
                End If
            End If
        Catch
            Throw
        End Try
    End Sub
#End Region

#Region "Private Sub ProcViewPgOpenAction"
    ''' <summary>
    ''' Switches to view mode. It forces ToolTxt to "V", rebuilds the client toolbar, reloads from
    ''' the dataset, disables the controls and sub-controls, leaves the buttons enabled and moves
    ''' focus to txtGetIt.
    ''' </summary>
    Private Sub ProcViewPgOpenAction()
        Try
            ToolTxt.Value = "V"
            FnChangeToPreTBAction()
            FnRetriveFromDs()
            HdnDynTlBrChange.Value = ToolTxt.Value & "#" & HdnDynTlBrChange.Value
            ViewState("ClrKeyFlds") = False
            ViewState("ClrNonKeyFlds") = False
            FnShowNonKeyFlds(True, False)
            FnEnableCtls(False)
            FnEnableSubCtls(False)
            FnEnableBtnCtls(True)
            SetFocus("txtGetIt")
        Catch
            Throw
        End Try
    End Sub
#End Region

#Region "Private Sub FnChangeToPreTBAction"
    ''' <summary>
    ''' Chooses the screen type in this order: ViewState("ScrType") if present, otherwise "Y" when
    ''' blnHasChildPage is True, otherwise "N". The type is stored in HdnScrType and passed to the
    ''' client toolbar's Build and fnChangeTBBtn calls.
    ''' </summary>
    Private Sub FnChangeToPreTBAction()
        Try
            Dim strChangeToPreTBAction As String
            Dim strScrType As String
            If ViewState("ScrType") <> Nothing Then
                strScrType = ViewState("ScrType")
            ElseIf blnHasChildPage = True Then
                strScrType = "Y"
            Else
                strScrType = "N"
            End If
            HdnScrType.Value = Trim(strScrType)
            ' The same trimmed value goes into both client calls and HdnScrType, so the server and
            ' browser agree on the toolbar type.
            strChangeToPreTBAction = "<SCRIPT language='javascript'>objTB.Build('" & Trim(strScrType) & "');objTB.fnChangeTBBtn('" & Trim(strScrType) & "');</SCRIPT>"
            RegisterStartupScript("ChangeToPreTBAction", strChangeToPreTBAction)
        Catch
            Throw
        End Try
    End Sub
#End Region

#Region "Private Sub SetFocus"
    ''' <summary>
    ''' Registers a browser script that focuses the element with the given id only when it is not
    ''' disabled. The element must exist on the page. Because the key "focus" is fixed, a second
    ''' call in the same request is ignored.
    ''' </summary>
    Private Sub SetFocus(ByVal ctrl As String)
        Try
            Dim sScript As String
            sScript = "<SCRIPT language='javascript'>if (document.getElementById('" & ctrl & "').disabled == false){document.getElementById('" & ctrl & "').focus()};</SCRIPT>"
            RegisterStartupScript("focus", sScript)
        Catch
            Throw
        End Try
    End Sub
#End Region

#Region "Private Sub ProcRegStartOMTask"
    ''' <summary>
    ''' Wraps the given text as the body of a script block. It is registered under "OMTask", or
    ''' under "DefaultOMTask" when IsFromPB is True, so a page-issued default does not displace a
    ''' task script.
    ''' </summary>
    Private Sub ProcRegStartOMTask(ByVal strTaskGroup As String, Optional ByVal IsFromPB As Boolean = False)
        Try
            Dim sScript As String
            sScript = "<SCRIPT language='javascript'>" & strTaskGroup & "</SCRIPT>"
            If IsFromPB = False Then
                RegisterStartupScript("OMTask", sScript)
            Else
                'REM To register the default om task issued from page class
                RegisterStartupScript("DefaultOMTask", sScript)
            End If
        Catch
            Throw
        End Try
    End Sub
#End Region

#Region "Private Sub ProcClearOMTaskDS"
    ''' <summary>
    ''' Blanks seven columns of every TBLOMTASK row in the dataset passed in, which is not
    ''' necessarily the page field of the same name. The rows themselves are kept. A missing table
    ''' causes an exception, which is rethrown.
    ''' </summary>
    Private Sub ProcClearOMTaskDS(ByRef dsFlds As DataSet)
        Try
            Dim i As Integer
            For i = 0 To dsFlds.Tables("TBLOMTASK").Rows.Count - 1
                With dsFlds.Tables("TBLOMTASK").Rows(i)
                    .Item("CTLID") = ""
                    .Item("ENABLE") = ""
                    .Item("VISIBLE") = ""
                    .Item("READONLY") = ""
                    .Item("ROWHIDE") = ""
                    .Item("CLEARCTL") = ""
                    .Item("FOCUSTOCTRL") = ""
                End With
            Next
        Catch
            Throw
        End Try
    End Sub
#End Region

#Region "Private Sub ProcAsgnCaptn"
    ''' <summary>
    ''' Copies caption values from the view into the XML caption document. Each row's Name has the
    ''' module prefix and one separator character stripped. For example, prefix "M01" (length 3) and
    ''' Name "M01_RefiID" give Mid from position 5, which is "RefiID". If a Table node with that
    ''' PageCtlName exists, the Value goes into its first PageCtlCaption.
    ''' </summary>
    Private Sub ProcAsgnCaptn(ByRef xmlDoc As XmlDocument, ByVal DView As DataView)
        Dim StrPgCtlIdPrefix As String = FnRetPageHdnVal(HdnPageQryStrVal.Value, 1)
        Try
            Dim j As Integer
            For j = 0 To DView.Count - 1
                Dim StrCtrlNodeVal As String
                StrCtrlNodeVal = "DETAIL/Table[PageCtlName='" & (Mid(CType(DView(j).Item("Name"), String), (StrPgCtlIdPrefix.Length + 2))) & "']/PageCtlName"
                Dim CtlNode As XmlNode
                CtlNode = xmlDoc.SelectSingleNode(StrCtrlNodeVal)
                If IsNothing(CtlNode) = False Then
                    Dim oXlst As XmlNodeList
                    oXlst = CtlNode.ParentNode.SelectNodes("PageCtlCaption")
                    ' A matched control with no PageCtlCaption child is left unchanged instead of
                    ' raising an error.
                    If oXlst.Count > 0 Then
                        oXlst.Item(0).InnerText = CType(DView(j).Item("Value"), String)
                    End If
                End If
            Next
        Catch
            Throw
        End Try
    End Sub

#End Region

#Region "Private Sub ProcGenerateRpt"
    ''' <summary>
    ''' Opens the report in a new browser window through a startup script registered under
    ''' "OpenReport".
    ''' </summary>
    Private Sub ProcGenerateRpt(ByVal StrReportPath As String)
        Try
            ' Each backslash is doubled so the path survives inside a JavaScript string literal.
            ' For example, a\b is written as a\\b.
            StrReportPath = StrReportPath.Replace("\", "\\")
            Dim sScript As String
            sScript = "<script language='javascript'>window.open('" & StrReportPath & "','OpenReport','width=450,height=400,menubar=yes,resizable=yes,status=no,location=no,titlebar=no,scrollbars=yes,modal=yes')</script>"
            RegisterStartupScript("OpenReport", sScript)
        Catch
            Throw
        End Try
    End Sub
#End Region

#Region "Private Sub ProcAsgnValToCaptn"
    ''' <summary>
    ''' Sets each label's text through FnAsgnCaptn. Each call passes the XML document, a default
    ''' English caption, the caption key, and the resource text read under the module id, an
    ''' underscore and the key in the current language. Keys are passed exactly as written on each
    ''' line.
    ''' </summary>
    Private Sub ProcAsgnValToCaptn(ByRef xmlDoc As XmlDocument)
        Try

            Dim ModuleID As String
            ModuleID = FnRetPageHdnVal(HdnPageQryStrVal.Value, 1)
            LTXTPGCaption.Text = FnAsgnCaptn(xmlDoc, "Refinancement Account Creation for Claim", "PGCaption", objTdll.FNReadResource(ModuleID & "_PGCaption", strlang, "CAPTION"))
            LTXTRefiID.Text = FnAsgnCaptn(xmlDoc, "Refinance ID", "RefiID", objTdll.FNReadResource(ModuleID & "_RefiID", strlang, "CAPTION"))
            LTXTRefiAcNum.Text = FnAsgnCaptn(xmlDoc, "Refinance Account Number", "RefiAcNum", objTdll.FNReadResource(ModuleID & "_RefiAcNum", strlang, "CAPTION"))
            LTXTBorrw.Text = FnAsgnCaptn(xmlDoc, "Borrower Number", "Borrw", objTdll.FNReadResource(ModuleID & "_Borrw", strlang, "CAPTION"))
            LTXTClaimAmt.Text = FnAsgnCaptn(xmlDoc, "Claim Amount", "ClaimAmt", objTdll.FNReadResource(ModuleID & "_ClaimAmt", strlang, "CAPTION"))
            LTXTDisbAmt.Text = FnAsgnCaptn(xmlDoc, "Availed Amount", "DisbAmt", objTdll.FNReadResource(ModuleID & "_DisbAmt", strlang, "CAPTION"))
            LTXTCatg.Text = FnAsgnCaptn(xmlDoc, "Category", "Catg", objTdll.FNReadResource(ModuleID & "_Catg", strlang, "CAPTION"))
            LTXTTenr.Text = FnAsgnCaptn(xmlDoc, "Tenure in Months", "Tenr ", objTdll.FNReadResource(ModuleID & "_Tenr", strlang, "CAPTION"))
            LTXTIntrRt.Text = FnAsgnCaptn(xmlDoc, "Interest Rate", "IntrRt", objTdll.FNReadResource(ModuleID & "_IntrRt", strlang, "CAPTION"))
            LCBOIntmode.Text = FnAsgnCaptn(xmlDoc, "Interest Mode", "IntMode", objTdll.FNReadResource(ModuleID & "_IntMode", strlang, "CAPTION"))
            LCBOPrinrepay.Text = FnAsgnCaptn(xmlDoc, "Principal Repay Frequency", "PrincRF", objTdll.FNReadResource(ModuleID & "_PrincRF", strlang, "CAPTION"))
            LTXTIntrCalc.Text = FnAsgnCaptn(xmlDoc, "Total Outstanding", "IntrCalc", objTdll.FNReadResource(ModuleID & "_IntrCalc", strlang, "CAPTION"))
            LCBOIntFreq.Text = FnAsgnCaptn(xmlDoc, "Interest Frequency", "IntrFreq", objTdll.FNReadResource(ModuleID & "_IntrFreq", strlang, "CAPTION"))
            LTXTIntPay.Text = FnAsgnCaptn(xmlDoc, "Interest Pay Mode", "IntPay", objTdll.FNReadResource(ModuleID & "_IntPay", strlang, "CAPTION"))
            LCBOIntCalc.Text = FnAsgnCaptn(xmlDoc, "Interest Calculation", "IntCalc", objTdll.FNReadResource(ModuleID & "_IntCalc", strlang, "CAPTION"))


        Catch
            Throw
        End Try
    End Sub
#End Region

End Class
