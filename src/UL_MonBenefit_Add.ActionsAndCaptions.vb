' Toolbar actions for this page: cancel, clear, edit, add and opening the page in main or view
' mode. Each action sets the ViewState flags ClrKeyFlds and ClrNonKeyFlds, which ProcClearAction
' later reads to decide which group of controls to clear. Edit, add and main-page open first
' require FnRetValues to return "-1"; otherwise they show ToolTxt through FnShowMsgPage and stop.
' Client behaviour is driven by startup scripts registered under fixed keys, and ProcClearAction
' checks the "focus" key so an earlier focus request is kept. The remaining helpers build the
' nested child-menu XML for Xml2, write captions into an XML document, fill label captions from
' resources and open report windows.
Imports System.Data
Imports System.Xml
Imports WELNONOFRW.FRW.TTDeveloper
Partial Public Class UL_MonBenefit_Add
    Inherits System.Web.UI.Page

#Region " Cancel Private Sub <<<<<  "
    ''' <summary>
    ''' Returns the page to an empty state. Parent-frame controls are cleared only when this is not
    ''' a child page. The status texts and their matching column values are blanked and the child
    ''' menu is hidden. Both clear flags are set True so a later ProcClearAction wipes key and
    ''' non-key fields. The session toolbar-action entry for this screen is removed, and the
    ''' controls and dataset are cleared before the non-key fields are hidden.
    ''' </summary>
    Private Sub ProcCancelAction()
        Try
            If Not (IsChildPage) Then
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
            ' The session key is the screen ID (position 2 of the hidden value) followed by
            ' "PrntTlBarAXN". For example, screen ID "S10" gives "S10PrntTlBarAXN".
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
#End Region
#Region " Clear Private Sub <<<<<  "
    ''' <summary>
    ''' Clears only what the last action flagged: key controls when ClrKeyFlds is True and non-key
    ''' controls when ClrNonKeyFlds is True. After cancel both groups are cleared, after add only
    ''' non-key ones, and after edit or view neither.
    ''' </summary>
    Private Sub ProcClearAction()
        Try
            If ViewState("ClrKeyFlds") = True Then
                FnClearKeyCtls()
                If Not (IsChildPage) Then
                    FnClearParentFrmKeyCtls()
                End If
                ' Focus moves to the first key control only if no "focus" startup script has been
                ' registered yet in this request. This means a focus request made earlier, such as
                ' by SetFocus, takes precedence.
                If Not (IsStartupScriptRegistered("focus")) Then
                    FnFocusToFirstKCtl()
                End If
            End If
            If ViewState("ClrNonKeyFlds") = True Then
                FnClearCtls()
                If Not (IsChildPage) Then
                    FnClearParentFrmCtls()
                End If
                If Not (IsStartupScriptRegistered("focus")) Then
                    FnFocusToFirstCtl()
                End If
            End If
            ' The dataset is cleared whatever the flags say.
            FnClearDataset()
        Catch
            Throw
        End Try
    End Sub
#End Region
#Region " Edit Private Sub <<<<<  "
    ''' <summary>
    ''' Loads the current record for editing once FnRetValues returns "-1". It then prefixes
    ''' HdnDynTlBrChange with the action code and leaves both clear flags False so a following clear
    ''' keeps the loaded values.
    ''' </summary>
    Private Sub ProcEditAction()
        Try
            If FnRetValues() <> "-1" Then
                FnShowMsgPage(ToolTxt.Value.Trim, False)
                Exit Sub
            End If
            FnRetriveFromDs()
            ' A modified record gets "D|Y:" after the action separator. For example, ToolTxt "E"
            ' with an earlier value "X" gives "E#D|Y:X"; otherwise the result is "E#X".
            If FnRtnColValue("evRecModifiedStatus") = "Y" Then
                HdnDynTlBrChange.Value = ToolTxt.Value + "#D|Y:" + HdnDynTlBrChange.Value
            Else
                HdnDynTlBrChange.Value = ToolTxt.Value & "#" & HdnDynTlBrChange.Value
            End If
            ViewState("ClrKeyFlds") = False
            ViewState("ClrNonKeyFlds") = False
            FnShowNonKeyFlds(True, True)
            FnEnableBtnCtls(True)
            ' When HDNDisableAll is "Y", the main and sub controls are locked after loading while
            ' the buttons stay enabled. The record can then be seen but not changed.
            If HDNDisableAll.Value = "Y" Then
                FnEnableCtls(False)
                FnEnableSubCtls(False)
            End If
        Catch
            Throw
        End Try
    End Sub
#End Region
#Region " Add Private Sub <<<<<  "
    ''' <summary>
    ''' Prepares for a new record. Non-key controls, and parent-frame ones on a top-level page, are
    ''' cleared before FnRetriveFromDs loads from the dataset. Keeping ClrKeyFlds False and
    ''' ClrNonKeyFlds True means a later clear wipes the entered details but keeps the key fields.
    ''' </summary>
    Private Sub ProcAddAction()
        Try
            If FnRetValues() <> "-1" Then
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
#End Region
#Region " MainPage Private Sub <<<<<  "
    ''' <summary>
    ''' Entry point when the page opens as a main page. On failure it sets DoLdCMenu to "N" and
    ''' stops. On success it stores entity columns and dataset fields, sets DoLdCMenu to "Y" and
    ''' continues into the view-mode setup.
    ''' </summary>
    Private Sub ProcMainPgOpenAction()
        Try
            ' The hidden field packs the menu ID (1), screen ID (2), menu path (3) and access
            ' rights (4).
            Dim StrMnuId As String = FnRetPageHdnVal(HdnPageQryStrVal.Value, 1)
            Dim StrScrId As String = FnRetPageHdnVal(HdnPageQryStrVal.Value, 2)
            Dim strMenuPath As String = FnRetPageHdnVal(HdnPageQryStrVal.Value, 3)
            Dim StrAcr As String = FnRetPageHdnVal(HdnPageQryStrVal.Value, 4)
            Dim RtnVal As Object
            RtnVal = FnRetValues()
            If RtnVal <> "-1" Then
                FnShowMsgPage(ToolTxt.Value.Trim, False)
                ViewState("DoLdCMenu") = "N"
                Exit Sub
            Else
                AsgnEntColintoStorage()
                AsgnDsfldsintoSession()
                ViewState("DoLdCMenu") = "Y"
            End If
            ProcViewPgOpenAction()
        Catch
            Throw
        End Try
    End Sub
#End Region
#Region " ViewPage Private Sub <<<<<  "
    ''' <summary>
    ''' Puts the page into view mode. ToolTxt is forced to "V" before the toolbar script and the
    ''' HdnDynTlBrChange prefix are built, so the prefix starts with "V#". Controls and sub-controls
    ''' are disabled while buttons stay enabled.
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
            ' Registers the "focus" script, so a ProcClearAction later in the same request will
            ' not register its own focus.
            Call SetFocus("txtGetIt")
        Catch
            Throw
        End Try
    End Sub
#End Region
#Region " Trigger ClientSide TBAction "
    ''' <summary>
    ''' Chooses the toolbar type from ViewState("ScrType") when it is set; otherwise it uses "Y"
    ''' when the page has a child page and "N" when it does not. The value is copied to HdnScrType
    ''' and passed to objTB.Build and objTB.fnChangeTBBtn on the client.
    ''' </summary>
    Private Sub FnChangeToPreTBAction()
        Try
            Dim StrTemp As String
            Dim TBtype As String
            If ViewState("ScrType") <> Nothing Then
                TBtype = ViewState("ScrType")
            Else
                If blnHasChildPage Then
                    TBtype = "Y"
                Else
                    TBtype = "N"
                End If
            End If
            HdnScrType.Value = Trim(TBtype)
            StrTemp = "<SCRIPT language='javascript'>objTB.Build('" & Trim(TBtype) & "');objTB.fnChangeTBBtn('" & Trim(TBtype) & "');</SCRIPT>"
            ' Startup scripts are keyed, so a second registration under "ChangeToPreTBAction" in
            ' the same request is ignored.
            RegisterStartupScript("ChangeToPreTBAction", StrTemp)
        Catch
            Throw
        End Try
    End Sub
    ''' <summary>
    ''' The client script focuses the element only if it is not disabled. Registering under "focus"
    ''' is what ProcClearAction checks before setting its own focus.
    ''' </summary>
    Private Sub SetFocus(ByVal ctrl As String)
        Try
            Dim StrTemp As String
            StrTemp = "<SCRIPT language='javascript'>if (document.getElementById('" & ctrl & "').disabled == false){document.getElementById('" & ctrl & "').focus()};</SCRIPT>"
            RegisterStartupScript("focus", StrTemp)
        Catch
            Throw
        End Try
    End Sub
#End Region
#Region " Register Client Script to invoke OMTasks "
    ''' <summary>
    ''' Wraps caller-supplied script text in a script tag. IsFromPB selects the key "DefaultOMTask"
    ''' or "OMTask", so one of each can run in a request, but a second script of the same kind is
    ''' dropped.
    ''' </summary>
    Private Sub ProcRegStartOMTask(ByVal strTaskGroup As String, Optional ByVal IsFromPB As Boolean = False)
        Try
            Dim strScript As String = "<SCRIPT language='javascript'>" & strTaskGroup & "</SCRIPT>"
            If Not IsFromPB Then
                RegisterStartupScript("OMTask", strScript)
            Else
                RegisterStartupScript("DefaultOMTask", strScript)
            End If
        Catch
            Throw
        End Try
    End Sub
#End Region
#Region " Clear OMTask dataset for page "
    ''' <summary>
    ''' Blanks the seven instruction columns in every row of TBLOMTASK while keeping the rows
    ''' themselves. With an empty table the upper bound is -1 and the loop does not run.
    ''' </summary>
    Private Sub ProcClearOMTaskDS(ByRef dsFlds As DataSet)
        Try
            Dim intCnt As Integer
            Dim lngRecCnt As Integer
            lngRecCnt = dsFlds.Tables("TBLOMTASK").Rows.Count - 1
            For intCnt = 0 To lngRecCnt
                With dsFlds.Tables("TBLOMTASK").Rows(intCnt)
                    .Item("CTLID") = ""
                    .Item("ENABLE") = ""
                    .Item("VISIBLE") = ""
                    .Item("READONLY") = ""
                    .Item("ROWHIDE") = ""
                    .Item("CLEARCTL") = ""
                    .Item("FOCUSTOCTRL") = ""
                End With
            Next intCnt
        Catch
            Throw
        End Try
    End Sub
#End Region
#Region " Assign Captions based on capton selectnodes "
    ''' <summary>
    ''' For each DataView row, the control name is taken by dropping the menu-ID prefix plus one
    ''' separator character. The row's Value is then written into the first PageCtlCaption of the
    ''' matching DETAIL/Table node. Rows with no matching node, or a node without a caption element,
    ''' are skipped.
    ''' </summary>
    Private Sub ProcAsgnCaptn(ByRef xmlDoc As XmlDocument, ByVal DView As DataView)
        Dim strPrefix As String = FnRetPageHdnVal(HdnPageQryStrVal.Value, 1)
        Try
            Dim intCtr As Integer
            Dim xmlNodeList As XmlNodeList
            Dim xmlNode As XmlNode
            Dim strXMLNode As String
            Dim lngRecCnt As Integer
            lngRecCnt = DView.Count - 1
            For intCtr = 0 To lngRecCnt
                ' Mid is 1-based, so it starts at prefix length plus 2. For example, prefix "M01"
                ' and Name "M01_EmpNo" start at position 5 and give "EmpNo".
                strXMLNode = "DETAIL/Table[PageCtlName='" & Mid(DView.Item(intCtr).Item("Name"), strPrefix.Length + 2) & "']/PageCtlName"
                xmlNode = xmlDoc.SelectSingleNode(strXMLNode)
                If Not IsNothing(xmlNode) Then
                    xmlNodeList = xmlNode.ParentNode.SelectNodes("PageCtlCaption")
                    If xmlNodeList.Count > 0 Then
                        xmlNodeList.Item(0).InnerText = DView.Item(intCtr).Item("Value")
                    End If
                End If
            Next
        Catch
            Throw
        End Try
    End Sub
#End Region
#Region " ProcChildMenu is used to get the refering child page from the datagrid "
    ''' <summary>
    ''' Builds the child-menu XML shown in Xml2. The menu ID comes from the query string "MID" when
    ''' present, otherwise from position 1 of the hidden value. The request key passed to
    ''' FnGetChildMnuDetl joins the user ID, the screen ID and a timestamp.
    ''' </summary>
    Private Sub ProcChildMenu(ByVal StrToolTxt As String)
        Try
            Dim ds As New DataSet
            Dim intLoopCount As Integer, strMnuFrmPageId As String, strMenuId As String, strXMLstr As String
            Dim objXMLDoc As New XmlDocument()
            Dim rel As DataRelation
            If Request.QueryString("MID") <> "" Then
                strMenuId = Request.QueryString("MID")
            Else
                strMenuId = FnRetPageHdnVal(HdnPageQryStrVal.Value, 1)
            End If
            ds = ObjOmMgr.FnGetChildMnuDetl(Session("evUsrId") + FnRetPageHdnVal(HdnPageQryStrVal.Value, 2) + FnDateTimeStamp(Global_asax.DateFormat), StrToolTxt, Session("evUsrId"), strMenuId, Session("evJobRole"))
            ds.DataSetName = "menubars"
            If ds.Tables.Count > 0 Then
                ds.Tables(0).TableName = "menus"
                ' A first column named "Exit" signals that there is no menu to show, so Xml2 is
                ' hidden.
                If ds.Tables(0).Columns(0).ColumnName = "Exit" Then
                    Xml2.Visible = False
                    Exit Sub
                End If
            End If
            If ds.Tables.Count > 1 Then
                ' An empty second table also hides the menu. Otherwise it is nested under "menus"
                ' by matching first columns.
                If ds.Tables(1).Rows.Count = 0 Then
                    Xml2.Visible = False
                    Exit Sub
                End If
                ds.Tables(1).TableName = "items"
                rel = New DataRelation("items", ds.Tables(0).Columns(0), ds.Tables(1).Columns(0), True)
                ds.Relations.Add(rel)
                rel.Nested = True
            End If
            ' Renames tables 1 onward to "items1", "items2" and so on, and nests each one under
            ' the one before it. The link goes from the earlier table's second column to the next
            ' table's first column. Table 1 keeps the relation already added under the name
            ' "items".
            For intLoopCount = 1 To ds.Tables.Count - 1
                ds.Tables(intLoopCount).TableName = "items" & intLoopCount
                If intLoopCount + 1 <= ds.Tables.Count - 1 Then
                    rel = New DataRelation("items" & intLoopCount, ds.Tables(intLoopCount).Columns(1), ds.Tables(intLoopCount + 1).Columns(0), True)
                    ds.Relations.Add(rel)
                    rel.Nested = True
                End If
            Next
            ' GetXml writes elements named after the tables. The replacements below turn every
            ' "<items2>", "</items2>" and so on into a plain "items" tag, so each nested level
            ' uses the same element name.
            strXMLstr = ds.GetXml()
            If ds.Tables.Count > 1 Then
                For intLoopCount = 1 To ds.Tables.Count - 1
                    strXMLstr = Replace(strXMLstr, "<items" & intLoopCount & ">", "<items>")
                    strXMLstr = Replace(strXMLstr, "</items" & intLoopCount & ">", "</items>")
                Next
            End If

            ' With no tables at all, Xml2 is neither loaded nor made visible here.
            If ds.Tables.Count > 0 Then
                objXMLDoc.LoadXml(strXMLstr)
                Xml2.Document = objXMLDoc
                Xml2.Visible = True
            End If

        Catch
            Throw
        End Try
    End Sub
#End Region
#Region " ProcGenerate Report "
    ''' <summary>
    ''' Backslashes are doubled so the path survives inside the JavaScript string literal. For
    ''' example, "C:\r\a.pdf" is written as "C:\\r\\a.pdf" and read back by the browser with single
    ''' backslashes.
    ''' </summary>
    Private Sub ProcGenerateRpt(ByVal StrReportPath As String)
        Try
            StrReportPath = StrReportPath.Replace("\", "\\")
            ' The window name "OpenReport" makes repeated reports reuse the same browser window.
            Dim scr As String = "<script language='javascript'>" & "window.open(" & "'" & StrReportPath & "'" & "," & "'OpenReport'" & "," & "'width=450,height=400,menubar=yes,resizable=yes,status=no,location=no,titlebar=no,scrollbars=yes,modal=yes')" & "</script>"
            RegisterStartupScript("OpenReport", scr)
        Catch
            Throw
        End Try
    End Sub
#End Region
#Region " Ass caption values to captons "
    ''' <summary>
    ''' Each label gets its text from FnAsgnCaptn. The call passes the XML document, an English
    ''' default caption, the control key, and the resource caption looked up as
    ''' "&lt;id&gt;_&lt;key&gt;" in strlang. Here the id is position 1 of the hidden value, so the
    ''' menu ID "M01" with key "EmpNo" reads resource "M01_EmpNo".
    ''' </summary>
    Private Sub ProcAsgnValToCaptn(ByRef xmlDoc As XmlDocument)
        Try
            Dim strPageID As String = FnRetPageHdnVal(HdnPageQryStrVal.Value, 1)
            LTXTPGCaption.Text = FnAsgnCaptn(xmlDoc, "Monetary Benefit", "PGCaption", objTdll.FNReadResource(strPageID & "_PGCaption", strlang, "CAPTION"))
            LTXTBranchID.Text = FnAsgnCaptn(xmlDoc, "BranchID", "BranchID", objTdll.FNReadResource(strPageID & "_BranchID", strlang, "CAPTION"))
            LTXTEmpNo.Text = FnAsgnCaptn(xmlDoc, "Employee No", "EmpNo", objTdll.FNReadResource(strPageID & "_EmpNo", strlang, "CAPTION"))
            LCBOPurpose.Text = FnAsgnCaptn(xmlDoc, "Purpose", "Purpose", objTdll.FNReadResource(strPageID & "_Purpose", strlang, "CAPTION"))
            LTTCIncreAmt.Text = FnAsgnCaptn(xmlDoc, "Increment Amount", "IncreAmt", objTdll.FNReadResource(strPageID & "_IncreAmt", strlang, "CAPTION"))
            LTTDIncreDt_TEXT.Text = FnAsgnCaptn(xmlDoc, "Increment Date", "IncreDt", objTdll.FNReadResource(strPageID & "_IncreDt", strlang, "CAPTION"))
            LTTDNextIncDt_TEXT.Text = FnAsgnCaptn(xmlDoc, "Next Increment Date", "NextIncDt", objTdll.FNReadResource(strPageID & "_NextIncDt", strlang, "CAPTION"))
            LTXTRemarks.Text = FnAsgnCaptn(xmlDoc, "Remarks", "Remarks", objTdll.FNReadResource(strPageID & "_Remarks", strlang, "CAPTION"))
            LTTCEduSancAmt.Text = FnAsgnCaptn(xmlDoc, "Education Benefit Sn.Amount", "EduSancAmt", objTdll.FNReadResource(strPageID & "_EduSancAmt", strlang, "CAPTION"))
            LTTDEduDtPaid_TEXT.Text = FnAsgnCaptn(xmlDoc, "Education BenefitPaid Date", "EduDtPaid", objTdll.FNReadResource(strPageID & "_EduDtPaid", strlang, "CAPTION"))
            LTXTEduRemarks.Text = FnAsgnCaptn(xmlDoc, "Remarks", "EduRemarks", objTdll.FNReadResource(strPageID & "_EduRemarks", strlang, "CAPTION"))
            LTTDEduSancDt_TEXT.Text = FnAsgnCaptn(xmlDoc, "Education Benefit Sn.Ddte", "EduSancDt", objTdll.FNReadResource(strPageID & "_EduSancDt", strlang, "CAPTION"))
            LCBOLFCTyp.Text = FnAsgnCaptn(xmlDoc, "LFC Type", "LFCTyp", objTdll.FNReadResource(strPageID & "_LFCTyp", strlang, "CAPTION"))
            LTTDLFCSancDt_TEXT.Text = FnAsgnCaptn(xmlDoc, "LFC Sanction Date", "LFCSancDt", objTdll.FNReadResource(strPageID & "_LFCSancDt", strlang, "CAPTION"))
            LCBOLFCBlk.Text = FnAsgnCaptn(xmlDoc, "LFC Block", "LFCBlk", objTdll.FNReadResource(strPageID & "_LFCBlk", strlang, "CAPTION"))
            LTTDLFCBlkStDt_TEXT.Text = FnAsgnCaptn(xmlDoc, "LFC BlockStart Date", "LFCBlkStDt", objTdll.FNReadResource(strPageID & "_LFCBlkStDt", strlang, "CAPTION"))
            LTTDLFCBlkEndDt_TEXT.Text = FnAsgnCaptn(xmlDoc, "LFC Block End Date", "LFCBlkEndDt", objTdll.FNReadResource(strPageID & "_LFCBlkEndDt", strlang, "CAPTION"))
            LCBOLFCWthFam.Text = FnAsgnCaptn(xmlDoc, "Is With Family", "LFCWthFam", objTdll.FNReadResource(strPageID & "_LFCWthFam", strlang, "CAPTION"))
            LTXTLFCTotMem.Text = FnAsgnCaptn(xmlDoc, "LFC Total Member", "LFCTotMem", objTdll.FNReadResource(strPageID & "_LFCTotMem", strlang, "CAPTION"))
            LTTCLTAAmt.Text = FnAsgnCaptn(xmlDoc, "LTA Amount", "LTAAmt", objTdll.FNReadResource(strPageID & "_LTAAmt", strlang, "CAPTION"))
            LCBOLFCDomicPla.Text = FnAsgnCaptn(xmlDoc, "Is Domicile Place", "LFCDomicPla", objTdll.FNReadResource(strPageID & "_LFCDomicPla", strlang, "CAPTION"))
            LTXTLFCFrmPlc.Text = FnAsgnCaptn(xmlDoc, "From Place", "LFCFrmPlc", objTdll.FNReadResource(strPageID & "_LFCFrmPlc", strlang, "CAPTION"))
            LTXTLFCToPlc.Text = FnAsgnCaptn(xmlDoc, "To Place", "LFCToPlc", objTdll.FNReadResource(strPageID & "_LFCToPlc", strlang, "CAPTION"))
            LTTDLFCFrmDt_TEXT.Text = FnAsgnCaptn(xmlDoc, "LFC From Date", "LFCFrmDt", objTdll.FNReadResource(strPageID & "_LFCFrmDt", strlang, "CAPTION"))
            LTTDLFCToDt_TEXT.Text = FnAsgnCaptn(xmlDoc, "LFC To Date", "LFCToDt", objTdll.FNReadResource(strPageID & "_LFCToDt", strlang, "CAPTION"))
            LTTCLFCAdv.Text = FnAsgnCaptn(xmlDoc, "LFC Advance", "LFCAdv", objTdll.FNReadResource(strPageID & "_LFCAdv", strlang, "CAPTION"))
            LTXTLFCSurrDay.Text = FnAsgnCaptn(xmlDoc, "Surrender Days", "LFCSurrDay", objTdll.FNReadResource(strPageID & "_LFCSurrDay", strlang, "CAPTION"))
            LTTDLFCSurrDt_TEXT.Text = FnAsgnCaptn(xmlDoc, "Surrender Date", "LFCSurrDt", objTdll.FNReadResource(strPageID & "_LFCSurrDt", strlang, "CAPTION"))
            LCBOLFCSurrLEvTyp.Text = FnAsgnCaptn(xmlDoc, "Leave Type", "LFCSurrLEvTyp", objTdll.FNReadResource(strPageID & "_LFCSurrLEvTyp", strlang, "CAPTION"))
            LTTDLFCLevFrmDt_TEXT.Text = FnAsgnCaptn(xmlDoc, "Leave From Date", "LFCLevFrmDt", objTdll.FNReadResource(strPageID & "_LFCLevFrmDt", strlang, "CAPTION"))
            LTTDLFCLevToDt_TEXT.Text = FnAsgnCaptn(xmlDoc, "Leave To Date", "LFCLevToDt", objTdll.FNReadResource(strPageID & "_LFCLevToDt", strlang, "CAPTION"))
            LTTDLFCCarryDt_TEXT.Text = FnAsgnCaptn(xmlDoc, "Carry Over Date", "LFCCarryDt", objTdll.FNReadResource(strPageID & "_LFCCarryDt", strlang, "CAPTION"))
            LTTCBasic.Text = FnAsgnCaptn(xmlDoc, "Basic", "Basic", objTdll.FNReadResource(strPageID & "_Basic", strlang, "CAPTION"))
            LTXTBenefitID.Text = FnAsgnCaptn(xmlDoc, "Benefit ID", "BenefitID", objTdll.FNReadResource(strPageID & "_BenefitID", strlang, "CAPTION"))
            'Tab Caption
            LTXTGN_IncrementDetails.Text = FnAsgnCaptn(xmlDoc, "IncrementDetails", "IncrementDetails", objTdll.FNReadResource(strPageID & "_IncrementDetails", strlang, "CAPTION"))
            LTXTGN_EducationBenefit.Text = FnAsgnCaptn(xmlDoc, "EducationBenefit", "EducationBenefit", objTdll.FNReadResource(strPageID & "_EducationBenefit", strlang, "CAPTION"))
            LTXTGN_LFC.Text = FnAsgnCaptn(xmlDoc, "LFC", "LFC", objTdll.FNReadResource(strPageID & "_LFC", strlang, "CAPTION"))
        Catch
            Throw
        End Try
    End Sub
#End Region
End Class
