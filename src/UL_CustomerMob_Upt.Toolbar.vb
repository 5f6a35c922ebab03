Imports System.Web
Imports System.Web.UI
Imports System.Web.UI.WebControls
Imports System.Data.SqlClient
Imports System.Object
Imports TTDataAccess.DataAccess
Imports System.Web.Services
Imports System.Web.Script.Services
Imports WELNONOFRW.FRW
Imports TTtext


Partial Class UL_CustomerMob_Upt
    Inherits System.Web.UI.Page

    ''' <summary>
    ''' This dispatches a one-letter toolbar action code to its handler. In view mode (tag V), most
    ''' actions redirect to the add page. Otherwise the action runs in place. View, Print and Cancel
    ''' follow their own rules, described at each case.
    ''' </summary>
    Private Function FnToolbarActions(ByVal Action As String, Optional ByVal blnFrmShowMsg As Boolean = False)

        Try

            If (Not blnFrmShowMsg) And Strings.Right(FnRtnColValue("evOprtnTag"), 1) = Action Then

            End If

            ' The previous action code is captured here, before any case overwrites evOprtnTag.
            ' Print and Execute read it back from ViewState to restore the page's mode afterwards,
            ' so this line must stay above the Select Case. Only the last character of the tag is
            ' kept.
            ViewState("PreTBAction") = Strings.Right(FnRtnColValue("evOprtnTag"), 1)

            Dim StrMID As String                'hidden fld val
            Dim StrACR As String               ' query string  PTN
            Dim StrScrID As String            'Query string  PRO
            Dim StrMPT As String
            ' The hidden field carries four positional values: 1 is the MID, 2 the SCR, 3 the MPT
            ' and 4 the ACR. Reordering the field changes which value lands in each query
            ' parameter.
            StrMID = FnRetPageHdnVal(HdnPageQryStrVal.Value, 1)
            StrScrID = FnRetPageHdnVal(HdnPageQryStrVal.Value, 2)
            StrMPT = FnRetPageHdnVal(HdnPageQryStrVal.Value, 3)
            StrACR = FnRetPageHdnVal(HdnPageQryStrVal.Value, 4)

            Select Case Action
                Case "F" 'Draft'
                    If blnFrmShowMsg = False Then
                        ' Calls with blnFrmShowMsg True write no audit row but still perform the
                        ' action. The audit date is Now.Date formatted with
                        ' Global_asax.DateFormat, so only the day is recorded, never the time. The
                        ' second argument reads hidden-field position 1, the same value as StrMID.
                        objAudTrl.FnCallFrmUIInsertAudit(Session("UNQID"), "Screen", Session("evUsrId"), FnRetPageHdnVal(HdnPageQryStrVal.Value, 1), Format(Now.Date, Global_asax.DateFormat), "Draft")
                    End If

                    ' Tag V marks the first load in view mode. Choosing an action then hands off
                    ' to the add page. In any other mode the action runs on this page without
                    ' reloading.
                    If FnRtnColValue("evOprtnTag") = "V" Then   'at the I time loading

                        ' The add page receives the action code through the session key made of
                        ' the child ID plus CALLED. Session.Add on an existing key overwrites it,
                        ' so only the latest action is kept.
                        Session.Add(StrScrID & "CALLED", "F")
                        ' The tag is changed before the columns are stored and copied into
                        ' session, so the stored values already carry the new action.
                        FnChangeColValues("evOprtnTag", Action, False)
                        AsgnEntColintoStorage()
                        AsgnDsfldsintoSession()

                        If IsChildPage Then
                            ' Passing False to Redirect does not end the response, so execution
                            ' carries on past the Select Case. The storage calls at the end of the
                            ' function therefore still run before the browser follows the
                            ' redirect. CHILD=YES is appended only for child pages; the other
                            ' query values are the same in both branches.
                            Response.Redirect(StrAddPageName & "?ACR=" & StrACR & "&MID=" & StrMID & "&SCR=" & StrScrID & "&MPT=" & StrMPT & "&SCRTYP=" & StrScrType & "&CHILD=YES", False)
                        Else
                            Response.Redirect(StrAddPageName & "?ACR=" & StrACR & "&MID=" & StrMID & "&SCR=" & StrScrID & "&MPT=" & StrMPT & "&SCRTYP=" & StrScrType, False)
                        End If

                    Else  'not at the time of loading that is in the middle of loading operations tag itself becomes an action to do that operation in that page without loading.
                        ' Draft and Confirm pass True as the third argument here, while every
                        ' other in-place branch passes False. Keep that difference if these
                        ' branches are merged.
                        FnChangeColValues("evOprtnTag", Action, True)
                        ProcDraftAction()
                    End If

                Case "V" 'View
                    If blnFrmShowMsg = False Then
                        objAudTrl.FnCallFrmUIInsertAudit(Session("UNQID"), "Screen", Session("evUsrId"), FnRetPageHdnVal(HdnPageQryStrVal.Value, 1), Format(Now.Date, Global_asax.DateFormat), "View")
                    End If


                    ' View always runs in place and never redirects, whatever the current tag.
                    FnChangeColValues("evOprtnTag", Action, False)
                    ProcMainPgOpenAction()

                Case "D" 'Delete'
                    If blnFrmShowMsg = False Then
                        objAudTrl.FnCallFrmUIInsertAudit(Session("UNQID"), "Screen", Session("evUsrId"), FnRetPageHdnVal(HdnPageQryStrVal.Value, 1), Format(Now.Date, Global_asax.DateFormat), "Delete")
                    End If

                    If FnRtnColValue("evOprtnTag") = "V" Then   'at the I time loading

                        Session.Add(StrScrID & "CALLED", "D")
                        FnChangeColValues("evOprtnTag", Action, False)
                        AsgnEntColintoStorage()
                        AsgnDsfldsintoSession()

                        If IsChildPage Then
                            Response.Redirect(StrAddPageName & "?ACR=" & StrACR & "&MID=" & StrMID & "&SCR=" & StrScrID & "&MPT=" & StrMPT & "&SCRTYP=" & StrScrType & "&CHILD=YES", False)
                        Else
                            Response.Redirect(StrAddPageName & "?ACR=" & StrACR & "&MID=" & StrMID & "&SCR=" & StrScrID & "&MPT=" & StrMPT & "&SCRTYP=" & StrScrType, False)
                        End If

                    Else     'not at the time of loading that is in the middle of loading operations tag itself becomes an action to do that operation in that page without loading.
                        FnChangeColValues("evOprtnTag", Action, False)
                        ProcDeleteAction()
                    End If

                Case "N" 'New
                    If blnFrmShowMsg = False Then
                        ' The audit label for N is Add rather than New. Labels are plain text and
                        ' do not always match the case comments, for example H logs History.
                        objAudTrl.FnCallFrmUIInsertAudit(Session("UNQID"), "Screen", Session("evUsrId"), FnRetPageHdnVal(HdnPageQryStrVal.Value, 1), Format(Now.Date, Global_asax.DateFormat), "Add")
                    End If

                    If FnRtnColValue("evOprtnTag") = "V" Then   'at the I time loading

                        Session.Add(StrScrID & "CALLED", "N")
                        FnChangeColValues("evOprtnTag", Action, False)
                        AsgnEntColintoStorage()
                        AsgnDsfldsintoSession()
                        If IsChildPage Then
                            Response.Redirect(StrAddPageName & "?ACR=" & StrACR & "&MID=" & StrMID & "&SCR=" & StrScrID & "&MPT=" & StrMPT & "&SCRTYP=" & StrScrType & "&CHILD=YES", False)
                        Else
                            Response.Redirect(StrAddPageName & "?ACR=" & StrACR & "&MID=" & StrMID & "&SCR=" & StrScrID & "&MPT=" & StrMPT & "&SCRTYP=" & StrScrType, False)
                        End If

                    Else     'not at the time of loading that is in the middle of loading operations tag itself becomes an action to do that operation in that page without loading.
                        FnChangeColValues("evOprtnTag", Action, False)
                        ProcAddAction()
                    End If

                Case "M" 'Modify'
                    If blnFrmShowMsg = False Then
                        objAudTrl.FnCallFrmUIInsertAudit(Session("UNQID"), "Screen", Session("evUsrId"), FnRetPageHdnVal(HdnPageQryStrVal.Value, 1), Format(Now.Date, Global_asax.DateFormat), "Modify")
                    End If

                    If FnRtnColValue("evOprtnTag") = "V" Then   'at the I time loading

                        Session.Add(StrScrID & "CALLED", "M")
                        FnChangeColValues("evOprtnTag", Action, False)
                        AsgnEntColintoStorage()
                        AsgnDsfldsintoSession()
                        If IsChildPage Then
                            Response.Redirect(StrAddPageName & "?ACR=" & StrACR & "&MID=" & StrMID & "&SCR=" & StrScrID & "&MPT=" & StrMPT & "&SCRTYP=" & StrScrType & "&CHILD=YES", False)
                        Else
                            Response.Redirect(StrAddPageName & "?ACR=" & StrACR & "&MID=" & StrMID & "&SCR=" & StrScrID & "&MPT=" & StrMPT & "&SCRTYP=" & StrScrType, False)
                        End If

                    Else     'not at the time of loading that is in the middle of loading operations tag itself becomes an action to do that operation in that page without loading.
                        FnChangeColValues("evOprtnTag", Action, False)
                        ProcEditAction()
                    End If

                Case "Z" 'Cancel
                    If blnFrmShowMsg = False Then
                        objAudTrl.FnCallFrmUIInsertAudit(Session("UNQID"), "Screen", Session("evUsrId"), FnRetPageHdnVal(HdnPageQryStrVal.Value, 1), Format(Now.Date, Global_asax.DateFormat), "Cancel")
                    End If


                    If FnRtnColValue("evOprtnTag") = "V" Then   'at the I time loading

                        Session.Add(StrScrID & "CALLED", "Z")
                        FnChangeColValues("evOprtnTag", Action, False)
                        AsgnEntColintoStorage()
                        AsgnDsfldsintoSession()

                        ' Cancel is the only case whose redirect depends on IsChildPage. A child
                        ' page never redirects here, even in view mode; it falls through to
                        ' ProcBtnUp below.
                        If Not IsChildPage Then
                            Response.Redirect(StrAddPageName & "?ACR=" & StrACR & "&MID=" & StrMID & "&SCR=" & StrScrID & "&MPT=" & StrMPT & "&SCRTYP=" & StrScrType, False)
                            ' Exit Function skips the trailing storage refresh. That is acceptable
                            ' only because both storage calls have just run above.
                            Exit Function
                        End If
                    End If
                    If IsChildPage Then
                        ProcBtnUp()
                        Session("BtnTriggered") = "BtnUp"
                        ' A child-page cancel also exits before the trailing refresh. Outside view
                        ' mode, nothing is stored after ProcBtnUp, so anything it changes must be
                        ' persisted by ProcBtnUp itself.
                        Exit Function
                    Else
                        FnChangeColValues("evOprtnTag", Action, False)
                        ProcCancelAction()
                    End If

                Case "C" 'confirm
                    If blnFrmShowMsg = False Then
                        objAudTrl.FnCallFrmUIInsertAudit(Session("UNQID"), "Screen", Session("evUsrId"), FnRetPageHdnVal(HdnPageQryStrVal.Value, 1), Format(Now.Date, Global_asax.DateFormat), "Confirm")
                    End If

                    If FnRtnColValue("evOprtnTag") = "V" Then   'at the I time loading

                        Session.Add(StrScrID & "CALLED", "C")
                        FnChangeColValues("evOprtnTag", Action, False)
                        AsgnEntColintoStorage()
                        AsgnDsfldsintoSession()
                        If IsChildPage Then
                            Response.Redirect(StrAddPageName & "?ACR=" & StrACR & "&MID=" & StrMID & "&SCR=" & StrScrID & "&MPT=" & StrMPT & "&SCRTYP=" & StrScrType & "&CHILD=YES", False)
                        Else
                            Response.Redirect(StrAddPageName & "?ACR=" & StrACR & "&MID=" & StrMID & "&SCR=" & StrScrID & "&MPT=" & StrMPT & "&SCRTYP=" & StrScrType, False)
                        End If

                    Else     'not at the time of loading that is in the middle of loading operations tag itself becomes an action to do that operation in that page without loading.
                        FnChangeColValues("evOprtnTag", Action, True)
                        ProcConfirmAction()
                    End If

                ' The audit label here is Approval, while the matching case comment says Approval
                ' and the code letter is A.
                Case "A" 'Approval'

                    If blnFrmShowMsg = False Then
                        objAudTrl.FnCallFrmUIInsertAudit(Session("UNQID"), "Screen", Session("evUsrId"), FnRetPageHdnVal(HdnPageQryStrVal.Value, 1), Format(Now.Date, Global_asax.DateFormat), "Approval")
                    End If

                    If FnRtnColValue("evOprtnTag") = "V" Then   'at the I time loading

                        Session.Add(StrScrID & "CALLED", "A")
                        FnChangeColValues("evOprtnTag", Action, False)
                        AsgnEntColintoStorage()
                        AsgnDsfldsintoSession()
                        If IsChildPage Then
                            Response.Redirect(StrAddPageName & "?ACR=" & StrACR & "&MID=" & StrMID & "&SCR=" & StrScrID & "&MPT=" & StrMPT & "&SCRTYP=" & StrScrType & "&CHILD=YES", False)
                        Else
                            Response.Redirect(StrAddPageName & "?ACR=" & StrACR & "&MID=" & StrMID & "&SCR=" & StrScrID & "&MPT=" & StrMPT & "&SCRTYP=" & StrScrType, False)
                        End If

                    Else     'not at the time of loading that is in the middle of loading operations tag itself becomes an action to do that operation in that page without loading.
                        FnChangeColValues("evOprtnTag", Action, False)
                        ProcApprovalAction()
                    End If

                Case "R" 'Reject'

                    If blnFrmShowMsg = False Then
                        objAudTrl.FnCallFrmUIInsertAudit(Session("UNQID"), "Screen", Session("evUsrId"), FnRetPageHdnVal(HdnPageQryStrVal.Value, 1), Format(Now.Date, Global_asax.DateFormat), "Reject")
                    End If

                    If FnRtnColValue("evOprtnTag") = "V" Then   'at the I time loading
                        Session.Add(StrScrID & "CALLED", "R")
                        FnChangeColValues("evOprtnTag", Action, False)
                        AsgnEntColintoStorage()
                        AsgnDsfldsintoSession()
                        If IsChildPage Then
                            Response.Redirect(StrAddPageName & "?ACR=" & StrACR & "&MID=" & StrMID & "&SCR=" & StrScrID & "&MPT=" & StrMPT & "&SCRTYP=" & StrScrType & "&CHILD=YES", False)
                        Else
                            Response.Redirect(StrAddPageName & "?ACR=" & StrACR & "&MID=" & StrMID & "&SCR=" & StrScrID & "&MPT=" & StrMPT & "&SCRTYP=" & StrScrType, False)
                        End If

                    Else     'not at the time of loading that is in the middle of loading operations tag itself becomes an action to do that operation in that page without loading.
                        FnChangeColValues("evOprtnTag", Action, False)
                        ProcRejectAction()
                    End If

                Case "L" 'Clear'
                    If blnFrmShowMsg = False Then
                        objAudTrl.FnCallFrmUIInsertAudit(Session("UNQID"), "Screen", Session("evUsrId"), FnRetPageHdnVal(HdnPageQryStrVal.Value, 1), Format(Now.Date, Global_asax.DateFormat), "Clear")
                    End If


                    If FnRtnColValue("evOprtnTag") = "V" Then   'at the I time loading

                        Session.Add(StrScrID & "CALLED", "L")

                        FnChangeColValues("evOprtnTag", Action, False)
                        AsgnEntColintoStorage()
                        AsgnDsfldsintoSession()
                        If IsChildPage Then
                            Response.Redirect(StrAddPageName & "?ACR=" & StrACR & "&MID=" & StrMID & "&SCR=" & StrScrID & "&MPT=" & StrMPT & "&SCRTYP=" & StrScrType & "&CHILD=YES", False)
                        Else
                            Response.Redirect(StrAddPageName & "?ACR=" & StrACR & "&MID=" & StrMID & "&SCR=" & StrScrID & "&MPT=" & StrMPT & "&SCRTYP=" & StrScrType, False)
                        End If

                    Else     'not at the time of loading that is in the middle of loading operations tag itself becomes an action to do that operation in that page without loading.

                        ' Clear in place leaves evOprtnTag unchanged, so the page keeps the mode
                        ' of the previous action. Every other in-place branch sets the tag first.
                        ProcClearAction()
                    End If

                Case "P" 'Print'
                    If blnFrmShowMsg = False Then
                        objAudTrl.FnCallFrmUIInsertAudit(Session("UNQID"), "Screen", Session("evUsrId"), FnRetPageHdnVal(HdnPageQryStrVal.Value, 1), Format(Now.Date, Global_asax.DateFormat), "Print")
                    End If
                    ' Print never redirects, even in view mode. The tag is set to P only while
                    ' ProcPrintAction runs and is then put back to the previous action, so
                    ' printing does not change the page's mode.
                    FnChangeColValues("evOprtnTag", Action, False)
                    ProcPrintAction()
                    FnChangeColValues("evOprtnTag", ViewState("PreTBAction"), False)

                Case "H"
                    If blnFrmShowMsg = False Then
                        objAudTrl.FnCallFrmUIInsertAudit(Session("UNQID"), "Screen", Session("evUsrId"), FnRetPageHdnVal(HdnPageQryStrVal.Value, 1), Format(Now.Date, Global_asax.DateFormat), "History")
                    End If

                    If FnRtnColValue("evOprtnTag") = "V" Then   'at the I time loading
                        Session.Add(StrScrID & "CALLED", "H")

                        FnChangeColValues("evOprtnTag", Action, False)
                        AsgnEntColintoStorage()
                        AsgnDsfldsintoSession()
                        If IsChildPage Then
                            Response.Redirect(StrAddPageName & "?ACR=" & StrACR & "&MID=" & StrMID & "&SCR=" & StrScrID & "&MPT=" & StrMPT & "&SCRTYP=" & StrScrType & "&CHILD=YES", False)
                        Else
                            Response.Redirect(StrAddPageName & "?ACR=" & StrACR & "&MID=" & StrMID & "&SCR=" & StrScrID & "&MPT=" & StrMPT & "&SCRTYP=" & StrScrType, False)
                        End If

                    Else     'not at the time of loading that is in the middle of loading operations tag itself becomes an action to do that operation in that page without loading.
                        FnChangeColValues("evOprtnTag", Action, False)
                        ProcGetHistoryAction()
                    End If
                Case "G" 'GetDraft
                    If blnFrmShowMsg = False Then
                        objAudTrl.FnCallFrmUIInsertAudit(Session("UNQID"), "Screen", Session("evUsrId"), FnRetPageHdnVal(HdnPageQryStrVal.Value, 1), Format(Now.Date, Global_asax.DateFormat), "GetDraft")
                    End If

                    ' GetDraft follows the same split as the other actions: a redirect in view
                    ' mode, otherwise ProcGetDraftAction runs in place.
                    If FnRtnColValue("evOprtnTag") = "V" Then   'at the I time loading
                        Session.Add(StrScrID & "CALLED", "G")
                        FnChangeColValues("evOprtnTag", Action, False)
                        AsgnEntColintoStorage()
                        AsgnDsfldsintoSession()
                        If IsChildPage Then
                            Response.Redirect(StrAddPageName & "?ACR=" & StrACR & "&MID=" & StrMID & "&SCR=" & StrScrID & "&MPT=" & StrMPT & "&SCRTYP=" & StrScrType & "&CHILD=YES", False)
                        Else
                            Response.Redirect(StrAddPageName & "?ACR=" & StrACR & "&MID=" & StrMID & "&SCR=" & StrScrID & "&MPT=" & StrMPT & "&SCRTYP=" & StrScrType, False)
                        End If

                    Else     'not at the time of loading that is in the middle of loading operations tag itself becomes an action to do that operation in that page without loading.
                        FnChangeColValues("evOprtnTag", Action, False)
                        ProcGetDraftAction()
                    End If
                Case "U" 'GetUnauthorised
                    If blnFrmShowMsg = False Then
                        objAudTrl.FnCallFrmUIInsertAudit(Session("UNQID"), "Screen", Session("evUsrId"), FnRetPageHdnVal(HdnPageQryStrVal.Value, 1), Format(Now.Date, Global_asax.DateFormat), "GetUnauthorised")
                    End If

                    ' GetUnauthorised follows the same split: a redirect in view mode, otherwise
                    ' ProcGetUnauthorised runs in place.
                    If FnRtnColValue("evOprtnTag") = "V" Then   'at the I time loading
                        Session.Add(StrScrID & "CALLED", "U")
                        FnChangeColValues("evOprtnTag", Action, False)
                        AsgnEntColintoStorage()
                        AsgnDsfldsintoSession()
                        If IsChildPage Then
                            Response.Redirect(StrAddPageName & "?ACR=" & StrACR & "&MID=" & StrMID & "&SCR=" & StrScrID & "&MPT=" & StrMPT & "&SCRTYP=" & StrScrType & "&CHILD=YES", False)
                        Else
                            Response.Redirect(StrAddPageName & "?ACR=" & StrACR & "&MID=" & StrMID & "&SCR=" & StrScrID & "&MPT=" & StrMPT & "&SCRTYP=" & StrScrType, False)
                        End If

                    Else     'not at the time of loading that is in the middle of loading operations tag itself becomes an action to do that operation in that page without loading.
                        FnChangeColValues("evOprtnTag", Action, False)
                        ProcGetUnauthorised()
                    End If
                Case "E" 'Execute'
                    If blnFrmShowMsg = False Then
                        objAudTrl.FnCallFrmUIInsertAudit(Session("UNQID"), "Screen", Session("evUsrId"), FnRetPageHdnVal(HdnPageQryStrVal.Value, 1), Format(Now.Date, Global_asax.DateFormat), "Execute")
                    End If

                    If FnRtnColValue("evOprtnTag") = "V" Then   'at the I time loading

                        Session.Add(StrScrID & "CALLED", "E")
                        FnChangeColValues("evOprtnTag", Action, False)
                        AsgnEntColintoStorage()
                        AsgnDsfldsintoSession()
                        If IsChildPage Then
                            Response.Redirect(StrAddPageName & "?ACR=" & StrACR & "&MID=" & StrMID & "&SCR=" & StrScrID & "&MPT=" & StrMPT & "&SCRTYP=" & StrScrType & "&CHILD=YES", False)
                        Else
                            Response.Redirect(StrAddPageName & "?ACR=" & StrACR & "&MID=" & StrMID & "&SCR=" & StrScrID & "&MPT=" & StrMPT & "&SCRTYP=" & StrScrType, False)
                        End If

                    Else     'not at the time of loading that is in the middle of loading operations tag itself becomes an action to do that operation in that page without loading.
                        ' Unlike the other in-place actions, Execute restores the previous tag
                        ' once ProcExecuteAction finishes. The redirect branch above does not
                        ' restore it.
                        FnChangeColValues("evOprtnTag", Action, False)
                        ProcExecuteAction()
                        ' The restore happens only after ProcExecuteAction has run under tag E.
                        FnChangeColValues("evOprtnTag", ViewState("PreTBAction"), False)    'this allows the action like delete which is betn done just on a script can be done arbitarily in the actions table after clicking the toobar button.
                    End If
            End Select


            ' Every case that does not Exit Function reaches this point, including the redirect
            ' branches, so storage and session are refreshed a second time after the action. An
            ' unrecognised Action code does nothing except this refresh.
            AsgnEntColintoStorage()
            AsgnDsfldsintoSession()

        Catch ex As Exception
            ' Throw rethrows the caught exception with its original stack trace, so callers see
            ' where it was first raised.
            Throw
        End Try

    End Function


End Class
