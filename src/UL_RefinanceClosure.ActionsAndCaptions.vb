' Handles the server side of the toolbar actions (print, delete, cancel, clear, edit, add, and
' opening the main or view page) and the script and caption helpers they use. Most actions call a
' data routine and treat any result other than "-1" as failure: they show the message page for the
' current toolbar action and stop. On success they reload controls from the dataset and put the
' action code in front of HdnDynTlBrChange. The ClrKeyFlds and ClrNonKeyFlds view-state flags set
' by edit, add, view and cancel decide what a later clear wipes. Client behaviour comes from
' startup scripts registered under fixed keys, and a second registration under the same key in one
' request is ignored.
Imports System.Data
Imports System.IO
Imports System.Data.OleDb
Imports System.Xml
Imports OM_CustInfo
Imports DAL_CustInfo
Imports TTConstants



Partial Public Class UL_RefinanceClosure
    Inherits System.Web.UI.Page


    Private Sub ProcPrintAction()
        Dim RptPath As Object
        Dim drPrintPathDtl As DataRow

        Try
            'Retrieving report path from database for printing
            RptPath = FnPrintValues()
            ' Only "-1" counts as success; any other return shows the message page and skips the
            ' report.
            If RptPath <> "-1" Then
                FnShowMsgPage(ToolTxt.Value.Trim)
                Exit Try
            End If

            ' Rows(0) needs at least one TBLCONTROLDEF row; an empty table throws, and the Catch
            ' rethrows it.
            drPrintPathDtl = dsFlds.Tables("TBLCONTROLDEF").Rows(0)
            ProcGenerateRpt(drPrintPathDtl.Item("URL"))

            'Setting focus to first non-key control
            FnFocusToFirstCtl()
        Catch
            Throw
        End Try
    End Sub

    Private Sub ProcDeleteAction()
        Dim RtnVal As Object

        Try
            'Deleting from database
            RtnVal = FnDeleteValues()
            ' Same success rule as printing: anything but "-1" ends the delete with the message
            ' page.
            If RtnVal <> "-1" Then
                FnShowMsgPage(ToolTxt.Value.Trim)
                Exit Try
            End If

            FnRetriveFromDs()

            ' Puts the action code and "#" before the existing value, so action "D" and prior
            ' value "X" give "D#X".
            HdnDynTlBrChange.Value = ToolTxt.Value + "#" + HdnDynTlBrChange.Value

            ' Sets the hidden error field to "-1" before the message page is shown for action "D".
            HdnErrMsgTxt.Value = "-1"
            'To show toolbar as per record modification status
            FnShowMsgPage("D", True)
        Catch
            Throw
        End Try
    End Sub

    Private Sub ProcCancelAction()
        Try
            Dim blnIsNotChildPage As Boolean

            'Clearing parent form controls
            blnIsNotChildPage = Not IsChildPage
            ' Parent form controls are cleared only when this page is not a child page.
            If blnIsNotChildPage = True Then
                FnClearParentFrmCtls()
                FnClearParentFrmKeyCtls()
            End If

            'Clearing child window controls
            sbRecStatus.InnerText = ""
            sbRecModifiedStatus.InnerText = ""
            sbModifiedBy.InnerText = ""
            sbModifiedDate.InnerText = ""
            FnChangeColValues("evRecStatus", "", False)
            FnChangeColValues("evRecModifiedStatus", "", False)
            FnChangeColValues("evModifiedBy", "", False)
            FnChangeColValues("evModifiedDate", "", False)

            'Clearing JavaScript Xml data
            Xml2.Visible = False

            'Assigning view states for clearing controls and focus
            ViewState("ClrKeyFlds") = True
            ViewState("ClrNonKeyFlds") = True
            ViewState("FocusToCtrl") = Nothing
            ' The session key is the screen code followed by "PrntTlBarAXN", so only this screen's
            ' stored parent toolbar action is removed.
            Session(FnRetPageHdnVal(HdnPageQryStrVal.Value, BaseTaskInfoOrder.TaskScreenCode) & "PrntTlBarAXN") = Nothing


            'Clearing hidden fields
            ViewState("OMTaskGroup") = ViewState("DefaultOMTask")

            ' The flag variable is reused here: it now means that a default task group is stored,
            ' not that this is not a child page.
            blnIsNotChildPage = ViewState("OMTaskGroup") <> Nothing
            If blnIsNotChildPage = True Then
                ' Passing True registers the script under "DefaultOMTask" rather than "OMTask".
                ProcRegStartOMTask(ViewState("OMTaskGroup"), True)
            End If

            FnChangeColValues("evTaskName", "")

            'Clearing dataset, controls and disabling controls
            FnClearCtls()
            FnClearDataset()
            FnClearKeyCtls()
            FnShowNonKeyFlds(False)
        Catch
            Throw
        End Try
    End Sub

    Private Sub ProcClearAction()
        Try
            'Clearing key fields
            If ViewState("ClrKeyFlds") = True Then
                FnClearKeyCtls()
                If IsChildPage = False Then FnClearParentFrmKeyCtls()

                'Setting focus to first key control
                If IsStartupScriptRegistered("focus") = False Then
                    FnFocusToFirstKCtl()
                End If
            End If

            'Clearing non key fields
            If ViewState("ClrNonKeyFlds") = True Then
                FnClearCtls()
                If IsChildPage = False Then FnClearParentFrmCtls()

                'Setting focus to first non-key control
                If IsStartupScriptRegistered("focus") = False Then
                    FnFocusToFirstCtl()
                End If
            End If
            ' The dataset is cleared even when neither flag is set.
            FnClearDataset()
        Catch
            Throw
        End Try
    End Sub

    Private Sub ProcEditAction()
        Dim RtnVal As Object

        Try
            RtnVal = FnRetValues()

            If RtnVal <> "-1" Then
                FnShowMsgPage(ToolTxt.Value.Trim)
                Exit Try
            End If

            FnRetriveFromDs()

            ' A modified record inserts "D|Y:" after the "#". With action "E" and prior value "X"
            ' this gives "E#D|Y:X"; otherwise it gives "E#X".
            If FnRtnColValue("evRecModifiedStatus") = "Y" Then
                HdnDynTlBrChange.Value = ToolTxt.Value + "#" + "D|Y:" + HdnDynTlBrChange.Value
            Else
                HdnDynTlBrChange.Value = ToolTxt.Value + "#" + HdnDynTlBrChange.Value
            End If

            'Assigning view states for clearing controls
            ViewState("ClrKeyFlds") = False
            ViewState("ClrNonKeyFlds") = False

            'Enabling toolbar buttons and textboxes, and setting focus to first non-key textbox 
            FnShowNonKeyFlds(True)
            FnEnableBtnCtls(True)
        Catch
            Throw
        End Try
    End Sub

    Private Sub ProcAddAction()
        Dim RtnVal As Object

        Try
            RtnVal = FnRetValues()
            If RtnVal <> "-1" Then
                FnShowMsgPage(ToolTxt.Value.Trim)
                Exit Try
            End If

            ' Parent and local non-key controls are cleared before the reload, so an add starts
            ' from empty fields.
            If IsChildPage = False Then FnClearParentFrmCtls()

            FnClearCtls()
            FnRetriveFromDs()

            HdnDynTlBrChange.Value = ToolTxt.Value + "#" + HdnDynTlBrChange.Value

            'Assigning view states for clearing controls
            ViewState("ClrKeyFlds") = False
            ViewState("ClrNonKeyFlds") = True

            'Enabling toolbar buttons and textboxes, and setting focus to first non-key textbox 
            FnShowNonKeyFlds(True)
            FnEnableBtnCtls(True)
        Catch
            Throw
        End Try
    End Sub

    Private Sub ProcMainPgOpenAction()
        Dim StrMdCode As String
        Dim StrScCode As String
        Dim StrMdPath As String
        Dim StrAcr As String
        Dim RtnVal As Object

        Try
            ' All four query values come from the same hidden field, looked up by their task-info
            ' positions.
            StrMdCode = FnRetPageHdnVal(HdnPageQryStrVal.Value, BaseTaskInfoOrder.TaskModuleCode)
            StrScCode = FnRetPageHdnVal(HdnPageQryStrVal.Value, BaseTaskInfoOrder.TaskScreenCode)
            StrMdPath = FnRetPageHdnVal(HdnPageQryStrVal.Value, BaseTaskInfoOrder.TaskPath)
            StrAcr = FnRetPageHdnVal(HdnPageQryStrVal.Value, BaseTaskInfoOrder.TaskAction)

            RtnVal = FnRetValues()
            If RtnVal <> "-1" Then
                FnShowMsgPage(ToolTxt.Value.Trim)
                ' DoLdCMenu records whether the open succeeded: "N" here, "Y" after the data is
                ' stored.
                Me.ViewState("DoLdCMenu") = "N"
                Exit Try
            End If

            AsgnEntColintoStorage()
            AsgnDsfldsintoSession()
            Me.ViewState("DoLdCMenu") = "Y"

            If IsChildPage = True Then
                ' Redirect with False does not end the response at this point. Child pages add
                ' CHILD=YES to the same four parameters.
                Response.Redirect(StrOpenPageName & "?ACR=" & StrAcr & "&MID=" & StrMdCode & "&SCR=" & StrScCode & "&MPT=" & StrMdPath & "&CHILD=YES", False)
            Else
                Response.Redirect(StrOpenPageName & "?ACR=" & StrAcr & "&MID=" & StrMdCode & "&SCR=" & StrScCode & "&MPT=" & StrMdPath, False)
            End If
        Catch
            Throw
        End Try
    End Sub

    Private Sub ProcViewPgOpenAction()
        Try
            ' The action is forced to "V" before the toolbar string is built, so HdnDynTlBrChange
            ' starts with "V#".
            ToolTxt.Value = "V"
            FnChangeToPreTBAction()
            FnRetriveFromDs()
            HdnDynTlBrChange.Value = ToolTxt.Value + "#" + HdnDynTlBrChange.Value

            'Assigning view states for clearing controls
            ViewState("ClrKeyFlds") = False
            ViewState("ClrNonKeyFlds") = False

            'Enabling toolbar buttons, disabling fields and setting focus to GetIt button
            FnShowNonKeyFlds(True, False)
            FnEnableCtls(False)
            FnEnableSubCtls(False)
            FnEnableBtnCtls(True)
            SetFocus("txtGetIt")
        Catch
            Throw
        End Try
    End Sub

    Private Sub FnChangeToPreTBAction()
        Try
            Dim StrPreTBScript As String
            Dim StrScrType As String

            ' A stored screen type wins. Otherwise it is "Y" when the page has a child page and
            ' "N" when it does not.
            If Me.ViewState("ScrType") <> Nothing Then
                StrScrType = Me.ViewState("ScrType")
            Else
                If blnHasChildPage = True Then
                    StrScrType = "Y"
                Else
                    StrScrType = "N"
                End If
            End If
            HdnScrType.Value = Trim(StrScrType)

            ' The same screen type value is kept in HdnScrType and passed to both toolbar script
            ' calls.
            StrPreTBScript = "<SCRIPT language='javascript'>objTB.Build('" & Trim(StrScrType) & "');objTB.fnChangeTBBtn('" & Trim(StrScrType) & "');</SCRIPT>"
            RegisterStartupScript("ChangeToPreTBAction", StrPreTBScript)
        Catch
            Throw
        End Try
    End Sub

    Private Sub SetFocus(ByVal ctrl As String)
        Try
            Dim StrFocusScript As String

            ' The control's id goes into the script unescaped, and focus is set only if the
            ' element is not disabled on the client.
            StrFocusScript = "<SCRIPT language='javascript'>" & _
                              "if (document.getElementById('" & ctrl & "').disabled == false){document.getElementById('" & ctrl & "').focus()};" & _
                              "</SCRIPT>"
            ' The key "focus" is the one ProcClearAction tests, so the first focus request in a
            ' request wins.
            RegisterStartupScript("focus", StrFocusScript)
        Catch
            Throw
        End Try
    End Sub

    Private Sub ProcRegStartOMTask(ByVal strTaskGroup As String, Optional ByVal IsFromPB As Boolean = False)
        Dim strStartScript As String

        Try
            ' strTaskGroup is used as the script body as given; the key depends on IsFromPB, so
            ' the default script and a normal task script can both be registered.
            strStartScript = "<SCRIPT language='javascript'>" & strTaskGroup & "</SCRIPT>"
            If IsFromPB = False Then
                RegisterStartupScript("OMTask", strStartScript)
            Else
                RegisterStartupScript("DefaultOMTask", strStartScript)
            End If
        Catch
            Throw
        End Try
    End Sub

    Private Sub ProcClearOMTaskDS(ByRef dsFlds As DataSet)
        Dim intCount As Integer
        Dim intRowCount As Integer
        Dim dRow As DataRow

        Try
            ' With no rows the upper bound is -1 and the loop does not run.
            intRowCount = dsFlds.Tables("TBLOMTASK").Rows.Count - 1

            'Clearing OMTASK dataset
            For intCount = 0 To intRowCount
                ' Rows are kept but their control settings are blanked to empty strings, leaving
                ' TBLOMTASK's row count unchanged.
                dRow = dsFlds.Tables("TBLOMTASK").Rows(intCount)
                dRow.Item("CTLID") = ""
                dRow.Item("ENABLE") = ""
                dRow.Item("VISIBLE") = ""
                dRow.Item("READONLY") = ""
                dRow.Item("ROWHIDE") = ""
                dRow.Item("CLEARCTL") = ""
                dRow.Item("FOCUSTOCTRL") = ""
            Next
        Catch
            Throw
        End Try
    End Sub

    Private Sub ProcAsgnCaptn(ByRef xmlDoc As XmlDocument, ByVal DView As DataView)
        Dim StrPrefix As String
        Dim xmlNodeCol As XmlNodeList
        Dim xmlSingleNode As XmlNode
        Dim StrSearchString As String

        Try
            StrPrefix = FnRetPageHdnVal(HdnPageQryStrVal.Value, 1)

            For intCount As Integer = 0 To DView.Count - 1
                ' Mid is 1-based, and starting at prefix length plus 2 drops the prefix and one
                ' separator character. With prefix "ABC", name "ABC_txtName" becomes "txtName".
                StrSearchString = "DETAIL/Table[PageCtlName='" & Mid(DView(intCount).Item("Name"), StrPrefix.Length + 2) & "']/PageCtlName"

                xmlSingleNode = xmlDoc.SelectSingleNode(StrSearchString)
                If IsNothing(xmlSingleNode) = False Then
                    ' Only the first PageCtlCaption under the matched Table node takes the value;
                    ' names with no matching node are skipped.
                    xmlNodeCol = xmlSingleNode.ParentNode.SelectNodes("PageCtlCaption")
                    If xmlNodeCol.Count > 0 Then xmlNodeCol.Item(0).InnerText = DView(intCount).Item("Value")
                End If
            Next
        Catch
            Throw
        End Try
    End Sub

    Private Sub ProcGenerateRpt(ByVal StrReportPath As String)
        Dim StrOpenRptScript As String

        Try
            ' Backslashes are doubled so they survive inside the JavaScript string: "C:\Rpt\a.rpt"
            ' becomes "C:\\Rpt\\a.rpt".
            StrReportPath = StrReportPath.Replace("\", "\\")

            StrOpenRptScript = "<script language='javascript'>" & _
                                  "window.open('" & StrReportPath & "','OpenReport','width=450,height=400,menubar=yes,resizable=yes,status=no,location=no,titlebar=no,scrollbars=yes,modal=yes')" & _
                                "</script>"
            RegisterStartupScript("OpenReport", StrOpenRptScript)
        Catch
            Throw
        End Try
    End Sub

    Private Sub ProcAsgnValToCaptn(ByRef xmlDoc As XmlDocument)
        Dim StrMenuId As String

        Try
            StrMenuId = FnRetPageHdnVal(HdnPageQryStrVal.Value, 1)
        Catch
            Throw
        End Try
    End Sub

End Class
