' Handles the page's toolbar actions (print, delete, cancel, clear, edit, add, main-page open,
' view-page open) and the helpers that emit client startup scripts. Most actions first call a
' value routine: a result other than "-1" shows the message page for the action code in ToolTxt,
' while "-1" refreshes controls from the dataset and prepends that code to HdnDynTlBrChange.
' Cancel, Edit, Add and View set the ViewState flags ClrKeyFlds and ClrNonKeyFlds, which
' ProcClearAction later reads to decide which fields to empty. Scripts are registered under fixed
' keys, so ProcClearAction can test the "focus" key to avoid overriding focus that SetFocus
' already set.
Imports System.Web.UI.WebControls
Partial Public Class UL_Claim_Excess : Inherits System.Web.UI.Page

#Region "Action Procedures"

#Region "Print Action Code"

    ''' <summary>
    ''' A "-1" from FnPrintValues means success: the report URL is read from the first TBLCONTROLDEF
    ''' row and opened in a popup, then focus goes to the first control.
    ''' </summary>
    Private Sub ProcPrintAction()
        Try
            Dim StrRetVals As Object
            StrRetVals = FnPrintValues()
            If StrRetVals <> "-1" Then
                FnShowMsgPage(ToolTxt.Value.Trim, False)
            Else
                Dim dRowTemp As DataRow
                ' Rows(0) needs at least one row; an empty table throws, and the Catch rethrows
                ' it.
                dRowTemp = dsFlds.Tables("TBLCONTROLDEF").Rows(0)
                ProcGenerateRpt(dRowTemp.Item("URL"))
                dRowTemp = Nothing

                FnFocusToFirstCtl()
            End If
        Catch
            ' A bare Throw rethrows with the original stack trace, so this Try adds no handling;
            ' every method here follows the same pattern.
            Throw
        End Try
    End Sub

#End Region

#Region "Delete Action Code"

    Private Sub ProcDeleteAction()
        Try
            Dim strDelStatus As Object
            strDelStatus = FnDeleteValues()
            If strDelStatus <> "-1" Then
                FnShowMsgPage(ToolTxt.Value.Trim, False)
            Else
                FnRetriveFromDs()
                ' The current action code is prepended with "#": ToolTxt "D" and an existing "A"
                ' give "D#A".
                HdnDynTlBrChange.Value = ToolTxt.Value & "#" & HdnDynTlBrChange.Value
                HdnErrMsgTxt.Value = "-1"
                FnShowMsgPage("D", True)
            End If
        Catch
            Throw
        End Try
    End Sub

#End Region

#Region "Cancel Action Code"

    ''' <summary>
    ''' Resets the status-bar texts and their column values, and marks both key and non-key fields
    ''' for clearing. It drops the stored print toolbar action and restores the OM task group to its
    ''' default before clearing controls and the dataset.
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
            FnChangeColValues("evRecStatus", "", False)
            FnChangeColValues("evRecModifiedStatus", "", False)
            FnChangeColValues("evModifiedBy", "", False)
            FnChangeColValues("evModifiedDate", "", False)
            Xml2.Visible = False
            ViewState("ClrKeyFlds") = True
            ViewState("ClrNonKeyFlds") = True
            ViewState("FocusToCtrl") = Nothing
            ' The session key is the screen code (item 2 of the hidden query string) plus a fixed
            ' suffix: screen code "CLX" gives "CLXPrntTlBarAXN".
            Session(FnRetPageHdnVal(HdnPageQryStrVal.Value, 2) & "PrntTlBarAXN") = Nothing
            ViewState("OMTaskGroup") = ViewState("DefaultOMTask")
            ' With late-bound string comparison, Nothing equals "", so an empty default also skips
            ' registration. IsFromPB True registers under "DefaultOMTask".
            If ViewState("OMTaskGroup") <> Nothing Then ProcRegStartOMTask(ViewState("OMTaskGroup"), True)
            FnChangeColValues("evTaskName", "", False)
            FnClearCtls()
            FnClearDataset()
            FnClearKeyCtls()
            FnShowNonKeyFlds(False, True)
        Catch
            Throw
        End Try
    End Sub

#End Region

#Region "Clear Action Code"

    ''' <summary>
    ''' Clears only what the last action flagged; the dataset is cleared in every case.
    ''' </summary>
    Private Sub ProcClearAction()
        Try
            ' If the flag was never set, Nothing converts to False here, so key fields are left
            ' alone.
            If ViewState("ClrKeyFlds") = True Then
                FnClearKeyCtls()
                If Not IsChildPage Then
                    FnClearParentFrmKeyCtls()
                End If
                ' Focus moves only if no "focus" script was already registered in this request, so
                ' an earlier SetFocus call wins.
                If Not IsStartupScriptRegistered("focus") Then
                    FnFocusToFirstKCtl()
                End If
            End If
            If ViewState("ClrNonKeyFlds") = True Then
                FnClearCtls()
                If Not IsChildPage Then
                    FnClearParentFrmCtls()
                End If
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

#Region "Edit Action Code"

    ''' <summary>
    ''' After fetching values, fills controls and shows the record grid, then sets both clear flags
    ''' to False so a following Clear keeps all fields.
    ''' </summary>
    Private Sub ProcEditAction()
        Try
            Dim StrRetVals As Object
            StrRetVals = FnRetValues()
            If StrRetVals <> "-1" Then
                FnShowMsgPage(ToolTxt.Value.Trim, False)
            Else
                FnRetriveFromDs()
                ProcShowRecGrid()
                ' A modified record inserts a "D|Y:" segment: ToolTxt "E" and existing "A" give
                ' "E#D|Y:A"; otherwise "E#A".
                If FnRtnColValue("evRecModifiedStatus") = "Y" Then
                    HdnDynTlBrChange.Value = ToolTxt.Value & "#D|Y:" & HdnDynTlBrChange.Value
                Else
                    HdnDynTlBrChange.Value = ToolTxt.Value & "#" & HdnDynTlBrChange.Value
                End If
                ViewState("ClrKeyFlds") = False
                ViewState("ClrNonKeyFlds") = False
                FnShowNonKeyFlds(True, True)
                FnEnableBtnCtls(True)
            End If
        Catch
            Throw
        End Try
    End Sub

#End Region

#Region "Add Action Code"

    ''' <summary>
    ''' Non-key controls are emptied before the refill from the dataset. ClrNonKeyFlds stays True,
    ''' so a later Clear empties non-key fields but keeps the key fields.
    ''' </summary>
    Private Sub ProcAddAction()
        Try
            Dim StrRetVals As Object
            StrRetVals = FnRetValues()
            If StrRetVals <> "-1" Then
                FnShowMsgPage(ToolTxt.Value.Trim, False)
            Else
                If Not IsChildPage Then
                    FnClearParentFrmCtls()
                End If
                FnClearCtls()
                FnRetriveFromDs()
                HdnDynTlBrChange.Value = ToolTxt.Value & "#" & HdnDynTlBrChange.Value
                ViewState("ClrKeyFlds") = False
                ViewState("ClrNonKeyFlds") = True
                FnShowNonKeyFlds(True, True)
                FnEnableBtnCtls(True)
            End If
        Catch
            Throw
        End Try
    End Sub

#End Region

#Region "Main Page Open Action Code"

    ''' <summary>
    ''' Items 1–4 of the hidden query string are passed on as MID, SCR, MPT and ACR, and column
    ''' values and dataset fields are stored before the redirect. DoLdCMenu records whether the open
    ''' succeeded ("Y") or not ("N").
    ''' </summary>
    Private Sub ProcMainPgOpenAction()
        Try
            Dim StrMenuId, StrScrCode, StrMPT, StrAccr As String
            StrMenuId = FnRetPageHdnVal(HdnPageQryStrVal.Value, 1)
            StrScrCode = FnRetPageHdnVal(HdnPageQryStrVal.Value, 2)
            StrMPT = FnRetPageHdnVal(HdnPageQryStrVal.Value, 3)
            StrAccr = FnRetPageHdnVal(HdnPageQryStrVal.Value, 4)
            Dim StrRetVals As Object
            StrRetVals = FnRetValues()
            If StrRetVals <> "-1" Then
                FnShowMsgPage(ToolTxt.Value.Trim, False)
                ViewState("DoLdCMenu") = "N"
            Else
                AsgnEntColintoStorage()
                AsgnDsfldsintoSession()
                ViewState("DoLdCMenu") = "Y"
                If IsChildPage Then
                    ' Redirect with False does not end the response, so no ThreadAbortException
                    ' reaches the Catch and the page lifecycle continues. Example: ACR "1", MID
                    ' "10", SCR "CLX", MPT "M" give "?ACR=1&MID=10&SCR=CLX&MPT=M&CHILD=YES".
                    Response.Redirect(StrOpenPageName & "?ACR=" & StrAccr & "&MID=" & StrMenuId & "&SCR=" & StrScrCode & "&MPT=" & StrMPT & "&CHILD=YES", False)
                Else
                    Response.Redirect(StrOpenPageName & "?ACR=" & StrAccr & "&MID=" & StrMenuId & "&SCR=" & StrScrCode & "&MPT=" & StrMPT, False)
                End If
            End If
        Catch
            Throw
        End Try
    End Sub

#End Region

#Region "View Page Open Action Code"

    Private Sub ProcViewPgOpenAction()
        Try
            ' ToolTxt is forced to "V" first, so the prepended action code is "V" whatever button
            ' posted back.
            ToolTxt.Value = "V"
            FnChangeToPreTBAction()
            FnRetriveFromDs()
            ProcShowRecGrid()
            HdnDynTlBrChange.Value = ToolTxt.Value & "#" & HdnDynTlBrChange.Value
            ViewState("ClrKeyFlds") = False
            ViewState("ClrNonKeyFlds") = False
            ' Non-key fields are shown, but entry and sub-controls are disabled while buttons stay
            ' enabled.
            FnShowNonKeyFlds(True, False)
            FnEnableCtls(False)
            FnEnableSubCtls(False)
            FnEnableBtnCtls(True)
            Me.SetFocus("txtGetIt")
        Catch
            Throw
        End Try
    End Sub

#End Region

#End Region

#Region "Supporting Procedures"

#Region "Change Screen to Preceeding TB Action Code"

    ''' <summary>
    ''' The screen type comes from ViewState "ScrType" if set, otherwise "Y" when blnHasChildPage is
    ''' True, else "N". It is saved in HdnScrType and passed to objTB.Build and fnChangeTBBtn on the
    ''' client.
    ''' </summary>
    Private Sub FnChangeToPreTBAction()
        Try
            Dim StrScrType As String
            Dim strScript As String
            If ViewState("ScrType") <> Nothing Then
                StrScrType = ViewState("ScrType")
            ElseIf blnHasChildPage Then
                StrScrType = "Y"
            Else
                StrScrType = "N"
            End If
            HdnScrType.Value = Trim(StrScrType)

            strScript = "<SCRIPT language='javascript'>objTB.Build('" & Trim(StrScrType) & "');objTB.fnChangeTBBtn('" & Trim(StrScrType) & "');</SCRIPT>"
            RegisterStartupScript("ChangeToPreTBAction", strScript)
        Catch
            Throw
        End Try
    End Sub

#End Region

#Region "Set Focus Code"
    ''' <summary>
    ''' The script focuses the element only when it is not disabled. Its key "focus" is the one
    ''' ProcClearAction checks before moving focus itself.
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
#End Region


#Region "Register Startup Script Procedures"

    ''' <summary>
    ''' strTaskGroup is emitted as raw JavaScript inside the script tag. The two keys let a normal
    ''' task and the default task both be registered in one request.
    ''' </summary>
    Private Sub ProcRegStartOMTask(ByVal strTaskGroup As String, Optional ByVal IsFromPB As Boolean = False)
        Try
            Dim strScript As String
            strScript = "<SCRIPT language='javascript'>" & strTaskGroup & "</SCRIPT>"
            If IsFromPB = False Then
                RegisterStartupScript("OMTask", strScript)
            Else
                RegisterStartupScript("DefaultOMTask", strScript)
            End If
        Catch
            Throw
        End Try
    End Sub

#End Region

#Region "Clear Control Properties Based on DataSet"

    ''' <summary>
    ''' Blanks seven columns of every TBLOMTASK row but keeps the rows. The parameter dsFlds hides
    ''' the page field of the same name inside this method.
    ''' </summary>
    Private Sub ProcClearOMTaskDS(ByRef dsFlds As DataSet)
        Try
            Dim intIndex As Integer
            For intIndex = 0 To dsFlds.Tables("TBLOMTASK").Rows.Count - 1
                With dsFlds.Tables("TBLOMTASK").Rows(intIndex)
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

#Region "Assign Captions to DS Procedure"

    ''' <summary>
    ''' Each view row's Name has the page name and one separator stripped (Mid is 1-based, starting
    ''' at Length+2). Page name "Page1.aspx" (10 chars) and Name "Page1.aspx_lblAmt" give "lblAmt".
    ''' The first PageCtlCaption of the matching DETAIL/Table node then gets the row's Value; names
    ''' with no node are skipped.
    ''' </summary>
    Private Sub ProcAsgnCaptn(ByRef xmlDoc As System.Xml.XmlDocument, ByVal DView As DataView)
        Try
            Dim intLoopCnt As Integer
            Dim xmlCaptnNodes As System.Xml.XmlNodeList
            Dim xmlPgCtlNm As System.Xml.XmlNode
            Dim StrPgCtlNmVal As String
            For intLoopCnt = 0 To DView.Count - 1
                StrPgCtlNmVal = "DETAIL/Table[PageCtlName='" & Mid(DView.Item(intLoopCnt).Item("Name"), StrOpenPageName.Length + 2) & "']/PageCtlName"
                xmlPgCtlNm = xmlDoc.SelectSingleNode(StrPgCtlNmVal)

                If Not IsNothing(xmlPgCtlNm) Then
                    xmlCaptnNodes = xmlPgCtlNm.ParentNode.SelectNodes("PageCtlCaption")
                    If xmlCaptnNodes.Count > 0 Then
                        xmlCaptnNodes.Item(0).InnerText = DView.Item(intLoopCnt).Item("Value")
                    End If
                End If
            Next
        Catch
            Throw
        End Try
    End Sub

#End Region

#Region "Generate Report Code"

    Private Sub ProcGenerateRpt(ByVal StrReportPath As String)
        Try
            ' Backslashes are doubled because the path sits inside a single-quoted JavaScript
            ' literal: "a\b" becomes "a\\b", which the browser reads back as "a\b".
            StrReportPath = StrReportPath.Replace("\", "\\")
            Dim strScript As String
            strScript = "<script language='javascript'>window.open('" & StrReportPath & "','OpenReport','width=450,height=400,menubar=yes,resizable=yes,status=no,location=no,titlebar=no,scrollbars=yes,modal=yes')</script>"
            RegisterStartupScript("OpenReport", strScript)
        Catch
            Throw
        End Try
    End Sub

#End Region

#Region " Assign Val to Caption "
    Private Sub ProcAsgnValToCaptn(ByRef xmlDoc As System.Xml.XmlDocument)
        Try
            Dim StrMasterId As String
            StrMasterId = FnRetPageHdnVal(HdnPageQryStrVal.Value, 1)
        Catch
            Throw
        End Try
    End Sub

#End Region

#End Region


End Class
