' Handles one toolbar command, chosen by a one-letter code, for this page. Unless the call comes
' from the message flow, it first writes an audit entry, then either sends the request back to the
' add page or runs the command's own Proc routine. The shared state is the operation tag that
' FnRtnColValue reads and FnChangeColValues writes. Its last character is saved in ViewState
' before any case changes it, so Print and Execute can put it back. When the tag is "V", most
' commands save the page's fields, leave the chosen code in Session and redirect; otherwise the
' tag is updated and the command runs in place.
Imports WELNONO.WELNONOFRW.FRW
Imports OM_CustInfo
Imports DAL_CustInfo
Imports System.Web.HttpContext
Imports System.Web
Imports System.Web.UI
Imports System.Web.UI.WebControls
Imports System.Data.SqlClient

Partial Public Class UL_EmpMst_Add
    Inherits System.Web.UI.Page

#Region "Functions"

    ''' <summary>
    ''' Action is compared case by case against single letters; a code matching no Case skips
    ''' straight to the final persistence calls. When blnFrmShowMsg is True, every branch skips its
    ''' audit insert and otherwise behaves the same. No return value is assigned, so the function is
    ''' used only for its side effects.
    ''' </summary>
    Private Function FnToolbarActions(ByVal Action As String, Optional ByVal blnFrmShowMsg As Boolean = False)

        Try

            Dim StrMID As String
            Dim StrSCRID As String
            Dim StrMPT As String
            Dim StrACR As String

            If blnFrmShowMsg = False And Right(FnRtnColValue("evOprtnTag"), 1) = Action Then
            End If
            ' This is captured before any Case can change the tag, so it holds the mode the page
            ' was in when the command arrived. Right(..., 1) keeps only the last character; a tag
            ' of "M" is stored as "M". It is overwritten on every call, so it only remembers the
            ' mode from just before this command.
            Me.ViewState.Add("PreTBAction", Right(FnRtnColValue("evOprtnTag"), 1))


            ' Positions 1 to 4 of the hidden field are read once and reused by every redirect
            ' below. Note the URL order differs: ACR (position 4) comes first, then MID, SCR and
            ' MPT.
            StrMID = FnRetPageHdnVal(HdnPageQryStrVal.Value, 1)
            StrSCRID = FnRetPageHdnVal(HdnPageQryStrVal.Value, 2)
            StrMPT = FnRetPageHdnVal(HdnPageQryStrVal.Value, 3)
            StrACR = FnRetPageHdnVal(HdnPageQryStrVal.Value, 4)
            ' Every Case except View and Print follows the same shape. It audits unless
            ' blnFrmShowMsg is set. It redirects if the page is in view mode ("V"). Otherwise it
            ' sets the tag to the action and calls the matching Proc routine.
            Select Case Action
                Case "F"
                    'toolbar draft changes

                    If blnFrmShowMsg = False Then


                        ' The audit records only the date, formatted with Global_asax.DateFormat,
                        ' so the time of day is lost. Field 1 is the same value as StrMID.
                        objAudTrl.FnCallFrmUIInsertAudit(Session("UNQID"), "Screen",
                                                         Session("evUsrId"), FnRetPageHdnVal(HdnPageQryStrVal.Value, 1),
                                                         Format(Now.Date, Global_asax.DateFormat), "Draft")
                    End If
                    ' In view mode the command is not run on this request. The chosen code is left
                    ' in Session under the screen id plus "CALLED"; a screen id of "S1" gives the
                    ' key "S1CALLED" holding "F". The fields are persisted, and the page is
                    ' requested again. The tag is changed before the two persistence calls run.
                    If FnRtnColValue("evOprtnTag") = "V" Then
                        Session.Add(StrSCRID & "CALLED", "F")
                        FnChangeColValues("evOprtnTag", Action)
                        AsgnEntColintoStorage()
                        AsgnDsfldsintoSession()
                        If IsChildPage Then
                            ' Passing False to Redirect does not end the response, so execution
                            ' continues past End Select. The persistence calls at the end of the
                            ' method then run a second time. A child page gets "&CHILD=YES"
                            ' appended to the same query string.
                            Response.Redirect(StrAddPageName & "?ACR=" & StrACR & "&MID=" & StrMID & "&SCR=" & StrSCRID & "&MPT=" & StrMPT & "&SCRTYP=" & StrScrType & "&CHILD=YES", False)
                        Else
                            Response.Redirect(StrAddPageName & "?ACR=" & StrACR & "&MID=" & StrMID & "&SCR=" & StrSCRID & "&MPT=" & StrMPT & "&SCRTYP=" & StrScrType, False)
                        End If
                    Else
                        ' Draft and Confirm are the only cases that pass True as the third
                        ' argument to FnChangeColValues; whatever that flag does applies only to
                        ' them.
                        FnChangeColValues("evOprtnTag", Action, True)
                        ProcDraftAction()
                    End If
                ' View has no view-mode check and never redirects. It always sets the tag to "V"
                ' and runs ProcMainPgOpenAction in place, so a page already in view mode simply
                ' reopens its main data.
                Case "V"
                    'Toolbar View Changes

                    If blnFrmShowMsg = False Then


                        objAudTrl.FnCallFrmUIInsertAudit(Session("UNQID"), "Screen",
                                                        Session("evUsrId"), FnRetPageHdnVal(HdnPageQryStrVal.Value, 1),
                                                        Format(Now.Date, Global_asax.DateFormat), "View")
                    End If
                    FnChangeColValues("evOprtnTag", Action)
                    ProcMainPgOpenAction()
                Case "D"
                    'Toolbar Delete Changes

                    If blnFrmShowMsg = False Then


                        objAudTrl.FnCallFrmUIInsertAudit(Session("UNQID"), "Screen",
                                                       Session("evUsrId"), FnRetPageHdnVal(HdnPageQryStrVal.Value, 1),
                                                       Format(Now.Date, Global_asax.DateFormat), "Delete")
                    End If
                    ' Same view-mode redirect as the other commands, with "D" left in Session for
                    ' the next request.
                    If FnRtnColValue("evOprtnTag") = "V" Then
                        Session.Add(StrSCRID & "CALLED", "D")
                        FnChangeColValues("evOprtnTag", Action)
                        AsgnEntColintoStorage()
                        AsgnDsfldsintoSession()
                        If IsChildPage Then
                            Response.Redirect(StrAddPageName & "?ACR=" & StrACR & "&MID=" & StrMID & "&SCR=" & StrSCRID & "&MPT=" & StrMPT & "&SCRTYP=" & StrScrType & "&CHILD=YES", False)
                        Else
                            Response.Redirect(StrAddPageName & "?ACR=" & StrACR & "&MID=" & StrMID & "&SCR=" & StrSCRID & "&MPT=" & StrMPT & "&SCRTYP=" & StrScrType, False)
                        End If
                    Else
                        ' Outside view mode the tag becomes "D" before ProcDeleteAction runs, so
                        ' that routine sees the delete tag if it reads it.
                        FnChangeColValues("evOprtnTag", Action)
                        ProcDeleteAction()
                    End If
                Case "N"
                    'Toolbar AddNew Changes


                    If blnFrmShowMsg = False Then

                        objAudTrl.FnCallFrmUIInsertAudit(Session("UNQID"), "Screen",
                                                       Session("evUsrId"), FnRetPageHdnVal(HdnPageQryStrVal.Value, 1),
                                                       Format(Now.Date, Global_asax.DateFormat), "Add")
                    End If
                    ' Add New from view mode goes through the redirect path with "N" stored in
                    ' Session; from any other mode it runs ProcAddAction directly.
                    If FnRtnColValue("evOprtnTag") = "V" Then
                        Session.Add(StrSCRID & "CALLED", "N")
                        FnChangeColValues("evOprtnTag", Action)
                        AsgnEntColintoStorage()
                        AsgnDsfldsintoSession()
                        If IsChildPage Then
                            Response.Redirect(StrAddPageName & "?ACR=" & StrACR & "&MID=" & StrMID & "&SCR=" & StrSCRID & "&MPT=" & StrMPT & "&SCRTYP=" & StrScrType & "&CHILD=YES", False)
                        Else
                            Response.Redirect(StrAddPageName & "?ACR=" & StrACR & "&MID=" & StrMID & "&SCR=" & StrSCRID & "&MPT=" & StrMPT & "&SCRTYP=" & StrScrType, False)
                        End If
                    Else
                        FnChangeColValues("evOprtnTag", Action)
                        ProcAddAction()
                    End If
                Case "M"
                    'Toolbar Edit Changes


                    If blnFrmShowMsg = False Then
                        objAudTrl.FnCallFrmUIInsertAudit(Session("UNQID"), "Screen",
                                                       Session("evUsrId"), FnRetPageHdnVal(HdnPageQryStrVal.Value, 1),
                                                       Format(Now.Date, Global_asax.DateFormat), "Modify")
                    End If
                    ' Modify follows the common pattern; ProcEditAction runs only when the page is
                    ' not in view mode.
                    If FnRtnColValue("evOprtnTag") = "V" Then
                        Session.Add(StrSCRID & "CALLED", "M")
                        FnChangeColValues("evOprtnTag", Action)
                        AsgnEntColintoStorage()
                        AsgnDsfldsintoSession()
                        If IsChildPage Then
                            Response.Redirect(StrAddPageName & "?ACR=" & StrACR & "&MID=" & StrMID & "&SCR=" & StrSCRID & "&MPT=" & StrMPT & "&SCRTYP=" & StrScrType & "&CHILD=YES", False)
                        Else
                            Response.Redirect(StrAddPageName & "?ACR=" & StrACR & "&MID=" & StrMID & "&SCR=" & StrSCRID & "&MPT=" & StrMPT & "&SCRTYP=" & StrScrType, False)
                        End If
                    Else
                        FnChangeColValues("evOprtnTag", Action)
                        ProcEditAction()
                    End If
                ' Cancel differs from the other commands. A child page never redirects. Instead,
                ' whether or not it was in view mode, it runs ProcBtnUp and exits. Only a
                ' non-child page runs ProcCancelAction.
                Case "Z"
                    'Toolbar Cancel Changes

                    If blnFrmShowMsg = False Then

                        objAudTrl.FnCallFrmUIInsertAudit(Session("UNQID"), "Screen",
                                                     Session("evUsrId"), FnRetPageHdnVal(HdnPageQryStrVal.Value, 1),
                                                     Format(Now.Date, Global_asax.DateFormat), "Cancel")
                    End If
                    ' In view mode the tag is set to "Z" and the fields are persisted for both
                    ' kinds of page. Only a non-child page redirects here; a child page falls
                    ' through to the child handling below.
                    If FnRtnColValue("evOprtnTag") = "V" Then
                        Session.Add(StrSCRID & "CALLED", "Z")
                        FnChangeColValues("evOprtnTag", Action)
                        AsgnEntColintoStorage()
                        AsgnDsfldsintoSession()
                        If IsChildPage = False Then
                            Response.Redirect(StrAddPageName & "?ACR=" & StrACR & "&MID=" & StrMID & "&SCR=" & StrSCRID & "&MPT=" & StrMPT & "&SCRTYP=" & StrScrType, False)
                            ' Leaving here skips the final persistence calls, which have just run
                            ' above.
                            Exit Function
                        End If
                    End If
                    ' For a child page this path is taken both after the view-mode block and when
                    ' the page was not in view mode. Outside view mode the tag is left unchanged
                    ' here.
                    If IsChildPage Then
                        ProcBtnUp()
                        ' "BtnUp" is recorded in Session under "BtnTriggered" after ProcBtnUp has
                        ' run. The early exit skips the final persistence calls.
                        Session.Item("BtnTriggered") = "BtnUp"
                        Exit Function
                    Else
                        ' Reached only by a non-child page that was not in view mode.
                        FnChangeColValues("evOprtnTag", Action)
                        ProcCancelAction()
                    End If
                Case "C"
                    'Toolbar Confirm Changes


                    If blnFrmShowMsg = False Then
                        objAudTrl.FnCallFrmUIInsertAudit(Session("UNQID"), "Screen",
                                                         Session("evUsrId"), FnRetPageHdnVal(HdnPageQryStrVal.Value, 1),
                                                         Format(Now.Date, Global_asax.DateFormat), "Confirm")
                    End If
                    ' Confirm from view mode stores "C" and redirects; otherwise it changes the
                    ' tag with the extra True flag before ProcConfirmAction.
                    If FnRtnColValue("evOprtnTag") = "V" Then
                        Session.Add(StrSCRID & "CALLED", "C")
                        FnChangeColValues("evOprtnTag", Action)
                        AsgnEntColintoStorage()
                        AsgnDsfldsintoSession()
                        If IsChildPage Then
                            Response.Redirect(StrAddPageName & "?ACR=" & StrACR & "&MID=" & StrMID & "&SCR=" & StrSCRID & "&MPT=" & StrMPT & "&SCRTYP=" & StrScrType & "&CHILD=YES", False)
                        Else
                            Response.Redirect(StrAddPageName & "?ACR=" & StrACR & "&MID=" & StrMID & "&SCR=" & StrSCRID & "&MPT=" & StrMPT & "&SCRTYP=" & StrScrType, False)
                        End If
                    Else
                        FnChangeColValues("evOprtnTag", Action, True)
                        ProcConfirmAction()
                    End If
                Case "A"
                    'Toolbar Approval Changes


                    If blnFrmShowMsg = False Then
                        objAudTrl.FnCallFrmUIInsertAudit(Session("UNQID"), "Screen",
                                                       Session("evUsrId"), FnRetPageHdnVal(HdnPageQryStrVal.Value, 1),
                                                       Format(Now.Date, Global_asax.DateFormat), "Approval")
                    End If
                    ' Approval follows the common pattern; ProcApprovalAction runs only outside
                    ' view mode.
                    If FnRtnColValue("evOprtnTag") = "V" Then
                        Session.Add(StrSCRID & "CALLED", "A")
                        FnChangeColValues("evOprtnTag", Action)
                        AsgnEntColintoStorage()
                        AsgnDsfldsintoSession()
                        If IsChildPage Then
                            Response.Redirect(StrAddPageName & "?ACR=" & StrACR & "&MID=" & StrMID & "&SCR=" & StrSCRID & "&MPT=" & StrMPT & "&SCRTYP=" & StrScrType & "&CHILD=YES", False)
                        Else
                            Response.Redirect(StrAddPageName & "?ACR=" & StrACR & "&MID=" & StrMID & "&SCR=" & StrSCRID & "&MPT=" & StrMPT & "&SCRTYP=" & StrScrType, False)
                        End If
                    Else
                        FnChangeColValues("evOprtnTag", Action)
                        ProcApprovalAction()
                    End If
                Case "R"
                    'Toolbar Reject Changes


                    If blnFrmShowMsg = False Then
                        objAudTrl.FnCallFrmUIInsertAudit(Session("UNQID"), "Screen",
                                                    Session("evUsrId"), FnRetPageHdnVal(HdnPageQryStrVal.Value, 1),
                                                    Format(Now.Date, Global_asax.DateFormat), "Reject")
                    End If
                    ' Reject follows the common pattern; ProcRejectAction runs only outside view
                    ' mode.
                    If FnRtnColValue("evOprtnTag") = "V" Then
                        Session.Add(StrSCRID & "CALLED", "R")
                        FnChangeColValues("evOprtnTag", Action)
                        AsgnEntColintoStorage()
                        AsgnDsfldsintoSession()
                        If IsChildPage Then
                            Response.Redirect(StrAddPageName & "?ACR=" & StrACR & "&MID=" & StrMID & "&SCR=" & StrSCRID & "&MPT=" & StrMPT & "&SCRTYP=" & StrScrType & "&CHILD=YES", False)
                        Else
                            Response.Redirect(StrAddPageName & "?ACR=" & StrACR & "&MID=" & StrMID & "&SCR=" & StrSCRID & "&MPT=" & StrMPT & "&SCRTYP=" & StrScrType, False)
                        End If
                    Else
                        FnChangeColValues("evOprtnTag", Action)
                        ProcRejectAction()
                    End If
                Case "L"
                    'Toolbar Clear Changes


                    If blnFrmShowMsg = False Then
                        objAudTrl.FnCallFrmUIInsertAudit(Session("UNQID"), "Screen",
                                                    Session("evUsrId"), FnRetPageHdnVal(HdnPageQryStrVal.Value, 1),
                                                    Format(Now.Date, Global_asax.DateFormat), "Clear")
                    End If
                    ' Clear writes "L" to the tag only on the view-mode redirect path.
                    If FnRtnColValue("evOprtnTag") = "V" Then
                        Session.Add(StrSCRID & "CALLED", "L")
                        FnChangeColValues("evOprtnTag", Action)
                        AsgnEntColintoStorage()
                        AsgnDsfldsintoSession()
                        If IsChildPage Then
                            Response.Redirect(StrAddPageName & "?ACR=" & StrACR & "&MID=" & StrMID & "&SCR=" & StrSCRID & "&MPT=" & StrMPT & "&SCRTYP=" & StrScrType & "&CHILD=YES", False)
                        Else
                            Response.Redirect(StrAddPageName & "?ACR=" & StrACR & "&MID=" & StrMID & "&SCR=" & StrSCRID & "&MPT=" & StrMPT & "&SCRTYP=" & StrScrType, False)
                        End If
                    Else
                        ' Outside view mode the tag is not changed before ProcClearAction, so the
                        ' page keeps whatever mode it was in. This is the only non-view branch
                        ' apart from Cancel's child path that leaves the tag as it was.
                        ProcClearAction()
                    End If
                ' Print runs in any mode, without a redirect, and restores the previous mode
                ' afterwards. A page in "M" is set to "P" for ProcPrintAction and then back to "M"
                ' from the value saved in ViewState.
                Case "P"
                    'Toolbar Print Changes


                    If blnFrmShowMsg = False Then
                        objAudTrl.FnCallFrmUIInsertAudit(Session("UNQID"), "Screen",
                                                    Session("evUsrId"), FnRetPageHdnVal(HdnPageQryStrVal.Value, 1),
                                                    Format(Now.Date, Global_asax.DateFormat), "Print")
                    End If
                    FnChangeColValues("evOprtnTag", Action)
                    ProcPrintAction()
                    ' Only the saved last character is written back, so a longer tag would be
                    ' replaced by its final letter.
                    FnChangeColValues("evOprtnTag", Me.ViewState.Item("PreTBAction"))
                Case "H"
                    'Toolbar History Changes


                    If blnFrmShowMsg = False Then
                        objAudTrl.FnCallFrmUIInsertAudit(Session("UNQID"), "Screen",
                                                    Session("evUsrId"), FnRetPageHdnVal(HdnPageQryStrVal.Value, 1),
                                                    Format(Now.Date, Global_asax.DateFormat), "History")
                    End If
                    ' History follows the common pattern; ProcGetHistoryAction runs only outside
                    ' view mode.
                    If FnRtnColValue("evOprtnTag") = "V" Then
                        Session.Add(StrSCRID & "CALLED", "H")
                        FnChangeColValues("evOprtnTag", Action)
                        AsgnEntColintoStorage()
                        AsgnDsfldsintoSession()
                        If IsChildPage Then
                            Response.Redirect(StrAddPageName & "?ACR=" & StrACR & "&MID=" & StrMID & "&SCR=" & StrSCRID & "&MPT=" & StrMPT & "&SCRTYP=" & StrScrType & "&CHILD=YES", False)
                        Else
                            Response.Redirect(StrAddPageName & "?ACR=" & StrACR & "&MID=" & StrMID & "&SCR=" & StrSCRID & "&MPT=" & StrMPT & "&SCRTYP=" & StrScrType, False)
                        End If
                    Else
                        FnChangeColValues("evOprtnTag", Action)
                        ProcGetHistoryAction()
                    End If
                Case "G"
                    'Toolbar GetDraft Changes


                    If blnFrmShowMsg = False Then
                        objAudTrl.FnCallFrmUIInsertAudit(Session("UNQID"), "Screen",
                                                    Session("evUsrId"), FnRetPageHdnVal(HdnPageQryStrVal.Value, 1),
                                                    Format(Now.Date, Global_asax.DateFormat), "GetDraft")
                    End If
                    ' GetDraft follows the common pattern; ProcGetDraftAction runs only outside
                    ' view mode.
                    If FnRtnColValue("evOprtnTag") = "V" Then
                        Session.Add(StrSCRID & "CALLED", "G")
                        FnChangeColValues("evOprtnTag", Action)
                        AsgnEntColintoStorage()
                        AsgnDsfldsintoSession()
                        If IsChildPage Then
                            Response.Redirect(StrAddPageName & "?ACR=" & StrACR & "&MID=" & StrMID & "&SCR=" & StrSCRID & "&MPT=" & StrMPT & "&SCRTYP=" & StrScrType & "&CHILD=YES", False)
                        Else
                            Response.Redirect(StrAddPageName & "?ACR=" & StrACR & "&MID=" & StrMID & "&SCR=" & StrSCRID & "&MPT=" & StrMPT & "&SCRTYP=" & StrScrType, False)
                        End If
                    Else
                        FnChangeColValues("evOprtnTag", Action)
                        ProcGetDraftAction()
                    End If
                Case "U"
                    'Toolbar GetUnauthorised Changes


                    If blnFrmShowMsg = False Then
                        objAudTrl.FnCallFrmUIInsertAudit(Session("UNQID"), "Screen",
                                                    Session("evUsrId"), FnRetPageHdnVal(HdnPageQryStrVal.Value, 1),
                                                    Format(Now.Date, Global_asax.DateFormat), "GetUnauthorised")
                    End If
                    ' GetUnauthorised follows the common pattern; ProcGetUnauthorised runs only
                    ' outside view mode.
                    If FnRtnColValue("evOprtnTag") = "V" Then
                        Session.Add(StrSCRID & "CALLED", "U")
                        FnChangeColValues("evOprtnTag", Action)
                        AsgnEntColintoStorage()
                        AsgnDsfldsintoSession()
                        If IsChildPage Then
                            Response.Redirect(StrAddPageName & "?ACR=" & StrACR & "&MID=" & StrMID & "&SCR=" & StrSCRID & "&MPT=" & StrMPT & "&SCRTYP=" & StrScrType & "&CHILD=YES", False)
                        Else
                            Response.Redirect(StrAddPageName & "?ACR=" & StrACR & "&MID=" & StrMID & "&SCR=" & StrSCRID & "&MPT=" & StrMPT & "&SCRTYP=" & StrScrType, False)
                        End If
                    Else
                        FnChangeColValues("evOprtnTag", Action)
                        ProcGetUnauthorised()
                    End If
                Case "E"
                    'Toolbar Execute Changes


                    If blnFrmShowMsg = False Then
                        objAudTrl.FnCallFrmUIInsertAudit(Session("UNQID"), "Screen",
                                                   Session("evUsrId"), FnRetPageHdnVal(HdnPageQryStrVal.Value, 1),
                                                   Format(Now.Date, Global_asax.DateFormat), "Execute")
                    End If
                    ' Execute from view mode redirects like the other commands. In that case the
                    ' tag stays "E", because the restore below is inside the non-view branch only.
                    If FnRtnColValue("evOprtnTag") = "V" Then
                        Session.Add(StrSCRID & "CALLED", "E")
                        FnChangeColValues("evOprtnTag", Action)
                        AsgnEntColintoStorage()
                        AsgnDsfldsintoSession()
                        If IsChildPage Then
                            Response.Redirect(StrAddPageName & "?ACR=" & StrACR & "&MID=" & StrMID & "&SCR=" & StrSCRID & "&MPT=" & StrMPT & "&SCRTYP=" & StrScrType & "&CHILD=YES", False)
                        Else
                            Response.Redirect(StrAddPageName & "?ACR=" & StrACR & "&MID=" & StrMID & "&SCR=" & StrSCRID & "&MPT=" & StrMPT & "&SCRTYP=" & StrScrType, False)
                        End If
                    Else
                        FnChangeColValues("evOprtnTag", Action)
                        ProcExecuteAction()
                        ' As with Print, the tag returns to the mode saved before this command
                        ' once ProcExecuteAction finishes.
                        FnChangeColValues("evOprtnTag", Me.ViewState.Item("PreTBAction"))
                    End If
            End Select

            ' This runs after every case except the Cancel paths that exit early. On the view-mode
            ' redirect paths it repeats the persistence already done before the redirect, now
            ' after Redirect has been called.
            AsgnEntColintoStorage()
            AsgnDsfldsintoSession()
        Catch
            ' A bare Throw rethrows the original exception with its stack trace. Errors from the
            ' audit call or any Proc routine reach the caller unchanged, and the final persistence
            ' calls are skipped.
            Throw
        End Try
    End Function
#End Region

End Class
