' Carries out one toolbar action on this page, chosen by a single-letter code. For most codes it
' first writes a screen audit row, then acts in one of two ways. If the "evOprtnTag" column
' currently holds "V", it records the requested code in Session, saves page state and redirects to
' StrAddPageName. Otherwise it sets the tag and calls the matching Proc handler in place. The four
' values packed in HdnPageQryStrVal rebuild the redirect query string, and
' ViewState("PreTBAction") lets Print and Execute put the earlier tag back after they run.
Option Strict Off
Imports System.Web.UI
Partial Public Class UL_ECSAdv_Add
    Inherits System.Web.UI.Page


    ''' <summary>
    ''' Action is compared case by case with one-letter codes; a code that matches no Case only
    ''' reaches the storage calls after the Select. When blnFrmShowMsg is True, every branch skips
    ''' its audit call but otherwise behaves the same. No return type is declared and nothing is
    ''' assigned to the function name, so with Option Strict Off callers receive an Object that is
    ''' Nothing.
    ''' </summary>
    Private Function FnToolbarActions(ByVal Action As String, Optional ByVal blnFrmShowMsg As Boolean = False)
        ''Sub that corresponds to tool bar Actions
        Try

            Dim strMID, strSCRNCode, strMPTPG, strACR As String

            ''Toolbar Action Dummy Click
            If blnFrmShowMsg = False And Right(FnRtnColValue("evOprtnTag"), 1) = Action Then
            End If
            ''Toolbar Action Dummy Click
            Me.ViewState("PreTBAction") = Right(FnRtnColValue("evOprtnTag"), 1)
            ' Positions 1 to 4 of the hidden field become the MID, SCR, MPT and ACR values of the
            ' redirect URLs below. strSCRNCode also prefixes the Session key "CALLED" that tells
            ' the next page load which action was requested.
            strMID = FnRetPageHdnVal(HdnPageQryStrVal.Value, 1)
            strSCRNCode = FnRetPageHdnVal(HdnPageQryStrVal.Value, 2)
            strMPTPG = FnRetPageHdnVal(HdnPageQryStrVal.Value, 3)
            strACR = FnRetPageHdnVal(HdnPageQryStrVal.Value, 4)
            ' Every branch that changes the tag does so before calling its Proc handler, so the
            ' handler reads the new mode. Draft and Confirm pass True as the third argument of
            ' FnChangeColValues. The other calls pass False.
            Select Case Action
                Case "F"
                    ' The audit's fifth argument reads position 1 again, which is the same value
                    ' as strMID. Only the date part of Now is written, formatted with
                    ' Global_asax.DateFormat.
                    If blnFrmShowMsg = False Then objAudTrl.FnCallFrmUIInsertAudit(Session("UNQID"), "Screen", Session("evUsrId"), FnRetPageHdnVal(HdnPageQryStrVal.Value, 1), Format(Now.Date, Global_asax.DateFormat), "Draft")
                    ' View mode hands the action to a fresh request instead of running it here.
                    ' Session.Add overwrites an existing key, so only the latest request is kept.
                    ' Storage is saved before the redirect so the reloaded page can restore its
                    ' entries. For example, with ACR "X", MID "M1", SCR "S1", MPT "P" and
                    ' StrScrType "T", the URL is StrAddPageName &
                    ' "?ACR=X&MID=M1&SCR=S1&MPT=P&SCRTYP=T". A child page adds "&CHILD=YES".
                    If FnRtnColValue("evOprtnTag") = "V" Then
                        Session.Add(strSCRNCode + "CALLED", "F")
                        FnChangeColValues("evOprtnTag", Action, False)
                        AsgnEntColintoStorage()
                        AsgnDsfldsintoSession()
                        If IsChildPage = True Then
                            ' Passing False to Response.Redirect does not end the response, so
                            ' execution carries on past the Select and the storage calls there run
                            ' a second time.
                            Response.Redirect(StrAddPageName + "?ACR=" & strACR & "&MID=" & strMID & "&SCR=" & strSCRNCode & "&MPT=" & strMPTPG & "&SCRTYP=" & StrScrType & "&CHILD=YES", False)
                        Else
                            Response.Redirect(StrAddPageName + "?ACR=" & strACR & "&MID=" & strMID & "&SCR=" & strSCRNCode & "&MPT=" & strMPTPG & "&SCRTYP=" & StrScrType, False)
                        End If
                    Else
                        ' Outside view mode the draft is handled in place, after the tag is set to
                        ' "F".
                        FnChangeColValues("evOprtnTag", Action, True)
                        ProcDraftAction()

                    End If

                Case "V"
                    ' View has no redirect path. It always sets the tag to "V" and reopens the
                    ' main page data, whatever the current tag is.
                    If blnFrmShowMsg = False Then objAudTrl.FnCallFrmUIInsertAudit(Session("UNQID"), "Screen", Session("evUsrId"), FnRetPageHdnVal(HdnPageQryStrVal.Value, 1), Format(Now.Date, Global_asax.DateFormat), "View")
                    FnChangeColValues("evOprtnTag", Action, False)
                    ProcMainPgOpenAction()

                Case "D"
                    If blnFrmShowMsg = False Then objAudTrl.FnCallFrmUIInsertAudit(Session("UNQID"), "Screen", Session("evUsrId"), FnRetPageHdnVal(HdnPageQryStrVal.Value, 1), Format(Now.Date, Global_asax.DateFormat), "Delete")
                    ' This branch follows the same view-mode redirect pattern as Draft, storing
                    ' "D" under the screen's CALLED key.
                    If FnRtnColValue("evOprtnTag") = "V" Then
                        Session.Add(strSCRNCode + "CALLED", "D")
                        FnChangeColValues("evOprtnTag", Action, False)
                        AsgnEntColintoStorage()
                        AsgnDsfldsintoSession()
                        If IsChildPage = True Then
                            Response.Redirect(StrAddPageName + "?ACR=" & strACR & "&MID=" & strMID & "&SCR=" & strSCRNCode & "&MPT=" & strMPTPG & "&SCRTYP=" & StrScrType & "&CHILD=YES", False)
                        Else
                            Response.Redirect(StrAddPageName + "?ACR=" & strACR & "&MID=" & strMID & "&SCR=" & strSCRNCode & "&MPT=" & strMPTPG & "&SCRTYP=" & StrScrType, False)
                        End If
                    Else
                        ' Outside view mode the delete runs in place, once the tag reads "D".
                        FnChangeColValues("evOprtnTag", Action, False)
                        ProcDeleteAction()
                    End If
                Case "N"
                    If blnFrmShowMsg = False Then objAudTrl.FnCallFrmUIInsertAudit(Session("UNQID"), "Screen", Session("evUsrId"), FnRetPageHdnVal(HdnPageQryStrVal.Value, 1), Format(Now.Date, Global_asax.DateFormat), "Add")
                    ' Add from view mode is deferred to the reloaded page in the same way, with
                    ' "N" recorded.
                    If FnRtnColValue("evOprtnTag") = "V" Then
                        Session.Add(strSCRNCode + "CALLED", "N")
                        FnChangeColValues("evOprtnTag", Action, False)
                        AsgnEntColintoStorage()
                        AsgnDsfldsintoSession()
                        If IsChildPage = True Then
                            Response.Redirect(StrAddPageName + "?ACR=" & strACR & "&MID=" & strMID & "&SCR=" & strSCRNCode & "&MPT=" & strMPTPG & "&SCRTYP=" & StrScrType & "&CHILD=YES", False)
                        Else
                            Response.Redirect(StrAddPageName + "?ACR=" & strACR & "&MID=" & strMID & "&SCR=" & strSCRNCode & "&MPT=" & strMPTPG & "&SCRTYP=" & StrScrType, False)
                        End If
                    Else
                        FnChangeColValues("evOprtnTag", Action, False)
                        ProcAddAction()
                    End If

                Case "M"
                    If blnFrmShowMsg = False Then objAudTrl.FnCallFrmUIInsertAudit(Session("UNQID"), "Screen", Session("evUsrId"), FnRetPageHdnVal(HdnPageQryStrVal.Value, 1), Format(Now.Date, Global_asax.DateFormat), "Modify")
                    ' Modify from view mode also redirects. Otherwise the tag becomes "M" and
                    ' ProcEditAction runs.
                    If FnRtnColValue("evOprtnTag") = "V" Then
                        Session.Add(strSCRNCode + "CALLED", "M")
                        FnChangeColValues("evOprtnTag", Action, False)
                        AsgnEntColintoStorage()
                        AsgnDsfldsintoSession()
                        If IsChildPage = True Then
                            Response.Redirect(StrAddPageName + "?ACR=" & strACR & "&MID=" & strMID & "&SCR=" & strSCRNCode & "&MPT=" & strMPTPG & "&SCRTYP=" & StrScrType & "&CHILD=YES", False)
                        Else
                            Response.Redirect(StrAddPageName + "?ACR=" & strACR & "&MID=" & strMID & "&SCR=" & strSCRNCode & "&MPT=" & strMPTPG & "&SCRTYP=" & StrScrType, False)
                        End If
                    Else
                        FnChangeColValues("evOprtnTag", Action, False)
                        ProcEditAction()
                    End If

                Case "Z"

                    ' Cancel differs from the other branches. From view mode, a non-child page
                    ' redirects and leaves the function at once. A child page records "Z" and
                    ' saves state but does not redirect, and then falls into the child-page path
                    ' below.
                    If blnFrmShowMsg = False Then objAudTrl.FnCallFrmUIInsertAudit(Session("UNQID"), "Screen", Session("evUsrId"), FnRetPageHdnVal(HdnPageQryStrVal.Value, 1), Format(Now.Date, Global_asax.DateFormat), "Cancel")
                    If FnRtnColValue("evOprtnTag") = "V" Then
                        Session.Add(strSCRNCode + "CALLED", "Z")
                        FnChangeColValues("evOprtnTag", Action, False)
                        AsgnEntColintoStorage()
                        AsgnDsfldsintoSession()
                        If IsChildPage = False Then
                            Response.Redirect(StrAddPageName + "?ACR=" & strACR & "&MID=" & strMID & "&SCR=" & strSCRNCode & "&MPT=" & strMPTPG & "&SCRTYP=" & StrScrType, False)
                            ' Leaving here skips the storage calls after the Select, which already
                            ' ran just above.
                            Exit Function
                        End If
                    End If

                    ' On a child page, Cancel never calls ProcCancelAction. It runs ProcBtnUp,
                    ' marks Session("BtnTriggered") as "BtnUp" and exits, so the storage calls
                    ' after the Select do not run. Outside view mode the tag is also left
                    ' unchanged on this path.
                    If IsChildPage = True Then
                        ProcBtnUp()
                        Session("BtnTriggered") = "BtnUp"
                        Exit Function

                    Else
                        ' On a non-child page outside view mode, the tag becomes "Z" before the
                        ' cancel handler runs.
                        FnChangeColValues("evOprtnTag", Action, False)
                        ProcCancelAction()

                    End If

                Case "C"
                    If blnFrmShowMsg = False Then objAudTrl.FnCallFrmUIInsertAudit(Session("UNQID"), "Screen", Session("evUsrId"), FnRetPageHdnVal(HdnPageQryStrVal.Value, 1), Format(Now.Date, Global_asax.DateFormat), "Confirm")
                    ' Confirm from view mode is deferred by redirect with "C" recorded, like the
                    ' other actions.
                    If FnRtnColValue("evOprtnTag") = "V" Then
                        Session.Add(strSCRNCode + "CALLED", "C")
                        FnChangeColValues("evOprtnTag", Action, False)
                        AsgnEntColintoStorage()
                        AsgnDsfldsintoSession()
                        If IsChildPage = True Then
                            Response.Redirect(StrAddPageName + "?ACR=" & strACR & "&MID=" & strMID & "&SCR=" & strSCRNCode & "&MPT=" & strMPTPG & "&SCRTYP=" & StrScrType & "&CHILD=YES", False)
                        Else
                            Response.Redirect(StrAddPageName + "?ACR=" & strACR & "&MID=" & strMID & "&SCR=" & strSCRNCode & "&MPT=" & strMPTPG & "&SCRTYP=" & StrScrType, False)
                        End If
                    Else
                        ' Confirm in place passes True, matching the Draft branch.
                        FnChangeColValues("evOprtnTag", Action, True)

                        ProcConfirmAction()

                    End If
                Case "A"
                    If blnFrmShowMsg = False Then objAudTrl.FnCallFrmUIInsertAudit(Session("UNQID"), "Screen", Session("evUsrId"), FnRetPageHdnVal(HdnPageQryStrVal.Value, 1), Format(Now.Date, Global_asax.DateFormat), "Approval")
                    ' Approval from view mode stores "A" and redirects. Otherwise the tag becomes
                    ' "A" before ProcApprovalAction.
                    If FnRtnColValue("evOprtnTag") = "V" Then
                        Session.Add(strSCRNCode + "CALLED", "A")
                        FnChangeColValues("evOprtnTag", Action, False)
                        AsgnEntColintoStorage()
                        AsgnDsfldsintoSession()
                        If IsChildPage = True Then
                            Response.Redirect(StrAddPageName + "?ACR=" & strACR & "&MID=" & strMID & "&SCR=" & strSCRNCode & "&MPT=" & strMPTPG & "&SCRTYP=" & StrScrType & "&CHILD=YES", False)
                        Else
                            Response.Redirect(StrAddPageName + "?ACR=" & strACR & "&MID=" & strMID & "&SCR=" & strSCRNCode & "&MPT=" & strMPTPG & "&SCRTYP=" & StrScrType, False)
                        End If
                    Else
                        FnChangeColValues("evOprtnTag", Action, False)
                        ProcApprovalAction()
                    End If

                Case "R"
                    If blnFrmShowMsg = False Then objAudTrl.FnCallFrmUIInsertAudit(Session("UNQID"), "Screen", Session("evUsrId"), FnRetPageHdnVal(HdnPageQryStrVal.Value, 1), Format(Now.Date, Global_asax.DateFormat), "Reject")
                    ' Reject follows the same two paths, using "R".
                    If FnRtnColValue("evOprtnTag") = "V" Then
                        Session.Add(strSCRNCode + "CALLED", "R")
                        FnChangeColValues("evOprtnTag", Action, False)
                        AsgnEntColintoStorage()
                        AsgnDsfldsintoSession()
                        If IsChildPage = True Then
                            Response.Redirect(StrAddPageName + "?ACR=" & strACR & "&MID=" & strMID & "&SCR=" & strSCRNCode & "&MPT=" & strMPTPG & "&SCRTYP=" & StrScrType & "&CHILD=YES", False)
                        Else
                            Response.Redirect(StrAddPageName + "?ACR=" & strACR & "&MID=" & strMID & "&SCR=" & strSCRNCode & "&MPT=" & strMPTPG & "&SCRTYP=" & StrScrType, False)
                        End If
                    Else
                        FnChangeColValues("evOprtnTag", Action, False)
                        ProcRejectAction()
                    End If

                Case "L"
                    If blnFrmShowMsg = False Then objAudTrl.FnCallFrmUIInsertAudit(Session("UNQID"), "Screen", Session("evUsrId"), FnRetPageHdnVal(HdnPageQryStrVal.Value, 1), Format(Now.Date, Global_asax.DateFormat), "Clear")
                    ' Clear from view mode redirects with "L" recorded.
                    If FnRtnColValue("evOprtnTag") = "V" Then
                        Session.Add(strSCRNCode + "CALLED", "L")
                        FnChangeColValues("evOprtnTag", Action, False)
                        AsgnEntColintoStorage()
                        AsgnDsfldsintoSession()
                        If IsChildPage = True Then
                            Response.Redirect(StrAddPageName + "?ACR=" & strACR & "&MID=" & strMID & "&SCR=" & strSCRNCode & "&MPT=" & strMPTPG & "&SCRTYP=" & StrScrType & "&CHILD=YES", False)
                        Else
                            Response.Redirect(StrAddPageName + "?ACR=" & strACR & "&MID=" & strMID & "&SCR=" & strSCRNCode & "&MPT=" & strMPTPG & "&SCRTYP=" & StrScrType, False)
                        End If
                    Else
                        ' Unlike the other in-place paths, Clear does not change the tag, so the
                        ' page keeps the mode it was in.
                        ProcClearAction()

                    End If
                Case "P"
                    If blnFrmShowMsg = False Then objAudTrl.FnCallFrmUIInsertAudit(Session("UNQID"), "Screen", Session("evUsrId"), FnRetPageHdnVal(HdnPageQryStrVal.Value, 1), Format(Now.Date, Global_asax.DateFormat), "Print")
                    ' Print always runs in place, even in view mode. The tag is "P" only while
                    ' ProcPrintAction runs and is then set back to the character saved in
                    ' ViewState("PreTBAction"). For example, a tag of "N" becomes "P" during
                    ' printing and reads "N" again afterwards. Only the last character of the
                    ' earlier tag is restored.
                    FnChangeColValues("evOprtnTag", Action, False)
                    ProcPrintAction()
                    FnChangeColValues("evOprtnTag", Me.ViewState("PreTBAction"), False)

                Case "H"
                    If blnFrmShowMsg = False Then objAudTrl.FnCallFrmUIInsertAudit(Session("UNQID"), "Screen", Session("evUsrId"), FnRetPageHdnVal(HdnPageQryStrVal.Value, 1), Format(Now.Date, Global_asax.DateFormat), "History")
                    ' History from view mode stores "H" and redirects to the add page.
                    If FnRtnColValue("evOprtnTag") = "V" Then
                        Session.Add(strSCRNCode + "CALLED", "H")
                        FnChangeColValues("evOprtnTag", Action, False)
                        AsgnEntColintoStorage()
                        AsgnDsfldsintoSession()
                        If IsChildPage = True Then
                            Response.Redirect(StrAddPageName + "?ACR=" & strACR & "&MID=" & strMID & "&SCR=" & strSCRNCode & "&MPT=" & strMPTPG & "&SCRTYP=" & StrScrType & "&CHILD=YES", False)
                        Else
                            Response.Redirect(StrAddPageName + "?ACR=" & strACR & "&MID=" & strMID & "&SCR=" & strSCRNCode & "&MPT=" & strMPTPG & "&SCRTYP=" & StrScrType, False)
                        End If
                    Else
                        ' Outside view mode the tag becomes "H" and the history is loaded in
                        ' place.
                        FnChangeColValues("evOprtnTag", Action, False)
                        ProcGetHistoryAction()
                    End If

                Case "G"
                    If blnFrmShowMsg = False Then objAudTrl.FnCallFrmUIInsertAudit(Session("UNQID"), "Screen", Session("evUsrId"), FnRetPageHdnVal(HdnPageQryStrVal.Value, 1), Format(Now.Date, Global_asax.DateFormat), "GetDraft")
                    ' GetDraft from view mode is passed on by redirect with "G" recorded.
                    If FnRtnColValue("evOprtnTag") = "V" Then
                        Session.Add(strSCRNCode + "CALLED", "G")
                        FnChangeColValues("evOprtnTag", Action, False)
                        AsgnEntColintoStorage()
                        AsgnDsfldsintoSession()
                        If IsChildPage = True Then
                            Response.Redirect(StrAddPageName + "?ACR=" & strACR & "&MID=" & strMID & "&SCR=" & strSCRNCode & "&MPT=" & strMPTPG & "&SCRTYP=" & StrScrType & "&CHILD=YES", False)
                        Else
                            Response.Redirect(StrAddPageName + "?ACR=" & strACR & "&MID=" & strMID & "&SCR=" & strSCRNCode & "&MPT=" & strMPTPG & "&SCRTYP=" & StrScrType, False)
                        End If

                    Else
                        ' Outside view mode the tag becomes "G" before the draft is fetched in
                        ' place.
                        FnChangeColValues("evOprtnTag", Action, False)
                        ProcGetDraftAction()
                    End If

                Case "U"
                    If blnFrmShowMsg = False Then objAudTrl.FnCallFrmUIInsertAudit(Session("UNQID"), "Screen", Session("evUsrId"), FnRetPageHdnVal(HdnPageQryStrVal.Value, 1), Format(Now.Date, Global_asax.DateFormat), "GetUnauthorised")
                    ' GetUnauthorised from view mode stores "U" and redirects.
                    If FnRtnColValue("evOprtnTag") = "V" Then
                        Session.Add(strSCRNCode + "CALLED", "U")
                        FnChangeColValues("evOprtnTag", Action, False)
                        AsgnEntColintoStorage()
                        AsgnDsfldsintoSession()
                        If IsChildPage = True Then
                            Response.Redirect(StrAddPageName + "?ACR=" & strACR & "&MID=" & strMID & "&SCR=" & strSCRNCode & "&MPT=" & strMPTPG & "&SCRTYP=" & StrScrType & "&CHILD=YES", False)
                        Else
                            Response.Redirect(StrAddPageName + "?ACR=" & strACR & "&MID=" & strMID & "&SCR=" & strSCRNCode & "&MPT=" & strMPTPG & "&SCRTYP=" & StrScrType, False)
                        End If
                    Else
                        ' Outside view mode the tag becomes "U" and ProcGetUnauthorised runs in
                        ' place.
                        FnChangeColValues("evOprtnTag", Action, False)
                        ProcGetUnauthorised()

                    End If

                Case "E"
                    If blnFrmShowMsg = False Then objAudTrl.FnCallFrmUIInsertAudit(Session("UNQID"), "Screen", Session("evUsrId"), FnRetPageHdnVal(HdnPageQryStrVal.Value, 1), Format(Now.Date, Global_asax.DateFormat), "Execute")
                    ' Execute from view mode redirects like the other actions, with "E" recorded.
                    If FnRtnColValue("evOprtnTag") = "V" Then
                        Session.Add(strSCRNCode + "CALLED", "E")
                        FnChangeColValues("evOprtnTag", Action, False)
                        AsgnEntColintoStorage()
                        AsgnDsfldsintoSession()
                        If IsChildPage = True Then
                            Response.Redirect(StrAddPageName + "?ACR=" & strACR & "&MID=" & strMID & "&SCR=" & strSCRNCode & "&MPT=" & strMPTPG & "&SCRTYP=" & StrScrType & "&CHILD=YES", False)
                        Else
                            Response.Redirect(StrAddPageName + "?ACR=" & strACR & "&MID=" & strMID & "&SCR=" & strSCRNCode & "&MPT=" & strMPTPG & "&SCRTYP=" & StrScrType, False)
                        End If
                    Else
                        ' Execute in place handles the tag the same way Print does. The tag is "E"
                        ' during ProcExecuteAction and then goes back to the value saved in
                        ' ViewState("PreTBAction"), so running it does not change the page mode.
                        FnChangeColValues("evOprtnTag", Action, False)
                        ProcExecuteAction()
                        FnChangeColValues("evOprtnTag", Me.ViewState("PreTBAction"), False)
                    End If

            End Select
            ' Every path that does not exit early, including unmatched codes and the redirect
            ' paths, saves entity columns and dataset fields again here. This persists whatever
            ' tag and data the branch left behind.
            AsgnEntColintoStorage()
            AsgnDsfldsintoSession()
        Catch
            Throw

        End Try


    End Function

End Class
