' Runs the toolbar actions of a multi-instrument issuance page and sets the captions of its
' labels. Almost every Proc…Action method calls a Fn… worker and treats the return value "-1" as
' success. On success it reloads the controls from the page dataset and prefixes HdnDynTlBrChange
' with the current ToolTxt code. It also sets the ViewState flags ClrKeyFlds and ClrNonKeyFlds,
' which ProcClearAction reads later to decide which fields to wipe. Any other result shows a
' message page for the ToolTxt code instead. Browser-side work (toolbar rebuild, focus, report
' window, task scripts) is queued through RegisterStartupScript keys, so only the first script
' under a key in a request reaches the page.
Imports System.Web
Imports System.Web.UI
Imports System.Web.UI.WebControls
Imports System.Web.UI.HtmlControls
Imports System.Xml
Partial Class UL_MultiInstrumentIssuance_Add
    Inherits System.Web.UI.Page

    ''' <summary>
    ''' Saves a draft through FnSaveValues. On success it reloads controls and asks that both key
    ''' and non-key fields be cleared on the next clear. It then shows the message page with code
    ''' "F" and success True.
    ''' </summary>
    Private Sub ProcDraftAction()
        Try
            Dim strRetVal As Object
            strRetVal = FnSaveValues()
            ' Any return other than "-1" is treated as failure, and ToolTxt is reused as the
            ' message code, so the user stays on the unchanged form.
            If strRetVal <> "-1" Then
                FnShowMsgPage(ToolTxt.Value.Trim, False)
            Else
                FnRetriveFromDs()
                ' The current action code is prepended with a "#" separator, e.g. ToolTxt "S" and
                ' an existing value "V#X" give "S#V#X".
                HdnDynTlBrChange.Value = (ToolTxt.Value & "#" & HdnDynTlBrChange.Value)
                ' Both clear flags become True because after a completed save the form is expected
                ' to start fresh; ProcClearAction reads these flags.
                Me.ViewState.Item("ClrKeyFlds") = True
                Me.ViewState.Item("ClrNonKeyFlds") = True
                ' "-1" is also written into HdnErrMsgTxt on every successful save-type action in
                ' this file.
                HdnErrMsgTxt.Value = "-1"
                FnShowMsgPage("F", True)
            End If
        Catch
            ' Each Catch here only rethrows the same exception unchanged, so errors reach whatever
            ' handles them at page level.
            Throw
        End Try
    End Sub

    ''' <summary>
    ''' Loads history values and keeps the form filled. Both clear flags are False so a later clear
    ''' leaves the loaded record alone, and focus moves to txtGetIt.
    ''' </summary>
    Private Sub ProcGetHistoryAction()
        Try
            Dim strRetVal As Object
            strRetVal = FnGetHistoryValues()
            If strRetVal <> "-1" Then
                FnShowMsgPage(ToolTxt.Value.Trim, False)
            Else
                FnRetriveFromDs()
                HdnDynTlBrChange.Value = (ToolTxt.Value & "#" & HdnDynTlBrChange.Value)
                Me.ViewState.Item("ClrKeyFlds") = False
                Me.ViewState.Item("ClrNonKeyFlds") = False
                ' The arguments differ from the draft and edit paths (False, True here against
                ' True, True there); the meaning of each flag lies in FnShowNonKeyFlds.
                FnShowNonKeyFlds(False, True)
                FnEnableBtnCtls(True)
                SetFocus("txtGetIt")
            End If
        Catch
            Throw
        End Try
    End Sub
    ''' <summary>
    ''' Same shape as the history path but without moving focus, and with FnShowNonKeyFlds(True,
    ''' True).
    ''' </summary>
    Private Sub ProcGetDraftAction()
        Try
            Dim strRetVal As Object
            strRetVal = FnGetDraftValues()
            If strRetVal <> "-1" Then
                FnShowMsgPage(ToolTxt.Value.Trim, False)
            Else
                FnRetriveFromDs()
                HdnDynTlBrChange.Value = (ToolTxt.Value & "#" & HdnDynTlBrChange.Value)
                Me.ViewState.Item("ClrKeyFlds") = False
                Me.ViewState.Item("ClrNonKeyFlds") = False
                FnShowNonKeyFlds(True, True)
                FnEnableBtnCtls(True)
            End If
        Catch
            Throw
        End Try
    End Sub

    ''' <summary>
    ''' Loads an unauthorised record in a browse state: key and sub-key controls are disabled, so
    ''' the user cannot change which record is shown, while the buttons stay enabled.
    ''' </summary>
    Private Sub ProcGetUnauthorised()
        Try
            Dim strRetVal As Object
            strRetVal = FnGetUnauthorised()
            If strRetVal <> "-1" Then
                FnShowMsgPage(ToolTxt.Value.Trim, False)
            Else
                FnRetriveFromDs()
                HdnDynTlBrChange.Value = (ToolTxt.Value & "#" & HdnDynTlBrChange.Value)
                Me.ViewState.Item("ClrKeyFlds") = False
                Me.ViewState.Item("ClrNonKeyFlds") = False
                FnShowNonKeyFlds(False, False)
                FnEnableKeyCtls(False)
                FnEnableSubKeyCtls(False)
                FnEnableBtnCtls(True)
                SetFocus("txtGetIt")
            End If
        Catch
            Throw
        End Try
    End Sub

    ''' <summary>
    ''' Approval, rejection and confirmation share the FnSaveValues path with draft saving. They
    ''' differ only in the code passed to FnShowMsgPage ("AP", "R", "CN").
    ''' </summary>
    Private Sub ProcApprovalAction()
        Try
            Dim strRetVal As Object
            strRetVal = FnSaveValues()
            If strRetVal <> "-1" Then
                FnShowMsgPage(ToolTxt.Value.Trim, False)
            Else
                FnRetriveFromDs()
                HdnDynTlBrChange.Value = (ToolTxt.Value & "#" & HdnDynTlBrChange.Value)
                Me.ViewState.Item("ClrKeyFlds") = True
                Me.ViewState.Item("ClrNonKeyFlds") = True
                HdnErrMsgTxt.Value = "-1"
                FnShowMsgPage("AP", True)
            End If
        Catch
            Throw
        End Try
    End Sub
    Private Sub ProcRejectAction()
        Try
            Dim strRetVal As Object
            strRetVal = FnSaveValues()
            If strRetVal <> "-1" Then
                FnShowMsgPage(ToolTxt.Value.Trim, False)
            Else
                FnRetriveFromDs()
                HdnDynTlBrChange.Value = (ToolTxt.Value & "#" & HdnDynTlBrChange.Value)
                Me.ViewState.Item("ClrKeyFlds") = True
                Me.ViewState.Item("ClrNonKeyFlds") = True
                HdnErrMsgTxt.Value = "-1"
                FnShowMsgPage("R", True)
            End If
        Catch
            Throw
        End Try
    End Sub
    Private Sub ProcConfirmAction()
        Try
            Dim strRetVal As Object
            strRetVal = FnSaveValues()
            If strRetVal <> "-1" Then
                FnShowMsgPage(ToolTxt.Value.Trim, False)
            Else
                FnRetriveFromDs()
                HdnDynTlBrChange.Value = (ToolTxt.Value & "#" & HdnDynTlBrChange.Value)
                Me.ViewState.Item("ClrKeyFlds") = True
                Me.ViewState.Item("ClrNonKeyFlds") = True
                HdnErrMsgTxt.Value = "-1"
                FnShowMsgPage("CN", True)
            End If
        Catch
            Throw
        End Try
    End Sub
    ''' <summary>
    ''' Unlike the save paths, a successful execute does not reload controls or touch
    ''' HdnDynTlBrChange or the clear flags; it only records "-1" and shows the "E" message.
    ''' </summary>
    Private Sub ProcExecuteAction()
        Try
            Dim strRetVal As Object
            strRetVal = FnExecuteValues()
            If strRetVal <> "-1" Then
                FnShowMsgPage(ToolTxt.Value.Trim, False)
            Else
                HdnErrMsgTxt.Value = "-1"
                FnShowMsgPage("E", True)
            End If
        Catch
            Throw
        End Try
    End Sub
    Private Sub ProcPrintAction()
        Try
            Dim strRetVal As Object
            strRetVal = FnPrintValues()
            If strRetVal <> "-1" Then
                FnShowMsgPage(ToolTxt.Value.Trim, False)
            Else
                ' The report address is taken from the URL column of the first TBLCONTROLDEF row,
                ' so that table must hold at least one row here or Rows(0) throws.
                Dim datarowInst As DataRow = dsFlds.Tables("TBLCONTROLDEF").Rows(0)
                ProcGenerateRpt(CStr(datarowInst("URL")))
                datarowInst = Nothing
                FnFocusToFirstCtl()
            End If
        Catch
            Throw
        End Try
    End Sub
    ''' <summary>
    ''' Delete reloads and updates the toolbar string but leaves ClrKeyFlds and ClrNonKeyFlds as
    ''' they were set by the previous action.
    ''' </summary>
    Private Sub ProcDeleteAction()
        Try
            Dim strRetVal As Object
            strRetVal = FnDeleteValues()
            If strRetVal <> "-1" Then
                FnShowMsgPage(ToolTxt.Value.Trim, False)
            Else
                FnRetriveFromDs()
                HdnDynTlBrChange.Value = (ToolTxt.Value & "#" & HdnDynTlBrChange.Value)
                HdnErrMsgTxt.Value = "-1"
                FnShowMsgPage("D", True)
            End If
        Catch
            Throw
        End Try
    End Sub

    ''' <summary>
    ''' Resets the page to an empty state: parent-frame controls (only when this is not a child
    ''' page), the four status-bar spans, their matching ev… columns, the child menu, the task group
    ''' and the session toolbar entry.
    ''' </summary>
    Private Sub ProcCancelAction()
        Try
            If Not IsChildPage Then
                FnClearParentFrmCtls()
                FnClearParentFrmKeyCtls()
            End If
            sbRecStatus.InnerText = ""
            sbRecModifiedStatus.InnerText = ""
            sbModifiedBy.InnerText = ""
            sbModifiedDate.InnerText = ""
            ' The status-bar text is cleared both on screen and in the stored column values, so a
            ' later FnRetriveFromDs cannot bring it back.
            FnChangeColValues("evRecStatus", "", False)
            FnChangeColValues("evRecModifiedStatus", "", False)
            FnChangeColValues("evModifiedBy", "", False)
            FnChangeColValues("evModifiedDate", "", False)
            Xml2.Visible = False
            Me.ViewState.Item("ClrKeyFlds") = True
            Me.ViewState.Item("ClrNonKeyFlds") = True
            Me.ViewState.Item("FocusToCtrl") = Nothing
            ' The session key is the screen id (part 2 of HdnPageQryStrVal) followed by
            ' "PrntTlBarAXN", so each screen has its own entry to clear.
            Session(FnRetPageHdnVal(HdnPageQryStrVal.Value, 2) & "PrntTlBarAXN") = Nothing
            Me.ViewState.Item("OMTaskGroup") = Nothing
            FnChangeColValues("evTaskName", "", False)
            FnClearCtls()
            FnClearDataset()
            FnClearKeyCtls()
            ' FnShowNonKeyFlds runs last, after all clears, so the visibility it sets is applied
            ' to the emptied controls.
            FnShowNonKeyFlds(False, True)
        Catch
            Throw
        End Try
    End Sub
    ''' <summary>
    ''' Clears only the groups whose ViewState flag an earlier action set to True. A flag that was
    ''' never set compares as not True, so nothing in that group is cleared. The dataset is always
    ''' cleared at the end.
    ''' </summary>
    Private Sub ProcClearAction()
        Try
            If Me.ViewState.Item("ClrKeyFlds") = True Then
                FnClearKeyCtls()
                If Not IsChildPage Then FnClearParentFrmKeyCtls()
                ' Focus goes to the first key control only if no "focus" script was already
                ' registered in this request, so an earlier SetFocus wins.
                If Not IsStartupScriptRegistered("focus") Then
                    FnFocusToFirstKCtl()
                End If
            End If
            If Me.ViewState.Item("ClrNonKeyFlds") = True Then
                FnClearCtls()
                If Not IsChildPage Then FnClearParentFrmCtls()
                ' The same rule applies to non-key fields. When both flags are True, the key-field
                ' focus script registers first under "focus" and this branch is then skipped.
                If Not IsStartupScriptRegistered("focus") Then
                    FnFocusToFirstCtl()
                End If
            End If
            FnClearDataset()
        Catch
            Throw
        End Try
    End Sub
    ''' <summary>
    ''' Opens the loaded record for editing. When its evRecModifiedStatus is "Y" it inserts "D|Y:"
    ''' into the toolbar string.
    ''' </summary>
    Private Sub ProcEditAction()
        Try
            Dim strRetVal As Object
            strRetVal = FnRetValues()
            If strRetVal <> "-1" Then
                FnShowMsgPage(ToolTxt.Value.Trim, False)
            Else
                FnRetriveFromDs()
                If FnRtnColValue("evRecModifiedStatus") = "Y" Then
                    ' With ToolTxt "E" and an existing "V#" this yields "E#D|Y:V#". The extra
                    ' segment is placed right after the separator so the client toolbar code reads
                    ' it with this action.
                    HdnDynTlBrChange.Value = (ToolTxt.Value & "#" & "D|Y:" & HdnDynTlBrChange.Value)
                Else
                    HdnDynTlBrChange.Value = (ToolTxt.Value & "#" & HdnDynTlBrChange.Value)
                End If
                Me.ViewState.Item("ClrKeyFlds") = False
                Me.ViewState.Item("ClrNonKeyFlds") = False
                FnShowNonKeyFlds(True, True)
                FnEnableBtnCtls(True)
                ' HDNDisableAll set to "Y" overrides the editable state set just above, locking
                ' main and sub controls while the buttons stay enabled.
                If HDNDisableAll.Value = "Y" Then
                    FnEnableCtls(False)
                    FnEnableSubCtls(False)
                End If
            End If
        Catch
            Throw
        End Try
    End Sub
    ''' <summary>
    ''' Prepares an add. Non-key controls are cleared before FnRetriveFromDs so only values from the
    ''' dataset refill them. ClrNonKeyFlds stays True so a later clear empties the new entry while
    ''' keeping the keys.
    ''' </summary>
    Private Sub ProcAddAction()
        Try
            Dim strRetVal As Object
            strRetVal = FnRetValues()
            If strRetVal <> "-1" Then
                FnShowMsgPage(ToolTxt.Value.Trim, False)
            Else
                If Not IsChildPage Then FnClearParentFrmCtls()
                FnClearCtls()
                FnRetriveFromDs()
                HdnDynTlBrChange.Value = (ToolTxt.Value & "#" & HdnDynTlBrChange.Value)
                Me.ViewState.Item("ClrKeyFlds") = False
                Me.ViewState.Item("ClrNonKeyFlds") = True
                FnShowNonKeyFlds(True, True)
                FnEnableBtnCtls(True)
            End If
        Catch
            Throw
        End Try
    End Sub

    ''' <summary>
    ''' First load of the screen. Only when FnRetValues returns "-1" is data put into storage and
    ''' the session, after which the view-mode setup runs. DoLdCMenu records whether that happened
    ''' ("Y") or not ("N").
    ''' </summary>
    Private Sub ProcMainPgOpenAction()
        Try
            Dim strMenuPath As String
            Dim strMenuId As String
            Dim strScrId As String
            Dim strAcr As String
            Dim strRetVal As Object
            strMenuId = FnRetPageHdnVal(HdnPageQryStrVal.Value, 1)
            strScrId = FnRetPageHdnVal(HdnPageQryStrVal.Value, 2)
            strMenuPath = FnRetPageHdnVal(HdnPageQryStrVal.Value, 3)
            strAcr = FnRetPageHdnVal(HdnPageQryStrVal.Value, 4)
            strRetVal = FnRetValues()
            If strRetVal <> "-1" Then
                FnShowMsgPage(ToolTxt.Value.Trim, False)
                Me.ViewState.Item("DoLdCMenu") = "N"
            Else
                AsgnEntColintoStorage()
                AsgnDsfldsintoSession()
                Me.ViewState.Item("DoLdCMenu") = "Y"
                ProcViewPgOpenAction()
            End If
        Catch
            Throw
        End Try
    End Sub
    ''' <summary>
    ''' Puts the page in view mode. ToolTxt is forced to "V" before the toolbar script and the
    ''' HdnDynTlBrChange prefix are built, so both carry "V".
    ''' </summary>
    Private Sub ProcViewPgOpenAction()
        Try
            ToolTxt.Value = "V"
            FnChangeToPreTBAction()
            FnRetriveFromDs()
            HdnDynTlBrChange.Value = (ToolTxt.Value & "#" & HdnDynTlBrChange.Value)
            Me.ViewState.Item("ClrKeyFlds") = False
            Me.ViewState.Item("ClrNonKeyFlds") = False
            ' Controls are shown and then disabled, giving a read-only display; buttons remain
            ' enabled so the user can pick the next action.
            FnShowNonKeyFlds(True, False)
            FnEnableCtls(False)
            FnEnableSubCtls(False)
            FnEnableBtnCtls(True)
            SetFocus("txtGetIt")
        Catch
            Throw
        End Try

    End Sub
    ''' <summary>
    ''' Chooses the toolbar layout code and sends it to the browser. A value stored in
    ''' ViewState("ScrType") takes precedence; otherwise it is "Y" when blnHasChildPage is True and
    ''' "N" otherwise.
    ''' </summary>
    Private Sub FnChangeToPreTBAction()
        Try
            Dim strScript As String
            Dim strToolbarBtnCtls As String
            If Me.ViewState.Item("ScrType") <> Nothing Then
                strToolbarBtnCtls = Me.ViewState.Item("ScrType")
            Else
                If blnHasChildPage = True Then
                    strToolbarBtnCtls = "Y"
                Else
                    strToolbarBtnCtls = "N"
                End If
            End If
            ' The same trimmed code is kept in HdnScrType so the posted form carries it back on
            ' the next request.
            HdnScrType.Value = Trim(strToolbarBtnCtls)
            ' The client script first builds the toolbar for that code and then switches its
            ' buttons; both calls receive the same value.
            strScript = "<SCRIPT language='javascript'>objTB.Build('" & Trim(strToolbarBtnCtls) & "');objTB.fnChangeTBBtn('" & Trim(strToolbarBtnCtls) & "');</SCRIPT>"
            RegisterStartupScript("ChangeToPreTBAction", strScript)
        Catch
            Throw
        End Try
    End Sub
    ''' <summary>
    ''' Queues client script that focuses the named element only when it is not disabled, since
    ''' focusing a disabled element does nothing. The element must exist on the page, or
    ''' getElementById returns null and the script fails.
    ''' </summary>
    Private Sub SetFocus(ByVal ctrl As String)
        Try
            Dim strScript As String
            strScript = "<SCRIPT language='javascript'>if (document.getElementById('" & ctrl & "').disabled == false){document.getElementById('" & ctrl & "').focus()};</SCRIPT>"
            RegisterStartupScript("focus", strScript)
        Catch
            Throw
        End Try
    End Sub
    ''' <summary>
    ''' Wraps the supplied task-group script text in a script block. Callers from PB use a separate
    ''' key, so a normal task script and a default one can both be emitted in the same response.
    ''' </summary>
    Private Sub ProcRegStartOMTask(ByVal strTaskGroup As String, Optional ByVal IsFromPB As Boolean = False)
        Try
            Dim sScript As String
            sScript = "<SCRIPT language='javascript'>" & strTaskGroup & "</SCRIPT>"
            If IsFromPB = False Then
                RegisterStartupScript("OMTask", sScript)
            Else
                RegisterStartupScript("DefaultOMTask", sScript)
            End If

        Catch
            Throw
        End Try
    End Sub

    ''' <summary>
    ''' Blanks the seven control-behaviour columns of every TBLOMTASK row while keeping the rows
    ''' themselves. An empty table leaves the loop body unrun.
    ''' </summary>
    Private Sub ProcClearOMTaskDS(ByRef dsFlds As DataSet)
        Try
            Dim iCou As Integer
            Dim datarowInst As DataRow
            For iCou = 0 To dsFlds.Tables("TBLOMTASK").Rows.Count - 1
                datarowInst = dsFlds.Tables("TBLOMTASK").Rows(iCou)
                datarowInst.Item("CTLID") = ""
                datarowInst.Item("ENABLE") = ""
                datarowInst.Item("VISIBLE") = ""
                datarowInst.Item("READONLY") = ""
                datarowInst.Item("ROWHIDE") = ""
                datarowInst.Item("CLEARCTL") = ""
                datarowInst.Item("FOCUSTOCTRL") = ""
                datarowInst = Nothing
            Next
        Catch
            Throw
        End Try
    End Sub
    ''' <summary>
    ''' Copies caption values from a DataView into the matching PageCtlCaption elements of the
    ''' screen's XML definition.
    ''' </summary>
    Private Sub ProcAsgnCaptn(ByRef xmlDoc As XmlDocument, ByVal DView As DataView)
        Dim strPrefix As String = FnRetPageHdnVal(HdnPageQryStrVal.Value, 1)
        Try
            Dim iCou As Integer
            Dim xmlTmpNode As XmlNode
            Dim XChildNodes As XmlNodeList
            Dim sStr As String
            For iCou = 0 To DView.Count - 1
                ' Mid drops the menu-id prefix plus one separator character. For example, prefix
                ' "M1" and Name "M1_CyID" start at position 4 and give "CyID", which selects
                ' DETAIL/Table[PageCtlName='CyID'].
                sStr = "DETAIL/Table[PageCtlName='" & Mid(CStr(DView(iCou)("Name")), strPrefix.Length + 2) & "']/PageCtlName"
                xmlTmpNode = xmlDoc.SelectSingleNode(sStr)
                ' Names with no matching Table node are skipped, and only the first PageCtlCaption
                ' under a match is updated.
                If Not IsNothing(xmlTmpNode) Then
                    XChildNodes = xmlTmpNode.ParentNode.SelectNodes("PageCtlCaption")
                    If XChildNodes.Count > 0 Then
                        XChildNodes.Item(0).InnerText = CStr(DView(iCou)("Value"))
                    End If
                End If
            Next
        Catch
            Throw
        End Try
    End Sub
    ''' <summary>
    ''' Builds the child-menu XML for the Xml2 control from the dataset returned by
    ''' FnGetChildMnuDetl. The menu id comes from the MID query-string value when present, else from
    ''' part 1 of HdnPageQryStrVal.
    ''' </summary>
    Private Sub ProcChildMenu(ByVal StrToolTxt As String)
        Try
            Dim relation As DataRelation
            Dim dsMenu As New DataSet

            Dim strMID As String
            Dim xmlreqdocnew As New XmlDocument
            Dim strMenuXml As String
            Dim iCou As Integer
            If Request.QueryString("MID") <> "" Then
                strMID = Request.QueryString("MID")
            Else
                strMID = FnRetPageHdnVal(HdnPageQryStrVal.Value, 1)
            End If
            ' The first argument joins the session user id, the screen id and a timestamp into one
            ' string.
            dsMenu = ObjOmMgr.FnGetChildMnuDetl((Session("evUsrId") + FnRetPageHdnVal(HdnPageQryStrVal.Value, 2) + FnDateTimeStamp(Global_asax.DateFormat)), StrToolTxt, Session("evUsrId"), strMID, Session("evJobRole"))
            dsMenu.DataSetName = "menubars"
            If dsMenu.Tables.Count > 0 Then
                dsMenu.Tables(0).TableName = "menus"
                ' A first column named "Exit" means there is no menu to show, so the control is
                ' hidden and nothing else runs.
                If dsMenu.Tables(0).Columns(0).ColumnName = "Exit" Then
                    Xml2.Visible = False
                    Exit Sub
                End If
            End If
            If dsMenu.Tables.Count > 1 Then
                ' A second table with no rows also hides the menu, so an empty submenu is never
                ' rendered.
                If dsMenu.Tables(1).Rows.Count = 0 Then
                    Xml2.Visible = False
                    Exit Sub
                End If
                dsMenu.Tables(1).TableName = "items"
                ' Relation: column 0 of the top table to column 0 of the first item table.
                ' createConstraints True adds unique and foreign-key constraints, so adding it
                ' fails unless parent values are unique and every child value matches a parent.
                relation = New DataRelation("items", dsMenu.Tables(0).Columns(0), dsMenu.Tables(1).Columns(0), True)
                dsMenu.Relations.Add(relation)
                relation.Nested = True
            End If
            ' Each further level links column 1 of table i to column 0 of table i+1. The rename
            ' here also turns the "items" name set above into "items1"; the relation keeps its own
            ' name "items".
            For iCou = 1 To dsMenu.Tables.Count - 1
                dsMenu.Tables(iCou).TableName = "items" & iCou
                If iCou + 1 <= dsMenu.Tables.Count - 1 Then
                    relation = New DataRelation("items" & iCou, dsMenu.Tables(iCou).Columns(1), dsMenu.Tables(iCou + 1).Columns(0), True)
                    dsMenu.Relations.Add(relation)
                    relation.Nested = True
                End If
            Next
            ' Because the relations are nested, GetXml writes child rows inside their parent row
            ' elements, giving one tree.
            strMenuXml = dsMenu.GetXml
            If dsMenu.Tables.Count > 1 Then
                For iCou = 1 To dsMenu.Tables.Count - 1
                    ' Every numbered level is renamed to a plain items element, e.g. <items1> and
                    ' <items2> both become <items>, so all menu depths share one element name. The
                    ' comparison is binary, so only exact lowercase tags match.
                    strMenuXml = Replace(strMenuXml, "<items" & iCou & ">", "<items>", , , CompareMethod.Binary)
                    strMenuXml = Replace(strMenuXml, "</items" & iCou & ">", "</items>", , , CompareMethod.Binary)
                Next
            End If
            ' With no tables at all, Xml2 is left as it was.
            If dsMenu.Tables.Count > 0 Then
                xmlreqdocnew.LoadXml(strMenuXml)
                Xml2.Document = xmlreqdocnew
                Xml2.Visible = True
            End If
        Catch
            Throw
        End Try
    End Sub
    ''' <summary>
    ''' Opens the report in a new browser window. Backslashes are doubled because the path is placed
    ''' inside a JavaScript string literal, where a single backslash starts an escape: a path "a\b"
    ''' is written as "a\\b" and read back by the browser as "a\b".
    ''' </summary>
    Private Sub ProcGenerateRpt(ByVal StrReportPath As String)
        Try
            Dim sScript As String
            StrReportPath = StrReportPath.Replace("\", "\\")
            sScript = "<script language='javascript'>window.open('" & StrReportPath & "','OpenReport','width=450,height=400,menubar=yes,resizable=yes,status=no,location=no,titlebar=no,scrollbars=yes,modal=yes')</script>"
            RegisterStartupScript("OpenReport", sScript)
        Catch
            Throw
        End Try
    End Sub
    ''' <summary>
    ''' Sets every label caption through FnAsgnCaptn. Each call receives the XML definition, an
    ''' English default text, the control key and the resource text found under "&lt;menu
    ''' id&gt;_&lt;key&gt;" for the current language.
    ''' </summary>
    Private Sub ProcAsgnValToCaptn(ByRef xmlDoc As XmlDocument)
        Try
            Dim StrMenuId As String
            StrMenuId = FnRetPageHdnVal(HdnPageQryStrVal.Value, 1)


            LTXTPGCaption.Text = FnAsgnCaptn(xmlDoc, "Multi Instrument Issuance", "PGCaption", objTdll.FNReadResource(StrMenuId & "_PGCaption", strlang, "CAPTION"))
            LCBOCyID.Text = FnAsgnCaptn(xmlDoc, "Currency ID", "CyID", objTdll.FNReadResource(StrMenuId & "_CyID", strlang, "CAPTION"))
            LTXTAcctID.Text = FnAsgnCaptn(xmlDoc, "Instrument Account ID", "AcctID", objTdll.FNReadResource(StrMenuId & "_AcctID", strlang, "CAPTION"))
            LTXTMemberID.Text = FnAsgnCaptn(xmlDoc, "Payable At", "MemberID", objTdll.FNReadResource(StrMenuId & "_MemberID", strlang, "CAPTION"))
            LTXTInstrNo.Text = FnAsgnCaptn(xmlDoc, "Instrument Number", "InstrNo", objTdll.FNReadResource(StrMenuId & "_InstrNo", strlang, "CAPTION"))
            LTTDInstDate_TEXT.Text = FnAsgnCaptn(xmlDoc, "Instrument Date", "InstDate", objTdll.FNReadResource(StrMenuId & "_InstDate", strlang, "CAPTION"))
            LTXTInstrAmt.Text = FnAsgnCaptn(xmlDoc, "Instrument Amount", "InstrAmt", objTdll.FNReadResource(StrMenuId & "_InstrAmt", strlang, "CAPTION"))
            LTTDCheqDt_TEXT.Text = FnAsgnCaptn(xmlDoc, "Cheque Date", "CheqDt", objTdll.FNReadResource(StrMenuId & "_CheqDt", strlang, "CAPTION"))
            LTTDValueDt_TEXT.Text = FnAsgnCaptn(xmlDoc, "Value Date", "ValueDt", objTdll.FNReadResource(StrMenuId & "_ValueDt", strlang, "CAPTION"))
            LTXTNarration.Text = FnAsgnCaptn(xmlDoc, "Narration", "Narration", objTdll.FNReadResource(StrMenuId & "_Narration", strlang, "CAPTION"))
            LTXTOperationID.Text = FnAsgnCaptn(xmlDoc, "Instrument Operation ID", "OperationID", objTdll.FNReadResource(StrMenuId & "_OperationID", strlang, "CAPTION"))
            LTXTCommAmt.Text = FnAsgnCaptn(xmlDoc, "Commission Amount", "CommAmt", objTdll.FNReadResource(StrMenuId & "_CommAmt", strlang, "CAPTION"))
            LTXTInFavourOf.Text = FnAsgnCaptn(xmlDoc, "Favouring", "InFavourOf", objTdll.FNReadResource(StrMenuId & "_InFavourOf", strlang, "CAPTION"))
            LTXTTransOpID.Text = FnAsgnCaptn(xmlDoc, "Operation ID", "TransOpID", objTdll.FNReadResource(StrMenuId & "_TransOpID", strlang, "CAPTION"))
            LTXTTransBrID.Text = FnAsgnCaptn(xmlDoc, "Branch ID", "TransBrID", objTdll.FNReadResource(StrMenuId & "_TransBrID", strlang, "CAPTION"))
            LTXTTransAcctID.Text = FnAsgnCaptn(xmlDoc, "Account ID", "TransAcctID", objTdll.FNReadResource(StrMenuId & "_TransAcctID", strlang, "CAPTION"))
            LTXTCheqNo.Text = FnAsgnCaptn(xmlDoc, "Cheque Number", "CheqNo", objTdll.FNReadResource(StrMenuId & "_CheqNo", strlang, "CAPTION"))
            LTXTInsgrpID.Text = FnAsgnCaptn(xmlDoc, "Transaction ID", "InsgrpID", objTdll.FNReadResource(StrMenuId & "_InsgrpID", strlang, "CAPTION"))
            LTTDBusnDt_TEXT.Text = FnAsgnCaptn(xmlDoc, "Business Date", "BusnDt", objTdll.FNReadResource(StrMenuId & "_BusnDt", strlang, "CAPTION"))
            LTXTGN_AccountDetails.Text = FnAsgnCaptn(xmlDoc, "AccountDetails", "AccountDetails", objTdll.FNReadResource(StrMenuId & "_AccountDetails", strlang, "CAPTION"))
            LTXTGN_InstrumentDetails.Text = FnAsgnCaptn(xmlDoc, "InstrumentDetails", "InstrumentDetails", objTdll.FNReadResource(StrMenuId & "_InstrumentDetails", strlang, "CAPTION"))
        Catch
            Throw
        End Try
    End Sub
End Class
