' Runs the toolbar actions of the other-bank-account add page (cancel, clear, edit, add, open main
' page, open in view mode) and fills its captions. Edit, Add and main-page open first call
' FnRetValues and stop at FnShowMsgPage unless it returns "-1". Cancel, Edit and Add set the
' ViewState flags ClrKeyFlds and ClrNonKeyFlds, which ProcClearAction later reads to decide which
' controls to clear. Client behaviour such as focus, toolbar rebuild, task scripts and report
' windows is queued with RegisterStartupScript, which renders only the first script registered
' under a given key in a request.
Imports System.Xml

Partial Public Class UL_Cus_OthBnkAcct_Add
    Inherits System.Web.UI.Page

#Region "Procedures"

#Region "Main TB action procedures"

    ''' <summary>
    ''' Resets the page: blanks the status-bar labels and their matching ev columns, hides Xml2 and
    ''' sets both clear flags to True, so a later ProcClearAction clears key and non-key fields.
    ''' </summary>
    Private Sub ProcCancelAction()
        Try
            'If the current screen is child page, Care should be taken not to clear the values entered in the main screen except for the key fields
            If IsChildPage = False Then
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
            ViewState("FocusToCtrl") = Nothing 'Control to be focused after the execution of process is completed
            'Clear existing ToolBarActionName value
            Session(FnRetPageHdnVal(HdnPageQryStrVal.Value, 2) & "PrntTlBarAXN") = Nothing
            ' Restores the default task group and re-registers it with IsFromPB True, so it goes
            ' under the DefaultOMTask key rather than OMTask.
            ViewState("OMTaskGroup") = ViewState("DefaultOMTask")
            If ViewState("OMTaskGroup") <> Nothing Then ProcRegStartOMTask(ViewState("OMTaskGroup"), True)
            FnChangeColValues("evTaskName", "", False)
            ' The page's own controls and dataset are cleared whatever IsChildPage is; only the
            ' parent-form clears above depend on it.
            FnClearCtls()
            FnClearDataset()
            FnClearKeyCtls()
            FnShowNonKeyFlds(False, True)
        Catch
            Throw
        End Try
    End Sub

    ''' <summary>
    ''' Clears only what the last action allowed: Edit leaves both flags False, Add keeps key fields
    ''' but clears non-key fields, and Cancel clears both. When both flags are True, the key-field
    ''' branch registers "focus" first, so the non-key branch skips its focus call and the first key
    ''' control keeps the focus.
    ''' </summary>
    Private Sub ProcClearAction()
        Try
            If ViewState("ClrKeyFlds") = True Then
                FnClearKeyCtls()  'This method clears the key fields controls
                If IsChildPage = False Then FnClearParentFrmKeyCtls()
                If IsStartupScriptRegistered("focus") = False Then FnFocusToFirstKCtl()
            End If
            If ViewState("ClrNonKeyFlds") = True Then
                FnClearCtls() 'This method clears all the controls in the customer info screen
                If IsChildPage = False Then FnClearParentFrmCtls()
                If IsStartupScriptRegistered("focus") = False Then FnFocusToFirstCtl() 'This method sets the focus to the First Control based on the RecSeqNo
            End If
            ' The dataset is cleared even when both flags are False.
            FnClearDataset()
        Catch
            Throw
        End Try
    End Sub

    Private Sub ProcEditAction()
        Try
            Dim RetVal As Object
            RetVal = FnRetValues() 'Calls OM_Retuen_Values Method
            ' Any return other than "-1" counts as failure: the message page is shown for the
            ' current toolbar letter and nothing is loaded.
            If RetVal <> "-1" Then ' Throw Error Alert Message When Try to Load Wrong Record
                FnShowMsgPage(ToolTxt.Value.Trim, False)
                Exit Sub
            End If
            FnRetriveFromDs()
            ' A record with modified status Y gets the marker D|Y: after the toolbar letter; with
            ' ToolTxt "E" and a prior value "X" the result is "E#D|Y:X".
            If FnRtnColValue("evRecModifiedStatus") = "Y" Then
                HdnDynTlBrChange.Value = ToolTxt.Value & "#D|Y:" & HdnDynTlBrChange.Value
            Else
                HdnDynTlBrChange.Value = ToolTxt.Value & "#" & HdnDynTlBrChange.Value
            End If
            ' Both flags False means a following clear keeps every field while the record is
            ' edited.
            ViewState("ClrKeyFlds") = False
            ViewState("ClrNonKeyFlds") = False
            FnShowNonKeyFlds(True, True)
            FnEnableBtnCtls(True)
        Catch
            Throw
        End Try
    End Sub

    Private Sub ProcAddAction()
        Try
            Dim RetVal As Object
            RetVal = FnRetValues() 'Calls OM_Retuen_Values Method
            If RetVal <> "-1" Then ' Throw Error Alert Message When Try to Load Wrong Record
                FnShowMsgPage(ToolTxt.Value.Trim, False)
                Exit Sub
            End If
            ' The controls are cleared before FnRetriveFromDs runs, so the dataset load is what
            ' repopulates them.
            If IsChildPage = False Then FnClearParentFrmCtls()
            FnClearCtls() 'This method clears all the controls in the customer info screen
            FnRetriveFromDs()
            HdnDynTlBrChange.Value = ToolTxt.Value & "#" & HdnDynTlBrChange.Value
            ' Entered key fields survive a later clear, while non-key fields are marked for
            ' clearing.
            ViewState("ClrKeyFlds") = False
            ViewState("ClrNonKeyFlds") = True
            FnShowNonKeyFlds(True, True)
            FnEnableBtnCtls(True)
        Catch
            Throw
        End Try
    End Sub

    ''' <summary>
    ''' Sends the user to StrOpenPageName, carrying values 1 to 4 of HdnPageQryStrVal as MID, SCR,
    ''' MPT and ACR.
    ''' </summary>
    Private Sub ProcMainPgOpenAction()
        Try
            Dim StrMenuID As String = FnRetPageHdnVal(HdnPageQryStrVal.Value, 1) 'Function FnRetPageHdnVal(Value, Index) returns the individual values assigned to the hiddenvariable HdnPageQryStrVal.Value
            Dim StrScrNm As String = FnRetPageHdnVal(HdnPageQryStrVal.Value, 2)
            Dim StrMPT As String = FnRetPageHdnVal(HdnPageQryStrVal.Value, 3)
            Dim StrACR As String = FnRetPageHdnVal(HdnPageQryStrVal.Value, 4)
            'code for redirecting to the Add page
            Dim RetVal As Object
            RetVal = FnRetValues() 'Calls OM_Retuen_Values Method to Load Controls.
            If RetVal <> "-1" Then
                FnShowMsgPage(ToolTxt.Value.Trim, False)
                ' DoLdCMenu is set to "N" on failure and "Y" on success.
                ViewState("DoLdCMenu") = "N"
                Exit Sub
            Else
                ' Entity columns and dataset fields are stored before the redirect is issued.
                AsgnEntColintoStorage()
                AsgnDsfldsintoSession()
                ViewState("DoLdCMenu") = "Y"
                If IsChildPage = True Then
                    ' endResponse False lets the current request finish its lifecycle instead of
                    ' aborting the thread; child pages add CHILD=YES.
                    Response.Redirect(StrOpenPageName & "?ACR=" & StrACR & "&MID=" & StrMenuID & "&SCR=" & StrScrNm & "&MPT=" & StrMPT & "&CHILD=YES", False)
                Else
                    Response.Redirect(StrOpenPageName & "?ACR=" & StrACR & "&MID=" & StrMenuID & "&SCR=" & StrScrNm & "&MPT=" & StrMPT, False)
                End If
            End If
        Catch
            Throw
        End Try
    End Sub

    Private Sub ProcViewPgOpenAction()
        Try
            ' Forces the view letter V before the toolbar rebuild, and prepends it to
            ' HdnDynTlBrChange.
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
            ' Registering the "focus" key here also makes any ProcClearAction in the same request
            ' skip its own focus calls.
            SetFocus("txtGetIt")
        Catch
            Throw
        End Try
    End Sub

#End Region

#Region "Other Procedures"

    ''' <summary>
    ''' Picks the screen type: ViewState ScrType if set, else Y when the page has a child page, else
    ''' N. The value goes both into HdnScrType and into the objTB.Build and fnChangeTBBtn calls.
    ''' </summary>
    Private Sub FnChangeToPreTBAction()
        Try
            Dim StrScript As String
            Dim scrType As String
            If ViewState("ScrType") <> Nothing Then
                scrType = ViewState("ScrType")
            ElseIf blnHasChildPage = True Then
                scrType = "Y"
            Else
                scrType = "N"
            End If
            HdnScrType.Value = Trim(scrType)
            StrScript = "<SCRIPT language='javascript'>objTB.Build('" & Trim(scrType) & "');objTB.fnChangeTBBtn('" & Trim(scrType) & "');</SCRIPT>"
            RegisterStartupScript("ChangeToPreTBAction", StrScript)
        Catch
            Throw
        End Try
    End Sub

    ''' <summary>
    ''' Only the "focus" key is used, so the first SetFocus call in a request decides which control
    ''' is focused.
    ''' </summary>
    Private Sub SetFocus(ByVal ctrl As String) 'This function is passed with the controlname which need to be focused
        Try 'Control should not be Readonly or Disabled
            Dim StrScript As String
            StrScript = "<SCRIPT language='javascript'>if (document.getElementById('" & ctrl & "').disabled == false){document.getElementById('" & ctrl & "').focus()};</SCRIPT>"
            RegisterStartupScript("focus", StrScript)
        Catch
            Throw
        End Try
    End Sub

    ''' <summary>
    ''' strTaskGroup must already be JavaScript, since it is wrapped in a script tag as is. Using
    ''' separate keys for the default and the normal task lets both be rendered in one request.
    ''' </summary>
    Private Sub ProcRegStartOMTask(ByVal strTaskGroup As String, Optional ByVal IsFromPB As Boolean = False)
        Try
            Dim strOMtaskScript As String
            strOMtaskScript = "<SCRIPT language='javascript'>" & strTaskGroup & "</SCRIPT>"
            If IsFromPB = False Then
                RegisterStartupScript("OMTask", strOMtaskScript)
            Else
                RegisterStartupScript("DefaultOMTask", strOMtaskScript)
            End If
        Catch
            Throw
        End Try
    End Sub

    ''' <summary>
    ''' Blanks the control settings of every TBLOMTASK row while keeping the rows, so the row count
    ''' stays the same.
    ''' </summary>
    Private Sub ProcClearOMTaskDS(ByRef dsFlds As DataSet)
        Try
            Dim Ctr As Integer
            For Ctr = 0 To dsFlds.Tables("TBLOMTASK").Rows.Count - 1
                With dsFlds.Tables("TBLOMTASK").Rows(Ctr)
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

    ''' <summary>
    ''' Copies each view row's Value into the PageCtlCaption of the DETAIL/Table whose PageCtlName
    ''' equals the row's Name with the menu-id prefix and one separator character removed. With
    ''' prefix "M01" (length 3) and Name "M01_CusId", Mid(Name, 5) gives "CusId".
    ''' </summary>
    Private Sub ProcAsgnCaptn(ByRef xmlDoc As XmlDocument, ByVal DView As DataView)
        Try
            Dim ctr As Integer
            Dim Prefix As String = FnRetPageHdnVal(HdnPageQryStrVal.Value, 1)
            Dim strXPath As String
            For ctr = 0 To DView.Count - 1
                strXPath = "DETAIL/Table[PageCtlName='" & Mid(DView.Item(ctr).Item("Name"), Prefix.Length + 2) & "']/PageCtlName"
                Dim xmlNode As XmlNode
                xmlNode = xmlDoc.SelectSingleNode(strXPath) 'Selecting the Particular TAble Node
                ' Rows with no matching table, or whose table has no caption node, are skipped;
                ' only the first caption node is changed.
                If Not IsNothing(xmlNode) = True Then 'If that particular Table Node exists then the child nodes (Caption Node is retrieved and its value is been Changed)
                    Dim xmlCaption As XmlNodeList
                    xmlCaption = xmlNode.ParentNode.SelectNodes("PageCtlCaption") 'Assign Caption value
                    If xmlCaption.Count > 0 Then
                        xmlCaption(0).InnerText = DView.Item(ctr).Item("Value")
                    End If
                End If
            Next
        Catch
            Throw
        End Try
    End Sub

    Private Sub ProcGenerateRpt(ByVal StrReportPath As String)
        Try
            ' Backslashes are doubled so that a Windows path keeps its separators inside the
            ' single-quoted JavaScript literal; a\b becomes a\\b.
            StrReportPath = StrReportPath.Replace("\", "\\")
            Dim StrScript As String
            StrScript = "<script language='javascript'>window.open('" & StrReportPath & "','OpenReport','width=450,height=400,menubar=yes,resizable=yes,status=no,location=no,titlebar=no,scrollbars=yes,modal=yes')</script>"
            RegisterStartupScript("OpenReport", StrScript)
        Catch
            Throw
        End Try
    End Sub

    ''' <summary>
    ''' Each label takes the text returned by FnAsgnCaptn, which is given the English default, the
    ''' control key, and the resource caption read under the menu id plus "_" plus the control key
    ''' in the current language.
    ''' </summary>
    Private Sub ProcAsgnValToCaptn(ByRef xmlDoc As XmlDocument)
        Try
            Dim StrMenuId As String = FnRetPageHdnVal(HdnPageQryStrVal.Value, 1)
            LTXTPGCaption.Text = FnAsgnCaptn(xmlDoc, "Other Bank Account", "PGCaption", objTdll.FNReadResource(StrMenuId & "_PGCaption", strlang, "CAPTION"))
            LTXTCusId.Text = FnAsgnCaptn(xmlDoc, "Customer/Folio NO", "CusId", objTdll.FNReadResource(StrMenuId & "_CusId", strlang, "CAPTION"))
            LTXTBnkName.Text = FnAsgnCaptn(xmlDoc, "Bank Name", "BnkName", objTdll.FNReadResource(StrMenuId & "_BnkName", strlang, "CAPTION"))
            LTXTBnkBranch.Text = FnAsgnCaptn(xmlDoc, "Bank Branch", "BnkBranch", objTdll.FNReadResource(StrMenuId & "_BnkBranch", strlang, "CAPTION"))
            LTTDStDate_TEXT.Text = FnAsgnCaptn(xmlDoc, "Start Date", "StDate", objTdll.FNReadResource(StrMenuId & "_StDate", strlang, "CAPTION"))
            LCHKPrimaryAcct.Text = FnAsgnCaptn(xmlDoc, "Is Primary Account", "PrimaryAcct", objTdll.FNReadResource(StrMenuId & "_PrimaryAcct", strlang, "CAPTION"))
            LCBOAcctType.Text = FnAsgnCaptn(xmlDoc, "Account Type", "AcctType", objTdll.FNReadResource(StrMenuId & "_AcctType", strlang, "CAPTION"))
            LTXTAcctNo.Text = FnAsgnCaptn(xmlDoc, "Account Number", "AcctNo", objTdll.FNReadResource(StrMenuId & "_AcctNo", strlang, "CAPTION"))
            LTXTBrId.Text = FnAsgnCaptn(xmlDoc, "Branch Id", "BrId", objTdll.FNReadResource(StrMenuId & "_BrId", strlang, "CAPTION"))
        Catch
            Throw
        End Try
    End Sub

#End Region

#End Region

End Class
