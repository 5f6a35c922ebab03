' Routes each toolbar button of this page, identified by a one-letter action code, to the routine
' that carries it out. A single function reads the operation tag "evOprtnTag" through
' FnRtnColValue and writes an audit entry unless blnFrmShowMsg is set. It then either handles the
' action on this page or, when the current tag is "V", records the requested action in session,
' saves entity and dataset state, and redirects to the add page with the screen parameters. The
' tag is the shared state: it is read to pick the branch, overwritten with the new action letter,
' and for print and execute put back from ViewState afterwards. Unless a branch exits early,
' entity columns and dataset fields are written to storage and session at the end, so the next
' request sees the updated tag.
Imports OM_CustInfo
Imports System.Data.SqlClient
Imports CL_CustInfo
Imports DAL_CustInfo
Partial Public Class UL_Selling_Add
    Inherits System.Web.UI.Page

#Region "Functions/Procedures"

    ''' <summary>
    ''' Action is a single letter matched by the Select Case below; any letter not listed falls
    ''' through with no branch taken and only the final storage calls run. With blnFrmShowMsg True
    ''' every audit insert is skipped but the rest of the branch runs the same way. The function
    ''' returns no explicit value, so callers receive Nothing.
    ''' </summary>
    Private Function FnToolbarActions(ByVal Action As String, Optional ByVal blnFrmShowMsg As Boolean = False)
        Try

            ' The four values read below are reused in every redirect URL built in this function,
            ' in the order ACR, MID, SCR, MPT, while they are read from positions 4, 1, 2 and 3 of
            ' the hidden field.
            Dim strACR, strMnuId, strScrId, strMPT As String
            If blnFrmShowMsg = False And Right(FnRtnColValue("evOprtnTag"), 1) = Action Then

            End If
            ' Keeps the last character of the tag as it was before this action, so the print and
            ' execute branches can put it back once their routine has finished.
            ViewState("PreTBAction") = Right(FnRtnColValue("evOprtnTag"), 1)
            ' Positions 1 to 4 of the hidden query-string value hold the menu id, screen id, MPT
            ' value and ACR value; the screen id also prefixes the session key that stores the
            ' requested action.
            strMnuId = FnRetPageHdnVal(HdnPageQryStrVal.Value, 1)
            strScrId = FnRetPageHdnVal(HdnPageQryStrVal.Value, 2)
            strMPT = FnRetPageHdnVal(HdnPageQryStrVal.Value, 3)
            strACR = FnRetPageHdnVal(HdnPageQryStrVal.Value, 4)
            ' Nearly every branch follows the same pattern: an optional audit entry, then a
            ' view-mode check that either redirects to the add page or sets the tag and calls the
            ' matching Proc routine. V and P have no view-mode check, and Z differs for child
            ' pages.
            Select Case Action
                Case "F"
                    If blnFrmShowMsg = False Then

                        ' The audit call gets the session's unique id, the user id, the menu id
                        ' from position 1 and today's date formatted with Global_asax.DateFormat,
                        ' plus a label naming the action, here "Draft".
                        objAudTrl.FnCallFrmUIInsertAudit(Session("UNQID"), "Screen", Session("evUsrId"), FnRetPageHdnVal(HdnPageQryStrVal.Value, 1), Format(Now.Date, Global_asax.DateFormat), "Draft")


                    End If
                    ' A tag of "V" means the page is only showing a record, so the action is not
                    ' carried out here; the request is passed to the add page instead.
                    If FnRtnColValue("evOprtnTag") = "V" Then

                        ' HttpSessionState.Add overwrites an existing entry, so a second click
                        ' replaces the stored letter instead of failing. The key is the screen id
                        ' followed by "CALLED"; for screen id "20" it would be "20CALLED" holding
                        ' "F".
                        Session.Add(strScrId & "CALLED", "F")

                        ' The tag must hold the new letter before the two storage calls below,
                        ' otherwise the add page would read the old "V".
                        FnChangeColValues("evOprtnTag", Action, False)
                        ' Entity columns and dataset fields are saved before redirecting, because
                        ' the add page can only see what was put in storage and session.
                        AsgnEntColintoStorage()
                        AsgnDsfldsintoSession()

                        ' Child pages get an extra "&CHILD=YES" at the end of the query string;
                        ' the rest of the URL is the same.
                        If IsChildPage Then
                            ' Chr(63), Chr(61) and Chr(38) are "?", "=" and "&". With
                            ' StrAddPageName "Add.aspx", ACR "1", MID "10", SCR "20", MPT "3" and
                            ' StrScrType "T" this builds
                            ' "Add.aspx?ACR=1&MID=10&SCR=20&MPT=3&SCRTYP=T&CHILD=YES". Passing
                            ' False to Response.Redirect lets the request keep running, so control
                            ' continues to the storage calls after the Select Case.
                            Response.Redirect(StrAddPageName & Chr(63) & "ACR" & Chr(61) & strACR & Chr(38) & "MID" & Chr(61) & strMnuId & Chr(38) & "SCR" & Chr(61) & strScrId & Chr(38) & "MPT" & Chr(61) & strMPT & Chr(38) & "SCRTYP" & Chr(61) & StrScrType & Chr(38) & "CHILD" & Chr(61) & "YES", False)
                        Else
                            Response.Redirect(StrAddPageName & Chr(63) & "ACR" & Chr(61) & strACR & Chr(38) & "MID" & Chr(61) & strMnuId & Chr(38) & "SCR" & Chr(61) & strScrId & Chr(38) & "MPT" & Chr(61) & strMPT & Chr(38) & "SCRTYP" & Chr(61) & StrScrType, False)
                        End If
                    Else
                        ' Draft and confirm pass True as the third argument to FnChangeColValues,
                        ' while the other actions pass False.
                        FnChangeColValues("evOprtnTag", Action, True)
                        ProcDraftAction()
                    End If
                ' View mode is handled on this page in every case: the tag becomes "V" and the
                ' main page open routine runs, with no redirect.
                Case "V"
                    If blnFrmShowMsg = False Then

                        objAudTrl.FnCallFrmUIInsertAudit(Session("UNQID"), "Screen", Session("evUsrId"), FnRetPageHdnVal(HdnPageQryStrVal.Value, 1), Format(Now.Date, Global_asax.DateFormat), "View")


                    End If

                    FnChangeColValues("evOprtnTag", Action, False)
                    ProcMainPgOpenAction()

                ' Delete follows the same view-mode redirect pattern and stores "D" under the
                ' screen's CALLED key.
                Case "D"

                    If blnFrmShowMsg = False Then

                        objAudTrl.FnCallFrmUIInsertAudit(Session("UNQID"), "Screen", Session("evUsrId"), FnRetPageHdnVal(HdnPageQryStrVal.Value, 1), Format(Now.Date, Global_asax.DateFormat), "Delete")


                    End If
                    If FnRtnColValue("evOprtnTag") = "V" Then

                        Session.Add(strScrId & "CALLED", "D")

                        FnChangeColValues("evOprtnTag", Action, False)
                        AsgnEntColintoStorage()
                        AsgnDsfldsintoSession()

                        If IsChildPage Then
                            Response.Redirect(StrAddPageName & Chr(63) & "ACR" & Chr(61) & strACR & Chr(38) & "MID" & Chr(61) & strMnuId & Chr(38) & "SCR" & Chr(61) & strScrId & Chr(38) & "MPT" & Chr(61) & strMPT & Chr(38) & "SCRTYP" & Chr(61) & StrScrType & Chr(38) & "CHILD" & Chr(61) & "YES", False)
                        Else
                            Response.Redirect(StrAddPageName & Chr(63) & "ACR" & Chr(61) & strACR & Chr(38) & "MID" & Chr(61) & strMnuId & Chr(38) & "SCR" & Chr(61) & strScrId & Chr(38) & "MPT" & Chr(61) & strMPT & Chr(38) & "SCRTYP" & Chr(61) & StrScrType, False)
                        End If
                    Else
                        ' Outside view mode the tag is set to "D" before ProcDeleteAction, so that
                        ' routine sees the delete tag.
                        FnChangeColValues("evOprtnTag", Action, False)
                        ProcDeleteAction()
                    End If
                ' Add stores "N" for the add page when in view mode; otherwise ProcAddAction runs
                ' on this page.
                Case "N"

                    If blnFrmShowMsg = False Then

                        objAudTrl.FnCallFrmUIInsertAudit(Session("UNQID"), "Screen", Session("evUsrId"), FnRetPageHdnVal(HdnPageQryStrVal.Value, 1), Format(Now.Date, Global_asax.DateFormat), "Add")


                    End If
                    If FnRtnColValue("evOprtnTag") = "V" Then

                        Session.Add(strScrId & "CALLED", "N")

                        FnChangeColValues("evOprtnTag", Action, False)
                        AsgnEntColintoStorage()
                        AsgnDsfldsintoSession()

                        If IsChildPage Then
                            Response.Redirect(StrAddPageName & Chr(63) & "ACR" & Chr(61) & strACR & Chr(38) & "MID" & Chr(61) & strMnuId & Chr(38) & "SCR" & Chr(61) & strScrId & Chr(38) & "MPT" & Chr(61) & strMPT & Chr(38) & "SCRTYP" & Chr(61) & StrScrType & Chr(38) & "CHILD" & Chr(61) & "YES", False)
                        Else
                            Response.Redirect(StrAddPageName & Chr(63) & "ACR" & Chr(61) & strACR & Chr(38) & "MID" & Chr(61) & strMnuId & Chr(38) & "SCR" & Chr(61) & strScrId & Chr(38) & "MPT" & Chr(61) & strMPT & Chr(38) & "SCRTYP" & Chr(61) & StrScrType, False)
                        End If
                    Else
                        FnChangeColValues("evOprtnTag", Action, False)
                        ProcAddAction()
                    End If

                ' Modify follows the same pattern and records "M" before ProcEditAction.
                Case "M"
                    If blnFrmShowMsg = False Then

                        objAudTrl.FnCallFrmUIInsertAudit(Session("UNQID"), "Screen", Session("evUsrId"), FnRetPageHdnVal(HdnPageQryStrVal.Value, 1), Format(Now.Date, Global_asax.DateFormat), "Modify")


                    End If
                    If FnRtnColValue("evOprtnTag") = "V" Then

                        Session.Add(strScrId & "CALLED", "M")

                        FnChangeColValues("evOprtnTag", Action, False)
                        AsgnEntColintoStorage()
                        AsgnDsfldsintoSession()

                        If IsChildPage Then
                            Response.Redirect(StrAddPageName & Chr(63) & "ACR" & Chr(61) & strACR & Chr(38) & "MID" & Chr(61) & strMnuId & Chr(38) & "SCR" & Chr(61) & strScrId & Chr(38) & "MPT" & Chr(61) & strMPT & Chr(38) & "SCRTYP" & Chr(61) & StrScrType & Chr(38) & "CHILD" & Chr(61) & "YES", False)
                        Else
                            Response.Redirect(StrAddPageName & Chr(63) & "ACR" & Chr(61) & strACR & Chr(38) & "MID" & Chr(61) & strMnuId & Chr(38) & "SCR" & Chr(61) & strScrId & Chr(38) & "MPT" & Chr(61) & strMPT & Chr(38) & "SCRTYP" & Chr(61) & StrScrType, False)
                        End If
                    Else
                        FnChangeColValues("evOprtnTag", Action, False)
                        ProcEditAction()
                    End If
                ' Cancel differs from the other actions: a child page never redirects from here
                ' and always goes back up through ProcBtnUp, even when in view mode.
                Case "Z"
                    If blnFrmShowMsg = False Then

                        objAudTrl.FnCallFrmUIInsertAudit(Session("UNQID"), "Screen", Session("evUsrId"), FnRetPageHdnVal(HdnPageQryStrVal.Value, 1), Format(Now.Date, Global_asax.DateFormat), "Cancel")


                    End If
                    ' In view mode the tag is set to "Z" and saved before the child-page check, so
                    ' a child page keeps that saved "Z" when it falls through to ProcBtnUp below.
                    If FnRtnColValue("evOprtnTag") = "V" Then

                        Session.Add(strScrId & "CALLED", "Z")

                        FnChangeColValues("evOprtnTag", Action, False)
                        AsgnEntColintoStorage()
                        AsgnDsfldsintoSession()

                        If Not IsChildPage Then
                            Response.Redirect(StrAddPageName & Chr(63) & "ACR" & Chr(61) & strACR & Chr(38) & "MID" & Chr(61) & strMnuId & Chr(38) & "SCR" & Chr(61) & strScrId & Chr(38) & "MPT" & Chr(61) & strMPT & Chr(38) & "SCRTYP" & Chr(61) & StrScrType, False)
                            ' Exit Function skips the storage calls at the end, since both were
                            ' already made just above.
                            Exit Function
                        End If
                    End If
                    ' This check also runs after the view-mode block for a child page, because
                    ' that block only exits for non-child pages.
                    If IsChildPage Then
                        ProcBtnUp()
                        ' "BtnUp" in the session's BtnTriggered entry marks that the cancel was
                        ' handled by moving up from the child page. The early exit skips the final
                        ' storage calls.
                        Session.Item("BtnTriggered") = "BtnUp"
                        Exit Function

                    Else
                        ' Only a non-child page outside view mode reaches ProcCancelAction, with
                        ' the tag set to "Z" first.
                        FnChangeColValues("evOprtnTag", Action, False)
                        ProcCancelAction()

                    End If
                ' Confirm follows the redirect pattern in view mode; otherwise it sets the tag
                ' with True, as draft does, and calls ProcConfirmAction.
                Case "C"
                    If blnFrmShowMsg = False Then

                        objAudTrl.FnCallFrmUIInsertAudit(Session("UNQID"), "Screen", Session("evUsrId"), FnRetPageHdnVal(HdnPageQryStrVal.Value, 1), Format(Now.Date, Global_asax.DateFormat), "Confirm")


                    End If
                    If FnRtnColValue("evOprtnTag") = "V" Then

                        Session.Add(strScrId & "CALLED", "C")

                        FnChangeColValues("evOprtnTag", Action, False)
                        AsgnEntColintoStorage()
                        AsgnDsfldsintoSession()

                        If IsChildPage Then
                            Response.Redirect(StrAddPageName & Chr(63) & "ACR" & Chr(61) & strACR & Chr(38) & "MID" & Chr(61) & strMnuId & Chr(38) & "SCR" & Chr(61) & strScrId & Chr(38) & "MPT" & Chr(61) & strMPT & Chr(38) & "SCRTYP" & Chr(61) & StrScrType & Chr(38) & "CHILD" & Chr(61) & "YES", False)
                        Else
                            Response.Redirect(StrAddPageName & Chr(63) & "ACR" & Chr(61) & strACR & Chr(38) & "MID" & Chr(61) & strMnuId & Chr(38) & "SCR" & Chr(61) & strScrId & Chr(38) & "MPT" & Chr(61) & strMPT & Chr(38) & "SCRTYP" & Chr(61) & StrScrType, False)
                        End If
                    Else
                        FnChangeColValues("evOprtnTag", Action, True)
                        ProcConfirmAction()
                    End If
                ' Approval records "A" for the add page in view mode; otherwise ProcApprovalAction
                ' runs with the tag set to "A".
                Case "A"
                    If blnFrmShowMsg = False Then

                        objAudTrl.FnCallFrmUIInsertAudit(Session("UNQID"), "Screen", Session("evUsrId"), FnRetPageHdnVal(HdnPageQryStrVal.Value, 1), Format(Now.Date, Global_asax.DateFormat), "Approval")


                    End If
                    If FnRtnColValue("evOprtnTag") = "V" Then
                        Session.Add(strScrId & "CALLED", "A")

                        FnChangeColValues("evOprtnTag", Action, False)
                        AsgnEntColintoStorage()
                        AsgnDsfldsintoSession()

                        If IsChildPage Then
                            Response.Redirect(StrAddPageName & Chr(63) & "ACR" & Chr(61) & strACR & Chr(38) & "MID" & Chr(61) & strMnuId & Chr(38) & "SCR" & Chr(61) & strScrId & Chr(38) & "MPT" & Chr(61) & strMPT & Chr(38) & "SCRTYP" & Chr(61) & StrScrType & Chr(38) & "CHILD" & Chr(61) & "YES", False)
                        Else
                            Response.Redirect(StrAddPageName & Chr(63) & "ACR" & Chr(61) & strACR & Chr(38) & "MID" & Chr(61) & strMnuId & Chr(38) & "SCR" & Chr(61) & strScrId & Chr(38) & "MPT" & Chr(61) & strMPT & Chr(38) & "SCRTYP" & Chr(61) & StrScrType, False)
                        End If
                    Else
                        FnChangeColValues("evOprtnTag", Action, False)
                        ProcApprovalAction()
                    End If
                ' Reject follows the same pattern with "R" and ProcRejectAction.
                Case "R"
                    If blnFrmShowMsg = False Then

                        objAudTrl.FnCallFrmUIInsertAudit(Session("UNQID"), "Screen", Session("evUsrId"), FnRetPageHdnVal(HdnPageQryStrVal.Value, 1), Format(Now.Date, Global_asax.DateFormat), "Reject")


                    End If
                    If FnRtnColValue("evOprtnTag") = "V" Then

                        Session.Add(strScrId & "CALLED", "R")

                        FnChangeColValues("evOprtnTag", Action, False)
                        AsgnEntColintoStorage()
                        AsgnDsfldsintoSession()

                        If IsChildPage Then
                            Response.Redirect(StrAddPageName & Chr(63) & "ACR" & Chr(61) & strACR & Chr(38) & "MID" & Chr(61) & strMnuId & Chr(38) & "SCR" & Chr(61) & strScrId & Chr(38) & "MPT" & Chr(61) & strMPT & Chr(38) & "SCRTYP" & Chr(61) & StrScrType & Chr(38) & "CHILD" & Chr(61) & "YES", False)
                        Else
                            Response.Redirect(StrAddPageName & Chr(63) & "ACR" & Chr(61) & strACR & Chr(38) & "MID" & Chr(61) & strMnuId & Chr(38) & "SCR" & Chr(61) & strScrId & Chr(38) & "MPT" & Chr(61) & strMPT & Chr(38) & "SCRTYP" & Chr(61) & StrScrType, False)
                        End If
                    Else
                        FnChangeColValues("evOprtnTag", Action, False)
                        ProcRejectAction()
                    End If
                ' Clear redirects with "L" in view mode like the others.
                Case "L"
                    If blnFrmShowMsg = False Then

                        objAudTrl.FnCallFrmUIInsertAudit(Session("UNQID"), "Screen", Session("evUsrId"), FnRetPageHdnVal(HdnPageQryStrVal.Value, 1), Format(Now.Date, Global_asax.DateFormat), "Clear")


                    End If
                    If FnRtnColValue("evOprtnTag") = "V" Then

                        Session.Add(strScrId & "CALLED", "L")

                        FnChangeColValues("evOprtnTag", Action, False)
                        AsgnEntColintoStorage()
                        AsgnDsfldsintoSession()

                        If IsChildPage Then
                            Response.Redirect(StrAddPageName & Chr(63) & "ACR" & Chr(61) & strACR & Chr(38) & "MID" & Chr(61) & strMnuId & Chr(38) & "SCR" & Chr(61) & strScrId & Chr(38) & "MPT" & Chr(61) & strMPT & Chr(38) & "SCRTYP" & Chr(61) & StrScrType & Chr(38) & "CHILD" & Chr(61) & "YES", False)
                        Else
                            Response.Redirect(StrAddPageName & Chr(63) & "ACR" & Chr(61) & strACR & Chr(38) & "MID" & Chr(61) & strMnuId & Chr(38) & "SCR" & Chr(61) & strScrId & Chr(38) & "MPT" & Chr(61) & strMPT & Chr(38) & "SCRTYP" & Chr(61) & StrScrType, False)
                        End If
                    Else
                        ' This branch calls ProcClearAction without changing the tag, so the tag
                        ' keeps its earlier letter.
                        ProcClearAction()
                    End If
                ' Print never redirects and never checks for view mode; it runs on whatever page
                ' is current.
                Case "P"
                    If blnFrmShowMsg = False Then

                        objAudTrl.FnCallFrmUIInsertAudit(Session("UNQID"), "Screen", Session("evUsrId"), FnRetPageHdnVal(HdnPageQryStrVal.Value, 1), Format(Now.Date, Global_asax.DateFormat), "Print")


                    End If
                    ' The tag is "P" only while ProcPrintAction runs. Example: when the tag ended
                    ' in "M" before the click, PreTBAction holds "M" and the tag is set back to
                    ' "M" afterwards.
                    FnChangeColValues("evOprtnTag", Action, False)
                    ProcPrintAction()
                    ' Restoring the tag here means the final storage calls save the earlier mode,
                    ' not "P".
                    FnChangeColValues("evOprtnTag", ViewState("PreTBAction"), False)

                ' History follows the redirect pattern with "H"; outside view mode it calls
                ' ProcGetHistoryAction.
                Case "H"
                    If blnFrmShowMsg = False Then
                        objAudTrl.FnCallFrmUIInsertAudit(Session("UNQID"), "Screen", Session("evUsrId"), FnRetPageHdnVal(HdnPageQryStrVal.Value, 1), Format(Now.Date, Global_asax.DateFormat), "History")

                    End If
                    If FnRtnColValue("evOprtnTag") = "V" Then

                        Session.Add(strScrId & "CALLED", "H")

                        FnChangeColValues("evOprtnTag", Action, False)
                        AsgnEntColintoStorage()
                        AsgnDsfldsintoSession()

                        If IsChildPage Then
                            Response.Redirect(StrAddPageName & Chr(63) & "ACR" & Chr(61) & strACR & Chr(38) & "MID" & Chr(61) & strMnuId & Chr(38) & "SCR" & Chr(61) & strScrId & Chr(38) & "MPT" & Chr(61) & strMPT & Chr(38) & "SCRTYP" & Chr(61) & StrScrType & Chr(38) & "CHILD" & Chr(61) & "YES", False)
                        Else
                            Response.Redirect(StrAddPageName & Chr(63) & "ACR" & Chr(61) & strACR & Chr(38) & "MID" & Chr(61) & strMnuId & Chr(38) & "SCR" & Chr(61) & strScrId & Chr(38) & "MPT" & Chr(61) & strMPT & Chr(38) & "SCRTYP" & Chr(61) & StrScrType, False)
                        End If
                    Else
                        FnChangeColValues("evOprtnTag", Action, False)
                        ProcGetHistoryAction()
                    End If
                ' Get draft follows the same pattern with "G" and ProcGetDraftAction.
                Case "G"
                    If blnFrmShowMsg = False Then
                        objAudTrl.FnCallFrmUIInsertAudit(Session("UNQID"), "Screen", Session("evUsrId"), FnRetPageHdnVal(HdnPageQryStrVal.Value, 1), Format(Now.Date, Global_asax.DateFormat), "GetDraft")

                    End If
                    If FnRtnColValue("evOprtnTag") = "V" Then

                        Session.Add(strScrId & "CALLED", "G")

                        FnChangeColValues("evOprtnTag", Action, False)
                        AsgnEntColintoStorage()
                        AsgnDsfldsintoSession()

                        If IsChildPage Then
                            Response.Redirect(StrAddPageName & Chr(63) & "ACR" & Chr(61) & strACR & Chr(38) & "MID" & Chr(61) & strMnuId & Chr(38) & "SCR" & Chr(61) & strScrId & Chr(38) & "MPT" & Chr(61) & strMPT & Chr(38) & "SCRTYP" & Chr(61) & StrScrType & Chr(38) & "CHILD" & Chr(61) & "YES", False)
                        Else
                            Response.Redirect(StrAddPageName & Chr(63) & "ACR" & Chr(61) & strACR & Chr(38) & "MID" & Chr(61) & strMnuId & Chr(38) & "SCR" & Chr(61) & strScrId & Chr(38) & "MPT" & Chr(61) & strMPT & Chr(38) & "SCRTYP" & Chr(61) & StrScrType, False)
                        End If
                    Else
                        FnChangeColValues("evOprtnTag", Action, False)
                        ProcGetDraftAction()
                    End If
                ' The unauthorised-records action follows the same pattern with "U" and
                ' ProcGetUnauthorised.
                Case "U"
                    If blnFrmShowMsg = False Then
                        objAudTrl.FnCallFrmUIInsertAudit(Session("UNQID"), "Screen", Session("evUsrId"), FnRetPageHdnVal(HdnPageQryStrVal.Value, 1), Format(Now.Date, Global_asax.DateFormat), "GetUnauthorised")

                    End If
                    If FnRtnColValue("evOprtnTag") = "V" Then

                        Session.Add(strScrId & "CALLED", "U")

                        FnChangeColValues("evOprtnTag", Action, False)
                        AsgnEntColintoStorage()
                        AsgnDsfldsintoSession()

                        If IsChildPage Then
                            Response.Redirect(StrAddPageName & Chr(63) & "ACR" & Chr(61) & strACR & Chr(38) & "MID" & Chr(61) & strMnuId & Chr(38) & "SCR" & Chr(61) & strScrId & Chr(38) & "MPT" & Chr(61) & strMPT & Chr(38) & "SCRTYP" & Chr(61) & StrScrType & Chr(38) & "CHILD" & Chr(61) & "YES", False)
                        Else
                            Response.Redirect(StrAddPageName & Chr(63) & "ACR" & Chr(61) & strACR & Chr(38) & "MID" & Chr(61) & strMnuId & Chr(38) & "SCR" & Chr(61) & strScrId & Chr(38) & "MPT" & Chr(61) & strMPT & Chr(38) & "SCRTYP" & Chr(61) & StrScrType, False)
                        End If
                    Else
                        FnChangeColValues("evOprtnTag", Action, False)
                        ProcGetUnauthorised()
                    End If
                ' Execute redirects with "E" in view mode; otherwise it runs ProcExecuteAction on
                ' this page.
                Case "E"
                    If blnFrmShowMsg = False Then

                        objAudTrl.FnCallFrmUIInsertAudit(Session("UNQID"), "Screen", Session("evUsrId"), FnRetPageHdnVal(HdnPageQryStrVal.Value, 1), Format(Now.Date, Global_asax.DateFormat), "Execute")


                    End If
                    If FnRtnColValue("evOprtnTag") = "V" Then

                        Session.Add(strScrId & "CALLED", "E")

                        FnChangeColValues("evOprtnTag", Action, False)
                        AsgnEntColintoStorage()
                        AsgnDsfldsintoSession()

                        If IsChildPage Then
                            Response.Redirect(StrAddPageName & Chr(63) & "ACR" & Chr(61) & strACR & Chr(38) & "MID" & Chr(61) & strMnuId & Chr(38) & "SCR" & Chr(61) & strScrId & Chr(38) & "MPT" & Chr(61) & strMPT & Chr(38) & "SCRTYP" & Chr(61) & StrScrType & Chr(38) & "CHILD" & Chr(61) & "YES", False)
                        Else
                            Response.Redirect(StrAddPageName & Chr(63) & "ACR" & Chr(61) & strACR & Chr(38) & "MID" & Chr(61) & strMnuId & Chr(38) & "SCR" & Chr(61) & strScrId & Chr(38) & "MPT" & Chr(61) & strMPT & Chr(38) & "SCRTYP" & Chr(61) & StrScrType, False)
                        End If
                    Else
                        FnChangeColValues("evOprtnTag", Action, False)
                        ProcExecuteAction()
                        ' As with print, the tag set for ProcExecuteAction is put back to the
                        ' value saved in PreTBAction, so the final save keeps the earlier mode.
                        FnChangeColValues("evOprtnTag", ViewState("PreTBAction"), False)
                    End If
            End Select



            ' Every branch that did not exit early ends here, including those that issued a
            ' redirect with False. The current tag and field values are saved for the next
            ' request.
            AsgnEntColintoStorage()
            AsgnDsfldsintoSession()
        Catch
            ' Throw on its own rethrows the caught exception unchanged, so callers receive the
            ' original error.
            Throw
        End Try

    End Function
#End Region
End Class
