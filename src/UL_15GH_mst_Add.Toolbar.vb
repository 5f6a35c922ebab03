#Region " Imports "

Imports System
Imports System.Web
Imports System.Web.UI
Imports System.Web.UI.WebControls
Imports System.Web.UI.HtmlControls
Imports System.Web.Services
Imports System.Web.Script.Serialization
Imports CustInfo.BO
Imports TTSTDNames
Imports TTDateWeb
Imports Microsoft.VisualBasic
Imports WELNONO.FORMBUTTONS
Imports WELNONOFRW.FRW
Imports WELNONOFRW.FW


#End Region


Partial Public Class UL_15GH_mst_Add

    Inherits System.Web.UI.Page


#Region "Start : Toolbar related Operations"

    ''' <summary>
    ''' Dispatches one toolbar action letter. blnFrmShowMsg set to True skips the audit-trail insert
    ''' in every branch, so a call made again after a message does not log the action twice. All
    ''' other steps run either way.
    ''' </summary>
    Private Function FnToolbarActions(ByVal Action As String, Optional ByVal blnFrmShowMsg As Boolean = False)

        Try

            If Not blnFrmShowMsg And Right(FnRtnColValue("evOprtnTag"), 1) = Action Then
            End If

            ' Saves the last character of the current operation tag before any branch changes it.
            ' Print and Execute use it to put the mode back after their one-off processing. Only
            ' one character is kept, so restoring a longer tag gives back just its last letter.
            ViewState("PreTBAction") = Right(FnRtnColValue("evOprtnTag"), 1)

            ' Positions 1 to 4 of the hidden query-string value are used to rebuild the redirect
            ' URL. Position 1 is also the screen id written to every audit entry.
            Dim MID As String = FnRetPageHdnVal(HdnPageQryStrVal.Value, 1)
            Dim SCR As String = FnRetPageHdnVal(HdnPageQryStrVal.Value, 2)
            Dim MPT As String = FnRetPageHdnVal(HdnPageQryStrVal.Value, 3)
            Dim ACR As String = FnRetPageHdnVal(HdnPageQryStrVal.Value, 4)

            ' An action letter that matches no case writes no audit entry and runs no routine. It
            ' still reaches the storage and session save at the end.
            Select Case Action

                Case "F" 'Draft

                    ' The audit date uses only today's date, with no time, in the format set in
                    ' Global_asax.DateFormat.
                    If Not blnFrmShowMsg Then objAudTrl.FnCallFrmUIInsertAudit(Session("UNQID"), "Screen", Session("evUsrId"), FnRetPageHdnVal(HdnPageQryStrVal.Value, 1), Format(Now.Date, Global_asax.DateFormat), "Draft")

                    If FnRtnColValue("evOprtnTag") = "V" Then 'If View then page called for first time, set, CALLED to False to indicate that this is the first call to this page in this mode

                        ' The session key is built from the page code. For example, page code "X"
                        ' gives "XCALLED", holding "F". Each page keeps its own first-call marker
                        ' under its own key.
                        Session.Add(SCR & "CALLED", "F")

                        ' The tag must change before the two save calls, so the stored state
                        ' carries the new action into the redirected page.
                        FnChangeColValues("evOprtnTag", Action)

                        AsgnEntColintoStorage()
                        AsgnDsfldsintoSession()

                        If IsChildPage Then

                            ' Passing False to Redirect does not end the response. Execution goes
                            ' on past the Select, and the storage and session save at the end runs
                            ' again after the redirect. Child pages add CHILD=YES to the query
                            ' string.
                            Response.Redirect(StrAddPageName & "?ACR=" & ACR & "&MID=" & MID & "&SCR=" & SCR & "&MPT=" & MPT & "&SCRTYP=" & StrScrType & "&CHILD=YES", False)

                        Else

                            Response.Redirect(StrAddPageName & "?ACR=" & ACR & "&MID=" & MID & "&SCR=" & SCR & "&MPT=" & MPT & "&SCRTYP=" & StrScrType, False)

                        End If

                    Else

                        'This code reaches in 2 Scenarios - 1) Child page return to same page with user bck click/Echo existing value.
                        '                                   2) Postback from same page with some action specified in hdnTypedValue.

                        FnChangeColValues("evOprtnTag", Action, True)

                        ' Draft and Confirm are the only branches that pass True as the third
                        ' argument.
                        ProcDraftAction()

                    End If

                ' View never redirects. It always sets the tag and reopens the main page.
                Case "V" 'View

                    If Not blnFrmShowMsg Then objAudTrl.FnCallFrmUIInsertAudit(Session("UNQID"), "Screen", Session("evUsrId"), FnRetPageHdnVal(HdnPageQryStrVal.Value, 1), Format(Now.Date, Global_asax.DateFormat), "View")

                    FnChangeColValues("evOprtnTag", Action)

                    ProcMainPgOpenAction()

                Case "D" 'Delete

                    If Not blnFrmShowMsg Then objAudTrl.FnCallFrmUIInsertAudit(Session("UNQID"), "Screen", Session("evUsrId"), FnRetPageHdnVal(HdnPageQryStrVal.Value, 1), Format(Now.Date, Global_asax.DateFormat), "Delete")

                    If FnRtnColValue("evOprtnTag") = "V" Then 'If View then page called for first time, set, CALLED to False to indicate that this is the first call to this page in this mode

                        Session.Add(SCR & "CALLED", "D")

                        FnChangeColValues("evOprtnTag", Action)

                        AsgnEntColintoStorage()
                        AsgnDsfldsintoSession()

                        If IsChildPage Then

                            Response.Redirect(StrAddPageName & "?ACR=" & ACR & "&MID=" & MID & "&SCR=" & SCR & "&MPT=" & MPT & "&SCRTYP=" & StrScrType & "&CHILD=YES", False)

                        Else

                            Response.Redirect(StrAddPageName & "?ACR=" & ACR & "&MID=" & MID & "&SCR=" & SCR & "&MPT=" & MPT & "&SCRTYP=" & StrScrType, False)

                        End If

                    Else

                        'This code reaches in 2 Scenarios - 1) Child page return to same page with user bck click/Echo existing value.
                        '                                   2) Postback from same page with some action specified in hdnTypedValue.

                        FnChangeColValues("evOprtnTag", Action)

                        ProcDeleteAction()

                    End If

                Case "N" 'Add

                    If Not blnFrmShowMsg Then objAudTrl.FnCallFrmUIInsertAudit(Session("UNQID"), "Screen", Session("evUsrId"), FnRetPageHdnVal(HdnPageQryStrVal.Value, 1), Format(Now.Date, Global_asax.DateFormat), "Add")

                    If FnRtnColValue("evOprtnTag") = "V" Then  'If View then page called for first time, set, CALLED to False to indicate that this is the first call to this page in this mode

                        Session.Add(SCR & "CALLED", "N")

                        FnChangeColValues("evOprtnTag", Action)

                        AsgnEntColintoStorage()
                        AsgnDsfldsintoSession()

                        If IsChildPage Then

                            Response.Redirect(StrAddPageName & "?ACR=" & ACR & "&MID=" & MID & "&SCR=" & SCR & "&MPT=" & MPT & "&SCRTYP=" & StrScrType & "&CHILD=YES", False)

                        Else

                            Response.Redirect(StrAddPageName & "?ACR=" & ACR & "&MID=" & MID & "&SCR=" & SCR & "&MPT=" & MPT & "&SCRTYP=" & StrScrType, False)

                        End If

                    Else

                        FnChangeColValues("evOprtnTag", Action)

                        ProcAddAction()

                    End If

                Case "M" 'Edit/Modify

                    If Not blnFrmShowMsg Then objAudTrl.FnCallFrmUIInsertAudit(Session("UNQID"), "Screen", Session("evUsrId"), FnRetPageHdnVal(HdnPageQryStrVal.Value, 1), Format(Now.Date, Global_asax.DateFormat), "Modify")

                    If FnRtnColValue("evOprtnTag") = "V" Then  'If View then page called for first time, set, CALLED to False to indicate that this is the first call to this page in this mode

                        Session.Add(SCR & "CALLED", "M")

                        FnChangeColValues("evOprtnTag", Action)

                        AsgnEntColintoStorage()
                        AsgnDsfldsintoSession()

                        If IsChildPage Then

                            Response.Redirect(StrAddPageName & "?ACR=" & ACR & "&MID=" & MID & "&SCR=" & SCR & "&MPT=" & MPT & "&SCRTYP=" & StrScrType & "&CHILD=YES", False)

                        Else

                            Response.Redirect(StrAddPageName & "?ACR=" & ACR & "&MID=" & MID & "&SCR=" & SCR & "&MPT=" & MPT & "&SCRTYP=" & StrScrType, False)

                        End If

                    Else

                        'This code reaches in 2 Scenarios - 1) Child page return to same page with user bck click/Echo existing value.
                        '                                   2) Postback from same page with some action specified in hdnTypedValue.

                        FnChangeColValues("evOprtnTag", "M")

                        ' "M" is the same as Action in this branch.
                        ProcEditAction()

                    End If

                Case "Z" 'Cancel

                    If Not blnFrmShowMsg Then objAudTrl.FnCallFrmUIInsertAudit(Session("UNQID"), "Screen", Session("evUsrId"), FnRetPageHdnVal(HdnPageQryStrVal.Value, 1), Format(Now.Date, Global_asax.DateFormat), "Cancel")

                    If FnRtnColValue("evOprtnTag") = "V" Then 'If View then page called for first time, set, CALLED to False to indicate that this is the first call to this page in this mode

                        Session.Add(SCR & "CALLED", "Z")

                        FnChangeColValues("evOprtnTag", Action)

                        AsgnEntColintoStorage()
                        AsgnDsfldsintoSession()


                        ' Non-child Cancel redirects and then leaves at once, so the final storage
                        ' and session save at the end does not run for it. A child page does not
                        ' redirect here. It falls through to the shared code below, with the tag
                        ' already set to "Z".
                        If Not IsChildPage Then Response.Redirect(StrAddPageName & "?ACR=" & ACR & "&MID=" & MID & "&SCR=" & SCR & "&MPT=" & MPT & "&SCRTYP=" & StrScrType, False) : Exit Function 'Else proceed to Ajax eventing in Browser Markup

                    End If


                    'This code reaches in 2 Scenarios - 1) Child page return to same page with user bck click/Echo existing value.
                    '                                   2) Postback from same page with some action specified in hdnTypedValue.
                    '3rd Scenario : Default Action when Ajaxing (for ex : trigger WhenEver). This triggers the action which is previously triggered so that, page is loaded to service the Default Ajax action.

                    If IsChildPage Then

                        ' On a child page, Cancel stops here with Exit Function. ProcCancelAction
                        ' is never called and the final storage and session save is skipped.
                        ProcBtnUp() '' To visibility False to GO BTN & CANCEL BTN in CHILD PAGE.

                        ' Records that the child page's buttons were put back up. The value is
                        ' kept in the session, so it lasts beyond this request.
                        Session("BtnTriggered") = "BtnUp"

                        Exit Function

                    Else

                        FnChangeColValues("evOprtnTag", Action)

                        ProcCancelAction()

                    End If

                Case "C" 'Confirm

                    If Not blnFrmShowMsg Then objAudTrl.FnCallFrmUIInsertAudit(Session("UNQID"), "Screen", Session("evUsrId"), FnRetPageHdnVal(HdnPageQryStrVal.Value, 1), Format(Now.Date, Global_asax.DateFormat), "Confirm")

                    If FnRtnColValue("evOprtnTag") = "V" Then 'If View then page called for first time, set, CALLED to False to indicate that this is the first call to this page in this mode

                        Session.Add(SCR & "CALLED", "C")

                        FnChangeColValues("evOprtnTag", Action)

                        AsgnEntColintoStorage()
                        AsgnDsfldsintoSession()

                        If IsChildPage Then

                            Response.Redirect(StrAddPageName & "?ACR=" & ACR & "&MID=" & MID & "&SCR=" & SCR & "&MPT=" & MPT & "&SCRTYP=" & StrScrType & "&CHILD=YES", False)

                        Else

                            Response.Redirect(StrAddPageName & "?ACR=" & ACR & "&MID=" & MID & "&SCR=" & SCR & "&MPT=" & MPT & "&SCRTYP=" & StrScrType, False)

                        End If

                    Else

                        'This code reaches in 2 Scenarios - 1) Child page return to same page with user bck click/Echo existing value.
                        '                                   2) Postback from same page with some action specified in hdnTypedValue.

                        FnChangeColValues("evOprtnTag", Action, True)

                        ProcConfirmAction()

                    End If

                Case "A" 'Approval

                    If Not blnFrmShowMsg Then objAudTrl.FnCallFrmUIInsertAudit(Session("UNQID"), "Screen", Session("evUsrId"), FnRetPageHdnVal(HdnPageQryStrVal.Value, 1), Format(Now.Date, Global_asax.DateFormat), "Approval")

                    If FnRtnColValue("evOprtnTag") = "V" Then 'If View then page called for first time, set, CALLED to False to indicate that this is the first call to this page in this mode

                        Session.Add(SCR & "CALLED", "A")

                        FnChangeColValues("evOprtnTag", Action)

                        AsgnEntColintoStorage()
                        AsgnDsfldsintoSession()

                        If IsChildPage Then

                            Response.Redirect(StrAddPageName & "?ACR=" & ACR & "&MID=" & MID & "&SCR=" & SCR & "&MPT=" & MPT & "&SCRTYP=" & StrScrType & "&CHILD=YES", False)

                        Else

                            Response.Redirect(StrAddPageName & "?ACR=" & ACR & "&MID=" & MID & "&SCR=" & SCR & "&MPT=" & MPT & "&SCRTYP=" & StrScrType, False)

                        End If

                    Else

                        'This code reaches in 2 Scenarios - 1) Child page return to same page with user bck click/Echo existing value.
                        '                                   2) Postback from same page with some action specified in hdnTypedValue.

                        FnChangeColValues("evOprtnTag", Action)

                        ProcApprovalAction()

                    End If

                Case "R" 'Reject

                    If Not blnFrmShowMsg Then objAudTrl.FnCallFrmUIInsertAudit(Session("UNQID"), "Screen", Session("evUsrId"), FnRetPageHdnVal(HdnPageQryStrVal.Value, 1), Format(Now.Date, Global_asax.DateFormat), "Reject")

                    If FnRtnColValue("evOprtnTag") = "V" Then 'If View then page called for first time, set, CALLED to False to indicate that this is the first call to this page in this mode

                        Session.Add(SCR & "CALLED", "R")

                        FnChangeColValues("evOprtnTag", Action)

                        AsgnEntColintoStorage()
                        AsgnDsfldsintoSession()

                        If IsChildPage Then

                            Response.Redirect(StrAddPageName & "?ACR=" & ACR & "&MID=" & MID & "&SCR=" & SCR & "&MPT=" & MPT & "&SCRTYP=" & StrScrType & "&CHILD=YES", False)

                        Else

                            Response.Redirect(StrAddPageName & "?ACR=" & ACR & "&MID=" & MID & "&SCR=" & SCR & "&MPT=" & MPT & "&SCRTYP=" & StrScrType, False)

                        End If

                    Else

                        'This code reaches in 2 Scenarios - 1) Child page return to same page with user bck click/Echo existing value.
                        '                                   2) Postback from same page with some action specified in hdnTypedValue.

                        FnChangeColValues("evOprtnTag", Action)

                        ProcRejectAction()

                    End If

                Case "L" 'Clear

                    If Not blnFrmShowMsg Then objAudTrl.FnCallFrmUIInsertAudit(Session("UNQID"), "Screen", Session("evUsrId"), FnRetPageHdnVal(HdnPageQryStrVal.Value, 1), Format(Now.Date, Global_asax.DateFormat), "Clear")

                    If FnRtnColValue("evOprtnTag") = "V" Then 'If View then page called for first time, set, CALLED to False to indicate that this is the first call to this page in this mode

                        Session.Add(SCR & "CALLED", "L")

                        FnChangeColValues("evOprtnTag", Action)

                        AsgnEntColintoStorage()
                        AsgnDsfldsintoSession()

                        If IsChildPage Then

                            Response.Redirect(StrAddPageName & "?ACR=" & ACR & "&MID=" & MID & "&SCR=" & SCR & "&MPT=" & MPT & "&SCRTYP=" & StrScrType & "&CHILD=YES", False)

                        Else

                            Response.Redirect(StrAddPageName & "?ACR=" & ACR & "&MID=" & MID & "&SCR=" & SCR & "&MPT=" & MPT & "&SCRTYP=" & StrScrType, False)

                        End If

                    Else

                        ' Clear leaves the operation tag as it is on this path. Every other action
                        ' sets it before running its routine.
                        ProcClearAction()

                    End If

                Case "P" 'Print

                    If Not blnFrmShowMsg Then objAudTrl.FnCallFrmUIInsertAudit(Session("UNQID"), "Screen", Session("evUsrId"), FnRetPageHdnVal(HdnPageQryStrVal.Value, 1), Format(Now.Date, Global_asax.DateFormat), "Print")

                    FnChangeColValues("evOprtnTag", Action)

                    ' The tag is switched to "P" only while ProcPrintAction runs. It is then set
                    ' back to the saved letter, so printing never leaves the page in a different
                    ' mode.
                    ProcPrintAction()

                    FnChangeColValues("evOprtnTag", ViewState("PreTBAction"))

                Case "H" 'History

                    If Not blnFrmShowMsg Then objAudTrl.FnCallFrmUIInsertAudit(Session("UNQID"), "Screen", Session("evUsrId"), FnRetPageHdnVal(HdnPageQryStrVal.Value, 1), Format(Now.Date, Global_asax.DateFormat), "History")

                    If FnRtnColValue("evOprtnTag") = "V" Then 'If View then page called for first time, set, CALLED to False to indicate that this is the first call to this page in this mode

                        Session.Add(SCR & "CALLED", "H")

                        FnChangeColValues("evOprtnTag", Action)

                        AsgnEntColintoStorage()
                        AsgnDsfldsintoSession()

                        If IsChildPage Then

                            Response.Redirect(StrAddPageName & "?ACR=" & ACR & "&MID=" & MID & "&SCR=" & SCR & "&MPT=" & MPT & "&SCRTYP=" & StrScrType & "&CHILD=YES", False)

                        Else

                            Response.Redirect(StrAddPageName & "?ACR=" & ACR & "&MID=" & MID & "&SCR=" & SCR & "&MPT=" & MPT & "&SCRTYP=" & StrScrType, False)

                        End If

                    Else

                        'This code reaches in 2 Scenarios - 1) Child page return to same page with user bck click/Echo existing value.
                        '                                   2) Postback from same page with some action specified in hdnTypedValue.

                        FnChangeColValues("evOprtnTag", Action)

                        ProcGetHistoryAction()

                    End If

                Case "G" 'GetDraft

                    If Not blnFrmShowMsg Then objAudTrl.FnCallFrmUIInsertAudit(Session("UNQID"), "Screen", Session("evUsrId"), FnRetPageHdnVal(HdnPageQryStrVal.Value, 1), Format(Now.Date, Global_asax.DateFormat), "GetDraft")

                    If FnRtnColValue("evOprtnTag") = "V" Then 'If View then page called for first time, set, CALLED to False to indicate that this is the first call to this page in this mode

                        Session.Add(SCR & "CALLED", "G")

                        FnChangeColValues("evOprtnTag", Action)

                        AsgnEntColintoStorage()
                        AsgnDsfldsintoSession()

                        If IsChildPage Then

                            Response.Redirect(StrAddPageName & "?ACR=" & ACR & "&MID=" & MID & "&SCR=" & SCR & "&MPT=" & MPT & "&SCRTYP=" & StrScrType & "&CHILD=YES", False)

                        Else

                            Response.Redirect(StrAddPageName & "?ACR=" & ACR & "&MID=" & MID & "&SCR=" & SCR & "&MPT=" & MPT & "&SCRTYP=" & StrScrType, False)

                        End If

                    Else

                        'This code reaches in 2 Scenarios - 1) Child page return to same page with user bck click/Echo existing value.
                        '                                   2) Postback from same page with some action specified in hdnTypedValue.

                        FnChangeColValues("evOprtnTag", Action)

                        ProcGetDraftAction()

                    End If

                Case "U" 'GetUnauthorised

                    If Not blnFrmShowMsg Then objAudTrl.FnCallFrmUIInsertAudit(Session("UNQID"), "Screen", Session("evUsrId"), FnRetPageHdnVal(HdnPageQryStrVal.Value, 1), Format(Now.Date, Global_asax.DateFormat), "GetUnauthorised")

                    If FnRtnColValue("evOprtnTag") = "V" Then 'If View then page called for first time, set, CALLED to False to indicate that this is the first call to this page in this mode

                        Session.Add(SCR & "CALLED", "U")

                        FnChangeColValues("evOprtnTag", Action)

                        AsgnEntColintoStorage()
                        AsgnDsfldsintoSession()

                        If IsChildPage Then

                            Response.Redirect(StrAddPageName & "?ACR=" & ACR & "&MID=" & MID & "&SCR=" & SCR & "&MPT=" & MPT & "&SCRTYP=" & StrScrType & "&CHILD=YES", False)

                        Else

                            Response.Redirect(StrAddPageName & "?ACR=" & ACR & "&MID=" & MID & "&SCR=" & SCR & "&MPT=" & MPT & "&SCRTYP=" & StrScrType, False)

                        End If

                    Else

                        'This code reaches in 2 Scenarios - 1) Child page return to same page with user bck click/Echo existing value.
                        '                                   2) Postback from same page with some action specified in hdnTypedValue.

                        FnChangeColValues("evOprtnTag", Action)

                        ProcGetUnauthorised()

                    End If

                Case "E" 'Execute

                    If Not blnFrmShowMsg Then objAudTrl.FnCallFrmUIInsertAudit(Session("UNQID"), "Screen", Session("evUsrId"), FnRetPageHdnVal(HdnPageQryStrVal.Value, 1), Format(Now.Date, Global_asax.DateFormat), "Execute")

                    If FnRtnColValue("evOprtnTag") = "V" Then 'If View then page called for first time, set, CALLED to False to indicate that this is the first call to this page in this mode

                        Session.Add(SCR & "CALLED", "E")

                        FnChangeColValues("evOprtnTag", Action)

                        AsgnEntColintoStorage()
                        AsgnDsfldsintoSession()

                        If IsChildPage Then

                            Response.Redirect(StrAddPageName & "?ACR=" & ACR & "&MID=" & MID & "&SCR=" & SCR & "&MPT=" & MPT & "&SCRTYP=" & StrScrType & "&CHILD=YES", False)

                        Else

                            Response.Redirect(StrAddPageName & "?ACR=" & ACR & "&MID=" & MID & "&SCR=" & SCR & "&MPT=" & MPT & "&SCRTYP=" & StrScrType, False)

                        End If


                    Else

                        FnChangeColValues("evOprtnTag", Action)

                        ProcExecuteAction()

                        ' The saved letter is restored only on the postback path. On a first call
                        ' from view mode the tag stays "E" through the redirect.
                        FnChangeColValues("evOprtnTag", ViewState("PreTBAction"))

                    End If
            End Select

            ' Saves the page state after every branch that does not exit early. This includes the
            ' redirect paths, where the save has already run once.
            AsgnEntColintoStorage()

            AsgnDsfldsintoSession()

        Catch

            ' A bare Throw rethrows the exception and keeps its original stack trace.
            Throw

        End Try

    End Function

#End Region

End Class
