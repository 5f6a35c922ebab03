Imports System.IO
Imports System.Data
Imports System.Web.UI
Imports System.Web.UI.WebControls
Imports System.Math
Imports System.Data.OleDb
Imports System.Xml
Imports System.Xml.XPath
Imports System.Web
Imports System.Web.Services
Imports System.Web.Services.Protocols
Imports System.Security.Cryptography
Imports System.Web.UI.HtmlControls
Imports WELNONOFRW.FRW
Imports WELNONO.FRW


Partial Public Class UL_LON_ReVal_Data
    Inherits System.Web.UI.Page

    Private Sub ProcCancelAction()
        Try

            If IsChildPage = False Then
                'logic for parent to child screen
                FnClearParentFrmCtls()
                FnClearParentFrmKeyCtls()
            End If

            'Reset the Errormessage
            sbRecStatus.InnerText = ""
            sbRecModifiedStatus.InnerText = ""
            sbModifiedBy.InnerText = ""
            sbModifiedDate.InnerText = ""
            'Set the RecStatus to value '' to show a new record
            FnChangeColValues("evRecStatus", "", False)
            'Set the RecModifiedStatus to value '' to show a new record
            FnChangeColValues("evRecModifiedStatus", "", False)
            'Set the ModifiedBy to value '' to show a new record
            FnChangeColValues("evModifiedBy", "", False)
            'Set the ModifiedDate to value '' to show a new record
            FnChangeColValues("evModifiedDate", "", False)
            Xml2.Visible = False
            'Assigning value to Viewstate to clear key fields and subscreen errors also
            Me.ViewState("ClrKeyFlds") = True
            ' Both flags True make ProcClearAction blank key and non-key controls.
            Me.ViewState("ClrNonKeyFlds") = True
            Me.ViewState("FocusToCtrl") = Nothing
            'reset initial sequence to top after CANCEL
            Session(FnRetPageHdnVal(Me.HdnPageQryStrVal.Value, 2) & "PrntTlBarAXN") = Nothing

            ' The task group falls back to the default. It is registered only when that default is
            ' set, under the "DefaultOMTask" key.
            Me.ViewState("OMTaskGroup") = Me.ViewState("DefaultOMTask")
            If Me.ViewState("OMTaskGroup") <> Nothing Then
                'Register Javascript code for om.run("OperativeAction")
                ProcRegStartOMTask(Me.ViewState("OMTaskGroup"), True)
            End If

            FnChangeColValues("evTaskName", "")

            ' Controls, dataset and key controls are cleared before the non-key fields are hidden.
            FnClearCtls()
            FnClearDataset()
            FnClearKeyCtls()
            FnShowNonKeyFlds(False, True)

        Catch
            Throw
        End Try
    End Sub

    'Description:Procesure is called to clear the controls/EntCols/DS based on key/NKey ctls ->according to action
    Private Sub ProcClearAction()
        Try
            'Check wheather to clear only key ctls or non-key ctls or both
            If Me.ViewState("ClrKeyFlds") = True Then
                'If true then ..KeyCtls should be blanked
                FnClearKeyCtls()
                If IsChildPage = False Then
                    'logic for parent to child screen
                    FnClearParentFrmKeyCtls()
                End If
                ' Only the first script registered under the key "focus" is kept. A focus request
                ' made earlier in this postback therefore wins over the first-key-control default.
                If IsStartupScriptRegistered("focus") = False Then
                    'Set the focus
                    FnFocusToFirstKCtl()
                End If
            End If
            'Clear the non-key ctls based on action
            If Me.ViewState("ClrNonKeyFlds") = True Then
                'If true then ..Non-KeyCtls should be blanked
                FnClearCtls()
                If IsChildPage = False Then
                    'logic for parent to child screen
                    FnClearParentFrmCtls()
                End If
                ' Checked again because FnFocusToFirstKCtl above may already have claimed the
                ' "focus" key, which leaves key-field focus ahead of non-key focus.
                If IsStartupScriptRegistered("focus") = False Then
                    'Set the focus
                    FnFocusToFirstCtl()
                End If
            End If
            'Clear the Dataset
            FnClearDataset()

        Catch
            Throw
        End Try
    End Sub

    'Description:Procesure is called to set the field for Edit actions
    Private Sub ProcEditAction()
        'Return value
        Dim strParamValue As Object
        Try
            'Call the component to retrieve values and populate the dataset
            strParamValue = FnRetValues()

            'Retrieval failed 
            If strParamValue <> "-1" Then


                ' Any result other than "-1" is treated as failure. The message page is shown for
                ' the current toolbar action and nothing below runs, so the controls and flags
                ' keep their prior state.
                FnShowMsgPage(Me.ToolTxt.Value.Trim)
                Exit Sub

            End If
            'set the dataset in to the ctls
            FnRetriveFromDs()
            If FnRtnColValue("evRecModifiedStatus") = "Y" Then
                ' The toolbar string is the action, "#", then the previous value. The "D|Y:"
                ' segment is inserted only when evRecModifiedStatus is "Y". With ToolTxt "E" and
                ' an old value "X", this gives "E#D|Y:X".
                Me.HdnDynTlBrChange.Value = Me.ToolTxt.Value & "#" & "D|Y:" & Me.HdnDynTlBrChange.Value
            Else
                Me.HdnDynTlBrChange.Value = Me.ToolTxt.Value & "#" & Me.HdnDynTlBrChange.Value
            End If
            'Show the hidden ctls
            Me.ViewState("ClrKeyFlds") = False
            Me.ViewState("ClrNonKeyFlds") = False
            FnShowNonKeyFlds(True)
            'Enable the Ctls
            FnEnableBtnCtls(True)

        Catch
            Throw
        End Try
    End Sub

    'Description:Procesure is called to set the field for Add actions
    Private Sub ProcAddAction()
        'Return value
        Dim strParamValue As Object
        'Call the component to retrieve values and populate the dataset
        Try
            strParamValue = FnRetValues()

            'Retrieval failed 
            If strParamValue <> "-1" Then


                ' As in edit, anything but "-1" stops the add before any controls are cleared.
                FnShowMsgPage(Me.ToolTxt.Value.Trim)
                Exit Sub

            End If
            If IsChildPage = False Then
                'logic for parent to child screen
                FnClearParentFrmCtls()
            End If

            FnClearCtls()

            'set the dataset in to the ctls
            FnRetriveFromDs()

            Me.HdnDynTlBrChange.Value = Me.ToolTxt.Value & "#" & Me.HdnDynTlBrChange.Value

            Me.ViewState("ClrKeyFlds") = False
            ' Add keeps the key fields that were entered but lets ProcClearAction blank the
            ' non-key fields. Edit sets both flags False.
            Me.ViewState("ClrNonKeyFlds") = True
            'Show the Non-key ctls for 'New' entry
            FnShowNonKeyFlds(True)
            'Enable the Ctls
            FnEnableBtnCtls(True)

        Catch
            Throw
        End Try
    End Sub

    'Description:Procesure is called to open any page when clicked on any links in mainscreen
    Private Sub ProcMainPgOpenAction()
        'declaration and initialization
        Dim strChildACR As String
        Dim strChildModId As String
        Dim strChildMPT As String
        Dim strChildScrName As String
        Try
            'Storing module id and Menu id before retriving the Query string value
            strChildModId = FnRetPageHdnVal(Me.HdnPageQryStrVal.Value, 1)
            strChildScrName = FnRetPageHdnVal(Me.HdnPageQryStrVal.Value, 2)
            strChildMPT = FnRetPageHdnVal(Me.HdnPageQryStrVal.Value, 3)
            strChildACR = FnRetPageHdnVal(Me.HdnPageQryStrVal.Value, 4)

            Dim strParamValue
            'Call the component to retrieve values and populate the dataset
            strParamValue = FnRetValues()

            'Retrieval failed 
            If strParamValue <> "-1" Then
                FnShowMsgPage(Me.ToolTxt.Value.Trim)
                ' "N" on failure and "Y" on success record whether the context menu should load.
                ViewState("DoLdCMenu") = "N"
                Exit Sub
            End If
            'Assign Entcols into storage object
            AsgnEntColintoStorage()
            'Assign DataSet into Session object
            AsgnDsfldsintoSession()
            ViewState("DoLdCMenu") = "Y"
            Dim strFileNo As String

            ' TXTAcctID must derive from TextBox, or this cast throws InvalidCastException.
            strFileNo = CType(TXTAcctID, TextBox).Text

            If IsChildPage = True Then
                ' Passing False to Response.Redirect keeps the response from ending here, so no
                ' ThreadAbortException is raised inside this Try and rethrown by the Catch. A
                ' child page gets CHILD=YES and no file number; a parent page passes the file
                ' number as File.
                Response.Redirect(StrOpenPageName & "?ACR=" & strChildACR & "&MID=" & strChildModId & "&SCR=" & strChildScrName & "&MPT=" & strChildMPT & "&CHILD=YES", False)
            Else
                Response.Redirect(StrOpenPageName & "?ACR=" & strChildACR & "&MID=" & strChildModId & "&SCR=" & strChildScrName & "&MPT=" & strChildMPT & "&File=" & strFileNo, False)
            End If
        Catch
            Throw
        End Try
    End Sub

    'Description:Procesure is called to set the field for View actions

    Private Sub ProcViewPgOpenAction()

        Try

            ' "V" is set first, so the toolbar build and the HdnDynTlBrChange value below both use
            ' the view action.
            Me.ToolTxt.Value = "V"

            FnChangeToPreTBAction()
            'set the dataset in to the ctls
            FnRetriveFromDs()


            Me.HdnDynTlBrChange.Value = Me.ToolTxt.Value & "#" & Me.HdnDynTlBrChange.Value
            Me.ViewState("ClrKeyFlds") = False
            Me.ViewState("ClrNonKeyFlds") = False
            'Show the Non-key ctls
            FnShowNonKeyFlds(True, False)
            ' In view mode the data controls are disabled. Focus goes to txtGetIt instead, and the
            ' focus script skips it if it is disabled.
            FnEnableCtls(False)
            'Disable buttons,links and combos
            FnEnableSubCtls(False)
            'Enable the Ctls
            FnEnableBtnCtls(True)
            SetFocus("txtGetIt")
        Catch
            Throw
        End Try
    End Sub

    'Description:Procesure is called to display the templates based on action
    Private Sub FnChangeToPreTBAction()
        Dim strToRun As String
        Dim strScreenType As String
        Try

            'Fix for TT-1717 >>
            'If screen contains Tabs means, then SCRTYPE = Y and does tabs related actions. Otherwise SCRTYPE = N and does rest of actions

            'If Screen Property is not null then it overrides the screen type

            If Me.ViewState("ScrType") <> Nothing Then
                ' A screen type kept in ViewState overrides the default. Otherwise it is "Y" when
                ' the page has a child page and "N" when it does not.
                strScreenType = Me.ViewState("ScrType")
            ElseIf blnHasChildPage = True Then
                strScreenType = "Y"
            Else
                strScreenType = "N"
            End If

            ' The hidden field holds the same value that is passed to the client toolbar build.
            Me.HdnScrType.Value = Trim(strScreenType)
            'Passing the necessary actions to the clientside function which actually builds the toolbar
            strToRun = "<SCRIPT language='javascript'>objTB.Build('" & Trim(strScreenType) & "');objTB.fnChangeTBBtn('" & Trim(strScreenType) & "');</SCRIPT>"
            RegisterStartupScript("ChangeToPreTBAction", strToRun)
            'Fix for TT-1717 <<
        Catch
            Throw
        End Try
    End Sub

    Private Sub SetFocus(ByVal ctrl As String)
        Dim StrFocus As String
        Try
            ' The control is focused only when it is not disabled. A disabled element cannot take
            ' focus.
            StrFocus = "<SCRIPT language='javascript'>if (document.getElementById('" & ctrl & "').disabled == false){document.getElementById('" & ctrl & "').focus()};</SCRIPT>"
            RegisterStartupScript("focus", StrFocus)
        Catch
            Throw
        End Try
    End Sub

    '------------------------------------------------------------------------

    '5. REBUILD THE MENU
    '        a. Call the RegisterStartupScript method                     

    '------------------------------------------------------------------------
    'Description:Procesure is called to rebuild the dynamic menubasde on OM
    Private Sub ProcRegStartOMTask(ByVal strTaskGroup As String, Optional ByVal IsFromPB As Boolean = False)
        Dim strScript As String
        Try
            ' strTaskGroup is inserted as raw script text.
            strScript = "<SCRIPT language='javascript'>" & strTaskGroup & "</SCRIPT>"
            ' Separate keys let a default task and another task both be registered in one request.
            If IsFromPB = False Then
                RegisterStartupScript("OMTask", strScript)
            Else
                RegisterStartupScript("DefaultOMTask", strScript)
            End If
        Catch
            Throw
        End Try
    End Sub

    'Description:Procesure is called to clear the OM task rows of the dataset
    Private Sub ProcClearOMTaskDS(ByRef dsFlds As DataSet)

        Try
            Dim intCols As Integer
            ' The rows are kept and only these seven columns are blanked. An empty TBLOMTASK table
            ' leaves the loop with nothing to do.
            For intCols = 0 To dsFlds.Tables("TBLOMTASK").Rows.Count - 1
                With dsFlds.Tables("TBLOMTASK").Rows(intCols)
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

    Private Sub ProcAsgnCaptn(ByRef xmlDoc As XmlDocument, ByVal DView As DataView)
        Dim strPrefix As String = FnRetPageHdnVal(HdnPageQryStrVal.Value, 1)
        Try
            Dim strXpath As String
            Dim intCount As Integer
            Dim xmlnd As XmlNode
            Dim xmlNdLst As XmlNodeList

            For intCount = 0 To DView.Count - 1
                strXpath = "DETAIL/Table[PageCtlName='" + Mid(DView(intCount)("Name"), strPrefix.Length + 2) + "']/PageCtlName"

                xmlnd = xmlDoc.SelectSingleNode(strXpath)
                If Not IsNothing(xmlnd) Then
                    xmlNdLst = xmlnd.ParentNode.SelectNodes("PageCtlCaption")
                    ' Only the first PageCtlCaption under the matched node is replaced. Names with
                    ' no matching node are skipped.
                    If xmlNdLst.Count > 0 Then
                        xmlNdLst.Item(0).InnerText = DView(intCount)("Value")

                    End If
                End If

            Next
        Catch
            Throw
        End Try
    End Sub

    Private Sub ProcGenerateRpt(ByVal StrReportPath As String)
        Dim strScript As String
        Try
            ' Backslashes are doubled so they survive inside the single-quoted JavaScript string.
            ' For example, "a\b" becomes "a\\b".
            StrReportPath = StrReportPath.Replace("\", "\\")
            strScript = "<script language='javascript'>window.open('" & StrReportPath & "','OpenReport','width=450,height=400,menubar=yes,resizable=yes,status=no,location=no,titlebar=no,scrollbars=yes,modal=yes')</script>"
            ' Only one report window script is registered per request under "OpenReport".
            RegisterStartupScript("OpenReport", strScript)
        Catch
            Throw
        End Try

    End Sub

    Private Sub ProcAsgnValToCaptn(ByRef xmlDoc As XmlDocument)

        Try
            Dim strScrCode As String
            ' The first field of HdnPageQryStrVal is the prefix for each caption resource key,
            ' such as the code followed by "_PGCaption".
            strScrCode = FnRetPageHdnVal(Me.HdnPageQryStrVal.Value, 1)

            LTXTPGCaption.Text = FnAsgnCaptn(xmlDoc, "Re- Validation", "PGCaption", objTdll.FNReadResource(strScrCode & "_PGCaption", strlang, "CAPTION"))
            LTXTBrID.Text = FnAsgnCaptn(xmlDoc, "Branch ID", "BrID", objTdll.FNReadResource(strScrCode & "_BrID", strlang, "CAPTION"))
            LTXTAcctID.Text = FnAsgnCaptn(xmlDoc, "File Number", "AcctID", objTdll.FNReadResource(strScrCode & "_AcctID", strlang, "CAPTION"))


        Catch
            Throw
        End Try
    End Sub
End Class
