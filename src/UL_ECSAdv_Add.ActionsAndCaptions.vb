' Runs the page's toolbar actions and fills in its captions and child menu. Most Proc…Action
' methods call one data routine, then branch on whether it returned "-1". The "-1" branch reloads
' controls from the dataset, prepends the toolbar code to HdnDynTlBrChange and sets the
' ClrKeyFlds/ClrNonKeyFlds flags that ProcClearAction later reads. The other branch passes the
' current ToolTxt code to FnShowMsgPage. Browser-side work (toolbar rebuild, focus, report window,
' task scripts) is queued with RegisterStartupScript, which keeps only the first script registered
' under a key in each request.
Imports System.Xml
Imports WELNONOFRW.FRW
Partial Public Class UL_ECSAdv_Add
    Inherits System.Web.UI.Page

    Private Sub ProcDraftAction()
        Try
            Dim objRet As Object = FnSaveValues()
            ' Any return other than the string "-1" takes the message branch with the raw toolbar
            ' code; only "-1" reloads the form and shows message code "F".
            If objRet <> "-1" Then
                FnShowMsgPage(ToolTxt.Value.Trim(), False)
            Else
                FnRetriveFromDs()
                ' Each pass prepends the current code, so ToolTxt "S" with HdnDynTlBrChange "A"
                ' gives "S#A", and the history keeps growing across postbacks.
                HdnDynTlBrChange.Value = ToolTxt.Value & "#" & HdnDynTlBrChange.Value
                ' Both flags True mean the next ProcClearAction wipes key and non-key controls.
                ViewState("ClrKeyFlds") = True
                ViewState("ClrNonKeyFlds") = True
                HdnErrMsgTxt.Value = "-1"
                FnShowMsgPage("F", True)
            End If
        Catch ex As Exception
            Throw
        End Try
    End Sub

    Private Sub ProcGetHistoryAction()
        Try
            Dim objRet As Object = FnGetHistoryValues()
            If objRet <> "-1" Then
                FnShowMsgPage(ToolTxt.Value.Trim(), False)
                Exit Sub
            End If
            FnRetriveFromDs()
            HdnDynTlBrChange.Value = ToolTxt.Value & "#" & HdnDynTlBrChange.Value
            ' Both flags False make a following ProcClearAction leave the loaded record on screen;
            ' it only resets the dataset.
            ViewState("ClrKeyFlds") = False
            ViewState("ClrNonKeyFlds") = False
            ' Differs from ProcGetDraftAction only in the first argument passed here (False
            ' instead of True).
            FnShowNonKeyFlds(False, True)
            FnEnableBtnCtls(True)
            SetFocus("txtGetIt")
        Catch ex As Exception
            Throw
        End Try
    End Sub

    Private Sub ProcGetDraftAction()
        Try
            Dim objRet As Object = FnGetDraftValues()
            If objRet <> "-1" Then
                FnShowMsgPage(ToolTxt.Value.Trim(), False)
                Exit Sub
            End If
            FnRetriveFromDs()
            HdnDynTlBrChange.Value = ToolTxt.Value & "#" & HdnDynTlBrChange.Value
            ViewState("ClrKeyFlds") = False
            ViewState("ClrNonKeyFlds") = False
            FnShowNonKeyFlds(True, True)
            FnEnableBtnCtls(True)
        Catch ex As Exception
            Throw
        End Try
    End Sub

    Private Sub ProcGetUnauthorised()
        Try
            Dim objRet As Object = FnGetUnauthorised()
            If objRet <> "-1" Then
                FnShowMsgPage(ToolTxt.Value.Trim(), False)
                Exit Sub
            End If
            FnRetriveFromDs()
            HdnDynTlBrChange.Value = ToolTxt.Value & "#" & HdnDynTlBrChange.Value
            ViewState("ClrKeyFlds") = False
            ViewState("ClrNonKeyFlds") = False
            ' Unlike the history and draft loads, this also locks the key and sub-key controls, so
            ' the fetched record's keys cannot be edited.
            FnShowNonKeyFlds(False, False)
            FnEnableKeyCtls(False)
            FnEnableSubKeyCtls(False)
            FnEnableBtnCtls(True)
            SetFocus("txtGetIt")
        Catch ex As Exception
            Throw
        End Try
    End Sub

    Private Sub ProcApprovalAction()
        Try
            Dim objRet As Object = FnSaveValues()
            ' Only the approval action also clears controls and dataset on the non-"-1" branch;
            ' draft, reject and confirm leave them in place.
            If objRet <> "-1" Then
                FnShowMsgPage(ToolTxt.Value.Trim(), False)
                FnClearCtls()
                FnClearDataset()
            Else
                FnRetriveFromDs()
                HdnDynTlBrChange.Value = ToolTxt.Value & "#" & HdnDynTlBrChange.Value
                ViewState("ClrKeyFlds") = True
                ViewState("ClrNonKeyFlds") = True
                HdnErrMsgTxt.Value = "-1"
                FnShowMsgPage("AP", True)
            End If
        Catch ex As Exception
            Throw
        End Try
    End Sub

    Private Sub ProcRejectAction()
        Try
            Dim objRet As Object = FnSaveValues()
            If objRet <> "-1" Then
                FnShowMsgPage(ToolTxt.Value.Trim(), False)
            Else
                FnRetriveFromDs()
                HdnDynTlBrChange.Value = ToolTxt.Value & "#" & HdnDynTlBrChange.Value
                ViewState("ClrKeyFlds") = True
                ViewState("ClrNonKeyFlds") = True
                HdnErrMsgTxt.Value = "-1"
                FnShowMsgPage("R", True)
            End If
        Catch ex As Exception
            Throw
        End Try
    End Sub

    Private Sub ProcConfirmAction()
        Try
            Dim objRet As Object = FnSaveValues()
            If objRet <> "-1" Then
                FnShowMsgPage(ToolTxt.Value.Trim(), False)
            Else
                FnRetriveFromDs()
                HdnDynTlBrChange.Value = ToolTxt.Value & "#" & HdnDynTlBrChange.Value
                ViewState("ClrKeyFlds") = True
                ViewState("ClrNonKeyFlds") = True
                HdnErrMsgTxt.Value = "-1"
                FnShowMsgPage("CN", True)
            End If
        Catch ex As Exception
            Throw
        End Try
    End Sub

    Private Sub ProcExecuteAction()
        Try
            ' This path neither reloads the dataset nor touches the toolbar history or clear
            ' flags, so they keep the values from the previous action.
            Dim objRet As Object = FnExecuteValues()
            If objRet <> "-1" Then
                FnShowMsgPage(ToolTxt.Value.Trim(), False)
            Else
                HdnErrMsgTxt.Value = "-1"
                FnShowMsgPage("E", True)
            End If
        Catch ex As Exception
            Throw
        End Try
    End Sub

    Private Sub ProcPrintAction()
        Try
            Dim objRet As Object = FnPrintValues()
            If objRet <> "-1" Then
                FnShowMsgPage(ToolTxt.Value.Trim(), False)
            Else
                ' Reads the report address from the first row of TBLCONTROLDEF; an empty table
                ' throws here and the exception is rethrown.
                With dsFlds.Tables("TBLCONTROLDEF").Rows(0)
                    ProcGenerateRpt(CStr(.Item("URL")))
                End With
                FnFocusToFirstCtl()
            End If
        Catch ex As Exception
            Throw
        End Try
    End Sub

    Private Sub ProcDeleteAction()
        Try
            Dim objRet As Object = FnDeleteValues()
            ' The clear flags are not reset on either branch, so ProcClearAction keeps whatever an
            ' earlier action set.
            If objRet <> "-1" Then
                FnShowMsgPage(ToolTxt.Value.Trim(), False)
            Else
                FnRetriveFromDs()
                HdnDynTlBrChange.Value = ToolTxt.Value & "#" & HdnDynTlBrChange.Value
                HdnErrMsgTxt.Value = "-1"
                FnShowMsgPage("D", True)
            End If
        Catch ex As Exception
            Throw
        End Try
    End Sub

    Private Sub ProcCancelAction()
        Try
            ' Parent-frame controls are cleared only when this page is not running as a child
            ' page.
            If Not IsChildPage Then
                FnClearParentFrmCtls()
                FnClearParentFrmKeyCtls()
            End If
            sbRecStatus.InnerText = ""
            sbRecModifiedStatus.InnerText = ""
            sbModifiedBy.InnerText = ""
            sbModifiedDate.InnerText = ""
            ' Blanks the ev… dataset columns that back the status-bar texts cleared just above, so
            ' a later FnRetriveFromDs does not restore them.
            FnChangeColValues("evRecStatus", "", False)
            FnChangeColValues("evRecModifiedStatus", "", False)
            FnChangeColValues("evModifiedBy", "", False)
            FnChangeColValues("evModifiedDate", "", False)
            Xml2.Visible = False
            ViewState("ClrKeyFlds") = True
            ViewState("ClrNonKeyFlds") = True
            ViewState("FocusToCtrl") = Nothing
            ' The session key is the screen id (hidden-value position 2) followed by
            ' "PrntTlBarAXN", so each screen keeps its own entry.
            Session(FnRetPageHdnVal(HdnPageQryStrVal.Value, 2) & "PrntTlBarAXN") = Nothing
            ViewState("OMTaskGroup") = Nothing
            FnChangeColValues("evTaskName", "", False)
            FnClearCtls()
            FnClearDataset()
            FnClearKeyCtls()
            FnShowNonKeyFlds(False, True)
        Catch ex As Exception
            Throw
        End Try
    End Sub

    Private Sub ProcClearAction()
        Try
            ' The flags come from the last action; key controls are cleared only if that action
            ' set ClrKeyFlds True.
            If ViewState("ClrKeyFlds") = True Then
                FnClearKeyCtls()
                If Not IsChildPage Then FnClearParentFrmKeyCtls()
                ' An already registered "focus" script, for example from SetFocus, means focus was
                ' chosen earlier in this request; the first-control focus is skipped so it is not
                ' replaced.
                If Not IsStartupScriptRegistered("focus") Then FnFocusToFirstKCtl()
            End If
            If ViewState("ClrNonKeyFlds") = True Then
                FnClearCtls()
                If Not IsChildPage Then FnClearParentFrmCtls()
                If Not IsStartupScriptRegistered("focus") Then FnFocusToFirstCtl()
            End If
            ' The dataset is reset whatever the flags say.
            FnClearDataset()
        Catch ex As Exception
            Throw
        End Try
    End Sub

    Private Sub ProcEditAction()
        Try
            Dim objRet As Object = FnRetValues()
            If objRet <> "-1" Then
                FnShowMsgPage(ToolTxt.Value.Trim(), False)
                Exit Sub
            End If
            FnRetriveFromDs()
            ' A record whose evRecModifiedStatus is "Y" gets an extra "D|Y:" marker, e.g. ToolTxt
            ' "E" and history "A" give "E#D|Y:A" instead of "E#A".
            If FnRtnColValue("evRecModifiedStatus") = "Y" Then
                HdnDynTlBrChange.Value = ToolTxt.Value & "#D|Y:" & HdnDynTlBrChange.Value
            Else
                HdnDynTlBrChange.Value = ToolTxt.Value & "#" & HdnDynTlBrChange.Value
            End If
            ViewState("ClrKeyFlds") = False
            ViewState("ClrNonKeyFlds") = False
            FnShowNonKeyFlds(True, True)
            FnEnableBtnCtls(True)
            ' Runs after the buttons are enabled, so HDNDisableAll "Y" still leaves the record
            ' read-only while the buttons stay usable.
            If HDNDisableAll.Value = "Y" Then
                FnEnableCtls(False)
                FnEnableSubCtls(False)
            End If
        Catch ex As Exception
            Throw
        End Try
    End Sub

    Private Sub ProcAddAction()
        Try
            Dim objRet As Object = FnRetValues()
            If objRet <> "-1" Then
                FnShowMsgPage(ToolTxt.Value.Trim(), False)
                Exit Sub
            End If
            ' The old non-key values are cleared before reloading from the dataset, so a new entry
            ' starts blank. Key fields remain, matching ClrKeyFlds False below.
            If Not IsChildPage Then FnClearParentFrmCtls()
            FnClearCtls()
            FnRetriveFromDs()
            HdnDynTlBrChange.Value = ToolTxt.Value & "#" & HdnDynTlBrChange.Value
            ViewState("ClrKeyFlds") = False
            ViewState("ClrNonKeyFlds") = True
            FnShowNonKeyFlds(True, True)
            FnEnableBtnCtls(True)
        Catch ex As Exception
            Throw
        End Try
    End Sub

    Private Sub ProcMainPgOpenAction()
        Try
            Dim StrAccRight As String
            Dim objRet As Object
            ' Hidden-value positions 1 to 4 are forwarded as the MID, SCR, MPT and ACR query
            ' parameters, each URL-encoded before it is appended.
            Dim StrMenuId As String = FnRetPageHdnVal(HdnPageQryStrVal.Value, 1)
            Dim StrMenuPath As String
            Dim StrScrId As String = FnRetPageHdnVal(HdnPageQryStrVal.Value, 2)
            StrMenuPath = FnRetPageHdnVal(HdnPageQryStrVal.Value, 3)
            StrAccRight = FnRetPageHdnVal(HdnPageQryStrVal.Value, 4)
            objRet = FnRetValues()
            If objRet <> "-1" Then
                FnShowMsgPage(ToolTxt.Value.Trim(), False)
                ' DoLdCMenu records whether the open succeeded: "N" here, "Y" just before the
                ' redirect.
                ViewState("DoLdCMenu") = "N"
                Exit Sub
            End If
            ' Stores entity columns and the field dataset before redirecting, so the opened page
            ' can pick them up.
            AsgnEntColintoStorage()
            AsgnDsfldsintoSession()
            ViewState("DoLdCMenu") = "Y"
            Dim StrQry As String = "?ACR=" & System.Web.HttpUtility.UrlEncode(StrAccRight) & "&MID=" & System.Web.HttpUtility.UrlEncode(StrMenuId) & "&SCR=" & System.Web.HttpUtility.UrlEncode(StrScrId) & "&MPT=" & System.Web.HttpUtility.UrlEncode(StrMenuPath) & "&SCRTYP=" & System.Web.HttpUtility.UrlEncode(StrScrType)
            If IsChildPage Then
                ' Passing False to Redirect does not end the response immediately, so the rest of
                ' this request's page lifecycle still runs.
                Response.Redirect(StrOpenPageName & StrQry & "&CHILD=YES", False)
            Else
                Response.Redirect(StrOpenPageName & StrQry, False)
            End If
        Catch ex As Exception
            Throw
        End Try
    End Sub

    Private Sub ProcViewPgOpenAction()
        Try
            ' Forces view mode, so the toolbar history below is prefixed "V#" and controls are
            ' shown but disabled.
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
        Catch ex As Exception
            Throw
        End Try
    End Sub

    Private Sub FnChangeToPreTBAction()
        Try
            Dim StrScript, StrType As String
            ' A stored ScrType wins. Otherwise the type is "Y" when the page has a child page and
            ' "N" when it does not. With VB's late-bound comparison, an empty string in ViewState
            ' also counts as Nothing and falls through.
            If ViewState("ScrType") <> Nothing Then
                StrType = CStr(ViewState("ScrType"))
            ElseIf blnHasChildPage Then
                StrType = "Y"
            Else
                StrType = "N"
            End If
            HdnScrType.Value = Trim(StrType)
            ' Encoded so the value cannot end the quoted JavaScript literal passed to objTB.Build
            ' and objTB.fnChangeTBBtn.
            Dim StrJsType As String = System.Web.HttpUtility.JavaScriptStringEncode(Trim(StrType))
            StrScript = "<SCRIPT language='javascript'>objTB.Build('" & StrJsType & "');objTB.fnChangeTBBtn('" & StrJsType & "');</SCRIPT>"
            RegisterStartupScript("ChangeToPreTBAction", StrScript)
        Catch ex As Exception
            Throw
        End Try
    End Sub

    Private Sub SetFocus(ByVal ctrl As String)
        Try
            Dim StrScript As String
            ' The browser focuses the element only when it is not disabled. The script is
            ' registered under "focus", which ProcClearAction checks before setting its own focus.
            StrScript = "<SCRIPT language='javascript'>if (document.getElementById('" & ctrl & "').disabled == false){document.getElementById('" & ctrl & "').focus()};</SCRIPT>"
            RegisterStartupScript("focus", StrScript)
        Catch ex As Exception
            Throw
        End Try
    End Sub

    ''' <summary>
    ''' strTaskGroup is inserted as raw script text. The two keys let a normal task and a default
    ''' task (IsFromPB True) both register in one request, but only once each.
    ''' </summary>
    Private Sub ProcRegStartOMTask(ByVal strTaskGroup As String, Optional ByVal IsFromPB As Boolean = False)
        Try
            Dim StrScript As String = "<SCRIPT language='javascript'>" & strTaskGroup & "</SCRIPT>"
            If Not IsFromPB Then
                RegisterStartupScript("OMTask", StrScript)
            Else
                RegisterStartupScript("DefaultOMTask", StrScript)
            End If
        Catch ex As Exception
            Throw
        End Try
    End Sub

    ''' <summary>
    ''' The parameter shadows the class-level dsFlds used elsewhere, so only the dataset passed in
    ''' is changed. Rows are kept and only their seven task columns are blanked; an empty table
    ''' leaves the loop body unrun.
    ''' </summary>
    Private Sub ProcClearOMTaskDS(ByRef dsFlds As DataSet)
        Try
            Dim intRowCnt As Integer = dsFlds.Tables("TBLOMTASK").Rows.Count - 1
            Dim intCnt As Integer
            For intCnt = 0 To intRowCnt
                With dsFlds.Tables("TBLOMTASK").Rows(intCnt)
                    .Item("CTLID") = ""
                    .Item("ENABLE") = ""
                    .Item("VISIBLE") = ""
                    .Item("READONLY") = ""
                    .Item("ROWHIDE") = ""
                    .Item("CLEARCTL") = ""
                    .Item("FOCUSTOCTRL") = ""
                End With
            Next
        Catch ex As Exception
            Throw
        End Try
    End Sub

    Private Sub ProcAsgnCaptn(ByRef xmlDoc As XmlDocument, ByVal DView As DataView)
        ' The menu id is read outside the Try block, so a failure here is not handled by the Catch
        ' below.
        Dim StrPrefix As String = FnRetPageHdnVal(HdnPageQryStrVal.Value, 1)
        Try
            Dim intRowCnt As Integer = DView.Count - 1
            Dim intCnt As Integer
            Dim xmlNodes As XmlNodeList
            Dim xmlNode As XmlNode
            Dim StrXPath As String
            For intCnt = 0 To intRowCnt
                ' Mid is 1-based, so starting at length+2 drops the prefix plus one separator
                ' character: prefix "M01" and Name "M01_Purpose" give "Purpose".
                StrXPath = "DETAIL/Table[PageCtlName='" & Mid(CStr(DView(intCnt)("Name")), StrPrefix.Length + 2) & "']/PageCtlName"
                xmlNode = xmlDoc.SelectSingleNode(StrXPath)
                If Not IsNothing(xmlNode) Then
                    ' Only the first PageCtlCaption under the matched Table is overwritten; rows
                    ' with no matching PageCtlName are skipped.
                    xmlNodes = xmlNode.ParentNode.SelectNodes("PageCtlCaption")
                    If xmlNodes.Count > 0 Then xmlNodes.Item(0).InnerText = CStr(DView(intCnt)("Value"))
                End If
            Next
        Catch ex As Exception
            Throw
        End Try
    End Sub

    Private Sub ProcChildMenu(ByVal StrToolTxt As String)
        Try
            Dim objRel As DataRelation
            Dim dsMenu As New DataSet
            Dim intTblCnt, intCnt As Integer
            Dim StrMenuId, StrXml As String
            Dim xmlDoc As New XmlDocument
            ' A MID query parameter takes precedence over the menu id stored in the hidden value.
            If Request.QueryString("MID") <> "" Then
                StrMenuId = Request.QueryString("MID")
            Else
                StrMenuId = FnRetPageHdnVal(HdnPageQryStrVal.Value, 1)
            End If
            ' The first argument joins the user id, screen id and a timestamp in
            ' Global_asax.DateFormat.
            dsMenu = ObjOmMgr.FnGetChildMnuDetl(CStr(Session("evUsrId") + FnRetPageHdnVal(HdnPageQryStrVal.Value, 2) + FnDateTimeStamp(Global_asax.DateFormat)), StrToolTxt, CStr(Session("evUsrId")), StrMenuId, CStr(Session("evJobRole")))
            dsMenu.DataSetName = "menubars"
            If dsMenu.Tables.Count > 0 Then
                dsMenu.Tables(0).TableName = "menus"
                ' A first table whose first column is named "Exit" hides the menu and stops before
                ' any XML is built.
                If dsMenu.Tables(0).Columns(0).ColumnName = "Exit" Then
                    Xml2.Visible = False
                    Exit Sub
                End If
            End If
            If dsMenu.Tables.Count > 1 Then
                ' An empty second table also hides the menu.
                If dsMenu.Tables(1).Rows.Count = 0 Then
                    Xml2.Visible = False
                    Exit Sub
                End If
                dsMenu.Tables(1).TableName = "items"
                ' Links the first column of "menus" to the first column of the second table and
                ' nests it, so GetXml writes item rows inside their menu row.
                objRel = New DataRelation("items", dsMenu.Tables(0).Columns(0), dsMenu.Tables(1).Columns(0), True)
                dsMenu.Relations.Add(objRel)
                objRel.Nested = True
            End If
            intTblCnt = dsMenu.Tables.Count - 1
            For intCnt = 1 To intTblCnt
                ' Renames every item table to items1…itemsN, so the second table loses the "items"
                ' name set above. Each level then links its second column to the first column of
                ' the next table.
                dsMenu.Tables(intCnt).TableName = "items" & CStr(intCnt)
                If intCnt + 1 <= dsMenu.Tables.Count - 1 Then
                    objRel = New DataRelation("items" & CStr(intCnt), dsMenu.Tables(intCnt).Columns(1), dsMenu.Tables(intCnt + 1).Columns(0), True)
                    dsMenu.Relations.Add(objRel)
                    objRel.Nested = True
                End If
            Next
            StrXml = dsMenu.GetXml()
            If dsMenu.Tables.Count > 1 Then
                intTblCnt = dsMenu.Tables.Count - 1
                For intCnt = 1 To intTblCnt
                    ' Renames every numbered tag back to plain items, so every nesting level uses
                    ' one element name. With three tables, <items1> and <items2> both become
                    ' <items>.
                    StrXml = Replace(StrXml, "<items" & CStr(intCnt) & ">", "<items>")
                    StrXml = Replace(StrXml, "</items" & CStr(intCnt) & ">", "</items>")
                Next
            End If
            ' When the service returns no tables, Xml2 keeps its previous document and visibility.
            If dsMenu.Tables.Count > 0 Then
                xmlDoc.LoadXml(StrXml)
                Xml2.Document = xmlDoc
                Xml2.Visible = True
            End If
        Catch ex As Exception
            Throw
        End Try
    End Sub

    Private Sub ProcGenerateRpt(ByVal StrReportPath As String)
        Try
            ' Escapes the address so its quotes and backslashes cannot end the window.open string
            ' literal.
            StrReportPath = System.Web.HttpUtility.JavaScriptStringEncode(StrReportPath)
            Dim StrScript As String = "<script language='javascript'>window.open('" & StrReportPath & "','OpenReport','width=450,height=400,menubar=yes,resizable=yes,status=no,location=no,titlebar=no,scrollbars=yes,modal=yes')</script>"
            RegisterStartupScript("OpenReport", StrScript)
        Catch ex As Exception
            Throw
        End Try
    End Sub

    Private Sub ProcAsgnValToCaptn(ByRef xmlDoc As XmlDocument)
        Try
            Dim StrMenuId As String = FnRetPageHdnVal(HdnPageQryStrVal.Value, 1)
            ' Each label passes FnAsgnCaptn the caption document, a fallback text, a caption key,
            ' and a resource looked up as menu id + "_" + key in strlang.
            LTXTPGCaption.Text = FnAsgnCaptn(xmlDoc, "ECS Advance Report", "PGCaption", objTdll.FNReadResource(StrMenuId & "_PGCaption", strlang, "CAPTION"))
            LCBOPurpose.Text = FnAsgnCaptn(xmlDoc, "Purpose", "Purpose", objTdll.FNReadResource(StrMenuId & "_Purpose", strlang, "CAPTION"))
            LFILFilePath.Text = FnAsgnCaptn(xmlDoc, "FilePath", "FilePath", objTdll.FNReadResource(StrMenuId & "_FilePath", strlang, "CAPTION"))
        Catch ex As Exception
            Throw
        End Try
    End Sub
End Class
