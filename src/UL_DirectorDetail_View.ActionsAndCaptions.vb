' Handles the toolbar actions, captions and client-side scripts of a director detail page, within
' a class whose other files supply the data, control and storage helpers called here. Most action
' routines call a helper that returns a status and compare it with "-1" to choose between the
' message page for the current toolbar letter and a follow-up path. They also set the ViewState
' flags ClrKeyFlds and ClrNonKeyFlds, which ProcClearAction later reads to decide which fields to
' wipe. Page identity travels in HdnPageQryStrVal, whose parts 1 to 4 (menu id, screen id, menu
' path, access rights) are copied into every redirect URL. Client behaviour is added by startup
' scripts registered under fixed keys, so a key such as "focus" is emitted at most once per
' response.
Imports System.ComponentModel
Imports System.Data.SqlClient
Imports System.Drawing
Imports System.Web
Imports System.Web.Services
Imports System.Web.UI
Imports System.Web.UI.WebControls
Imports System.Web.UI.HtmlControls
Imports System.Math
Imports System.Data.OleDb
Imports System.Security.Cryptography
Imports TTUSRVM.DAL
Imports System.Xml
Imports TTDBCommon
Imports TTUTILITIES
Imports AuditTrail
Imports System.Web.HttpServerUtility
Imports WELNONO.DAL_CustInfo
Imports WELNONO.OM_CustInfo
Imports WELNONOFRW
Imports TTFRW

Partial Public Class UL_DirectorDetail_View
    Inherits System.Web.UI.Page

#Region "Action Defaults"
    ''' <summary>
    ''' Runs FnExecuteValues and branches on its status: any value other than "-1" shows the message
    ''' page for the current toolbar letter, while "-1" sets HdnErrMsgTxt to "-1" and shows message
    ''' "E" with the second argument True.
    ''' </summary>
    Private Sub ProcExecuteAction()
        Dim strRetVal As Object
        Try
            strRetVal = FnExecuteValues()
            If strRetVal <> "-1" Then
                FnShowMsgPage(ToolTxt.Value.Trim, False)
            Else
                HdnErrMsgTxt.Value = "-1"
                FnShowMsgPage("E", True)
            End If
        Catch Ex As Exception
            ' Rethrows unchanged so the caller's handler sees the original exception and stack;
            ' every routine here closes with the same pattern.
            Throw
        End Try
    End Sub
    ''' <summary>
    ''' Uses the same status rule as ProcExecuteAction, but on "-1" the controls are refilled by
    ''' FnRetriveFromDs before message "N" is raised.
    ''' </summary>
    Private Sub ProcDeleteAction()
        Dim strRetVal As Object
        Try
            strRetVal = FnDeleteValues()
            If strRetVal <> "-1" Then
                FnShowMsgPage(ToolTxt.Value.Trim, False)
            Else
                FnRetriveFromDs()
                HdnErrMsgTxt.Value = "-1"
                FnShowMsgPage("N", True)
            End If
        Catch Ex As Exception
            Throw
        End Try
    End Sub
    ''' <summary>
    ''' Returns the page to its starting state: it empties the status bar texts and their entity
    ''' values, hides Xml2, arms both clear flags for the next ProcClearAction, drops the screen's
    ''' PrntTlBarAXN session entry that FnGetIt sets, and restores the OM task script.
    ''' </summary>
    Private Sub ProcCancelAction()
        Try
            ' In a single-line If, the colon-joined calls both belong to the condition, so neither
            ' parent-form clear runs on a child page.
            If Not IsChildPage Then FnClearParentFrmCtls() : FnClearParentFrmKeyCtls()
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
            Session(FnRetPageHdnVal(HdnPageQryStrVal.Value, 2) & "PrntTlBarAXN") = Nothing
            ' The default task script is copied back and re-registered under the DefaultOMTask key
            ' (IsFromPB True); when no default was stored, nothing is registered.
            ViewState("OMTaskGroup") = ViewState("DefaultOMTask")
            If ViewState("OMTaskGroup") <> Nothing Then
                ProcRegStartOMTask(ViewState("OMTaskGroup"), True)
            End If
            FnChangeColValues("evTaskName", "")
            ' Non-key controls, the dataset and key controls are all emptied, and then the non-key
            ' fields are hidden with FnShowNonKeyFlds(False, True).
            FnClearCtls()
            FnClearDataset()
            FnClearKeyCtls()
            FnShowNonKeyFlds(False, True)
        Catch ex As Exception
            Throw
        End Try
    End Sub
    ''' <summary>
    ''' Clears only what the flags allow: Cancel sets both to True, Add sets only ClrNonKeyFlds, and
    ''' Edit and view-open set both to False, so after Add the key controls keep their values.
    ''' </summary>
    Private Sub ProcClearAction()
        Try
            If ViewState("ClrKeyFlds") = True Then
                FnClearKeyCtls()
                If Not IsChildPage Then FnClearParentFrmKeyCtls()
                ' Focus moves to the first key control only if no "focus" script is already
                ' registered, so an earlier SetFocus in the same request takes precedence.
                If Not IsStartupScriptRegistered("focus") Then FnFocusToFirstKCtl()
            End If
            If ViewState("ClrNonKeyFlds") = True Then
                FnClearCtls()
                If Not IsChildPage Then FnClearParentFrmCtls()
                If Not IsStartupScriptRegistered("focus") Then FnFocusToFirstCtl()
            End If
            ' The dataset is cleared whatever the flags say.
            FnClearDataset()
        Catch Ex As Exception
            Throw
        End Try
    End Sub
    ''' <summary>
    ''' Loads the record through FnRetValues; any status other than "-1" shows the message page and
    ''' stops before the form is touched.
    ''' </summary>
    Private Sub ProcEditAction()
        Dim strRetVal As Object
        Try
            strRetVal = FnRetValues()
            If strRetVal <> "-1" Then
                FnShowMsgPage(ToolTxt.Value.Trim, False)
                Exit Sub
            End If
            ' A record flagged as modified gets a toolbar change string made of the toolbar letter
            ' followed by "#D|Y", e.g. "E#D|Y" when ToolTxt holds "E".
            If FnRtnColValue("evRecModifiedStatus") = "Y" Then
                HdnDynTlBrChange.Value = ToolTxt.Value + "#" + "D" + "|" + "Y"
            End If
            FnRetriveFromDs()
            ' Both flags are False, so a later Clear keeps the key and non-key values of the
            ' loaded record.
            ViewState("ClrKeyFlds") = False
            ViewState("ClrNonKeyFlds") = False
            FnShowNonKeyFlds(True, True)
            FnEnableBtnCtls(True)
        Catch Ex As Exception
            Throw
        End Try
    End Sub
    ''' <summary>
    ''' Performs the same lookup as ProcEditAction, but empties non-key controls (and parent-form
    ''' controls on a top-level page) before FnRetriveFromDs, and leaves ClrNonKeyFlds True so a
    ''' later Clear wipes the new entries while keeping the key.
    ''' </summary>
    Private Sub ProcAddAction()
        Dim strRetVal As Object
        Try
            strRetVal = FnRetValues()
            If strRetVal <> "-1" Then
                FnShowMsgPage(ToolTxt.Value.Trim, False)
                Exit Sub
            End If
            If Not IsChildPage Then FnClearParentFrmCtls()
            FnClearCtls()
            FnRetriveFromDs()
            ViewState("ClrKeyFlds") = False
            ViewState("ClrNonKeyFlds") = True
            FnShowNonKeyFlds(True, True)
            FnEnableBtnCtls(True)
        Catch Ex As Exception
            Throw
        End Try
    End Sub
    ''' <summary>
    ''' Reads the four page identity parts and loads values. On success it stores the entity
    ''' collection and dataset fields, then redirects to StrOpenPageName with ACR, MID, SCR and MPT,
    ''' adding CHILD=YES on a child page.
    ''' </summary>
    Private Sub ProcMainPgOpenAction()
        Dim strMnuId As String
        Dim strScrId As String
        Dim strMenuPath As String
        Dim strAccessRights As String
        Dim strRetVal As Object
        Try
            strMnuId = FnRetPageHdnVal(HdnPageQryStrVal.Value, 1)
            strScrId = FnRetPageHdnVal(HdnPageQryStrVal.Value, 2)
            strMenuPath = FnRetPageHdnVal(HdnPageQryStrVal.Value, 3)
            strAccessRights = FnRetPageHdnVal(HdnPageQryStrVal.Value, 4)
            strRetVal = FnRetValues()
            If strRetVal <> "-1" Then
                FnShowMsgPage(ToolTxt.Value.Trim, False)
                ' DoLdCMenu records the outcome: "N" when loading failed, and "Y" just before
                ' redirecting.
                ViewState("DoLdCMenu") = "N"
                Exit Sub
            End If
            AsgnEntColintoStorage()
            AsgnDsfldsintoSession()
            ViewState("DoLdCMenu") = "Y"
            If IsChildPage Then
                ' Redirect with False does not end the response, so the rest of the request still
                ' runs before the browser follows the redirect.
                Response.Redirect(StrOpenPageName & "?ACR=" & strAccessRights & "&MID=" & strMnuId & "&SCR=" & strScrId & "&MPT=" & strMenuPath & "&CHILD=YES", False)
            Else
                Response.Redirect(StrOpenPageName & "?ACR=" & strAccessRights & "&MID=" & strMnuId & "&SCR=" & strScrId & "&MPT=" & strMenuPath, False)
            End If
        Catch Ex As Exception
            Throw
        End Try
    End Sub
    ''' <summary>
    ''' Switches to view mode: ToolTxt is forced to "V" before the toolbar script is built, then the
    ''' record is loaded and its fields shown with input and sub-controls disabled, leaving only the
    ''' buttons enabled.
    ''' </summary>
    Private Sub ProcViewPgOpenAction()
        Try
            ToolTxt.Value = "V"
            FnChangeToPreTBAction()
            FnRetriveFromDs()
            ViewState("ClrKeyFlds") = False
            ViewState("ClrNonKeyFlds") = False
            FnShowNonKeyFlds(True, False)
            FnEnableCtls(False)
            FnEnableSubCtls(False)
            FnEnableBtnCtls(True)
        Catch Ex As Exception
            Throw
        End Try
    End Sub
#End Region

#Region "Change TB with Previous TB Actions"
    ''' <summary>
    ''' Rebuilds the client toolbar for the screen type, taken from ViewState("ScrType") when set
    ''' and otherwise "Y" or "N" from blnHasChildPage. For example, with no ScrType and a child
    ''' page, the script calls objTB.Build('Y') then objTB.fnChangeTBBtn('Y').
    ''' </summary>
    Private Sub FnChangeToPreTBAction()
        Try
            Dim strScript As String
            Dim strScrType As String
            If ViewState("ScrType") <> Nothing Then
                strScrType = ViewState("ScrType")
            Else
                If blnHasChildPage Then
                    strScrType = "Y"
                Else
                    strScrType = "N"
                End If
            End If

            HdnScrType.Value = Trim(strScrType)

            strScript = "<SCRIPT language='javascript'>objTB.Build('" + Trim(strScrType) + "')" + ";" + "objTB.fnChangeTBBtn('" + Trim(strScrType) + "');" + "</SCRIPT>"

            RegisterStartupScript("ChangeToPreTBAction", strScript)

        Catch Ex As Exception
            Throw
        End Try
    End Sub
#End Region

#Region "Focus"
    ''' <summary>
    ''' Registers a script that focuses the element whose client id is ctrl; "focus" is the key
    ''' ProcClearAction checks, and a second registration under the same key in one response is
    ''' ignored.
    ''' </summary>
    Private Sub SetFocus(ByVal ctrl As String)
        Try
            Dim strScript As String
            strScript = "<SCRIPT language='javascript'>document.getElementById('" + ctrl + "').focus() </SCRIPT>"
            RegisterStartupScript("focus", strScript)
        Catch Ex As Exception
            Throw
        End Try
    End Sub
#End Region

#Region "Register Start Up Script Events"
    ''' <summary>
    ''' strTaskGroup is inserted as raw script body; the two keys let a normal OM task and the
    ''' default task both be emitted in one response, each at most once.
    ''' </summary>
    Private Sub ProcRegStartOMTask(ByVal strTaskGroup As String, Optional ByVal IsFromPB As Boolean = False)
        Try
            Dim strScript As String
            strScript = "<SCRIPT language='javascript'>" + strTaskGroup + "</SCRIPT>"
            If Not IsFromPB Then
                RegisterStartupScript("OMTask", strScript)
            Else
                RegisterStartupScript("DefaultOMTask", strScript)
            End If
        Catch ex As Exception
            Throw
        End Try
    End Sub
#End Region

#Region "OM Task Clear OMTask DS"
    ''' <summary>
    ''' Blanks the seven control attribute columns in every row of TBLOMTASK and keeps the rows
    ''' themselves; with no rows nothing changes, and a missing table makes Tables return Nothing so
    ''' the loop throws.
    ''' </summary>
    Private Sub ProcClearOMTaskDS(ByRef dsFlds As DataSet)
        Try
            'Clear OM Task values for OM Task
            Dim intCnt As Integer
            For intCnt = 0 To dsFlds.Tables("TBLOMTASK").Rows.Count - 1
                dsFlds.Tables("TBLOMTASK").Rows.Item(intCnt).Item("CTLID") = ""
                dsFlds.Tables("TBLOMTASK").Rows.Item(intCnt).Item("ENABLE") = ""
                dsFlds.Tables("TBLOMTASK").Rows.Item(intCnt).Item("VISIBLE") = ""
                dsFlds.Tables("TBLOMTASK").Rows.Item(intCnt).Item("READONLY") = ""
                dsFlds.Tables("TBLOMTASK").Rows.Item(intCnt).Item("ROWHIDE") = ""
                dsFlds.Tables("TBLOMTASK").Rows.Item(intCnt).Item("CLEARCTL") = ""
                dsFlds.Tables("TBLOMTASK").Rows.Item(intCnt).Item("FOCUSTOCTRL") = ""
            Next
        Catch ex As Exception
            Throw
        End Try
    End Sub
#End Region

#Region "Assign Captions"
    ''' <summary>
    ''' Overwrites captions in xmlDoc with DView values: each row's Name, minus the menu-id prefix
    ''' and one separator character, gives the PageCtlName to find. For example, prefix "M1" and
    ''' Name "M1_BrID" give a Mid start of 4 and the result "BrID".
    ''' </summary>
    Private Sub ProcAsgnCaptn(ByRef xmlDoc As XmlDocument, ByVal DView As DataView)
        Dim strPrefix As String = FnRetPageHdnVal(HdnPageQryStrVal.Value, 1)
        Dim intCnt As Integer
        Dim strNodePath As String
        Dim node As XmlNode
        Dim CtlNodes As XmlNodeList
        Try
            For intCnt = 0 To DView.Count - 1
                strNodePath = "DETAIL/Table[PageCtlName='" & Mid(DView(intCnt).Item("Name"), strPrefix.Length + 2) & "']/PageCtlName"
                node = xmlDoc.SelectSingleNode(strNodePath)
                If Not IsNothing(node) Then
                    CtlNodes = node.ParentNode.SelectNodes("PageCtlCaption")
                    ' Rows with no matching node are skipped, and only the first PageCtlCaption
                    ' under the matched Table is replaced.
                    If CtlNodes.Count > 0 Then
                        CtlNodes.Item(0).InnerText = DView(intCnt).Item("Value")
                    End If
                End If
            Next
        Catch ex As Exception
            Throw
        End Try
    End Sub
#End Region

#Region "Assign Values to Captions"
    ''' <summary>
    ''' Sets each label from FnAsgnCaptn, passing a default text, a control key, and the resource
    ''' read under the menu id plus "_" plus that key in language strlang, e.g. "M1_BrID".
    ''' </summary>
    Private Sub ProcAsgnValToCaptn(ByRef xmlDoc As XmlDocument)
        Try
            Dim MnuId As String = FnRetPageHdnVal(HdnPageQryStrVal.Value, 1)


            LTXTPGCaption.Text = FnAsgnCaptn(xmlDoc, "Director Detail", "PGCaption", objTdll.FNReadResource(MnuId & "_PGCaption", strlang, "CAPTION"))
            LCHKExist.Text = FnAsgnCaptn(xmlDoc, "Exist", "Exist", objTdll.FNReadResource(MnuId & "_Exist", strlang, "CAPTION"))
            LTXTBrID.Text = FnAsgnCaptn(xmlDoc, "Branch ID", "BrID", objTdll.FNReadResource(MnuId & "_BrID", strlang, "CAPTION"))
            LADDADDRESS.Text = FnAsgnCaptn(xmlDoc, "Address", "ADDRESS", objTdll.FNReadResource(MnuId & "_ADDRESS", strlang, "CAPTION"))
            LTXTCusID.Text = FnAsgnCaptn(xmlDoc, "Customer/Folio NO", "CusID", objTdll.FNReadResource(MnuId & "_CusID", strlang, "CAPTION"))


        Catch ex As Exception
            Throw
        End Try
    End Sub
#End Region

#Region "Common Task Bar Actions"
    ''' <summary>
    ''' Handles toolbar letters G, H and U with one pattern; any other letter does nothing. In view
    ''' mode (evOprtnTag "V"), the letter goes into the screen's CALLED session entry and the state
    ''' is stored before redirecting to StrAddPageName; otherwise the action runs on this page and
    ''' the state is stored afterwards.
    ''' </summary>
    Private Function FnGHUToolBarAction(ByVal Action As String, Optional ByVal blnFrmShowMsg As Boolean = False)
        Dim strMnuId As String
        Dim strScrId As String
        Dim strMenuPath As String
        Dim strAccessRights As String
        Try
            strMnuId = FnRetPageHdnVal(HdnPageQryStrVal.Value, 1)
            strScrId = FnRetPageHdnVal(HdnPageQryStrVal.Value, 2)
            strMenuPath = FnRetPageHdnVal(HdnPageQryStrVal.Value, 3)
            strAccessRights = FnRetPageHdnVal(HdnPageQryStrVal.Value, 4)
            'Get Draft
            If ToolTxt.Value.Trim = "G" Then
                ' The audit row is skipped when blnFrmShowMsg is True, so a call coming from the
                ' message page adds no audit entry.
                If blnFrmShowMsg = False Then
                    objAudTrl.FnCallFrmUIInsertAudit(Session("UNQID"), "Screen", Session("evUsrId"), FnRetPageHdnVal(HdnPageQryStrVal.Value, 1), Format(Now.Date, Global_asax.DateFormat), "GetDraft")
                End If

                ' evOprtnTag is changed to the letter before AsgnEntColintoStorage, so the stored
                ' state carries the new operation.
                If FnRtnColValue("evOprtnTag") = "V" Then
                    Session.Add(strScrId & "CALLED", "G")
                    FnChangeColValues("evOprtnTag", "G")
                    AsgnEntColintoStorage()
                    AsgnDsfldsintoSession()
                    If IsChildPage Then
                        Response.Redirect(StrAddPageName & "?ACR=" & strAccessRights & "&MID=" & strMnuId & "&SCR=" & strScrId & "&MPT=" & strMenuPath & "&CHILD=YES", False)
                    Else
                        Response.Redirect(StrAddPageName & "?ACR=" & strAccessRights & "&MID=" & strMnuId & "&SCR=" & strScrId & "&MPT=" & strMenuPath, False)
                    End If
                Else
                    FnChangeColValues("evOprtnTag", "G")
                    ProcGetDraftAction()
                    AsgnEntColintoStorage()
                    AsgnDsfldsintoSession()
                End If
            ElseIf ToolTxt.Value.Trim = "H" Then
                If blnFrmShowMsg = False Then
                    objAudTrl.FnCallFrmUIInsertAudit(Session("UNQID"), "Screen", Session("evUsrId"), FnRetPageHdnVal(HdnPageQryStrVal.Value, 1), Format(Now.Date, Global_asax.DateFormat), "History")
                End If
                If FnRtnColValue("evOprtnTag") = "V" Then
                    Session.Add(strScrId & "CALLED", "H")
                    FnChangeColValues("evOprtnTag", "H")
                    AsgnEntColintoStorage()
                    AsgnDsfldsintoSession()
                    If IsChildPage Then
                        Response.Redirect(StrAddPageName & "?ACR=" & strAccessRights & "&MID=" & strMnuId & "&SCR=" & strScrId & "&MPT=" & strMenuPath & "&CHILD=YES", False)
                    Else
                        Response.Redirect(StrAddPageName & "?ACR=" & strAccessRights & "&MID=" & strMnuId & "&SCR=" & strScrId & "&MPT=" & strMenuPath, False)
                    End If
                Else
                    FnChangeColValues("evOprtnTag", "H")
                    ProcGetHistoryAction()
                    AsgnEntColintoStorage()
                    AsgnDsfldsintoSession()
                End If
            ElseIf ToolTxt.Value.Trim = "U" Then
                If blnFrmShowMsg = False Then
                    objAudTrl.FnCallFrmUIInsertAudit(Session("UNQID"), "Screen", Session("evUsrId"), FnRetPageHdnVal(HdnPageQryStrVal.Value, 1), Format(Now.Date, Global_asax.DateFormat), "GetUnauthorised")
                End If
                If FnRtnColValue("evOprtnTag") = "V" Then
                    Session.Add(strScrId & "CALLED", "U")
                    FnChangeColValues("evOprtnTag", "U")
                    AsgnEntColintoStorage()
                    AsgnDsfldsintoSession()
                    If IsChildPage Then
                        Response.Redirect(StrAddPageName & "?ACR=" & strAccessRights & "&MID=" & strMnuId & "&SCR=" & strScrId & "&MPT=" & strMenuPath & "&CHILD=YES", False)
                    Else
                        Response.Redirect(StrAddPageName & "?ACR=" & strAccessRights & "&MID=" & strMnuId & "&SCR=" & strScrId & "&MPT=" & strMenuPath, False)
                    End If
                Else
                    FnChangeColValues("evOprtnTag", "U")
                    ProcGetUnauthorised()
                    AsgnEntColintoStorage()
                    AsgnDsfldsintoSession()
                End If
            End If
        Catch Ex As Exception
            Throw
        End Try
    End Function


#End Region

#Region "Get It Function"
    ''' <summary>
    ''' Looks up the upper-cased txtGetIt entry through FnGetItCommon for the current screen and the
    ''' user's id and job role; a Nothing result puts focus back on txtGetIt.
    ''' </summary>
    Private Function FnGetIt()
        Dim strPrevPageQueryStringValue As String
        Dim ColGetIt As Collection

        Try
            Dim strItemName As String

            strItemName = Request.Form("txtGetIt").ToUpper
            ColGetIt = New Collection
            ColGetIt = objUIFunctions.FnGetItCommon(strItemName, FnRetPageHdnVal(HdnPageQryStrVal.Value, 2), Session("evUsrId"), Session("evJobRole"))
            If IsNothing(ColGetIt) Then
                SetFocus("txtGetIt")
                Exit Function
            End If
            Session("BtnTriggered") = "btnGetIt"
            ' When HasValues is -1, the target screen's identity replaces HdnPageQryStrVal as
            ' MnuId|ScreenId|MenuPath|AccessRights, the same order read as parts 1 to 4 elsewhere,
            ' and the old value is restored once navigation is set up.
            If ColGetIt("HasValues") = -1 Then
                strPrevPageQueryStringValue = HdnPageQryStrVal.Value
                HdnPageQryStrVal.Value = ColGetIt("MnuId") + "|"
                HdnPageQryStrVal.Value += ColGetIt("ScreenId") + "|"
                HdnPageQryStrVal.Value += ColGetIt("MenuPath") + "|"
                HdnPageQryStrVal.Value += ColGetIt("AccessRights")
                ' The CALLED entry is ScrAcronym, ScrType, Mode and KeyFields joined by
                ' StrSeperator; PrntTlBarAXN gets Mode, the entry ProcCancelAction later clears.
                Session.Item(ColGetIt("ScreenId") & "CALLED") = ColGetIt("ScrAcronym") + StrSeperator
                Session.Item(ColGetIt("ScreenId") & "CALLED") += ColGetIt("ScrType") + StrSeperator
                Session.Item(ColGetIt("ScreenId") & "CALLED") += ColGetIt("Mode") + StrSeperator
                Session.Item(ColGetIt("ScreenId") & "CALLED") += ColGetIt("KeyFields")
                Session.Item(ColGetIt("ScreenId") & "PrntTlBarAXN") = ColGetIt("Mode")
                ' With SplitLength above 1, types "EV" and "N" register PageType as a startup
                ' script, with "EV" also setting evScrType; any other type, or a SplitLength of 1
                ' or less, redirects to PageType.
                If ColGetIt("SplitLength") > 1 Then
                    Select Case UCase(ColGetIt("ScrType"))
                        Case "EV"
                            Session("evScrType") = "EV"
                            RegisterStartupScript("OpenNewWindow", ColGetIt("PageType"))
                        Case "N"
                            RegisterStartupScript("OpenNewWindow", ColGetIt("PageType"))
                        Case Else
                            Response.Redirect(ColGetIt("PageType"), False)
                    End Select
                Else
                    Response.Redirect(ColGetIt("PageType"), False)
                End If
                ' The value is restored even after a redirect, since a redirect with False lets
                ' the page go on processing with the hidden field.
                HdnPageQryStrVal.Value = strPrevPageQueryStringValue
            End If
        Catch ex As Exception
            Throw
        End Try
    End Function
#End Region

#Region "Change COL Item Values"
    ''' <summary>
    ''' Sets INNERTEXT of every ColnEntVar entry whose NAME equals ItemName, and changes nothing
    ''' when none matches. With Append, the new text is added to the old, e.g. "AB" plus "C" gives
    ''' "ABC".
    ''' </summary>
    Public Function FnChangeColValues(ByVal ItemName As String, ByVal ItemValue As String, Optional ByVal Append As Boolean = False)
        Dim intCnt As Integer
        Dim StrOldVal As Object
        Try
            For intCnt = 0 To UBound(ColnEntVar)
                If ColnEntVar(intCnt)("NAME") = ItemName Then
                    StrOldVal = ColnEntVar(intCnt)("INNERTEXT")
                    ' A Collection item cannot be reassigned through its key, so the value is
                    ' removed and added again under the same key.
                    ColnEntVar(intCnt).Remove("INNERTEXT")
                    If Append Then
                        ColnEntVar(intCnt).Add(StrOldVal + ItemValue, "INNERTEXT")
                    Else
                        ColnEntVar(intCnt).Add(ItemValue, "INNERTEXT")
                    End If
                End If
            Next
        Catch ex As Exception
            Throw
        End Try
    End Function

#End Region

End Class
