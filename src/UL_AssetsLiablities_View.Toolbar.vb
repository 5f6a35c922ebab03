' Dispatches the page's toolbar buttons, each identified by a one-letter action code. Each code
' may first write an audit entry. If the page's current operation tag is "V", most codes do not
' run their handler here: they store the action in session under the screen id, save the page's
' column and dataset state, and redirect to the add page. Otherwise the code sets the tag in
' "evOprtnTag" and calls the matching Proc handler. ViewState("PreTBAction") keeps the tag from
' before the change, so Print and Execute can put it back afterwards.
Option Explicit On
Imports System.Data.SqlClient
Imports WELNONOFRW.FRW
Imports OM_CustInfo
Imports TTDateWeb
Imports TTDateWeb.DateWeb

Partial Public Class UL_AssetsLiablities_View
    Inherits System.Web.UI.Page

    ''' <summary>
    ''' Action is the toolbar code to run. Passing True for blnFrmShowMsg skips the audit entry. The
    ''' default of Nothing converts to False for a Boolean, so by default every branch writes its
    ''' audit row.
    ''' </summary>
    Private Function FnToolbarActions(ByVal Action As String, Optional ByVal blnFrmShowMsg As Boolean = Nothing) As Object
        Try

            If blnFrmShowMsg = False And Right(FnRtnColValue("evOprtnTag"), 1) = Action Then
            End If
            ' Saves the last character of the current tag before any branch changes it. For
            ' example, a tag of "V" stores "V" here, and Print or Execute later restores it once
            ' their handler has run.
            ViewState("PreTBAction") = Right(FnRtnColValue("evOprtnTag"), 1)
            ' The hidden field holds the query values in numbered segments: 1 is the menu id, 2
            ' the screen id, 3 and 4 the values passed on as MPT and ACR. Segment 1 is also what
            ' each audit call records.
            Dim strMenuId As String = FnRetPageHdnVal(HdnPageQryStrVal.Value, 1)
            Dim strScrId As String = FnRetPageHdnVal(HdnPageQryStrVal.Value, 2)
            Dim strCallPgMPT As String = FnRetPageHdnVal(HdnPageQryStrVal.Value, 3)
            Dim strCallPgACR As String = FnRetPageHdnVal(HdnPageQryStrVal.Value, 4)

            ' A code that matches no Case runs nothing here but still reaches the storage refresh
            ' after End Select.
            Select Case Action
                Case "F" 'Draft
                    If blnFrmShowMsg = False Then
                        ' The audit row uses today's date formatted with Global_asax.DateFormat.
                        ' The final argument is the label shown for the action, which differs from
                        ' the one-letter code (for example "N" is logged as "Add").
                        objAudTrl.FnCallFrmUIInsertAudit(Session("UNQID"), "Screen", Session("evUsrId"), FnRetPageHdnVal(HdnPageQryStrVal.Value, 1), Format(Now().Date, Global_asax.DateFormat), "Draft")
                    End If
                    ' From view mode, the action is handed to the add page instead of running
                    ' here. The session key is the screen id plus "CALLED", so screen "S1" gets
                    ' "S1CALLED" = "F". HttpSessionState.Add overwrites an existing key, so a
                    ' repeated click keeps only the latest letter.
                    If FnRtnColValue("evOprtnTag") = "V" Then
                        Session.Add(strScrId & "CALLED", "F")
                        FnChangeColValues("evOprtnTag", Action)
                        ' Column values and dataset fields are saved before redirecting, so the
                        ' add page can read the current entry from storage and session.
                        AsgnEntColintoStorage()
                        AsgnDsfldsintoSession()
                        If IsChildPage = True Then
                            ' Redirect passes False for endResponse, so the request is not ended
                            ' here and execution continues to the storage calls after End Select.
                            ' With segments 10, 20, 30, 40 the URL tail is
                            ' "?ACR=40&MID=10&SCR=20&MPT=30&CHILD=YES".
                            Response.Redirect(StrAddPageName & "?ACR=" & strCallPgACR & "&MID=" & strMenuId & "&SCR=" & strScrId & "&MPT=" & strCallPgMPT & "&CHILD=YES", False)
                        Else
                            Response.Redirect(StrAddPageName & "?ACR=" & strCallPgACR & "&MID=" & strMenuId & "&SCR=" & strScrId & "&MPT=" & strCallPgMPT, False)
                        End If

                    Else
                        ' Draft and Confirm are the only branches that pass True as the third
                        ' argument when setting the tag. Every other branch passes two arguments.
                        FnChangeColValues("evOprtnTag", Action, True)
                        ProcDraftAction()
                    End If
                ' View never redirects: it always sets the tag and reloads the main page in place.
                Case "V" 'Open in View Mode
                    If blnFrmShowMsg = False Then
                        objAudTrl.FnCallFrmUIInsertAudit(Session("UNQID"), "Screen", Session("evUsrId"), FnRetPageHdnVal(HdnPageQryStrVal.Value, 1), Format(Now().Date, Global_asax.DateFormat), "View")
                    End If
                    FnChangeColValues("evOprtnTag", Action)
                    ProcMainPgOpenAction()
                Case "D" 'Delete
                    If blnFrmShowMsg = False Then
                        objAudTrl.FnCallFrmUIInsertAudit(Session("UNQID"), "Screen", Session("evUsrId"), FnRetPageHdnVal(HdnPageQryStrVal.Value, 1), Format(Now().Date, Global_asax.DateFormat), "Delete")
                    End If

                    ' Delete follows the same pattern as Draft: hand off to the add page from view
                    ' mode, otherwise run the delete handler with the tag set to "D".
                    If FnRtnColValue("evOprtnTag") = "V" Then
                        Session.Add(strScrId & "CALLED", "D")
                        FnChangeColValues("evOprtnTag", Action)
                        AsgnEntColintoStorage()
                        AsgnDsfldsintoSession()
                        If IsChildPage = True Then
                            Response.Redirect(StrAddPageName & "?ACR=" & strCallPgACR & "&MID=" & strMenuId & "&SCR=" & strScrId & "&MPT=" & strCallPgMPT & "&CHILD=YES", False)
                        Else
                            Response.Redirect(StrAddPageName & "?ACR=" & strCallPgACR & "&MID=" & strMenuId & "&SCR=" & strScrId & "&MPT=" & strCallPgMPT, False)
                        End If
                    Else
                        FnChangeColValues("evOprtnTag", Action)
                        ProcDeleteAction()
                    End If
                Case "N" 'New
                    If blnFrmShowMsg = False Then
                        objAudTrl.FnCallFrmUIInsertAudit(Session("UNQID"), "Screen", Session("evUsrId"), FnRetPageHdnVal(HdnPageQryStrVal.Value, 1), Format(Now().Date, Global_asax.DateFormat), "Add")
                    End If
                    ' New follows the same hand-off from view mode. Otherwise the tag becomes "N"
                    ' before ProcAddAction runs.
                    If FnRtnColValue("evOprtnTag") = "V" Then
                        Session.Add(strScrId & "CALLED", "N")
                        FnChangeColValues("evOprtnTag", Action)
                        AsgnEntColintoStorage()
                        AsgnDsfldsintoSession()
                        If IsChildPage = True Then
                            Response.Redirect(StrAddPageName & "?ACR=" & strCallPgACR & "&MID=" & strMenuId & "&SCR=" & strScrId & "&MPT=" & strCallPgMPT & "&CHILD=YES", False)
                        Else
                            Response.Redirect(StrAddPageName & "?ACR=" & strCallPgACR & "&MID=" & strMenuId & "&SCR=" & strScrId & "&MPT=" & strCallPgMPT, False)
                        End If
                    Else
                        FnChangeColValues("evOprtnTag", Action)
                        ProcAddAction()
                    End If
                Case "M" 'Modify
                    If blnFrmShowMsg = False Then
                        objAudTrl.FnCallFrmUIInsertAudit(Session("UNQID"), "Screen", Session("evUsrId"), FnRetPageHdnVal(HdnPageQryStrVal.Value, 1), Format(Now().Date, Global_asax.DateFormat), "Modify")
                    End If
                    ' Modify hands off from view mode the same way. Otherwise the tag becomes "M"
                    ' before ProcEditAction.
                    If FnRtnColValue("evOprtnTag") = "V" Then
                        Session.Add(strScrId & "CALLED", "M")
                        FnChangeColValues("evOprtnTag", Action)
                        AsgnEntColintoStorage()
                        AsgnDsfldsintoSession()
                        If IsChildPage = True Then
                            Response.Redirect(StrAddPageName & "?ACR=" & strCallPgACR & "&MID=" & strMenuId & "&SCR=" & strScrId & "&MPT=" & strCallPgMPT & "&CHILD=YES", False)
                        Else
                            Response.Redirect(StrAddPageName & "?ACR=" & strCallPgACR & "&MID=" & strMenuId & "&SCR=" & strScrId & "&MPT=" & strCallPgMPT, False)
                        End If
                    Else
                        FnChangeColValues("evOprtnTag", Action)
                        ProcEditAction()
                    End If
                Case "Z" 'Cancel
                    If blnFrmShowMsg = False Then
                        objAudTrl.FnCallFrmUIInsertAudit(Session("UNQID"), "Screen", Session("evUsrId"), FnRetPageHdnVal(HdnPageQryStrVal.Value, 1), Format(Now().Date, Global_asax.DateFormat), "Cancel")
                    End If
                    ' Cancel differs from the other branches. Only a non-child page redirects from
                    ' view mode and exits. A child page in view mode gets the session key and the
                    ' "Z" tag, then falls through to the child handling below.
                    If FnRtnColValue("evOprtnTag") = "V" Then
                        Session.Add(strScrId & "CALLED", "Z")
                        FnChangeColValues("evOprtnTag", Action)
                        AsgnEntColintoStorage()
                        AsgnDsfldsintoSession()
                        If IsChildPage = False Then
                            Response.Redirect(StrAddPageName & "?ACR=" & strCallPgACR & "&MID=" & strMenuId & "&SCR=" & strScrId & "&MPT=" & strCallPgMPT, False)
                            ' Leaving here skips the refresh after End Select. The same calls
                            ' already ran just above, so the stored state matches the redirect.
                            Exit Function
                        End If
                    End If
                    ' For a child page, Cancel always ends in ProcBtnUp and sets the
                    ' "BtnTriggered" session flag, whatever the tag was. It then exits without the
                    ' final storage refresh.
                    If IsChildPage = True Then
                        ProcBtnUp()
                        Session("BtnTriggered") = "BtnUp"
                        Exit Function
                    Else
                        ' Reached only for a non-child page whose tag was not "V". The tag becomes
                        ' "Z" before the cancel handler runs.
                        FnChangeColValues("evOprtnTag", Action)
                        ProcCancelAction()
                    End If
                Case "C" 'Confirm
                    If blnFrmShowMsg = False Then
                        objAudTrl.FnCallFrmUIInsertAudit(Session("UNQID"), "Screen", Session("evUsrId"), FnRetPageHdnVal(HdnPageQryStrVal.Value, 1), Format(Now().Date, Global_asax.DateFormat), "Confirm")
                    End If

                    ' Confirm hands off from view mode like the other branches. Otherwise it sets
                    ' the tag with the extra True argument, as Draft does, before
                    ' ProcConfirmAction.
                    If FnRtnColValue("evOprtnTag") = "V" Then
                        Session.Add(strScrId & "CALLED", "C")
                        FnChangeColValues("evOprtnTag", Action)
                        AsgnEntColintoStorage()
                        AsgnDsfldsintoSession()
                        If IsChildPage = True Then
                            Response.Redirect(StrAddPageName & "?ACR=" & strCallPgACR & "&MID=" & strMenuId & "&SCR=" & strScrId & "&MPT=" & strCallPgMPT & "&CHILD=YES", False)
                        Else
                            Response.Redirect(StrAddPageName & "?ACR=" & strCallPgACR & "&MID=" & strMenuId & "&SCR=" & strScrId & "&MPT=" & strCallPgMPT, False)
                        End If
                    Else
                        FnChangeColValues("evOprtnTag", Action, True)
                        ProcConfirmAction()
                    End If
                Case "A" 'Approve
                    If blnFrmShowMsg = False Then
                        objAudTrl.FnCallFrmUIInsertAudit(Session("UNQID"), "Screen", Session("evUsrId"), FnRetPageHdnVal(HdnPageQryStrVal.Value, 1), Format(Now().Date, Global_asax.DateFormat), "Approval")
                    End If
                    ' Approve hands off from view mode. Otherwise the tag becomes "A" before
                    ' ProcApprovalAction.
                    If FnRtnColValue("evOprtnTag") = "V" Then
                        Session.Add(strScrId & "CALLED", "A")
                        FnChangeColValues("evOprtnTag", Action)
                        AsgnEntColintoStorage()
                        AsgnDsfldsintoSession()
                        If IsChildPage = True Then
                            Response.Redirect(StrAddPageName & "?ACR=" & strCallPgACR & "&MID=" & strMenuId & "&SCR=" & strScrId & "&MPT=" & strCallPgMPT & "&CHILD=YES", False)
                        Else
                            Response.Redirect(StrAddPageName & "?ACR=" & strCallPgACR & "&MID=" & strMenuId & "&SCR=" & strScrId & "&MPT=" & strCallPgMPT, False)
                        End If
                    Else
                        FnChangeColValues("evOprtnTag", Action)
                        ProcApprovalAction()
                    End If
                Case "R" 'Reject
                    If blnFrmShowMsg = False Then
                        objAudTrl.FnCallFrmUIInsertAudit(Session("UNQID"), "Screen", Session("evUsrId"), FnRetPageHdnVal(HdnPageQryStrVal.Value, 1), Format(Now().Date, Global_asax.DateFormat), "Reject")
                    End If
                    ' Reject hands off from view mode. Otherwise the tag becomes "R" before
                    ' ProcRejectAction.
                    If FnRtnColValue("evOprtnTag") = "V" Then
                        Session.Add(strScrId & "CALLED", "R")
                        FnChangeColValues("evOprtnTag", Action)
                        AsgnEntColintoStorage()
                        AsgnDsfldsintoSession()
                        If IsChildPage = True Then
                            Response.Redirect(StrAddPageName & "?ACR=" & strCallPgACR & "&MID=" & strMenuId & "&SCR=" & strScrId & "&MPT=" & strCallPgMPT & "&CHILD=YES", False)
                        Else
                            Response.Redirect(StrAddPageName & "?ACR=" & strCallPgACR & "&MID=" & strMenuId & "&SCR=" & strScrId & "&MPT=" & strCallPgMPT, False)
                        End If
                    Else
                        FnChangeColValues("evOprtnTag", Action)
                        ProcRejectAction()
                    End If
                Case "L" 'Clear
                    If blnFrmShowMsg = False Then
                        objAudTrl.FnCallFrmUIInsertAudit(Session("UNQID"), "Screen", Session("evUsrId"), FnRetPageHdnVal(HdnPageQryStrVal.Value, 1), Format(Now().Date, Global_asax.DateFormat), "Clear")
                    End If
                    ' Clear hands off from view mode like the others. On the other path it does
                    ' not change the tag, so ProcClearAction runs under whatever operation was
                    ' active.
                    If FnRtnColValue("evOprtnTag") = "V" Then
                        Session.Add(strScrId & "CALLED", "L")
                        FnChangeColValues("evOprtnTag", Action)
                        AsgnEntColintoStorage()
                        AsgnDsfldsintoSession()
                        If IsChildPage = True Then
                            Response.Redirect(StrAddPageName & "?ACR=" & strCallPgACR & "&MID=" & strMenuId & "&SCR=" & strScrId & "&MPT=" & strCallPgMPT & "&CHILD=YES", False)
                        Else
                            Response.Redirect(StrAddPageName & "?ACR=" & strCallPgACR & "&MID=" & strMenuId & "&SCR=" & strScrId & "&MPT=" & strCallPgMPT, False)
                        End If
                    Else
                        ProcClearAction()
                    End If

                ' Print has no view-mode hand-off. It runs in place under tag "P" and then
                ' restores the saved previous tag, so printing does not change the page's mode.
                ' Example: from "M", the tag goes "M" to "P" and back to "M".
                Case "P" 'Print
                    If blnFrmShowMsg = False Then
                        objAudTrl.FnCallFrmUIInsertAudit(Session("UNQID"), "Screen", Session("evUsrId"), FnRetPageHdnVal(HdnPageQryStrVal.Value, 1), Format(Now().Date, Global_asax.DateFormat), "Print")
                    End If
                    FnChangeColValues("evOprtnTag", Action)
                    ProcPrintAction()
                    FnChangeColValues("evOprtnTag", ViewState("PreTBAction"))
                ' "H" is logged as "History". It hands off from view mode, otherwise it sets tag
                ' "H" and loads the history.
                Case "H"
                    If blnFrmShowMsg = False Then
                        objAudTrl.FnCallFrmUIInsertAudit(Session("UNQID"), "Screen", Session("evUsrId"), FnRetPageHdnVal(HdnPageQryStrVal.Value, 1), Format(Now().Date, Global_asax.DateFormat), "History")
                    End If
                    If FnRtnColValue("evOprtnTag") = "V" Then
                        Session.Add(strScrId & "CALLED", "H")
                        FnChangeColValues("evOprtnTag", Action)
                        AsgnEntColintoStorage()
                        AsgnDsfldsintoSession()
                        If IsChildPage = True Then
                            Response.Redirect(StrAddPageName & "?ACR=" & strCallPgACR & "&MID=" & strMenuId & "&SCR=" & strScrId & "&MPT=" & strCallPgMPT & "&CHILD=YES", False)
                        Else
                            Response.Redirect(StrAddPageName & "?ACR=" & strCallPgACR & "&MID=" & strMenuId & "&SCR=" & strScrId & "&MPT=" & strCallPgMPT, False)
                        End If
                    Else
                        FnChangeColValues("evOprtnTag", Action)
                        ProcGetHistoryAction()
                    End If
                ' "G" is logged as "GetDraft". It follows the same hand-off rule before
                ' ProcGetDraftAction.
                Case "G"
                    If blnFrmShowMsg = False Then
                        objAudTrl.FnCallFrmUIInsertAudit(Session("UNQID"), "Screen", Session("evUsrId"), FnRetPageHdnVal(HdnPageQryStrVal.Value, 1), Format(Now().Date, Global_asax.DateFormat), "GetDraft")
                    End If
                    If FnRtnColValue("evOprtnTag") = "V" Then
                        Session.Add(strScrId & "CALLED", "G")
                        FnChangeColValues("evOprtnTag", Action)
                        AsgnEntColintoStorage()
                        AsgnDsfldsintoSession()
                        If IsChildPage = True Then
                            Response.Redirect(StrAddPageName & "?ACR=" & strCallPgACR & "&MID=" & strMenuId & "&SCR=" & strScrId & "&MPT=" & strCallPgMPT & "&CHILD=YES", False)
                        Else
                            Response.Redirect(StrAddPageName & "?ACR=" & strCallPgACR & "&MID=" & strMenuId & "&SCR=" & strScrId & "&MPT=" & strCallPgMPT, False)
                        End If
                    Else
                        FnChangeColValues("evOprtnTag", Action)
                        ProcGetDraftAction()
                    End If
                ' "U" is logged as "GetUnauthorised". It follows the same hand-off rule before
                ' ProcGetUnauthorised.
                Case "U"
                    If blnFrmShowMsg = False Then
                        objAudTrl.FnCallFrmUIInsertAudit(Session("UNQID"), "Screen", Session("evUsrId"), FnRetPageHdnVal(HdnPageQryStrVal.Value, 1), Format(Now().Date, Global_asax.DateFormat), "GetUnauthorised")
                    End If
                    If FnRtnColValue("evOprtnTag") = "V" Then
                        Session.Add(strScrId & "CALLED", "U")
                        FnChangeColValues("evOprtnTag", Action)
                        AsgnEntColintoStorage()
                        AsgnDsfldsintoSession()
                        If IsChildPage = True Then
                            Response.Redirect(StrAddPageName & "?ACR=" & strCallPgACR & "&MID=" & strMenuId & "&SCR=" & strScrId & "&MPT=" & strCallPgMPT & "&CHILD=YES", False)
                        Else
                            Response.Redirect(StrAddPageName & "?ACR=" & strCallPgACR & "&MID=" & strMenuId & "&SCR=" & strScrId & "&MPT=" & strCallPgMPT, False)
                        End If
                    Else
                        FnChangeColValues("evOprtnTag", Action)
                        ProcGetUnauthorised()
                    End If

                Case "E" 'Execute button
                    If blnFrmShowMsg = False Then
                        objAudTrl.FnCallFrmUIInsertAudit(Session("UNQID"), "Screen", Session("evUsrId"), FnRetPageHdnVal(HdnPageQryStrVal.Value, 1), Format(Now().Date, Global_asax.DateFormat), "Execute")
                    End If
                    ' From view mode Execute hands off like the others, and the tag stays "E" for
                    ' the add page.
                    If FnRtnColValue("evOprtnTag") = "V" Then
                        Session.Add(strScrId & "CALLED", "E")
                        FnChangeColValues("evOprtnTag", Action)
                        AsgnEntColintoStorage()
                        AsgnDsfldsintoSession()
                        If IsChildPage = True Then
                            Response.Redirect(StrAddPageName & "?ACR=" & strCallPgACR & "&MID=" & strMenuId & "&SCR=" & strScrId & "&MPT=" & strCallPgMPT & "&CHILD=YES", False)
                        Else
                            Response.Redirect(StrAddPageName & "?ACR=" & strCallPgACR & "&MID=" & strMenuId & "&SCR=" & strScrId & "&MPT=" & strCallPgMPT, False)
                        End If
                    Else
                        ' Outside view mode Execute behaves like Print: it runs under "E" and then
                        ' restores the saved previous tag.
                        FnChangeColValues("evOprtnTag", Action)
                        ProcExecuteAction()
                        FnChangeColValues("evOprtnTag", ViewState("PreTBAction"))
                    End If
            End Select

            ' Runs after every branch that does not exit early, including the redirect branches,
            ' because those redirects do not end the response. It saves the columns and dataset
            ' fields again, so storage and session reflect the final tag.
            AsgnEntColintoStorage()
            AsgnDsfldsintoSession()
        Catch
            Throw
        End Try

    End Function
End Class
