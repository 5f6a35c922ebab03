' Code-behind actions for the Share Closure page. Each toolbar action calls a save, retrieve,
' delete, execute or print routine and treats a result of "-1" as the path that refreshes controls
' and reports the action code with True; any other result shows a message for the current ToolTxt
' action with False. Most actions set the ViewState flags "ClrKeyFlds" and "ClrNonKeyFlds", which
' ProcClearAction later reads to decide what to wipe. Client behaviour is sent as startup scripts
' registered under fixed keys: focus, toolbar rebuild, OM task and report popup. Caption routines
' fill labels from XML and resource text, and ProcChildMenu turns a menu DataSet into nested XML
' for Xml2.
Option Explicit On

Imports System.Data
Imports System.Xml
'----------------------------------------------------------------------------------------------
' Program Name         :   UL_ShareClosure_Add.vb
' Application          :   CustInfo
' Purpose              :   For adding SHARE CLOSURE DETAILS IN UL module
'-----------------------------------------------------------------------------------------------

Partial Public Class UL_ShareClosure_Add
    Inherits System.Web.UI.Page

#Region "Variable Declarations"
#End Region

#Region "Controls"
#End Region

#Region "Action Life Cycle Functions"
    '************************
    '*Action        : Approval
    '************************
    Private Sub ProcApprovalAction()
        ' The result is an Object, so comparing it with the string "-1" is resolved at run time.
        ' Success reloads the controls from the dataset, records the action and reports "AP".
        Try
            Dim strRetVal As Object
            strRetVal = FnSaveValues()
            If strRetVal = "-1" Then
                FnRetriveFromDs()
                ' Prefixes the action code and "#" to the existing value, so actions build up. For
                ' example, ToolTxt "AP" and a prior value "X" give "AP#X".
                HdnDynTlBrChange.Value = CType(ToolTxt.Value, String) + "#" + CType(HdnDynTlBrChange.Value, String)
                ' Both flags True means the next ProcClearAction wipes both key and non-key
                ' controls after the approval.
                ViewState("ClrKeyFlds") = True
                ViewState("ClrNonKeyFlds") = True
                HdnErrMsgTxt.Value = "-1"
                FnShowMsgPage("AP", True)
            Else
                FnShowMsgPage(ToolTxt.Value.Trim, False)
            End If

        Catch

            ' A bare Throw rethrows the original exception with its stack trace intact; the Try
            ' adds no handling of its own.
            Throw

        End Try
    End Sub
    '************************
    '*Action        : Reject
    '************************
    Private Sub ProcRejectAction()
        ' Same flow as approval, but the message page gets the reject code "R".
        Try
            Dim strRetVal As Object
            strRetVal = FnSaveValues()
            If strRetVal = "-1" Then
                FnRetriveFromDs()
                HdnDynTlBrChange.Value = CType(ToolTxt.Value, String) + "#" + CType(HdnDynTlBrChange.Value, String)
                ViewState("ClrKeyFlds") = True
                ViewState("ClrNonKeyFlds") = True
                HdnErrMsgTxt.Value = "-1"
                FnShowMsgPage("R", True)
            Else
                FnShowMsgPage(ToolTxt.Value.Trim, False)
            End If

        Catch

            Throw

        End Try
    End Sub
    '************************
    '*Action        : Confirm
    '************************
    Private Sub ProcConfirmAction()
        ' Same flow as approval, but the message page gets the confirm code "CN".
        Try
            Dim strRetVal As Object
            strRetVal = FnSaveValues()
            If strRetVal = "-1" Then
                FnRetriveFromDs()
                HdnDynTlBrChange.Value = CType(ToolTxt.Value, String) + "#" + CType(HdnDynTlBrChange.Value, String)
                ViewState("ClrKeyFlds") = True
                ViewState("ClrNonKeyFlds") = True
                HdnErrMsgTxt.Value = "-1"
                FnShowMsgPage("CN", True)
            Else
                FnShowMsgPage(ToolTxt.Value.Trim, False)
            End If

        Catch

            Throw

        End Try
    End Sub
    '************************
    '*Action        : Execute
    '************************
    Private Sub ProcExecuteAction()
        ' Unlike the save-based actions, success here neither reloads from the dataset nor changes
        ' the toolbar string or the clear flags. It only marks the error field "-1" and reports
        ' "E".
        Try
            Dim strExe As Object
            strExe = FnExecuteValues()
            If strExe = "-1" Then
                HdnErrMsgTxt.Value = "-1"
                FnShowMsgPage("E", True)
            Else
                FnShowMsgPage(ToolTxt.Value.Trim, False)
            End If


        Catch

            Throw

        End Try
    End Sub
    '************************
    '*Action        : Print
    '************************
    Private Sub ProcPrintAction()
        Try
            Dim StrRetVal As Object
            StrRetVal = FnPrintValues()
            ' The test is inverted here, so the else branch is the success path.
            If StrRetVal <> "-1" Then
                FnShowMsgPage(ToolTxt.Value.Trim, False)
            Else
                Dim dr As DataRow
                ' The report URL comes from the first row of TBLCONTROLDEF. If that table has no
                ' rows, Rows(0) throws and the Catch rethrows.
                dr = dsFlds.Tables("TBLCONTROLDEF").Rows(0)
                ProcGenerateRpt(CType(dr("URL"), String))
                dr = Nothing
                FnFocusToFirstCtl()
            End If
        Catch
            Throw
        End Try
    End Sub
    '************************
    '*Action        : Delete
    '************************
    Private Sub ProcDeleteAction()
        ' Delete leaves the ViewState clear flags untouched, so a later Clear uses whatever flags
        ' the previous action set.
        Try
            Dim strRetVal As Object
            strRetVal = FnDeleteValues()
            If strRetVal = "-1" Then
                FnRetriveFromDs()
                HdnDynTlBrChange.Value = CType(ToolTxt.Value, String) + "#" + CType(HdnDynTlBrChange.Value, String)
                HdnErrMsgTxt.Value = "-1"
                FnShowMsgPage("D", True)
            Else
                FnShowMsgPage(ToolTxt.Value.Trim, False)
            End If

        Catch
            Throw
        End Try
    End Sub
    '************************
    '*Action        : Cancel
    '************************
    Private Sub ProcCancelAction()

        Try
            ' Parent frame controls are cleared only when this page is not running as a child
            ' page.
            If Not IsChildPage Then
                FnClearParentFrmCtls()
                FnClearParentFrmKeyCtls()
            End If
            ' The status bar texts and their matching dataset columns are blanked together, so the
            ' next postback does not restore the old record status.
            sbRecStatus.InnerText = ""
            sbRecModifiedStatus.InnerText = ""
            sbModifiedBy.InnerText = ""
            sbModifiedDate.InnerText = ""
            FnChangeColValues("evRecStatus", "", False)
            FnChangeColValues("evRecModifiedStatus", "", False)
            FnChangeColValues("evModifiedBy", "", False)
            FnChangeColValues("evModifiedDate", "", False)
            Xml2.Visible = False
            ' Both flags are set so a following Clear wipes everything, and the stored focus
            ' target is dropped.
            ViewState("ClrKeyFlds") = True
            ViewState("ClrNonKeyFlds") = True
            ViewState("FocusToCtrl") = Nothing
            ' The session key is the value at position 2 of HdnPageQryStrVal plus "PrntTlBarAXN".
            ' Each screen value therefore has its own stored parent toolbar action, and this
            ' blanks only this screen's entry.
            Session(FnRetPageHdnVal(HdnPageQryStrVal.Value, 2) + "PrntTlBarAXN") = Nothing
            ViewState("OMTaskGroup") = Nothing
            FnChangeColValues("evTaskName", "", False)
            FnClearCtls()
            FnClearDataset()
            FnClearKeyCtls()
            ' The controls and dataset are cleared first, then the non-key fields are hidden,
            ' leaving only the key entry visible.
            FnShowNonKeyFlds(False, True)

        Catch
            Throw
        End Try
    End Sub
    '************************
    '*Action        : Clear
    '************************
    Private Sub ProcClearAction()
        Try
            ' Which groups get cleared depends on the flags set by the last action. For example,
            ' Edit sets both False, so Clear keeps every field; Add leaves keys and clears only
            ' non-key fields.
            If ViewState("ClrKeyFlds") = True Then
                FnClearKeyCtls()
                If Not IsChildPage Then
                    FnClearParentFrmKeyCtls()
                End If
                ' RegisterStartupScript keeps the first script registered under a key. These
                ' checks skip focusing when a "focus" script such as one from SetFocus already
                ' exists, so the earliest focus request wins.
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
            ' The dataset is cleared on every Clear, whatever the flags say.
            FnClearDataset()
        Catch
            Throw
        End Try
    End Sub
    '************************
    '*Action        : Edit
    '************************
    Private Sub ProcEditAction()
        Try
            Dim strRetVal As Object
            ' FnRetValues loads the record. Any result other than "-1" shows the message and
            ' leaves the page state unchanged.
            strRetVal = FnRetValues()
            If strRetVal <> "-1" Then
                FnShowMsgPage(ToolTxt.Value.Trim, False)
                Exit Sub
            End If
            FnRetriveFromDs()
            ' For a record whose evRecModifiedStatus is "Y", "D|Y:" is inserted after the "#". For
            ' example, ToolTxt "M" and a prior value "X" give "M#D|Y:X".
            If CType(FnRtnColValue("evRecModifiedStatus"), String) = "Y" Then
                HdnDynTlBrChange.Value = CType(ToolTxt.Value, String) + "#D" & "|" & "Y:" + CType(HdnDynTlBrChange.Value, String)
            Else
                HdnDynTlBrChange.Value = CType(ToolTxt.Value, String) + "#" + CType(HdnDynTlBrChange.Value, String)
            End If
            ' Both flags False means a Clear after Edit keeps the loaded key and non-key values.
            ViewState("ClrKeyFlds") = False
            ViewState("ClrNonKeyFlds") = False
            FnShowNonKeyFlds(True, True)
            FnEnableBtnCtls(True)
            ' Buttons are enabled first; when HDNDisableAll is "Y", the entry and sub controls are
            ' then disabled, leaving the record read-only while the buttons still work.
            If HDNDisableAll.Value = "Y" Then
                FnEnableCtls(False)
                FnEnableSubCtls(False)
            End If
        Catch

            Throw

        End Try
    End Sub
    '************************
    '*Action        : Add
    '************************
    Private Sub ProcAddAction()
        Try
            Dim strRetVal As Object
            ' The record is retrieved before anything is cleared, so a failed retrieval leaves the
            ' current screen intact.
            strRetVal = FnRetValues()

            If strRetVal <> "-1" Then
                FnShowMsgPage(ToolTxt.Value.Trim, False)
                Exit Sub
            End If
            If Not IsChildPage Then
                FnClearParentFrmCtls()
            End If

            ' The non-key controls are emptied before reloading from the dataset, so only values
            ' the dataset supplies reappear.
            FnClearCtls()
            FnRetriveFromDs()
            HdnDynTlBrChange.Value = CType(ToolTxt.Value, String) + "#" + CType(HdnDynTlBrChange.Value, String)
            ' Keys stay and non-key fields are marked for clearing, so a Clear during Add wipes
            ' only the non-key fields.
            ViewState("ClrKeyFlds") = False
            ViewState("ClrNonKeyFlds") = True
            FnShowNonKeyFlds(True, True)
            FnEnableBtnCtls(True)

        Catch
            Throw
        End Try
    End Sub


    '**
    'It is called when Mainpage is Open
    '**
    Private Sub ProcMainPgOpenAction()
        Try
            Dim StrMenuId As String = FnRetPageHdnVal(HdnPageQryStrVal.Value, 1)
            Dim StrScrId As String = FnRetPageHdnVal(HdnPageQryStrVal.Value, 2)
            Dim StrMenuPath As String = FnRetPageHdnVal(HdnPageQryStrVal.Value, 3)
            Dim StrAcr As String = FnRetPageHdnVal(HdnPageQryStrVal.Value, 4)

            ' On success the entity columns go into storage and dsFlds into session before the
            ' view opens, and DoLdCMenu is set to "Y"; on failure DoLdCMenu becomes "N".
            Dim RetVal As Object = FnRetValues()
            If RetVal <> "-1" Then
                FnShowMsgPage(ToolTxt.Value.Trim, False)
                ViewState("DoLdCMenu") = "N"
            Else
                AsgnEntColintoStorage()
                AsgnDsfldsintoSession()
                ViewState("DoLdCMenu") = "Y"
                ProcViewPgOpenAction()
            End If
        Catch
            Throw
        End Try
    End Sub


    '**
    'It is called when View Page is open
    '**
    Private Sub ProcViewPgOpenAction()
        Try
            ' ToolTxt is forced to "V" before the toolbar rebuild, so HdnDynTlBrChange gains a
            ' "V#" prefix.
            ToolTxt.Value = "V"
            FnChangeToPreTBAction()
            FnRetriveFromDs()
            HdnDynTlBrChange.Value = CType(ToolTxt.Value, String) + "#" + CType(HdnDynTlBrChange.Value, String)
            ViewState("ClrKeyFlds") = False
            ViewState("ClrNonKeyFlds") = False
            ' In view mode the non-key fields are shown but the entry and sub controls are
            ' disabled. Only the buttons stay enabled and focus goes to txtGetIt.
            FnShowNonKeyFlds(True, False)
            FnEnableCtls(False)
            FnEnableSubCtls(False)
            FnEnableBtnCtls(True)
            SetFocus("txtGetIt")
        Catch
            Throw
        End Try
    End Sub


    '*****
    'seting Toolbar to preaction toolbar
    '*****
    Private Sub FnChangeToPreTBAction()
        Try
            'set the hidden field object
            Dim StrScrTyp As String
            Dim strScript As String
            ' Comparing with Nothing in VB treats an empty ScrType the same as a missing one.
            ' Either way the type falls back to "Y" when the page has a child page and "N"
            ' otherwise.
            If ViewState("ScrType") <> Nothing Then
                StrScrTyp = CType(ViewState("ScrType"), String)
            ElseIf blnHasChildPage Then
                StrScrTyp = "Y"
            Else
                StrScrTyp = "N"
            End If
            HdnScrType.Value = Trim(StrScrTyp)


            ' The same screen type is passed to both client toolbar calls, first to build the
            ' toolbar and then to switch its buttons.
            strScript = "<SCRIPT language='javascript'>objTB.Build('" + Trim(StrScrTyp) _
                         + "');objTB.fnChangeTBBtn('" + Trim(StrScrTyp) + "');</SCRIPT>"
            Me.RegisterStartupScript("ChangeToPreTBAction", strScript)
        Catch
            Throw
        End Try
    End Sub

    '*************
    'Add javascript to focuse a control
    '*************

    Private Sub SetFocus(ByVal ctrl As String)
        ' The client script focuses the element only when it is not disabled. It is registered
        ' under "focus", the key that ProcClearAction checks before setting focus again.
        Try
            Dim ScriptTxt As String
            ScriptTxt = "<SCRIPT language='javascript'>" & _
                                        "if (document.getElementById('" + ctrl + "').disabled == false){" & _
                                             "document.getElementById('" + ctrl + "').focus()};</SCRIPT>"

            Page.RegisterStartupScript("focus", ScriptTxt)
        Catch
            Throw
        End Try

    End Sub

    '*******************************************
    '*Function Name	    :ProcRegStartOMTask()
    '*Purpose	 		:Register the OM task script on the page
    '*Arguments			:Task group script, whether called from the default task
    '*Called Function	:None
    '****
    Private Sub ProcRegStartOMTask(ByVal strTaskGroup As String, Optional ByVal IsFromPB As Boolean = False)

        Dim strScriptLit As String
        Try
            ' The task group text is placed directly inside a script block, so it must already be
            ' valid JavaScript.
            strScriptLit = "<SCRIPT language='javascript'>" & strTaskGroup & "</SCRIPT>"

            ' IsFromPB picks the registration key, "OMTask" or "DefaultOMTask", so a default task
            ' script and a normal one can both appear on the same page.
            If Not IsFromPB Then
                RegisterStartupScript("OMTask", strScriptLit)
            Else
                RegisterStartupScript("DefaultOMTask", strScriptLit)
            End If

        Catch
            Throw
        End Try
    End Sub
    'End Function ProcRegStartOMTask
    '*******************************************
    '*Function Name	    :ProcClearOMTaskDS()
    '*Purpose	        :Clear the Dataset Table dsFlds's TBLOMTASK
    '*Arguments			:Dataset
    '*Called Function	:None
    '****
    Private Sub ProcClearOMTaskDS(ByRef dsFlds As DataSet)
        Try
            Dim i, j As Integer
            'Clear the Values from dsFlds
            j = CType(dsFlds.Tables("TBLOMTASK").Rows.Count() - 1, Integer)
            For i = 0 To j
                With dsFlds.Tables("TBLOMTASK").Rows(i)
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
    '*************
    'Assign Captions to the Page
    '**************
    Private Sub ProcAsgnCaptn(ByRef xmlDoc As XmlDocument, ByVal DView As System.Data.DataView)
        Try
            Dim xpathXML As String
            Dim xNodeList As XmlNodeList
            Dim i As Integer
            Dim strPrefix As String = FnRetPageHdnVal(HdnPageQryStrVal.Value, 1)
            Dim xNode As XmlNode
            For i = 0 To DView.Count - 1
                ' Mid starting at the prefix length plus 2 drops the prefix and one following
                ' character. For example, prefix "M12" and Name "M12_CertNo" give "CertNo", which
                ' is matched against PageCtlName.
                xpathXML = "DETAIL/Table[PageCtlName='" + Mid(CType(DView(i).Item("Name"), String), strPrefix.Length + 2) + "']/PageCtlName"
                xNode = xmlDoc.SelectSingleNode(xpathXML)
                If Not IsNothing(xNode) Then
                    ' The caption is taken from a sibling of the matched PageCtlName node. Names
                    ' with no matching node are skipped, and only the first PageCtlCaption is
                    ' overwritten.
                    xNodeList = xNode.ParentNode.SelectNodes("PageCtlCaption")
                    If xNodeList.Count > 0 Then
                        xNodeList.Item(0).InnerText = CType(DView(i).Item("Value"), String)
                    End If
                End If
            Next
        Catch
            Throw
        End Try
    End Sub
    '******
    'Function to create menu of child page
    '******
    Private Sub ProcChildMenu(ByVal StrToolTxt As String)
        Try
            Dim Dsmenu As New DataSet
            Dim DRel As DataRelation
            Dim i As Integer
            Dim MenuId As String
            Dim strMenuXml As String
            Dim objXmlDoc As New XmlDocument

            ' A non-empty MID query string value takes priority over the value at position 1 of
            ' HdnPageQryStrVal.
            If Not Request.QueryString("MID") = "" Then
                MenuId = Request.QueryString("MID")
            Else
                MenuId = FnRetPageHdnVal(HdnPageQryStrVal.Value, 1)
            End If


            ' The first argument joins the session user id, the screen value and a timestamp in
            ' Global_asax.DateFormat.
            Dsmenu = ObjOmMgr.FnGetChildMnuDetl(Session("evUsrId") + FnRetPageHdnVal(HdnPageQryStrVal.Value, 2) + FnDateTimeStamp(Global_asax.DateFormat), StrToolTxt, CType(Session("evUsrId"), String), MenuId, CType(Session("evJobRole"), String))

            Dsmenu.DataSetName = "menubars"

            If Dsmenu.Tables.Count > 0 Then
                Dsmenu.Tables(0).TableName = "menus"
                ' A first column named "Exit" means there is no menu to show, so Xml2 is hidden
                ' and no XML is built.
                If Dsmenu.Tables(0).Columns(0).ColumnName = "Exit" Then
                    Xml2.Visible = False
                    Exit Sub
                End If
            End If
            ' An empty second table also hides the menu. Otherwise its first column is linked to
            ' the first column of "menus" as a nested relation, so GetXml writes items inside
            ' their menu elements.
            If Dsmenu.Tables.Count > 1 Then
                If Dsmenu.Tables(1).Rows.Count = 0 Then
                    Xml2.Visible = False
                    Exit Sub
                End If
                Dsmenu.Tables(1).TableName = "items"
                DRel = New DataRelation("items", Dsmenu.Tables(0).Columns(0), _
                Dsmenu.Tables(1).Columns(0), True)
                Dsmenu.Relations.Add(DRel)
                DRel.Nested = True
            End If

            Dim intUbound As Integer = Dsmenu.Tables.Count - 1
            For i = 1 To intUbound
                ' This renames tables 1 to N as items1 to itemsN, replacing the "items" name just
                ' given to table 1. Each table's second column is then linked to the next table's
                ' first column, giving one nesting level per table.
                Dsmenu.Tables(i).TableName = "items" + CType(i, String)
                If i + 1 <= Dsmenu.Tables.Count - 1 Then
                    DRel = New DataRelation("items" + CType(i, String), Dsmenu.Tables(i).Columns(1), Dsmenu.Tables(i + 1).Columns(0), True)
                    Dsmenu.Relations.Add(DRel)
                    DRel.Nested = True
                End If
            Next
            strMenuXml = Dsmenu.GetXml

            ' GetXml writes numbered element names, and these are all folded back to "items" so
            ' every level uses the same tag. Because the closing ">" is part of the match,
            ' replacing "<items1>" does not touch "<items10>".
            If Dsmenu.Tables.Count > 1 Then
                intUbound = Dsmenu.Tables.Count - 1
                For i = 1 To intUbound
                    strMenuXml = Replace(strMenuXml, "<items" + CType(i, String) + ">", "<items>")
                    strMenuXml = Replace(strMenuXml, "</items" + CType(i, String) + ">", "</items>")
                Next
            End If

            ' With no tables at all, Xml2 keeps whatever visibility it had before.
            If Dsmenu.Tables.Count > 0 Then
                objXmlDoc.LoadXml(strMenuXml)
                Xml2.Document = objXmlDoc
                Xml2.Visible = True
            End If
        Catch
            Throw
        End Try
    End Sub
    '******
    'Function to Generate Report
    '******

    Private Sub ProcGenerateRpt(ByVal StrReportPath As String)
        Try
            ' Backslashes are doubled because the path is placed inside a single-quoted JavaScript
            ' string. For example, "a\b.rpt" becomes "a\\b.rpt" in the script, which the browser
            ' reads back as "a\b.rpt".
            StrReportPath = StrReportPath.Replace("\", "\\")
            Dim ScriptTxt As String
            ' The fixed window name "OpenReport" makes repeated prints reuse the same popup window
            ' instead of opening new ones.
            ScriptTxt = "<script language='javascript'>window.open(" & "'" & StrReportPath & "'" & ",'OpenReport'" & ",'width=450,height=400,menubar=yes,resizable=yes,status=no,location=no,titlebar=no,scrollbars=yes,modal=yes')</script>"
            RegisterStartupScript("OpenReport", ScriptTxt)
        Catch
            Throw
        End Try
    End Sub
#End Region

#Region "User Defined Functions"

    Private Sub ProcAsgnValToCaptn(ByRef xmlDoc As XmlDocument)
        Try
            Dim strMenuId As String
            strMenuId = FnRetPageHdnVal(HdnPageQryStrVal.Value, 1)
            ' Each label gets its text from FnAsgnCaptn, which is given the XML document, an
            ' English default, the control key and the resource caption looked up under the menu
            ' id plus "_" plus that key in strlang.
            LTXTPGCaption.Text = FnAsgnCaptn(xmlDoc, "Share Closure", "PGCaption", objTdll.FNReadResource(strMenuId + "_PGCaption", strlang, "CAPTION"))
            LCHKCHKForIDH.Text = FnAsgnCaptn(xmlDoc, "Fetch Transactions", "CHKForIDH", objTdll.FNReadResource(strMenuId + "_CHKForIDH", strlang, "CAPTION"))
            LIMGImage.Text = FnAsgnCaptn(xmlDoc, "Image", "Image", objTdll.FNReadResource(strMenuId + "_Image", strlang, "CAPTION"))
            LTXTOprID.Text = FnAsgnCaptn(xmlDoc, "Busns. Operation", "OprID", objTdll.FNReadResource(strMenuId + "_OprID", strlang, "CAPTION"))
            LLBLBusnDt.Text = FnAsgnCaptn(xmlDoc, "Busns. Date", "BusnDt", objTdll.FNReadResource(strMenuId + "_BusnDt", strlang, "CAPTION"))
            LLBLShareAmount.Text = FnAsgnCaptn(xmlDoc, "ShareAmount", "ShareAmount", objTdll.FNReadResource(strMenuId + "_ShareAmount", strlang, "CAPTION"))
            LTXTCertNo.Text = FnAsgnCaptn(xmlDoc, "Certificate No.", "CertNo", objTdll.FNReadResource(strMenuId + "_CertNo", strlang, "CAPTION"))
            LTXTDistFrom.Text = FnAsgnCaptn(xmlDoc, "Distinct From", "DistFrom", objTdll.FNReadResource(strMenuId + "_DistFrom", strlang, "CAPTION"))
            LTXTDistTo.Text = FnAsgnCaptn(xmlDoc, "Distinct To", "DistTo", objTdll.FNReadResource(strMenuId + "_DistTo", strlang, "CAPTION"))
            LTXTAcctID.Text = FnAsgnCaptn(xmlDoc, "Account ID", "AcctID", objTdll.FNReadResource(strMenuId + "_AcctID", strlang, "CAPTION"))
            LTTNNoOfShr.Text = FnAsgnCaptn(xmlDoc, "No. Of Shares", "NoOfShr", objTdll.FNReadResource(strMenuId + "_NoOfShr", strlang, "CAPTION"))
            LLBLShrAmt.Text = FnAsgnCaptn(xmlDoc, "Per Share Amount", "ShrAmt", objTdll.FNReadResource(strMenuId + "_ShrAmt", strlang, "CAPTION"))
            LTXTBrID.Text = FnAsgnCaptn(xmlDoc, "Branch ID", "BrID", objTdll.FNReadResource(strMenuId + "_BrID", strlang, "CAPTION"))
            LCBOCyID.Text = FnAsgnCaptn(xmlDoc, "Currency ID", "CyID", objTdll.FNReadResource(strMenuId + "_CyID", strlang, "CAPTION"))
            LTTNInsGrpID.Text = FnAsgnCaptn(xmlDoc, "Transaction ID", "InsGrpID", objTdll.FNReadResource(strMenuId + "_InsGrpID", strlang, "CAPTION"))

        Catch
            Throw
        End Try
    End Sub

#End Region

End Class
