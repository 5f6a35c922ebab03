' Runs the toolbar actions of an assets-and-liabilities record screen and sets its captions. The
' cancel, clear, add, edit, view-open and main-page-open handlers reset or load controls, record
' in ViewState whether key and non-key fields may be cleared, and rebuild the client toolbar
' string. The ViewState flags "ClrKeyFlds" and "ClrNonKeyFlds" are written by the other handlers
' and read later by ProcClearAction. Client behaviour is sent as startup scripts under fixed keys.
' ASP.NET ignores a second registration under the same key in one request.
Imports System.Xml
Imports System.Data
Imports System.Web
Imports System.Web.HttpContext
Imports System.Web.HttpServerUtility
Imports System.Web.UI.Page
Imports System.Web.UI
Imports System.Web.UI.WebControls
Imports System.Web.UI.HtmlControls
Imports TTTextReader
Imports WELNONOFRW.FRW

Partial Public Class UL_AssetsLiablities_View
    Inherits System.Web.UI.Page

    ''' <summary>
    ''' Blanks the status-bar spans and their column values, then clears controls, dataset and key
    ''' controls. It sets both clear flags to True so a later clear empties key and non-key fields.
    ''' It restores OMTaskGroup from DefaultOMTask and registers that script under the
    ''' "DefaultOMTask" key.
    ''' </summary>
    Private Sub ProcCancelAction()
        'This will handle all activities to do on close page
        Try

            If Not IsChildPage Then ' child cancel should not clear parent fields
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
            ' The Session key starts with the second hidden query-string value, the one
            ' ProcMainPgOpenAction passes on as SCR. Only this screen's saved toolbar action is
            ' dropped.
            Session(FnRetPageHdnVal(HdnPageQryStrVal.Value, 2) & "PrntTlBarAXN") = Nothing
            ViewState("OMTaskGroup") = ViewState("DefaultOMTask")
            ' When no default task group was stored, no task script is registered.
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


    Private Sub ProcClearAction()
        'This will handle all activities to clear page
        Try
            ' The flags come from the last action. After edit or view both are False and the
            ' loaded record stays. After add only non-key fields are cleared. After cancel both
            ' groups are cleared.
            If ViewState("ClrKeyFlds") = True Then
                FnClearKeyCtls()
                If Not IsChildPage Then
                    FnClearParentFrmKeyCtls()
                End If
                ' Focus moves only if no "focus" script is registered yet in this request, so an
                ' earlier SetFocus call is not replaced.
                If Not IsStartupScriptRegistered("focus") Then FnFocusToFirstKCtl()
            End If
            If ViewState("ClrNonKeyFlds") = True Then
                FnClearCtls()
                If Not IsChildPage Then
                    FnClearParentFrmCtls()
                End If
                If Not IsStartupScriptRegistered("focus") Then FnFocusToFirstCtl()
            End If
            ' The dataset is cleared whatever the flags say.
            FnClearDataset()
        Catch
            Throw
        End Try
    End Sub


    ''' <summary>
    ''' Loads the current record for editing. FnRetValues must return "-1", or the message page is
    ''' shown for the toolbar action and nothing else runs.
    ''' </summary>
    Private Sub ProcEditAction()
        'This will handle all activities to do on edit page
        Try
            Dim retval
            retval = FnRetValues()
            ' retval is untyped, so this is a late-bound comparison with the string "-1".
            If retval <> "-1" Then
                FnShowMsgPage(ToolTxt.Value.Trim, False)
                Exit Sub
            End If
            FnRetriveFromDs()

            ' The action code and "#" go in front of HdnDynTlBrChange. For a modified record
            ' "D|Y:" is added too. With ToolTxt "E" and an empty hidden value, the result is
            ' "E#D|Y:" for a modified record and "E#" otherwise.
            If FnRtnColValue("evRecModifiedStatus") = "Y" Then
                HdnDynTlBrChange.Value = ToolTxt.Value & "#" & "D|Y" & ":" & HdnDynTlBrChange.Value
            Else
                HdnDynTlBrChange.Value = ToolTxt.Value & "#" & HdnDynTlBrChange.Value

            End If
            ' Both flags are False so a later clear keeps the record being edited.
            ViewState("ClrKeyFlds") = False
            ViewState("ClrNonKeyFlds") = False
            FnShowNonKeyFlds(True, True)
            FnEnableBtnCtls(True)

        Catch
            Throw
        End Try
    End Sub


    ''' <summary>
    ''' Prepares a new record under the same FnRetValues check as edit. Controls are cleared before
    ''' FnRetriveFromDs, so any field it does not fill starts empty.
    ''' </summary>
    Private Sub ProcAddAction()
        'This will handle all activities to do on add page
        Try
            Dim retval
            retval = FnRetValues()
            If retval <> "-1" Then
                FnShowMsgPage(ToolTxt.Value.Trim, False)
                Exit Sub
            End If
            If Not IsChildPage Then
                FnClearParentFrmCtls()
            End If
            FnClearCtls()
            FnRetriveFromDs()

            HdnDynTlBrChange.Value = ToolTxt.Value & "#" & HdnDynTlBrChange.Value
            ' Key fields survive a later clear but entered non-key values do not.
            ViewState("ClrKeyFlds") = False
            ViewState("ClrNonKeyFlds") = True
            FnShowNonKeyFlds(True, True)
            FnEnableBtnCtls(True)
        Catch
            Throw
        End Try
    End Sub

    ''' <summary>
    ''' Hidden query-string positions 1 to 4 give menu ID, screen ID, MPT and ACR. These are rebuilt
    ''' into the query string of the redirect to StrOpenPageName. Child pages also get CHILD=YES.
    ''' </summary>
    Private Sub ProcMainPgOpenAction()
        'This will handle all activities to do on mainpage open of page
        Try
            Dim StrMnuId, StrScrID, StrMPT, StrAcr As String
            Dim retval
            StrMnuId = FnRetPageHdnVal(HdnPageQryStrVal.Value, 1)
            StrScrID = FnRetPageHdnVal(HdnPageQryStrVal.Value, 2)
            StrMPT = FnRetPageHdnVal(HdnPageQryStrVal.Value, 3)
            StrAcr = FnRetPageHdnVal(HdnPageQryStrVal.Value, 4)
            retval = FnRetValues()
            If retval <> "-1" Then
                ' DoLdCMenu records whether the redirect path was taken, "N" here and "Y" below.
                FnShowMsgPage(ToolTxt.Value.Trim, False) : ViewState("DoLdCMenu") = "N"
                Exit Sub
            End If
            ' Entity columns and dataset fields are stored before redirecting so the opened page
            ' can read them.
            AsgnEntColintoStorage()
            AsgnDsfldsintoSession()
            ViewState("DoLdCMenu") = "Y"
            If IsChildPage Then
                ' With endResponse False the redirect does not abort the thread, so the request
                ' finishes normally.
                Response.Redirect(StrOpenPageName & "?ACR=" & StrAcr & "&MID=" & StrMnuId & "&SCR=" & StrScrID & "&MPT=" & StrMPT & "&CHILD=YES", False)
            Else
                Response.Redirect(StrOpenPageName & "?ACR=" & StrAcr & "&MID=" & StrMnuId & "&SCR=" & StrScrID & "&MPT=" & StrMPT, False)
            End If
        Catch
            Throw
        End Try
    End Sub
    ''' <summary>
    ''' Shows the record read-only. ToolTxt is forced to "V" first, so the toolbar value gets a "V#"
    ''' prefix. Controls and sub-controls are disabled while buttons stay enabled.
    ''' </summary>
    Private Sub ProcViewPgOpenAction()
        'This will handle all activities to do on view open of page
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
    Private Sub FnChangeToPreTBAction()
        'This will handle all activities to change the tool bar
        Try
            Dim StrScrType As String
            ' Screen type comes from ViewState if it is set. Otherwise it is "Y" for a page with a
            ' child page and "N" if not.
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
            Dim strOpenjavatoolbar As String

            ' The same screen type goes to the hidden field and to both client toolbar calls,
            ' which keeps server and browser in step.
            strOpenjavatoolbar = "<SCRIPT language='javascript'>objTB.Build('" & Trim(StrScrType) & "');objTB.fnChangeTBBtn('" & Trim(StrScrType) & "');</SCRIPT>"
            Call RegisterStartupScript("ChangeToPreTBAction", strOpenjavatoolbar)
        Catch
            Throw
        End Try
    End Sub

    ''' <summary>
    ''' The browser focuses the element only when it is not disabled. The "focus" key is the one
    ''' ProcClearAction checks.
    ''' </summary>
    Private Sub SetFocus(ByVal ctrl As String)
        'This Function sets the focus on the control passed to it
        Try
            Dim strFocus As String = "<SCRIPT language='javascript'>if (document.getElementById('" + ctrl + "').disabled == false){document.getElementById('" + ctrl + "').focus()};</SCRIPT>"
            Call RegisterStartupScript("focus", strFocus)
        Catch
            Throw
        End Try
    End Sub
    ''' <summary>
    ''' strTaskGroup is JavaScript placed as-is in a script block. The two keys let a regular task
    ''' and the default task both be registered in one request.
    ''' </summary>
    Private Sub ProcRegStartOMTask(ByVal strTaskGroup As String, Optional ByVal IsFromPB As Boolean = False)
        'This will handle starting of OM Task
        Try
            Dim strStartOMTask As String = "<SCRIPT language='javascript'>" & strTaskGroup & "</SCRIPT>"
            If Not IsFromPB Then
                Call RegisterStartupScript("OMTask", strStartOMTask)
            Else
                Call RegisterStartupScript("DefaultOMTask", strStartOMTask)
            End If
        Catch
            Throw
        End Try
    End Sub

    ''' <summary>
    ''' Blanks the seven control-setting columns in every TBLOMTASK row. Rows are kept, so the row
    ''' count does not change. With an empty table j is -1 and the loop does not run.
    ''' </summary>
    Private Sub ProcClearOMTaskDS(ByRef dsFlds As DataSet)
        'This will handle cleaning of OMTask Dataset
        Try
            Dim row As System.Data.DataRow
            Dim i, j As Int32
            j = dsFlds.Tables("TBLOMTASK").Rows.Count - 1
            For i = 0 To j
                row = dsFlds.Tables("TBLOMTASK").Rows(i)
                row("CTLID") = ""
                row("ENABLE") = ""
                row("VISIBLE") = ""
                row("READONLY") = ""
                row("ROWHIDE") = ""
                row("CLEARCTL") = ""
                row("FOCUSTOCTRL") = ""
                row = Nothing
            Next
        Catch
            Throw
        End Try
    End Sub
    ''' <summary>
    ''' Copies each DView Value into the PageCtlCaption beside the matching PageCtlName in the XML.
    ''' Rows with no match are skipped.
    ''' </summary>
    Private Sub ProcAsgnCaptn(ByRef xmlDoc As XmlDocument, ByVal DView As DataView)
        'This will Assign Caption
        Dim strPrefix As String = FnRetPageHdnVal(HdnPageQryStrVal.Value, 1)
        Dim xNdList As XmlNodeList
        Dim xNd As XmlNode
        Dim strXPath As String
        Try
            Dim i As Int32
            For i = 0 To DView.Count - 1
                ' Mid is 1-based, so starting at prefix length + 2 drops the prefix and one
                ' separator. With prefix "M01", Name "M01_BrID" gives "BrID".
                strXPath = "DETAIL/Table[PageCtlName='" & Mid(DView(i).Item("Name"), strPrefix.Length + 2) & "']/PageCtlName"
                xNd = xmlDoc.SelectSingleNode(strXPath)
                If Not IsNothing(xNd) Then
                    xNdList = xNd.ParentNode.SelectNodes("PageCtlCaption")
                    If xNdList.Count > 0 Then
                        xNdList.Item(0).InnerText = DView(i).Item("Value")
                    End If
                End If
            Next
        Catch
            Throw
        End Try
    End Sub
    Private Sub ProcGenerateRpt(ByVal StrReportPath As String)
        'This will Generate Report
        Try
            ' Backslashes are doubled so the path stays intact inside the JavaScript string
            ' literal.
            StrReportPath = StrReportPath.Replace("\", "\\")
            Dim ErrorJScript As String
            ' A fixed window name means a later report opens in the same window.
            ErrorJScript = "<script language='javascript'>window.open('" & StrReportPath & "','OpenReport','width=450,height=400,menubar=yes,resizable=yes,status=no,location=no,titlebar=no,scrollbars=yes,modal=yes')</script>"
            RegisterStartupScript("OpenReport", ErrorJScript)
        Catch
            Throw
        End Try
    End Sub

    Private Sub ProcAsgnValToCaptn(ByRef xmlDoc As XmlDocument)
        'This will Assign caption
        Try
            Dim strMenuId As String
            strMenuId = FnRetPageHdnVal(HdnPageQryStrVal.Value, 1)
            ' Each label gets FnAsgnCaptn's result from the XML document, a default English text,
            ' the control key and the resource caption for menuId_key in the current language.
            LTXTPGCaption.Text = FnAsgnCaptn(xmlDoc, "Assets and Liabilities", "PGCaption", objTdll.FNReadResource(strMenuId & "_PGCaption", strlang, "CAPTION"))
            LTXTBrID.Text = FnAsgnCaptn(xmlDoc, "Branch ID", "BrID", objTdll.FNReadResource(strMenuId & "_BrID", strlang, "CAPTION"))
            LTXTCusID.Text = FnAsgnCaptn(xmlDoc, "Customer/Folio NO", "CusID", objTdll.FNReadResource(strMenuId & "_CusID", strlang, "CAPTION"))
            LVLBAssetType.Text = FnAsgnCaptn(xmlDoc, "Type", "AssetType", objTdll.FNReadResource(strMenuId & "_AssetType", strlang, "CAPTION"))
            LVLBAssetSubType.Text = FnAsgnCaptn(xmlDoc, "SubType", "AssetSubType", objTdll.FNReadResource(strMenuId & "_AssetSubType", strlang, "CAPTION"))
            LVLBAssetID.Text = FnAsgnCaptn(xmlDoc, "Reference No", "AssetID", objTdll.FNReadResource(strMenuId & "_AssetID", strlang, "CAPTION"))
            LVLBAssetManfact.Text = FnAsgnCaptn(xmlDoc, "Manfacturer", "AssetManfact", objTdll.FNReadResource(strMenuId & "_AssetManfact", strlang, "CAPTION"))
            LVLBAssetModel.Text = FnAsgnCaptn(xmlDoc, "Model", "AssetModel", objTdll.FNReadResource(strMenuId & "_AssetModel", strlang, "CAPTION"))
            LVLBPresentVal.Text = FnAsgnCaptn(xmlDoc, "Present Value", "PresentVal", objTdll.FNReadResource(strMenuId & "_PresentVal", strlang, "CAPTION"))
            LVLBAssetVal.Text = FnAsgnCaptn(xmlDoc, "Total Value", "AssetVal", objTdll.FNReadResource(strMenuId & "_AssetVal", strlang, "CAPTION"))
            LVLBvaluedDt.Text = FnAsgnCaptn(xmlDoc, "Valued Date", "valuedDt", objTdll.FNReadResource(strMenuId & "_valuedDt", strlang, "CAPTION"))
            LVLBNoofItems.Text = FnAsgnCaptn(xmlDoc, "Number of Items", "NoofItems", objTdll.FNReadResource(strMenuId & "_NoofItems", strlang, "CAPTION"))
            LVLBAcquiredOn.Text = FnAsgnCaptn(xmlDoc, "Acquired On", "AcquiredOn", objTdll.FNReadResource(strMenuId & "_AcquiredOn", strlang, "CAPTION"))
            LVLBValidFrom.Text = FnAsgnCaptn(xmlDoc, "Valid From", "ValidFrom", objTdll.FNReadResource(strMenuId & "_ValidFrom", strlang, "CAPTION"))
            LVLBValidTo.Text = FnAsgnCaptn(xmlDoc, "Valid To", "ValidTo", objTdll.FNReadResource(strMenuId & "_ValidTo", strlang, "CAPTION"))
            LVLBRemarks.Text = FnAsgnCaptn(xmlDoc, "Remarks", "Remarks", objTdll.FNReadResource(strMenuId & "_Remarks", strlang, "CAPTION"))
            LVLBTypes.Text = FnAsgnCaptn(xmlDoc, "Assets and Liabilities", "Types", objTdll.FNReadResource(strMenuId & "_Types", strlang, "CAPTION"))
        Catch
            Throw
        End Try
    End Sub

End Class
