' Handles the toolbar actions of the share sales entry page. Each action handler calls a data
' routine and treats the string "-1" as success; any other value sends the current toolbar code to
' FnShowMsgPage with False. On success most handlers reload fields from the dataset, prepend the
' action to the HdnDynTlBrChange history and set the ViewState flags "ClrKeyFlds" and
' "ClrNonKeyFlds", which ProcClearAction reads on a later call. The other routines register client
' startup scripts (toolbar, focus, task groups, report window), build the child-menu XML shown in
' Xml2, and fill label captions. State carries across postbacks through hidden fields, ViewState,
' and Session entries keyed by the screen id in HdnPageQryStrVal.
Imports System.Web.UI
Imports System.Web.UI.WebControls
Imports System.Xml
Imports OM_CUSTINFO

Partial Public Class UL_ShareSales_Add
    Inherits System.Web.UI.Page

#Region "Approval Actions"

    ''' <summary>
    ''' Approval flow: saves through FnSaveValues and, on "-1", reloads from the dataset and sets
    ''' both clear flags True, so the next ProcClearAction wipes key and non-key fields. The message
    ''' page then gets "AP" with True.
    ''' </summary>
    Private Sub ProcApprovalAction()
        Try
            Dim retval
            retval = FnSaveValues()
            If retval <> "-1" Then
                FnShowMsgPage(ToolTxt.Value.Trim, False)
            Else
                FnRetriveFromDs()
                ' The new action code is put in front of the existing history with "#". For
                ' example, ToolTxt "X" and a stored value "Y" give "X#Y".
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
    ''' Reject runs the same save, reload and flag sequence as approval; only the "R" code passed to
    ''' the message page differs.
    ''' </summary>
    Private Sub ProcRejectAction()
        Try
            Dim retval
            retval = FnSaveValues()
            If retval <> "-1" Then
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
    ''' Confirm uses the approval sequence with the message code "CN".
    ''' </summary>
    Private Sub ProcConfirmAction()
        Try
            Dim retval
            retval = FnSaveValues()
            If retval <> "-1" Then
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

#Region "Execute Actions"
    ''' <summary>
    ''' Execute calls FnExecuteValues instead of FnSaveValues. On success it neither reloads the
    ''' dataset nor changes the toolbar history or the clear flags, so the fields keep their current
    ''' contents.
    ''' </summary>
    Private Sub ProcExecuteAction()
        Try
            Dim retval

            retval = FnExecuteValues()
            If retval <> "-1" Then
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

#Region "Print Actions"
    ''' <summary>
    ''' Print opens a report instead of showing a success message. The URL comes from the first row
    ''' of TBLCONTROLDEF in dsFlds, so that table must hold at least one row or Rows(0) throws.
    ''' </summary>
    Private Sub ProcPrintAction()
        Try
            Dim retval
            retval = FnPrintValues()
            If retval <> "-1" Then
                FnShowMsgPage(ToolTxt.Value.Trim, False)
            Else
                Dim drFlds As Data.DataRow
                drFlds = dsFlds.Tables("TBLCONTROLDEF").Rows(0)
                ProcGenerateRpt(drFlds("URL"))
                drFlds = Nothing
                FnFocusToFirstCtl()
            End If
        Catch
            Throw
        End Try

    End Sub
#End Region

    ''' <summary>
    ''' Delete reloads and records the toolbar history like approval, but leaves the ViewState clear
    ''' flags unchanged. The message page gets "D".
    ''' </summary>
    Private Sub ProcDeleteAction()
        Try
            Dim retval
            retval = FnDeleteValues()
            If retval <> "-1" Then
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
    ''' Cancel resets the page to an empty state without calling any data routine. Parent-frame
    ''' controls are cleared only when this page is not a child page.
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
            ' Each status-bar text is cleared along with its matching stored column value, so the
            ' visible text and the stored value agree.
            FnChangeColValues("evRecStatus", "", False)
            FnChangeColValues("evRecModifiedStatus", "", False)
            FnChangeColValues("evModifiedBy", "", False)
            FnChangeColValues("evModifiedDate", "", False)
            Xml2.Visible = False
            ViewState("ClrKeyFlds") = True
            ViewState("ClrNonKeyFlds") = True
            ViewState("FocusToCtrl") = Nothing
            ' Removes only this screen's Session entry, whose key is the screen id (second field
            ' of HdnPageQryStrVal) followed by "PrntTlBarAXN".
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
    ''' Clearing here depends on flags set by the other handlers. Key controls are cleared when
    ''' ClrKeyFlds is True, non-key controls when ClrNonKeyFlds is True, and the dataset in every
    ''' case.
    ''' </summary>
    Private Sub ProcClearAction()
        Try
            If ViewState("ClrKeyFlds") = True Then
                FnClearKeyCtls()
                If Not IsChildPage Then
                    FnClearParentFrmKeyCtls()
                End If
                ' Focus moves only if no "focus" script is registered yet in this request, so an
                ' earlier SetFocus call is kept.
                If Not Me.IsStartupScriptRegistered("focus") Then FnFocusToFirstKCtl()
            End If

            If ViewState("ClrNonKeyFlds") = True Then
                FnClearCtls()
                If Not IsChildPage Then
                    FnClearParentFrmCtls()
                End If
                If Not Me.IsStartupScriptRegistered("focus") Then FnFocusToFirstCtl()
            End If

            FnClearDataset()
        Catch
            Throw
        End Try
    End Sub
#Region "Edit Actions"
    ''' <summary>
    ''' Edit loads the record through FnRetValues, then shows the non-key fields and enables the
    ''' buttons. Both clear flags are set False so a later ProcClearAction keeps the loaded data.
    ''' </summary>
    Private Sub ProcEditAction()
        Try
            Dim retval
            retval = FnRetValues()
            If retval <> "-1" Then
                FnShowMsgPage(ToolTxt.Value.Trim, False)
            Else
                FnRetriveFromDs()
                ' When evRecModifiedStatus is "Y", "D|Y:" is inserted after the "#". For example,
                ' ToolTxt "M" and history "H" give "M#D|Y:H".
                If FnRtnColValue("evRecModifiedStatus") = "Y" Then
                    HdnDynTlBrChange.Value = ToolTxt.Value & "#" & "D|Y:" & HdnDynTlBrChange.Value
                Else
                    HdnDynTlBrChange.Value = ToolTxt.Value & "#" & HdnDynTlBrChange.Value
                End If
                ViewState("ClrKeyFlds") = False
                ViewState("ClrNonKeyFlds") = False
                FnShowNonKeyFlds(True, True)
                FnEnableBtnCtls(True)

                ' With HDNDisableAll set to "Y", the input and sub controls are disabled after
                ' being shown, while the buttons enabled just above stay enabled.
                If HDNDisableAll.Value = "Y" Then
                    FnEnableCtls(False)
                    FnEnableSubCtls(False)
                End If
            End If
        Catch
            Throw
        End Try

    End Sub
#End Region
#Region "Add Actions"
    ''' <summary>
    ''' Add clears the parent-frame controls (when not a child page) and this page's non-key
    ''' controls before reloading. ClrKeyFlds False keeps the entered key on a later clear, while
    ''' ClrNonKeyFlds True lets the other fields be wiped.
    ''' </summary>
    Private Sub ProcAddAction()
        Try
            Dim retval
            retval = FnRetValues()
            If retval <> "-1" Then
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
#Region "MainPgOpen Actions"
    ''' <summary>
    ''' Main-page open reads positions 1 to 4 of HdnPageQryStrVal. If FnRetValues fails, it sets
    ''' DoLdCMenu to "N" and leaves before anything is stored in Session.
    ''' </summary>
    Private Sub ProcMainPgOpenAction()
        Try
            Dim retval
            Dim strTmpMenuId As String = FnRetPageHdnVal(HdnPageQryStrVal.Value, 1)
            Dim strTmpScrId As String = FnRetPageHdnVal(HdnPageQryStrVal.Value, 2)
            Dim strTmpMenuPath As String
            strTmpMenuPath = FnRetPageHdnVal(HdnPageQryStrVal.Value, 3)
            Dim strTmpAcr As String
            strTmpAcr = FnRetPageHdnVal(HdnPageQryStrVal.Value, 4)
            retval = FnRetValues()
            If retval <> "-1" Then
                FnShowMsgPage(ToolTxt.Value.Trim, False)
                ViewState("DoLdCMenu") = "N"
                Exit Sub
            End If
            AsgnEntColintoStorage()         'Assign the Entire Collection to Storage variable to Save to Session object
            AsgnDsfldsintoSession()         'Save the Dataset to Session Object
            ViewState("DoLdCMenu") = "Y"    'Set the flag to ON so the Child Menu gets loaded
            ' After the collection and dataset are stored, setup continues in view mode.
            ProcViewPgOpenAction()
        Catch
            Throw
        End Try
    End Sub

    ''' <summary>
    ''' View mode forces ToolTxt to "V", rebuilds the toolbar and reloads the fields. It sets both
    ''' clear flags False, shows the non-key fields with input and sub controls disabled but buttons
    ''' enabled, and asks for focus on txtGetIt.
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

    ''' <summary>
    ''' The screen type is chosen in this order: ViewState "ScrType" when set, otherwise "Y" if the
    ''' page has a child page, otherwise "N". It is stored in HdnScrType and passed to objTB.Build
    ''' and objTB.fnChangeTBBtn under a fixed script key, so the script registers at most once per
    ''' request.
    ''' </summary>
    Private Sub FnChangeToPreTBAction()
        Try
            Dim StrTmpScript As String
            Dim StrScrType As String
            ' In VB an empty string compares equal to Nothing, so an empty ScrType also falls
            ' through to the child-page test.
            If ViewState("ScrType") <> Nothing Then
                StrScrType = ViewState("ScrType")
            ElseIf blnHasChildPage Then
                StrScrType = "Y"
            Else
                StrScrType = "N"
            End If
            HdnScrType.Value = Trim(StrScrType)
            StrTmpScript = "<SCRIPT language='javascript'>objTB.Build('" & Trim(StrScrType) & "');objTB.fnChangeTBBtn('" & Trim(StrScrType) & "');</SCRIPT>"
            Me.RegisterStartupScript("ChangeToPreTBAction", StrTmpScript)
        Catch
            Throw
        End Try
    End Sub
    ''' <summary>
    ''' The emitted script focuses the element with the given id only when it is not disabled. It
    ''' uses the key "focus", which ProcClearAction checks; a second registration under the same key
    ''' in one request is ignored, so the first focus request wins.
    ''' </summary>
    Private Sub SetFocus(ByVal ctrl As String)
        Try
            Dim StrTmpScript As String
            StrTmpScript = "<SCRIPT language='javascript'>if (document.getElementById('" & ctrl & "').disabled == false){document.getElementById('" & ctrl & "').focus()};</SCRIPT>"
            Me.RegisterStartupScript("focus", StrTmpScript)
        Catch
            Throw
        End Try
    End Sub

#Region "Child Actions"
    ''' <summary>
    ''' Wraps the given script text in script tags. IsFromPB picks the key "DefaultOMTask" or
    ''' "OMTask", so one script of each kind can be registered per request.
    ''' </summary>
    Private Sub ProcRegStartOMTask(ByVal strTaskGroup As String, Optional ByVal IsFromPB As Boolean = False)
        Try
            Dim StrTmpScript As String
            StrTmpScript = "<SCRIPT language='javascript'>" & strTaskGroup & "</SCRIPT>"
            If IsFromPB = False Then
                Me.RegisterStartupScript("OMTask", StrTmpScript)
            Else
                Me.RegisterStartupScript("DefaultOMTask", StrTmpScript)
            End If
        Catch
            Throw
        End Try
    End Sub

    ''' <summary>
    ''' Blanks the seven control-behaviour columns in each TBLOMTASK row but keeps the rows
    ''' themselves. The table must exist in the dataset passed in.
    ''' </summary>
    Private Sub ProcClearOMTaskDS(ByRef dsFlds As Data.DataSet)
        Dim drTaskFlds As Data.DataRow
        Try

            For intCnt As Integer = 0 To dsFlds.Tables("TBLOMTASK").Rows.Count - 1
                drTaskFlds = dsFlds.Tables("TBLOMTASK").Rows(intCnt)
                drTaskFlds("CTLID") = ""
                drTaskFlds("ENABLE") = ""
                drTaskFlds("VISIBLE") = ""
                drTaskFlds("READONLY") = ""
                drTaskFlds("ROWHIDE") = ""
                drTaskFlds("CLEARCTL") = ""
                drTaskFlds("FOCUSTOCTRL") = ""
                drTaskFlds = Nothing
            Next
        Catch
            Throw
        End Try
    End Sub

#End Region
    ''' <summary>
    ''' For each DataView row, Mid drops the menu-id prefix plus one separator character from Name:
    ''' with prefix "ABC", "ABC_CertNo" becomes "CertNo". That name selects the matching Table node
    ''' under DETAIL, and the node's first PageCtlCaption child receives the row's Value. Rows with
    ''' no matching node are skipped.
    ''' </summary>
    Private Sub ProcAsgnCaptn(ByRef xmlDoc As XmlDocument, ByVal DView As DataView)
        Dim strPrefix As String = FnRetPageHdnVal(HdnPageQryStrVal.Value, 1)
        Try
            Dim intCnt As Integer
            Dim PageCtlName As String
            Dim strXPath As String
            Dim xmlNode As XmlNode
            Dim xmlNodelist As XmlNodeList
            For intCnt = 0 To DView.Count - 1
                PageCtlName = Mid$(CStr(DView(intCnt)("Name")), strPrefix.Length + 2)
                strXPath = "DETAIL/Table[PageCtlName='" & PageCtlName & "']/PageCtlName"
                xmlNode = xmlDoc.SelectSingleNode(strXPath)
                If Not IsNothing(xmlNode) Then
                    xmlNodelist = xmlNode.ParentNode.SelectNodes("PageCtlCaption")
                    If xmlNodelist.Count > 0 Then
                        xmlNodelist.Item(0).InnerText = CStr(DView(intCnt)("Value"))
                    End If
                End If
            Next
        Catch
            Throw
        End Try
    End Sub

#Region "Toolbar XML related code"
    'The XML file should give only one menu as the result
    'It is presumed that the XML resultset will contain only 2 tables 
    'the parent menu and
    'the child menu .
    'The first table is the parent menu.
    'The First Column should contain the ToolTip Text.
    'The Second column should contain the Image Type(Optional).
    'The Second table is the child menu .
    'First column should be the Tooltip Text.
    'The Second column should be the Image type(optional).
    'The Enabled Disabled state of the child is through 
    'the Third column only.
    'When the menu for the bar is called through the Statemanager object
    Private Sub ProcChildMenu(ByVal StrToolTxt As String)
        ' Builds the nested XML for the child toolbar menu from the dataset returned by
        ' ObjOmMgr.FnGetChildMnuDetl. Xml2 is hidden when there is nothing to show.
        Try
            Dim dsMenu As DataSet
            Dim IntCnt As Integer
            Dim xmlStrVal As String
            Dim xmlDoc As XmlDocument
            Dim StrMID As String
            Dim dr1 As DataRelation

            dsMenu = New DataSet
            xmlDoc = New XmlDocument
            'This function is for passing the Parent Menu to the statemanager to get the 
            'child menu based on the Parent Menu
            If Request.QueryString("MID") <> "" Then
                StrMID = Request.QueryString("MID")
            Else
                StrMID = FnRetPageHdnVal(HdnPageQryStrVal.Value, 1)
            End If
            'StrMID comes from the PageQueryString Hidden variable.First value.
            dsMenu = ObjOmMgr.FnGetChildMnuDetl(Session("evUsrId") + FnRetPageHdnVal(HdnPageQryStrVal.Value, 2) + CStr(FnDateTimeStamp(Global_asax.DateFormat)),
                                                StrToolTxt, Session("evUsrId"), StrMID, Session("evJobRole"))
            dsMenu.DataSetName = "menubars"
            If dsMenu.Tables.Count > 0 Then
                dsMenu.Tables(0).TableName = "menus"
                ' A first column named "Exit" marks that no menu should be shown, so Xml2 is
                ' hidden and the routine returns.
                If dsMenu.Tables(0).Columns(0).ColumnName = "Exit" Then
                    Xml2.Visible = False
                    Exit Sub
                End If
            End If
            ' A second table with no rows also hides the menu and ends the routine.
            If dsMenu.Tables.Count > 1 Then
                If dsMenu.Tables(1).Rows.Count = 0 Then
                    Xml2.Visible = False
                    Exit Sub
                End If
                '----------------------First Table----------------------------
                dsMenu.Tables(1).TableName = "items"
                ' The nested relation on the first column of both tables makes GetXml write each
                ' child row inside its parent "menus" element.
                dr1 = New DataRelation("items", dsMenu.Tables(0).Columns(0), dsMenu.Tables(1).Columns(0), True)
                dsMenu.Relations.Add(dr1)
                dr1.Nested = True
            End If
            ' Renames every table from index 1 to "items" plus its index, which replaces the
            ' "items" name given to table 1 above. Column 1 of each table is linked to column 0 of
            ' the next one as a nested relation, so the levels form a chain.
            For IntCnt = 1 To dsMenu.Tables.Count - 1
                dsMenu.Tables(IntCnt).TableName = "items" & CStr(IntCnt)
                If (IntCnt + 1) <= dsMenu.Tables.Count - 1 Then
                    dr1 = New DataRelation("items" & CStr(IntCnt), dsMenu.Tables(IntCnt).Columns(1), dsMenu.Tables(IntCnt + 1).Columns(0), True)
                    dsMenu.Relations.Add(dr1)
                    dr1.Nested = True
                End If
            Next
            xmlStrVal = dsMenu.GetXml

            If dsMenu.Tables.Count > 1 Then
                For IntCnt = 1 To dsMenu.Tables.Count - 1
                    ' The numbered element names are set back to plain "items" so every level uses
                    ' the same tag. For example, "<items2>" becomes "<items>".
                    xmlStrVal = Replace(xmlStrVal, "<items" & CStr(IntCnt) & ">", "<items>")
                    xmlStrVal = Replace(xmlStrVal, "</items" & CStr(IntCnt) & ">", "</items>")
                Next
            End If
            ' Xml2 is updated only when at least one table came back; with no tables it keeps its
            ' earlier document and visibility.
            If dsMenu.Tables.Count > 0 Then
                xmlDoc.LoadXml(xmlStrVal)
                Xml2.Document = xmlDoc
                Xml2.Visible = True
            End If
        Catch
            Throw
        End Try
    End Sub
#End Region

#Region "ProcGenerateRpt"
    ''' <summary>
    ''' Backslashes are doubled so a Windows path survives inside the single-quoted JavaScript
    ''' string ("a\b" becomes "a\\b"). The report opens in a window named "OpenReport", registered
    ''' once per request under that key.
    ''' </summary>
    Private Sub ProcGenerateRpt(ByVal StrReportPath As String)
        Try
            Dim OpenWindow As String

            StrReportPath = StrReportPath.Replace("\", "\\")
            OpenWindow = "<script language='javascript'>window.open('" & StrReportPath & "','OpenReport','width=450,height=400,menubar=yes,resizable=yes,status=no,location=no,titlebar=no,scrollbars=yes,modal=yes')</script>"
            Me.RegisterStartupScript("OpenReport", OpenWindow)
        Catch
            Throw
        End Try
    End Sub
#End Region
    ''' <summary>
    ''' Each label caption comes from FnAsgnCaptn, given the XML document, a default text, a control
    ''' key, and the resource string stored under the menu id, "_" and that key for the current
    ''' language.
    ''' </summary>
    Private Sub ProcAsgnValToCaptn(ByRef xmlDoc As XmlDocument)
        Try
            Dim strMenuId As String
            strMenuId = FnRetPageHdnVal(HdnPageQryStrVal.Value, 1)
            LTXTPGCaption.Text = FnAsgnCaptn(xmlDoc, "Share Sales", "PGCaption", objTdll.FNReadResource(strMenuId & "_PGCaption", strlang, "CAPTION"))
            LIMGImage.Text = FnAsgnCaptn(xmlDoc, "Image", "Image", objTdll.FNReadResource(strMenuId & "_Image", strlang, "CAPTION"))
            LLBLShareAmount.Text = FnAsgnCaptn(xmlDoc, "ShareAmount", "ShareAmount", objTdll.FNReadResource(strMenuId & "_ShareAmount", strlang, "CAPTION"))
            LTXTOprID.Text = FnAsgnCaptn(xmlDoc, "Busns. Operation", "OprID", objTdll.FNReadResource(strMenuId & "_OprID", strlang, "CAPTION"))
            LLBLBusnDt.Text = FnAsgnCaptn(xmlDoc, "Business Date", "BusnDt", objTdll.FNReadResource(strMenuId & "_BusnDt", strlang, "CAPTION"))
            LCHKCHKForIDH.Text = FnAsgnCaptn(xmlDoc, "Fetch Transactions", "CHKForIDH", objTdll.FNReadResource(strMenuId & "_CHKForIDH", strlang, "CAPTION"))
            LTXTCertNo.Text = FnAsgnCaptn(xmlDoc, "Certificate No.", "CertNo", objTdll.FNReadResource(strMenuId & "_CertNo", strlang, "CAPTION"))
            LTXTDistFrom.Text = FnAsgnCaptn(xmlDoc, "DistFrom", "DistFrom", objTdll.FNReadResource(strMenuId & "_DistFrom", strlang, "CAPTION"))
            LTXTDistTo.Text = FnAsgnCaptn(xmlDoc, "DistTo", "DistTo", objTdll.FNReadResource(strMenuId & "_DistTo", strlang, "CAPTION"))
            LTXTAcctID.Text = FnAsgnCaptn(xmlDoc, "Account ID", "AcctID", objTdll.FNReadResource(strMenuId & "_AcctID", strlang, "CAPTION"))
            LTTNNoOfShr.Text = FnAsgnCaptn(xmlDoc, "No. Of Shares", "NoOfShr", objTdll.FNReadResource(strMenuId & "_NoOfShr", strlang, "CAPTION"))
            LLBLShrAmt.Text = FnAsgnCaptn(xmlDoc, "Per Share Amount", "ShrAmt", objTdll.FNReadResource(strMenuId & "_ShrAmt", strlang, "CAPTION"))
            LTXTBrID.Text = FnAsgnCaptn(xmlDoc, "Branch ID", "BrID", objTdll.FNReadResource(strMenuId & "_BrID", strlang, "CAPTION"))
            LCBOCyID.Text = FnAsgnCaptn(xmlDoc, "Currency ID", "CyID", objTdll.FNReadResource(strMenuId & "_CyID", strlang, "CAPTION"))
            LTTNInsGrpID.Text = FnAsgnCaptn(xmlDoc, "Transaction ID", "InsGrpID", objTdll.FNReadResource(strMenuId & "_InsGrpID", strlang, "CAPTION"))
        Catch
            Throw
        End Try
    End Sub

End Class
