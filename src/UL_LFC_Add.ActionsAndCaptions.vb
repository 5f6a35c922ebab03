' Runs the page's toolbar actions and fills its captions and child menu. Each action calls a data
' function that returns "-1" on success; any other result shows a message keyed by the current
' toolbar code in ToolTxt and stops. On success most actions reload controls from the dataset,
' prefix the toolbar code and "#" onto HdnDynTlBrChange, and set the ViewState flags ClrKeyFlds
' and ClrNonKeyFlds, which ProcClearAction later reads to decide what to empty. Client behaviour
' is driven by startup scripts registered under fixed keys such as "focus", "OpenReport" and
' "ChangeToPreTBAction", and since a key registers only once per page, the first registration
' under a key wins.
#Region "Imports"

Imports System.Data.SqlClient
Imports System.Xml
Imports System.Web
Imports TTDataAccess

#End Region

Partial Public Class UL_LFC_Add
    Inherits System.Web.UI.Page

#Region " Web Form Designer Generated Code "

    ''' <summary>
    ''' Fills the header and status-bar labels from the hidden query-string value (position 1 menu
    ''' id, 2 screen id, 3 menu path) and from session entries; a missing session entry concatenates
    ''' as empty text, so the bank label would show just "-".
    ''' </summary>
    Private Sub ProcAsgnEntValues()
        Try

            HdnMenuID.Value = FnRetPageHdnVal(HdnPageQryStrVal.Value, 1)
            HdnScreenID.Value = FnRetPageHdnVal(HdnPageQryStrVal.Value, 2)
            tdMenuPath.InnerText = FnRetPageHdnVal(HdnPageQryStrVal.Value, 3)

            ' Bank and branch joined by a dash, e.g. "X" and "Y" give "X-Y".
            tdBankName.InnerText = Session("evBnkName") & "-" & Session("evBrName")

            LBLCmpName.Text = Session("evCmpName")
            tdPrdDesc.InnerText = Session("evPrdDesc")

            ' User id followed by the job role in brackets, e.g. "U1" and "Clerk" give
            ' "U1[Clerk]".
            sbUsrPnl.InnerText = Session("evUsrId") & "[" & Session("evJobRole") & "]"

        Catch
            ' Every method here rethrows unchanged, so errors reach the page-level caller with
            ' their original stack.
            Throw
        End Try
    End Sub

    ''' <summary>
    ''' Saves as draft; on success reloads the controls, sets both clear flags so the next Clear
    ''' empties key and non-key fields, marks HdnErrMsgTxt as "-1" and shows message "F".
    ''' </summary>
    Private Sub ProcDraftAction()

        Try
            Dim strRtValue As Object = FnSaveValues()
            If strRtValue <> "-1" Then
                FnShowMsgPage(ToolTxt.Value.Trim, False)
            Else
                FnRetriveFromDs()
                ' The toolbar code is prepended each time, e.g. ToolTxt "S" and an empty hidden
                ' value give "S#".
                HdnDynTlBrChange.Value = ToolTxt.Value & "#" & HdnDynTlBrChange.Value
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
    ''' Loads history values and, unlike the save actions, sets both clear flags False so the loaded
    ''' record stays on screen; focus goes to txtGetIt.
    ''' </summary>
    Private Sub ProcGetHistoryAction()
        Try
            Dim strRtValue As Object = FnGetHistoryValues()
            If strRtValue <> "-1" Then
                FnShowMsgPage(ToolTxt.Value.Trim, False)
                Exit Sub
            End If
            FnRetriveFromDs()
            HdnDynTlBrChange.Value = ToolTxt.Value & "#" & HdnDynTlBrChange.Value
            ViewState("ClrKeyFlds") = False
            ViewState("ClrNonKeyFlds") = False
            FnShowNonKeyFlds(False, True)
            FnEnableBtnCtls(True)
            SetFocus("txtGetIt")
        Catch
            Throw
        End Try
    End Sub

    ''' <summary>
    ''' Same flow as the history action but with different FnShowNonKeyFlds arguments and no focus
    ''' script.
    ''' </summary>
    Private Sub ProcGetDraftAction()
        Try
            Dim strRtValue As Object = FnGetDraftValues()
            If strRtValue <> "-1" Then
                FnShowMsgPage(ToolTxt.Value.Trim, False)
                Exit Sub
            End If
            FnRetriveFromDs()
            HdnDynTlBrChange.Value = ToolTxt.Value & "#" & HdnDynTlBrChange.Value
            ViewState("ClrKeyFlds") = False
            ViewState("ClrNonKeyFlds") = False
            FnShowNonKeyFlds(True, True)
            FnEnableBtnCtls(True)
        Catch
            Throw
        End Try
    End Sub

    ''' <summary>
    ''' Like the history action, but also disables the key and sub-key controls so the loaded
    ''' unauthorised record's identity cannot be edited.
    ''' </summary>
    Private Sub ProcGetUnauthorised()
        Try
            Dim strRtValue As Object = FnGetUnauthorised()
            If strRtValue <> "-1" Then
                FnShowMsgPage(ToolTxt.Value.Trim, False)
                Exit Sub
            End If
            FnRetriveFromDs()
            HdnDynTlBrChange.Value = ToolTxt.Value & "#" & HdnDynTlBrChange.Value
            ViewState("ClrKeyFlds") = False
            ViewState("ClrNonKeyFlds") = False
            FnShowNonKeyFlds(False, False)
            FnEnableKeyCtls(False)
            FnEnableSubKeyCtls(False)
            FnEnableBtnCtls(True)
            SetFocus("txtGetIt")
        Catch
            Throw
        End Try
    End Sub
    ''' <summary>
    ''' Approval, reject and confirm share one flow: save, reload, set both clear flags, then show
    ''' "AP", "R" or "CN" respectively.
    ''' </summary>
    Private Sub ProcApprovalAction()
        Try
            Dim strRtValue As Object = FnSaveValues()
            If strRtValue <> "-1" Then
                FnShowMsgPage(ToolTxt.Value.Trim, False)
                Exit Sub
            End If
            FnRetriveFromDs()
            HdnDynTlBrChange.Value = ToolTxt.Value & "#" & HdnDynTlBrChange.Value
            ViewState("ClrKeyFlds") = True
            ViewState("ClrNonKeyFlds") = True
            HdnErrMsgTxt.Value = "-1"
            FnShowMsgPage("AP", True)
        Catch
            Throw
        End Try
    End Sub

    Private Sub ProcRejectAction()
        Try
            Dim strRtValue As Object = FnSaveValues()
            If strRtValue <> "-1" Then
                FnShowMsgPage(ToolTxt.Value.Trim, False)
                Exit Sub
            End If
            FnRetriveFromDs()
            HdnDynTlBrChange.Value = ToolTxt.Value & "#" & HdnDynTlBrChange.Value
            ViewState("ClrKeyFlds") = True
            ViewState("ClrNonKeyFlds") = True
            HdnErrMsgTxt.Value = "-1"
            FnShowMsgPage("R", True)
        Catch
            Throw
        End Try
    End Sub

    Private Sub ProcConfirmAction()
        Try
            Dim strRtValue As Object = FnSaveValues()
            If strRtValue <> "-1" Then
                FnShowMsgPage(ToolTxt.Value.Trim, False)
                Exit Sub
            End If
            FnRetriveFromDs()
            HdnDynTlBrChange.Value = ToolTxt.Value & "#" & HdnDynTlBrChange.Value
            ViewState("ClrKeyFlds") = True
            ViewState("ClrNonKeyFlds") = True
            HdnErrMsgTxt.Value = "-1"
            FnShowMsgPage("CN", True)
        Catch
            Throw
        End Try
    End Sub

    ''' <summary>
    ''' Execute only reports the outcome; it does not reload controls, change the toolbar string or
    ''' touch the clear flags.
    ''' </summary>
    Private Sub ProcExecuteAction()
        Try
            Dim strRtValue As Object = FnExecuteValues()
            If strRtValue <> "-1" Then
                FnShowMsgPage(ToolTxt.Value.Trim, False)
                Exit Sub
            Else
                HdnErrMsgTxt.Value = "-1"
                FnShowMsgPage("E", True)
            End If

        Catch
            Throw
        End Try
    End Sub

    ''' <summary>
    ''' The report URL comes from the first row of TBLCONTROLDEF, so an empty table raises an
    ''' exception that is rethrown.
    ''' </summary>
    Private Sub ProcPrintAction()
        Try
            Dim strRtValue As Object = FnPrintValues()
            If strRtValue <> "-1" Then
                FnShowMsgPage(ToolTxt.Value.Trim, False)
                Exit Sub
            End If

            Dim drCnt As DataRow
            drCnt = dsFlds.Tables("TBLCONTROLDEF").Rows(0)
            ProcGenerateRpt(drCnt("URL"))
            drCnt = Nothing
            FnFocusToFirstCtl()

        Catch
            Throw
        End Try
    End Sub
    ''' <summary>
    ''' Delete leaves the clear flags as the previous action set them and shows message "D" on
    ''' success.
    ''' </summary>
    Private Sub ProcDeleteAction()
        Try
            Dim strReturnValue As Object

            strReturnValue = FnDeleteValues()
            If strReturnValue <> "-1" Then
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
    ''' Cancel resets the page: empties the status bar and its matching column values, hides the
    ''' child menu, sets both clear flags and clears key and non-key controls and the dataset.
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
            ' Session key is the screen id plus a suffix, e.g. screen "S01" gives
            ' "S01PrntTlBarAXN".
            Session(FnRetPageHdnVal(HdnPageQryStrVal.Value, 2) + "PrntTlBarAXN") = Nothing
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
    ''' Clears only what the last action flagged; a flag that was never set reads as Nothing and
    ''' does not compare equal to True, so nothing is cleared for it.
    ''' </summary>
    Private Sub ProcClearAction()
        Try
            If ViewState("ClrKeyFlds") = True Then
                FnClearKeyCtls()
                If Not IsChildPage Then
                    FnClearParentFrmKeyCtls()
                End If

                ' Skips moving focus when a "focus" script is already registered this request, so
                ' a focus chosen earlier by SetFocus is kept.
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
            ' The dataset is cleared whatever the flags say.
            FnClearDataset()
        Catch
            Throw
        End Try
    End Sub

    ''' <summary>
    ''' Loads the record for editing, leaves both clear flags False, and disables all controls when
    ''' HDNDisableAll is "Y".
    ''' </summary>
    Private Sub ProcEditAction()
        Try
            Dim strRtValue As Object = FnRetValues()
            If strRtValue <> "-1" Then
                FnShowMsgPage(ToolTxt.Value.Trim, False)
                Exit Sub
            End If
            FnRetriveFromDs()
            If FnRtnColValue("evRecModifiedStatus") = "Y" Then
                ' A modified record inserts "D|Y:" after the "#", e.g. ToolTxt "E" and hidden "X"
                ' give "E#D|Y:X".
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

        Catch
            Throw
        End Try
    End Sub
    ''' <summary>
    ''' Clears the non-key controls before reloading so only keys carry over; ClrNonKeyFlds True
    ''' means the next Clear wipes entered data but keeps the keys.
    ''' </summary>
    Private Sub ProcAddAction()
        Try
            Dim strRtValue As Object = FnRetValues()
            If strRtValue <> "-1" Then
                FnShowMsgPage(ToolTxt.Value.Trim, False)
                Exit Sub
            End If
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
        Catch
            Throw
        End Try
    End Sub
    ''' <summary>
    ''' Entry action when the main page opens; on failure it sets DoLdCMenu to "N", on success
    ''' stores entity and field data, sets "Y", then continues as the view action.
    ''' </summary>
    Private Sub ProcMainPgOpenAction()
        Try

            Dim strMenuId As String = FnRetPageHdnVal(HdnPageQryStrVal.Value, 1)
            Dim strScreenId As String = FnRetPageHdnVal(HdnPageQryStrVal.Value, 2)
            Dim strMenuPath As String = FnRetPageHdnVal(HdnPageQryStrVal.Value, 3)
            Dim strAcr As String = FnRetPageHdnVal(HdnPageQryStrVal.Value, 4)
            Dim RtrnValue As Object = FnRetValues()
            If RtrnValue <> "-1" Then
                FnShowMsgPage(ToolTxt.Value.Trim, False)
                ViewState("DoLdCMenu") = "N"
                Exit Sub
            End If
            AsgnEntColintoStorage()
            AsgnDsfldsintoSession()
            ViewState("DoLdCMenu") = "Y"


            ProcViewPgOpenAction()
        Catch
            Throw
        End Try
    End Sub

    ''' <summary>
    ''' Forces toolbar code "V" before building the toolbar and the HdnDynTlBrChange prefix, then
    ''' shows the record read-only with controls disabled.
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
    ''' Toolbar mode is ViewState("ScrType") when set, otherwise "Y" if the page has a child page
    ''' and "N" if not; the same value is stored in HdnScrType and passed to both objTB.Build and
    ''' objTB.fnChangeTBBtn.
    ''' </summary>
    Private Sub FnChangeToPreTBAction()
        Try
            Dim strScript As String
            Dim strTBAction As String
            If ViewState("ScrType") <> Nothing Then
                strTBAction = ViewState("ScrType")
            Else
                If blnHasChildPage Then
                    strTBAction = "Y"
                Else
                    strTBAction = "N"
                End If
            End If
            HdnScrType.Value = Trim(strTBAction)
            strScript = "<SCRIPT language='javascript'>objTB.Build('" & Trim(strTBAction) & "');objTB.fnChangeTBBtn('" & Trim(strTBAction) & "');</SCRIPT>"
            RegisterStartupScript("ChangeToPreTBAction", strScript)
        Catch
            Throw
        End Try
    End Sub

#End Region

    ''' <summary>
    ''' The script checks the element's disabled flag first so focus is only called on enabled
    ''' controls; the shared "focus" key lets ProcClearAction tell that a focus target was already
    ''' chosen.
    ''' </summary>
    Private Sub SetFocus(ByVal ctrl As String)
        Try
            Dim strFocusScript As String
            strFocusScript = "<SCRIPT language='javascript'>if (document.getElementById('" & (ctrl) & "').disabled == false){document.getElementById('" & (ctrl) & "').focus()};</SCRIPT>"

            RegisterStartupScript("focus", strFocusScript)

        Catch
            Throw
        End Try
    End Sub

    ''' <summary>
    ''' Wraps caller-supplied script text; the two keys let a default task and a regular task both
    ''' register in one request.
    ''' </summary>
    Private Sub ProcRegStartOMTask(ByVal strTaskGroup As String, Optional ByVal IsFromPB As Boolean = False)
        Try

            Dim strStartOM As String
            strStartOM = "<SCRIPT language='javascript'>" & strTaskGroup & "</SCRIPT>"
            If Not IsFromPB Then
                RegisterStartupScript("OMTask", strStartOM)
            Else
                RegisterStartupScript("DefaultOMTask", strStartOM)
            End If

        Catch
            Throw
        End Try
    End Sub
    ''' <summary>
    ''' Blanks the seven control-state columns of every TBLOMTASK row while keeping the rows; an
    ''' empty table leaves the loop with nothing to do.
    ''' </summary>
    Private Sub ProcClearOMTaskDS(ByRef dsFlds As DataSet)
        Try
            Dim rowCnt As Integer
            Dim tbRow As DataRow
            For rowCnt = 0 To dsFlds.Tables("TBLOMTASK").Rows.Count - 1
                tbRow = dsFlds.Tables("TBLOMTASK").Rows(rowCnt)
                tbRow("CTLID") = ""
                tbRow("ENABLE") = ""
                tbRow("VISIBLE") = ""
                tbRow("READONLY") = ""
                tbRow("ROWHIDE") = ""
                tbRow("CLEARCTL") = ""
                tbRow("FOCUSTOCTRL") = ""
                tbRow = Nothing
            Next
        Catch
            Throw
        End Try
    End Sub

    ''' <summary>
    ''' For each view row, strips the menu-id prefix plus one separator character from Name and
    ''' writes Value into the first PageCtlCaption of the matching XML Table; rows with no match are
    ''' skipped.
    ''' </summary>
    Private Sub ProcAsgnCaptn(ByRef xmlDoc As XmlDocument, ByVal DView As DataView)
        Dim strCtlPrefix As String = FnRetPageHdnVal(HdnPageQryStrVal.Value, 1)
        Try
            Dim rowCnt As Integer
            Dim strXpath As String
            Dim xmlCaptnNodes As XmlNodeList
            Dim nd As XmlNode

            For rowCnt = 0 To DView.Count - 1
                ' Mid is 1-based, so start at length+2, e.g. prefix "M10" and Name "M10_EmpNo"
                ' give "EmpNo".
                strXpath = "DETAIL/Table[PageCtlName='" & Mid(DView(rowCnt)("Name"), strCtlPrefix.Length + 2) & "']/PageCtlName"
                nd = xmlDoc.SelectSingleNode(strXpath)
                If Not IsNothing(nd) Then
                    xmlCaptnNodes = nd.ParentNode.SelectNodes("PageCtlCaption")
                    If xmlCaptnNodes.Count > 0 Then
                        xmlCaptnNodes.Item(0).InnerText = DView(rowCnt)("Value")
                    End If
                End If
            Next
        Catch
            Throw
        End Try
    End Sub


    ''' <summary>
    ''' Builds the child menu XML for Xml2: menu id comes from the MID query value, else position 1
    ''' of the hidden value; the first table becomes "menus", and the menu is hidden when its first
    ''' column is named "Exit" or the second table has no rows.
    ''' </summary>
    Private Sub ProcChildMenu(ByVal StrToolTxt As String)
        Try
            Dim MenuDs As New DataSet
            Dim MenuRel As DataRelation
            Dim Cnt As Integer
            Dim strMenuId As String

            Dim strXMLValue As String
            Dim MnuXmlDoc As New XmlDocument

            If Not Request.QueryString("MID") = "" Then
                strMenuId = Request.QueryString("MID")
            Else
                strMenuId = FnRetPageHdnVal(HdnPageQryStrVal.Value, 1)
            End If
            MenuDs = ObjOmMgr.FnGetChildMnuDetl(Session("evUsrId") + FnRetPageHdnVal(HdnPageQryStrVal.Value, 2) + FnDateTimeStamp(Global_asax.DateFormat), StrToolTxt, Session("evUsrId"), strMenuId, Session("evJobRole"))
            MenuDs.DataSetName = "menubars"
            If MenuDs.Tables.Count > 0 Then
                MenuDs.Tables(0).TableName = "menus"
                If MenuDs.Tables(0).Columns(0).ColumnName = "Exit" Then
                    Xml2.Visible = False
                    Exit Sub
                End If
            End If
            If MenuDs.Tables.Count > 1 Then
                If MenuDs.Tables(1).Rows.Count = 0 Then
                    Xml2.Visible = False
                    Exit Sub
                Else
                    MenuDs.Tables(1).TableName = "items"
                    ' Nested relations make GetXml write child rows inside their parent elements;
                    ' creating constraints means duplicate parent key values raise an exception.
                    MenuRel = New DataRelation("items", MenuDs.Tables(0).Columns(0), MenuDs.Tables(1).Columns(0), True)
                    MenuDs.Relations.Add(MenuRel)
                    MenuRel.Nested = True
                End If
            End If

            ' Each further table is renamed itemsN and linked by its second column to the first
            ' column of the next table, forming a chain of levels.
            For Cnt = 1 To MenuDs.Tables.Count - 1
                MenuDs.Tables(Cnt).TableName = "items" + CStr(Cnt)
                If Cnt + 1 <= MenuDs.Tables.Count - 1 Then
                    MenuRel = New DataRelation("items" + CStr(Cnt), MenuDs.Tables(Cnt).Columns(1), MenuDs.Tables(Cnt + 1).Columns(0), True)
                    MenuDs.Relations.Add(MenuRel)
                    MenuRel.Nested = True
                End If
            Next

            strXMLValue = MenuDs.GetXml
            If MenuDs.Tables.Count > 1 Then
                For Cnt = 1 To MenuDs.Tables.Count - 1
                    ' Renames every itemsN tag to "items" so all levels share one element name,
                    ' e.g. menus>items1>items2 becomes menus>items>items.
                    strXMLValue = Replace(strXMLValue, "<items" & Cnt & ">", "<items>")
                    strXMLValue = Replace(strXMLValue, "</items" & Cnt & ">", "</items>")
                Next
            End If
            ' With no tables nothing is loaded and Xml2 keeps its previous visibility.
            If MenuDs.Tables.Count > 0 Then
                MnuXmlDoc.LoadXml(strXMLValue)
                Xml2.Document = MnuXmlDoc
                Xml2.Visible = True
            End If

        Catch
            Throw
        End Try
    End Sub


    ''' <summary>
    ''' Opens the report in a new window via a startup script under key "OpenReport".
    ''' </summary>
    Private Sub ProcGenerateRpt(ByVal StrReportPath As String)
        Try


            Dim strScript As String

            'before opening report path each \ is converted to \\ as issue in opening file in run time.
            StrReportPath = StrReportPath.Replace("\", "\\")

            ' Backslashes are escapes inside the single-quoted script string, so "C:\r\a.rpt" is
            ' sent as "C:\\r\\a.rpt" to arrive intact.
            strScript = "<script language='javascript'>window.open('" & StrReportPath & "','OpenReport','width=450,height=400,menubar=yes,resizable=yes,status=no,location=no,titlebar=no,scrollbars=yes,modal=yes')</script>"
            RegisterStartupScript("OpenReport", strScript)

        Catch
            Throw
        End Try
    End Sub

    ''' <summary>
    ''' Each caption comes from FnAsgnCaptn given a default text, a control key and a resource read
    ''' under the menu id plus "_" plus that key, e.g. "M10_EmpNo".
    ''' </summary>
    Private Sub ProcAsgnValToCaptn(ByRef xmlDoc As XmlDocument)
        Try
            Dim strMenuId As String = FnRetPageHdnVal(HdnPageQryStrVal.Value, 1)

            LTXTPGCaption.Text = FnAsgnCaptn(xmlDoc, "Employee LFC", "PGCaption", objTdll.FNReadResource(strMenuId & "_PGCaption", strlang, "CAPTION"))
            LTXTBranchID.Text = FnAsgnCaptn(xmlDoc, "Branch ID", "BranchID", objTdll.FNReadResource(strMenuId & "_BranchID", strlang, "CAPTION"))
            LTXTBenefitID.Text = FnAsgnCaptn(xmlDoc, "LFC ID", "EmpExitID", objTdll.FNReadResource(strMenuId & "_EmpExitID", strlang, "CAPTION"))
            LTXTEmpNo.Text = FnAsgnCaptn(xmlDoc, "Employee No", "EmpNo", objTdll.FNReadResource(strMenuId & "_EmpNo", strlang, "CAPTION"))
            LTXTGN_ExitInformation.Text = FnAsgnCaptn(xmlDoc, "LFC Information", "ExitInformation", objTdll.FNReadResource(strMenuId & "_ExitInformation", strlang, "CAPTION"))
        Catch
            Throw
        End Try
    End Sub

End Class
