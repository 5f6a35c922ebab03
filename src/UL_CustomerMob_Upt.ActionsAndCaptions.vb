' Carries out the toolbar actions of a customer update page (cancel, clear, add, edit and
' view/open) and also builds its child menu, client scripts and captions. The ViewState flags
' ClrKeyFlds and ClrNonKeyFlds act as shared state: cancel, add, edit and view set them, and
' ProcClearAction reads them to decide which controls to wipe. Add, edit and main open first call
' FnRetValues and continue only when it returns "-1". Otherwise they show a message page and stop.
' On success they load data through FnRetriveFromDs, put the toolbar mode in front of
' HdnDynTlBrChange, and load the child menu that ProcChildMenu builds as nested XML for Xml2.
Imports System.Data
Imports System.Xml
Imports System.Linq
Imports System.Web.UI
Imports System.Web.UI.WebControls
Imports System.Web.UI.HtmlControls

Partial Public Class UL_CustomerMob_Upt
    Inherits System.Web.UI.Page

#Region "Procedure To Toolbar Click Action"

    ''' <summary>
    ''' Returns the page to its starting state. Parent-frame controls are cleared only when this is
    ''' not a child page. The status-bar texts and their matching column values are blanked, and the
    ''' session task group is removed under a key made of the screen id (hidden value 2) plus
    ''' "PrntTlBarAXN". Finally the non-key fields are hidden.
    ''' </summary>
    Private Sub ProcCancelAction()
        Try
            If Not IsChildPage Then
                FnClearParentFrmCtls()
                FnClearParentFrmKeyCtls()
            End If

            ViewState("DoLdCMenu") = "N"
            sbRecStatus.InnerText = ""
            sbRecModifiedStatus.InnerText = ""
            sbModifiedBy.InnerText = ""
            sbModifiedDate.InnerText = ""

            FnChangeColValues("evRecStatus", "", False)
            FnChangeColValues("evRecModifiedStatus", "", False)
            FnChangeColValues("evModifiedBy", "", False)
            FnChangeColValues("evModifiedDate", "", False)

            Xml2.Visible = False
            ' Setting both flags to True makes a later ProcClearAction wipe both key and non-key
            ' controls.
            ViewState("ClrKeyFlds") = True
            ViewState("ClrNonKeyFlds") = True
            ViewState("FocusToCtrl") = Nothing

            '--------- To make the Task Group as null------
            Session(FnRetPageHdnVal(HdnPageQryStrVal.Value, 2) & "PrntTlBarAXN") = Nothing
            ViewState("OMTaskGroup") = Nothing
            FnChangeColValues("evTaskName", "", False)
            '--------------------------------------------

            FnClearCtls()
            FnClearDataset()
            FnClearKeyCtls()
            FnShowNonKeyFlds(False, True)
        Catch
            Throw
        End Try
    End Sub

    Private Sub ProcClearAction()
        Try
            ' ViewState returns Object, so this is a late-bound comparison. A flag that was never
            ' set reads as Nothing, which compares unequal to True, so the block is skipped.
            If ViewState("ClrKeyFlds") = True Then
                FnClearKeyCtls()
                If Not IsChildPage Then FnClearParentFrmKeyCtls()
                ' Focus is set only if no "focus" script is registered yet, so a SetFocus call
                ' made earlier wins. Because key fields are handled first, their focus also beats
                ' the non-key focus in the block below.
                If Not IsStartupScriptRegistered("focus") Then FnFocusToFirstKCtl()
            End If

            If ViewState("ClrNonKeyFlds") = True Then
                FnClearCtls()
                If Not IsChildPage Then FnClearParentFrmCtls()
                If Not IsStartupScriptRegistered("focus") Then FnFocusToFirstCtl()
            End If

            ' The dataset is cleared whatever the two flags say.
            FnClearDataset()
        Catch
            Throw
        End Try
    End Sub

    ''' <summary>
    ''' On success both clear flags become False, so a later clear keeps everything entered.
    ''' </summary>
    Private Sub ProcEditAction()
        Try
            '===================================================================================================
            Dim RetVal
            RetVal = FnRetValues()
            ' Any value other than "-1" shows the message page for the current toolbar mode and
            ' leaves the page unchanged.
            If RetVal <> "-1" Then
                FnShowMsgPage(ToolTxt.Value.Trim, False)
                Exit Sub
            Else
            End If

            FnRetriveFromDs()
            ' For example, with ToolTxt "E" and a hidden value "abc", a row whose modified status
            ' is "Y" or whose account status is "O" gives "E#D|Y:abc". Any other row gives
            ' "E#abc".
            If FnRtnColValue("evRecModifiedStatus") = "Y" Or FnRtnColValue("evRecAcctStatus") = "O" Then
                HdnDynTlBrChange.Value = ToolTxt.Value & "#" & "D|" & "Y:" & HdnDynTlBrChange.Value
            Else
                HdnDynTlBrChange.Value = ToolTxt.Value & "#" & HdnDynTlBrChange.Value
            End If

            ViewState("ClrKeyFlds") = False
            ViewState("ClrNonKeyFlds") = False
            FnShowNonKeyFlds(True, True)
            FnEnableBtnCtls(True)

            ' The disable step runs after the buttons are enabled, so when HDNDisableAll is "Y"
            ' the inputs and sub-controls end up disabled while the buttons stay enabled.
            If HDNDisableAll.Value = "Y" Then
                FnEnableCtls(False)
                FnEnableSubCtls(False)
            End If

            ViewState("DoLdCMenu") = "Y"
            ProcChildMenu(ToolTxt.Value.Trim)
            '===================================================================================================
        Catch
            Throw
        End Try
    End Sub

    ''' <summary>
    ''' Non-key controls are cleared before FnRetriveFromDs fills them. ClrKeyFlds False with
    ''' ClrNonKeyFlds True means a later clear wipes only the non-key fields and keeps the keys.
    ''' </summary>
    Private Sub ProcAddAction()
        Try
            '===================================================================================================
            Dim RetVal
            RetVal = FnRetValues()
            If RetVal <> "-1" Then
                FnShowMsgPage(ToolTxt.Value.Trim, False)
                Exit Sub
            End If

            If Not IsChildPage Then FnClearParentFrmCtls()
            FnClearCtls()

            FnRetriveFromDs()
            HdnDynTlBrChange.Value = ToolTxt.Value & "#" & HdnDynTlBrChange.Value

            ViewState("ClrKeyFlds") = False
            ViewState("ClrNonKeyFlds") = True
            FnShowNonKeyFlds(True, True)
            FnEnableBtnCtls(True)

            ViewState("DoLdCMenu") = "Y"
            ProcChildMenu(ToolTxt.Value.Trim)
            '===================================================================================================
        Catch
            Throw
        End Try
    End Sub

    Private Sub ProcMainPgOpenAction()
        Try
            '===================================================================================================
            Dim strMenuId As String = FnRetPageHdnVal(HdnPageQryStrVal.Value, 1)
            Dim strScrId As String = FnRetPageHdnVal(HdnPageQryStrVal.Value, 2)
            Dim strMenuPath As String = FnRetPageHdnVal(HdnPageQryStrVal.Value, 3)
            Dim strAcr As String = FnRetPageHdnVal(HdnPageQryStrVal.Value, 4)

            Dim RetVal
            RetVal = FnRetValues()
            ' On failure DoLdCMenu is set to "N" as well, so the child menu is marked as not
            ' loaded.
            If RetVal <> "-1" Then
                FnShowMsgPage(ToolTxt.Value.Trim, False)
                ViewState("DoLdCMenu") = "N"
                Exit Sub
            End If
            ' Entity columns and dataset fields are stored before the view action, which then
            ' reads the data back through FnRetriveFromDs.
            AsgnEntColintoStorage()
            AsgnDsfldsintoSession()
            ViewState("DoLdCMenu") = "Y"
            ProcViewPgOpenAction()
            '===================================================================================================
        Catch
            Throw
        End Try
    End Sub

    ''' <summary>
    ''' Forces view mode "V" and rebuilds the toolbar. It shows the non-key fields but disables
    ''' inputs and sub-controls, leaving only the buttons usable. Focus goes to txtGetIt under the
    ''' "focus" key, which makes ProcClearAction skip its own focus calls in the same request.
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
    ''' Works out the toolbar type. A ScrType stored in ViewState takes priority; otherwise it is
    ''' "Y" when blnHasChildPage is set and "N" when not. The value is kept in HdnScrType and passed
    ''' to objTB.Build and objTB.fnChangeTBBtn in a startup script.
    ''' </summary>
    Private Sub FnChangeToPreTBAction()
        Try
            Dim strScript As String
            Dim strTbAction As String
            If ViewState("ScrType") <> Nothing Then
                strTbAction = CType(ViewState("ScrType"), String)
            Else
                If blnHasChildPage Then
                    strTbAction = "Y"
                Else
                    strTbAction = "N"
                End If
            End If
            HdnScrType.Value = Trim(strTbAction)
            strScript = "<SCRIPT language='javascript'>objTB.Build('" & Trim(strTbAction) & _
                        "');objTB.fnChangeTBBtn('" & Trim(strTbAction) & "');</SCRIPT>"
            ' RegisterStartupScript ignores a key that is already registered, so only the first
            ' toolbar script of a request is emitted.
            RegisterStartupScript("ChangeToPreTBAction", strScript)
        Catch
            Throw
        End Try
    End Sub

    ''' <summary>
    ''' The emitted script focuses the element only when it is not disabled. The "focus" key it uses
    ''' is the same one ProcClearAction checks.
    ''' </summary>
    Private Sub SetFocus(ByVal ctrl As String)
        Try
            Dim strFocus As String
            strFocus = "<SCRIPT language='javascript'>if (document.getElementById('" & ctrl & "').disabled == false){document.getElementById('" & ctrl & "').focus()};</SCRIPT>"
            RegisterStartupScript("focus", strFocus)
        Catch
            Throw
        End Try
    End Sub

#Region "ToolBar Action For OMTask REgister To Page"
    ''' <summary>
    ''' strTaskGroup is placed as-is inside the script tag, so it must already be valid JavaScript.
    ''' The two keys let a regular task script and a default one (IsFromPB True) both be emitted in
    ''' one response.
    ''' </summary>
    Private Sub ProcRegStartOMTask(ByVal strTaskGroup As String, Optional ByVal IsFromPB As Boolean = False)
        Try
            '=============================================================================================
            Dim strStartTask As String
            strStartTask = "<SCRIPT language='javascript'>" & strTaskGroup & "</SCRIPT>"
            If Not IsFromPB Then
                RegisterStartupScript("OMTask", strStartTask)
            Else
                RegisterStartupScript("DefaultOMTask", strStartTask)
            End If
            '=============================================================================================
        Catch
            Throw
        End Try
    End Sub
#End Region

    ''' <summary>
    ''' Blanks seven columns in every row of TBLOMTASK but keeps the rows. The table is changed in
    ''' place, and if it is absent the resulting exception is rethrown.
    ''' </summary>
    Private Sub ProcClearOMTaskDS(ByRef dsFlds As DataSet)
        Try
            '=============================================================================================
            Dim intLoop As Integer
            For intLoop = 0 To dsFlds.Tables("TBLOMTASK").Rows.Count - 1
                With dsFlds.Tables("TBLOMTASK").Rows(intLoop)
                    .Item("CTLID") = ""
                    .Item("ENABLE") = ""
                    .Item("VISIBLE") = ""
                    .Item("READONLY") = ""
                    .Item("ROWHIDE") = ""
                    .Item("CLEARCTL") = ""
                    .Item("FOCUSTOCTRL") = ""
                End With
            Next
            '=============================================================================================
        Catch
            Throw
        End Try
    End Sub

    ''' <summary>
    ''' Row names in the view carry the menu-id prefix plus one separator character, and Mid strips
    ''' both. For example, with prefix "M01" the name "M01_BrId" is read from position 5, giving
    ''' "BrId". The first PageCtlCaption beside the matching PageCtlName is then set to the row's
    ''' Value. Names with no matching node are skipped.
    ''' </summary>
    Private Sub ProcAsgnCaptn(ByRef xmlDoc As XmlDocument, ByVal DView As DataView)
        Dim strPrefix As String = FnRetPageHdnVal(HdnPageQryStrVal.Value, 1)
        Try
            Dim iLoop As Integer
            Dim CtrlName As String

            For iLoop = 0 To DView.Count - 1
                CtrlName = "DETAIL/Table[PageCtlName='" & Mid(DView(iLoop)("Name"), strPrefix.Length + 2) & "']/PageCtlName"
                Dim itmNode As XmlNode

                itmNode = xmlDoc.SelectSingleNode(CtrlName)

                If Not IsNothing(itmNode) Then
                    Dim xmlCaptnNodes As XmlNodeList
                    xmlCaptnNodes = itmNode.ParentNode.SelectNodes("PageCtlCaption")
                    If xmlCaptnNodes.Count > 0 Then
                        xmlCaptnNodes.Item(0).InnerText = DView(iLoop)("Value")
                    End If
                End If
            Next
        Catch
            Throw
        End Try
    End Sub

    Private Sub ProcChildMenu(ByVal StrToolTxt As String)
        Try
            '===================================================================================================
            Dim dsChldMnu As New DataSet
            Dim strMnuCd As String
            Dim dtRelation As DataRelation
            Dim intTblCnt As Integer
            Dim intTbllCnt As Integer
            Dim strMniXml As String
            Dim xmlChild As New XmlDocument

            ' A missing MID reads as Nothing, which VB treats as equal to "", so the menu id then
            ' comes from hidden value 1.
            If Request.QueryString("MID") <> "" Then
                strMnuCd = Request.QueryString("MID")
            Else
                strMnuCd = FnRetPageHdnVal(HdnPageQryStrVal.Value, 1)
            End If
            ' The first argument joins user id, screen id and a timestamp into one string.
            dsChldMnu = ObjOmMgr.FnGetChildMnuDetl(CStr(Session("evUsrId") + FnRetPageHdnVal(HdnPageQryStrVal.Value, 2) + FnDateTimeStamp(Global_asax.DateFormat)), StrToolTxt, _
                                  CStr(Session("evUsrId")), strMnuCd, CStr(Session("evJobRole")))

            dsChldMnu.DataSetName = "menubars"
            If dsChldMnu.Tables.Count > 0 Then
                dsChldMnu.Tables(0).TableName = "menus"
                ' A first column named "Exit" means there is no menu, so Xml2 is hidden and
                ' nothing is built.
                If dsChldMnu.Tables(0).Columns(0).ColumnName = "Exit" Then
                    Xml2.Visible = False
                    Exit Sub
                End If
            End If

            If dsChldMnu.Tables.Count > 1 Then
                If dsChldMnu.Tables(1).Rows.Count = 0 Then
                    Xml2.Visible = False
                    Exit Sub
                End If
                dsChldMnu.Tables(1).TableName = "items"
                ' Relations are created with constraints, so duplicate parent keys or orphan child
                ' keys raise an exception that is rethrown. Setting Nested makes GetXml write
                ' child rows inside their parent rows.
                dtRelation = New DataRelation("items", dsChldMnu.Tables(0).Columns(0), dsChldMnu.Tables(1).Columns(0), True)
                dsChldMnu.Relations.Add(dtRelation)
                dtRelation.Nested = True
            End If

            intTbllCnt = dsChldMnu.Tables.Count - 1
            ' Renames table 1 again, to "items1", and links each table's second column to the next
            ' table's first column. For example, three tables become menus, items1 and items2,
            ' with items1 nested under menus and items2 nested under items1.
            For intTblCnt = 1 To intTbllCnt
                dsChldMnu.Tables(intTblCnt).TableName = "items" & intTblCnt
                If intTblCnt + 1 <= dsChldMnu.Tables.Count - 1 Then
                    dtRelation = New DataRelation("items" & intTblCnt, dsChldMnu.Tables(intTblCnt).Columns(1), dsChldMnu.Tables(intTblCnt + 1).Columns(0), True)
                    dsChldMnu.Relations.Add(dtRelation)
                    dtRelation.Nested = True
                End If
            Next

            strMniXml = dsChldMnu.GetXml()

            ' Every "items" element gets the same name, so each menu level reads as <items>. The
            ' closing ">" in the search text keeps "<items1>" from matching "<items10>".
            If dsChldMnu.Tables.Count > 1 Then
                intTbllCnt = dsChldMnu.Tables.Count - 1
                For intTblCnt = 1 To intTbllCnt
                    strMniXml = Replace(strMniXml, "<items" & intTblCnt & ">", "<items>")
                    strMniXml = Replace(strMniXml, "</items" & intTblCnt & ">", "</items>")
                Next
            End If

            ' With no tables at all, Xml2 is left as it was.
            If dsChldMnu.Tables.Count > 0 Then
                xmlChild.LoadXml(strMniXml)
                Xml2.Document = xmlChild
                Xml2.Visible = True
            End If
            '===================================================================================================
        Catch
            Throw
        End Try
    End Sub

    Private Sub ProcGenerateRpt(ByVal StrReportPath As String)
        Try
            '------------------------
            StrReportPath = StrReportPath.Replace("\", "\\")
            '------------------------
            Dim strScript As String
            ' Because the window name "OpenReport" is fixed, later reports load into the same
            ' popup.
            strScript = "<script language='javascript'>window.open('" & StrReportPath & "','OpenReport','width=450,height=400" & _
                        ",menubar=yes,resizable=yes" & _
                        ",status=no,location=no,titlebar=no,scrollbars=yes,modal=yes')</script>"
            RegisterStartupScript("OpenReport", strScript)
        Catch
            Throw
        End Try
    End Sub

#End Region

#Region "Page Translator Bar"
    ''' <summary>
    ''' Sets each of the three labels through FnAsgnCaptn. Each call passes the English default
    ''' text, the control suffix, and the resource caption found under the menu id plus "_" plus
    ''' that suffix in the current language strlang.
    ''' </summary>
    Private Sub ProcAsgnValToCaptn(ByRef xmlDoc As XmlDocument)
        Try
            '=============================================================================

            Dim strPgCd As String = FnRetPageHdnVal(HdnPageQryStrVal.Value, 1)
            LTXTBrId.Text = FnAsgnCaptn(xmlDoc, "Branch ID", "BrId", objTdll.FNReadResource(strPgCd & "_BrId", strlang, "CAPTION"))
            LTXTCusID.Text = FnAsgnCaptn(xmlDoc, "Customer/Folio NO", "CusID", objTdll.FNReadResource(strPgCd & "_CusID", strlang, "CAPTION"))
            LTXTMemLName.Text = FnAsgnCaptn(xmlDoc, "Customer Name", "MemLName", objTdll.FNReadResource(strPgCd & "_MemLName", strlang, "CAPTION"))

            '=============================================================================
        Catch
            Throw
        End Try
    End Sub
#End Region

End Class
