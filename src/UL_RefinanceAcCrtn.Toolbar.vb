' Dispatches a one-letter toolbar action code on this page. It first saves the previous operation
' tag in ViewState and reads the menu, screen, MPT and ACR values out of the hidden query-string
' field. For most codes it then writes an audit-trail row. When the page is in view mode (tag
' "V"), the chosen code is stored in session under the screen id, the tag is switched, entity
' columns and dataset fields are saved, and the browser is sent to the add page with the same
' query values. Otherwise the tag is switched and the page's own Proc handler runs in place.
' Print, and Execute outside view mode, put the previous tag back afterwards, and each path that
' finishes without Exit Function saves storage and session at the end.
Imports TTDataAccess
Imports TTTextBoxValidation
Imports WELNONOFRW.FRW
Imports System.Web.UI.WebControls
Imports System.Web.UI
Imports System.Web.UI.HtmlControls
Imports System.Exception
Imports System.Web

Partial Public Class UL_RefinanceAcCrtn
    Inherits System.Web.UI.Page


#Region " ToolBar Action ToolBar Action"

    'Added on 02-01-2013 for creating screen navigating with tool bar.
    Private Function FnToolbarActions(ByVal Action As String, Optional ByVal blnFrmShowMsg As Boolean = False) As Object
        ' The Catch below rethrows unchanged, so an error from an audit insert, a Proc handler or
        ' a redirect reaches the caller as it was raised, and the closing storage calls at the end
        ' do not run.
        Try

            Dim strScrId As String
            Dim strMPT As String
            Dim strAcr As String
            Dim strMenuId As String
            Dim strMode As String

            'Ref bug id- 1917
            If blnFrmShowMsg = False And Right(FnRtnColValue("evOprtnTag"), 1) = Action Then
            End If

            ' The tag is saved before any case changes it, so Print and Execute can restore it;
            ' only its last character is kept. Example: if the tag is "M" when Print is pressed,
            ' "M" is saved here, the tag becomes "P" while ProcPrintAction runs, and it is set
            ' back to "M" afterwards.
            Me.ViewState("PreTBAction") = Right(FnRtnColValue("evOprtnTag"), 1)
            ' The four query values are read by position from the single hidden field: 1 menu id,
            ' 2 screen id, 3 MPT, 4 ACR. The redirects below rebuild the query string from them,
            ' so these indexes must match how the field was filled.
            strMenuId = FnRetPageHdnVal(HdnPageQryStrVal.Value, 1)
            strScrId = FnRetPageHdnVal(HdnPageQryStrVal.Value, 2)
            strMPT = FnRetPageHdnVal(HdnPageQryStrVal.Value, 3)
            strAcr = FnRetPageHdnVal(HdnPageQryStrVal.Value, 4)
            strMode = Action

            ' Going by the audit label each case writes: F draft, V view, D delete, N add, M
            ' modify, Z cancel, C confirm, A approval, R reject, L clear, P print, H history, G
            ' get draft, U get unauthorised, E execute. An unknown code matches no case, so only
            ' the closing storage calls run, and the function returns Nothing because no value is
            ' ever assigned.
            Select Case strMode

                Case "F"
                    ' When blnFrmShowMsg is True the audit insert is skipped. The row carries the
                    ' session UNQID, the user id, the menu id from the hidden field, today's date
                    ' formatted with Global_asax.DateFormat, and a label for the action, here
                    ' "Draft". The same guard opens every case.
                    If blnFrmShowMsg = False Then
                        'Inserting Audit Trail entry
                        objAudTrl.FnCallFrmUIInsertAudit(Session("UNQID"), "Screen", Session("evUsrId"), FnRetPageHdnVal(HdnPageQryStrVal.Value, 1), Format(Now.Date, Global_asax.DateFormat), "Draft")
                    End If

                    'Only Called SP. Redirect happens after Call VW
                    If FnRtnColValue("evOprtnTag") = "V" Then
                        ' In view mode the action is handed to the add page. The requested code is
                        ' stored under the screen id plus "CALLED" (Session.Add overwrites an
                        ' existing key), for example screen id "S1" with action "F" stores "F"
                        ' under "S1CALLED". The tag is then switched before redirecting.
                        Session.Add(strScrId + "CALLED", "F")
                        FnChangeColValues("evOprtnTag", Action)
                        ' Entity columns go to storage and dataset fields to session before the
                        ' redirect call, so they hold the current values when the request ends;
                        ' the same pair runs again at the end of the function.
                        AsgnEntColintoStorage()
                        AsgnDsfldsintoSession()
                        If IsChildPage = True Then
                            ' Passing False to Redirect does not end the response, so execution
                            ' continues past the Select. The child variant only appends CHILD=YES
                            ' to the same ACR, MID, SCR and MPT query built on StrAddPageName.
                            Response.Redirect(StrAddPageName + "?ACR=" + strAcr + "&MID=" + strMenuId + "&SCR=" + strScrId + "&MPT=" + strMPT + "&CHILD=YES", False)
                        Else
                            Response.Redirect(StrAddPageName + "?ACR=" + strAcr + "&MID=" + strMenuId + "&SCR=" + strScrId + "&MPT=" + strMPT, False)
                        End If
                    Else
                        'Modified on 28 Apr 2012 for BugID: 12309 - change on ReDirectionToAddList
                        'Redirect happens after VW.
                        FnChangeColValues("evOprtnTag", Action, True)
                        ' The tag change just above passes True as a third argument, which only
                        ' Draft and Confirm do; all other cases use the two-argument form.
                        ' ProcDraftAction then runs on this page with no redirect from here.
                        ProcDraftAction()

                    End If

                Case "V"
                    'getting the response from the message frm1
                    If blnFrmShowMsg = False Then
                        'Inserting Audit Trail entry
                        objAudTrl.FnCallFrmUIInsertAudit(Session("UNQID"), "Screen", Session("evUsrId"), FnRetPageHdnVal(HdnPageQryStrVal.Value, 1), Format(Now.Date, Global_asax.DateFormat), "View")
                    End If

                    ' View has no redirect branch. It sets the tag to "V", the value every
                    ' redirecting case tests for, and opens the main page through
                    ' ProcMainPgOpenAction.
                    FnChangeColValues("evOprtnTag", Action)
                    ProcMainPgOpenAction()


                Case "D"
                    If blnFrmShowMsg = False Then
                        'Inserting Audit Trail entry
                        objAudTrl.FnCallFrmUIInsertAudit(Session("UNQID"), "Screen", Session("evUsrId"), FnRetPageHdnVal(HdnPageQryStrVal.Value, 1), Format(Now.Date, Global_asax.DateFormat), "Delete")
                    End If

                    'Only Called SP. Redirect happens after Call VW
                    If FnRtnColValue("evOprtnTag") = "V" Then
                        ' Same view-mode hand-off as Draft, recording "D" as the pending code
                        ' before redirecting.
                        Session.Add(strScrId + "CALLED", "D")
                        FnChangeColValues("evOprtnTag", Action)
                        AsgnEntColintoStorage()
                        AsgnDsfldsintoSession()
                        If IsChildPage = True Then
                            Response.Redirect(StrAddPageName + "?ACR=" + strAcr + "&MID=" + strMenuId + "&SCR=" + strScrId + "&MPT=" + strMPT + "&CHILD=YES", False)
                        Else
                            Response.Redirect(StrAddPageName + "?ACR=" + strAcr + "&MID=" + strMenuId + "&SCR=" + strScrId + "&MPT=" + strMPT, False)
                        End If
                    Else
                        'Redirect happens after VW.
                        FnChangeColValues("evOprtnTag", Action)
                        ProcDeleteAction()
                    End If

                Case "N"
                    If blnFrmShowMsg = False Then
                        'Inserting Audit Trail entry
                        objAudTrl.FnCallFrmUIInsertAudit(Session("UNQID"), "Screen", Session("evUsrId"), FnRetPageHdnVal(HdnPageQryStrVal.Value, 1), Format(Now.Date, Global_asax.DateFormat), "Add")
                    End If

                    'Only Called SP. Redirect happens after Call VW
                    If FnRtnColValue("evOprtnTag") = "V" Then
                        Session.Add(strScrId + "CALLED", "N")
                        FnChangeColValues("evOprtnTag", Action)
                        AsgnEntColintoStorage()
                        AsgnDsfldsintoSession()
                        If IsChildPage = True Then
                            Response.Redirect(StrAddPageName + "?ACR=" + strAcr + "&MID=" + strMenuId + "&SCR=" + strScrId + "&MPT=" + strMPT + "&CHILD=YES", False)
                        Else
                            Response.Redirect(StrAddPageName + "?ACR=" + strAcr + "&MID=" + strMenuId + "&SCR=" + strScrId + "&MPT=" + strMPT, False)
                        End If
                    Else
                        'Redirect happens after VW.
                        FnChangeColValues("evOprtnTag", Action)
                        ProcAddAction()
                    End If

                Case "M"
                    If blnFrmShowMsg = False Then
                        'Inserting Audit Trail entry
                        objAudTrl.FnCallFrmUIInsertAudit(Session("UNQID"), "Screen", Session("evUsrId"), FnRetPageHdnVal(HdnPageQryStrVal.Value, 1), Format(Now.Date, Global_asax.DateFormat), "Modify")
                    End If

                    'Only Called SP. Redirect happens after Call VW
                    If FnRtnColValue("evOprtnTag") = "V" Then
                        Session.Add(strScrId + "CALLED", "M")
                        FnChangeColValues("evOprtnTag", Action)
                        AsgnEntColintoStorage()
                        AsgnDsfldsintoSession()
                        If IsChildPage = True Then
                            Response.Redirect(StrAddPageName + "?ACR=" + strAcr + "&MID=" + strMenuId + "&SCR=" + strScrId + "&MPT=" + strMPT + "&CHILD=YES", False)
                        Else
                            Response.Redirect(StrAddPageName + "?ACR=" + strAcr + "&MID=" + strMenuId + "&SCR=" + strScrId + "&MPT=" + strMPT, False)
                        End If
                    Else
                        'Redirect happens after VW.
                        FnChangeColValues("evOprtnTag", Action)
                        ProcEditAction()
                    End If

                Case "Z"
                    If blnFrmShowMsg = False Then
                        'Inserting Audit Trail entry
                        objAudTrl.FnCallFrmUIInsertAudit(Session("UNQID"), "Screen", Session("evUsrId"), FnRetPageHdnVal(HdnPageQryStrVal.Value, 1), Format(Now.Date, Global_asax.DateFormat), "Cancel")
                    End If

                    'Only Called SP. Redirect happens after Call VW
                    If FnRtnColValue("evOprtnTag") = "V" Then
                        Session.Add(strScrId + "CALLED", "Z")
                        FnChangeColValues("evOprtnTag", Action)
                        AsgnEntColintoStorage()
                        AsgnDsfldsintoSession()
                        ' Cancel differs here. In view mode only a non-child page redirects, and
                        ' it leaves at once with Exit Function, so the closing storage calls are
                        ' skipped; the pair just above has already run.
                        If IsChildPage = False Then
                            Response.Redirect(StrAddPageName + "?ACR=" + strAcr + "&MID=" + strMenuId + "&SCR=" + strScrId + "&MPT=" + strMPT, False)
                            Exit Function
                        End If

                    End If

                    ' A child page reaches this in any mode, including view mode after the tag was
                    ' already set to "Z". It never calls ProcCancelAction: it runs ProcBtnUp,
                    ' records "BtnUp" in Session("BtnTriggered") and exits without the closing
                    ' storage calls.
                    If IsChildPage = True Then
                        ProcBtnUp()     'Modified on 06-Sep-2011. BugId: 00007303
                        Session("BtnTriggered") = "BtnUp"
                        Exit Function
                    End If
                    'Redirect happens after VW.
                    FnChangeColValues("evOprtnTag", Action)
                    ' Only a non-child page outside view mode gets this far in the Cancel case.
                    ProcCancelAction()

                Case "C"  'Modified on 15 Jan 2012 for BugID: 7276. Change due to Confirm/Reject/Approval screens combined.
                    If blnFrmShowMsg = False Then
                        'Inserting Audit Trail entry
                        objAudTrl.FnCallFrmUIInsertAudit(Session("UNQID"), "Screen", Session("evUsrId"), FnRetPageHdnVal(HdnPageQryStrVal.Value, 1), Format(Now.Date, Global_asax.DateFormat), "Confirm")
                    End If

                    'Only Called SP. Redirect happens after Call VW
                    If FnRtnColValue("evOprtnTag") = "V" Then
                        Session.Add(strScrId + "CALLED", "C")
                        FnChangeColValues("evOprtnTag", Action)
                        AsgnEntColintoStorage()
                        AsgnDsfldsintoSession()
                        If IsChildPage = True Then
                            Response.Redirect(StrAddPageName + "?ACR=" + strAcr + "&MID=" + strMenuId + "&SCR=" + strScrId + "&MPT=" + strMPT + "&CHILD=YES", False)
                        Else
                            Response.Redirect(StrAddPageName + "?ACR=" + strAcr + "&MID=" + strMenuId + "&SCR=" + strScrId + "&MPT=" + strMPT, False)
                        End If
                    Else
                        'Redirect happens after VW.
                        FnChangeColValues("evOprtnTag", Action, True)
                        ' As with Draft, the tag change just above passes True as the third
                        ' argument before ProcConfirmAction runs.
                        ProcConfirmAction()
                    End If

                Case "A"
                    If blnFrmShowMsg = False Then
                        'Inserting Audit Trail entry
                        objAudTrl.FnCallFrmUIInsertAudit(Session("UNQID"), "Screen", Session("evUsrId"), FnRetPageHdnVal(HdnPageQryStrVal.Value, 1), Format(Now.Date, Global_asax.DateFormat), "Approval")
                    End If


                    'Only Called SP. Redirect happens after Call VW
                    If FnRtnColValue("evOprtnTag") = "V" Then
                        Session.Add(strScrId + "CALLED", "A")
                        FnChangeColValues("evOprtnTag", Action)
                        AsgnEntColintoStorage()
                        AsgnDsfldsintoSession()
                        If IsChildPage = True Then
                            Response.Redirect(StrAddPageName + "?ACR=" + strAcr + "&MID=" + strMenuId + "&SCR=" + strScrId + "&MPT=" + strMPT + "&CHILD=YES", False)
                        Else
                            Response.Redirect(StrAddPageName + "?ACR=" + strAcr + "&MID=" + strMenuId + "&SCR=" + strScrId + "&MPT=" + strMPT, False)
                        End If
                    Else
                        'Redirect happens after VW.
                        FnChangeColValues("evOprtnTag", Action)
                        ProcApprovalAction()
                    End If


                Case "R"
                    If blnFrmShowMsg = False Then
                        'Inserting Audit Trail entry
                        objAudTrl.FnCallFrmUIInsertAudit(Session("UNQID"), "Screen", Session("evUsrId"), FnRetPageHdnVal(HdnPageQryStrVal.Value, 1), Format(Now.Date, Global_asax.DateFormat), "Reject")
                    End If

                    'Only Called SP. Redirect happens after Call VW
                    If FnRtnColValue("evOprtnTag") = "V" Then
                        Session.Add(strScrId + "CALLED", "R")
                        FnChangeColValues("evOprtnTag", Action)
                        AsgnEntColintoStorage()
                        AsgnDsfldsintoSession()
                        If IsChildPage = True Then
                            Response.Redirect(StrAddPageName + "?ACR=" + strAcr + "&MID=" + strMenuId + "&SCR=" + strScrId + "&MPT=" + strMPT + "&CHILD=YES", False)
                        Else
                            Response.Redirect(StrAddPageName + "?ACR=" + strAcr + "&MID=" + strMenuId + "&SCR=" + strScrId + "&MPT=" + strMPT, False)
                        End If
                    Else
                        'Redirect happens after VW.
                        FnChangeColValues("evOprtnTag", Action)
                        ProcRejectAction()
                    End If


                ' Outside view mode Clear calls ProcClearAction without changing the tag, so this
                ' case itself leaves the tag as it was before the button was pressed.
                Case "L"
                    If blnFrmShowMsg = False Then
                        'Inserting Audit Trail entry
                        objAudTrl.FnCallFrmUIInsertAudit(Session("UNQID"), "Screen", Session("evUsrId"), FnRetPageHdnVal(HdnPageQryStrVal.Value, 1), Format(Now.Date, Global_asax.DateFormat), "Clear")
                    End If

                    'Only Called SP. Redirect happens after Call VW
                    If FnRtnColValue("evOprtnTag") = "V" Then
                        Session.Add(strScrId + "CALLED", "L")
                        FnChangeColValues("evOprtnTag", Action)
                        AsgnEntColintoStorage()
                        AsgnDsfldsintoSession()
                        If IsChildPage = True Then
                            Response.Redirect(StrAddPageName + "?ACR=" + strAcr + "&MID=" + strMenuId + "&SCR=" + strScrId + "&MPT=" + strMPT + "&CHILD=YES", False)
                        Else
                            Response.Redirect(StrAddPageName + "?ACR=" + strAcr + "&MID=" + strMenuId + "&SCR=" + strScrId + "&MPT=" + strMPT, False)
                        End If
                    Else
                        'Redirect happens after VW.
                        ProcClearAction()
                    End If

                Case "P"
                    If blnFrmShowMsg = False Then
                        'Inserting Audit Trail entry
                        objAudTrl.FnCallFrmUIInsertAudit(Session("UNQID"), "Screen", Session("evUsrId"), FnRetPageHdnVal(HdnPageQryStrVal.Value, 1), Format(Now.Date, Global_asax.DateFormat), "Print")
                    End If
                    ' Print works in any mode and never redirects. The tag is "P" only while
                    ' ProcPrintAction runs and is then restored from ViewState("PreTBAction"), so
                    ' the screen keeps the mode it was in.
                    FnChangeColValues("evOprtnTag", Action)
                    ProcPrintAction()
                    FnChangeColValues("evOprtnTag", Me.ViewState("PreTBAction"))

                Case "H"
                    If blnFrmShowMsg = False Then
                        'Inserting Audit Trail entry
                        objAudTrl.FnCallFrmUIInsertAudit(Session("UNQID"), "Screen", Session("evUsrId"), FnRetPageHdnVal(HdnPageQryStrVal.Value, 1), Format(Now.Date, Global_asax.DateFormat), "History")
                    End If

                    'Only Called SP. Redirect happens after Call VW
                    If FnRtnColValue("evOprtnTag") = "V" Then
                        ' History, Get Draft and Get Unauthorised follow the same two-branch shape
                        ' as Delete; only the session code, the audit label and the handler called
                        ' outside view mode differ.
                        Session.Add(strScrId + "CALLED", "H")
                        FnChangeColValues("evOprtnTag", Action)
                        AsgnEntColintoStorage()
                        AsgnDsfldsintoSession()
                        If IsChildPage = True Then
                            Response.Redirect(StrAddPageName + "?ACR=" + strAcr + "&MID=" + strMenuId + "&SCR=" + strScrId + "&MPT=" + strMPT + "&CHILD=YES", False)
                        Else
                            Response.Redirect(StrAddPageName + "?ACR=" + strAcr + "&MID=" + strMenuId + "&SCR=" + strScrId + "&MPT=" + strMPT, False)
                        End If
                    Else
                        'Redirect happens after VW.
                        FnChangeColValues("evOprtnTag", Action)
                        ProcGetHistoryAction()
                    End If

                Case "G"
                    If blnFrmShowMsg = False Then
                        'Inserting Audit Trail entry
                        objAudTrl.FnCallFrmUIInsertAudit(Session("UNQID"), "Screen", Session("evUsrId"), FnRetPageHdnVal(HdnPageQryStrVal.Value, 1), Format(Now.Date, Global_asax.DateFormat), "GetDraft")
                    End If

                    'Only Called SP. Redirect happens after Call VW
                    If FnRtnColValue("evOprtnTag") = "V" Then
                        Session.Add(strScrId + "CALLED", "G")
                        FnChangeColValues("evOprtnTag", Action)
                        AsgnEntColintoStorage()
                        AsgnDsfldsintoSession()
                        If IsChildPage = True Then
                            Response.Redirect(StrAddPageName + "?ACR=" + strAcr + "&MID=" + strMenuId + "&SCR=" + strScrId + "&MPT=" + strMPT + "&CHILD=YES", False)
                        Else
                            Response.Redirect(StrAddPageName + "?ACR=" + strAcr + "&MID=" + strMenuId + "&SCR=" + strScrId + "&MPT=" + strMPT, False)
                        End If
                    Else
                        'Redirect happens after VW.
                        FnChangeColValues("evOprtnTag", Action)
                        ProcGetDraftAction()
                    End If

                Case "U"
                    If blnFrmShowMsg = False Then
                        'Inserting Audit Trail entry
                        objAudTrl.FnCallFrmUIInsertAudit(Session("UNQID"), "Screen", Session("evUsrId"), FnRetPageHdnVal(HdnPageQryStrVal.Value, 1), Format(Now.Date, Global_asax.DateFormat), "GetUnauthorised")
                    End If

                    'Only Called SP. Redirect happens after Call VW
                    If FnRtnColValue("evOprtnTag") = "V" Then
                        Session.Add(strScrId + "CALLED", "U")
                        FnChangeColValues("evOprtnTag", Action)
                        AsgnEntColintoStorage()
                        AsgnDsfldsintoSession()
                        If IsChildPage = True Then
                            Response.Redirect(StrAddPageName + "?ACR=" + strAcr + "&MID=" + strMenuId + "&SCR=" + strScrId + "&MPT=" + strMPT + "&CHILD=YES", False)
                        Else
                            Response.Redirect(StrAddPageName + "?ACR=" + strAcr + "&MID=" + strMenuId + "&SCR=" + strScrId + "&MPT=" + strMPT, False)
                        End If
                    Else
                        'Redirect happens after VW.
                        FnChangeColValues("evOprtnTag", Action)
                        ProcGetUnauthorised()
                    End If

                Case "E" 'Added 24-May-16
                    If blnFrmShowMsg = False Then
                        'Inserting Audit Trail entry
                        objAudTrl.FnCallFrmUIInsertAudit(Session("UNQID"), "Screen", Session("evUsrId"), FnRetPageHdnVal(HdnPageQryStrVal.Value, 1), Format(Now.Date, Global_asax.DateFormat), "Execute")
                    End If

                    'Only Called SP. Redirect happens after Call VW
                    If FnRtnColValue("evOprtnTag") = "V" Then
                        Session.Add(strScrId + "CALLED", "E")
                        FnChangeColValues("evOprtnTag", Action)
                        AsgnEntColintoStorage()
                        AsgnDsfldsintoSession()
                        If IsChildPage = True Then
                            Response.Redirect(StrAddPageName + "?ACR=" + strAcr + "&MID=" + strMenuId + "&SCR=" + strScrId + "&MPT=" + strMPT + "&CHILD=YES", False)
                        Else
                            Response.Redirect(StrAddPageName + "?ACR=" + strAcr + "&MID=" + strMenuId + "&SCR=" + strScrId + "&MPT=" + strMPT, False)
                        End If
                    Else
                        'Redirect happens after VW.
                        FnChangeColValues("evOprtnTag", Action)
                        ProcExecuteAction()
                        ' Execute restores the saved tag after ProcExecuteAction only outside view
                        ' mode. In view mode it redirects like the other cases and leaves "E" as
                        ' the tag.
                        FnChangeColValues("evOprtnTag", Me.ViewState("PreTBAction"))
                    End If

            End Select

            ' These run after every case that did not Exit Function, including the redirecting
            ' ones, since Redirect was called with False. They save entity columns and dataset
            ' fields as they stand after the handler or tag change.
            AsgnEntColintoStorage()
            AsgnDsfldsintoSession()

        Catch

            ' Throw with no argument rethrows the current exception and keeps its original stack
            ' trace.
            Throw

        End Try
    End Function
#End Region


End Class
