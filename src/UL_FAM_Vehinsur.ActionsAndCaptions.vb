' Runs the toolbar actions of a web form and the helpers they share. Most action handlers call one
' data function (FnSaveValues, FnRetValues, FnDeleteValues and so on), treat a return of "-1" as
' success and pass anything else to FnShowMsgPage with the current ToolTxt code. On success most
' of them reload controls through FnRetriveFromDs, put the action code in front of
' HDNDynTlBrChange, and set the ViewState flags ClrKeyFlds and ClrNonKeyFlds, which
' ProcClearAction later reads to decide what to clear. Client-side effects such as focus, toolbar
' rebuild, report window and task scripts are sent as startup scripts under fixed keys; ASP.NET
' keeps only the first script registered under a key in a request. ProcChildMenu turns a menu
' DataSet into nested XML for the Xml2 control, and ProcAsgnCaptn rewrites captions in an XML
' document.
Imports System.Web.UI
Imports System.Web.UI.WebControls
Imports System.Web.UI.HtmlControls
Imports System.Data
Imports System.Xml
Imports System.Math

Partial Public Class UL_FAM_Vehinsur
    Inherits System.Web.UI.Page

#Region "PageVariables"

#End Region
#Region "PageControls"

#End Region
#Region "PageProcedures"
    ''' <summary>
    ''' Reloads per-request values from session: the language, the business date shown in the
    ''' header, today's server date, a reset modify status, and the screen type from the SCRTYP
    ''' query string.
    ''' </summary>
    Private Sub ProcRefreshSessions()
        Try
            ' The user's browser language is preferred, and the branch default language is used
            ' only when none is stored.
            If Not IsNothing(Session("evUsrBrwLang")) Then
                strlang = Session("evUsrBrwLang")
            Else
                strlang = Session("evBrDefLangId")
            End If
            tdBusDt.InnerText = Session("evBusnsDt")
            sbDatePnl.InnerText = Now.Date
            FnRecModifyStatus(False)
            StrScrType = Request.QueryString("SCRTYP")
        Catch Exp As Exception
            Throw Exp
        Finally
        End Try
    End Sub
    ''' <summary>
    ''' HdnPageQryStrVal holds positional values: 1 is the menu ID, 2 the screen ID and 3 the menu
    ''' path, and ProcMainPgOpenAction also reads position 4.
    ''' </summary>
    Private Sub ProcAsgnEntValues()

        Try
            HdnMenuID.Value = FnRetPageHdnVal(HdnPageQryStrVal.Value, 1)
            HdnScreenID.Value = FnRetPageHdnVal(HdnPageQryStrVal.Value, 2)
            tdMenuPath.InnerText = FnRetPageHdnVal(HdnPageQryStrVal.Value, 3)
            tdBankName.InnerText = Session("evBnkName") & "-" & Session("evBrName")
            LBLCmpName.Text = Session("evCmpName")
            tdPrdDesc.InnerText = Session("evPrdDesc")
            ' The user appears as id[role]; for example user "U1" with role "CLERK" shows as
            ' "U1[CLERK]".
            sbUsrPnl.InnerText = Session("evUsrId") & "[" & Session("evJobRole") & "]"

        Catch Exp As Exception
            Throw Exp
        Finally
        End Try
    End Sub
    ''' <summary>
    ''' Saves with FnSaveValues. On success it reloads the form, flags key and non-key fields for
    ''' clearing, sets HdnErrMsgTxt to "-1" and shows message code "F".
    ''' </summary>
    Private Sub ProcDraftAction()
        Try
            Dim outParam As Object
            outParam = FnSaveValues()
            ' Any result other than "-1", error codes included, is reported with the current
            ' toolbar code and the False flag.
            If (outParam <> "-1") Then
                FnShowMsgPage(ToolTxt.Value.Trim, False)
            Else
                FnRetriveFromDs()
                ' Action codes build up newest first, joined by "#"; for example code "A" in front
                ' of an existing "X|Y" gives "A#X|Y".
                HDNDynTlBrChange.Value = ToolTxt.Value + "#" + HDNDynTlBrChange.Value
                ' ProcClearAction reads these two flags later to decide whether key and non-key
                ' controls are cleared.
                ViewState("ClrKeyFlds") = True
                ViewState("ClrNonKeyFlds") = True
                HdnErrMsgTxt.Value = "-1"
                FnShowMsgPage("F", True)
            End If
        Catch Exp As Exception
            Throw Exp
        Finally
        End Try
    End Sub
    ''' <summary>
    ''' Loads history with FnGetHistoryValues and keeps every field, since neither clear flag is
    ''' set. It shows non-key fields with (False, True), enables the buttons and focuses txtGetIt.
    ''' </summary>
    Private Sub ProcGetHistoryAction()
        Try
            Dim outParam As Object
            outParam = FnGetHistoryValues()
            If (outParam <> "-1") Then
                FnShowMsgPage(ToolTxt.Value.Trim, False)
            Else
                FnRetriveFromDs()
                HDNDynTlBrChange.Value = ToolTxt.Value + "#" + HDNDynTlBrChange.Value
                ViewState("ClrKeyFlds") = False
                ViewState("ClrNonKeyFlds") = False
                FnShowNonKeyFlds(False, True)
                FnEnableBtnCtls(True)
                SetFocus("txtGetIt")
            End If
        Catch Exp As Exception
            Throw Exp
        Finally
        End Try
    End Sub
    ''' <summary>
    ''' Same as the history action except that it uses FnGetDraftValues, calls
    ''' FnShowNonKeyFlds(True, True) and sets no focus.
    ''' </summary>
    Private Sub ProcGetDraftAction()
        Try
            Dim outParam As Object
            outParam = FnGetDraftValues()
            If (outParam <> "-1") Then
                FnShowMsgPage(ToolTxt.Value.Trim, False)
            Else
                FnRetriveFromDs()
                HDNDynTlBrChange.Value = ToolTxt.Value + "#" + HDNDynTlBrChange.Value
                ViewState("ClrKeyFlds") = False
                ViewState("ClrNonKeyFlds") = False
                FnShowNonKeyFlds(True, True)
                FnEnableBtnCtls(True)
            End If
        Catch Exp As Exception
            Throw Exp
        Finally
        End Try
    End Sub
    ''' <summary>
    ''' Like the history action, but it also disables the key and sub-key controls after loading, so
    ''' the record's key cannot be edited here.
    ''' </summary>
    Private Sub ProcGetUnauthorised()
        Try
            Dim outParam As Object
            outParam = FnGetUnauthorised()
            If (outParam <> "-1") Then
                FnShowMsgPage(ToolTxt.Value.Trim, False)
            Else
                FnRetriveFromDs()
                HDNDynTlBrChange.Value = ToolTxt.Value + "#" + HDNDynTlBrChange.Value
                ViewState("ClrKeyFlds") = False
                ViewState("ClrNonKeyFlds") = False
                FnShowNonKeyFlds(False, False)
                FnEnableKeyCtls(False)
                FnEnableSubKeyCtls(False)
                FnEnableBtnCtls(True)
                SetFocus("txtGetIt")
            End If
        Catch Exp As Exception
            Throw Exp
        Finally
        End Try
    End Sub
    ''' <summary>
    ''' Differs from ProcDraftAction only in message code "AP".
    ''' </summary>
    Private Sub ProcApprovalAction()
        Try
            Dim outParam As Object
            outParam = FnSaveValues()
            If (outParam <> "-1") Then
                FnShowMsgPage(ToolTxt.Value.Trim, False)
            Else
                FnRetriveFromDs()
                HDNDynTlBrChange.Value = ToolTxt.Value + "#" + HDNDynTlBrChange.Value
                ViewState("ClrKeyFlds") = True
                ViewState("ClrNonKeyFlds") = True
                HdnErrMsgTxt.Value = "-1"
                FnShowMsgPage("AP", True)
            End If
        Catch Exp As Exception
            Throw Exp
        Finally
        End Try
    End Sub
    ''' <summary>
    ''' Differs from ProcDraftAction only in message code "R".
    ''' </summary>
    Private Sub ProcRejectAction()
        Try
            Dim outParam As Object
            outParam = FnSaveValues()
            If (outParam <> "-1") Then
                FnShowMsgPage(ToolTxt.Value.Trim, False)
            Else
                FnRetriveFromDs()
                HDNDynTlBrChange.Value = ToolTxt.Value + "#" + HDNDynTlBrChange.Value
                ViewState("ClrKeyFlds") = True
                ViewState("ClrNonKeyFlds") = True
                HdnErrMsgTxt.Value = "-1"
                FnShowMsgPage("R", True)
            End If
        Catch Exp As Exception
            Throw Exp
        Finally
        End Try
    End Sub
    ''' <summary>
    ''' Differs from ProcDraftAction only in message code "CN".
    ''' </summary>
    Private Sub ProcConfirmAction()
        Try
            Dim outParam As Object
            outParam = FnSaveValues()
            If (outParam <> "-1") Then
                FnShowMsgPage(ToolTxt.Value.Trim, False)
            Else
                FnRetriveFromDs()
                HDNDynTlBrChange.Value = ToolTxt.Value + "#" + HDNDynTlBrChange.Value
                ViewState("ClrKeyFlds") = True
                ViewState("ClrNonKeyFlds") = True
                HdnErrMsgTxt.Value = "-1"
                FnShowMsgPage("CN", True)
            End If
        Catch Exp As Exception
            Throw Exp
        Finally
        End Try
    End Sub
    ''' <summary>
    ''' On success it neither reloads controls nor changes the clear flags or HDNDynTlBrChange; it
    ''' only reports message code "E".
    ''' </summary>
    Private Sub ProcExecuteAction()
        Try

            Dim outParam As Object
            outParam = FnExecuteValues()
            If (outParam <> "-1") Then
                FnShowMsgPage(ToolTxt.Value.Trim, False)
            Else
                HdnErrMsgTxt.Value = "-1"
                FnShowMsgPage("E", True)
            End If
        Catch Exp As Exception
            Throw Exp
        Finally
        End Try
    End Sub
    ''' <summary>
    ''' On success it opens the report whose address is in the URL column of the first TBLCONTROLDEF
    ''' row. If that table has no rows, the exception is rethrown.
    ''' </summary>
    Private Sub ProcPrintAction()
        Try
            Dim outParam As Object
            outParam = FnPrintValues()
            If (outParam <> "-1") Then
                FnShowMsgPage(ToolTxt.Value.Trim, False)
            Else
                Dim DrNew As DataRow
                DrNew = dsFlds.Tables("TBLCONTROLDEF").Rows(0)
                ProcGenerateRpt(DrNew("URL"))
                FnFocusToFirstCtl()
            End If
        Catch Exp As Exception
            Throw Exp
        Finally
        End Try
    End Sub
    ''' <summary>
    ''' Reloads and records the action code, but leaves ClrKeyFlds and ClrNonKeyFlds unchanged, so a
    ''' later ProcClearAction uses whatever flags the previous action set.
    ''' </summary>
    Private Sub ProcDeleteAction()
        Try

            Dim outParam As Object
            outParam = FnDeleteValues()
            If (outParam <> "-1") Then
                FnShowMsgPage(ToolTxt.Value.Trim, False)
            Else
                FnRetriveFromDs()
                HDNDynTlBrChange.Value = ToolTxt.Value + "#" + HDNDynTlBrChange.Value
                HdnErrMsgTxt.Value = "-1"
                FnShowMsgPage("D", True)
            End If
        Catch Exp As Exception
            Throw Exp
        Finally
        End Try
    End Sub
    ''' <summary>
    ''' Returns the form to its empty start state: controls, key controls, status bar, child menu,
    ''' focus request, task group and this screen's saved session value are all reset.
    ''' </summary>
    Private Sub ProcCancelAction()
        Try


            'Clear all Controls
            'Clear Key Fields only for main Page
            If Not IsChildPage Then
                FnClearParentFrmCtls()
                FnClearParentFrmKeyCtls()
            End If

            ' Status-bar texts are blanked together with the stored column values of the same
            ' names, so the two stay in step.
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
            ' The session key is the screen ID (position 2) followed by "PrntTlBarAXN", so only
            ' this screen's entry is removed.
            Session(FnRetPageHdnVal(HdnPageQryStrVal.Value, 2) + "PrntTlBarAXN") = Nothing
            ViewState("OMTaskGroup") = Nothing
            FnChangeColValues("evTaskName", "", False)

            ' Controls are cleared before the dataset and key controls after it; the non-key field
            ' display is reset last.
            FnClearCtls()
            FnClearDataset()
            FnClearKeyCtls()
            FnShowNonKeyFlds(False, True)
        Catch Exp As Exception
            Throw Exp
        Finally
        End Try
    End Sub
    ''' <summary>
    ''' Acts on the flags left by the previous action. Focus moves only if no "focus" script is
    ''' registered yet in this request, so an earlier SetFocus call, such as txtGetIt, is kept.
    ''' </summary>
    Private Sub ProcClearAction()
        Try

            ' When no action has set the flag, the ViewState value is Nothing, which compares as
            ' False, so neither block runs, but the dataset is still cleared.
            If ViewState("ClrKeyFlds") = True Then
                FnClearKeyCtls()
                If Not IsChildPage Then FnClearParentFrmKeyCtls()
                If Not IsStartupScriptRegistered("focus") Then FnFocusToFirstKCtl()
            End If
            If ViewState("ClrNonKeyFlds") = True Then
                FnClearCtls()
                If Not IsChildPage Then FnClearParentFrmCtls()
                If Not IsStartupScriptRegistered("focus") Then FnFocusToFirstCtl()
            End If
            FnClearDataset()
        Catch Exp As Exception
            Throw Exp
        Finally
        End Try
    End Sub
    ''' <summary>
    ''' Loads the record with FnRetValues and keeps all fields, since neither clear flag is set.
    ''' </summary>
    Private Sub ProcEditAction()
        Try

            Dim outParam As Object
            outParam = FnRetValues()
            If (outParam <> "-1") Then
                FnShowMsgPage(ToolTxt.Value.Trim, False)
            Else
                FnRetriveFromDs()

                ' A modified record adds "D|Y:" after the "#"; for example code "M" with an
                ' existing "X" gives "M#D|Y:X".
                If FnRtnColValue("evRecModifiedStatus") = "Y" Then
                    HDNDynTlBrChange.Value = ToolTxt.Value + "#" + "D|Y:" + HDNDynTlBrChange.Value
                Else
                    HDNDynTlBrChange.Value = ToolTxt.Value + "#" + HDNDynTlBrChange.Value
                End If

                ViewState("ClrKeyFlds") = False
                ViewState("ClrNonKeyFlds") = False
                FnShowNonKeyFlds(True, True)
            End If
        Catch Exp As Exception
            Throw Exp
        Finally
        End Try
    End Sub
    ''' <summary>
    ''' Clears the form before reloading from the dataset. Key fields are kept on a later clear and
    ''' non-key fields are flagged for clearing.
    ''' </summary>
    Private Sub ProcAddAction()
        Try

            Dim outParam As Object
            outParam = FnRetValues()
            If (outParam <> "-1") Then
                FnShowMsgPage(ToolTxt.Value.Trim, False)
            Else
                If Not IsChildPage Then FnClearParentFrmCtls()
                FnClearCtls()
                FnRetriveFromDs()
                HDNDynTlBrChange.Value = ToolTxt.Value + "#" + HDNDynTlBrChange.Value
                ViewState("ClrKeyFlds") = False
                ViewState("ClrNonKeyFlds") = True
                FnShowNonKeyFlds(True, True)
                FnEnableBtnCtls(True)
            End If
        Catch Exp As Exception
            Throw Exp
        Finally
        End Try
    End Sub
    ''' <summary>
    ''' Checks the record with FnRetValues and on success opens the next page with the four
    ''' positional values in its query string. DoLdCMenu records "Y" or "N" depending on the
    ''' outcome.
    ''' </summary>
    Private Sub ProcMainPgOpenAction()
        Try
            Dim strMnuID As String
            Dim strMnuPath As String
            Dim strScrID As String
            Dim strACR As String
            Dim outParam As Object
            strMnuID = FnRetPageHdnVal(HdnPageQryStrVal.Value, 1)
            strScrID = FnRetPageHdnVal(HdnPageQryStrVal.Value, 2)
            strMnuPath = FnRetPageHdnVal(HdnPageQryStrVal.Value, 3)
            strACR = FnRetPageHdnVal(HdnPageQryStrVal.Value, 4)
            outParam = FnRetValues()
            If (outParam <> "-1") Then
                FnShowMsgPage(ToolTxt.Value.Trim, False)
                ViewState("DoLdCMenu") = "N"
            Else
                ' Entity columns and dataset fields are stored first, because the redirected page
                ' is a new request and sees only what was kept in storage or session.
                AsgnEntColintoStorage()
                AsgnDsfldsintoSession()
                ViewState("DoLdCMenu") = "Y"
                If IsChildPage Then
                    ' Passing False to Redirect does not end the response, so no
                    ' ThreadAbortException reaches the Catch and the rest of the page lifecycle
                    ' still runs.
                    Response.Redirect(StrOpenPageName + "?ACR=" + strACR + "&MID=" + strMnuID + _
                       "&SCR=" + strScrID + "&MPT=" + strMnuPath + _
                       "&SCRTYP=" & StrScrType & "&CHILD=YES", False)
                Else
                    Response.Redirect(StrOpenPageName + "?ACR=" + strACR + "&MID=" + strMnuID + _
                                       "&SCR=" + strScrID + "&MPT=" + strMnuPath + "&SCRTYP=" & StrScrType, False)
                End If
            End If
        Catch Exp As Exception
            Throw Exp
        Finally
        End Try
    End Sub
    ''' <summary>
    ''' Forces view mode with code "V", rebuilds the toolbar, reloads values, disables controls and
    ''' sub-controls, keeps the buttons enabled and focuses txtGetIt.
    ''' </summary>
    Private Sub ProcViewPgOpenAction()
        Try
            ToolTxt.Value = "V"
            FnChangeToPreTBAction()
            FnRetriveFromDs()
            HDNDynTlBrChange.Value = ToolTxt.Value + "#" + HDNDynTlBrChange.Value
            ViewState("ClrKeyFlds") = False
            ViewState("ClrNonKeyFlds") = False
            FnShowNonKeyFlds(True, False)
            FnEnableCtls(False)
            FnEnableSubCtls(False)
            FnEnableBtnCtls(True)
            SetFocus("txtGetIt")
        Catch Exp As Exception
            Throw Exp
        Finally
        End Try
    End Sub
    ''' <summary>
    ''' The local StrScrType shadows the page-level field set in ProcRefreshSessions, so that field
    ''' is not changed here.
    ''' </summary>
    Private Sub FnChangeToPreTBAction()
        Try
            Dim strTBScript As String
            Dim StrScrType As String
            ' An empty string stored in ScrType compares equal to Nothing, so it falls through to
            ' the child-page test, which gives "Y" or "N".
            If ViewState("ScrType") <> Nothing Then
                StrScrType = ViewState("ScrType")
            ElseIf blnHasChildPage Then
                StrScrType = "Y"
            Else
                StrScrType = "N"
            End If
            HdnScrType.Value = Trim(StrScrType)
            ' For type "Y" the script runs objTB.Build('Y') and then objTB.fnChangeTBBtn('Y') in
            ' the browser.
            strTBScript = "<SCRIPT language='javascript'>objTB.Build('" _
                                & Trim(StrScrType) & "');" _
                                 & "objTB.fnChangeTBBtn('" & Trim(StrScrType) & "');" & "</SCRIPT>"
            RegisterStartupScript("ChangeToPreTBAction", strTBScript)
        Catch Exp As Exception
            Throw Exp
        Finally
        End Try
    End Sub
    ''' <summary>
    ''' The script focuses the element only when it is not disabled. It is registered under "focus",
    ''' so the first call in a request takes effect and ProcClearAction can detect it.
    ''' </summary>
    Private Sub SetFocus(ByVal ctrl As String)
        Try
            Dim strFocusScript As String
            strFocusScript = "<SCRIPT language='javascript'>if (document.getElementById('" _
                                & ctrl & "').disabled == false){document.getElementById('" _
                                 & ctrl & "').focus()};" & "</SCRIPT>"
            RegisterStartupScript("focus", strFocusScript)
        Catch Exp As Exception
            Throw Exp
        Finally
        End Try
    End Sub
    ''' <summary>
    ''' Wraps the given JavaScript in a script block. IsFromPB picks one of two keys, so one script
    ''' of each kind can be registered per request.
    ''' </summary>
    Private Sub ProcRegStartOMTask(ByVal strTaskGroup As String, Optional ByVal IsFromPB As Boolean = False)
        Try
            Dim strScriptToRun As String
            strScriptToRun = "<SCRIPT language='javascript'>" & strTaskGroup & "</SCRIPT>"
            If IsFromPB = False Then
                RegisterStartupScript("OMTask", strScriptToRun)
            Else
                RegisterStartupScript("DefaultOMTask", strScriptToRun)
            End If
        Catch Exp As Exception
            Throw Exp
        Finally
        End Try
    End Sub
    ''' <summary>
    ''' Blanks seven columns in every TBLOMTASK row of the passed DataSet but keeps the rows. The
    ''' parameter shadows any page-level field of the same name.
    ''' </summary>
    Private Sub ProcClearOMTaskDS(ByRef dsFlds As DataSet)
        Try
            Dim I As Integer
            For I = 0 To dsFlds.Tables("TBLOMTASK").Rows.Count - 1
                With dsFlds.Tables("TBLOMTASK").Rows(I)
                    .Item("CTLID") = ""
                    .Item("ENABLE") = ""
                    .Item("VISIBLE") = ""
                    .Item("READONLY") = ""
                    .Item("ROWHIDE") = ""
                    .Item("CLEARCTL") = ""
                    .Item("FOCUSTOCTRL") = ""
                End With
            Next
        Catch Exp As Exception
            Throw Exp
        Finally
        End Try
    End Sub
    ''' <summary>
    ''' For each DataView row, strips the menu-ID prefix and one separator from Name, finds the
    ''' DETAIL/Table entry with that PageCtlName and sets its first PageCtlCaption to Value.
    ''' Unmatched rows are skipped.
    ''' </summary>
    Private Sub ProcAsgnCaptn(ByRef xmlDoc As System.Xml.XmlDocument, ByVal DView As DataView)
        Try
            Dim strCtlPrefix As String = FnRetPageHdnVal(HdnPageQryStrVal.Value, 1)
            Dim strPath As String
            Dim xmlNodeColl As System.Xml.XmlNodeList
            Dim xmlNode As System.Xml.XmlNode
            Dim i As Integer

            For i = 0 To DView.Count - 1
                ' Mid$ is 1-based; with prefix "M01", the name "M01_txtAmt" is read from position
                ' 5, giving "txtAmt".
                strPath = "DETAIL/Table[PageCtlName='" & Mid$(DView(i)("Name"), strCtlPrefix.Length + 2) & "']/PageCtlName"
                xmlNode = xmlDoc.SelectSingleNode(strPath)
                If Not IsNothing(xmlNode) Then
                    xmlNodeColl = xmlNode.ParentNode.SelectNodes("PageCtlCaption")
                    If xmlNodeColl.Count > 0 Then
                        xmlNodeColl.Item(0).InnerText = DView(i)("Value")
                    End If
                End If
            Next

        Catch Exp As Exception
            Throw Exp
        Finally
        End Try
    End Sub
    ''' <summary>
    ''' Fetches the child menu for the current menu and job role and shapes it into nested XML with
    ''' root menubars, menus rows and items at every depth. The XML is then shown through Xml2.
    ''' </summary>
    Private Sub ProcChildMenu(ByVal StrToolTxt As String)
        Try
            Dim dsChildMenu As New DataSet
            Dim intMnuCnt As Integer
            Dim J As Integer
            Dim StrMnuID As String
            Dim StrConvToXml As String
            Dim XmlDoc As New XmlDocument

            ' The MID query-string value takes priority over hidden value position 1.
            If Not Request.QueryString("MID") = "" Then
                StrMnuID = Request.QueryString("MID")
            Else
                StrMnuID = FnRetPageHdnVal(HdnPageQryStrVal.Value, 1)
            End If

            dsChildMenu = ObjOmMgr.FnGetChildMnuDetl(Session("evUsrId") + FnRetPageHdnVal(HdnPageQryStrVal.Value, 2) + FnDateTimeStamp(Global_asax.DateFormat), StrToolTxt, Session("evUsrId"), StrMnuID, Session("evJobRole"))

            dsChildMenu.DataSetName = "menubars"
            If dsChildMenu.Tables.Count > 0 Then
                dsChildMenu.Tables(0).TableName = "menus"
                ' A first table whose first column is named "Exit" means there is no menu: Xml2 is
                ' hidden and nothing else is built.
                If dsChildMenu.Tables(0).Columns(0).ColumnName = "Exit" Then
                    Xml2.Visible = False
                    Exit Sub
                End If
            End If
            ' A second table with no rows also hides the menu.
            If dsChildMenu.Tables.Count > 1 Then
                If dsChildMenu.Tables(1).Rows.Count = 0 Then
                    Xml2.Visible = False
                    Exit Sub
                End If
                ' The loop below renames table 1 to "items1", so this name lasts only until then,
                ' while the relation named "items" stays.
                dsChildMenu.Tables(1).TableName = "items"

                ' Because createConstraints is True, parent values must be unique and child values
                ' must exist in the parent; data that breaks this makes Add throw, and the
                ' exception is rethrown.
                Dim dsRel As New DataRelation("items", dsChildMenu.Tables(0).Columns(0), dsChildMenu.Tables(1).Columns(0), True)
                dsChildMenu.Relations.Add(dsRel)
                ' Nested relations make GetXml write each child row inside its parent row, not as
                ' a separate list.
                dsRel.Nested = True
            End If

            For intMnuCnt = 1 To dsChildMenu.Tables.Count - 1
                dsChildMenu.Tables(intMnuCnt).TableName = "items" & intMnuCnt
                If intMnuCnt + 1 <= dsChildMenu.Tables.Count - 1 Then
                    ' Deeper levels link column 1 of one table to column 0 of the next; with four
                    ' tables this gives items1 (tables 1 to 2) and items2 (tables 2 to 3).
                    Dim dsRel As New DataRelation("items" & intMnuCnt, dsChildMenu.Tables(intMnuCnt).Columns(1), dsChildMenu.Tables(intMnuCnt + 1).Columns(0), True)
                    dsChildMenu.Relations.Add(dsRel)
                    dsRel.Nested = True
                End If
            Next

            ' GetXml names elements after tables, so items1 to itemsN are turned back into "items"
            ' below. The closing ">" keeps "<items1>" from matching "<items12>".
            StrConvToXml = dsChildMenu.GetXml()
            If dsChildMenu.Tables.Count > 1 Then
                For J = 1 To dsChildMenu.Tables.Count - 1
                    StrConvToXml = Replace(StrConvToXml, "<items" & J & ">", "<items>", 1, -1, CompareMethod.Binary)
                    StrConvToXml = Replace(StrConvToXml, "</items" & J & ">", "</items>", 1, -1, CompareMethod.Binary)
                Next
            End If
            ' When no tables come back, Xml2 keeps its current document and visibility.
            If dsChildMenu.Tables.Count > 0 Then
                XmlDoc.LoadXml(StrConvToXml)
                Xml2.Document = XmlDoc
                Xml2.Visible = True
            End If
        Catch Exp As Exception
            Throw Exp
        Finally
        End Try
    End Sub
    ''' <summary>
    ''' Opens the report in a browser window named OpenReport with fixed size and features; a second
    ''' call with the same name reuses that window.
    ''' </summary>
    Private Sub ProcGenerateRpt(ByVal StrReportPath As String)
        Try
            Dim strOpenRptScript As String
            ' Backslashes are doubled so the path survives as a JavaScript string literal;
            ' "\\srv\rpt" becomes "\\\\srv\\rpt".
            StrReportPath = StrReportPath.Replace("\", "\\")
            strOpenRptScript = "<script language='javascript'>" _
                               & "window.open('" & StrReportPath & "'," _
                               & "'OpenReport'," _
                               & "'width=450,height=400,menubar=yes," _
                               & "resizable=yes,status=no,location=no," _
                               & "titlebar=no,scrollbars=yes,modal=yes')" _
                               & "</script>"
            RegisterStartupScript("OpenReport", strOpenRptScript)

        Catch Exp As Exception
            Throw Exp
        Finally
        End Try
    End Sub
#End Region

End Class
