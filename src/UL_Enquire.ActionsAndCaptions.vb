' Runs the page's toolbar actions (cancel, clear, edit, add, main and view open) and the helpers
' they depend on. The actions share state through the ViewState flags ClrKeyFlds and
' ClrNonKeyFlds, which ProcClearAction reads later, and through HdnDynTlBrChange, which gets the
' current ToolTxt code put in front of its value. Other routines emit client script with
' RegisterStartupScript, build a nested XML menu for Xml2 from a returned dataset, and fill label
' captions. Edit, Add and main-page open each stop with a message page unless FnRetValues returns
' "-1", and every routine rethrows any exception unchanged.
Imports System.Data.SqlClient
Imports System.Web.UI
Imports System.Web.UI.WebControls
Imports System.Web.HttpContext
Imports System.Web
Imports System.Web.UI.HtmlControls
Imports System.Web.Services
Imports System.Xml
Partial Public Class UL_Enquire
    Inherits System.Web.UI.Page

#Region " Variables/Constants Declaration "
#End Region

#Region " Action Buttons "
    ''' <summary>
    ''' Resets the record status labels and their stored column values to empty. It sets both clear
    ''' flags to True, so a later ProcClearAction empties both key and non-key fields. It also drops
    ''' the focus target, the task group and this screen's toolbar session entry.
    ''' </summary>
    Private Sub ProcCancelAction()
        Try
            ' Parent-frame controls are cleared only on a top-level page, never when this page
            ' runs as a child.
            If Not IsChildPage Then
                Call FnClearParentFrmCtls()
                Call FnClearParentFrmKeyCtls()
            End If
            sbRecStatus.InnerText = ""
            sbRecModifiedStatus.InnerText = ""
            sbModifiedBy.InnerText = ""
            sbModifiedDate.InnerText = ""
            Call FnChangeColValues("evRecStatus", "", False)
            Call FnChangeColValues("evRecModifiedStatus", "", False)
            Call FnChangeColValues("evModifiedBy", "", False)
            Call FnChangeColValues("evModifiedDate", "", False)
            Xml2.Visible = False
            ViewState("ClrKeyFlds") = True
            ViewState("ClrNonKeyFlds") = True
            ViewState("FocusToCtrl") = Nothing
            ' The session key is the second field of HdnPageQryStrVal (the screen name) followed
            ' by "PrntTlBarAXN", so each screen has its own entry.
            Session(FnRetPageHdnVal(HdnPageQryStrVal.Value, 2) & "PrntTlBarAXN") = Nothing
            ViewState("OMTaskGroup") = Nothing
            Call FnChangeColValues("evTaskName", "", False)
            Call FnClearCtls()
            Call FnClearDataset()
            Call FnClearKeyCtls()
            Call FnShowNonKeyFlds(False, True)
        Catch
            ' A bare Throw rethrows the exception with its original stack trace; the Try block
            ' adds no handling of its own.
            Throw
        End Try
    End Sub

    ''' <summary>
    ''' What gets cleared depends on the last action. After Cancel both flags are True, so keys and
    ''' non-keys are cleared; after Edit both are False, so only the dataset is cleared; after Add
    ''' only the non-key controls are cleared.
    ''' </summary>
    Private Sub ProcClearAction()
        Try
            'Added on 18042008 As Per SFR:DB04                
            If ViewState("ClrKeyFlds") = True Then
                Call FnClearKeyCtls()
                If Not IsChildPage Then
                    Call FnClearParentFrmKeyCtls()
                End If
                ' Focus moves to the first key control only when no "focus" script has been
                ' registered in this request, so an earlier SetFocus call keeps its target.
                If Not IsStartupScriptRegistered("focus") Then
                    Call FnFocusToFirstKCtl()
                End If
            End If
            'Added on 18042008 As Per SFR:DB04                
            If ViewState("ClrNonKeyFlds") = True Then
                Call FnClearCtls()
                If Not IsChildPage Then
                    Call FnClearParentFrmCtls()
                End If
                If Not IsStartupScriptRegistered("focus") Then
                    Call FnFocusToFirstCtl()
                End If
            End If
            ' The dataset is cleared whatever the two flags hold.
            Call FnClearDataset()
        Catch
            Throw
        End Try
    End Sub

    ''' <summary>
    ''' Loads the record for editing. With ToolTxt "E" and HdnDynTlBrChange "X", the hidden field
    ''' becomes "E#D|Y:X" when evRecModifiedStatus is "Y" and "E#X" otherwise. Both clear flags
    ''' become False, so a later Clear keeps the loaded values.
    ''' </summary>
    Private Sub ProcEditAction()
        Try
            Dim ReturnValue As Object
            ReturnValue = FnRetValues()
            ' ReturnValue is an Object, so this is a late-bound comparison; any result other than
            ' "-1" shows the message page for the trimmed ToolTxt and ends the action.
            If ReturnValue <> "-1" Then
                Call FnShowMsgPage(ToolTxt.Value.Trim(), False)
                Exit Sub
            End If
            Call FnRetriveFromDs()
            If FnRtnColValue("evRecModifiedStatus") = "Y" Then
                HdnDynTlBrChange.Value = ToolTxt.Value & "#D|Y:" & HdnDynTlBrChange.Value
            Else
                HdnDynTlBrChange.Value = ToolTxt.Value & "#" & HdnDynTlBrChange.Value
            End If
            ViewState("ClrKeyFlds") = False
            ViewState("ClrNonKeyFlds") = False
            Call FnShowNonKeyFlds(True, True)
            Call FnEnableBtnCtls(True)
            ' Buttons are enabled first; when HDNDisableAll is "Y", the entry controls and
            ' sub-controls are then disabled, which gives a read-only form.
            If HDNDisableAll.Value = "Y" Then
                Call FnEnableCtls(False)
                Call FnEnableSubCtls(False)
            End If
        Catch
            Throw
        End Try
    End Sub

    ''' <summary>
    ''' Unlike Edit, the non-key controls are emptied before FnRetriveFromDs runs. ClrNonKeyFlds
    ''' stays True, so a later Clear empties non-key fields again but keeps the keys.
    ''' </summary>
    Private Sub ProcAddAction()
        Try
            Dim ReturnValue As Object
            ReturnValue = FnRetValues()
            If ReturnValue <> "-1" Then
                Call FnShowMsgPage(ToolTxt.Value.Trim(), False)
                Exit Sub
            End If
            If Not IsChildPage Then
                Call FnClearParentFrmCtls()
            End If
            Call FnClearCtls()
            Call FnRetriveFromDs()
            HdnDynTlBrChange.Value = ToolTxt.Value & "#" & HdnDynTlBrChange.Value
            ViewState("ClrKeyFlds") = False
            ViewState("ClrNonKeyFlds") = True
            Call FnShowNonKeyFlds(True, True)
            Call FnEnableBtnCtls(True)
        Catch
            Throw
        End Try
    End Sub
#End Region

#Region " Page Open Action plus Relating Functions/Procedures "
    ''' <summary>
    ''' Reads fields 1 to 4 of HdnPageQryStrVal and passes them on as MID, SCR, MPT and ACR in the
    ''' redirect to StrOpenPageName. DoLdCMenu is set to "N" when FnRetValues fails and to "Y" just
    ''' before the redirect.
    ''' </summary>
    Private Sub ProcMainPgOpenAction()
        Try
            Dim MenuId As String = FnRetPageHdnVal(HdnPageQryStrVal.Value, 1)
            Dim StrScrName As String = FnRetPageHdnVal(HdnPageQryStrVal.Value, 2)
            Dim StrMPT As String = FnRetPageHdnVal(HdnPageQryStrVal.Value, 3)
            Dim StrParentACR As String = FnRetPageHdnVal(HdnPageQryStrVal.Value, 4)
            Dim ReturnValue As Object
            ReturnValue = FnRetValues()
            If ReturnValue <> "-1" Then
                Call FnShowMsgPage(ToolTxt.Value.Trim(), False)
                ViewState("DoLdCMenu") = "N"
                Exit Sub
            End If
            ' Both calls finish before the redirect is issued.
            Call AsgnEntColintoStorage()
            Call AsgnDsfldsintoSession()
            ViewState("DoLdCMenu") = "Y"
            If IsChildPage = True Then
                ' Passing False to Redirect skips Response.End, so no ThreadAbortException is
                ' raised; child pages also get CHILD=YES added to the query string.
                Response.Redirect(StrOpenPageName & "?ACR=" & StrParentACR & "&MID=" & MenuId & "&SCR=" & StrScrName & "&MPT=" & StrMPT & "&SCRTYP=" & StrScrType & "&CHILD=YES", False)
            Else
                Response.Redirect(StrOpenPageName & "?ACR=" & StrParentACR & "&MID=" & MenuId & "&SCR=" & StrScrName & "&MPT=" & StrMPT & "&SCRTYP=" & StrScrType, False)
            End If
        Catch
            Throw
        End Try
    End Sub

    ''' <summary>
    ''' Forces view mode ("V"), rebuilds the toolbar script and loads the data. Entry controls are
    ''' disabled while buttons stay enabled. Because SetFocus registers the "focus" key, a later
    ''' Clear in the same request will not move focus.
    ''' </summary>
    Private Sub ProcViewPgOpenAction()
        Try
            ToolTxt.Value = "V"
            Call FnChangeToPreTBAction()
            Call FnRetriveFromDs()
            HdnDynTlBrChange.Value = ToolTxt.Value & "#" & HdnDynTlBrChange.Value
            ViewState("ClrKeyFlds") = False
            ViewState("ClrNonKeyFlds") = False
            Call FnShowNonKeyFlds(True, False)
            Call FnEnableCtls(False)
            Call FnEnableSubCtls(False)
            Call FnEnableBtnCtls(True)
            SetFocus("txtGetIt")
        Catch
            Throw
        End Try
    End Sub

    'Added on 16042008 as part of UBA
    Private Sub FnChangeToPreTBAction()
        ' Takes the screen type from ViewState when it is set; otherwise uses "Y" if
        ' blnHasChildPage is set and "N" if not. The value goes into HdnScrType and into both
        ' objTB calls of the startup script.
        Try
            Dim StrBldScr As String
            Dim strTBResType As String
            If ViewState("ScrType") <> Nothing Then
                strTBResType = ViewState("ScrType")
            Else
                If blnHasChildPage Then
                    strTBResType = "Y"
                Else
                    strTBResType = "N"
                End If
            End If
            HdnScrType.Value = Trim(strTBResType)
            StrBldScr = "<SCRIPT language='javascript'>objTB.Build('" + Trim(strTBResType) + "');objTB.fnChangeTBBtn('" + Trim(strTBResType) + "');</SCRIPT>"
            RegisterStartupScript("ChangeToPreTBAction", StrBldScr)
        Catch
            Throw
        End Try
    End Sub

    ''' <summary>
    ''' The emitted script focuses the element only when it is not disabled. RegisterStartupScript
    ''' ignores a second registration under the same key, so within one request the first "focus"
    ''' target is the one used.
    ''' </summary>
    Private Sub SetFocus(ByVal ctrl As String)
        Try
            Dim StrBldScr As String
            StrBldScr = "<SCRIPT language='javascript'>if (document.getElementById('" + ctrl + "').disabled == false){document.getElementById('" + ctrl + "').focus()};</SCRIPT>"
            RegisterStartupScript("focus", StrBldScr)
        Catch
            Throw
        End Try
    End Sub

#End Region

#Region " Common Menu Related Fn/Proc "
    'Added on 25042008 
    Private Sub ProcRegStartOMTask(ByVal strTaskGroup As String, Optional ByVal IsFromPB As Boolean = False)
        ' strTaskGroup is wrapped as-is in a script block. The two keys let an "OMTask" script and
        ' a "DefaultOMTask" script both appear in one response.
        Try
            Dim StrBldScr As String
            StrBldScr = "<SCRIPT language='javascript'>" & strTaskGroup & "</SCRIPT>"
            If Not IsFromPB Then
                RegisterStartupScript("OMTask", StrBldScr)
            Else
                RegisterStartupScript("DefaultOMTask", StrBldScr)
            End If
        Catch
            Throw
        End Try
    End Sub

    ''' <summary>
    ''' Blanks seven columns in every row of TBLOMTASK in place; rows are kept, and an empty table
    ''' leaves the loop without running.
    ''' </summary>
    Private Sub ProcClearOMTaskDS(ByRef dsFlds As DataSet)
        Try
            Dim i As Integer
            Dim DRow As DataRow
            For i = 0 To dsFlds.Tables("TBLOMTASK").Rows.Count - 1
                DRow = dsFlds.Tables("TBLOMTASK").Rows(i)
                DRow("CTLID") = ""
                DRow("ENABLE") = ""
                DRow("VISIBLE") = ""
                DRow("READONLY") = ""
                DRow("ROWHIDE") = ""
                DRow("CLEARCTL") = ""
                DRow("FOCUSTOCTRL") = ""
                DRow = Nothing
            Next
        Catch
            Throw
        End Try
    End Sub

    'Added on 07082008 
    Private Sub ProcAsgnCaptn(ByRef xmlDoc As XmlDocument, ByVal DView As DataView)
        ' For each view row, the part of Name that follows the language prefix and one more
        ' character is used as the control name. With strlang "EN" and Name "EN_AccountId", Mid
        ' starts at position 4 and gives "AccountId". The first PageCtlCaption beside the matching
        ' PageCtlName gets the row's Value; rows with no matching node are skipped.
        Try
            Dim XmlNodeList1 As XmlNodeList
            Dim ReqNode As XmlNode
            Dim strDetTable As String
            Dim strRcCtlId As String
            strDetTable = "DETAIL/Table[PageCtlName='"
            For k As Integer = 0 To DView.Count - 1
                strRcCtlId = strDetTable & Mid(DView.Item(k)("Name"), strlang.Length + 2)
                strRcCtlId = strRcCtlId & "']/PageCtlName"
                ReqNode = xmlDoc.SelectSingleNode(strRcCtlId)
                If Not IsNothing(ReqNode) Then
                    XmlNodeList1 = ReqNode.ParentNode.SelectNodes("PageCtlCaption")
                    If XmlNodeList1.Count > 0 Then
                        XmlNodeList1.Item(0).InnerText = DView.Item(k)("Value")
                    End If
                End If
            Next
        Catch
            Throw
        End Try
    End Sub

#End Region

#Region "ToolBar Menu Related Fn/Proc "
    Private Sub ProcChildMenu(ByVal StrToolTxt As String)
        Try
            Dim dsFlds As New DataSet
            Dim xmlDoc As New System.Xml.XmlDocument
            Dim StrMnuFlds As String
            Dim RowCount As Integer
            Dim i As Integer
            Dim StrMnuId As String
            ' An empty MID query value falls back to field 1 of HdnPageQryStrVal.
            If Request.QueryString("MID") <> "" Then
                StrMnuId = Request.QueryString("MID")
            Else
                StrMnuId = FnRetPageHdnVal(HdnPageQryStrVal.Value, 1)
            End If

            dsFlds = ObjOmMgr.FnGetChildMnuDetl(Session("evUsrId") + FnRetPageHdnVal(HdnPageQryStrVal.Value, 2) + FnDateTimeStamp(Global_asax.DateFormat), StrToolTxt, Session("evUsrId"), StrMnuId, Session("evJobRole"))
            dsFlds.DataSetName = "menubars"
            If dsFlds.Tables.Count > 0 Then
                dsFlds.Tables(0).TableName = "menus"
                ' A first column named "Exit" in the first table means no menu, so Xml2 is hidden.
                If dsFlds.Tables(0).Columns(0).ColumnName = "Exit" Then
                    Xml2.Visible = False
                    Exit Sub
                End If
            End If
            If dsFlds.Tables.Count > 1 Then
                If dsFlds.Tables(1).Rows.Count = 0 Then
                    Xml2.Visible = False
                    Exit Sub
                Else
                    dsFlds.Tables(1).TableName = "items"
                    Dim dtlRel As System.Data.DataRelation
                    ' This relation is nested, so GetXml writes each item inside its menu. Because
                    ' it also creates constraints, duplicate values in the parent column raise an
                    ' error.
                    dtlRel = New System.Data.DataRelation("items", dsFlds.Tables(0).Columns(0), dsFlds.Tables(1).Columns(0), True)
                    dsFlds.Relations.Add(dtlRel)
                    dtlRel.Nested = True
                End If
            End If
            RowCount = dsFlds.Tables.Count - 1
            ' Tables 1 to N are renamed items1 to itemsN. Each is linked from its column 1 to
            ' column 0 of the next table, which gives one nesting level per table.
            For i = 1 To RowCount
                dsFlds.Tables(i).TableName = "items" & CStr(i)
                If (i + 1) <= dsFlds.Tables.Count - 1 Then
                    Dim dtlRel As System.Data.DataRelation
                    dtlRel = New System.Data.DataRelation("items" & CStr(i), dsFlds.Tables(i).Columns(1), dsFlds.Tables(i + 1).Columns(0), True)
                    dsFlds.Relations.Add(dtlRel)
                    dtlRel.Nested = True
                End If
            Next
            StrMnuFlds = dsFlds.GetXml()
            If dsFlds.Tables.Count > 1 Then
                RowCount = dsFlds.Tables.Count - 1
                ' The numbered tags are renamed back to <items>. With three tables, menus > items1
                ' > items2 becomes menus > items > items, so every level uses one element name.
                For i = 1 To RowCount
                    StrMnuFlds = Replace(StrMnuFlds, "<items" & CStr(i) & ">", "<items>")
                    StrMnuFlds = Replace(StrMnuFlds, "</items" & CStr(i) & ">", "</items>")
                Next
            End If
            ' When no tables come back, Xml2 is neither loaded nor shown.
            If dsFlds.Tables.Count > 0 Then
                xmlDoc.LoadXml(StrMnuFlds)
                Xml2.Document = xmlDoc
                Xml2.Visible = True
            End If
        Catch
            Throw
        End Try
    End Sub
#End Region

#Region "  Generate Report  "
    Private Sub ProcGenerateRpt(ByVal StrReportPath As String)
        Try
            ' Backslashes are doubled so the path survives the JavaScript string literal;
            ' "C:\r\a.pdf" becomes "C:\\r\\a.pdf", which the browser reads back with single
            ' backslashes.
            StrReportPath = StrReportPath.Replace("\", "\\")
            Dim StrBldScr As String
            StrBldScr = "<script language='javascript'>window.open('" & StrReportPath & "','OpenReport','width=450,height=400,menubar=yes,resizable=yes,status=no,location=no,titlebar=no,scrollbars=yes,modal=yes')</script>"
            RegisterStartupScript("OpenReport", StrBldScr)
        Catch
            Throw
        End Try
    End Sub
#End Region

#Region "Assign Value To Caption"
    ''' <summary>
    ''' Fills each label through FnAsgnCaptn with the caption XML, a default English text, the
    ''' control key, and a resource value read under "&lt;screen id&gt;_&lt;key&gt;" in the current
    ''' language. The screen id is field 1 of HdnPageQryStrVal.
    ''' </summary>
    Private Sub ProcAsgnValToCaptn(ByRef xmlDoc As XmlDocument)
        Try
            'caption "CAPTION"
            Dim ScreenId As String = FnRetPageHdnVal(HdnPageQryStrVal.Value, 1)
            LTXTPGCaption.Text = FnAsgnCaptn(xmlDoc, "Account Enquiry", "PGCaption", objTdll.FNReadResource(ScreenId & "_PGCaption", strlang, "CAPTION"))
            LCBOPurpose.Text = FnAsgnCaptn(xmlDoc, "Purpose", "Purpose", objTdll.FNReadResource(ScreenId & "_Purpose", strlang, "CAPTION"))
            LTXTAccountId.Text = FnAsgnCaptn(xmlDoc, "Account Id", "AccountId", objTdll.FNReadResource(ScreenId & "_AccountId", strlang, "CAPTION"))
            LTXTBranchId.Text = FnAsgnCaptn(xmlDoc, "Branch Id", "BranchId", objTdll.FNReadResource(ScreenId & "_BranchId", strlang, "CAPTION"))
            LTXTProductId.Text = FnAsgnCaptn(xmlDoc, "Product Id", "ProductId", objTdll.FNReadResource(ScreenId & "_ProductId", strlang, "CAPTION"))
        Catch
            Throw
        End Try
    End Sub
#End Region

#Region " Web Form Designer Generated Code "

#End Region

End Class
