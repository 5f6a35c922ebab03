' Runs one toolbar action on this page, chosen by a single letter, and records it in the audit
' trail unless the call comes from a message path. The deciding state is the "evOprtnTag" value
' read through FnRtnColValue. When that value is exactly "V", most actions are handed to the add
' page: the letter is stored in Session, the tag is changed, entity and dataset fields are saved,
' and the browser is redirected with the query values unpacked from HdnPageQryStrVal. Otherwise
' the tag is set and the matching Proc handler on this page runs. The last character of the
' previous tag is kept in ViewState so Print and Execute can restore it afterwards.
Imports System.Web.UI
Imports System.Web.UI.WebControls
Imports System.Web.HttpServerUtility
Partial Public Class UL_DivPayment_Add
    Inherits System.Web.UI.Page

#Region "Toolbar Functin"

    ''' <summary>
    ''' Action is one of the letters handled in the Select Case below. Any other letter skips the
    ''' Select Case, so the function only runs the two save calls at the end. blnFrmShowMsg set to
    ''' True suppresses the audit insert in every branch but leaves the rest of the branch
    ''' unchanged.
    ''' </summary>
    Private Function FnToolbarActions(ByVal Action As String, Optional ByVal blnFrmShowMsg As Boolean = False)

        Try
            Dim mMenuId As String
            Dim mScrId As String
            Dim mMPT As String
            Dim mAcr As String
            If blnFrmShowMsg = False And Right(FnRtnColValue("evOprtnTag"), 1) = Action Then
            End If
            ' The previous tag's last character is captured before any branch changes the tag,
            ' because the Print and Execute branches pass ViewState("PreTBAction") back to
            ' FnChangeColValues after their handlers. For example, a tag of "V" saves "V", and
            ' after a print the tag is set back to "V".
            ViewState("PreTBAction") = Right(FnRtnColValue("evOprtnTag"), 1)

            ' The four values are taken from positions 1 to 4 of the hidden field and reused as
            ' MID, SCR, MPT and ACR in every redirect URL. Position 2, the screen id, also forms
            ' the Session key, so a screen id of "S10" gives the key "S10CALLED".
            mMenuId = FnRetPageHdnVal(HdnPageQryStrVal.Value, 1)
            mScrId = FnRetPageHdnVal(HdnPageQryStrVal.Value, 2)
            mMPT = FnRetPageHdnVal(HdnPageQryStrVal.Value, 3)
            mAcr = FnRetPageHdnVal(HdnPageQryStrVal.Value, 4)

            ' Each case calls the audit insert first, using the same session, user and position-1
            ' value and a label naming the action. Only the label differs between cases.
            Select Case Action
                Case "F"
                    If blnFrmShowMsg = False Then objAudTrl.FnCallFrmUIInsertAudit(Session("UNQID"), "Screen", Session("evUsrId"), FnRetPageHdnVal(HdnPageQryStrVal.Value, 1), Format(Now.Date, Global_asax.DateFormat), "Draft")
                    If FnRtnColValue("evOprtnTag") = "V" Then
                        ' Session receives the letter under the screen id plus "CALLED" before the
                        ' redirect, so the add page can see which action sent the user there.
                        Session.Add(mScrId & "CALLED", "F")
                        FnChangeColValues("evOprtnTag", Action)
                        ''************************Modified on 05/03/2011 For Validation**********************************************
                        AsgnEntColintoStorage()
                        ' Entity columns and dataset fields are saved before the redirect so the
                        ' target page can read the current values from storage and Session.
                        AsgnDsfldsintoSession()
                        ''*********************************************************************
                        If Me.IsChildPage Then
                            ' Passing False to Response.Redirect does not end the response, so
                            ' execution continues past the Select Case. The two save calls at the
                            ' end of the function then run a second time before the function
                            ' returns. The child variant differs only by the trailing
                            ' "&CHILD=YES".
                            Response.Redirect(Me.StrAddPageName & "?ACR=" & mAcr & "&MID=" & mMenuId & "&SCR=" & mScrId & "&MPT=" & mMPT & "&SCRTYP=" & Me.StrScrType & "&CHILD=YES", False)
                        Else
                            Response.Redirect(Me.StrAddPageName & "?ACR=" & mAcr & "&MID=" & mMenuId & "&SCR=" & mScrId & "&MPT=" & mMPT & "&SCRTYP=" & Me.StrScrType, False)
                        End If
                    Else
                        ' The Draft branch passes True as a third argument to FnChangeColValues.
                        ' Confirm does the same, while most of the other local branches pass only
                        ' the tag and the letter.
                        FnChangeColValues("evOprtnTag", Action, True)
                        ProcDraftAction()
                    End If
                ' View never redirects and does not look at the current tag. It always sets the
                ' tag to "V" and opens the main page through ProcMainPgOpenAction, which is the
                ' state the redirect branches of the other actions test for.
                Case "V"
                    If blnFrmShowMsg = False Then objAudTrl.FnCallFrmUIInsertAudit(Session("UNQID"), "Screen", Session("evUsrId"), FnRetPageHdnVal(HdnPageQryStrVal.Value, 1), Format(Now.Date, Global_asax.DateFormat), "View")
                    FnChangeColValues("evOprtnTag", Action)
                    ProcMainPgOpenAction()
                ' Delete follows the same pattern as Draft. It redirects to the add page when the
                ' tag is "V", and otherwise changes the tag and runs ProcDeleteAction on this
                ' page.
                Case "D"
                    If blnFrmShowMsg = False Then objAudTrl.FnCallFrmUIInsertAudit(Session("UNQID"), "Screen", Session("evUsrId"), FnRetPageHdnVal(HdnPageQryStrVal.Value, 1), Format(Now.Date, Global_asax.DateFormat), "Delete")
                    If FnRtnColValue("evOprtnTag") = "V" Then
                        Session.Add(mScrId & "CALLED", "D")
                        FnChangeColValues("evOprtnTag", Action)
                        ''************************Modified on 05/03/2011 For Validation**********************************************
                        AsgnEntColintoStorage()
                        AsgnDsfldsintoSession()
                        ''*********************************************************************
                        If Me.IsChildPage Then
                            Response.Redirect(Me.StrAddPageName & "?ACR=" & mAcr & "&MID=" & mMenuId & "&SCR=" & mScrId & "&MPT=" & mMPT & "&SCRTYP=" & Me.StrScrType & "&CHILD=YES", False)
                        Else
                            Response.Redirect(Me.StrAddPageName & "?ACR=" & mAcr & "&MID=" & mMenuId & "&SCR=" & mScrId & "&MPT=" & mMPT & "&SCRTYP=" & Me.StrScrType, False)
                        End If
                    Else
                        FnChangeColValues("evOprtnTag", Action)
                        ProcDeleteAction()
                    End If

                ' Add uses "IsChildPage = True" where the other cases test IsChildPage directly.
                ' The result is the same.
                Case "N"
                    If blnFrmShowMsg = False Then objAudTrl.FnCallFrmUIInsertAudit(Session("UNQID"), "Screen", Session("evUsrId"), FnRetPageHdnVal(HdnPageQryStrVal.Value, 1), Format(Now.Date, Global_asax.DateFormat), "Add")
                    If FnRtnColValue("evOprtnTag") = "V" Then
                        Session.Add(mScrId & "CALLED", "N")
                        FnChangeColValues("evOprtnTag", Action)
                        ''************************Modified on 05/03/2011 For Validation**********************************************
                        AsgnEntColintoStorage()
                        AsgnDsfldsintoSession()
                        ''*********************************************************************
                        If Me.IsChildPage = True Then
                            Response.Redirect(Me.StrAddPageName & "?ACR=" & mAcr & "&MID=" & mMenuId & "&SCR=" & mScrId & "&MPT=" & mMPT & "&SCRTYP=" & Me.StrScrType & "&CHILD=YES", False)
                        Else
                            Response.Redirect(Me.StrAddPageName & "?ACR=" & mAcr & "&MID=" & mMenuId & "&SCR=" & mScrId & "&MPT=" & mMPT & "&SCRTYP=" & Me.StrScrType, False)
                        End If
                    Else
                        FnChangeColValues("evOprtnTag", Action)
                        ProcAddAction()
                    End If
                ' Modify follows the shared pattern, with ProcEditAction as its local handler.
                Case "M"
                    If blnFrmShowMsg = False Then objAudTrl.FnCallFrmUIInsertAudit(Session("UNQID"), "Screen", Session("evUsrId"), FnRetPageHdnVal(HdnPageQryStrVal.Value, 1), Format(Now.Date, Global_asax.DateFormat), "Modify")
                    If FnRtnColValue("evOprtnTag") = "V" Then
                        Session.Add(mScrId & "CALLED", "M")
                        FnChangeColValues("evOprtnTag", Action)
                        ''************************Modified on 05/03/2011 For Validation**********************************************
                        AsgnEntColintoStorage()
                        AsgnDsfldsintoSession()
                        ''*********************************************************************
                        If Me.IsChildPage Then
                            Response.Redirect(Me.StrAddPageName & "?ACR=" & mAcr & "&MID=" & mMenuId & "&SCR=" & mScrId & "&MPT=" & mMPT & "&SCRTYP=" & Me.StrScrType & "&CHILD=YES", False)
                        Else
                            Response.Redirect(Me.StrAddPageName & "?ACR=" & mAcr & "&MID=" & mMenuId & "&SCR=" & mScrId & "&MPT=" & mMPT & "&SCRTYP=" & Me.StrScrType, False)
                        End If
                    Else
                        FnChangeColValues("evOprtnTag", Action)
                        ProcEditAction()
                    End If
                ' Cancel is the only case whose redirect depends on the page not being a child
                ' page. For a child page with a "V" tag there is no redirect; the Session letter
                ' is stored and the tag changed, and control then falls into the child-page block
                ' below.
                Case "Z"
                    If blnFrmShowMsg = False Then objAudTrl.FnCallFrmUIInsertAudit(Session("UNQID"), "Screen", Session("evUsrId"), FnRetPageHdnVal(HdnPageQryStrVal.Value, 1), Format(Now.Date, Global_asax.DateFormat), "Cancel")
                    If FnRtnColValue("evOprtnTag") = "V" Then
                        Session.Add(mScrId & "CALLED", "Z")
                        FnChangeColValues("evOprtnTag", Action)
                        ''************************Modified on 05/03/2011 For Validation**********************************************
                        AsgnEntColintoStorage()
                        AsgnDsfldsintoSession()
                        ''*********************************************************************
                        If Not Me.IsChildPage Then
                            Response.Redirect(Me.StrAddPageName & "?ACR=" & mAcr & "&MID=" & mMenuId & "&SCR=" & mScrId & "&MPT=" & mMPT & "&SCRTYP=" & Me.StrScrType, False)
                            ' Exit Function here skips the final two save calls, because they
                            ' already ran just before the redirect.
                            Exit Function
                        End If
                    End If
                    ' For a child page, Cancel always steps back through ProcBtnUp, whatever the
                    ' tag was, and records "BtnUp" in Session("BtnTriggered"). It then exits
                    ' before the tag changes or the final saves, so on a child page
                    ' ProcCancelAction is never reached.
                    If Me.IsChildPage Then
                        ProcBtnUp()
                        Session("BtnTriggered") = "BtnUp"
                        Exit Function
                    Else
                        FnChangeColValues("evOprtnTag", Action)
                        ProcCancelAction()
                    End If
                ' Confirm follows the shared pattern and, like Draft, passes True to
                ' FnChangeColValues before ProcConfirmAction.
                Case "C"
                    If blnFrmShowMsg = False Then objAudTrl.FnCallFrmUIInsertAudit(Session("UNQID"), "Screen", Session("evUsrId"), FnRetPageHdnVal(HdnPageQryStrVal.Value, 1), Format(Now.Date, Global_asax.DateFormat), "Confirm")
                    If FnRtnColValue("evOprtnTag") = "V" Then
                        Session.Add(mScrId & "CALLED", "C")
                        FnChangeColValues("evOprtnTag", Action)
                        ''************************Modified on 05/03/2011 For Validation**********************************************
                        AsgnEntColintoStorage()
                        AsgnDsfldsintoSession()
                        ''*********************************************************************
                        If Me.IsChildPage Then
                            Response.Redirect(Me.StrAddPageName & "?ACR=" & mAcr & "&MID=" & mMenuId & "&SCR=" & mScrId & "&MPT=" & mMPT & "&SCRTYP=" & Me.StrScrType & "&CHILD=YES", False)
                        Else
                            Response.Redirect(Me.StrAddPageName & "?ACR=" & mAcr & "&MID=" & mMenuId & "&SCR=" & mScrId & "&MPT=" & mMPT & "&SCRTYP=" & Me.StrScrType, False)
                        End If
                    Else
                        FnChangeColValues("evOprtnTag", Action, True)
                        ProcConfirmAction()
                    End If

                ' Approval and Reject both follow the shared pattern, running ProcApprovalAction
                ' or ProcRejectAction when the tag is not "V".
                Case "A"
                    If blnFrmShowMsg = False Then objAudTrl.FnCallFrmUIInsertAudit(Session("UNQID"), "Screen", Session("evUsrId"), FnRetPageHdnVal(HdnPageQryStrVal.Value, 1), Format(Now.Date, Global_asax.DateFormat), "Approval")
                    If FnRtnColValue("evOprtnTag") = "V" Then
                        Session.Add(mScrId & "CALLED", "A")
                        FnChangeColValues("evOprtnTag", Action)
                        ''************************Modified on 05/03/2011 For Validation**********************************************
                        AsgnEntColintoStorage()
                        AsgnDsfldsintoSession()
                        ''********************************************************************
                        If Me.IsChildPage Then
                            Response.Redirect(Me.StrAddPageName & "?ACR=" & mAcr & "&MID=" & mMenuId & "&SCR=" & mScrId & "&MPT=" & mMPT & "&SCRTYP=" & Me.StrScrType & "&CHILD=YES", False)
                        Else
                            Response.Redirect(Me.StrAddPageName & "?ACR=" & mAcr & "&MID=" & mMenuId & "&SCR=" & mScrId & "&MPT=" & mMPT & "&SCRTYP=" & Me.StrScrType, False)
                        End If
                    Else
                        FnChangeColValues("evOprtnTag", Action)
                        ProcApprovalAction()
                    End If
                Case "R"
                    If blnFrmShowMsg = False Then objAudTrl.FnCallFrmUIInsertAudit(Session("UNQID"), "Screen", Session("evUsrId"), FnRetPageHdnVal(HdnPageQryStrVal.Value, 1), Format(Now.Date, Global_asax.DateFormat), "Reject")
                    If FnRtnColValue("evOprtnTag") = "V" Then
                        Session.Add(mScrId & "CALLED", "R")
                        FnChangeColValues("evOprtnTag", Action)
                        ''************************Modified on 05/03/2011 For Validation**********************************************
                        AsgnEntColintoStorage()
                        AsgnDsfldsintoSession()
                        ''*********************************************************************
                        If Me.IsChildPage Then
                            Response.Redirect(Me.StrAddPageName & "?ACR=" & mAcr & "&MID=" & mMenuId & "&SCR=" & mScrId & "&MPT=" & mMPT & "&SCRTYP=" & Me.StrScrType & "&CHILD=YES", False)
                        Else
                            Response.Redirect(Me.StrAddPageName & "?ACR=" & mAcr & "&MID=" & mMenuId & "&SCR=" & mScrId & "&MPT=" & mMPT & "&SCRTYP=" & Me.StrScrType, False)
                        End If
                    Else
                        FnChangeColValues("evOprtnTag", Action)
                        ProcRejectAction()
                    End If
                ' Clear redirects like the others when the tag is "V".
                Case "L"
                    If blnFrmShowMsg = False Then objAudTrl.FnCallFrmUIInsertAudit(Session("UNQID"), "Screen", Session("evUsrId"), FnRetPageHdnVal(HdnPageQryStrVal.Value, 1), Format(Now.Date, Global_asax.DateFormat), "Clear")
                    If FnRtnColValue("evOprtnTag") = "V" Then
                        Session.Add(mScrId & "CALLED", "L")
                        FnChangeColValues("evOprtnTag", Action)
                        ''************************Modified on 05/03/2011 For Validation**********************************************
                        AsgnEntColintoStorage()
                        AsgnDsfldsintoSession()
                        ''*********************************************************************
                        If Me.IsChildPage Then
                            Response.Redirect(Me.StrAddPageName & "?ACR=" & mAcr & "&MID=" & mMenuId & "&SCR=" & mScrId & "&MPT=" & mMPT & "&SCRTYP=" & Me.StrScrType & "&CHILD=YES", False)
                        Else
                            Response.Redirect(Me.StrAddPageName & "?ACR=" & mAcr & "&MID=" & mMenuId & "&SCR=" & mScrId & "&MPT=" & mMPT & "&SCRTYP=" & Me.StrScrType, False)
                        End If
                    Else
                        ' The local Clear branch, unlike every other local branch, calls
                        ' ProcClearAction without changing the tag, so the tag keeps whatever
                        ' value it had before.
                        ProcClearAction()
                    End If
                Case "P"
                    If blnFrmShowMsg = False Then objAudTrl.FnCallFrmUIInsertAudit(Session("UNQID"), "Screen", Session("evUsrId"), FnRetPageHdnVal(HdnPageQryStrVal.Value, 1), Format(Now.Date, Global_asax.DateFormat), "Print")
                    FnChangeColValues("evOprtnTag", Action)
                    ProcPrintAction()
                    FnChangeColValues("evOprtnTag", ViewState("PreTBAction"))
                ' History, Get Draft and Get Unauthorised all follow the shared pattern, with
                ' ProcGetHistoryAction, ProcGetDraftAction and ProcGetUnauthorised as their local
                ' handlers.
                Case "H"
                    If blnFrmShowMsg = False Then objAudTrl.FnCallFrmUIInsertAudit(Session("UNQID"), "Screen", Session("evUsrId"), FnRetPageHdnVal(HdnPageQryStrVal.Value, 1), Format(Now.Date, Global_asax.DateFormat), "History")
                    If FnRtnColValue("evOprtnTag") = "V" Then
                        Session.Add(mScrId & "CALLED", "H")
                        FnChangeColValues("evOprtnTag", Action)
                        ''************************Modified on 05/03/2011 For Validation**********************************************
                        AsgnEntColintoStorage()
                        AsgnDsfldsintoSession()
                        ''*********************************************************************
                        If Me.IsChildPage Then
                            Response.Redirect(Me.StrAddPageName & "?ACR=" & mAcr & "&MID=" & mMenuId & "&SCR=" & mScrId & "&MPT=" & mMPT & "&SCRTYP=" & Me.StrScrType & "&CHILD=YES", False)
                        Else
                            Response.Redirect(Me.StrAddPageName & "?ACR=" & mAcr & "&MID=" & mMenuId & "&SCR=" & mScrId & "&MPT=" & mMPT & "&SCRTYP=" & Me.StrScrType, False)
                        End If
                    Else
                        FnChangeColValues("evOprtnTag", Action)
                        ProcGetHistoryAction()
                    End If
                Case "G"
                    If blnFrmShowMsg = False Then objAudTrl.FnCallFrmUIInsertAudit(Session("UNQID"), "Screen", Session("evUsrId"), FnRetPageHdnVal(HdnPageQryStrVal.Value, 1), Format(Now.Date, Global_asax.DateFormat), "GetDraft")
                    If FnRtnColValue("evOprtnTag") = "V" Then
                        Session.Add(mScrId & "CALLED", "G")
                        FnChangeColValues("evOprtnTag", Action)
                        ''************************Modified on 05/03/2011 For Validation**********************************************
                        AsgnEntColintoStorage()
                        AsgnDsfldsintoSession()
                        ''*********************************************************************
                        If Me.IsChildPage Then
                            Response.Redirect(Me.StrAddPageName & "?ACR=" & mAcr & "&MID=" & mMenuId & "&SCR=" & mScrId & "&MPT=" & mMPT & "&SCRTYP=" & Me.StrScrType & "&CHILD=YES", False)
                        Else
                            Response.Redirect(Me.StrAddPageName & "?ACR=" & mAcr & "&MID=" & mMenuId & "&SCR=" & mScrId & "&MPT=" & mMPT & "&SCRTYP=" & Me.StrScrType, False)
                        End If
                    Else
                        FnChangeColValues("evOprtnTag", Action)
                        ProcGetDraftAction()
                    End If
                Case "U"
                    If blnFrmShowMsg = False Then objAudTrl.FnCallFrmUIInsertAudit(Session("UNQID"), "Screen", Session("evUsrId"), FnRetPageHdnVal(HdnPageQryStrVal.Value, 1), Format(Now.Date, Global_asax.DateFormat), "GetUnauthorised")
                    If FnRtnColValue("evOprtnTag") = "V" Then
                        Session.Add(mScrId & "CALLED", "U")
                        FnChangeColValues("evOprtnTag", Action)
                        ''************************Modified on 05/03/2011 For Validation**********************************************
                        AsgnEntColintoStorage()
                        AsgnDsfldsintoSession()
                        ''*********************************************************************
                        If Me.IsChildPage Then
                            Response.Redirect(Me.StrAddPageName & "?ACR=" & mAcr & "&MID=" & mMenuId & "&SCR=" & mScrId & "&MPT=" & mMPT & "&SCRTYP=" & Me.StrScrType & "&CHILD=YES", False)
                        Else
                            Response.Redirect(Me.StrAddPageName & "?ACR=" & mAcr & "&MID=" & mMenuId & "&SCR=" & mScrId & "&MPT=" & mMPT & "&SCRTYP=" & Me.StrScrType, False)
                        End If
                    Else
                        FnChangeColValues("evOprtnTag", Action)
                        ProcGetUnauthorised()
                    End If
                ' Execute redirects on a "V" tag like the others. Its local branch also restores
                ' the saved tag after running, as Print does.
                Case "E"
                    If blnFrmShowMsg = False Then objAudTrl.FnCallFrmUIInsertAudit(Session("UNQID"), "Screen", Session("evUsrId"), FnRetPageHdnVal(HdnPageQryStrVal.Value, 1), Format(Now.Date, Global_asax.DateFormat), "Execute")
                    If FnRtnColValue("evOprtnTag") = "V" Then
                        Session.Add(mScrId & "CALLED", "E")
                        FnChangeColValues("evOprtnTag", Action)

                        ''************************Modified on 05/03/2011 For Validation**********************************************
                        AsgnEntColintoStorage()
                        AsgnDsfldsintoSession()
                        ''*********************************************************************
                        If Me.IsChildPage Then
                            Response.Redirect(Me.StrAddPageName & "?ACR=" & mAcr & "&MID=" & mMenuId & "&SCR=" & mScrId & "&MPT=" & mMPT & "&SCRTYP=" & Me.StrScrType & "&CHILD=YES", False)
                        Else
                            Response.Redirect(Me.StrAddPageName & "?ACR=" & mAcr & "&MID=" & mMenuId & "&SCR=" & mScrId & "&MPT=" & mMPT & "&SCRTYP=" & Me.StrScrType, False)
                        End If
                    Else
                        FnChangeColValues("evOprtnTag", Action)
                        ProcExecuteAction()
                        ' Because the tag is restored, a page that was in "M" before Execute is
                        ' back in "M" afterwards, so the next toolbar call sees the earlier state
                        ' instead of "E".
                        FnChangeColValues("evOprtnTag", ViewState("PreTBAction"))
                    End If

            End Select
            ' These saves run after every branch except the two that exit early in Cancel. They
            ' therefore capture any field and tag changes the Proc handlers made. In the redirect
            ' branches they run again, after the saves made before the redirect.
            AsgnEntColintoStorage()
            AsgnDsfldsintoSession()
        Catch
            ' The bare Throw rethrows the caught exception with its original stack trace. Any
            ' failure in the audit insert, a handler or the redirect reaches the caller unchanged,
            ' and the final saves are skipped.
            Throw
        End Try
    End Function
#End Region

End Class
