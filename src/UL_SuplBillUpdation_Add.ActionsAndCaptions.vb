' Runs the page's toolbar actions (draft, approve, reject, confirm, execute, print, delete, edit,
' add, cancel, clear, view) and writes the client scripts they need. Most actions call one data
' routine and treat the result "-1" as success. On any other result they show the message page for
' the current ToolTxt value. On success they reload controls from the dataset and prefix the
' toolbar hidden field with ToolTxt and "#". They also set the ViewState flags ClrKeyFlds and
' ClrNonKeyFlds, which ProcClearAction reads later to decide which fields to wipe. Helpers
' register startup scripts for the toolbar, focus, tasks and report window, and build nested menu
' XML for the Xml2 control.
Imports Microsoft.VisualBasic
Imports System.Data
Imports System.Xml
Imports DataAccessLayer
Imports TTHRCommonFunctions
Imports System.Web.UI
Imports System.Web.UI.WebControls
Imports System.Web.UI.HtmlControls
Imports System.Security.AccessControl

Partial Public Class UL_SuplBillUpdation_Add
    Inherits System.Web.UI.Page


#Region "Local Variables"
#End Region

#Region "Controls"
#End Region

#Region "Button Procedures"
    ''' <summary>
    ''' Saves the record, and on success reloads the controls and sets both clear flags so the next
    ''' ProcClearAction wipes key and non-key fields. It sets HdnErrMsgTxt to "-1" before asking
    ''' FnShowMsgPage for the "F" message.
    ''' </summary>
    Private Sub ProcDraftAction()
        Try
            Dim statRtn As Object
            statRtn = FnSaveValues()
            ' The result is compared as text; any value other than "-1", including an error code,
            ' takes the failure branch and shows the message page for the trimmed ToolTxt value.
            If statRtn <> "-1" Then
                '       'Error in saving...so display the error message and populate the hidden field
                FnShowMsgPage(ToolTxt.Value.Trim)
            Else
                FnRetriveFromDs()
                ' Prepends the current toolbar action to the hidden field, so ToolTxt "A" with an
                ' existing value "X" gives "A#X"; the same pattern is repeated in the other
                ' actions.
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
    ''' Loads history values but leaves both clear flags False, so a later clear keeps the loaded
    ''' fields; it ends by registering focus on txtGetIt.
    ''' </summary>
    Private Sub ProcGetHistoryAction()
        Try
            Dim statRtn As Object
            statRtn = FnGetHistoryValues()
            If statRtn <> "-1" Then
                '       'Error in retrieving data ,so display error message
                FnShowMsgPage(ToolTxt.Value.Trim)
            Else
                FnRetriveFromDs()
                HdnDynTlBrChange.Value = ToolTxt.Value & "#" & HdnDynTlBrChange.Value
                ViewState("ClrKeyFlds") = False
                ViewState("ClrNonKeyFlds") = False
                FnShowNonKeyFlds(False)
                FnEnableBtnCtls(True)
                ' SetFocus registers the "focus" startup script, and ProcClearAction skips its own
                ' first-control focus whenever that key is already registered in the request.
                SetFocus("txtGetIt")
            End If

        Catch
            Throw
        End Try
    End Sub

    ''' <summary>
    ''' Same flow as the history action, but it uses the default arguments of FnShowNonKeyFlds and
    ''' sets no focus.
    ''' </summary>
    Private Sub ProcGetDraftAction()
        Try
            Dim statRtn As Object
            statRtn = FnGetDraftValues()
            If statRtn <> "-1" Then
                '       'Error in retrieving data ,so display error message
                FnShowMsgPage(ToolTxt.Value.Trim)
            Else
                FnRetriveFromDs()
                HdnDynTlBrChange.Value = ToolTxt.Value & "#" & HdnDynTlBrChange.Value
                ViewState("ClrKeyFlds") = False
                ViewState("ClrNonKeyFlds") = False
                FnShowNonKeyFlds()
                FnEnableBtnCtls(True)
            End If
        Catch
            Throw
        End Try
    End Sub
    ''' <summary>
    ''' Loads unauthorised records and disables key and sub-key controls, while still enabling the
    ''' buttons, so the retrieved keys stay fixed.
    ''' </summary>
    Private Sub ProcGetUnauthorised()
        Try
            Dim statRtn As Object
            statRtn = FnGetUnauthorised()
            If statRtn <> "-1" Then
                '       'Error in retrieving data ,so display error message
                FnShowMsgPage(ToolTxt.Value.Trim)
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
    ''' Shares the save path of ProcDraftAction and differs only in the "AP" code passed to the
    ''' message page.
    ''' </summary>
    Private Sub ProcApprovalAction()
        Try
            Dim statRtn As Object
            statRtn = FnSaveValues()
            If statRtn <> "-1" Then
                '       'Error in saving...so display the error message and populate the hidden field
                FnShowMsgPage(ToolTxt.Value.Trim)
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
    ''' Same save path as the approval action, with the "R" message code.
    ''' </summary>
    Private Sub ProcRejectAction()

        Try
            Dim statRtn As Object
            statRtn = FnSaveValues()
            If statRtn <> "-1" Then
                '       'Error in saving...so display the error message and populate the hidden field
                FnShowMsgPage(ToolTxt.Value.Trim)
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
    ''' Same save path as the approval action, with the "CN" message code.
    ''' </summary>
    Private Sub ProcConfirmAction()

        Try
            Dim statRtn As Object
            statRtn = FnSaveValues()
            If statRtn <> "-1" Then
                '       'Error in confirming...so display the error message and populate the hidden field
                FnShowMsgPage(ToolTxt.Value.Trim)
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

    ''' <summary>
    ''' Unlike the save actions, success here neither reloads the controls nor changes the clear
    ''' flags; it only sets HdnErrMsgTxt and shows the "E" message.
    ''' </summary>
    Private Sub ProcExecuteAction()
        Try
            Dim statRtn As Object
            statRtn = FnExecuteValues() 'Function calling to insert a record into the table
            If statRtn <> "-1" Then
                '       'Error in insertion...so display the error message and populate the hidden field
                FnShowMsgPage(ToolTxt.Value.Trim)
            Else
                HdnErrMsgTxt.Value = "-1"
                FnShowMsgPage("E", True)
            End If
        Catch
            Throw
        End Try
    End Sub

    ''' <summary>
    ''' On success, reads the report URL from the first row of TBLCONTROLDEF in dsFlds, so that
    ''' table must hold at least one row.
    ''' </summary>
    Private Sub ProcPrintAction()
        Try
            Dim strURL As String
            Dim statRtn As Object

            statRtn = FnPrintValues()
            If statRtn <> "-1" Then
                '       'Error in printing...so display the error message and populate the hidden field
                FnShowMsgPage(ToolTxt.Value.Trim)
            Else
                Dim dr As DataRow
                dr = dsFlds.Tables("TBLCONTROLDEF").Rows(0)
                strURL = CType(dr.Item("URL"), String)
                ' Registers a client script that opens the URL in a popup window.
                ProcGenerateRpt(strURL)
                dr = Nothing
                FnFocusToFirstCtl()

            End If
        Catch
            Throw
        End Try

    End Sub

    ''' <summary>
    ''' Deletes and reloads, but leaves the clear flags as earlier actions set them.
    ''' </summary>
    Private Sub ProcDeleteAction()
        Try
            Dim statRtn As Object

            statRtn = FnDeleteValues()

            If statRtn <> "-1" Then
                '       'Error in deletion...so display the error message and populate the hidden field
                FnShowMsgPage(ToolTxt.Value.Trim)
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
    ''' Resets the page to an empty state: status-bar texts and stored column values, hidden menu,
    ''' both clear flags set, focus target and task group removed, then controls and dataset
    ''' cleared.
    ''' </summary>
    Private Sub ProcCancelAction()
        Try
            ' The parent-form controls are cleared only when this page is not a child page.
            If IsChildPage = False Then
                FnClearParentFrmCtls()
                FnClearParentFrmKeyCtls()
            End If

            sbRecStatus.InnerText = ""
            sbRecModifiedStatus.InnerText = ""
            sbModifiedBy.InnerText = ""
            sbModifiedDate.InnerText = ""
            FnChangeColValues("evRecStatus", "")
            FnChangeColValues("evRecModifiedStatus", "")
            FnChangeColValues("evModifiedBy", "")
            FnChangeColValues("evModifiedDate", "")
            Xml2.Visible = False
            ViewState("ClrKeyFlds") = True
            ViewState("ClrNonKeyFlds") = True
            ViewState("FocusToCtrl") = Nothing
            ' The session key is the page identifier (part 2 of HdnPageQryStrVal) joined to
            ' "PrntTlBarAXN", so page id "P1" clears "P1PrntTlBarAXN".
            Session(FnRetPageHdnVal(HdnPageQryStrVal.Value, 2) & "PrntTlBarAXN") = Nothing
            ViewState("OMTaskGroup") = Nothing
            FnChangeColValues("evTaskName", "")
            FnClearCtls()
            FnClearDataset()
            FnClearKeyCtls()
            FnShowNonKeyFlds(False)
        Catch
            Throw
        End Try
    End Sub
    ''' <summary>
    ''' Clears only what the preceding action flagged: key controls when ClrKeyFlds is True and
    ''' non-key controls when ClrNonKeyFlds is True.
    ''' </summary>
    Private Sub ProcClearAction()
        Try
            If ViewState("ClrKeyFlds") = True Then
                FnClearKeyCtls()
                If IsChildPage = False Then FnClearParentFrmKeyCtls()
                ' The first-key-control focus is used only if no "focus" script was registered
                ' earlier in the request, so an explicit SetFocus wins.
                If IsStartupScriptRegistered("focus") = False Then FnFocusToFirstKCtl()
            End If
            If ViewState("ClrNonKeyFlds") = True Then
                FnClearCtls()
                If IsChildPage = False Then FnClearParentFrmCtls()
                If IsStartupScriptRegistered("focus") = False Then FnFocusToFirstCtl()
            End If
            ' The dataset is cleared whatever the flags say.
            FnClearDataset()

        Catch
            Throw
        End Try
    End Sub

    ''' <summary>
    ''' Loads the record for editing and keeps all fields, since both flags are False.
    ''' </summary>
    Private Sub ProcEditAction()

        Try
            Dim statRtn As Object
            statRtn = FnRetValues()
            If statRtn <> "-1" Then
                '       'Error in retrieving data ,so display error message
                FnShowMsgPage(ToolTxt.Value.Trim)
            Else
                FnRetriveFromDs()
                ' For a modified record, "D|Y:" is placed after the "#". For example, ToolTxt "E"
                ' with an existing value "X" gives "E#D|Y:X" instead of "E#X".
                If FnRtnColValue("evRecModifiedStatus") = "Y" Then
                    HdnDynTlBrChange.Value = ToolTxt.Value & "#" & "D|Y:" & HdnDynTlBrChange.Value
                Else
                    HdnDynTlBrChange.Value = ToolTxt.Value & "#" & HdnDynTlBrChange.Value
                End If
                ViewState("ClrKeyFlds") = False
                ViewState("ClrNonKeyFlds") = False
                FnShowNonKeyFlds()
                FnEnableBtnCtls(True)
                ' When HDNDisableAll is "Y", the controls and sub-controls are disabled after the
                ' buttons are enabled, so only the buttons stay usable.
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
    ''' Prepares a new entry and keeps the key fields, while non-key fields are flagged for clearing
    ''' on the next ProcClearAction.
    ''' </summary>
    Private Sub ProcAddAction()
        Try
            Dim statRtn As Object
            statRtn = FnRetValues()
            If statRtn <> "-1" Then
                '       'Error in retrieving data ,so display error message
                FnShowMsgPage(ToolTxt.Value.Trim)
            Else
                ' Non-key controls are cleared before the dataset is loaded into them, so values
                ' left from an earlier record do not remain.
                If IsChildPage = False Then FnClearParentFrmCtls()
                FnClearCtls()
                FnRetriveFromDs()
                HdnDynTlBrChange.Value = ToolTxt.Value & "#" & HdnDynTlBrChange.Value
                ViewState("ClrKeyFlds") = False
                ViewState("ClrNonKeyFlds") = True
                FnShowNonKeyFlds()
                FnEnableBtnCtls(True)
            End If
        Catch
            Throw
        End Try
    End Sub

    Private Sub ProcMainPgOpenAction()
        Dim statRtn As Object
        Dim strCaptnSc As String
        Dim PageId As String
        Dim MenuPath As String
        Dim MenuId As String
        Dim Acr As String
        Dim Child As String

        Try
            MenuId = FnRetPageHdnVal(HdnPageQryStrVal.Value, 1)
            PageId = FnRetPageHdnVal(HdnPageQryStrVal.Value, 2)
            MenuPath = FnRetPageHdnVal(HdnPageQryStrVal.Value, 3)
            Acr = FnRetPageHdnVal(HdnPageQryStrVal.Value, 4)

            ' On failure, DoLdCMenu is set to "N". On success, column values and dataset fields
            ' are stored, DoLdCMenu is set to "Y", and the page continues into view mode.
            statRtn = FnRetValues()
            If statRtn <> "-1" Then
                '       'Error in retrieving data ,so display error message
                FnShowMsgPage(ToolTxt.Value.Trim)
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

    'This function handles the loading of page on view mode
    Private Sub ProcViewPgOpenAction()
        Try
            ' Forces the toolbar action to "V" before the toolbar script and the hidden-field
            ' prefix are built, so both reflect view mode.
            ToolTxt.Value = "V"
            FnChangeToPreTBAction()
            FnRetriveFromDs()
            HdnDynTlBrChange.Value = ToolTxt.Value & "#" & HdnDynTlBrChange.Value

            ViewState("ClrKeyFlds") = False
            ViewState("ClrNonKeyFlds") = False
            ' The first optional argument is omitted so its default applies, while the second is
            ' passed as False.
            FnShowNonKeyFlds(, False)
            FnEnableCtls(False)
            FnEnableSubCtls(False)
            FnEnableBtnCtls(True)
            SetFocus("txtGetIt")

        Catch
            Throw
        End Try

    End Sub

#End Region

#Region "Other Functions"
    'Function for altering the toolbar buttons when pre-toolbar in VIEW mode and STANDALONE mode of PGUL page
    Private Sub FnChangeToPreTBAction()
        ' Screen type comes from ViewState when it is set. Otherwise it is "Y" when the page has a
        ' child page and "N" when it does not.
        Try
            Dim strScrType As String
            Dim scr As String
            If ViewState("ScrType") <> Nothing Then
                strScrType = ViewState("ScrType")
            Else
                If blnHasChildPage = True Then
                    strScrType = "Y"
                Else
                    strScrType = "N"
                End If
            End If
            HdnScrType.Value = Trim(strScrType)
            ' The same trimmed value is passed to both objTB.Build and objTB.fnChangeTBBtn, and
            ' also stored in HdnScrType for the client.
            scr = "<SCRIPT language='javascript'>objTB.Build('" & Trim(strScrType) & "');objTB.fnChangeTBBtn('" & Trim(strScrType) & "');</SCRIPT>"
            ' Registered under a fixed key, so a second call in the same request does not add the
            ' script again.
            RegisterStartupScript("ChangeToPreTBAction", scr)
        Catch
            Throw
        End Try
    End Sub
    ''' <summary>
    ''' The client script focuses the element only if it is not disabled. It uses the shared "focus"
    ''' key, so only the first focus request in a request takes effect.
    ''' </summary>
    Private Sub SetFocus(ByVal ctrl As String)
        Try
            Dim strClientScript As String
            strClientScript = "<SCRIPT language='javascript'>if (document.getElementById('" & ctrl & "').disabled == false){document.getElementById('" & ctrl & "').focus()};</SCRIPT>"
            RegisterStartupScript("focus", strClientScript)

        Catch
            Throw
        End Try

    End Sub
    ''' <summary>
    ''' Wraps the given script text in script tags. The key depends on IsFromPB, so an "OMTask"
    ''' script and a "DefaultOMTask" script can both be registered in one request.
    ''' </summary>
    Private Sub ProcRegStartOMTask(ByVal strTaskGroup As String, Optional IsFromPB As Boolean = False)
        Try
            Dim strClientScript As String

            strClientScript = "<SCRIPT language='javascript'>" & strTaskGroup & "</SCRIPT>"
            If IsFromPB = False Then
                RegisterStartupScript("OMTask", strClientScript)
            Else
                RegisterStartupScript("DefaultOMTask", strClientScript)
            End If

        Catch
            Throw
        End Try
    End Sub

    ''' <summary>
    ''' Blanks seven columns in every row of TBLOMTASK in the passed dataset but keeps the rows
    ''' themselves. The table must exist.
    ''' </summary>
    Private Sub ProcClearOMTaskDS(ByRef dsFlds As DataSet)
        Try
            Dim icount As Integer
            Dim Datarow As DataRow
            For icount = 0 To dsFlds.Tables("TBLOMTASK").Rows.Count - 1
                Datarow = dsFlds.Tables("TBLOMTASK").Rows(icount)
                Datarow.Item("CTLID") = ""
                Datarow.Item("ENABLE") = ""
                Datarow.Item("VISIBLE") = ""
                Datarow.Item("READONLY") = ""
                Datarow.Item("ROWHIDE") = ""
                Datarow.Item("CLEARCTL") = ""
                Datarow.Item("FOCUSTOCTRL") = ""
                Datarow = Nothing
            Next
        Catch
            Throw
        End Try
    End Sub
    ''' <summary>
    ''' For each view row, sets the first PageCtlCaption of the matching DETAIL/Table node to the
    ''' row's Value. Rows without a matching node are skipped.
    ''' </summary>
    Private Sub ProcAsgnCaptn(ByRef xmlDoc As XmlDocument, ByVal DView As DataView)
        Dim StrPrefix As String = FnRetPageHdnVal(HdnPageQryStrVal.Value, 1)
        Dim xmlndPageCtlCaption As XmlNodeList
        Dim icount As Integer
        Dim strxpNode As String
        Dim xmlndparent As XmlNode

        Try
            For icount = 0 To DView.Count - 1
                ' Mid is one-based, so starting at prefix length plus 2 skips the prefix and one
                ' separator character. With prefix "M01", the name "M01_txtAmt" becomes "txtAmt".
                strxpNode = "DETAIL/Table[PageCtlName='" & Mid(CStr(DView(icount)("Name")), StrPrefix.Length + 2) & "']/PageCtlName"
                xmlndparent = xmlDoc.SelectSingleNode(strxpNode)

                If IsNothing(xmlndparent) = False Then
                    xmlndPageCtlCaption = xmlndparent.ParentNode.SelectNodes("PageCtlCaption")
                    If xmlndPageCtlCaption.Count > 0 Then
                        xmlndPageCtlCaption.Item(0).InnerText = DView(icount)("Value")
                    End If
                End If
            Next
        Catch
            Throw
        End Try
    End Sub

    Private Sub ProcChildMenu(ByVal StrToolTxt As String)
        Dim icount As Integer
        Dim intItemcnt As Integer
        Dim strMenuId As String
        Dim DsDataSetObj As New DataSet
        Dim DataRelationobj As DataRelation
        Dim xmlDoc As XmlDocument = New XmlDocument()
        Dim xmlString As String
        Dim strToday As Date
        Dim stradd As Object
        Dim ServerTime As TimeSpan
        Dim tdToday As Date
        Dim i As Integer

        Try
            ' The menu id comes from the MID query-string value when present, otherwise from part
            ' 1 of HdnPageQryStrVal.
            If Request.QueryString("MID") <> "" Then
                strMenuId = Request.QueryString("MID")
            Else
                strMenuId = FnRetPageHdnVal(HdnPageQryStrVal.Value, 1)
            End If

            ' The first argument is built from the user id, the page identifier and a date-time
            ' stamp.
            DsDataSetObj = ObjOmMgr.FnGetChildMnuDetl(Session("evUsrId") + FnRetPageHdnVal(HdnPageQryStrVal.Value, 2) + FnDateTimeStamp(Global_asax.DateFormat), StrToolTxt, Session("evUsrId"), strMenuId, Session("evJobRole"))

            DsDataSetObj.DataSetName = "menubars"
            ' The first table becomes "menus". If its first column is named "Exit", the menu is
            ' hidden and the routine returns.
            If DsDataSetObj.Tables.Count > 0 Then
                DsDataSetObj.Tables(0).TableName = "menus"
                If DsDataSetObj.Tables(0).Columns(0).ColumnName = "Exit" Then
                    Xml2.Visible = False
                    Exit Sub
                End If
            End If
            ' An empty second table also hides the menu. Otherwise a nested relation on the first
            ' columns of both tables makes each menu's items appear inside it in the XML.
            If DsDataSetObj.Tables.Count > 1 Then
                If DsDataSetObj.Tables(1).Rows.Count = 0 Then
                    Xml2.Visible = False
                    Exit Sub
                End If
                DsDataSetObj.Tables(1).TableName = "items"
                DataRelationobj = New DataRelation("items", _
                    DsDataSetObj.Tables(0).Columns(0), DsDataSetObj.Tables(1).Columns(0), _
                    True)
                DsDataSetObj.Relations.Add(DataRelationobj)
                DataRelationobj.Nested = True
            End If



            ' Renames tables 1 to n-1 as items1, items2 and so on; the relation added above stays
            ' attached to the renamed table. Each table is linked from its second column to the
            ' next table's first column, so with three tables items2 rows nest under items1 rows.
            For intItemcnt = 1 To DsDataSetObj.Tables.Count - 1
                DsDataSetObj.Tables(intItemcnt).TableName = "items" & intItemcnt

                If intItemcnt + 1 <= (DsDataSetObj.Tables.Count - 1) Then
                    DataRelationobj = New DataRelation("items" & intItemcnt, _
                        DsDataSetObj.Tables(intItemcnt).Columns(1), DsDataSetObj.Tables(intItemcnt + 1).Columns(0), _
                         True)
                    DsDataSetObj.Relations.Add(DataRelationobj)
                    DataRelationobj.Nested = True
                End If
            Next

            ' GetXml writes numbered element names. Replacing them with plain <items> gives the
            ' same tag at every nesting depth, so "<items2>" becomes "<items>".
            xmlString = DsDataSetObj.GetXml
            If DsDataSetObj.Tables.Count > 1 Then
                For i = 1 To DsDataSetObj.Tables.Count - 1
                    xmlString = Replace(xmlString, ("<items" & i & ">"), "<items>")
                    xmlString = Replace(xmlString, ("</items" & i & ">"), "</items>")
                Next
            End If
            ' The XML is loaded and shown only when the dataset has at least one table.
            If DsDataSetObj.Tables.Count > 0 Then
                xmlDoc.LoadXml(xmlString)

                Xml2.Document = xmlDoc
                Xml2.Visible = True
            End If


        Catch
            Throw
        End Try

    End Sub
    Private Sub ProcGenerateRpt(ByVal StrReportPath As String)
        Try
            ' Backslashes are doubled so the JavaScript string literal keeps them; a path "a\b" is
            ' written as 'a\\b' and evaluates back to a\b in the browser.
            StrReportPath = StrReportPath.Replace("\", "\\")
            ' The fixed window name "OpenReport" makes later reports load into the same popup
            ' window.
            Dim strClientScript As String = "<script language='javascript'>window.open('" & StrReportPath & "','OpenReport','width=450,height=400,menubar=yes,resizable=yes,status=no,location=no,titlebar=no,scrollbars=yes,modal=yes')</script>"
            RegisterStartupScript("OpenReport", strClientScript)
        Catch
            Throw
        End Try
    End Sub
#End Region

End Class
