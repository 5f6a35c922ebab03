' Handles the toolbar actions of the refinance master page (cancel, clear, edit, add, opening the
' main and view pages), registers client scripts, and fills control captions. The actions share
' state through the ViewState flags ClrKeyFlds and ClrNonKeyFlds. Cancel, edit and add set these
' flags, and ProcClearAction later reads them to decide which fields to empty. Edit, add and
' main-page open first call FnRetValues and stop with a message unless it returns "-1". Client
' behaviour goes through keyed startup scripts, and RegisterStartupScript ignores a second script
' under a key already used in the request.
Imports OM_CustInfo

Imports System.Web.UI.WebControls

Imports System.Data.OleDb
Imports System.Web.UI
Imports System.Security.AccessControl

Imports System.Web

Imports System.Drawing.Color
Imports System.Web.UI.HtmlControls
Imports System.Xml

Partial Public Class UL_RefinanceMst
    Inherits System.Web.UI.Page


    ''' <summary>
    ''' Returns the page to its starting state, and sets both clear flags to True so the next
    ''' ProcClearAction empties key and non-key fields alike.
    ''' </summary>
    Private Sub ProcCancelAction()
        Try
            '***************************************************
            '****** Clearing Session variables of Child Pages
            If IsChildPage = False Then
                ' Parent form controls are only cleared when this page is not running as a child
                ' page.
                FnClearParentFrmCtls()
                FnClearParentFrmKeyCtls()
            End If

            '*****Clearing the status bar
            sbRecStatus.InnerText = ""
            sbRecModifiedStatus.InnerText = ""
            sbModifiedBy.InnerText = ""
            sbModifiedDate.InnerText = ""


            ' Blanks the same four status values in the column store, so they match the emptied
            ' status bar labels.
            FnChangeColValues("evRecStatus", "", False)
            FnChangeColValues("evRecModifiedStatus", "", False)
            FnChangeColValues("evModifiedBy", "", False)
            FnChangeColValues("evModifiedDate", "", False)
            Xml2.Visible = False
            ViewState("ClrKeyFlds") = True
            ViewState("ClrNonKeyFlds") = True
            ViewState("FocusToCtrl") = Nothing
            ' The session key is the second field of HdnPageQryStrVal (the screen id, as read in
            ' ProcMainPgOpenAction) followed by "PrntTlBarAXN", and setting it to Nothing drops
            ' the stored toolbar action.
            Session(FnRetPageHdnVal(HdnPageQryStrVal.Value, 2) & "PrntTlBarAXN") = Nothing
            ' Restores the default task group and re-emits it under the "DefaultOMTask" script
            ' key, but only when a default is stored.
            ViewState("OMTaskGroup") = ViewState("DefaultOMTask")
            If ViewState("OMTaskGroup") <> Nothing Then
                ProcRegStartOMTask(ViewState("OMTaskGroup"), True)
            End If
            FnChangeColValues("evTaskName", "", False)
            '*************** Cancel the Task Information

            FnClearCtls()
            FnClearDataset()
            FnClearKeyCtls()
            FnShowNonKeyFlds(False, True)


        Catch
            ' Every method in this class rethrows with a bare Throw, so the exception reaches the
            ' caller unchanged.
            Throw
        End Try
    End Sub
    ''' <summary>
    ''' Acts on the flags left by the last action: key fields are emptied when ClrKeyFlds is True,
    ''' non-key fields when ClrNonKeyFlds is True, and the dataset is cleared in every case.
    ''' </summary>
    Private Sub ProcClearAction()
        Try
            '******Clear Key fields if No record is found in DB
            If ViewState("ClrKeyFlds") = True Then
                FnClearKeyCtls()
                If IsChildPage = False Then
                    FnClearParentFrmKeyCtls()
                End If
                ' Focus is only requested if no "focus" script is registered yet in this request,
                ' so a focus set earlier, for example by SetFocus, is kept.
                If IsStartupScriptRegistered("focus") = False Then
                    FnFocusToFirstKCtl()
                End If
            End If

            '******Clear Non Key fields in the first time of the Record insert
            If ViewState("ClrNonKeyFlds") = True Then
                FnClearCtls()
                If IsChildPage = False Then
                    FnClearParentFrmCtls()
                End If
                ' The check is repeated because the key-field block above may already have
                ' registered a focus script.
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
    ''' Any FnRetValues result other than "-1" shows a message built from the trimmed ToolTxt and
    ''' exits, leaving the fields and flags unchanged.
    ''' </summary>
    Private Sub ProcEditAction()
        Try
            Dim strTemp As Object

            strTemp = FnRetValues()
            If strTemp <> "-1" Then
                FnShowMsgPage(ToolTxt.Value.Trim, False)
                Exit Sub
            End If
            FnRetriveFromDs()
            ' Prepends the toolbar state and "#" to HdnDynTlBrChange, adding "D|Y:" when the
            ' record is marked modified; for example, ToolTxt "E" with an empty value gives
            ' "E#D|Y:", otherwise "E#".
            If FnRtnColValue("evRecModifiedStatus") = "Y" Then
                HdnDynTlBrChange.Value = "" & ToolTxt.Value & "#D|Y:" & HdnDynTlBrChange.Value & ""
            Else
                HdnDynTlBrChange.Value = "" & ToolTxt.Value & "#" & HdnDynTlBrChange.Value & ""
            End If
            ' Both flags are set to False so that a following clear keeps the record that was just
            ' retrieved.
            ViewState("ClrKeyFlds") = False
            ViewState("ClrNonKeyFlds") = False
            FnShowNonKeyFlds(True, True)
            FnEnableBtnCtls(True)
        Catch
            Throw
        End Try
    End Sub
    ''' <summary>
    ''' Clears the non-key controls before loading from the dataset. ClrKeyFlds stays False so the
    ''' entered key survives, and ClrNonKeyFlds is True so a later clear empties the non-key fields
    ''' for the new record.
    ''' </summary>
    Private Sub ProcAddAction()
        Try
            Dim strTemp As Object

            strTemp = FnRetValues()
            If strTemp <> "-1" Then
                FnShowMsgPage(ToolTxt.Value.Trim, False)
                Exit Sub
            End If
            If IsChildPage = False Then
                FnClearParentFrmCtls()
            End If
            FnClearCtls()
            FnRetriveFromDs()
            HdnDynTlBrChange.Value = "" & ToolTxt.Value & "#" & HdnDynTlBrChange.Value & ""
            ViewState("ClrKeyFlds") = False
            ViewState("ClrNonKeyFlds") = True
            FnShowNonKeyFlds(True, True)
            FnEnableBtnCtls(True)

        Catch
            Throw
        End Try
    End Sub
    ''' <summary>
    ''' HdnPageQryStrVal fields 1 to 4 give the menu id, screen id, title and ACR, which are passed
    ''' on in the query string of the page that is opened.
    ''' </summary>
    Private Sub ProcMainPgOpenAction()
        Try

            Dim strACR As String
            Dim strMenuId As String
            Dim strScrId As String
            Dim strMPTitle As String
            Dim strTemp As Object
            strMenuId = FnRetPageHdnVal(HdnPageQryStrVal.Value, 1)
            strScrId = FnRetPageHdnVal(HdnPageQryStrVal.Value, 2)
            strMPTitle = FnRetPageHdnVal(HdnPageQryStrVal.Value, 3)
            strACR = FnRetPageHdnVal(HdnPageQryStrVal.Value, 4)

            strTemp = FnRetValues()
            If strTemp <> "-1" Then
                FnShowMsgPage(ToolTxt.Value.Trim, False)
                ' DoLdCMenu records whether the values were stored: "N" when validation fails, and
                ' "Y" after the entity columns and dataset fields have been saved.
                ViewState("DoLdCMenu") = "N"
                Exit Sub
            End If

            AsgnEntColintoStorage()
            AsgnDsfldsintoSession()
            ViewState("DoLdCMenu") = "Y"

            If IsChildPage = True Then
                ' With StrOpenPageName "X.aspx", ACR "A", MID "M1", SCR "S1" and MPT "T", the URL
                ' is "X.aspx?ACR=A&MID=M1&SCR=S1&MPT=T&CHILD=YES". Passing False to Redirect does
                ' not end the response.
                Response.Redirect(StrOpenPageName + "?ACR=" & strACR & "&MID=" & strMenuId & "&SCR=" & strScrId & "&MPT=" & strMPTitle & "&CHILD=YES", False)
            Else
                Response.Redirect(StrOpenPageName + "?ACR=" & strACR & "&MID=" & strMenuId & "&SCR=" & strScrId & "&MPT=" & strMPTitle & "", False)
            End If

        Catch
            Throw
        End Try
    End Sub
    ''' <summary>
    ''' Puts the page into view mode: the toolbar is rebuilt for "V", the record is loaded, editing
    ''' controls are disabled while buttons stay enabled, and focus goes to txtGetIt.
    ''' </summary>
    Private Sub ProcViewPgOpenAction()
        Try
            '**** Status of the Window
            ToolTxt.Value = "V"
            FnChangeToPreTBAction()
            FnRetriveFromDs()
            HdnDynTlBrChange.Value = "" & ToolTxt.Value & "#" & HdnDynTlBrChange.Value & ""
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
    ''' <summary>
    ''' The screen type comes from ViewState when set, otherwise "Y" if the page has a child page,
    ''' else "N". It is stored in HdnScrType and passed to objTB.Build and objTB.fnChangeTBBtn in
    ''' the browser.
    ''' </summary>
    Private Sub FnChangeToPreTBAction()
        Try
            Dim scrScript As String
            Dim ScrType As String
            If ViewState("ScrType") <> Nothing Then
                ScrType = ViewState("ScrType")
            Else
                If blnHasChildPage = True Then
                    ScrType = "Y"
                Else
                    ScrType = "N"
                End If
            End If
            HdnScrType.Value = Trim(ScrType)
            scrScript = "<SCRIPT language='javascript'>objTB.Build('" & Trim(ScrType) & "');objTB.fnChangeTBBtn('" & Trim(ScrType) & "');</SCRIPT>"
            RegisterStartupScript("ChangeToPreTBAction", scrScript)
        Catch
            Throw
        End Try
    End Sub
    ''' <summary>
    ''' The emitted script focuses the element only when it is not disabled, and it uses the "focus"
    ''' key that ProcClearAction checks for.
    ''' </summary>
    Private Sub SetFocus(ByVal ctrl As String)
        Try
            Dim strScript As String
            strScript = "<SCRIPT language='javascript'>if (document.getElementById('" & ctrl & "').disabled == false){document.getElementById('" & ctrl & "').focus()};</SCRIPT>"
            RegisterStartupScript("focus", strScript)
        Catch
            Throw
        End Try
    End Sub
    ''' <summary>
    ''' strTaskGroup is emitted as the raw script body. IsFromPB picks the key, so one default task
    ''' and one regular task can both be registered in a single request.
    ''' </summary>
    Private Sub ProcRegStartOMTask(ByVal strTaskGroup As String, Optional ByVal IsFromPB As Boolean = False)
        Try

            Dim strScript As String
            strScript = "<SCRIPT language='javascript'>" & strTaskGroup & "</SCRIPT>"
            If IsFromPB = False Then
                RegisterStartupScript("OMTask", strScript)
            Else
                RegisterStartupScript("DefaultOMTask", strScript)
            End If
        Catch
            Throw
        End Try
    End Sub
    ''' <summary>
    ''' Blanks the seven control-setting columns in every row of TBLOMTASK while keeping the rows
    ''' themselves; an empty table leaves the loop body unrun.
    ''' </summary>
    Private Sub ProcClearOMTaskDS(ByRef dsFlds As System.Data.DataSet)
        Try
            Dim intCnt As Integer
            Dim dtrCol As DataRow
            For intCnt = 0 To dsFlds.Tables("TBLOMTASK").Rows.Count - 1
                dtrCol = dsFlds.Tables("TBLOMTASK").Rows(intCnt)
                dtrCol("CTLID") = ""
                dtrCol("ENABLE") = ""
                dtrCol("VISIBLE") = ""
                dtrCol("READONLY") = ""
                dtrCol("ROWHIDE") = ""
                dtrCol("CLEARCTL") = ""
                dtrCol("FOCUSTOCTRL") = ""
            Next
        Catch
            Throw
        End Try
    End Sub
    ''' <summary>
    ''' Copies caption values from DView into the PageCtlCaption node of matching XML entries; rows
    ''' whose control name has no match are skipped.
    ''' </summary>
    Private Sub ProcAsgnCaptn(ByRef xmlDoc As XmlDocument, ByVal DView As DataView)
        Dim StrPrefix As String = FnRetPageHdnVal(HdnPageQryStrVal.Value, 1)
        Try

            Dim XMLChildNodes As XmlNodeList
            Dim xmlNdNew As XmlNode
            Dim strXpath As String
            Dim i As Integer
            For i = 0 To DView.Count - 1
                ' Drops the prefix plus one separator character from the name: with prefix "M01",
                ' "M01_RefiID" is read from position 5, giving "RefiID".
                strXpath = ("DETAIL/Table[PageCtlName='" & Mid(DView(i).Item("Name"), StrPrefix.Length + 2) & "']/PageCtlName")
                xmlNdNew = xmlDoc.SelectSingleNode(strXpath)
                If Not IsNothing(xmlNdNew) Then
                    XMLChildNodes = xmlNdNew.ParentNode.SelectNodes("PageCtlCaption")
                    If XMLChildNodes.Count > 0 Then
                        ' Only the first PageCtlCaption sibling of the matched node is
                        ' overwritten.
                        XMLChildNodes.Item(0).InnerText = DView(i).Item("Value")
                    End If
                End If
            Next
        Catch
            Throw
        End Try
    End Sub
    Private Sub ProcGenerateRpt(ByVal StrReportPath As String)
        Try

            Dim strScript As String
            ' Backslashes are doubled so they survive inside the single-quoted JavaScript string,
            ' turning "a\b" into "a\\b".
            StrReportPath = StrReportPath.Replace("\", "\\")
            strScript = "<script language='javascript'>window.open('" & StrReportPath & "','OpenReport','width=450,height=400,menubar=yes,resizable=yes,status=no,location=no,titlebar=no,scrollbars=yes,modal=yes')</script>"
            RegisterStartupScript("OpenReport", strScript)
        Catch
            Throw
        End Try
    End Sub
    Private Sub ProcAsgnValToCaptn(ByRef xmlDoc As XmlDocument)
        Try
            Dim strMenuId As String
            strMenuId = FnRetPageHdnVal(HdnPageQryStrVal.Value, 1)
            ' Each label gets its text from FnAsgnCaptn, given a default English caption, a
            ' control key, and a resource caption looked up under the menu id plus "_" plus the
            ' key in the current language.
            LTXTPGCaption.Text = FnAsgnCaptn(xmlDoc, "Refinancement Master Screen", "PGCaption", objTdll.FNReadResource(strMenuId & "_PGCaption", strlang, "CAPTION"))
            LTXTRefiID.Text = FnAsgnCaptn(xmlDoc, "Refinance ID", "RefiID", objTdll.FNReadResource(strMenuId & "_RefiID", strlang, "CAPTION"))
            LTXTRefiInsti.Text = FnAsgnCaptn(xmlDoc, "Refinance Institution", "RefiInsti", objTdll.FNReadResource(strMenuId & "_RefiInsti", strlang, "CAPTION"))
            LTXTAddr1.Text = FnAsgnCaptn(xmlDoc, "Address 1", "Addr1", objTdll.FNReadResource(strMenuId & "_Addr1", strlang, "CAPTION"))
            LTXTAddr2.Text = FnAsgnCaptn(xmlDoc, "Address 2", "Addr2", objTdll.FNReadResource(strMenuId & "_Addr2", strlang, "CAPTION"))
            LTXTAddr3.Text = FnAsgnCaptn(xmlDoc, "Address 3", "Addr3", objTdll.FNReadResource(strMenuId & "_Addr3", strlang, "CAPTION"))
            LTXTContPersn.Text = FnAsgnCaptn(xmlDoc, "Contact Person", "ContPersn", objTdll.FNReadResource(strMenuId & "_ContPersn", strlang, "CAPTION"))
            LTXTEmail.Text = FnAsgnCaptn(xmlDoc, "Email ID", "Email ", objTdll.FNReadResource(strMenuId & "_Email", strlang, "CAPTION"))
            LTXTMbl.Text = FnAsgnCaptn(xmlDoc, "Telephone", "Mbl", objTdll.FNReadResource(strMenuId & "_Mbl", strlang, "CAPTION"))
            LTXTTotDisb.Text = FnAsgnCaptn(xmlDoc, "Total Amount Disbursed", "TotDisb", objTdll.FNReadResource(strMenuId & "_TotDisb", strlang, "CAPTION"))
            LTXTTotOutstng.Text = FnAsgnCaptn(xmlDoc, "Total Outstanding", "TotOutstng", objTdll.FNReadResource(strMenuId & "_TotOutstng", strlang, "CAPTION"))

        Catch
            Throw
        End Try
    End Sub

End Class
