' Routes a toolbar button, given as a one-letter action code, to the matching page procedure, and
' tracks the current operation in the evOprtnTag column. Every action first writes a screen audit
' entry unless blnFrmShowMsg is True. Most actions then branch on the tag. When the tag is V, the
' chosen action is recorded in session, entity columns and dataset fields are saved, and the
' browser is sent back to StrAddPageName with the same query parameters. Otherwise the tag is
' switched and the matching Proc routine runs in place. The previous tag letter is kept in
' ViewState so that Print and Execute can restore it afterwards.
Imports System.Web.UI

Partial Class UL_MedBenefit_Add
    Inherits System.Web.UI.Page

 
#Region "Procedures"
    
    ''' <summary>
    ''' Action is one of F, V, D, N, M, Z, C, A, R, L, P, H, G, U or E. Any other letter matches no
    ''' Case, so only the save calls after the Select run. Inside the cases, blnFrmShowMsg only
    ''' decides whether the audit entry is written; the tag handling is the same either way.
    ''' </summary>
    Private Function FnToolbarActions(ByVal Action As String, Optional ByVal blnFrmShowMsg As Boolean = False)
        Try


        If blnFrmShowMsg = False And (Microsoft.VisualBasic.Right(FnRtnColValue("evOprtnTag"), 1)) = Action Then ' means ,after all validations,since operation tag is already same(said V) ,immediately main db operations occur
            ''Database transactions should not occur here,because the state of the opration tag needs to changed from V to C,only if all validations are successful. otherwise,the tag will be changed from V to C,even before validations occur,so a validation error msg may be shown,but the operation tag changes from V to C,if we are in the same screen for more than 1 operation,the previous db tran gets reexecuted for 2nd time if we click a differnt operation tag,which is the error,so dont go for db tran in the first step
        End If
        ' Only the last character of the tag is kept. For example, a tag of M stores M. Print and
        ' Execute write this letter back after their procedure, so the screen returns to the mode
        ' it was in before.
        Me.ViewState("PreTBAction") = (Microsoft.VisualBasic.Right(FnRtnColValue("evOprtnTag"), 1))
        ' FnRetPageHdnVal picks positions 1 to 4 out of the packed hidden field. These four values
        ' are echoed unchanged into every redirect URL below, so the reloaded page gets the same
        ' MID, SCR, MPT and ACR parameters it had before.
        Dim strMstMenuId As String = FnRetPageHdnVal(HdnPageQryStrVal.Value, 1)
        Dim strScrID As String = FnRetPageHdnVal(HdnPageQryStrVal.Value, 2)
        Dim strMPT As String = FnRetPageHdnVal(HdnPageQryStrVal.Value, 3)
        Dim strAcr As String = FnRetPageHdnVal(HdnPageQryStrVal.Value, 4)
        ' Each Case follows one shape: an optional audit entry, then either the V-mode
        ' save-and-redirect or an in-place tag change and procedure call. V, P and the child-page
        ' Cancel path are the exceptions.
        Select Case Action
            Case "F"
                If blnFrmShowMsg = False Then
                    ' The audit entry passes the session unique id, the literal Screen, the user
                    ' id, the menu id (position 1 of the hidden field), today's date formatted
                    ' with Global_asax.DateFormat, and a label naming the action.
                    objAudTrl.FnCallFrmUIInsertAudit(Session("UNQID"), "Screen", Session("evUsrId"), FnRetPageHdnVal(HdnPageQryStrVal.Value, 1), Format(Now.Date, Global_asax.DateFormat), "Draft")
                End If
                    ' This compares the whole tag value, not its last character as the ViewState
                    ' line does, so only a tag exactly equal to V takes the redirect path.
                    If FnRtnColValue("evOprtnTag") = "V" Then
                        ' The session key is the screen id followed by CALLED. For example, a
                        ' screen id X with Draft sets Session("XCALLED") = "F". Session.Add
                        ' overwrites an existing item with the same key, so only the latest
                        ' pending action is kept per screen.
                        Session.Add(strScrID & "CALLED", "F")
                        ' The tag is changed before the two save calls, so the state they store is
                        ' taken after the switch away from V.
                        FnChangeColValues("evOprtnTag", Action)
                        AsgnEntColintoStorage()
                        AsgnDsfldsintoSession()

                        If IsChildPage = True Then
                            ' Passing False to Redirect lets the current request finish instead of
                            ' aborting the thread. Code after the Select, including the second
                            ' save at the end, therefore still runs before the response is sent.
                            ' Child pages get CHILD=YES appended to the otherwise identical query
                            ' string.
                            Response.Redirect(StrAddPageName & "?ACR=" & strAcr & "&MID=" & strMstMenuId & "&SCR=" & strScrID & "&MPT=" & strMPT & "&SCRTYP=" & StrScrType & "&CHILD=YES", False)
                        Else
                            Response.Redirect(StrAddPageName & "?ACR=" & strAcr & "&MID=" & strMstMenuId & "&SCR=" & strScrID & "&MPT=" & strMPT & "&SCRTYP=" & StrScrType, False)
                        End If
                    Else
                        ' Outside V mode, Draft sets the tag with an extra True argument, as
                        ' Confirm does. The other actions that change the tag in place call
                        ' FnChangeColValues with two arguments.
                        FnChangeColValues("evOprtnTag", Action, True)
                        ProcDraftAction()
                    End If
            Case "V"
                If blnFrmShowMsg = False Then
                    objAudTrl.FnCallFrmUIInsertAudit(Session("UNQID"), "Screen", Session("evUsrId"), FnRetPageHdnVal(HdnPageQryStrVal.Value, 1), Format(Now.Date, Global_asax.DateFormat), "View")
                End If
                    ' View never redirects. It always sets the tag to V, which puts the next
                    ' button press other than View or Print on the redirect path.
                    FnChangeColValues("evOprtnTag", Action)
                    ProcMainPgOpenAction()
                Case "D"

                If blnFrmShowMsg = False Then
                    objAudTrl.FnCallFrmUIInsertAudit(Session("UNQID"), "Screen", Session("evUsrId"), FnRetPageHdnVal(HdnPageQryStrVal.Value, 1), Format(Now.Date, Global_asax.DateFormat), "Delete")
                End If
                    If FnRtnColValue("evOprtnTag") = "V" Then
                        Session.Add(strScrID & "CALLED", "D")
                        FnChangeColValues("evOprtnTag", Action)
                        AsgnEntColintoStorage()
                        AsgnDsfldsintoSession()

                        If IsChildPage = True Then
                            Response.Redirect(StrAddPageName & "?ACR=" & strAcr & "&MID=" & strMstMenuId & "&SCR=" & strScrID & "&MPT=" & strMPT & "&SCRTYP=" & StrScrType & "&CHILD=YES", False)
                        Else
                            Response.Redirect(StrAddPageName & "?ACR=" & strAcr & "&MID=" & strMstMenuId & "&SCR=" & strScrID & "&MPT=" & strMPT & "&SCRTYP=" & StrScrType, False)
                        End If
                    Else
                        FnChangeColValues("evOprtnTag", Action)
                        ProcDeleteAction()
                    End If
            Case "N"
                If blnFrmShowMsg = False Then
                    objAudTrl.FnCallFrmUIInsertAudit(Session("UNQID"), "Screen", Session("evUsrId"), FnRetPageHdnVal(HdnPageQryStrVal.Value, 1), Format(Now.Date, Global_asax.DateFormat), "Add")
                End If
                    If FnRtnColValue("evOprtnTag") = "V" Then
                        Session.Add(strScrID & "CALLED", "N")
                        FnChangeColValues("evOprtnTag", Action)
                        AsgnEntColintoStorage()
                        AsgnDsfldsintoSession()

                        If IsChildPage = True Then
                            Response.Redirect(StrAddPageName & "?ACR=" & strAcr & "&MID=" & strMstMenuId & "&SCR=" & strScrID & "&MPT=" & strMPT & "&SCRTYP=" & StrScrType & "&CHILD=YES", False)
                        Else
                            Response.Redirect(StrAddPageName & "?ACR=" & strAcr & "&MID=" & strMstMenuId & "&SCR=" & strScrID & "&MPT=" & strMPT & "&SCRTYP=" & StrScrType, False)
                        End If
                    Else
                        FnChangeColValues("evOprtnTag", Action)
                        ProcAddAction()
                    End If
            Case "M"
                If blnFrmShowMsg = False Then
                    objAudTrl.FnCallFrmUIInsertAudit(Session("UNQID"), "Screen", Session("evUsrId"), FnRetPageHdnVal(HdnPageQryStrVal.Value, 1), Format(Now.Date, Global_asax.DateFormat), "Modify")
                End If
                    If FnRtnColValue("evOprtnTag") = "V" Then
                        Session.Add(strScrID & "CALLED", "M")
                        FnChangeColValues("evOprtnTag", Action)
                        AsgnEntColintoStorage()
                        AsgnDsfldsintoSession()
                        If IsChildPage = True Then
                            Response.Redirect(StrAddPageName & "?ACR=" & strAcr & "&MID=" & strMstMenuId & "&SCR=" & strScrID & "&MPT=" & strMPT & "&SCRTYP=" & StrScrType & "&CHILD=YES", False)
                        Else
                            Response.Redirect(StrAddPageName & "?ACR=" & strAcr & "&MID=" & strMstMenuId & "&SCR=" & strScrID & "&MPT=" & strMPT & "&SCRTYP=" & StrScrType, False)
                        End If

                    Else
                        FnChangeColValues("evOprtnTag", Action)
                        ProcEditAction()
                    End If
            Case "Z"
                If blnFrmShowMsg = False Then
                    objAudTrl.FnCallFrmUIInsertAudit(Session("UNQID"), "Screen", Session("evUsrId"), FnRetPageHdnVal(HdnPageQryStrVal.Value, 1), Format(Now.Date, Global_asax.DateFormat), "Cancel")
                End If
                    ' In V mode, Cancel redirects and leaves the function at once only for a
                    ' non-child page. A child page does not redirect and falls through to the
                    ' child-page branch below with the tag already set to Z.
                    If FnRtnColValue("evOprtnTag") = "V" Then
                    Session.Add(strScrID & "CALLED", "Z")
                    FnChangeColValues("evOprtnTag", Action)
                    AsgnEntColintoStorage()
                    AsgnDsfldsintoSession()

                    If IsChildPage = False Then
                        Response.Redirect(StrAddPageName & "?ACR=" & strAcr & "&MID=" & strMstMenuId & "&SCR=" & strScrID & "&MPT=" & strMPT & "&SCRTYP=" & StrScrType, False)
                        Exit Function
                    End If
                    End If

                    ' For a child page, Cancel runs ProcBtnUp, sets Session("BtnTriggered") to
                    ' BtnUp and exits, so the trailing save is skipped. On this path the tag is
                    ' changed only in the V branch above.
                    If IsChildPage = True Then
                        Call ProcBtnUp()
                        Session("BtnTriggered") = "BtnUp"
                        Exit Function
                    Else
                        ' A non-child page reaches this line only when the tag was not V, because
                        ' the V branch already exited after redirecting.
                        FnChangeColValues("evOprtnTag", Action)
                        ProcCancelAction()
                    End If
            Case "C"
                If blnFrmShowMsg = False Then
                    objAudTrl.FnCallFrmUIInsertAudit(Session("UNQID"), "Screen", Session("evUsrId"), FnRetPageHdnVal(HdnPageQryStrVal.Value, 1), Format(Now.Date, Global_asax.DateFormat), "Confirm")
                End If
                    If FnRtnColValue("evOprtnTag") = "V" Then
                        Session.Add(strScrID & "CALLED", "C")
                        FnChangeColValues("evOprtnTag", Action)
                        AsgnEntColintoStorage()
                        AsgnDsfldsintoSession()

                        If IsChildPage = True Then
                            Response.Redirect(StrAddPageName & "?ACR=" & strAcr & "&MID=" & strMstMenuId & "&SCR=" & strScrID & "&MPT=" & strMPT & "&SCRTYP=" & StrScrType & "&CHILD=YES", False)
                        Else
                            Response.Redirect(StrAddPageName & "?ACR=" & strAcr & "&MID=" & strMstMenuId & "&SCR=" & strScrID & "&MPT=" & strMPT & "&SCRTYP=" & StrScrType, False)
                        End If
                    Else
                        FnChangeColValues("evOprtnTag", Action, True)
                        ProcConfirmAction()
                    End If
            Case "A"
                If blnFrmShowMsg = False Then
                    objAudTrl.FnCallFrmUIInsertAudit(Session("UNQID"), "Screen", Session("evUsrId"), FnRetPageHdnVal(HdnPageQryStrVal.Value, 1), Format(Now.Date, Global_asax.DateFormat), "Approval")
                End If
                    If FnRtnColValue("evOprtnTag") = "V" Then
                        Session.Add(strScrID & "CALLED", "A")
                        FnChangeColValues("evOprtnTag", Action)
                        AsgnEntColintoStorage()
                        AsgnDsfldsintoSession()

                        If IsChildPage = True Then
                            Response.Redirect(StrAddPageName & "?ACR=" & strAcr & "&MID=" & strMstMenuId & "&SCR=" & strScrID & "&MPT=" & strMPT & "&SCRTYP=" & StrScrType & "&CHILD=YES", False)
                        Else
                            Response.Redirect(StrAddPageName & "?ACR=" & strAcr & "&MID=" & strMstMenuId & "&SCR=" & strScrID & "&MPT=" & strMPT & "&SCRTYP=" & StrScrType, False)
                        End If
                    Else
                        FnChangeColValues("evOprtnTag", Action)
                        ProcApprovalAction()
                    End If
            Case "R"
                If blnFrmShowMsg = False Then
                    objAudTrl.FnCallFrmUIInsertAudit(Session("UNQID"), "Screen", Session("evUsrId"), FnRetPageHdnVal(HdnPageQryStrVal.Value, 1), Format(Now.Date, Global_asax.DateFormat), "Reject")
                End If
                    If FnRtnColValue("evOprtnTag") = "V" Then
                        Session.Add(strScrID & "CALLED", "R")
                        FnChangeColValues("evOprtnTag", Action)
                        AsgnEntColintoStorage()
                        AsgnDsfldsintoSession()

                        If IsChildPage = True Then
                            Response.Redirect(StrAddPageName & "?ACR=" & strAcr & "&MID=" & strMstMenuId & "&SCR=" & strScrID & "&MPT=" & strMPT & "&SCRTYP=" & StrScrType & "&CHILD=YES", False)
                        Else
                            Response.Redirect(StrAddPageName & "?ACR=" & strAcr & "&MID=" & strMstMenuId & "&SCR=" & strScrID & "&MPT=" & strMPT & "&SCRTYP=" & StrScrType, False)
                        End If
                    Else
                        FnChangeColValues("evOprtnTag", Action)
                        ProcRejectAction()
                    End If
            Case "L"
                If blnFrmShowMsg = False Then
                    objAudTrl.FnCallFrmUIInsertAudit(Session("UNQID"), "Screen", Session("evUsrId"), FnRetPageHdnVal(HdnPageQryStrVal.Value, 1), Format(Now.Date, Global_asax.DateFormat), "Clear")
                End If
                    If FnRtnColValue("evOprtnTag") = "V" Then
                        Session.Add(strScrID & "CALLED", "L")
                        FnChangeColValues("evOprtnTag", Action)
                        AsgnEntColintoStorage()
                        AsgnDsfldsintoSession()

                        If IsChildPage = True Then
                            Response.Redirect(StrAddPageName & "?ACR=" & strAcr & "&MID=" & strMstMenuId & "&SCR=" & strScrID & "&MPT=" & strMPT & "&SCRTYP=" & StrScrType & "&CHILD=YES", False)
                        Else
                            Response.Redirect(StrAddPageName & "?ACR=" & strAcr & "&MID=" & strMstMenuId & "&SCR=" & strScrID & "&MPT=" & strMPT & "&SCRTYP=" & StrScrType, False)
                        End If
                    Else
                        ' Clear outside V mode leaves the tag untouched, so the screen stays in
                        ' its current mode after ProcClearAction.
                        ProcClearAction()
                    End If
                Case "P"
                If blnFrmShowMsg = False Then
                    objAudTrl.FnCallFrmUIInsertAudit(Session("UNQID"), "Screen", Session("evUsrId"), FnRetPageHdnVal(HdnPageQryStrVal.Value, 1), Format(Now.Date, Global_asax.DateFormat), "Print")
                End If
                    ' Print skips the V check. It sets the tag to P only while ProcPrintAction
                    ' runs, then restores the letter saved in ViewState. For example, printing
                    ' while the tag is M leaves the tag at M afterwards.
                    FnChangeColValues("evOprtnTag", Action)
                    ProcPrintAction()
                    FnChangeColValues("evOprtnTag", Me.ViewState("PreTBAction"))
                Case "H"
                If blnFrmShowMsg = False Then
                    objAudTrl.FnCallFrmUIInsertAudit(Session("UNQID"), "Screen", Session("evUsrId"), FnRetPageHdnVal(HdnPageQryStrVal.Value, 1), Format(Now.Date, Global_asax.DateFormat), "History")
                End If
                    If FnRtnColValue("evOprtnTag") = "V" Then
                        Session.Add(strScrID & "CALLED", "H")
                        FnChangeColValues("evOprtnTag", Action)
                        AsgnEntColintoStorage()
                        AsgnDsfldsintoSession()

                        If IsChildPage = True Then
                            Response.Redirect(StrAddPageName & "?ACR=" & strAcr & "&MID=" & strMstMenuId & "&SCR=" & strScrID & "&MPT=" & strMPT & "&SCRTYP=" & StrScrType & "&CHILD=YES", False)
                        Else
                            Response.Redirect(StrAddPageName & "?ACR=" & strAcr & "&MID=" & strMstMenuId & "&SCR=" & strScrID & "&MPT=" & strMPT & "&SCRTYP=" & StrScrType, False)
                        End If
                    Else
                        FnChangeColValues("evOprtnTag", Action)
                        ProcGetHistoryAction()
                    End If

                Case "G"
                If blnFrmShowMsg = False Then
                    objAudTrl.FnCallFrmUIInsertAudit(Session("UNQID"), "Screen", Session("evUsrId"), FnRetPageHdnVal(HdnPageQryStrVal.Value, 1), Format(Now.Date, Global_asax.DateFormat), "GetDraft")
                End If
                    ' Get Draft follows the same V-mode save-and-redirect pattern as Add and
                    ' Modify, and otherwise calls ProcGetDraftAction with the tag set to G.
                    If FnRtnColValue("evOprtnTag") = "V" Then
                        Session.Add(strScrID & "CALLED", "G")
                        FnChangeColValues("evOprtnTag", Action)
                        AsgnEntColintoStorage()
                        AsgnDsfldsintoSession()

                        If IsChildPage = True Then
                            Response.Redirect(StrAddPageName & "?ACR=" & strAcr & "&MID=" & strMstMenuId & "&SCR=" & strScrID & "&MPT=" & strMPT & "&SCRTYP=" & StrScrType & "&CHILD=YES", False)
                        Else
                            Response.Redirect(StrAddPageName & "?ACR=" & strAcr & "&MID=" & strMstMenuId & "&SCR=" & strScrID & "&MPT=" & strMPT & "&SCRTYP=" & StrScrType, False)
                        End If
                    Else
                        FnChangeColValues("evOprtnTag", Action)
                        ProcGetDraftAction()
                    End If

                Case "U"
                If blnFrmShowMsg = False Then
                    objAudTrl.FnCallFrmUIInsertAudit(Session("UNQID"), "Screen", Session("evUsrId"), FnRetPageHdnVal(HdnPageQryStrVal.Value, 1), Format(Now.Date, Global_asax.DateFormat), "GetUnauthorised")
                End If
                    ' Get Unauthorised uses the same pattern, with U as both the session value and
                    ' the tag.
                    If FnRtnColValue("evOprtnTag") = "V" Then
                        Session.Add(strScrID & "CALLED", "U")
                        FnChangeColValues("evOprtnTag", Action)
                        AsgnEntColintoStorage()
                        AsgnDsfldsintoSession()

                        If IsChildPage = True Then
                            Response.Redirect(StrAddPageName & "?ACR=" & strAcr & "&MID=" & strMstMenuId & "&SCR=" & strScrID & "&MPT=" & strMPT & "&SCRTYP=" & StrScrType & "&CHILD=YES", False)
                        Else
                            Response.Redirect(StrAddPageName & "?ACR=" & strAcr & "&MID=" & strMstMenuId & "&SCR=" & strScrID & "&MPT=" & strMPT & "&SCRTYP=" & StrScrType, False)
                        End If
                    Else
                        FnChangeColValues("evOprtnTag", Action)
                        ProcGetUnauthorised()
                    End If
                Case "E"
                If blnFrmShowMsg = False Then
                    objAudTrl.FnCallFrmUIInsertAudit(Session("UNQID"), "Screen", Session("evUsrId"), FnRetPageHdnVal(HdnPageQryStrVal.Value, 1), Format(Now.Date, Global_asax.DateFormat), "Execute")
                End If
                    ' In V mode, Execute redirects like the other actions and leaves the tag at E
                    ' for the reloaded page.
                    If FnRtnColValue("evOprtnTag") = "V" Then
                    Session.Add(strScrID & "CALLED", "E")
                        FnChangeColValues("evOprtnTag", Action)
                        AsgnEntColintoStorage()
                        AsgnDsfldsintoSession()

                        If IsChildPage = True Then
                            Response.Redirect(StrAddPageName & "?ACR=" & strAcr & "&MID=" & strMstMenuId & "&SCR=" & strScrID & "&MPT=" & strMPT & "&SCRTYP=" & StrScrType & "&CHILD=YES", False)
                        Else
                            Response.Redirect(StrAddPageName & "?ACR=" & strAcr & "&MID=" & strMstMenuId & "&SCR=" & strScrID & "&MPT=" & strMPT & "&SCRTYP=" & StrScrType, False)
                        End If
                    Else
                        FnChangeColValues("evOprtnTag", Action)
                        ProcExecuteAction()
                        ' As with Print, the letter captured in ViewState at the top is written
                        ' back after the procedure runs, but only on this in-place path.
                        FnChangeColValues("evOprtnTag", Me.ViewState("PreTBAction"))
                    End If


        End Select
        ' These calls run after every case that did not Exit Function, including the redirect
        ' paths. So in V mode the entity columns and dataset fields are saved a second time, and
        ' for in-place actions they are saved after the Proc routine has run.
        AsgnEntColintoStorage()
        AsgnDsfldsintoSession()
        Catch

            ' A bare Throw rethrows the original exception with its stack trace intact. Tag,
            ' session and ViewState changes made before the failure are not rolled back.
            Throw

        End Try
    End Function

#End Region

 
End Class
