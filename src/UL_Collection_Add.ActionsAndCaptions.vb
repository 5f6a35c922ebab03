' Handles the page's toolbar actions and the helpers that write captions, menus and startup
' scripts. Most Proc*Action routines call a matching Fn*Values function and compare its result
' with "-1". Any other result sends the current ToolTxt code to FnShowMsgPage with False. On "-1"
' the routine reloads controls through FnRetriveFromDs and records the action in HdnDynTlBrChange.
' Many also set the ViewState flags ClrKeyFlds and ClrNonKeyFlds, which ProcClearAction reads on a
' later request to decide which controls to empty. Client behaviour is added as startup scripts
' under fixed keys; a key already registered is not added twice.
Imports System.Web.UI
Imports System.Web.UI.WebControls
Imports System.Web.UI.HtmlControls
Imports System.Web
Imports System.Xml
Imports System.Data.SqlClient
Imports TTDataAccess.DataAccess
Imports TTDataAccess.clsDataServ
Imports OM_CustInfo.OM_WSClient
Imports DAL_CustInfo.DAL_Common

Partial Public Class UL_Collection_Add
    Inherits System.Web.UI.Page

    'Declaire ScrType as g/l for setting button permission in child page

#Region "Tool Bar "
    ''' <summary>
    ''' Saves through FnSaveValues. On "-1" it reloads, marks both key and non-key fields for the
    ''' next clear, and shows message code "F".
    ''' </summary>
    Private Sub ProcDraftAction()
        Dim RetValue As Object
        Try
            RetValue = FnSaveValues()
            ' RetValue is an Object, so this is a late-bound comparison with the string "-1". Any
            ' other value skips the reload.
            If RetValue <> "-1" Then
                FnShowMsgPage(ToolTxt.Value.Trim, False)
            Else
                FnRetriveFromDs()
                ' Puts the current toolbar code in front of the earlier chain with a "#"
                ' separator. For example, ToolTxt "A" and a previous value "X" give "A#X".
                HdnDynTlBrChange.Value = ToolTxt.Value & "#" & HdnDynTlBrChange.Value
                ' Setting both flags to True makes the next ProcClearAction empty key and non-key
                ' controls and move focus to the first control.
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
    ''' Loads history values and keeps them on screen: both clear flags are False. Non-key fields
    ''' are shown with a first argument of False, buttons are enabled, and focus goes to txtGetIt.
    ''' </summary>
    Private Sub ProcGetHistoryAction()
        Dim RetValue As Object
        Try
            RetValue = FnGetHistoryValues()
            If RetValue <> "-1" Then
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
            End If
        Catch
            Throw
        End Try
    End Sub
    ''' <summary>
    ''' Same flow as the history load, but FnShowNonKeyFlds gets True, True and focus is not moved.
    ''' </summary>
    Private Sub ProcGetDraftAction()
        Dim RetValue As Object
        Try
            RetValue = FnGetDraftValues()
            If RetValue <> "-1" Then
                FnShowMsgPage(ToolTxt.Value.Trim, False)
                Exit Sub
            Else
                FnRetriveFromDs()
                HdnDynTlBrChange.Value = ToolTxt.Value & "#" & HdnDynTlBrChange.Value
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
    ''' Loads an unauthorised record for display only. Key and sub-key controls are disabled, so the
    ''' loaded key cannot be edited before approval or rejection.
    ''' </summary>
    Private Sub ProcGetUnauthorised()
        Dim RetValue As Object
        Try
            RetValue = FnGetUnauthorised()
            If RetValue <> "-1" Then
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
        Catch
            Throw
        End Try
    End Sub
    ''' <summary>
    ''' Saves for approval. Unlike draft, reject and confirm, a non-"-1" result also empties the
    ''' controls and the dataset after the message is shown. On "-1" the message code is "AP".
    ''' </summary>
    Private Sub ProcApprovalAction()
        Dim RetValue As Object
        Try
            RetValue = FnSaveValues()
            If RetValue <> "-1" Then
                FnShowMsgPage(ToolTxt.Value.Trim, False)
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
        Catch
            Throw
        End Try
    End Sub
    ''' <summary>
    ''' Same save-and-report flow as ProcDraftAction, with message code "R".
    ''' </summary>
    Private Sub ProcRejectAction()
        Dim RetValue As Object
        Try
            RetValue = FnSaveValues()
            If RetValue <> "-1" Then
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
    ''' <summary>
    ''' Same save-and-report flow as ProcDraftAction, with message code "CN".
    ''' </summary>
    Private Sub ProcConfirmAction()
        Dim RetValue As Object
        Try
            RetValue = FnSaveValues()
            If RetValue <> "-1" Then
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
    Private Sub ProcExecuteAction()
        '********************************************************************************************
        'Purpose:   This Function will be called when user click the toolbar Exec.The current values of
        '           alphanumeric control will be saved corresponding to the currect stage in procflow.
        '********************************************************************************************
        Dim retvalue As Object
        Try
            retvalue = FnExecuteValues()
            If retvalue <> "-1" Then
                FnShowMsgPage(ToolTxt.Value.Trim, False)
            Else
                ' This path does not reload controls, change HdnDynTlBrChange or set the clear
                ' flags, so the screen stays as the user left it.
                HdnErrMsgTxt.Value = "-1"
                FnShowMsgPage("E", True)
            End If
        Catch
            Throw
        End Try
    End Sub
    ''' <summary>
    ''' On "-1" the report address is read from the URL column of the first TBLCONTROLDEF row, and
    ''' ProcGenerateRpt opens it in a pop-up. An empty table makes Rows(0) throw, and that error is
    ''' rethrown.
    ''' </summary>
    Private Sub ProcPrintAction()
        'Implementation of Tool bar Print Button
        Dim retvalue As Object
        Dim drDs As DataRow
        Try
            retvalue = FnPrintValues()
            If retvalue <> "-1" Then
                FnShowMsgPage(ToolTxt.Value.Trim, False)
            Else
                drDs = dsFlds.Tables("TBLCONTROLDEF").Rows(0)
                ProcGenerateRpt(drDs("URL"))
                drDs = Nothing
                FnFocusToFirstCtl()
            End If
        Catch
            Throw
        End Try
    End Sub
    ''' <summary>
    ''' Deletes through FnDeleteValues. The clear flags are left as the previous action set them, so
    ''' the next ProcClearAction behaves as that action set it up.
    ''' </summary>
    Private Sub ProcDeleteAction()
        Dim Retvalue As Object
        Try
            Retvalue = FnDeleteValues()
            If Retvalue <> "-1" Then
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

    ''' <summary>
    ''' Resets the page to its empty state. This covers the status-bar texts and the matching evRec
    ''' columns, the child menu, the stored parent toolbar action and the task group. Key, non-key
    ''' and dataset values are cleared too.
    ''' </summary>
    Private Sub ProcCancelAction()
        Try
            'Added to avoid Parent data clearing by cancel button in Child Page
            If IsChildPage = False Then
                FnClearParentFrmCtls()
                FnClearParentFrmKeyCtls()
            End If
            sbRecStatus.InnerText = ""
            sbRecModifiedStatus.InnerText = ""
            sbModifiedBy.InnerText = ""
            sbModifiedDate.InnerText = ""

            ' Each status text is blanked both on screen and in the column store through
            ' FnChangeColValues, so the two stay in step.
            FnChangeColValues("evRecStatus", "", False)
            FnChangeColValues("evRecModifiedStatus", "", False)
            FnChangeColValues("evModifiedBy", "", False)
            FnChangeColValues("evModifiedDate", "", False)

            Xml2.Visible = False
            ViewState("ClrKeyFlds") = True
            ViewState("ClrNonKeyFlds") = True
            ViewState("FocusToCtrl") = Nothing

            ' The session key is the second part of HdnPageQryStrVal followed by "PrntTlBarAXN",
            ' so each screen keeps its own stored parent action.
            Session(FnRetPageHdnVal(HdnPageQryStrVal.Value, 2) & "PrntTlBarAXN") = Nothing
            ViewState("OMTaskGroup") = Nothing
            FnChangeColValues("evTaskName", "", False)
            FnClearCtls()
            FnClearDataset()
            FnClearKeyCtls()
            FnShowNonKeyFlds(False, True)
        Catch
            Throw
        End Try
    End Sub
    ''' <summary>
    ''' Runs the clearing that earlier actions asked for through the ViewState flags, key controls
    ''' first and then non-key controls. The dataset is cleared whatever the flags say.
    ''' </summary>
    Private Sub ProcClearAction()
        Try
            If ViewState("ClrKeyFlds") = True Then
                FnClearKeyCtls()
                If IsChildPage = False Then FnClearParentFrmKeyCtls()
                ' SetFocus registers its script under the key "focus". When such a script is
                ' already registered, the first-control focus is skipped so the earlier focus
                ' target stays.
                If Not IsStartupScriptRegistered("focus") Then FnFocusToFirstKCtl()
            End If
            If ViewState("ClrNonKeyFlds") = True Then
                FnClearCtls()
                If IsChildPage = False Then FnClearParentFrmCtls()
                If Not IsStartupScriptRegistered("focus") Then FnFocusToFirstCtl()
            End If
            FnClearDataset()
        Catch
            Throw
        End Try
    End Sub
    ''' <summary>
    ''' Loads a record for editing. When evRecModifiedStatus is "Y", "D|Y:" is put after the
    ''' separator; for example ToolTxt "M" and previous "X" give "M#D|Y:X". When HDNDisableAll is
    ''' "Y", the non-key controls are then disabled again.
    ''' </summary>
    Private Sub ProcEditAction()
        Dim Retvalue As Object
        Try
            Retvalue = FnRetValues()
            If Retvalue <> "-1" Then
                FnShowMsgPage(ToolTxt.Value.Trim, False)
                Exit Sub
            Else

                FnRetriveFromDs()
                If FnRtnColValue("evRecModifiedStatus") = "Y" Then
                    HdnDynTlBrChange.Value = ToolTxt.Value & "#D|Y:" & HdnDynTlBrChange.Value
                Else
                    HdnDynTlBrChange.Value = ToolTxt.Value & "#" & HdnDynTlBrChange.Value
                End If
                ViewState("ClrKeyFlds") = False
                ViewState("ClrNonKeyFlds") = False
                FnShowNonKeyFlds(True, True)
                FnEnableBtnCtls(True)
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
    ''' Prepares a new entry. Non-key controls are emptied before FnRetriveFromDs refills them, so
    ''' old values are not carried over. Only non-key fields are flagged for the next clear, so the
    ''' entered key stays.
    ''' </summary>
    Private Sub ProcAddAction()
        Dim Retvalue As Object
        Try
            Retvalue = FnRetValues()
            If Retvalue <> "-1" Then
                FnShowMsgPage(ToolTxt.Value.Trim, False)
                Exit Sub
            Else
                If IsChildPage = False Then FnClearParentFrmCtls()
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
    ''' <summary>
    ''' Stores the page state, then opens the main page. The query values are the first four parts
    ''' of HdnPageQryStrVal, URL-encoded; child pages add CHILD=YES.
    ''' </summary>
    Private Sub ProcMainPgOpenAction()
        Dim StrMid, StrScr, StrMPT, strAcr As String
        Dim Retvalue As Object
        Try
            StrMid = HttpUtility.UrlEncode(FnRetPageHdnVal(HdnPageQryStrVal.Value, 1))
            StrScr = HttpUtility.UrlEncode(FnRetPageHdnVal(HdnPageQryStrVal.Value, 2))
            StrMPT = HttpUtility.UrlEncode(FnRetPageHdnVal(HdnPageQryStrVal.Value, 3))
            strAcr = HttpUtility.UrlEncode(FnRetPageHdnVal(HdnPageQryStrVal.Value, 4))
            Retvalue = FnRetValues()
            ' On failure DoLdCMenu becomes "N" and nothing is stored or redirected. Success sets
            ' it to "Y".
            If Retvalue <> "-1" Then
                FnShowMsgPage(ToolTxt.Value.Trim, False)
                ViewState("DoLdCMenu") = "N"
                Exit Sub
            End If
            ' Column values and the field dataset are saved before leaving, so the opened page can
            ' read them from storage and the session.
            AsgnEntColintoStorage()
            AsgnDsfldsintoSession()
            ViewState("DoLdCMenu") = "Y"
            If IsChildPage Then
                ' The False argument asks Redirect not to end the response, so the rest of the
                ' page lifecycle still runs after the redirect is set.
                Response.Redirect(StrOpenPageName & "?ACR=" & strAcr & "&MID=" & StrMid & "&SCR=" & StrScr & "&MPT=" & StrMPT & "&SCRTYP=" & StrScrType & "&CHILD=YES", False)
            Else
                Response.Redirect(StrOpenPageName & "?ACR=" & strAcr & "&MID=" & StrMid & "&SCR=" & StrScr & "&MPT=" & StrMPT & "&SCRTYP=" & StrScrType, False)
            End If
        Catch
            Throw
        End Try
    End Sub
    ''' <summary>
    ''' Forces the toolbar code to "V" and rebuilds the client toolbar. It then shows the loaded
    ''' record with all controls disabled and only the buttons enabled.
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
    ''' <summary>
    ''' The toolbar type comes from ViewState("ScrType") when set. Otherwise it is "Y" for a page
    ''' with a child page and "N" without one. The value is written to HdnScrType and passed to the
    ''' client toolbar's Build and fnChangeTBBtn calls.
    ''' </summary>
    Private Sub FnChangeToPreTBAction()
        Dim StrScript, ScrType As String
        Try
            If ViewState("ScrType") <> Nothing Then
                ScrType = ViewState("ScrType")
            Else
                If blnHasChildPage = True Then
                    ScrType = "Y"
                Else
                    ScrType = "N"
                End If
            End If
            HdnScrType.Value = Trim(ScrType)
            StrScript = "<SCRIPT language='javascript'>objTB.Build('" & Trim(ScrType) & "');objTB.fnChangeTBBtn('" & Trim(ScrType) & "');</SCRIPT>"
            RegisterStartupScript("ChangeToPreTBAction", StrScript)
        Catch
            Throw
        End Try
    End Sub
#End Region

#Region "Page Functions"
    ''' <summary>
    ''' The script focuses the element only if it is not disabled, so a disabled control causes no
    ''' client error. Its key "focus" is the one ProcClearAction checks.
    ''' </summary>
    Private Sub SetFocus(ByVal ctrl As String)
        Dim strFocus As String
        Try

            strFocus = "<SCRIPT language='javascript'>if (document.getElementById('" & ctrl & "').disabled == false){document.getElementById('" & ctrl & "').focus()};</SCRIPT>"
            RegisterStartupScript("focus", strFocus)
        Catch
            Throw
        End Try
    End Sub
    ''' <summary>
    ''' Wraps the given script text in a script block. The two keys let a task script and a default
    ''' task script both be registered in one response, but a second call with the same key adds
    ''' nothing.
    ''' </summary>
    Private Sub ProcRegStartOMTask(ByVal strTaskGroup As String, Optional ByVal IsFromPB As Boolean = False)
        Dim StrScript As String
        Try
            StrScript = "<SCRIPT language='javascript'>" & strTaskGroup & "</SCRIPT>"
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
    ''' Blanks the seven behaviour columns in each TBLOMTASK row and keeps the rows themselves. An
    ''' empty table leaves nothing to change.
    ''' </summary>
    Private Sub ProcClearOMTaskDS(ByRef dsFlds As DataSet)
        Dim drDs As DataRow
        Dim intCnt As Integer
        Try
            For intCnt = 0 To dsFlds.Tables("TBLOMTASK").Rows.Count - 1 Step 1
                drDs = dsFlds.Tables("TBLOMTASK").Rows(intCnt)
                drDs("CTLID") = ""
                drDs("ENABLE") = ""
                drDs("VISIBLE") = ""
                drDs("READONLY") = ""
                drDs("ROWHIDE") = ""
                drDs("CLEARCTL") = ""
                drDs("FOCUSTOCTRL") = ""
                drDs = Nothing
            Next
        Catch
            Throw
        End Try
    End Sub
    Private Sub ProcAsgnCaptn(ByRef xmlDoc As XmlDocument, ByVal DView As DataView)
        Dim intCnt As Integer
        Dim xmlNode As XmlNode
        Dim xmlNList As XmlNodeList
        Dim PageCtlNm As String
        Try
            For intCnt = 0 To DView.Count - 1
                ' Mid is 1-based, so starting at length + 2 drops the screen-type prefix and one
                ' separator. For example, type "AB" and Name "AB_Purpose" look up "Purpose".
                PageCtlNm = "DETAIL/Table[PageCtlName='" & Mid(DView.Item(intCnt)("Name"), StrScrType.Length + 2) & "']/PageCtlName"
                xmlNode = xmlDoc.SelectSingleNode(PageCtlNm)
                If Not IsNothing(xmlNode) Then
                    xmlNList = xmlNode.ParentNode.SelectNodes("PageCtlCaption")
                    ' Only the first PageCtlCaption under the matching Table node is overwritten.
                    ' Controls with no matching node or no caption are skipped.
                    If xmlNList.Count > 0 Then xmlNList.Item(0).InnerText = DView.Item(intCnt)("Value")
                End If
            Next
        Catch
            Throw
        End Try
    End Sub
    ''' <summary>
    ''' Asks the service for the child menu of the given toolbar action and turns the result into
    ''' nested XML for the Xml2 control. The menu is hidden when the service signals no menu or
    ''' returns no items.
    ''' </summary>
    Private Sub ProcChildMenu(ByVal StrToolTxt As String)
        Dim Ds As New DataSet
        Dim relation As DataRelation
        Dim tab, i As Integer
        Dim StrMID, XmlStr As String
        Dim xmlMenuDoc As New XmlDocument
        Dim Str As DateTime
        Dim ddtime As TimeSpan
        Dim Dt As DateTime

        Try
            ' The menu id comes from the query string when present; otherwise it comes from the
            ' first part of HdnPageQryStrVal.
            If Request.QueryString("MID") <> "" Then
                StrMID = Request.QueryString("MID")
            Else
                StrMID = FnRetPageHdnVal(HdnPageQryStrVal.Value, 1)
            End If
            Dt = Now()
            Str = Dt
            ddtime = Str.TimeOfDay
            ' The first argument joins the user id, the screen part, the formatted date, two
            ' spaces and the time of day.
            Ds = ObjOmMgr.FnGetChildMnuDetl(Session.Item("evUsrId") + FnRetPageHdnVal(HdnPageQryStrVal.Value, 2) + Format(Dt.Date, Global_asax.DateFormat) + "  " + ddtime.ToString, StrToolTxt, Session.Item("evUsrId"), StrMID, Session.Item("evJobRole"))
            Ds.DataSetName = "menubars"
            If Ds.Tables.Count > 0 Then
                Ds.Tables(0).TableName = "menus"
                ' A first column named "Exit" is the service's signal that there is no menu, so
                ' the control is hidden.
                If Ds.Tables(0).Columns(0).ColumnName = "Exit" Then
                    Xml2.Visible = False
                    Exit Sub
                End If
            End If
            If Ds.Tables.Count > 1 Then
                If Ds.Tables(1).Rows.Count = 0 Then
                    Xml2.Visible = False
                    Exit Sub
                Else
                    Ds.Tables(1).TableName = "items"
                    ' The first table's first column is linked to the second table's first column
                    ' as a nested relation, so items are written inside their menus.
                    relation = New DataRelation("items", Ds.Tables(0).Columns(0), Ds.Tables(1).Columns(0), True)
                    Ds.Relations.Add(relation)
                    relation.Nested = True
                End If
            End If
            tab = Ds.Tables.Count - 1
            ' Renames tables 1 to N to items1 to itemsN. Each table's second column is linked to
            ' the next table's first column, nesting each level inside the one above.
            For i = 1 To tab Step 1
                Ds.Tables(i).TableName = "items" & i
                If i + 1 <= Ds.Tables.Count - 1 Then
                    relation = New DataRelation("items" & i, Ds.Tables(i).Columns(1), Ds.Tables(i + 1).Columns(0), True)
                    Ds.Relations.Add(relation)
                    relation.Nested = True
                End If
            Next
            XmlStr = Ds.GetXml
            If Ds.Tables.Count > 1 Then
                tab = Ds.Tables.Count - 1
                For i = 1 To tab
                    ' The numbered tags are then renamed back to plain items, so every level has
                    ' the same element name. For example, an items2 element becomes items.
                    XmlStr = Replace(XmlStr, "<items" & i & ">", "<items>")
                    XmlStr = Replace(XmlStr, "</items" & i & ">", "</items>")
                Next
            End If
            If Ds.Tables.Count > 0 Then
                xmlMenuDoc.LoadXml(XmlStr)
                Xml2.Document = xmlMenuDoc
                Xml2.Visible = True
            End If
        Catch
            Throw
        End Try

    End Sub
    ''' <summary>
    ''' Backslashes are doubled because the path goes inside a JavaScript string literal; "a\b"
    ''' becomes "a\\b" and the browser reads one backslash. The pop-up is always opened with the
    ''' window name OpenReport.
    ''' </summary>
    Private Sub ProcGenerateRpt(ByVal StrReportPath As String)
        Dim StrScript As String
        Try
            StrReportPath = StrReportPath.Replace("\", "\\")
            StrScript = "<script language='javascript'>window.open('" & StrReportPath & "','OpenReport','width=450,height=400,menubar=yes,resizable=yes,status=no,location=no,titlebar=no,scrollbars=yes,modal=yes')</script>"
            RegisterStartupScript("OpenReport", StrScript)
        Catch
            Throw
        End Try
    End Sub
    Private Sub ProcAsgnValToCaptn(ByRef xmlDoc As XmlDocument)
        Dim StrScrPrfx As String
        Try
            ' The first part of HdnPageQryStrVal is the resource prefix, so a caption key looks
            ' like prefix + "_Purpose".
            StrScrPrfx = FnRetPageHdnVal(HdnPageQryStrVal.Value, 1)
            ' Each label gets its text from FnAsgnCaptn, which is given the default text, the XML
            ' key and the resource text in the current language.
            LTXTPGCaption.Text = FnAsgnCaptn(xmlDoc, "Collection Report", "PGCaption", objTdll.FNReadResource(StrScrPrfx & "_PGCaption", strlang, "CAPTION"))
            LCBOPurpose.Text = FnAsgnCaptn(xmlDoc, "Purpose", "Purpose", objTdll.FNReadResource(StrScrPrfx & "_Purpose", strlang, "CAPTION"))
            LFILFilePath.Text = FnAsgnCaptn(xmlDoc, "FilePath", "FilePath", objTdll.FNReadResource(StrScrPrfx & "_FilePath", strlang, "CAPTION"))
        Catch
            Throw
        End Try
    End Sub
#End Region

End Class
