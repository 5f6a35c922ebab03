' Runs the toolbar actions and loads the captions for the investment opening page. The Cancel,
' Clear, Edit, Add and view-mode handlers reset or fill the form, and they store ClrKeyFlds and
' ClrNonKeyFlds in ViewState to decide what a later Clear wipes. Edit, Add and main-page open
' first call FnRetValues and stop with a message page unless it returns "-1". The other helpers
' emit client script through RegisterStartupScript under fixed keys, so each key is written at
' most once per response. ProcChildMenu turns the child-menu DataSet into nested XML for Xml2, and
' two caption routines write caption text into an XML document or onto labels.
Imports System.Data
Imports System.Data.SqlClient
Imports Microsoft.VisualBasic
Imports System.IO
Imports System.Web.UI
Imports System.Web.UI.WebControls
Imports WELNONOFRW
Imports System.Web
Imports System.Xml

Partial Public Class UL_MutualFundOpening_Add
    Inherits System.Web.UI.Page

#Region " Variable Declaration "
#End Region

#Region " Controls "
#End Region

#Region " Protected Action Functions "

#Region " Cancel Button Action Function "
    ''' <summary>
    ''' Cancel returns the page to its empty start state. It resets the parent form when this is not
    ''' a child page, then the hidden record-status spans and their column values, the child menu,
    ''' the per-screen session toolbar entry, the task name, all controls and the dataset. Both
    ''' clear flags end True, so a following Clear wipes key and non-key fields alike.
    ''' </summary>
    Private Sub ProcCancelAction()
        Try

            If IsChildPage = False Then
                'Reinitialise Parent Form Controls 
                FnClearParentFrmCtls()
                FnClearParentFrmKeyCtls()
            End If

            'Hidden values
            sbRecStatus.InnerText = ""
            sbRecModifiedStatus.InnerText = ""
            sbModifiedBy.InnerText = ""
            sbModifiedDate.InnerText = ""

            'Column values
            FnChangeColValues("evRecStatus", "", False)
            FnChangeColValues("evRecModifiedStatus", "", False)
            FnChangeColValues("evModifiedBy", "", False)
            FnChangeColValues("evModifiedDate", "", False)

            Xml2.Visible = False

            'Viewstate values
            ViewState("ClrKeyFlds") = True
            ViewState("ClrNonKeyFlds") = True
            ViewState("FocusToCtrl") = Nothing

            ' The session key is per screen: part 2 of HdnPageQryStrVal followed by
            ' "PrntTlBarAXN", e.g. screen "S01" gives "S01PrntTlBarAXN".
            Session(FnRetPageHdnVal(HdnPageQryStrVal.Value, 2) & "PrntTlBarAXN") = Nothing
            ViewState("OMTaskGroup") = Nothing

            'Task Name inside Hidden variable (evTaskName)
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

#Region " Clear Button Action Function "
    ''' <summary>
    ''' Clear obeys the flags left by the last action. After Cancel both field groups are cleared,
    ''' after Add only the non-key fields, and after Edit or view mode neither; the dataset is
    ''' cleared in every case. Focus is moved only if no "focus" script is registered yet in this
    ''' response, so an earlier SetFocus takes precedence.
    ''' </summary>
    Private Sub ProcClearAction()
        Try
            If ViewState("ClrKeyFlds") = True Then
                FnClearKeyCtls()
                If IsChildPage = False Then
                    'Reinitialise Parent Form Controls 
                    FnClearParentFrmKeyCtls()
                End If

                If IsStartupScriptRegistered("focus") = False Then
                    FnFocusToFirstKCtl()
                End If
            End If

            If ViewState("ClrNonKeyFlds") = True Then
                FnClearCtls()
                If IsChildPage = False Then
                    'Reinitialise Parent Form Controls 
                    FnClearParentFrmCtls()
                End If

                If IsStartupScriptRegistered("focus") = False Then
                    FnFocusToFirstCtl()
                End If
            End If
            FnClearDataset()
        Catch
            Throw
        End Try
    End Sub
#End Region

#Region " Edit Button Action Function "
    ''' <summary>
    ''' FnRetValues must return "-1" before anything else runs; any other result shows the message
    ''' page for the current ToolTxt and leaves the form untouched.
    ''' </summary>
    Private Sub ProcEditAction()
        Try
            'Assign values to Captions. It is a must part incase of bi-lingual
            Dim RetVal As Object
            RetVal = FnRetValues()
            If RetVal <> "-1" Then
                FnShowMsgPage(ToolTxt.Value.Trim(), False)
                Exit Sub
            End If

            FnRetriveFromDs()

            ' HDNDynTlBrChange is prefixed, not replaced: with ToolTxt "E" and an existing value
            ' "X" the result is "E#D|Y:X" when the record's modified status is "Y", otherwise
            ' "E#X".
            If FnRtnColValue("evRecModifiedStatus") = "Y" Then
                HDNDynTlBrChange.Value = ToolTxt.Value & "#D|Y:" & HDNDynTlBrChange.Value
            Else
                HDNDynTlBrChange.Value = ToolTxt.Value & "#" & HDNDynTlBrChange.Value
            End If

            'Viewstate values
            ViewState("ClrKeyFlds") = False
            ViewState("ClrNonKeyFlds") = False

            FnShowNonKeyFlds(True, True)
            FnEnableBtnCtls(True)

            ' HDNDisableAll "Y" makes the record read-only even though non-key fields and buttons
            ' were just shown and enabled.
            If HDNDisableAll.Value = "Y" Then
                FnEnableCtls(False)
                FnEnableSubCtls(False)
            End If
        Catch
            Throw
        End Try

    End Sub
#End Region

#Region " Add Button Action Function "
    ''' <summary>
    ''' Uses the same FnRetValues gate as Edit. The controls are blanked before FnRetriveFromDs, so
    ''' only what that call fills remains.
    ''' </summary>
    Private Sub ProcAddAction()
        Try
            'Assign values to Captions. It is a must part incase of bi-lingual
            Dim RetVal As Object
            RetVal = FnRetValues()
            If RetVal <> "-1" Then
                FnShowMsgPage(ToolTxt.Value.Trim(), False)
                Exit Sub
            End If

            If IsChildPage = False Then
                'Reinitialise Parent Form Controls 
                FnClearParentFrmCtls()
            End If

            FnClearCtls()
            FnRetriveFromDs()

            HDNDynTlBrChange.Value = ToolTxt.Value & "#" & HDNDynTlBrChange.Value

            'Viewstate values
            ViewState("ClrKeyFlds") = False
            ViewState("ClrNonKeyFlds") = True

            FnShowNonKeyFlds(True, True)
            FnEnableBtnCtls(True)

        Catch
            Throw
        End Try
    End Sub
#End Region

#End Region

#Region " Protected Main Page Open Action Function "
    ''' <summary>
    ''' DoLdCMenu records whether the child menu should be loaded: "N" when the FnRetValues gate
    ''' fails, "Y" once the entity columns and dataset fields have been stored and view mode is
    ''' about to open.
    ''' </summary>
    Private Sub ProcMainPgOpenAction()
        Try
            'Assign values to Captions. It is a must part incase of bi-lingual
            Dim StrMenuId As String = FnRetPageHdnVal(HdnPageQryStrVal.Value, 1)
            Dim StrFuncType As String
            Dim StrScrId As String = FnRetPageHdnVal(HdnPageQryStrVal.Value, 2)
            Dim StrMenuPath As String = FnRetPageHdnVal(HdnPageQryStrVal.Value, 3)
            Dim StrAcr As String = FnRetPageHdnVal(HdnPageQryStrVal.Value, 4)
            Dim RetVal As Object

            RetVal = FnRetValues()
            If RetVal <> "-1" Then
                FnShowMsgPage(ToolTxt.Value.Trim(), False)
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
#End Region

#Region " Protected Page View Mode Function "
    ''' <summary>
    ''' View mode forces ToolTxt to "V", so HDNDynTlBrChange gains a "V#" prefix. It rebuilds the
    ''' toolbar for that action and shows the non-key fields with all input and sub controls
    ''' disabled, while the toolbar buttons stay enabled. Both clear flags are False, so Clear keeps
    ''' the displayed record.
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
#End Region

#Region " To Change ToolBar Images & Action Depends on List of OM Subtask "
    ''' <summary>
    ''' The screen type comes from ViewState("ScrType") when set, otherwise "Y" if the page has a
    ''' child page and "N" if not. It is saved in HdnScrType and passed to both toolbar calls.
    ''' Example: no ScrType and blnHasChildPage True emit
    ''' objTB.Build('Y');objTB.fnChangeTBBtn('Y');.
    ''' </summary>
    Private Sub FnChangeToPreTBAction()
        Try
            Dim StrTBScript As String
            Dim StrScrType As String
            If ViewState("ScrType") <> Nothing Then
                StrScrType = ViewState("ScrType")
            Else
                If blnHasChildPage Then
                    StrScrType = "Y"
                Else
                    StrScrType = "N"
                End If
            End If

            HdnScrType.Value = Trim(StrScrType)
            StrTBScript = "<SCRIPT language='javascript'>objTB.Build('" & Trim(StrScrType) & "');objTB.fnChangeTBBtn('" & Trim(StrScrType) & "');</SCRIPT>"
            RegisterStartupScript("ChangeToPreTBAction", StrTBScript)

        Catch
            Throw
        End Try
    End Sub
#End Region

#Region " To Change Focus "
    ''' <summary>
    ''' ctrl is used as the client element id, and the disabled check runs in the browser, so a
    ''' disabled control is left unfocused. Every call shares the key "focus", so only the first
    ''' call in a response takes effect; ProcClearAction tests that key before focusing.
    ''' </summary>
    Private Sub SetFocus(ByVal ctrl As String)
        Try
            Dim strFnCall As String
            strFnCall = "<SCRIPT language='javascript'>if (document.getElementById('" & ctrl & "').disabled == false){document.getElementById('" & ctrl & "').focus()};</SCRIPT>"
            RegisterStartupScript("focus", strFnCall)
        Catch
            Throw
        End Try
    End Sub
#End Region

#Region " Procedure to Call OM subtask "
    ''' <summary>
    ''' strTaskGroup becomes the script body unchanged. The separate keys let one default task
    ''' (IsFromPB True) and one ordinary task appear in the same response; a repeated key in one
    ''' response is ignored.
    ''' </summary>
    Private Sub ProcRegStartOMTask(ByVal strTaskGroup As String, Optional ByVal IsFromPB As Boolean = False)
        Try
            Dim strFnCall As String
            strFnCall = "<SCRIPT language='javascript'>" & strTaskGroup & "</SCRIPT>"
            If IsFromPB = False Then
                RegisterStartupScript("OMTask", strFnCall)
            Else
                RegisterStartupScript("DefaultOMTask", strFnCall)
            End If

        Catch
            Throw
        End Try
    End Sub
#End Region

#Region " Procedure to Clear OM subtask dataset "
    ''' <summary>
    ''' Blanks the seven control-state columns in every TBLOMTASK row of the passed DataSet, in
    ''' place, keeping the rows and their other columns. An empty table leaves the loop with nothing
    ''' to do.
    ''' </summary>
    Private Sub ProcClearOMTaskDS(ByRef dsFlds As DataSet)
        Try
            Dim intTotRowCount As Integer
            Dim intDsRowCount As Integer

            intTotRowCount = dsFlds.Tables("TBLOMTASK").Rows.Count - 1

            Dim objRow As DataRow
            For intDsRowCount = 0 To intTotRowCount
                objRow = dsFlds.Tables("TBLOMTASK").Rows(intDsRowCount)
                objRow("CTLID") = ""
                objRow("ENABLE") = ""
                objRow("VISIBLE") = ""
                objRow("READONLY") = ""
                objRow("ROWHIDE") = ""
                objRow("CLEARCTL") = ""
                objRow("FOCUSTOCTRL") = ""
                objRow = Nothing
            Next
        Catch
            Throw
        End Try

    End Sub
#End Region

#Region " Procedure to Assign Captions "
    Private Sub ProcAsgnCaptn(ByRef xmlDoc As System.Xml.XmlDocument, ByVal DView As System.Data.DataView)
        Try
            Dim introwcount As Integer
            Dim intCount As Integer
            Dim strXPath As String
            Dim node As System.Xml.XmlNode
            Dim nodelist As System.Xml.XmlNodeList
            Dim strPreFix As String = FnRetPageHdnVal(HdnPageQryStrVal.Value, 1)
            introwcount = DView.Count - 1
            For intCount = 0 To introwcount
                ' Mid is 1-based, so the page prefix plus one separator character is cut from
                ' Name: prefix "M12" (length 3) and Name "M12_BrID" give Mid(Name, 5) = "BrID".
                strXPath = "DETAIL/Table[PageCtlName='" & Mid(DView.Item(intCount)("Name"), strPreFix.Length + 2) & "']/PageCtlName" 'Prefix removed 
                node = xmlDoc.SelectSingleNode(strXPath)
                ' Rows whose control name has no Table entry, or whose entry has no
                ' PageCtlCaption, are skipped; only the first caption is overwritten.
                If Not IsNothing(node) Then
                    nodelist = node.ParentNode.SelectNodes("PageCtlCaption")
                    If nodelist.Count > 0 Then
                        nodelist.Item(0).InnerText = DView.Item(intCount)("Value")
                    End If
                End If
            Next
        Catch
            Throw
        End Try
    End Sub
#End Region

    ''' <summary>
    ''' A MID query-string value overrides the menu id from the hidden field. The request key joins
    ''' the user id, the screen id and a timestamp in the global date format.
    ''' </summary>
    Private Sub ProcChildMenu(ByVal StrToolTxt As String)
        Try
            Dim DsXml As New DataSet
            Dim DRelation As DataRelation
            Dim intCount As Integer
            Dim intTableCount As Integer
            Dim StrXMLString As String
            Dim StrMenuId As String
            Dim xmlDoc As New System.Xml.XmlDocument
            If Request.QueryString("MID") <> "" Then
                StrMenuId = Request.QueryString("MID")
            Else
                StrMenuId = FnRetPageHdnVal(HdnPageQryStrVal.Value, 1)
            End If
            DsXml = ObjOmMgr.FnGetChildMnuDetl(Session("evUsrId") + FnRetPageHdnVal(HdnPageQryStrVal.Value, 2) + FnDateTimeStamp(Global_asax.DateFormat), StrToolTxt, Session("evUsrId"), StrMenuId, Session("evJobRole"))
            DsXml.DataSetName = "menubars"

            If DsXml.Tables.Count > 0 Then
                DsXml.Tables(0).TableName = "menus"
                ' A first column named "Exit" means there is no menu to show, so Xml2 is hidden
                ' and nothing more is built.
                If DsXml.Tables(0).Columns(0).ColumnName = "Exit" Then
                    Xml2.Visible = False
                    Exit Sub
                End If
            End If

            If DsXml.Tables.Count > 1 Then
                If DsXml.Tables(1).Rows.Count = 0 Then
                    Xml2.Visible = False
                    Exit Sub
                End If
                DsXml.Tables(1).TableName = "items"
                ' With createConstraints True, the DataRelation adds a unique constraint on the
                ' parent column, so duplicate menu ids there throw instead of nesting.
                DRelation = New DataRelation("items", DsXml.Tables(0).Columns(0), DsXml.Tables(1).Columns(0), True)
                DsXml.Relations.Add(DRelation) 'for the first nest
                DRelation.Nested = True
            End If

            ' Each further level links its table's second column to the next table's first column.
            ' Table names must be unique in a DataSet, so the levels are renamed items1, items2
            ' and so on.
            For intTableCount = 1 To DsXml.Tables.Count - 1
                DRelation.Nested = False
                DsXml.Tables(intTableCount).TableName = "items" & intTableCount.ToString 'for LHS
                DRelation.Nested = True	'next nest after the change of table name
                If intTableCount + 1 <= (DsXml.Tables.Count - 1) Then
                    DRelation = New DataRelation("items" & intTableCount, DsXml.Tables(intTableCount).Columns(1), DsXml.Tables(intTableCount + 1).Columns(0), True)
                    DsXml.Relations.Add(DRelation)
                    DRelation.Nested = True
                End If
            Next

            StrXMLString = DsXml.GetXml

            If DsXml.Tables.Count > 1 Then
                For intCount = 1 To DsXml.Tables.Count - 1
                    ' The text rewrite gives every level the same element name: with three tables,
                    ' menus > items1 > items2 becomes menus > items > items. The closing ">" keeps
                    ' "<items1>" from matching "<items10>".
                    StrXMLString = Replace(StrXMLString, "<items" & intCount & ">", "<items>", 1, -1, CompareMethod.Binary)
                    StrXMLString = Replace(StrXMLString, "</items" & intCount & ">", "</items>", 1, -1, CompareMethod.Binary)
                Next
            End If

            ' With no tables at all, Xml2 keeps whatever document and visibility it already had.
            If DsXml.Tables.Count > 0 Then
                xmlDoc.LoadXml(StrXMLString)
                Xml2.Document = xmlDoc
                Xml2.Visible = True
            End If
        Catch
            Throw
        End Try
    End Sub

    Private Sub ProcGenerateRpt(ByVal StrReportPath As String)
        Try
            Dim strFnCall As String

            'to add double slash in the file path
            StrReportPath = StrReportPath.Replace("\", "\\")
            ' Using the fixed window name OpenReport means a later report loads into the same
            ' browser window rather than opening another.
            strFnCall = "<script language='javascript'>window.open('" & StrReportPath & "','OpenReport','width=450,height=400,menubar=yes,resizable=yes,status=no,location=no,titlebar=no,scrollbars=yes,modal=yes')</script>"
            RegisterStartupScript("OpenReport", strFnCall)
        Catch
            Throw
        End Try
    End Sub

#Region " Captions Assignment Function "
    ''' <summary>
    ''' Each label's text comes from FnAsgnCaptn, which receives the XML document, an English
    ''' default, the control key, and the resource text read for strlang under menu id + "_" + key.
    ''' For example, menu "M1" reads "M1_BrID" for the branch label.
    ''' </summary>
    Private Sub ProcAsgnValToCaptn(ByRef xmlDoc As System.Xml.XmlDocument)
        Try
            Dim strMenuId As String = FnRetPageHdnVal(HdnPageQryStrVal.Value, 1)
            LTXTPGCaption.Text = FnAsgnCaptn(xmlDoc, "Investment Opening", "PGCaption", objTdll.FNReadResource(strMenuId & "_PGCaption", strlang, "CAPTION"))
            LTXTBrID.Text = FnAsgnCaptn(xmlDoc, "Branch ID", "BrID", objTdll.FNReadResource(strMenuId & "_BrID", strlang, "CAPTION"))
            LCBOCyID.Text = FnAsgnCaptn(xmlDoc, "Currency ID", "CyID", objTdll.FNReadResource(strMenuId & "_CyID", strlang, "CAPTION"))
            LTTNInsGrpID.Text = FnAsgnCaptn(xmlDoc, "Transactions ID", "InsGrpID", objTdll.FNReadResource(strMenuId & "_InsGrpID", strlang, "CAPTION"))
            LTXTAcctID.Text = FnAsgnCaptn(xmlDoc, "Account ID", "AcctID", objTdll.FNReadResource(strMenuId & "_AcctID", strlang, "CAPTION"))
            LTXTOprID.Text = FnAsgnCaptn(xmlDoc, "Business Operation", "OprID", objTdll.FNReadResource(strMenuId & "_OprID", strlang, "CAPTION"))
            LLBLBusnDt.Text = FnAsgnCaptn(xmlDoc, "Business Date", "BusnDt", objTdll.FNReadResource(strMenuId & "_BusnDt", strlang, "CAPTION"))
            LCHKCHKForIDH.Text = FnAsgnCaptn(xmlDoc, "Fetch Transactions", "CHKForIDH", objTdll.FNReadResource(strMenuId & "_CHKForIDH", strlang, "CAPTION"))
        Catch
            Throw
        End Try
    End Sub
#End Region

End Class
