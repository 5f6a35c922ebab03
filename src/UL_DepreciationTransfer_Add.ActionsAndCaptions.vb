' Handles the page's toolbar actions (cancel, clear, edit, add, and opening a record from the main
' selection page), fills control captions and builds the child menu. The actions coordinate
' through shared state. The ViewState flags "ClrKeyFlds" and "ClrNonKeyFlds" are set by Cancel,
' Edit, Add and View and later read by ProcClearAction. HDNDynTlBrChange receives ToolTxt plus "#"
' on its front at each action. Client script is emitted as startup scripts under fixed keys. Edit,
' Add and main-page open all proceed only when FnRetValues returns "-1", and main-page open ends
' by running the view-open path.
Imports System.Xml
Imports Microsoft.VisualBasic
Imports System.Web.UI
Imports System.Web.UI.WebControls
Imports OM_CustInfo.OM_MainPage

Partial Public Class UL_DepreciationTransfer_Add
    Inherits System.Web.UI.Page

    '----------------------------------------------------------------------------------------------------
    ' Procedure Name    : ProcCancelAction
    ' Purpose           : Carry out action when Cancel Button is clicked
    '----------------------------------------------------------------------------------------------------
    Private Sub ProcCancelAction()
        ' The Catch that only rethrows, used by every method here, leaves all error handling to
        ' the caller. A bare Throw keeps the original stack trace.
        Try
            ' Parent frame controls are cleared only when this page is not running as a child
            ' page.
            If Not IsChildPage Then
                FnClearParentFrmCtls()
                FnClearParentFrmKeyCtls()
            End If

            ' The four status labels are blanked, and then their matching column values are
            ' emptied.
            sbRecStatus.InnerText = ""
            sbRecModifiedStatus.InnerText = ""
            sbModifiedBy.InnerText = ""
            sbModifiedDate.InnerText = ""
            FnChangeColValues("evRecStatus", "", False)
            FnChangeColValues("evRecModifiedStatus", "", False)
            FnChangeColValues("evModifiedBy", "", False)
            FnChangeColValues("evModifiedDate", "", False)
            Xml2.Visible = False
            ' Both flags are set True, so a following ProcClearAction clears key and non-key
            ' controls alike.
            ViewState("ClrKeyFlds") = True
            ViewState("ClrNonKeyFlds") = True
            ViewState("FocusToCtrl") = Nothing
            ' The session key is the screen id (position 2 of the hidden page value) followed by
            ' "PrntTlBarAXN". Setting it to Nothing drops the toolbar action stored for this
            ' screen.
            Session(FnRetPageHdnVal(HdnPageQryStrVal.Value, 2) + "PrntTlBarAXN") = Nothing
            ViewState("OMTaskGroup") = Nothing
            FnChangeColValues("evTaskName", "", False)
            FnClearCtls()
            FnClearDataset()
            FnClearKeyCtls()
            ' Compare the arguments passed by the other paths: Edit and Add pass (True, True), and
            ' View passes (True, False).
            FnShowNonKeyFlds(False, True)
        Catch
            Throw
        End Try
    End Sub
    '----------------------------------------------------------------------------------------------------
    ' Procedure Name    : ProcClearAction
    ' Purpose           : Carry out action when Clear Button is clicked
    '----------------------------------------------------------------------------------------------------
    Private Sub ProcClearAction()
        Try
            ' The flags decide what Clear touches. After Cancel both are True, so everything is
            ' cleared. After Add only the non-key branch runs, so the key fields survive. After
            ' Edit or View neither branch runs, and only the dataset is cleared.
            If ViewState("ClrKeyFlds") = True Then
                FnClearKeyCtls()
                If Not IsChildPage Then FnClearParentFrmKeyCtls()
                ' The registration check means a "focus" script already registered in this
                ' request, for example by SetFocus, is kept rather than replaced.
                If Not IsStartupScriptRegistered("focus") Then FnFocusToFirstKCtl()
            End If
            If ViewState("ClrNonKeyFlds") = True Then
                FnClearCtls()
                If Not IsChildPage Then FnClearParentFrmCtls()
                If Not IsStartupScriptRegistered("focus") Then FnFocusToFirstCtl()
            End If
            ' The dataset is cleared whatever the flags say.
            FnClearDataset()
        Catch
            Throw
        End Try
    End Sub

    '----------------------------------------------------------------------------------------------------
    ' Procedure Name    : ProcEditAction
    ' Purpose           : Carry out Edit action before user can modify the current record 
    '----------------------------------------------------------------------------------------------------
    Private Sub ProcEditAction()

        Try
            ' The result is held as Object and compared with the string "-1". Any other value is
            ' treated as a failure.
            Dim strRetMsg As Object
            strRetMsg = FnRetValues()
            ' On failure the message page is shown for the trimmed toolbar text and the method
            ' stops. No flags or controls change.
            If strRetMsg <> "-1" Then
                FnShowMsgPage(ToolTxt.Value.Trim, False)
                Exit Sub
            End If
            FnRetriveFromDs()

            ' With ToolTxt "E" and HDNDynTlBrChange "abc", a modified record gives "E#D|Y:abc" and
            ' an unmodified one gives "E#abc". Each action prepends again, so the value keeps
            ' growing.
            If FnRtnColValue("evRecModifiedStatus") = "Y" Then
                HDNDynTlBrChange.Value = ToolTxt.Value + "#D|Y:" + HDNDynTlBrChange.Value
            Else
                HDNDynTlBrChange.Value = ToolTxt.Value + "#" + HDNDynTlBrChange.Value
            End If
            ' Both flags are False, so a Clear during edit leaves key and non-key controls alone
            ' and only clears the dataset.
            ViewState("ClrKeyFlds") = False
            ViewState("ClrNonKeyFlds") = False
            FnShowNonKeyFlds(True, True)
            FnEnableBtnCtls(True)
            ' HDNDisableAll "Y" disables the controls and sub-controls even though the page is in
            ' edit mode.
            If HDNDisableAll.Value = "Y" Then
                FnEnableCtls(False)
                FnEnableSubCtls(False)
            End If
        Catch
            Throw
        End Try
    End Sub
    '----------------------------------------------------------------------------------------------------
    ' Procedure Name    : ProcAddAction
    ' Purpose           : Carry out action when Add Button is clicked
    '----------------------------------------------------------------------------------------------------
    Private Sub ProcAddAction()
        Try
            Dim strRetMsg As Object
            strRetMsg = FnRetValues()
            If strRetMsg <> "-1" Then
                FnShowMsgPage(ToolTxt.Value.Trim, False)
                Exit Sub
            End If
            ' Add clears the non-key controls before loading from the dataset. The same
            ' FnClearCtls call is the one ProcClearAction runs under the non-key flag.
            If Not IsChildPage Then
                FnClearParentFrmCtls()
            End If
            FnClearCtls()
            FnRetriveFromDs()
            HDNDynTlBrChange.Value = ToolTxt.Value + "#" + HDNDynTlBrChange.Value
            ' Keys are kept and non-key fields are clearable, so a later Clear resets only the
            ' entered values.
            ViewState("ClrKeyFlds") = False
            ViewState("ClrNonKeyFlds") = True
            FnShowNonKeyFlds(True, True)
            FnEnableBtnCtls(True)
        Catch
            Throw
        End Try
    End Sub
    '----------------------------------------------------------------------------------------------------
    ' Procedure Name    : ProcMainPgOpenAction
    ' Purpose           : When coming from the Main Selection page, Carry out action based on the 
    '                     user selection 
    '----------------------------------------------------------------------------------------------------
    Private Sub ProcMainPgOpenAction()
        Try
            Dim strAcr As String
            Dim strScrId As String
            Dim strMenuId As String
            Dim strMenuPath As String
            Dim strRetMsg As Object
            ' The hidden page value holds, by position: 1 menu id, 2 screen id, 3 menu path, 4
            ' access rights.
            strMenuId = FnRetPageHdnVal(HdnPageQryStrVal.Value, 1)
            strScrId = FnRetPageHdnVal(HdnPageQryStrVal.Value, 2)
            strMenuPath = FnRetPageHdnVal(HdnPageQryStrVal.Value, 3)
            strAcr = FnRetPageHdnVal(HdnPageQryStrVal.Value, 4)
            ' The same FnRetValues gate is applied here. "DoLdCMenu" records the outcome: "N" on
            ' failure and "Y" on success.
            strRetMsg = FnRetValues()
            If strRetMsg <> "-1" Then
                FnShowMsgPage(ToolTxt.Value.Trim, False)
                ViewState("DoLdCMenu") = "N"
                Exit Sub
            End If
            ' Storage and session are filled before ProcViewPgOpenAction runs, so the view path
            ' loads from data prepared here.
            AsgnEntColintoStorage()
            AsgnDsfldsintoSession()
            ViewState("DoLdCMenu") = "Y"
            ProcViewPgOpenAction()
        Catch
            Throw
        End Try
    End Sub
    '----------------------------------------------------------------------------------------------------
    ' Procedure Name    : ProcViewPgOpenAction
    ' Purpose           : When coming from the Main Selection page, Carry out action based on the 
    '                     user selection 
    '----------------------------------------------------------------------------------------------------
    Private Sub ProcViewPgOpenAction()
        Try
            ' ToolTxt is forced to "V" before the toolbar script is built and before the prefix is
            ' written, so HDNDynTlBrChange gains "V#".
            ToolTxt.Value = "V"
            FnChangeToPreTBAction()
            FnRetriveFromDs()
            HDNDynTlBrChange.Value = ToolTxt.Value + "#" + HDNDynTlBrChange.Value
            ViewState("ClrKeyFlds") = False
            ViewState("ClrNonKeyFlds") = False
            ' The record is shown read-only: controls and sub-controls are disabled while the
            ' button controls stay enabled.
            FnShowNonKeyFlds(True, False)
            FnEnableCtls(False)
            FnEnableSubCtls(False)
            FnEnableBtnCtls(True)
            ' This registers the "focus" script, so a ProcClearAction later in the same request
            ' will not register its own focus.
            SetFocus("txtGetIt")
        Catch
            Throw
        End Try
    End Sub
    '----------------------------------------------------------------------------------------------------
    ' Procedure Name    : FnChangeToPreTBAction
    ' Purpose           : Change the page type to Preview mode
    '----------------------------------------------------------------------------------------------------
    Private Sub FnChangeToPreTBAction()
        Try
            Dim StrTBActionScr As String
            Dim strPageType As String
            ' A stored "ScrType" takes precedence. Otherwise the type is "Y" when blnHasChildPage
            ' is set and "N" when it is not.
            If ViewState("ScrType") <> Nothing Then
                strPageType = ViewState("ScrType")
            Else
                If blnHasChildPage Then
                    strPageType = "Y"
                Else
                    strPageType = "N"
                End If
            End If
            ' The same trimmed type is kept in HdnScrType and passed to both objTB.Build and
            ' objTB.fnChangeTBBtn.
            HdnScrType.Value = Trim(strPageType)
            StrTBActionScr = "<SCRIPT language='javascript'>objTB.Build('" & Trim(strPageType) & "');objTB.fnChangeTBBtn('" & _
                 Trim(strPageType) & "');</SCRIPT>"
            ' RegisterStartupScript ignores a key that is already registered, so only the first
            ' call per request under this key takes effect.
            RegisterStartupScript("ChangeToPreTBAction", StrTBActionScr)
        Catch
            Throw
        End Try
    End Sub
    '----------------------------------------------------------------------------------------------------
    ' Procedure Name    : SetFocus
    ' Purpose           : Set focus on the Control 
    '----------------------------------------------------------------------------------------------------
    Private Sub SetFocus(ByVal ctrl As String)
        Try
            Dim strScript As String
            ' The emitted script focuses the element only when its disabled property is false.
            ' Otherwise it does nothing.
            strScript = "<SCRIPT language='javascript'>if (document.getElementById('" & ctrl & "').disabled == false){document.getElementById('" & ctrl & "').focus()};</SCRIPT>"
            ' Because duplicate keys are ignored, the first SetFocus in a request decides which
            ' control gets focus. ProcClearAction checks this same key.
            RegisterStartupScript("focus", strScript)
        Catch
            Throw
        End Try
    End Sub
    '----------------------------------------------------------------------------------------------------
    ' Procedure Name    : ProcRegStartOMTask
    ' Purpose           : Procedure to Register Start Up Script for Code to be executed from JS Object 
    '               Model
    ' Calling Method    : FnTransferValue
    '----------------------------------------------------------------------------------------------------
    Private Sub ProcRegStartOMTask(ByVal strTaskGroup As String, Optional ByVal IsFromPB As Boolean = False)
        Try
            Dim strScript As String
            ' The task group text is placed directly between the script tags, so the caller must
            ' pass JavaScript source.
            strScript = "<SCRIPT language='javascript'>" + strTaskGroup + "</SCRIPT>"
            ' The separate keys let a normal task script and a default one (IsFromPB True) both be
            ' emitted in one request, each at most once.
            If Not IsFromPB Then
                RegisterStartupScript("OMTask", strScript)
            Else
                RegisterStartupScript("DefaultOMTask", strScript)
            End If
        Catch
            Throw
        End Try
    End Sub
    '----------------------------------------------------------------------------------------------------
    ' Procedure Name    : ProcClearOMTaskDS
    ' Purpose           : Procedure to Clear the OM task settings in the dataset
    '----------------------------------------------------------------------------------------------------
    Private Sub ProcClearOMTaskDS(ByRef dsFlds As DataSet)
        Try
            Dim intCounter As Integer
            Dim IntMax As Integer
            Dim drw As DataRow
            ' An empty TBLOMTASK gives IntMax -1, so the loop does not run. If the table is
            ' missing, accessing Rows throws, and the exception is rethrown.
            IntMax = dsFlds.Tables("TBLOMTASK").Rows.Count - 1
            For intCounter = 0 To IntMax
                ' Rows are kept. Each row's seven task settings are reset to empty strings.
                drw = dsFlds.Tables("TBLOMTASK").Rows(intCounter)
                drw("CTLID") = ""
                drw("ENABLE") = ""
                drw("VISIBLE") = ""
                drw("READONLY") = ""
                drw("ROWHIDE") = ""
                drw("CLEARCTL") = ""
                drw("FOCUSTOCTRL") = ""
            Next
        Catch
            Throw
        End Try
    End Sub
    '----------------------------------------------------------------------------------------------------
    ' Procedure Name    : ProcAsgnCaptn
    ' Purpose           : Procedure to assign captions from Data View to Xml and read the Captions from 
    '                     xml to the controls
    '----------------------------------------------------------------------------------------------------
    Private Sub ProcAsgnCaptn(ByRef xmlDoc As XmlDocument, ByVal DView As DataView)
        ' The prefix comes from position 1 of the hidden page value and is read before the Try.
        Dim strPrefix As String = FnRetPageHdnVal(HdnPageQryStrVal.Value, 1)
        Try
            Dim intCntr As Integer
            Dim intMax As Integer
            Dim XmlNds As XmlNodeList
            Dim xmlDocNd As XmlNode
            Dim strSelQuery As String
            intMax = DView.Count - 1
            For intCntr = 0 To intMax
                ' Mid starts after the prefix and one separator character. With prefix "ABC" and
                ' Name "ABC_BrID", Mid(…, 5) gives "BrID", so the query selects the DETAIL/Table
                ' whose PageCtlName is "BrID".
                strSelQuery = "DETAIL/Table[PageCtlName='" & Mid(DView(intCntr)("Name"), strPrefix.Length + 2) & "']/PageCtlName"
                xmlDocNd = xmlDoc.SelectSingleNode(strSelQuery)
                If Not IsNothing(xmlDocNd) Then
                    ' The caption is written into the first PageCtlCaption sibling. Rows with no
                    ' matching table or no caption node are skipped. The document is changed in
                    ' place.
                    XmlNds = xmlDocNd.ParentNode.SelectNodes("PageCtlCaption")
                    If XmlNds.Count > 0 Then
                        XmlNds.Item(0).InnerText = DView(intCntr)("Value")
                    End If
                End If
            Next
        Catch
            Throw
        End Try
    End Sub
    '----------------------------------------------------------------------------------------------------
    ' Procedure Name    : ProcChildMenu
    ' Purpose           : Menu Generation from the Xml Structure
    '----------------------------------------------------------------------------------------------------
    Private Sub ProcChildMenu(ByVal StrToolTxt As String)
        Dim daRel As DataRelation
        Try
            Dim ds As New DataSet
            Dim StrMenuId As String
            Dim IntMaxTbl, IntThisTbl As Integer
            Dim strGetXml As String
            Dim DocMenu As New XmlDocument

            ' A "MID" query string value takes precedence over the menu id held in position 1
            ' of the hidden page value.
            If Not Request.QueryString("MID") = "" Then
                StrMenuId = Request.QueryString("MID")
            Else
                StrMenuId = FnRetPageHdnVal(HdnPageQryStrVal.Value, 1)
            End If
            ' The first argument joins the user id, the screen id and a timestamp formatted with
            ' Global_asax.DateFormat.
            ds = ObjOmMgr.FnGetChildMnuDetl(Session("evUsrId") + FnRetPageHdnVal(HdnPageQryStrVal.Value, 2) + _
                FnDateTimeStamp(Global_asax.DateFormat), StrToolTxt, Session("evUsrId"), StrMenuId, Session("evJobRole"))
            ds.DataSetName = "menubars"
            If ds.Tables.Count > 0 Then
                ds.Tables(0).TableName = "menus"
                ' A first column named "Exit" hides the menu and ends the method before any
                ' relations are built.
                If ds.Tables(0).Columns(0).ColumnName = "Exit" Then
                    Xml2.Visible = False
                    Exit Sub
                End If
            End If

            ' A second table with no rows also hides the menu. Otherwise tables 0 and 1 are
            ' related on their first columns, and the relation is nested so item rows appear
            ' inside their menu element.
            If ds.Tables.Count > 1 Then
                If ds.Tables(1).Rows.Count = 0 Then
                    Xml2.Visible = False
                    Exit Sub
                Else
                    ds.Tables(1).TableName = "items"
                    daRel = New DataRelation("items", ds.Tables(0).Columns(0), ds.Tables(1).Columns(0), True)
                    ds.Relations.Add(daRel)
                    daRel.Nested = True
                End If
            End If

            ' With three tables the tables become menus, items1 and items2. The chain links menus
            ' column 0 to items1 column 0, then items1 column 1 to items2 column 0, each relation
            ' nested. With one table the loop does not run.
            IntMaxTbl = ds.Tables.Count - 1
            For IntThisTbl = 1 To IntMaxTbl
                daRel.Nested = False
                ds.Tables(IntThisTbl).TableName = "items" & IntThisTbl.ToString
                daRel.Nested = True
                If IntThisTbl + 1 <= ds.Tables.Count - 1 Then
                    daRel = New DataRelation("items" & IntThisTbl, ds.Tables(IntThisTbl).Columns(1), ds.Tables(IntThisTbl + 1).Columns(0), True)
                    ds.Relations.Add(daRel)
                    daRel.Nested = True
                End If
            Next

            ' GetXml writes element names such as items1 and items2. The loop renames every level
            ' to "items". Including ">" in the search text keeps "<items1>" from also matching
            ' "<items10>".
            strGetXml = ds.GetXml()
            If ds.Tables.Count > 1 Then
                IntMaxTbl = ds.Tables.Count - 1
                For IntThisTbl = 1 To IntMaxTbl
                    strGetXml = Replace(strGetXml, "<items" & IntThisTbl & ">", "<items>")
                    strGetXml = Replace(strGetXml, "</items" & IntThisTbl & ">", "</items>")

                Next
            End If
            ' With no tables returned, the document is not loaded and the menu's visibility is
            ' left as it was.
            If ds.Tables.Count > 0 Then
                DocMenu.LoadXml(strGetXml)
                Xml2.Document = DocMenu
                Xml2.Visible = True
            End If
        Catch
            Throw
        End Try
    End Sub
    '---------------------------------------------------------------------------------------------------------------------------
    ' Procedure Name    : ProcGenerateRpt
    ' Purpose           : Open a window to display the report
    '---------------------------------------------------------------------------------------------------------------------------
    Private Sub ProcGenerateRpt(ByVal StrReportPath As String)
        Try
            Dim StrPopScript As String
            ' Doubling the backslashes keeps a Windows path intact inside the single-quoted
            ' JavaScript string.
            StrReportPath = StrReportPath.Replace("\", "\\")
            ' Using the window name 'OpenReport' makes repeated reports load into the same popup
            ' window if it is still open.
            StrPopScript = "<script language='javascript'>" + _
                        "window.open('" + StrReportPath + "','OpenReport'" + _
                        ",'width=450,height=400,menubar=yes,resizable=yes,status=no,location=no,titlebar=no,scrollbars=yes,modal=yes')" + _
                        "</script>"
            RegisterStartupScript("OpenReport", StrPopScript)
        Catch
            Throw
        End Try
    End Sub

    '----------------------------------------------------------------------------------------------------
    ' Procedure Name    : ProcAsgnValToCaptn
    ' Purpose           : Procedure to assign , from Field properties , the Captions
    '----------------------------------------------------------------------------------------------------
    Private Sub ProcAsgnValToCaptn(ByRef xmlDoc As XmlDocument)
        Try
            ' The screen code is taken from position 1 of the hidden page value, the same position
            ' ProcMainPgOpenAction reads as the menu id.
            Dim strScreenCode As String = FnRetPageHdnVal(HdnPageQryStrVal.Value, 1)
            ' Each label gets its text from FnAsgnCaptn, called with the XML document, a default
            ' English text, the control suffix, and the resource read under the key screen code &
            ' "_" & suffix in strlang.
            LTXTPGCaption.Text = FnAsgnCaptn(xmlDoc, "Internal Account Transaction", "PGCaption", objTdll.FNReadResource(strScreenCode & "_PGCaption", strlang, "CAPTION"))
            LTXTBrID.Text = FnAsgnCaptn(xmlDoc, "Branch ID", "BrID", objTdll.FNReadResource(strScreenCode & "_BrID", strlang, "CAPTION"))
            LCBOCyID.Text = FnAsgnCaptn(xmlDoc, "Currency ID", "CyID", objTdll.FNReadResource(strScreenCode & "_CyID", strlang, "CAPTION"))
            LTTNInsGrpID.Text = FnAsgnCaptn(xmlDoc, "Transactions ID", "InsGrpID", objTdll.FNReadResource(strScreenCode & "_InsGrpID", strlang, "CAPTION"))
            LTXTAcctID.Text = FnAsgnCaptn(xmlDoc, "Account ID", "AcctID", objTdll.FNReadResource(strScreenCode & "_AcctID", strlang, "CAPTION"))
            LTXTOprID.Text = FnAsgnCaptn(xmlDoc, "Business Operation", "OprID", objTdll.FNReadResource(strScreenCode & "_OprID", strlang, "CAPTION"))
            LLBLBusnDt.Text = FnAsgnCaptn(xmlDoc, "Business Date", "BusnDt", objTdll.FNReadResource(strScreenCode & "_BusnDt", strlang, "CAPTION"))
            LCHKCHKForIDH.Text = FnAsgnCaptn(xmlDoc, "Fetch Transactions", "CHKForIDH", objTdll.FNReadResource(strScreenCode & "_CHKForIDH", strlang, "CAPTION"))

        Catch
            Throw
        End Try
    End Sub


End Class
