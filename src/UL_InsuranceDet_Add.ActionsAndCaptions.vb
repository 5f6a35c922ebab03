' Runs the toolbar actions of an insurance details entry page, builds its child menu and fills in
' its captions. Most action routines call a Fn routine that returns "-1" on success. Any other
' result passes the current toolbar code to FnShowMsgPage as a failure. On success, most routines
' reload fields from the dataset, prefix the toolbar code onto HDNDynTlBrChange, and set the
' ViewState flags ClrKeyFlds and ClrNonKeyFlds, which ProcClearAction later reads to decide what
' to wipe. Client-side work such as rebuilding the toolbar, setting focus and opening the report
' is done by registering startup scripts under fixed keys, so only the first registration of a key
' in a request takes effect.
Imports System.Xml
Partial Class UL_InsuranceDet_Add
    Inherits System.Web.UI.Page

#Region "User Defined Functions"
    ''' <summary>
    ''' Saves the record as a draft. On success both clear flags are set, so the next clear wipes
    ''' key and non-key fields. HdnErrMsgTxt is set to "-1" and message code "F" is shown.
    ''' </summary>
    Private Sub ProcDraftAction()
        Try
            Dim objSaveRet
            objSaveRet = FnSaveValues()
            ' The result is untyped, so this is a late-bound comparison. Any value other than "-1"
            ' is a failure, and ToolTxt is echoed to the message page with False.
            If Not objSaveRet = "-1" Then
                FnShowMsgPage(ToolTxt.Value.Trim, False)
            Else
                FnRetriveFromDs()

                ' Prepends the current toolbar code and a '#' separator. For example, ToolTxt "F"
                ' and a prior value "X" give "F#X".
                HDNDynTlBrChange.Value = ToolTxt.Value & "#" & HDNDynTlBrChange.Value

                ' These flags are read only by ProcClearAction. True means that group of controls
                ' is cleared on the next clear.
                ViewState("ClrKeyFlds") = True
                ViewState("ClrNonKeyFlds") = True
                HdnErrMsgTxt.Value = "-1"
                FnShowMsgPage("F", True)
            End If
        Catch
            Throw
        End Try
    End Sub
    ''' <summary>
    ''' Loads history values. Both flags are False, so a later clear keeps the loaded data on
    ''' screen. Buttons are enabled and focus goes to txtGetIt.
    ''' </summary>
    Private Sub ProcGetHistoryAction()
        Try
            Dim objGetHistoryVal
            objGetHistoryVal = FnGetHistoryValues()
            If Not objGetHistoryVal = "-1" Then
                FnShowMsgPage(ToolTxt.Value.Trim, False)
            Else
                FnRetriveFromDs()
                HDNDynTlBrChange.Value = ToolTxt.Value & "#" & HDNDynTlBrChange.Value
                ViewState("ClrKeyFlds") = False
                ViewState("ClrNonKeyFlds") = False
                ' The first argument is False here, whereas the draft and edit paths pass True.
                FnShowNonKeyFlds(False, True)
                FnEnableBtnCtls(True)
                SetFocus("txtGetIt")
            End If
        Catch
            Throw
        End Try
    End Sub

    ''' <summary>
    ''' Loads a saved draft into the form for further editing. It mirrors the history path but
    ''' passes True to FnShowNonKeyFlds and sets no focus.
    ''' </summary>
    Private Sub ProcGetDraftAction()
        Try
            Dim objGetDraftVal
            objGetDraftVal = FnGetDraftValues()
            If Not objGetDraftVal = "-1" Then
                FnShowMsgPage(ToolTxt.Value.Trim, False)
            Else
                FnRetriveFromDs()
                HDNDynTlBrChange.Value = ToolTxt.Value & "#" & HDNDynTlBrChange.Value

                ViewState("ClrKeyFlds") = False
                ViewState("ClrNonKeyFlds") = False
                FnShowNonKeyFlds(True, True)
                FnEnableBtnCtls(True)
            End If
        Catch
            Throw
        End Try
    End Sub

    ''' <summary>
    ''' Loads an unauthorised record for review. Key and sub-key controls are disabled so the
    ''' identifying fields cannot change, but the buttons stay enabled.
    ''' </summary>
    Private Sub ProcGetUnauthorised()
        Try
            Dim objGetVal
            objGetVal = FnGetUnauthorised()
            If Not objGetVal = "-1" Then
                FnShowMsgPage(ToolTxt.Value.Trim, False)
            Else
                FnRetriveFromDs()
                HDNDynTlBrChange.Value = ToolTxt.Value & "#" & HDNDynTlBrChange.Value

                ViewState("ClrKeyFlds") = False
                ViewState("ClrNonKeyFlds") = False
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
    ''' Follows the same save path as ProcDraftAction and differs only in reporting message code
    ''' "AP".
    ''' </summary>
    Private Sub ProcApprovalAction()
        Try
            Dim objSaveRet
            objSaveRet = FnSaveValues()
            If Not objSaveRet = "-1" Then
                FnShowMsgPage(ToolTxt.Value.Trim, False)
            Else
                FnRetriveFromDs()
                HDNDynTlBrChange.Value = ToolTxt.Value & "#" & HDNDynTlBrChange.Value

                ViewState("ClrKeyFlds") = True
                ViewState("ClrNonKeyFlds") = True
                HdnErrMsgTxt.Value = "-1"
                FnShowMsgPage("AP", True)
            End If
        Catch
            Throw
        End Try
    End Sub

    ''' <summary>
    ''' Follows the same save path as ProcDraftAction and reports message code "R".
    ''' </summary>
    Private Sub ProcRejectAction()
        Try
            Dim objSaveRet
            objSaveRet = FnSaveValues()
            If Not objSaveRet = "-1" Then
                FnShowMsgPage(ToolTxt.Value.Trim, False)
            Else
                FnRetriveFromDs()
                HDNDynTlBrChange.Value = ToolTxt.Value & "#" & HDNDynTlBrChange.Value

                ViewState("ClrKeyFlds") = True
                ViewState("ClrNonKeyFlds") = True
                HdnErrMsgTxt.Value = "-1"
                FnShowMsgPage("R", True)
            End If
        Catch
            Throw
        End Try
    End Sub

    ''' <summary>
    ''' Follows the same save path as ProcDraftAction and reports message code "CN".
    ''' </summary>
    Private Sub ProcConfirmAction()
        Try
            Dim objSaveRet
            objSaveRet = FnSaveValues()
            If Not objSaveRet = "-1" Then
                FnShowMsgPage(ToolTxt.Value.Trim, False)
            Else
                FnRetriveFromDs()
                HDNDynTlBrChange.Value = ToolTxt.Value & "#" & HDNDynTlBrChange.Value

                ViewState("ClrKeyFlds") = True
                ViewState("ClrNonKeyFlds") = True
                HdnErrMsgTxt.Value = "-1"
                FnShowMsgPage("CN", True)
            End If
        Catch
            Throw
        End Try
    End Sub

    ''' <summary>
    ''' Runs FnExecuteValues. Unlike the save paths, it neither reloads fields nor touches the
    ''' toolbar string or the clear flags.
    ''' </summary>
    Private Sub ProcExecuteAction()
        Try
            Dim objRetVal
            objRetVal = FnExecuteValues()
            If Not objRetVal = "-1" Then
                FnShowMsgPage(ToolTxt.Value.Trim, False)
            Else
                HdnErrMsgTxt.Value = "-1"
                FnShowMsgPage("E", True)
            End If
        Catch
            Throw
        End Try
    End Sub

    ''' <summary>
    ''' On success it opens the report whose location is in the URL column of the first
    ''' TBLCONTROLDEF row.
    ''' </summary>
    Private Sub ProcPrintAction()
        Try
            Dim objPrintVal
            objPrintVal = FnPrintValues()
            If Not objPrintVal = "-1" Then
                FnShowMsgPage(ToolTxt.Value.Trim, False)
            Else
                Dim DRead1 As DataRow
                ' Rows(0) needs at least one row. With an empty table the exception is rethrown to
                ' the caller.
                DRead1 = dsFlds.Tables("TBLCONTROLDEF").Rows(0)
                ProcGenerateRpt(DRead1("URL"))
                DRead1 = Nothing
                FnFocusToFirstCtl()
            End If
        Catch
            Throw
        End Try
    End Sub

    ''' <summary>
    ''' Deletes the record and reports code "D". The clear flags are left unchanged, so
    ''' ProcClearAction uses whatever the previous action set.
    ''' </summary>
    Private Sub ProcDeleteAction()
        Try
            Dim objDelRet As Object
            objDelRet = FnDeleteValues()
            If Not objDelRet = "-1" Then
                FnShowMsgPage(ToolTxt.Value.Trim, False)
            Else
                FnRetriveFromDs()
                HDNDynTlBrChange.Value = ToolTxt.Value & "#" & HDNDynTlBrChange.Value
                HdnErrMsgTxt.Value = "-1"
                FnShowMsgPage("D", True)
            End If
        Catch
            Throw
        End Try
    End Sub

    ''' <summary>
    ''' Resets the page to a blank state. It empties the status bar texts and their matching column
    ''' values, hides the child menu, forgets the focus target, the task group and the stored
    ''' toolbar action, and clears controls and dataset.
    ''' </summary>
    Private Sub ProcCancelAction()
        Try
            ' A child page does not clear the parent frame's controls.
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
            ' The session key is the second segment of HdnPageQryStrVal followed by
            ' "PrntTlBarAXN". Each screen therefore keeps its own stored toolbar action.
            Session(FnRetPageHdnVal(Me.HdnPageQryStrVal.Value, 2) & "PrntTlBarAXN") = Nothing
            ViewState("OMTaskGroup") = Nothing
            FnChangeColValues("evTaskName", "", False)

            FnClearCtls()
            FnClearDataset()
        Catch
            Throw
        End Try
    End Sub

    ''' <summary>
    ''' Clears key and non-key controls according to the flags set by the last action, then always
    ''' clears the dataset.
    ''' </summary>
    Private Sub ProcClearAction()
        Try
            If ViewState("ClrKeyFlds") = True Then
                FnClearKeyCtls()
                If Not IsChildPage Then FnClearParentFrmKeyCtls()
                ' Focus moves to the first control only if no "focus" script is registered yet, so
                ' an earlier SetFocus call in the same request wins.
                If Not IsStartupScriptRegistered("focus") Then FnFocusToFirstKCtl()
            End If
            If ViewState("ClrNonKeyFlds") = True Then
                FnClearCtls()
                If Not IsChildPage Then FnClearParentFrmCtls()
                If Not IsStartupScriptRegistered("focus") Then FnFocusToFirstCtl()
            End If
            FnClearDataset()
        Catch
            Throw
        End Try
    End Sub

    ''' <summary>
    ''' Loads the record for modification and shows non-key fields.
    ''' </summary>
    Private Sub ProcEditAction()
        Try
            Dim objRetVal
            objRetVal = FnRetValues()
            If Not objRetVal = "-1" Then
                FnShowMsgPage(ToolTxt.Value.Trim, False)
            Else
                FnRetriveFromDs()

                ' A record already modified ("Y") gets "D|Y:" inserted after the separator. For
                ' example, ToolTxt "M" and prior "abc" give "M#D|Y:abc".
                If FnRtnColValue("evRecModifiedStatus") = "Y" Then
                    HDNDynTlBrChange.Value = ToolTxt.Value & "#D|Y:" & HDNDynTlBrChange.Value
                Else
                    HDNDynTlBrChange.Value = ToolTxt.Value & "#" & HDNDynTlBrChange.Value
                End If
                ViewState("ClrKeyFlds") = False
                ViewState("ClrNonKeyFlds") = False
                FnShowNonKeyFlds(True, True)
            End If
        Catch
            Throw
        End Try
    End Sub

    ''' <summary>
    ''' Prepares a new entry. Own controls (and the parent frame's, on a non-child page) are cleared
    ''' before reloading defaults from the dataset.
    ''' </summary>
    Private Sub ProcAddAction()
        Try
            Dim objRetVal
            objRetVal = FnRetValues()
            If Not objRetVal = "-1" Then
                FnShowMsgPage(ToolTxt.Value.Trim, False)
            Else
                If Not IsChildPage Then FnClearParentFrmCtls()

                FnClearCtls()
                FnRetriveFromDs()
                HDNDynTlBrChange.Value = ToolTxt.Value & "#" & HDNDynTlBrChange.Value

                ' Key fields survive a later clear, but non-key fields are wiped.
                ViewState("ClrKeyFlds") = False
                ViewState("ClrNonKeyFlds") = True
                FnShowNonKeyFlds(True, True)
                FnEnableBtnCtls(True)
            End If
        Catch
            Throw
        End Try
    End Sub

    ''' <summary>
    ''' Opens the target page. Segments 1 to 4 of HdnPageQryStrVal become the MID, SCR, MPT and ACR
    ''' query values.
    ''' </summary>
    Private Sub ProcMainPgOpenAction()
        Try
            Dim StrModId As String = FnRetPageHdnVal(Me.HdnPageQryStrVal.Value, 1)
            Dim StrScrId As String = FnRetPageHdnVal(Me.HdnPageQryStrVal.Value, 2)
            Dim StrMPT As String = FnRetPageHdnVal(Me.HdnPageQryStrVal.Value, 3)
            Dim ACR As String = FnRetPageHdnVal(Me.HdnPageQryStrVal.Value, 4)
            Dim objRetVal = FnRetValues()
            If Not objRetVal = "-1" Then
                FnShowMsgPage(ToolTxt.Value.Trim, False)
                ' DoLdCMenu records whether the child menu should be loaded: "N" on failure and
                ' "Y" once the open succeeds.
                ViewState("DoLdCMenu") = "N"
            Else
                ' Entity columns and dataset fields are stored before the redirect so the opened
                ' page can read them.
                AsgnEntColintoStorage()
                AsgnDsfldsintoSession()
                ViewState("DoLdCMenu") = "Y"
                If IsChildPage Then
                    ' Passing False to Redirect does not end the response, so the request carries
                    ' on after this call. A child page adds CHILD=YES.
                    Response.Redirect(StrOpenPageName & "?ACR=" & ACR & "&MID=" & StrModId & "&SCR=" & StrScrId & "&MPT=" & StrMPT & "&SCRTYP=" & StrScrType & "&CHILD=YES", False)
                Else
                    Response.Redirect(StrOpenPageName & "?ACR=" & ACR & "&MID=" & StrModId & "&SCR=" & StrScrId & "&MPT=" & StrMPT & "&SCRTYP=" & StrScrType, False)
                End If
            End If
        Catch
            Throw
        End Try
    End Sub

    ''' <summary>
    ''' Shows the record read-only. ToolTxt is forced to "V", the toolbar is rebuilt, and all
    ''' controls except the buttons are disabled.
    ''' </summary>
    Private Sub ProcViewPgOpenAction()
        Try
            ToolTxt.Value = "V"
            FnChangeToPreTBAction()

            FnRetriveFromDs()
            HDNDynTlBrChange.Value = ToolTxt.Value & "#" & HDNDynTlBrChange.Value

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

    ''' <summary>
    ''' Chooses the screen type and registers a script that rebuilds the client toolbar for it.
    ''' </summary>
    Private Sub FnChangeToPreTBAction()
        Try
            Dim ScrType As String
            Dim StrScript As String

            ' A screen type stored in ViewState takes precedence. Otherwise it is "Y" when the
            ' page has a child page and "N" when it does not.
            If Not ViewState("ScrType") = Nothing Then
                ScrType = ViewState("ScrType")
            Else
                If blnHasChildPage Then
                    ScrType = "Y"
                Else
                    ScrType = "N"
                End If
            End If

            ' The same trimmed value is kept in HdnScrType so the client can read it.
            HdnScrType.Value = Trim(ScrType)

            ' Both objTB.Build and objTB.fnChangeTBBtn receive the same screen type code.
            StrScript = "<SCRIPT language='javascript'>objTB.Build('" & Trim(ScrType) & "');objTB.fnChangeTBBtn('" & Trim(ScrType) & "');</SCRIPT>"
            RegisterStartupScript("ChangeToPreTBAction", StrScript)
        Catch
            Throw
        End Try
    End Sub

    ''' <summary>
    ''' Registers a script under the "focus" key that focuses the named element only when it is not
    ''' disabled. ProcClearAction checks for this key.
    ''' </summary>
    Private Sub SetFocus(ByVal ctrl As String)
        Try
            Dim StrFocusScript As String
            StrFocusScript = "<SCRIPT language='javascript'>if (document.getElementById('" & ctrl & "').disabled == false){document.getElementById('" & ctrl & "').focus()};</SCRIPT>"
            RegisterStartupScript("focus", StrFocusScript)
        Catch
            Throw
        End Try
    End Sub

    ''' <summary>
    ''' Wraps the given JavaScript in a script block. The two keys let a normal task script and a
    ''' default one both be registered in one request.
    ''' </summary>
    Private Sub ProcRegStartOMTask(ByVal strTaskGroup As String, Optional ByVal IsFromPB As Boolean = False)
        Try
            Dim StrScript As String = "<SCRIPT language='javascript'>" & strTaskGroup & "</SCRIPT>"
            If Not IsFromPB Then
                RegisterStartupScript("OMTask", StrScript)
            Else
                RegisterStartupScript("DefaultOMTask", StrScript)
            End If
        Catch
            Throw
        End Try
    End Sub

    ''' <summary>
    ''' Blanks the seven control-state columns of every TBLOMTASK row but keeps the rows. With no
    ''' rows the loop runs from 0 to -1 and does nothing.
    ''' </summary>
    Private Sub ProcClearOMTaskDS(ByRef dsFlds As DataSet)
        Try
            Dim nRowCount As Integer = dsFlds.Tables("TBLOMTASK").Rows.Count - 1
            For rCount As Integer = 0 To nRowCount
                Dim objOMTask As DataRow
                objOMTask = dsFlds.Tables("TBLOMTASK").Rows(rCount)
                objOMTask("CTLID") = ""
                objOMTask("ENABLE") = ""
                objOMTask("VISIBLE") = ""
                objOMTask("READONLY") = ""
                objOMTask("ROWHIDE") = ""
                objOMTask("CLEARCTL") = ""
                objOMTask("FOCUSTOCTRL") = ""
                objOMTask = Nothing
            Next
        Catch
            Throw
        End Try
    End Sub

    ''' <summary>
    ''' Copies caption values from DView into the PageCtlCaption nodes of xmlDoc. Each row is
    ''' matched to a node by control name.
    ''' </summary>
    Private Sub ProcAsgnCaptn(ByRef xmlDoc As Xml.XmlDocument, ByVal DView As DataView)
        Dim strPrefix As String = FnRetPageHdnVal(HdnPageQryStrVal.Value, 1)
        Try
            ' An empty view gives -1 here, so the loop body never runs.
            Dim nRowCount As Integer = DView.Count - 1
            Dim nRow As Integer
            Dim xmlCapPtnNodLst As XmlNodeList
            Dim xmlCapPtnNod As XmlNode
            Dim strFindStr As String
            For nRow = 0 To nRowCount
                ' Mid drops the module prefix and one separator character. With prefix "ABC"
                ' (length 3) and Name "ABC_AgentName", Mid starts at 5 and gives "AgentName".
                strFindStr = "DETAIL/Table[PageCtlName='" &
                    Mid(DView(nRow)("Name"), strPrefix.Length + 2) & "']/PageCtlName"
                xmlCapPtnNod = xmlDoc.SelectSingleNode(strFindStr)
                ' Rows with no matching Table node, or whose node has no PageCtlCaption child, are
                ' skipped. Only the first caption node is written.
                If Not IsNothing(xmlCapPtnNod) Then
                    xmlCapPtnNodLst = xmlCapPtnNod.ParentNode.SelectNodes("PageCtlCaption")
                    If xmlCapPtnNodLst.Count > 0 Then
                        xmlCapPtnNodLst.Item(0).InnerText = DView(nRow)("Value")
                    End If
                End If
            Next
        Catch
            Throw
        End Try
    End Sub

    ''' <summary>
    ''' Fetches the child menu for the current toolbar action and binds it as nested XML to Xml2,
    ''' hiding Xml2 when there is nothing to show.
    ''' </summary>
    Private Sub ProcChildMenu(ByVal StrToolTxt As String)
        Try
            Dim DS As New DataSet
            Dim dsRel As DataRelation
            Dim ctr As Integer
            Dim nChildTabCount As Integer
            Dim strmenus As String
            Dim xmlmenus As New XmlDocument
            Dim strModid As String

            ' A MID query string value takes precedence over the first hidden-field segment.
            If Not Request.QueryString("MID") = "" Then
                strModid = Request.QueryString("MID")
            Else
                strModid = FnRetPageHdnVal(Me.HdnPageQryStrVal.Value, 1)
            End If

            With ObjOmMgr
                ' The first argument joins the user id, the screen id segment and a timestamp.
                DS = .FnGetChildMnuDetl(Session("evUsrId") + FnRetPageHdnVal(Me.HdnPageQryStrVal.Value, 2) +
                          FnDateTimeStamp(Global_asax.DateFormat), StrToolTxt, Session("evUsrId"),
                          strModid, Session("evJobRole"))

            End With

            DS.DataSetName = "menubars"
            If DS.Tables.Count > 0 Then
                DS.Tables(0).TableName = "menus"
                ' A first column named "Exit" in the first table means no menu. Xml2 is hidden and
                ' nothing else runs.
                If DS.Tables(0).Columns(0).ColumnName = "Exit" Then
                    Xml2.Visible = False
                    Exit Sub
                End If
            End If

            If DS.Tables.Count > 1 Then
                ' An empty second table also means no menu.
                If DS.Tables(1).Rows.Count = 0 Then
                    Xml2.Visible = False
                    Exit Sub
                End If

                DS.Tables(1).TableName() = "items"
                ' With constraints enabled, parent values in column 0 must be unique and every
                ' child value must exist in the parent, or adding the relation throws.
                dsRel = New DataRelation("items", DS.Tables(0).Columns(0), DS.Tables(1).Columns(0), True)
                DS.Relations.Add(dsRel)
                ' Nested relations make GetXml write each child row inside its parent element,
                ' which gives the menu tree its shape.
                dsRel.Nested = True
            End If

            nChildTabCount = DS.Tables.Count - 1
            For ctr = 1 To nChildTabCount
                ' Table 1, just named "items", is renamed here to "items1". Each deeper table is
                ' linked from its column 1 to the next table's column 0.
                DS.Tables(ctr).TableName() = "items" & CStr(ctr)
                If ctr + 1 <= DS.Tables.Count - 1 Then
                    ' The relation names "items1", "items2" and so on do not clash with the
                    ' "items" relation added earlier.
                    dsRel = New DataRelation(("items" & CStr(ctr)), DS.Tables(ctr).Columns(1), DS.Tables(ctr + 1).Columns(0), True)
                    DS.Relations.Add(dsRel)
                    dsRel.Nested = True
                End If
            Next

            strmenus = DS.GetXml()

            If DS.Tables.Count > 1 Then
                nChildTabCount = DS.Tables.Count - 1
                For ctr = 1 To nChildTabCount
                    ' Every level gets the same "items" element name so the menu markup is
                    ' uniform. The closing '>' in the pattern keeps "<items1>" from matching
                    ' "<items10>".
                    strmenus = Replace(strmenus, "<items" & ctr & ">", "<items>")
                    strmenus = Replace(strmenus, "</items" & ctr & ">", "</items>")
                Next
            End If

            ' With no tables at all, Xml2's visibility is left as it was.
            If DS.Tables.Count > 0 Then
                xmlmenus.LoadXml(strmenus)
                Xml2.Document = xmlmenus
                Xml2.Visible = True
            End If
        Catch
            Throw
        End Try
    End Sub

    Private Sub ProcGenerateRpt(ByVal StrReportPath As String)
        Try

            ' Backslashes are doubled so the path survives as a JavaScript string literal.
            StrReportPath = StrReportPath.Replace("\", "\\")
            ' The report opens in a named popup window called "OpenReport". Opening another report
            ' reuses that window.
            Dim StrScript As String = "<script language='javascript'>window.open('" & StrReportPath & "','OpenReport','width=450,height=400,menubar=yes,resizable=yes,status=no,location=no,titlebar=no,scrollbars=yes,modal=yes')</script>"
            RegisterStartupScript("OpenReport", StrScript)

        Catch
            Throw
        End Try
    End Sub
    ''' <summary>
    ''' Sets each label's text through FnAsgnCaptn from a default English text, a control key and a
    ''' resource looked up as "&lt;module id&gt;_&lt;key&gt;" in the current language.
    ''' </summary>
    Private Sub ProcAsgnValToCaptn(ByRef xmlDoc As Xml.XmlDocument)
        Try
            Dim StrModId As String = FnRetPageHdnVal(Me.HdnPageQryStrVal.Value, 1)
            LTXTPGCaption.Text = FnAsgnCaptn(xmlDoc, "Insurance Details", "PGCaption", objTdll.FNReadResource(StrModId & "_" & "PGCaption", strlang, "CAPTION"))
            LTXTAgentName.Text = FnAsgnCaptn(xmlDoc, "Customer Name", "AgentName", objTdll.FNReadResource(StrModId & "_" & "AgentName", strlang, "CAPTION"))
            LTXTBrID.Text = FnAsgnCaptn(xmlDoc, "Branch ID", "BrID", objTdll.FNReadResource(StrModId & "_" & "BrID", strlang, "CAPTION"))
            LTXTAgentID.Text = FnAsgnCaptn(xmlDoc, "File Number", "AgentID", objTdll.FNReadResource(StrModId & "_" & "AgentID", strlang, "CAPTION"))
            LTXTVALDTp.Text = FnAsgnCaptn(xmlDoc, "Valid Till", "JoinDate", objTdll.FNReadResource(StrModId & "_" & "JoinDate", strlang, "CAPTION"))
            LTXTPreAmtp.Text = FnAsgnCaptn(xmlDoc, "Premium Amount", "PreAmtp", objTdll.FNReadResource(StrModId & "_" & "PreAmtp", strlang, "CAPTION"))
            LTTDLstDtp.Text = FnAsgnCaptn(xmlDoc, "Last paid date", "ExpiryDate", objTdll.FNReadResource(StrModId & "_" & "ExpiryDate", strlang, "CAPTION"))
            LDOSanction.Text = FnAsgnCaptn(xmlDoc, "Date Of Sanction", "DOSn", objTdll.FNReadResource(StrModId & "_" & "DOSn", strlang, "CAPTION"))


            LTXTInsrnclif.Text = FnAsgnCaptn(xmlDoc, "Insurance - Life", "InsRnsLife", objTdll.FNReadResource(StrModId & "_" & "InsRnsLife", strlang, "CAPTION"))
            LTXTInsfor.Text = FnAsgnCaptn(xmlDoc, "Insured for", "INSFOR", objTdll.FNReadResource(StrModId & "_" & "INSFOR", strlang, "CAPTION"))
            LTXTInswith.Text = FnAsgnCaptn(xmlDoc, "Insured With", "INSWTH", objTdll.FNReadResource(StrModId & "_" & "INSWTH", strlang, "CAPTION"))
            LTXTPlcNo.Text = FnAsgnCaptn(xmlDoc, "Policy Number", "PLCNO", objTdll.FNReadResource(StrModId & "_" & "PLCNO", strlang, "CAPTION"))
            LTXTMATDT.Text = FnAsgnCaptn(xmlDoc, "Policy Maturity date", "PLCMATDT", objTdll.FNReadResource(StrModId & "_" & "PLCMATDT", strlang, "CAPTION"))
            LTXTMATamtp.Text = FnAsgnCaptn(xmlDoc, "Policy Maturity amount", "PLCMATAmt", objTdll.FNReadResource(StrModId & "_" & "PLCMATAmt", strlang, "CAPTION"))
            LTXTOthdetp.Text = FnAsgnCaptn(xmlDoc, "Other Details if any", "OTHDETP", objTdll.FNReadResource(StrModId & "_" & "OTHDETP", strlang, "CAPTION"))
            LTXTPropnm.Text = FnAsgnCaptn(xmlDoc, "Property in the Name of", "PropNmp", objTdll.FNReadResource(StrModId & "_" & "PropNmp", strlang, "CAPTION"))
            LTXTSanctioamt.Text = FnAsgnCaptn(xmlDoc, "Loan Amount Sanctioned", "LSnAmt", objTdll.FNReadResource(StrModId & "_" & "LSnAmt", strlang, "CAPTION"))
            LTXTVALDT.Text = FnAsgnCaptn(xmlDoc, "Valid Till", "VALDT", objTdll.FNReadResource(StrModId & "_" & "VALDT", strlang, "CAPTION"))
            LTXTPreAmt.Text = FnAsgnCaptn(xmlDoc, "Premium Amount", "PREAMT", objTdll.FNReadResource(StrModId & "_" & "PREAMT", strlang, "CAPTION"))
            LTXTLstPaidDt.Text = FnAsgnCaptn(xmlDoc, "Last paid date", "LSTPDT", objTdll.FNReadResource(StrModId & "_" & "LSTPDT", strlang, "CAPTION"))
            LTXTMATAMT.Text = FnAsgnCaptn(xmlDoc, "Policy Maturity Amount", "PLCMATAMT", objTdll.FNReadResource(StrModId & "_" & "PLCMATAMT", strlang, "CAPTION"))
            LTXTOthDet.Text = FnAsgnCaptn(xmlDoc, "Other Details If any", "OTHDET", objTdll.FNReadResource(StrModId & "_" & "OTHDET", strlang, "CAPTION"))
            LTXTINSProp.Text = FnAsgnCaptn(xmlDoc, "Insurance - Property", "INSPROP", objTdll.FNReadResource(StrModId & "_" & "INSPROP", strlang, "CAPTION"))
            ' INSFOR and INSWTH, like PLCMATDT further down, are reused from the life section. The
            ' life and property labels therefore get the same caption from xmlDoc and resources.
            LTXTInsforp.Text = FnAsgnCaptn(xmlDoc, "Insured for", "INSFOR", objTdll.FNReadResource(StrModId & "_" & "INSFOR", strlang, "CAPTION"))
            LTXTInswithp.Text = FnAsgnCaptn(xmlDoc, "Insured with", "INSWTH", objTdll.FNReadResource(StrModId & "_" & "INSWTH", strlang, "CAPTION"))
            LTXTPlcNop.Text = FnAsgnCaptn(xmlDoc, "Policy Number", "PLCNOP", objTdll.FNReadResource(StrModId & "_" & "PLCNOP", strlang, "CAPTION"))
            LTXTPlcMatDt.Text = FnAsgnCaptn(xmlDoc, "Policy Maturity Date", "PLCMATDT", objTdll.FNReadResource(StrModId & "_" & "PLCMATDT", strlang, "CAPTION"))
        Catch
            Throw
        End Try
    End Sub

#End Region

End Class
