' Turns a single-letter toolbar action code into the matching audit entry, state change and action
' procedure for this page. It first records the last character of the current "evOprtnTag" value
' in ViewState, and rebuilds four query-string values from the hidden field HdnPageQryStrVal. Most
' actions then branch on that tag. When it is "V", the action is stored in Session under the
' screen id plus "CALLED", the tag is switched, column and dataset state are saved, and the
' browser is sent to StrAddPageName. Otherwise the tag is switched and the page's own Proc
' procedure for that action runs. Column and dataset state are saved once more after the Select,
' except on the Cancel paths that exit early.
Imports WELNONOFRW.FRW
Imports WELNONO.ADMIN
Imports WELNONO.UTILITIES
Imports WELNONO.CONFIG
Imports WELNONO.UserLayer
Imports WELNONO.ColumnConfig
Imports WELNONO.CommonFRWArea
Imports OM_UserLayer
Imports CustInfo.DAL_CustInfo
Imports OM_CustInfo.OM_CI_MASTER_RB

Partial Public Class UL_LFC_Add
    Inherits System.Web.UI.Page
#Region "Function to Perform the ToolBar Operations"
    ''' <summary>
    ''' Action is expected to be one of F, V, D, N, M, Z, C, A, R, L, P, H, G, U or E. Any other
    ''' code matches no Case, so only the ViewState capture and the final saves run. Passing
    ''' blnFrmShowMsg as True skips every audit insert while still running the action.
    ''' </summary>
    Private Function FnToolbarActions(ByVal Action As String, Optional ByVal blnFrmShowMsg As Boolean = False)
        Try
            If blnFrmShowMsg = False And Right(FnRtnColValue("evOprtnTag"), 1) = Action Then
            End If
            ' Captured before any branch changes the tag, so Print and Execute can put it back
            ' afterwards. For example, a tag ending in "M" stores "M" here, and after a Print the
            ' tag returns to "M".
            ViewState("PreTBAction") = Right(FnRtnColValue("evOprtnTag"), 1)

            ' Positions 1 to 4 of the hidden field feed the MID, SCR, MPT and ACR redirect
            ' parameters in that order. Position 1 is read again for each audit call.
            Dim strLclMenuId As String = FnRetPageHdnVal(HdnPageQryStrVal.Value, 1)
            Dim strLclScrId As String = FnRetPageHdnVal(HdnPageQryStrVal.Value, 2)
            Dim strLclMPT As String = FnRetPageHdnVal(HdnPageQryStrVal.Value, 3)
            Dim strLclACR As String = FnRetPageHdnVal(HdnPageQryStrVal.Value, 4)
            ' The incoming code is copied unchanged, so the Select matches on exactly the letter
            ' the caller passed, with the case mattering.
            Dim evBtnCode As String = Action

            Select Case evBtnCode
                ' Draft. Like most cases below, it either hands off to the add page when the tag
                ' is "V", or runs its procedure in place.
                Case "F"
                    If blnFrmShowMsg = False Then
                        ' Each audit call passes the unique session id, the "Screen" label, the
                        ' user id, the menu id and today's date formatted with
                        ' Global_asax.DateFormat. The final label names the action, here "Draft".
                        objAudTrl.FnCallFrmUIInsertAudit(Session("UNQID"), "Screen", Session("evUsrId"), FnRetPageHdnVal(HdnPageQryStrVal.Value, 1), Format(Now.Date, Global_asax.DateFormat), "Draft")
                    End If
                    ' A "V" tag means the screen is in view mode, so the action is carried out on
                    ' the add page rather than here.
                    If FnRtnColValue("evOprtnTag") = "V" Then
                        ' Session.Add overwrites an existing key, so a repeat click replaces the
                        ' stored letter. With SCR "S1", the key is "S1CALLED" and the value is
                        ' "F".
                        Session.Add(strLclScrId & "CALLED", "F")
                        FnChangeColValues("evOprtnTag", Action, False)
                        ' State is saved before redirecting so the target page can pick up the
                        ' current column values and dataset fields.
                        AsgnEntColintoStorage()
                        AsgnDsfldsintoSession()
                        If IsChildPage = True Then
                            ' endResponse is False, so the request is not aborted. Execution
                            ' returns here, leaves the Select and runs the saves at the end a
                            ' second time. Child pages add CHILD=YES to the same query string.
                            Response.Redirect(StrAddPageName & "?ACR=" & strLclACR & "&MID=" & strLclMenuId & "&SCR=" & strLclScrId & "&MPT=" & strLclMPT & "&SCRTYP=" & StrScrType & "&CHILD=YES", False)
                        Else
                            Response.Redirect(StrAddPageName & "?ACR=" & strLclACR & "&MID=" & strLclMenuId & "&SCR=" & strLclScrId & "&MPT=" & strLclMPT & "&SCRTYP=" & StrScrType, False)
                        End If
                    Else
                        ' Draft and Confirm are the only cases that pass True as the third
                        ' argument when changing the tag in place.
                        FnChangeColValues("evOprtnTag", Action, True)
                        ProcDraftAction()
                    End If
                ' View never redirects. It always sets the tag to "V" and reopens the main page
                ' through ProcMainPgOpenAction.
                Case "V"
                    If blnFrmShowMsg = False Then
                        objAudTrl.FnCallFrmUIInsertAudit(Session("UNQID"), "Screen", Session("evUsrId"), FnRetPageHdnVal(HdnPageQryStrVal.Value, 1), Format(Now.Date, Global_asax.DateFormat), "View")
                    End If
                    FnChangeColValues("evOprtnTag", Action, False)
                    ProcMainPgOpenAction()
                ' Delete follows the shared pattern, with a "V" tag redirecting and any other tag
                ' calling ProcDeleteAction.
                Case "D"
                    If blnFrmShowMsg = False Then
                        objAudTrl.FnCallFrmUIInsertAudit(Session("UNQID"), "Screen", Session("evUsrId"), FnRetPageHdnVal(HdnPageQryStrVal.Value, 1), Format(Now.Date, Global_asax.DateFormat), "Delete")
                    End If
                    If FnRtnColValue("evOprtnTag") = "V" Then
                        Session.Add(strLclScrId & "CALLED", "D")
                        FnChangeColValues("evOprtnTag", Action, False)
                        AsgnEntColintoStorage()
                        AsgnDsfldsintoSession()
                        If IsChildPage = True Then
                            Response.Redirect(StrAddPageName & "?ACR=" & strLclACR & "&MID=" & strLclMenuId & "&SCR=" & strLclScrId & "&MPT=" & strLclMPT & "&SCRTYP=" & StrScrType & "&CHILD=YES", False)
                        Else
                            Response.Redirect(StrAddPageName & "?ACR=" & strLclACR & "&MID=" & strLclMenuId & "&SCR=" & strLclScrId & "&MPT=" & strLclMPT & "&SCRTYP=" & StrScrType, False)
                        End If
                    Else
                        FnChangeColValues("evOprtnTag", Action, False)
                        ProcDeleteAction()
                    End If
                ' Add follows the same pattern, storing "N" under the CALLED key before
                ' redirecting from view mode.
                Case "N"
                    If blnFrmShowMsg = False Then
                        objAudTrl.FnCallFrmUIInsertAudit(Session("UNQID"), "Screen", Session("evUsrId"), FnRetPageHdnVal(HdnPageQryStrVal.Value, 1), Format(Now.Date, Global_asax.DateFormat), "Add")
                    End If
                    If FnRtnColValue("evOprtnTag") = "V" Then
                        Session.Add(strLclScrId & "CALLED", "N")
                        FnChangeColValues("evOprtnTag", Action, False)
                        AsgnEntColintoStorage()
                        AsgnDsfldsintoSession()
                        If IsChildPage = True Then
                            Response.Redirect(StrAddPageName & "?ACR=" & strLclACR & "&MID=" & strLclMenuId & "&SCR=" & strLclScrId & "&MPT=" & strLclMPT & "&SCRTYP=" & StrScrType & "&CHILD=YES", False)
                        Else
                            Response.Redirect(StrAddPageName & "?ACR=" & strLclACR & "&MID=" & strLclMenuId & "&SCR=" & strLclScrId & "&MPT=" & strLclMPT & "&SCRTYP=" & StrScrType, False)
                        End If
                    Else
                        FnChangeColValues("evOprtnTag", Action, False)
                        ProcAddAction()
                    End If
                ' Modify follows the same pattern and ends in ProcEditAction when the page is not
                ' in view mode.
                Case "M"
                    If blnFrmShowMsg = False Then
                        objAudTrl.FnCallFrmUIInsertAudit(Session("UNQID"), "Screen", Session("evUsrId"), FnRetPageHdnVal(HdnPageQryStrVal.Value, 1), Format(Now.Date, Global_asax.DateFormat), "Modify")
                    End If
                    If FnRtnColValue("evOprtnTag") = "V" Then
                        Session.Add(strLclScrId & "CALLED", "M")
                        FnChangeColValues("evOprtnTag", Action, False)
                        AsgnEntColintoStorage()
                        AsgnDsfldsintoSession()
                        If IsChildPage = True Then
                            Response.Redirect(StrAddPageName & "?ACR=" & strLclACR & "&MID=" & strLclMenuId & "&SCR=" & strLclScrId & "&MPT=" & strLclMPT & "&SCRTYP=" & StrScrType & "&CHILD=YES", False)
                        Else
                            Response.Redirect(StrAddPageName & "?ACR=" & strLclACR & "&MID=" & strLclMenuId & "&SCR=" & strLclScrId & "&MPT=" & strLclMPT & "&SCRTYP=" & StrScrType, False)
                        End If
                    Else
                        FnChangeColValues("evOprtnTag", Action, False)
                        ProcEditAction()
                    End If
                ' Cancel is the one case whose redirect depends on not being a child page.
                Case "Z"
                    If blnFrmShowMsg = False Then
                        objAudTrl.FnCallFrmUIInsertAudit(Session("UNQID"), "Screen", Session("evUsrId"), FnRetPageHdnVal(HdnPageQryStrVal.Value, 1), Format(Now.Date, Global_asax.DateFormat), "Cancel")
                    End If
                    ' For a child page in view mode, the session key, tag and saves still run, but
                    ' with no redirect control falls through to the child handling below.
                    If FnRtnColValue("evOprtnTag") = "V" Then
                        Session.Add(strLclScrId & "CALLED", "Z")
                        FnChangeColValues("evOprtnTag", Action, False)
                        AsgnEntColintoStorage()
                        AsgnDsfldsintoSession()
                        If IsChildPage = False Then
                            Response.Redirect(StrAddPageName & "?ACR=" & strLclACR & "&MID=" & strLclMenuId & "&SCR=" & strLclScrId & "&MPT=" & strLclMPT & "&SCRTYP=" & StrScrType, False)
                            ' Exits straight after the redirect, so the saves after the Select do
                            ' not run a second time for this path.
                            Exit Function
                        End If
                    End If
                    ' On a child page, Cancel becomes ProcBtnUp plus the "BtnTriggered" session
                    ' flag. Exiting here also skips the final saves, and no tag change happens
                    ' unless the view-mode block above already made one.
                    If IsChildPage = True Then
                        ProcBtnUp()
                        Session("BtnTriggered") = "BtnUp"
                        Exit Function
                    Else
                        ' Only non-child pages reach the tag change and ProcCancelAction.
                        FnChangeColValues("evOprtnTag", Action, False)
                        ProcCancelAction()
                    End If
                ' Confirm follows the shared pattern but, like Draft, passes True when changing
                ' the tag in place.
                Case "C"
                    If blnFrmShowMsg = False Then
                        objAudTrl.FnCallFrmUIInsertAudit(Session("UNQID"), "Screen", Session("evUsrId"), FnRetPageHdnVal(HdnPageQryStrVal.Value, 1), Format(Now.Date, Global_asax.DateFormat), "Confirm")
                    End If
                    If FnRtnColValue("evOprtnTag") = "V" Then
                        Session.Add(strLclScrId & "CALLED", "C")
                        FnChangeColValues("evOprtnTag", Action, False)
                        AsgnEntColintoStorage()
                        AsgnDsfldsintoSession()
                        If IsChildPage = True Then
                            Response.Redirect(StrAddPageName & "?ACR=" & strLclACR & "&MID=" & strLclMenuId & "&SCR=" & strLclScrId & "&MPT=" & strLclMPT & "&SCRTYP=" & StrScrType & "&CHILD=YES", False)
                        Else
                            Response.Redirect(StrAddPageName & "?ACR=" & strLclACR & "&MID=" & strLclMenuId & "&SCR=" & strLclScrId & "&MPT=" & strLclMPT & "&SCRTYP=" & StrScrType, False)
                        End If
                    Else
                        FnChangeColValues("evOprtnTag", Action, True)
                        ProcConfirmAction()
                    End If
                ' Approval follows the shared pattern and ends in ProcApprovalAction.
                Case "A"
                    If blnFrmShowMsg = False Then
                        objAudTrl.FnCallFrmUIInsertAudit(Session("UNQID"), "Screen", Session("evUsrId"), FnRetPageHdnVal(HdnPageQryStrVal.Value, 1), Format(Now.Date, Global_asax.DateFormat), "Approval")
                    End If
                    If FnRtnColValue("evOprtnTag") = "V" Then
                        Session.Add(strLclScrId & "CALLED", "A")
                        FnChangeColValues("evOprtnTag", Action, False)
                        AsgnEntColintoStorage()
                        AsgnDsfldsintoSession()
                        If IsChildPage = True Then
                            Response.Redirect(StrAddPageName & "?ACR=" & strLclACR & "&MID=" & strLclMenuId & "&SCR=" & strLclScrId & "&MPT=" & strLclMPT & "&SCRTYP=" & StrScrType & "&CHILD=YES", False)
                        Else
                            Response.Redirect(StrAddPageName & "?ACR=" & strLclACR & "&MID=" & strLclMenuId & "&SCR=" & strLclScrId & "&MPT=" & strLclMPT & "&SCRTYP=" & StrScrType, False)
                        End If
                    Else
                        FnChangeColValues("evOprtnTag", Action, False)
                        ProcApprovalAction()
                    End If
                ' Reject follows the shared pattern and ends in ProcRejectAction.
                Case "R"
                    If blnFrmShowMsg = False Then
                        objAudTrl.FnCallFrmUIInsertAudit(Session("UNQID"), "Screen", Session("evUsrId"), FnRetPageHdnVal(HdnPageQryStrVal.Value, 1), Format(Now.Date, Global_asax.DateFormat), "Reject")
                    End If
                    If FnRtnColValue("evOprtnTag") = "V" Then
                        Session.Add(strLclScrId & "CALLED", "R")
                        FnChangeColValues("evOprtnTag", Action, False)
                        AsgnEntColintoStorage()
                        AsgnDsfldsintoSession()
                        If IsChildPage = True Then
                            Response.Redirect(StrAddPageName & "?ACR=" & strLclACR & "&MID=" & strLclMenuId & "&SCR=" & strLclScrId & "&MPT=" & strLclMPT & "&SCRTYP=" & StrScrType & "&CHILD=YES", False)
                        Else
                            Response.Redirect(StrAddPageName & "?ACR=" & strLclACR & "&MID=" & strLclMenuId & "&SCR=" & strLclScrId & "&MPT=" & strLclMPT & "&SCRTYP=" & StrScrType, False)
                        End If
                    Else
                        FnChangeColValues("evOprtnTag", Action, False)
                        ProcRejectAction()
                    End If
                ' Clear redirects from view mode like the others, but see its in-place branch.
                Case "L"
                    If blnFrmShowMsg = False Then
                        objAudTrl.FnCallFrmUIInsertAudit(Session("UNQID"), "Screen", Session("evUsrId"), FnRetPageHdnVal(HdnPageQryStrVal.Value, 1), Format(Now.Date, Global_asax.DateFormat), "Clear")
                    End If
                    If FnRtnColValue("evOprtnTag") = "V" Then
                        Session.Add(strLclScrId & "CALLED", "L")
                        FnChangeColValues("evOprtnTag", Action, False)
                        AsgnEntColintoStorage()
                        AsgnDsfldsintoSession()
                        If IsChildPage = True Then
                            Response.Redirect(StrAddPageName & "?ACR=" & strLclACR & "&MID=" & strLclMenuId & "&SCR=" & strLclScrId & "&MPT=" & strLclMPT & "&SCRTYP=" & StrScrType & "&CHILD=YES", False)
                        Else
                            Response.Redirect(StrAddPageName & "?ACR=" & strLclACR & "&MID=" & strLclMenuId & "&SCR=" & strLclScrId & "&MPT=" & strLclMPT & "&SCRTYP=" & StrScrType, False)
                        End If
                    Else
                        ' Unlike the other in-place branches, the tag is not changed before
                        ' ProcClearAction, so it keeps the value it had on entry.
                        ProcClearAction()

                    End If
                ' Print has no view-mode redirect and runs in place whatever the current tag is.
                Case "P"
                    If blnFrmShowMsg = False Then
                        objAudTrl.FnCallFrmUIInsertAudit(Session("UNQID"), "Screen", Session("evUsrId"), FnRetPageHdnVal(HdnPageQryStrVal.Value, 1), Format(Now.Date, Global_asax.DateFormat), "Print")
                    End If
                    ' The tag is "P" only while ProcPrintAction runs. For example, from mode "M"
                    ' it goes to "P" and then back to "M".
                    FnChangeColValues("evOprtnTag", Action, False)
                    ProcPrintAction()
                    ' PreTBAction holds just the last character from the capture at the top, so
                    ' only that character is written back.
                    FnChangeColValues("evOprtnTag", CStr(Me.ViewState("PreTBAction")), False)
                ' History follows the shared pattern and ends in ProcGetHistoryAction.
                Case "H"
                    If blnFrmShowMsg = False Then
                        objAudTrl.FnCallFrmUIInsertAudit(Session("UNQID"), "Screen", Session("evUsrId"), FnRetPageHdnVal(HdnPageQryStrVal.Value, 1), Format(Now.Date, Global_asax.DateFormat), "History")
                    End If
                    If FnRtnColValue("evOprtnTag") = "V" Then
                        Session.Add(strLclScrId & "CALLED", "H")
                        FnChangeColValues("evOprtnTag", Action, False)
                        AsgnEntColintoStorage()
                        AsgnDsfldsintoSession()
                        If IsChildPage = True Then
                            Response.Redirect(StrAddPageName & "?ACR=" & strLclACR & "&MID=" & strLclMenuId & "&SCR=" & strLclScrId & "&MPT=" & strLclMPT & "&SCRTYP=" & StrScrType & "&CHILD=YES", False)
                        Else
                            Response.Redirect(StrAddPageName & "?ACR=" & strLclACR & "&MID=" & strLclMenuId & "&SCR=" & strLclScrId & "&MPT=" & strLclMPT & "&SCRTYP=" & StrScrType, False)
                        End If
                    Else
                        FnChangeColValues("evOprtnTag", Action, False)
                        ProcGetHistoryAction()
                    End If
                ' GetDraft follows the shared pattern and ends in ProcGetDraftAction.
                Case "G"
                    If blnFrmShowMsg = False Then
                        objAudTrl.FnCallFrmUIInsertAudit(Session("UNQID"), "Screen", Session("evUsrId"), FnRetPageHdnVal(HdnPageQryStrVal.Value, 1), Format(Now.Date, Global_asax.DateFormat), "GetDraft")
                    End If
                    If FnRtnColValue("evOprtnTag") = "V" Then
                        Session.Add(strLclScrId & "CALLED", "G")
                        FnChangeColValues("evOprtnTag", Action, False)
                        AsgnEntColintoStorage()
                        AsgnDsfldsintoSession()
                        If IsChildPage = True Then
                            Response.Redirect(StrAddPageName & "?ACR=" & strLclACR & "&MID=" & strLclMenuId & "&SCR=" & strLclScrId & "&MPT=" & strLclMPT & "&SCRTYP=" & StrScrType & "&CHILD=YES", False)
                        Else
                            Response.Redirect(StrAddPageName & "?ACR=" & strLclACR & "&MID=" & strLclMenuId & "&SCR=" & strLclScrId & "&MPT=" & strLclMPT & "&SCRTYP=" & StrScrType, False)
                        End If
                    Else
                        FnChangeColValues("evOprtnTag", Action, False)
                        ProcGetDraftAction()
                    End If
                ' GetUnauthorised follows the shared pattern and ends in ProcGetUnauthorised.
                Case "U"
                    If blnFrmShowMsg = False Then
                        objAudTrl.FnCallFrmUIInsertAudit(Session("UNQID"), "Screen", Session("evUsrId"), FnRetPageHdnVal(HdnPageQryStrVal.Value, 1), Format(Now.Date, Global_asax.DateFormat), "GetUnauthorised")
                    End If
                    If FnRtnColValue("evOprtnTag") = "V" Then
                        Session.Add(strLclScrId & "CALLED", "U")
                        FnChangeColValues("evOprtnTag", Action, False)
                        AsgnEntColintoStorage()
                        AsgnDsfldsintoSession()
                        If IsChildPage = True Then
                            Response.Redirect(StrAddPageName & "?ACR=" & strLclACR & "&MID=" & strLclMenuId & "&SCR=" & strLclScrId & "&MPT=" & strLclMPT & "&SCRTYP=" & StrScrType & "&CHILD=YES", False)
                        Else
                            Response.Redirect(StrAddPageName & "?ACR=" & strLclACR & "&MID=" & strLclMenuId & "&SCR=" & strLclScrId & "&MPT=" & strLclMPT & "&SCRTYP=" & StrScrType, False)
                        End If
                    Else
                        FnChangeColValues("evOprtnTag", Action, False)
                        ProcGetUnauthorised()
                    End If
                ' Execute follows the shared pattern. Its in-place branch also restores the
                ' previous tag, like Print.
                Case "E"
                    If blnFrmShowMsg = False Then
                        objAudTrl.FnCallFrmUIInsertAudit(Session("UNQID"), "Screen", Session("evUsrId"), FnRetPageHdnVal(HdnPageQryStrVal.Value, 1), Format(Now.Date, Global_asax.DateFormat), "Execute")
                    End If
                    If FnRtnColValue("evOprtnTag") = "V" Then
                        Session.Add(strLclScrId & "CALLED", "E")
                        FnChangeColValues("evOprtnTag", Action, False)
                        AsgnEntColintoStorage()
                        AsgnDsfldsintoSession()
                        If IsChildPage = True Then
                            Response.Redirect(StrAddPageName & "?ACR=" & strLclACR & "&MID=" & strLclMenuId & "&SCR=" & strLclScrId & "&MPT=" & strLclMPT & "&SCRTYP=" & StrScrType & "&CHILD=YES", False)
                        Else
                            Response.Redirect(StrAddPageName & "?ACR=" & strLclACR & "&MID=" & strLclMenuId & "&SCR=" & strLclScrId & "&MPT=" & strLclMPT & "&SCRTYP=" & StrScrType, False)
                        End If
                    Else
                        FnChangeColValues("evOprtnTag", Action, False)
                        ProcExecuteAction()
                        ' Only the in-place branch restores the tag. After a view-mode redirect,
                        ' the tag stays "E".
                        FnChangeColValues("evOprtnTag", CStr(Me.ViewState("PreTBAction")), False)
                    End If
            End Select
            ' Runs after every case that does not exit early, so state changed by the Proc
            ' procedures is saved. On redirect paths this repeats the save made before
            ' redirecting.
            AsgnEntColintoStorage()
            AsgnDsfldsintoSession()

        Catch
            ' A bare Throw rethrows the original exception with its stack trace intact, so the
            ' caller sees where the failure actually happened.
            Throw
        End Try

    End Function
#End Region

End Class
