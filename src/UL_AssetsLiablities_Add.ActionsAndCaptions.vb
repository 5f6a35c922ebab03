' Handles the toolbar actions (cancel, clear, edit, add, open the main or view page) and fills
' field captions for the assets and liabilities entry page. The actions share state through
' ViewState flags: Cancel, Edit, Add and the view-open action set ClrKeyFlds and ClrNonKeyFlds,
' and ProcClearAction reads them to decide which fields to clear. Edit, Add and main-page open go
' ahead only when FnRetValues returns "-1"; any other result shows a message page built from
' ToolTxt. Client-side behaviour such as toolbar rebuilds, focus, task scripts and report windows
' is sent as startup scripts registered under fixed keys. The page and field captions are looked
' up per field from the XML document and a resource keyed by the page prefix.
Imports System.Xml
Imports System.Data
Imports System.Data.SqlClient
Imports System.Web.UI.WebControls
Imports Resources
Imports System.Web

Partial Class UL_AssetsLiablities_Add
    Inherits System.Web.UI.Page
#Region "        Dec Part"

#End Region

#Region "     Button Action Procedure Part"

    ''' <summary>
    ''' Resets the page to its starting state: clears fields, record-status labels and their
    ''' matching columns, and turns both clear flags on so that a later ProcClearAction clears both
    ''' key and non-key fields.
    ''' </summary>
    Private Sub ProcCancelAction()
        Try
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
            ViewState("FocusToCtrl") = Nothing
            ' Drops the session entry named by the second hidden query-string value plus
            ' "PrntTlBarAXN".
            Session(FnRetPageHdnVal(HdnPageQryStrVal.Value, 2) & "PrntTlBarAXN") = Nothing
            ' Restores the default task group and, when one exists, registers it under the
            ' "DefaultOMTask" script key rather than "OMTask".
            ViewState("OMTaskGroup") = ViewState("DefaultOMTask")
            If ViewState("OMTaskGroup") <> Nothing Then
                ProcRegStartOMTask(ViewState("OMTaskGroup"), True)
            End If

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
    ''' Clears only the field groups whose ViewState flag is True, then always clears the dataset.
    ''' </summary>
    Private Sub ProcClearAction()
        Try
            If ViewState("ClrKeyFlds") = True Then
                FnClearKeyCtls()
                If IsChildPage = False Then
                    FnClearParentFrmKeyCtls()
                End If
                ' Skips moving focus when a "focus" script is already registered for this
                ' response, so focus set earlier in the request is kept.
                If IsStartupScriptRegistered("focus") = False Then
                    FnFocusToFirstKCtl()
                End If
            End If
            If ViewState("ClrNonKeyFlds") = True Then
                FnClearCtls()
                If IsChildPage = False Then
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
    ''' <summary>
    ''' Loads the record for editing; on success it fills fields from the dataset and keeps both
    ''' field groups from being cleared.
    ''' </summary>
    Private Sub ProcEditAction()
        Try
            Dim RetVal
            RetVal = FnRetValues()

            If RetVal <> "-1" Then
                FnShowMsgPage(ToolTxt.Value.Trim, False)
            Else
                FnRetriveFromDs()
                ' Prepends the current tool action to the dynamic toolbar string, adding "D|Y:"
                ' when the record's modified status is "Y"; for example ToolTxt "E" and an
                ' existing value "abc" give "E#D|Y:abc".
                If FnRtnColValue("evRecModifiedStatus") = "Y" Then
                    HdnDynTlBrChange.Value = ToolTxt.Value & "#D|Y:" & HdnDynTlBrChange.Value
                Else
                    HdnDynTlBrChange.Value = ToolTxt.Value & "#" & HdnDynTlBrChange.Value
                End If
                ViewState("ClrKeyFlds") = False
                ViewState("ClrNonKeyFlds") = False
                FnShowNonKeyFlds(True, True)
                FnEnableBtnCtls(True)
            End If
        Catch
            Throw
        End Try
    End Sub
    ''' <summary>
    ''' Like Edit, but clears the non-key controls before filling from the dataset and leaves
    ''' ClrNonKeyFlds True, so only non-key fields are cleared later.
    ''' </summary>
    Private Sub ProcAddAction()
        Try
            Dim RetVal
            RetVal = FnRetValues()
            If RetVal <> "-1" Then
                FnShowMsgPage(ToolTxt.Value.Trim, False)
            Else
                If IsChildPage = False Then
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
    ''' <summary>
    ''' Saves the entity columns and dataset fields, then redirects to StrOpenPageName, passing on
    ''' the four hidden query-string values and adding CHILD=YES for child pages.
    ''' </summary>
    Private Sub ProcMainPgOpenAction()
        Try
            Dim mId As String = FnRetPageHdnVal(HdnPageQryStrVal.Value, 1)
            Dim MPT As String, ACR As String
            Dim strScrId As String = FnRetPageHdnVal(HdnPageQryStrVal.Value, 2)
            MPT = FnRetPageHdnVal(HdnPageQryStrVal.Value, 3)
            ACR = FnRetPageHdnVal(HdnPageQryStrVal.Value, 4)

            Dim RetVal
            RetVal = FnRetValues()

            If RetVal <> "-1" Then
                FnShowMsgPage(ToolTxt.Value.Trim, False)
                ' DoLdCMenu is "N" when retrieval fails and "Y" once the redirect is prepared.
                ViewState("DoLdCMenu") = "N"
                Exit Sub
            Else
                AsgnEntColintoStorage()
                AsgnDsfldsintoSession()
                ViewState("DoLdCMenu") = "Y"

                If IsChildPage = True Then
                    ' Passing False keeps the response from being ended, so the rest of the page
                    ' lifecycle still runs after the redirect is set.
                    Response.Redirect(StrOpenPageName & "?ACR=" & ACR & "&MID=" & mId & "&SCR=" & strScrId & "&MPT=" & MPT & "&CHILD=YES", False)
                Else
                    Response.Redirect(StrOpenPageName & "?ACR=" & ACR & "&MID=" & mId & "&SCR=" & strScrId & "&MPT=" & MPT, False)
                End If

            End If
        Catch
            Throw
        End Try
    End Sub
    ''' <summary>
    ''' Opens the record read-only: ToolTxt is forced to "V" before the toolbar script and the
    ''' dynamic toolbar string are built, so both use view mode.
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
            ' Data and sub controls are disabled while button controls stay enabled.
            FnEnableCtls(False)
            FnEnableSubCtls(False)
            FnEnableBtnCtls(True)
            SetFocus("txtGetIt")
        Catch
            Throw
        End Try
    End Sub
    ''' <summary>
    ''' Takes the screen type from ViewState when set; otherwise it is "Y" for a page with a child
    ''' page and "N" if not. It stores the type in HdnScrType and emits a script that rebuilds the
    ''' client toolbar with it.
    ''' </summary>
    Private Sub FnChangeToPreTBAction()
        Try
            Dim strScrType As String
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
            Dim strScript As String = "<SCRIPT language='javascript'>objTB.Build('" & Trim(strScrType) & "');objTB.fnChangeTBBtn('" & Trim(strScrType) & "');</SCRIPT>"
            RegisterStartupScript("ChangeToPreTBAction", strScript)
        Catch
            Throw
        End Try
    End Sub
    ''' <summary>
    ''' The emitted script focuses the element only if it is not disabled. It uses the "focus" key
    ''' that ProcClearAction checks before setting focus itself.
    ''' </summary>
    Private Sub SetFocus(ByVal ctrl As String)
        Try
            Dim strScript As String = "<SCRIPT language='javascript'>if (document.getElementById('" & ctrl & "').disabled == false){document.getElementById('" & ctrl & "').focus()};</SCRIPT>"
            RegisterStartupScript("focus", strScript)
        Catch
            Throw
        End Try
    End Sub

    '---------- to handle OMTicket
    Private Sub ProcRegStartOMTask(ByVal strTaskGroup As String, Optional ByVal IsFromPB As Boolean = False)
        Try
            Dim str As String = "<SCRIPT language='javascript'>" & strTaskGroup & "</SCRIPT>"
            If IsFromPB = False Then
                RegisterStartupScript("OMTask", str)
            Else
                RegisterStartupScript("DefaultOMTask", str)
            End If
        Catch
            Throw
        End Try
    End Sub

    ''' <summary>
    ''' This procedure is used to clear the values of DictCtls dataset 
    ''' for the rows affected by Task runs
    ''' </summary>
    Private Sub ProcClearOMTaskDS(ByRef dsFlds As System.Data.DataSet)
        Try
            Dim intI As Integer
            Dim intRowCount As Integer = dsFlds.Tables("TBLOMTASK").Rows.Count - 1
            Dim drwTBLOMTASK As System.Data.DataRow
            For intI = 0 To intRowCount
                drwTBLOMTASK = dsFlds.Tables("TBLOMTASK").Rows(intI)
                With drwTBLOMTASK
                    .Item("CTLID") = ""
                    .Item("ENABLE") = ""
                    .Item("VISIBLE") = ""
                    .Item("READONLY") = ""
                    .Item("ROWHIDE") = ""
                    .Item("CLEARCTL") = ""
                    .Item("FOCUSTOCTRL") = ""
                End With
                drwTBLOMTASK = Nothing
            Next
        Catch
            Throw
        End Try
    End Sub
    ''' <summary>
    ''' Each view row's Name has the page prefix and one separator character removed to give the
    ''' control name; for example prefix "M1" and Name "M1_BrID" give Mid(…, 4) = "BrID".
    ''' </summary>
    Private Sub ProcAsgnCaptn(ByRef xmlDoc As XmlDocument, ByVal DView As DataView)
        Dim strPrefix As String = FnRetPageHdnVal(HdnPageQryStrVal.Value, 1)
        Try
            Dim intI As Integer
            Dim tmpFlNode As XmlNodeList, tmpSingleNode As XmlNode
            Dim strXPath As String

            For intI = 0 To DView.Count - 1
                strXPath = "DETAIL/Table[PageCtlName='" & _
                Mid(DView(intI)("Name"), strPrefix.Length + 2) & _
                "']/PageCtlName"
                ' Finds the Table node whose PageCtlName matches, then writes the row's Value into
                ' that node's first PageCtlCaption. Names with no matching node or no caption
                ' child are skipped.
                tmpSingleNode = xmlDoc.SelectSingleNode(strXPath)
                If IsNothing(tmpSingleNode) = False Then
                    tmpFlNode = tmpSingleNode.ParentNode.SelectNodes("PageCtlCaption")
                    If tmpFlNode.Count > 0 Then
                        tmpFlNode.Item(0).InnerText = DView(intI)("Value")
                    End If
                End If
            Next
        Catch
            Throw
        End Try
    End Sub
    Private Sub ProcGenerateRpt(ByVal StrReportPath As String)
        Try
            ' Doubles each backslash so the path survives being placed in a JavaScript string
            ' literal; for example C:\r\a.pdf is written as C:\\r\\a.pdf and read back by the
            ' browser as the original path.
            StrReportPath = StrReportPath.Replace("\", "\\")
            ' Opens the report in a fixed-size popup named OpenReport, so later reports load in
            ' the same window.
            Dim strScript As String = "<script language='javascript'>window.open('" & StrReportPath & "','OpenReport','width=450,height=400,menubar=yes,resizable=yes,status=no,location=no,titlebar=no,scrollbars=yes,modal=yes')</script>"
            RegisterStartupScript("OpenReport", strScript)
        Catch
            Throw
        End Try
    End Sub

#End Region

#Region "     Caption Assign"
    ''' <summary>
    ''' Each label gets its caption from FnAsgnCaptn, which is passed the built-in English text, the
    ''' field key and the resource caption looked up by "&lt;prefix&gt;_&lt;key&gt;" in the current
    ''' language.
    ''' </summary>
    Private Sub ProcAsgnValToCaptn(ByRef xmlDoc As XmlDocument)
        Try
            Dim mId As String
            mId = FnRetPageHdnVal(HdnPageQryStrVal.Value, 1)

            LTXTPGCaption.Text = FnAsgnCaptn(xmlDoc, "Assets and Liabilities", "PGCaption", objTdll.FNReadResource(mId & "_PGCaption", strlang, "CAPTION"))

            LTXTBrID.Text = FnAsgnCaptn(xmlDoc, "Branch ID", "BrID", objTdll.FNReadResource(mId & "_BrID", strlang, "CAPTION"))

            LTXTCusID.Text = FnAsgnCaptn(xmlDoc, "Customer/Folio NO", "CusID", objTdll.FNReadResource(mId & "_CusID", strlang, "CAPTION"))

            LCBOAssetType.Text = FnAsgnCaptn(xmlDoc, "Type", "AssetType", objTdll.FNReadResource(mId & "_AssetType", strlang, "CAPTION"))

            LTXTAssetSubType.Text = FnAsgnCaptn(xmlDoc, "SubType", "AssetSubType", objTdll.FNReadResource(mId & "_AssetSubType", strlang, "CAPTION"))

            LTXTAssetID.Text = FnAsgnCaptn(xmlDoc, "Reference Number", "AssetID", objTdll.FNReadResource(mId & "_AssetID", strlang, "CAPTION"))

            LTXTAssetManfact.Text = FnAsgnCaptn(xmlDoc, "Manfacturer", "AssetManfact", objTdll.FNReadResource(mId & "_AssetManfact", strlang, "CAPTION"))

            LTXTAssetModel.Text = FnAsgnCaptn(xmlDoc, "Model", "AssetModel", objTdll.FNReadResource(mId & "_AssetModel", strlang, "CAPTION"))

            LTTNPresentVal.Text = FnAsgnCaptn(xmlDoc, "Present Value", "PresentVal", objTdll.FNReadResource(mId & "_PresentVal", strlang, "CAPTION"))

            LTTNAssetVal.Text = FnAsgnCaptn(xmlDoc, "Total Value", "AssetVal", objTdll.FNReadResource(mId & "_AssetVal", strlang, "CAPTION"))

            LTTDvaluedDt_TEXT.Text = FnAsgnCaptn(xmlDoc, "Valued Date", "valuedDt", objTdll.FNReadResource(mId & "_valuedDt", strlang, "CAPTION"))

            LTTNNoofItems.Text = FnAsgnCaptn(xmlDoc, "Number of Items", "NoofItems", objTdll.FNReadResource(mId & "_NoofItems", strlang, "CAPTION"))

            LTTDAcquiredOn_TEXT.Text = FnAsgnCaptn(xmlDoc, "Acquired On", "AcquiredOn", objTdll.FNReadResource(mId & "_AcquiredOn", strlang, "CAPTION"))

            LTTDValidFrom_TEXT.Text = FnAsgnCaptn(xmlDoc, "Valid From", "ValidFrom", objTdll.FNReadResource(mId & "_ValidFrom", strlang, "CAPTION"))

            LTTDValidTo_TEXT.Text = FnAsgnCaptn(xmlDoc, "Valid To", "ValidTo", objTdll.FNReadResource(mId & "_ValidTo", strlang, "CAPTION"))

            LMULRemarks.Text = FnAsgnCaptn(xmlDoc, "Remarks", "Remarks", objTdll.FNReadResource(mId & "_Remarks", strlang, "CAPTION"))

            ' The Types label shares its default text "Assets and Liabilities" with the page
            ' caption but uses its own key and resource entry.
            LCBOTypes.Text = FnAsgnCaptn(xmlDoc, "Assets and Liabilities", "Types", objTdll.FNReadResource(mId & "_Types", strlang, "CAPTION"))

        Catch
            Throw
        End Try
    End Sub
#End Region

End Class
