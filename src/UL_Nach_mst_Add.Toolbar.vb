' Handles the toolbar buttons of this page, where each button is passed in as a one-letter action
' code. For each action, the code first writes an audit entry unless the caller suppresses it. It
' then checks the current value of the "evOprtnTag" column. When that value is "V", the action is
' recorded in session and the browser is redirected to the add page; otherwise the matching Proc
' routine runs in place. The entity columns and dataset fields are copied into storage and session
' after each branch that does not leave early, so the page that loads next can restore them.
' ViewState("PreTBAction") keeps the previous operation letter so that the print and execute
' actions can put it back afterwards.
Imports System.Web.UI.WebControls
Imports VB = Microsoft.VisualBasic
Imports WELNONOFRW.FRW.loginSession
Imports WELNONOFRW.FRW
Imports WELNONOFRW.FRW.Transaction
Imports WELNONOFRW.FRW.Common
Imports WELNONOFRW.FRW.TTAuditTrail
Partial Public Class UL_Nach_mst_Add
    Inherits System.Web.UI.Page
#Region "Functions"
#Region "NTier"
    ''' <summary>
    ''' Action picks the branch: F, V, D, N, M, Z, C, A, R, L, P, H, G, U or E. Any other letter
    ''' matches no case and goes straight to the storage calls at the end. blnFrmShowMsg defaults to
    ''' False through Nothing; passing True skips every audit insert, for example when the function
    ''' is called again after a message has been shown.
    ''' </summary>
    Private Function FnToolbarActions(ByVal Action As String, Optional ByVal blnFrmShowMsg As Boolean = Nothing) As Object

        Try

            Dim strModuleId As String
            Dim strScrId As String
            Dim strMPT As String
            Dim strACR As String

            ' Stores only the last character of the current operation tag, before any case changes
            ' it. The P and E paths write it back afterwards. An empty tag gives an empty string
            ' here.
            ViewState("PreTBAction") = VB.Right(FnRtnColValue("evOprtnTag"), 1)

            ' The hidden field holds the page's query-string values by position: 1 is the module
            ' id, 2 the screen id, 3 MPT and 4 ACR. They are read once here so that every redirect
            ' below can rebuild the same query string. Position 1 is also read again for each
            ' audit call.
            strModuleId = FnRetPageHdnVal(HdnPageQryStrVal.Value, 1)
            strScrId = FnRetPageHdnVal(HdnPageQryStrVal.Value, 2)
            strMPT = FnRetPageHdnVal(HdnPageQryStrVal.Value, 3)
            strACR = FnRetPageHdnVal(HdnPageQryStrVal.Value, 4)

            ' Apart from V and P, every case follows the same shape. It audits the action, then
            ' redirects if the current tag is "V", or otherwise sets the tag to the new letter and
            ' runs that action's routine.
            Select Case Action
                Case "F"
                    ' The audit label differs per case, here "Draft". The date is today's date
                    ' formatted with the application-wide DateFormat.
                    If blnFrmShowMsg = False Then
                        objAudTrl.FnCallFrmUIInsertAudit(Session.Item("UNQID"), "Screen", Session.Item("evUsrId"), FnRetPageHdnVal(HdnPageQryStrVal.Value, 1), Format(Now.Date(), Global_asax.DateFormat), "Draft")
                    End If
                    ' In view mode the action is not run on this request. It is handed to
                    ' StrAddPageName by redirect instead.
                    If FnRtnColValue("evOprtnTag") = "V" Then
                        ' The session key joins the screen id and "CALLED". For screen id "S01"
                        ' and action F, the key is "S01CALLED" and its value is "F", which tells
                        ' the target page which button started the move. Session.Add replaces an
                        ' existing value under the same key.
                        Session.Add(strScrId & "CALLED", "F")
                        FnChangeColValues("evOprtnTag", Action)
                        ' The tag is changed first and then saved with the entity columns and
                        ' dataset fields. Because of this order, the redirected page sees the new
                        ' letter rather than "V".
                        AsgnEntColintoStorage()
                        AsgnDsfldsintoSession()
                        If IsChildPage = True Then
                            ' Passing False as the second argument does not end the response.
                            ' Execution continues after the redirect is queued, so the storage
                            ' calls after the Select still run on this request. Child pages add
                            ' CHILD=YES so the target page knows it is opened as a child.
                            Response.Redirect(StrAddPageName & "?ACR=" & strACR & "&MID=" & strModuleId & "&SCR=" & strScrId & "&MPT=" & strMPT & "&SCRTYP=" & StrScrType & "&CHILD=YES", False)
                        Else
                            Response.Redirect(StrAddPageName & "?ACR=" & strACR & "&MID=" & strModuleId & "&SCR=" & strScrId & "&MPT=" & strMPT & "&SCRTYP=" & StrScrType, False)
                        End If
                    Else
                        ' Only the F and C paths pass True as the third argument of
                        ' FnChangeColValues. All the others use the two-argument form.
                        FnChangeColValues("evOprtnTag", Action, True)
                        ProcDraftAction()
                    End If
                ' View always runs in place with no redirect, whatever the current tag is. It sets
                ' the tag to V, which is the value that routes later actions into the redirect
                ' branches.
                Case "V"
                    If blnFrmShowMsg = False Then
                        objAudTrl.FnCallFrmUIInsertAudit(Session.Item("UNQID"), "Screen", Session.Item("evUsrId"), FnRetPageHdnVal(HdnPageQryStrVal.Value, 1), Format(Now.Date(), Global_asax.DateFormat), "View")
                    End If
                    FnChangeColValues("evOprtnTag", Action)
                    ProcMainPgOpenAction()
                Case "D" 'delete
                    If blnFrmShowMsg = False Then
                        objAudTrl.FnCallFrmUIInsertAudit(Session.Item("UNQID"), "Screen", Session.Item("evUsrId"), FnRetPageHdnVal(HdnPageQryStrVal.Value, 1), Format(Now.Date(), Global_asax.DateFormat), "Delete")
                    End If
                    ' Delete follows the same pattern. In view mode it saves state and redirects;
                    ' otherwise it sets the tag to D and runs ProcDeleteAction.
                    If FnRtnColValue("evOprtnTag") = "V" Then
                        Session.Add(strScrId & "CALLED", "D")
                        FnChangeColValues("evOprtnTag", Action)
                        AsgnEntColintoStorage()
                        AsgnDsfldsintoSession()
                        If IsChildPage = True Then
                            Response.Redirect(StrAddPageName & "?ACR=" & strACR & "&MID=" & strModuleId & "&SCR=" & strScrId & "&MPT=" & strMPT & "&SCRTYP=" & StrScrType & "&CHILD=YES", False)
                        Else
                            Response.Redirect(StrAddPageName & "?ACR=" & strACR & "&MID=" & strModuleId & "&SCR=" & strScrId & "&MPT=" & strMPT & "&SCRTYP=" & StrScrType, False)
                        End If
                    Else
                        FnChangeColValues("evOprtnTag", Action)
                        ProcDeleteAction()
                    End If
                Case "N"
                    If blnFrmShowMsg = False Then
                        objAudTrl.FnCallFrmUIInsertAudit(Session.Item("UNQID"), "Screen", Session.Item("evUsrId"), FnRetPageHdnVal(HdnPageQryStrVal.Value, 1), Format(Now.Date(), Global_asax.DateFormat), "Add")
                    End If
                    ' Add follows the same pattern. Coming from view mode, the session key records
                    ' "N" before the redirect.
                    If FnRtnColValue("evOprtnTag") = "V" Then
                        Session.Add(strScrId & "CALLED", "N")
                        FnChangeColValues("evOprtnTag", Action)
                        AsgnEntColintoStorage()
                        AsgnDsfldsintoSession()
                        If IsChildPage = True Then
                            Response.Redirect(StrAddPageName & "?ACR=" & strACR & "&MID=" & strModuleId & "&SCR=" & strScrId & "&MPT=" & strMPT & "&SCRTYP=" & StrScrType & "&CHILD=YES", False)
                        Else
                            Response.Redirect(StrAddPageName & "?ACR=" & strACR & "&MID=" & strModuleId & "&SCR=" & strScrId & "&MPT=" & strMPT & "&SCRTYP=" & StrScrType, False)
                        End If
                    Else
                        FnChangeColValues("evOprtnTag", Action)
                        ProcAddAction()
                    End If
                Case "M"
                    If blnFrmShowMsg = False Then
                        objAudTrl.FnCallFrmUIInsertAudit(Session.Item("UNQID"), "Screen", Session.Item("evUsrId"), FnRetPageHdnVal(HdnPageQryStrVal.Value, 1), Format(Now.Date(), Global_asax.DateFormat), "Modify")
                    End If
                    If FnRtnColValue("evOprtnTag") = "V" Then
                        Session.Add(strScrId & "CALLED", "M")
                        FnChangeColValues("evOprtnTag", Action)
                        AsgnEntColintoStorage()
                        AsgnDsfldsintoSession()
                        If IsChildPage = True Then
                            Response.Redirect(StrAddPageName & "?ACR=" & strACR & "&MID=" & strModuleId & "&SCR=" & strScrId & "&MPT=" & strMPT & "&SCRTYP=" & StrScrType & "&CHILD=YES", False)
                        Else
                            Response.Redirect(StrAddPageName & "?ACR=" & strACR & "&MID=" & strModuleId & "&SCR=" & strScrId & "&MPT=" & strMPT & "&SCRTYP=" & StrScrType, False)
                        End If
                    Else
                        ' The tag is set to M before the unique-id check. If the check fails, the
                        ' tag stays M while the storage calls at the end are skipped.
                        FnChangeColValues("evOprtnTag", Action)
                        ' Modify needs a unique id in TXTunique. If the text is empty, an alert
                        ' script is written into the response and the function exits before
                        ' ProcEditAction and before the final storage calls.
                        If CType(TXTunique, TextBox).Text = "" Then
                            Response.Write("<script>alert('Select the Unique id for modification')</script>")
                            Exit Function
                        Else
                            ProcEditAction()
                        End If
                    End If
                Case "Z"
                    If blnFrmShowMsg = False Then
                        objAudTrl.FnCallFrmUIInsertAudit(Session.Item("UNQID"), "Screen", Session.Item("evUsrId"), FnRetPageHdnVal(HdnPageQryStrVal.Value, 1), Format(Now.Date(), Global_asax.DateFormat), "Cancel")
                    End If
                    ' Cancel in view mode always saves state, but only a non-child page redirects
                    ' and exits here. A child page in view mode continues to the child check
                    ' below, with the tag already set to Z.
                    If FnRtnColValue("evOprtnTag") = "V" Then
                        Session.Add(strScrId & "CALLED", "Z")
                        FnChangeColValues("evOprtnTag", Action)
                        AsgnEntColintoStorage()
                        AsgnDsfldsintoSession()
                        If IsChildPage <> True Then
                            Response.Redirect(StrAddPageName & "?ACR=" & strACR & "&MID=" & strModuleId & "&SCR=" & strScrId & "&MPT=" & strMPT & "&SCRTYP=" & StrScrType, False)
                            Exit Function
                        End If
                    End If
                    ' On a child page, cancel runs ProcBtnUp instead of ProcCancelAction and sets
                    ' the session flag "BtnTriggered" to "BtnUp". It then exits, so the final
                    ' storage calls do not run on this path. This holds whether or not the page
                    ' was in view mode.
                    If IsChildPage = True Then
                        ProcBtnUp()
                        Session.Item("BtnTriggered") = "BtnUp"
                        Exit Function
                    Else
                        ' Only a non-child page that is not in view mode reaches the regular
                        ' cancel routine, which runs after the tag is set to Z.
                        FnChangeColValues("evOprtnTag", Action)
                        ProcCancelAction()
                    End If
                Case "C"
                    If blnFrmShowMsg = False Then
                        objAudTrl.FnCallFrmUIInsertAudit(Session.Item("UNQID"), "Screen", Session.Item("evUsrId"), FnRetPageHdnVal(HdnPageQryStrVal.Value, 1), Format(Now.Date(), Global_asax.DateFormat), "Confirm")
                    End If
                    If FnRtnColValue("evOprtnTag") = "V" Then
                        Session.Add(strScrId & "CALLED", "C")
                        FnChangeColValues("evOprtnTag", Action)
                        AsgnEntColintoStorage()
                        AsgnDsfldsintoSession()
                        If IsChildPage = True Then
                            Response.Redirect(StrAddPageName & "?ACR=" & strACR & "&MID=" & strModuleId & "&SCR=" & strScrId & "&MPT=" & strMPT & "&SCRTYP=" & StrScrType & "&CHILD=YES", False)
                        Else
                            Response.Redirect(StrAddPageName & "?ACR=" & strACR & "&MID=" & strModuleId & "&SCR=" & strScrId & "&MPT=" & strMPT & "&SCRTYP=" & StrScrType, False)
                        End If
                    Else
                        ' Confirm, like Draft, passes True as the third argument when running in
                        ' place.
                        FnChangeColValues("evOprtnTag", Action, True)
                        ProcConfirmAction()
                    End If
                Case "A"
                    If blnFrmShowMsg = False Then
                        objAudTrl.FnCallFrmUIInsertAudit(Session.Item("UNQID"), "Screen", Session.Item("evUsrId"), FnRetPageHdnVal(HdnPageQryStrVal.Value, 1), Format(Now.Date(), Global_asax.DateFormat), "Approval")
                    End If
                    ' Approve and reject (A and R) follow the common pattern. In view mode they
                    ' record their letter and redirect; otherwise they run their own routines.
                    If FnRtnColValue("evOprtnTag") = "V" Then
                        Session.Add(strScrId & "CALLED", "A")
                        FnChangeColValues("evOprtnTag", Action)
                        AsgnEntColintoStorage()
                        AsgnDsfldsintoSession()
                        If IsChildPage = True Then
                            Response.Redirect(StrAddPageName & "?ACR=" & strACR & "&MID=" & strModuleId & "&SCR=" & strScrId & "&MPT=" & strMPT & "&SCRTYP=" & StrScrType & "&CHILD=YES", False)
                        Else
                            Response.Redirect(StrAddPageName & "?ACR=" & strACR & "&MID=" & strModuleId & "&SCR=" & strScrId & "&MPT=" & strMPT & "&SCRTYP=" & StrScrType, False)
                        End If
                    Else
                        FnChangeColValues("evOprtnTag", Action)
                        ProcApprovalAction()
                    End If
                Case "R"
                    If blnFrmShowMsg = False Then
                        objAudTrl.FnCallFrmUIInsertAudit(Session.Item("UNQID"), "Screen", Session.Item("evUsrId"), FnRetPageHdnVal(HdnPageQryStrVal.Value, 1), Format(Now.Date(), Global_asax.DateFormat), "Reject")
                    End If
                    If FnRtnColValue("evOprtnTag") = "V" Then
                        Session.Add(strScrId & "CALLED", "R")
                        FnChangeColValues("evOprtnTag", Action)
                        AsgnEntColintoStorage()
                        AsgnDsfldsintoSession()
                        If IsChildPage = True Then
                            Response.Redirect(StrAddPageName & "?ACR=" & strACR & "&MID=" & strModuleId & "&SCR=" & strScrId & "&MPT=" & strMPT & "&SCRTYP=" & StrScrType & "&CHILD=YES", False)
                        Else
                            Response.Redirect(StrAddPageName & "?ACR=" & strACR & "&MID=" & strModuleId & "&SCR=" & strScrId & "&MPT=" & strMPT & "&SCRTYP=" & StrScrType, False)
                        End If
                    Else
                        FnChangeColValues("evOprtnTag", Action)
                        ProcRejectAction()
                    End If
                Case "L"
                    If blnFrmShowMsg = False Then
                        objAudTrl.FnCallFrmUIInsertAudit(Session.Item("UNQID"), "Screen", Session.Item("evUsrId"), FnRetPageHdnVal(HdnPageQryStrVal.Value, 1), Format(Now.Date(), Global_asax.DateFormat), "Clear")
                    End If
                    ' Clear redirects from view mode like the others. When not in view mode, it
                    ' calls ProcClearAction without first changing the tag to L.
                    If FnRtnColValue("evOprtnTag") = "V" Then
                        Session.Add(strScrId & "CALLED", "L")
                        FnChangeColValues("evOprtnTag", Action)
                        AsgnEntColintoStorage()
                        AsgnDsfldsintoSession()
                        If IsChildPage = True Then
                            Response.Redirect(StrAddPageName & "?ACR=" & strACR & "&MID=" & strModuleId & "&SCR=" & strScrId & "&MPT=" & strMPT & "&SCRTYP=" & StrScrType & "&CHILD=YES", False)
                        Else
                            Response.Redirect(StrAddPageName & "?ACR=" & strACR & "&MID=" & strModuleId & "&SCR=" & strScrId & "&MPT=" & strMPT & "&SCRTYP=" & StrScrType, False)
                        End If
                    Else
                        ProcClearAction()
                    End If
                ' Print never redirects and has no view-mode check. It sets the tag to P only
                ' while ProcPrintAction runs, then restores the letter saved at the start. For
                ' example, a tag of M becomes P during printing and M again afterwards.
                Case "P"
                    If blnFrmShowMsg = False Then
                        objAudTrl.FnCallFrmUIInsertAudit(Session.Item("UNQID"), "Screen", Session.Item("evUsrId"), FnRetPageHdnVal(HdnPageQryStrVal.Value, 1), Format(Now.Date(), Global_asax.DateFormat), "Print")
                    End If
                    FnChangeColValues("evOprtnTag", Action)
                    ProcPrintAction()
                    ' Only one character was saved, so a longer tag would be restored as its last
                    ' character alone.
                    FnChangeColValues("evOprtnTag", ViewState("PreTBAction"))
                Case "H"
                    If blnFrmShowMsg = False Then
                        objAudTrl.FnCallFrmUIInsertAudit(Session.Item("UNQID"), "Screen", Session.Item("evUsrId"), FnRetPageHdnVal(HdnPageQryStrVal.Value, 1), Format(Now.Date(), Global_asax.DateFormat), "History")
                    End If
                    ' History, get-draft and get-unauthorised (H, G and U) all follow the common
                    ' pattern. In view mode they redirect with their letter in session; otherwise
                    ' they set the tag and call their own routine.
                    If FnRtnColValue("evOprtnTag") = "V" Then
                        Session.Add(strScrId & "CALLED", "H")
                        FnChangeColValues("evOprtnTag", Action)
                        AsgnEntColintoStorage()
                        AsgnDsfldsintoSession()
                        If IsChildPage = True Then
                            Response.Redirect(StrAddPageName & "?ACR=" & strACR & "&MID=" & strModuleId & "&SCR=" & strScrId & "&MPT=" & strMPT & "&SCRTYP=" & StrScrType & "&CHILD=YES", False)
                        Else
                            Response.Redirect(StrAddPageName & "?ACR=" & strACR & "&MID=" & strModuleId & "&SCR=" & strScrId & "&MPT=" & strMPT & "&SCRTYP=" & StrScrType, False)
                        End If
                    Else
                        FnChangeColValues("evOprtnTag", Action)
                        ProcGetHistoryAction()
                    End If
                Case "G"
                    If blnFrmShowMsg = False Then
                        objAudTrl.FnCallFrmUIInsertAudit(Session.Item("UNQID"), "Screen", Session.Item("evUsrId"), FnRetPageHdnVal(HdnPageQryStrVal.Value, 1), Format(Now.Date(), Global_asax.DateFormat), "GetDraft")
                    End If
                    If FnRtnColValue("evOprtnTag") = "V" Then
                        Session.Add(strScrId & "CALLED", "G")
                        FnChangeColValues("evOprtnTag", Action)
                        AsgnEntColintoStorage()
                        AsgnDsfldsintoSession()
                        If IsChildPage = True Then
                            Response.Redirect(StrAddPageName & "?ACR=" & strACR & "&MID=" & strModuleId & "&SCR=" & strScrId & "&MPT=" & strMPT & "&SCRTYP=" & StrScrType & "&CHILD=YES", False)
                        Else
                            Response.Redirect(StrAddPageName & "?ACR=" & strACR & "&MID=" & strModuleId & "&SCR=" & strScrId & "&MPT=" & strMPT & "&SCRTYP=" & StrScrType, False)
                        End If
                    Else
                        FnChangeColValues("evOprtnTag", Action)
                        ProcGetDraftAction()
                    End If
                Case "U"
                    If blnFrmShowMsg = False Then
                        objAudTrl.FnCallFrmUIInsertAudit(Session.Item("UNQID"), "Screen", Session.Item("evUsrId"), FnRetPageHdnVal(HdnPageQryStrVal.Value, 1), Format(Now.Date(), Global_asax.DateFormat), "GetUnauthorised")
                    End If
                    If FnRtnColValue("evOprtnTag") = "V" Then
                        Session.Add(strScrId & "CALLED", "U")
                        FnChangeColValues("evOprtnTag", Action)
                        AsgnEntColintoStorage()
                        AsgnDsfldsintoSession()
                        If IsChildPage = True Then
                            Response.Redirect(StrAddPageName & "?ACR=" & strACR & "&MID=" & strModuleId & "&SCR=" & strScrId & "&MPT=" & strMPT & "&SCRTYP=" & StrScrType & "&CHILD=YES", False)
                        Else
                            Response.Redirect(StrAddPageName & "?ACR=" & strACR & "&MID=" & strModuleId & "&SCR=" & strScrId & "&MPT=" & strMPT & "&SCRTYP=" & StrScrType, False)
                        End If
                    Else
                        FnChangeColValues("evOprtnTag", Action)
                        ProcGetUnauthorised()
                    End If
                ' Execute redirects from view mode like the other actions. When run in place, it
                ' behaves like print: the tag becomes E for the call to ProcExecuteAction and is
                ' then restored to the saved letter.
                Case "E"
                    If blnFrmShowMsg = False Then
                        objAudTrl.FnCallFrmUIInsertAudit(Session.Item("UNQID"), "Screen", Session.Item("evUsrId"), FnRetPageHdnVal(HdnPageQryStrVal.Value, 1), Format(Now.Date(), Global_asax.DateFormat), "Execute")
                    End If
                    If FnRtnColValue("evOprtnTag") = "V" Then
                        Session.Add(strScrId & "CALLED", "E")
                        FnChangeColValues("evOprtnTag", Action)
                        AsgnEntColintoStorage()
                        AsgnDsfldsintoSession()
                        If IsChildPage = True Then
                            Response.Redirect(StrAddPageName & "?ACR=" & strACR & "&MID=" & strModuleId & "&SCR=" & strScrId & "&MPT=" & strMPT & "&SCRTYP=" & StrScrType & "&CHILD=YES", False)
                        Else
                            Response.Redirect(StrAddPageName & "?ACR=" & strACR & "&MID=" & strModuleId & "&SCR=" & strScrId & "&MPT=" & strMPT & "&SCRTYP=" & StrScrType, False)
                        End If
                    Else
                        FnChangeColValues("evOprtnTag", Action)
                        ProcExecuteAction()
                        ' The restore happens only on the in-place path. After the view-mode
                        ' redirect, the tag stays E in storage.
                        FnChangeColValues("evOprtnTag", ViewState("PreTBAction"))
                    End If
            End Select

            ' Reached after every case except the early exits: Modify with an empty unique id,
            ' Cancel's redirect, and Cancel's child path. Redirected requests also reach it
            ' because the response was not ended. The order matches the branches above: entity
            ' columns first, then dataset fields.
            AsgnEntColintoStorage()
            AsgnDsfldsintoSession()

        Catch
            Throw
        End Try

    End Function
#End Region

#End Region
End Class
