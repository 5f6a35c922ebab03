' Runs the page's toolbar actions. A one-letter action code picks a case. That case writes an
' audit entry, unless blnFrmShowMsg is set. If the current operation tag is "V", the case stores
' the code in session under the "<SCR>CALLED" key, sets the tag, saves entity and dataset fields,
' and redirects to StrAddPageName with the ACR, MID, SCR and MPT values. Otherwise it sets the tag
' and calls the matching Proc handler. The tag is read and written only through FnRtnColValue and
' FnChangeColValues on "evOprtnTag". Its last character is kept in ViewState("PreTBAction") so
' Print and Execute can put it back afterwards.
#Region " Imports "

Imports System.Web.UI
Imports System.Web.UI.WebControls
Imports System.Web.UI.HtmlControls
Imports System.Web.HttpContext
Imports System.Convert
Imports System.Math
Imports Microsoft.VisualBasic
Imports System.Web
Imports System.Web.Services
Imports System.Web.Script.Services

Imports CustInfo.CommonUtils


#End Region

Partial Public Class UL_LON_ReVal_Data
    Inherits System.Web.UI.Page

#Region "Procedural Functions"

#Region "Toolbar :: Action,Authorise,Delete,New,Modify,Back,Clear,View,History,GetDraft,GetUnauthorised,Execute,Print"

    ''' <summary>
    '''   Function to perform the toolbar action
    ''' </summary>
    ''' <param name="Action" type="string">
    '''     <para>
    ''' Action String
    '''     </para>
    ''' </param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Private Function FnToolbarActions(ByVal Action As String, Optional ByVal blnFrmShowMsg As Boolean = False)
        ' Each case follows the same pattern: audit first, then either redirect or handle locally.
        ' Exceptions raised by the audit call, the redirect or any Proc handler reach the caller
        ' unchanged.
        Try
            '********************************************************
            'Strings for QueryString::PageID#EntityID#PrevEntityID#State(to set next state :EX VCM/VRF/VDF/VDL etc.)
            Dim strPageID As String
            ' strUrl_SCR is also the prefix of the session key "<SCR>CALLED", which records which
            ' action code caused a redirect away from view mode.
            Dim strUrl_SCR As String
            Dim strUrl_MPT As String
            Dim strUrl_ACR As String 'As based on the AccessRight(ACR) next state will be passed on to the next Page :)
            '********************************************************
            'from toolbar
            If Not blnFrmShowMsg And Right(FnRtnColValue("evOprtnTag"), 1) = Action Then
            End If
            '******************************************************** WebTool-BSInsert*****************************************************
            'Below Code to get CurrentIDX
            ViewState("PreTBAction") = Right(FnRtnColValue("evOprtnTag"), 1)
            '********************************************************
            strPageID = FnRetPageHdnVal(HdnPageQryStrVal.Value, 1)
            ' Positions 2, 3 and 4 of the same hidden value are the SCR, MPT and ACR parameters;
            ' position 1 is the page id passed as MID. All four are read before the Select so
            ' every redirect can use them.
            strUrl_SCR = FnRetPageHdnVal(HdnPageQryStrVal.Value, 2)
            strUrl_MPT = FnRetPageHdnVal(HdnPageQryStrVal.Value, 3)
            strUrl_ACR = FnRetPageHdnVal(HdnPageQryStrVal.Value, 4)
            '********************************************************

            Select Case Action
                ' Draft, like Confirm, passes True as the third argument to FnChangeColValues in
                ' its local branch. No other case does this.
                Case "F" 'Draft
                    ' The audit label is the last argument. Most labels repeat the case's own
                    ' name, but Insert logs "Add" and Approve logs "Approval".
                    If Not blnFrmShowMsg Then
                        'This condition is used to avoid repeated auditions,this condition added same in all TBAction cases.
                        objAudTrl.FnCallFrmUIInsertAudit(Session("UNQID"), "Screen", Session("evUsrId"), FnRetPageHdnVal(HdnPageQryStrVal.Value, 1), Format(Now.Date, Global_asax.DateFormat), "Draft")
                    End If
                    ' In view mode ("V") the action is not handled on this page. The action code
                    ' is saved in session, the tag is switched, entity and dataset fields are
                    ' stored, and the add page is opened.
                    If FnRtnColValue("evOprtnTag") = "V" Then
                        ' Session.Add keeps a single entry per key name, so a second redirect for
                        ' the same SCR replaces the earlier action code.
                        Session.Add(strUrl_SCR & "CALLED", "F")
                        FnChangeColValues("evOprtnTag", Action)
                        AsgnEntColintoStorage()
                        AsgnDsfldsintoSession()
                        If IsChildPage = True Then
                            ' Child pages add CHILD=YES to the same four parameters. The
                            ' endResponse argument is False, so the request keeps running and the
                            ' storage calls after the Select still run.
                            Response.Redirect(StrAddPageName & "?ACR=" & strUrl_ACR & "&MID=" & strPageID & "&SCR=" & strUrl_SCR & "&MPT=" & strUrl_MPT & "&CHILD=YES", False)
                        Else
                            Response.Redirect(StrAddPageName & "?ACR=" & strUrl_ACR & "&MID=" & strPageID & "&SCR=" & strUrl_SCR & "&MPT=" & strUrl_MPT, False)
                        End If

                    Else
                        ' Outside view mode the tag is set before ProcDraftAction runs, so the
                        ' handler sees "F" as the current operation.
                        FnChangeColValues("evOprtnTag", Action, True)
                        ProcDraftAction()
                    End If

                ' View has no view-mode check. It always sets the tag to "V" and reloads the main
                ' page through ProcMainPgOpenAction.
                Case "V" 'View
                    If Not blnFrmShowMsg Then
                        objAudTrl.FnCallFrmUIInsertAudit(Session("UNQID"), "Screen", Session("evUsrId"), FnRetPageHdnVal(HdnPageQryStrVal.Value, 1), Format(Now.Date, Global_asax.DateFormat), "View")
                    End If
                    FnChangeColValues("evOprtnTag", Action)
                    ProcMainPgOpenAction()

                ' Delete follows the same redirect-or-handle pattern as Draft, with "D" as the
                ' stored action code.
                Case "D" 'Delete
                    If Not blnFrmShowMsg Then


                        objAudTrl.FnCallFrmUIInsertAudit(Session("UNQID"), "Screen", Session("evUsrId"), FnRetPageHdnVal(HdnPageQryStrVal.Value, 1), Format(Now.Date, Global_asax.DateFormat), "Delete")
                    End If
                    ' Because View sets the tag to "V", any action chosen right after a View takes
                    ' this redirect branch instead of calling its local handler.
                    If FnRtnColValue("evOprtnTag") = "V" Then
                        Session.Add(strUrl_SCR & "CALLED", "D")
                        FnChangeColValues("evOprtnTag", Action)
                        AsgnEntColintoStorage()
                        AsgnDsfldsintoSession()
                        If IsChildPage = True Then
                            Response.Redirect(StrAddPageName & "?ACR=" & strUrl_ACR & "&MID=" & strPageID & "&SCR=" & strUrl_SCR & "&MPT=" & strUrl_MPT & "&CHILD=YES", False)
                        Else
                            Response.Redirect(StrAddPageName & "?ACR=" & strUrl_ACR & "&MID=" & strPageID & "&SCR=" & strUrl_SCR & "&MPT=" & strUrl_MPT, False)
                        End If

                    Else
                        ' Unlike Draft and Confirm, the tag is set with the two-argument form of
                        ' FnChangeColValues.
                        FnChangeColValues("evOprtnTag", Action)
                        ProcDeleteAction()
                    End If


                ' Insert stores "N" as the action code and tag, but logs the audit label "Add".
                Case "N" 'Insert
                    If Not blnFrmShowMsg Then
                        objAudTrl.FnCallFrmUIInsertAudit(Session("UNQID"), "Screen", Session("evUsrId"), FnRetPageHdnVal(HdnPageQryStrVal.Value, 1), Format(Now.Date, Global_asax.DateFormat), "Add")
                    End If
                    If FnRtnColValue("evOprtnTag") = "V" Then
                        Session.Add(strUrl_SCR & "CALLED", "N")
                        FnChangeColValues("evOprtnTag", Action)
                        AsgnEntColintoStorage()
                        AsgnDsfldsintoSession()
                        If IsChildPage = True Then
                            Response.Redirect(StrAddPageName & "?ACR=" & strUrl_ACR & "&MID=" & strPageID & "&SCR=" & strUrl_SCR & "&MPT=" & strUrl_MPT & "&CHILD=YES", False)
                        Else
                            Response.Redirect(StrAddPageName & "?ACR=" & strUrl_ACR & "&MID=" & strPageID & "&SCR=" & strUrl_SCR & "&MPT=" & strUrl_MPT, False)
                        End If

                    Else
                        FnChangeColValues("evOprtnTag", Action)
                        ProcAddAction()
                    End If


                ' Modify keeps the same pattern; ProcEditAction runs only when the tag is not "V".
                Case "M" 'Modify
                    If Not blnFrmShowMsg Then
                        objAudTrl.FnCallFrmUIInsertAudit(Session("UNQID"), "Screen", Session("evUsrId"), FnRetPageHdnVal(HdnPageQryStrVal.Value, 1), Format(Now.Date, Global_asax.DateFormat), "Modify")
                    End If
                    If FnRtnColValue("evOprtnTag") = "V" Then
                        Session.Add(strUrl_SCR & "CALLED", "M")
                        FnChangeColValues("evOprtnTag", Action)
                        AsgnEntColintoStorage()
                        AsgnDsfldsintoSession()
                        If IsChildPage = True Then
                            Response.Redirect(StrAddPageName & "?ACR=" & strUrl_ACR & "&MID=" & strPageID & "&SCR=" & strUrl_SCR & "&MPT=" & strUrl_MPT & "&CHILD=YES", False)
                        Else
                            Response.Redirect(StrAddPageName & "?ACR=" & strUrl_ACR & "&MID=" & strPageID & "&SCR=" & strUrl_SCR & "&MPT=" & strUrl_MPT, False)
                        End If

                    Else
                        FnChangeColValues("evOprtnTag", Action)
                        ProcEditAction()
                    End If

                ' Cancel is the only case whose redirect depends on the page not being a child
                ' page. Child pages always end at ProcBtnUp.
                Case "Z" 'Cancel
                    If Not blnFrmShowMsg Then
                        objAudTrl.FnCallFrmUIInsertAudit(Session("UNQID"), "Screen", Session("evUsrId"), FnRetPageHdnVal(HdnPageQryStrVal.Value, 1), Format(Now.Date, Global_asax.DateFormat), "Cancel")
                    End If
                    ' Example: tag "V" on a child page. The code stores "Z", sets the tag to "Z"
                    ' and saves fields here, then skips the redirect and falls through to
                    ' ProcBtnUp below.
                    If FnRtnColValue("evOprtnTag") = "V" Then
                        Session.Add(strUrl_SCR & "CALLED", "Z")
                        FnChangeColValues("evOprtnTag", Action)
                        AsgnEntColintoStorage()
                        AsgnDsfldsintoSession()
                        ' The child-page test is the reverse of the other cases, and no CHILD=YES
                        ' variant is built here.
                        If IsChildPage = False Then
                            Response.Redirect(StrAddPageName & "?ACR=" & strUrl_ACR & "&MID=" & strPageID & "&SCR=" & strUrl_SCR & "&MPT=" & strUrl_MPT, False)
                            ' Exiting here skips the storage calls after the Select. This branch
                            ' already ran them just above.
                            Exit Function
                        End If
                    End If
                    ' Child pages reach this point whatever the tag is. If the tag was not "V", it
                    ' is left unchanged, because only the non-child branch sets "Z".
                    If IsChildPage = True Then
                        ProcBtnUp()
                        ' The marker is written after ProcBtnUp returns. Exit Function then skips
                        ' the final storage calls, so nothing after this point saves state for
                        ' this path.
                        Session("BtnTriggered") = "BtnUp"
                        Exit Function
                    Else
                        ' Only non-child pages whose tag was not "V" get here, because a non-child
                        ' page in view mode has already redirected and exited.
                        FnChangeColValues("evOprtnTag", Action)
                        ProcCancelAction()
                    End If

                ' Confirm follows Draft's pattern, including the True third argument to
                ' FnChangeColValues in the local branch.
                Case "C" 'Confirm
                    If Not blnFrmShowMsg Then
                        objAudTrl.FnCallFrmUIInsertAudit(Session("UNQID"), "Screen", Session("evUsrId"), FnRetPageHdnVal(HdnPageQryStrVal.Value, 1), Format(Now.Date, Global_asax.DateFormat), "Confirm")
                    End If
                    If FnRtnColValue("evOprtnTag") = "V" Then
                        Session.Add(strUrl_SCR & "CALLED", "C")
                        FnChangeColValues("evOprtnTag", Action)
                        AsgnEntColintoStorage()
                        AsgnDsfldsintoSession()
                        If IsChildPage = True Then
                            Response.Redirect(StrAddPageName & "?ACR=" & strUrl_ACR & "&MID=" & strPageID & "&SCR=" & strUrl_SCR & "&MPT=" & strUrl_MPT & "&CHILD=YES", False)
                        Else
                            Response.Redirect(StrAddPageName & "?ACR=" & strUrl_ACR & "&MID=" & strPageID & "&SCR=" & strUrl_SCR & "&MPT=" & strUrl_MPT, False)
                        End If

                    Else
                        FnChangeColValues("evOprtnTag", Action, True)
                        ProcConfirmAction()
                    End If

                ' Approve stores and sets "A", but logs the audit label "Approval".
                Case "A" 'Approve
                    If Not blnFrmShowMsg Then
                        objAudTrl.FnCallFrmUIInsertAudit(Session("UNQID"), "Screen", Session("evUsrId"), FnRetPageHdnVal(HdnPageQryStrVal.Value, 1), Format(Now.Date, Global_asax.DateFormat), "Approval")
                    End If
                    If FnRtnColValue("evOprtnTag") = "V" Then '4 Approval
                        Session.Add(strUrl_SCR & "CALLED", "A")
                        FnChangeColValues("evOprtnTag", Action)
                        AsgnEntColintoStorage()
                        AsgnDsfldsintoSession()
                        If IsChildPage = True Then
                            Response.Redirect(StrAddPageName & "?ACR=" & strUrl_ACR & "&MID=" & strPageID & "&SCR=" & strUrl_SCR & "&MPT=" & strUrl_MPT & "&CHILD=YES", False)
                        Else
                            Response.Redirect(StrAddPageName & "?ACR=" & strUrl_ACR & "&MID=" & strPageID & "&SCR=" & strUrl_SCR & "&MPT=" & strUrl_MPT, False)
                        End If

                    Else
                        FnChangeColValues("evOprtnTag", Action)
                        ProcApprovalAction()
                    End If

                ' Reject mirrors Approve, with "R" as the action code and ProcRejectAction as the
                ' local handler.
                Case "R" 'Reject 
                    If Not blnFrmShowMsg Then
                        objAudTrl.FnCallFrmUIInsertAudit(Session("UNQID"), "Screen", Session("evUsrId"), FnRetPageHdnVal(HdnPageQryStrVal.Value, 1), Format(Now.Date, Global_asax.DateFormat), "Reject")
                    End If
                    If FnRtnColValue("evOprtnTag") = "V" Then 'Reject
                        Session.Add(strUrl_SCR & "CALLED", "R")
                        FnChangeColValues("evOprtnTag", Action)
                        AsgnEntColintoStorage()
                        AsgnDsfldsintoSession()
                        If IsChildPage = True Then
                            Response.Redirect(StrAddPageName & "?ACR=" & strUrl_ACR & "&MID=" & strPageID & "&SCR=" & strUrl_SCR & "&MPT=" & strUrl_MPT & "&CHILD=YES", False)
                        Else
                            Response.Redirect(StrAddPageName & "?ACR=" & strUrl_ACR & "&MID=" & strPageID & "&SCR=" & strUrl_SCR & "&MPT=" & strUrl_MPT, False)
                        End If

                    Else
                        FnChangeColValues("evOprtnTag", Action)
                        ProcRejectAction()
                    End If

                ' Clear redirects from view mode like the other cases, storing "L" as the action
                ' code.
                Case "L" 'Clear
                    If Not blnFrmShowMsg Then
                        objAudTrl.FnCallFrmUIInsertAudit(Session("UNQID"), "Screen", Session("evUsrId"), FnRetPageHdnVal(HdnPageQryStrVal.Value, 1), Format(Now.Date, Global_asax.DateFormat), "Clear")
                    End If
                    If FnRtnColValue("evOprtnTag") = "V" Then
                        Session.Add(strUrl_SCR & "CALLED", "L") 'Bug 30755-Authorization button is not working
                        FnChangeColValues("evOprtnTag", Action)
                        AsgnEntColintoStorage()
                        AsgnDsfldsintoSession()
                        If IsChildPage = True Then
                            Response.Redirect(StrAddPageName & "?ACR=" & strUrl_ACR & "&MID=" & strPageID & "&SCR=" & strUrl_SCR & "&MPT=" & strUrl_MPT & "&CHILD=YES", False)
                        Else
                            Response.Redirect(StrAddPageName & "?ACR=" & strUrl_ACR & "&MID=" & strPageID & "&SCR=" & strUrl_SCR & "&MPT=" & strUrl_MPT, False)
                        End If

                    Else
                        ' This is the only local branch that does not change the tag before
                        ' calling its handler, so ProcClearAction runs under the tag that was
                        ' already set.
                        ProcClearAction()
                    End If

                ' Print has no view-mode check and no redirect. It sets "P" only while
                ' ProcPrintAction runs, then restores the tag.
                Case "P" 'Print
                    If Not blnFrmShowMsg Then
                        objAudTrl.FnCallFrmUIInsertAudit(Session("UNQID"), "Screen", Session("evUsrId"), FnRetPageHdnVal(HdnPageQryStrVal.Value, 1), Format(Now.Date, Global_asax.DateFormat), "Print")
                    End If
                    FnChangeColValues("evOprtnTag", Action)
                    ProcPrintAction()
                    ' Restores the last character saved before the Select. Example: tag "M", then
                    ' Print sets "P", and afterwards the tag is "M" again. The final storage calls
                    ' then save "M", not "P".
                    FnChangeColValues("evOprtnTag", ViewState("PreTBAction"))

                ' History stores "H", and outside view mode calls ProcGetHistoryAction with the
                ' tag set to "H".
                Case "H" 'Scrn_Hist
                    If Not blnFrmShowMsg Then
                        objAudTrl.FnCallFrmUIInsertAudit(Session("UNQID"), "Screen", Session("evUsrId"), FnRetPageHdnVal(HdnPageQryStrVal.Value, 1), Format(Now.Date, Global_asax.DateFormat), "History")
                    End If
                    If FnRtnColValue("evOprtnTag") = "V" Then
                        Session.Add(strUrl_SCR & "CALLED", "H")
                        FnChangeColValues("evOprtnTag", Action)
                        AsgnEntColintoStorage()
                        AsgnDsfldsintoSession()
                        If IsChildPage = True Then
                            Response.Redirect(StrAddPageName & "?ACR=" & strUrl_ACR & "&MID=" & strPageID & "&SCR=" & strUrl_SCR & "&MPT=" & strUrl_MPT & "&CHILD=YES", False)
                        Else
                            Response.Redirect(StrAddPageName & "?ACR=" & strUrl_ACR & "&MID=" & strPageID & "&SCR=" & strUrl_SCR & "&MPT=" & strUrl_MPT, False)
                        End If

                    Else
                        FnChangeColValues("evOprtnTag", Action)
                        ProcGetHistoryAction()
                    End If
                ' GetDraft stores "G" and logs the label "GetDraft"; its local handler is
                ' ProcGetDraftAction.
                Case "G" 'Scrn_GetRedrct
                    If Not blnFrmShowMsg Then
                        objAudTrl.FnCallFrmUIInsertAudit(Session("UNQID"), "Screen", Session("evUsrId"), FnRetPageHdnVal(HdnPageQryStrVal.Value, 1), Format(Now.Date, Global_asax.DateFormat), "GetDraft")
                    End If
                    If FnRtnColValue("evOprtnTag") = "V" Then
                        Session.Add(strUrl_SCR & "CALLED", "G")
                        FnChangeColValues("evOprtnTag", Action)
                        AsgnEntColintoStorage()
                        AsgnDsfldsintoSession()
                        If IsChildPage = True Then
                            Response.Redirect(StrAddPageName & "?ACR=" & strUrl_ACR & "&MID=" & strPageID & "&SCR=" & strUrl_SCR & "&MPT=" & strUrl_MPT & "&CHILD=YES", False)
                        Else
                            Response.Redirect(StrAddPageName & "?ACR=" & strUrl_ACR & "&MID=" & strPageID & "&SCR=" & strUrl_SCR & "&MPT=" & strUrl_MPT, False)
                        End If

                    Else
                        FnChangeColValues("evOprtnTag", Action)
                        ProcGetDraftAction()
                    End If
                ' GetUnauthorised stores "U" and calls ProcGetUnauthorised outside view mode.
                Case "U" 'Scrn_GetUnAU-'2398- Grid changes
                    If Not blnFrmShowMsg Then
                        objAudTrl.FnCallFrmUIInsertAudit(Session("UNQID"), "Screen", Session("evUsrId"), FnRetPageHdnVal(HdnPageQryStrVal.Value, 1), Format(Now.Date, Global_asax.DateFormat), "GetUnauthorised")
                    End If
                    If FnRtnColValue("evOprtnTag") = "V" Then
                        Session.Add(strUrl_SCR & "CALLED", "U")
                        FnChangeColValues("evOprtnTag", Action)
                        AsgnEntColintoStorage()
                        AsgnDsfldsintoSession()
                        If IsChildPage = True Then
                            Response.Redirect(StrAddPageName & "?ACR=" & strUrl_ACR & "&MID=" & strPageID & "&SCR=" & strUrl_SCR & "&MPT=" & strUrl_MPT & "&CHILD=YES", False)
                        Else
                            Response.Redirect(StrAddPageName & "?ACR=" & strUrl_ACR & "&MID=" & strPageID & "&SCR=" & strUrl_SCR & "&MPT=" & strUrl_MPT, False)
                        End If

                    Else
                        FnChangeColValues("evOprtnTag", Action)
                        ProcGetUnauthorised()
                    End If

                ' Execute restores the earlier tag after running, like Print, but only in the
                ' local branch. The redirect branch leaves the tag as "E".
                Case "E" 'Execute-'2398- Grid changes
                    If Not blnFrmShowMsg Then
                        objAudTrl.FnCallFrmUIInsertAudit(Session("UNQID"), "Screen", Session("evUsrId"), FnRetPageHdnVal(HdnPageQryStrVal.Value, 1), Format(Now.Date, Global_asax.DateFormat), "Execute")
                    End If
                    If FnRtnColValue("evOprtnTag") = "V" Then
                        Session.Add(strUrl_SCR & "CALLED", "E")
                        FnChangeColValues("evOprtnTag", Action)
                        AsgnEntColintoStorage()
                        AsgnDsfldsintoSession()
                        If IsChildPage = True Then
                            Response.Redirect(StrAddPageName & "?ACR=" & strUrl_ACR & "&MID=" & strPageID & "&SCR=" & strUrl_SCR & "&MPT=" & strUrl_MPT & "&CHILD=YES", False)
                        Else
                            Response.Redirect(StrAddPageName & "?ACR=" & strUrl_ACR & "&MID=" & strPageID & "&SCR=" & strUrl_SCR & "&MPT=" & strUrl_MPT, False)
                        End If

                    Else
                        FnChangeColValues("evOprtnTag", Action)
                        ProcExecuteAction()
                        ' Without this restore the tag would stay "E" and would be saved that way
                        ' by the storage calls below.
                        FnChangeColValues("evOprtnTag", ViewState("PreTBAction"))
                    End If

            End Select
            ' Runs after every case except the Cancel paths that exit early, including after
            ' redirects, because endResponse is False. It also runs for an action letter with no
            ' matching case, in which case only the audit-free save happens. It saves the final
            ' tag and fields, so any restore above must come before it.
            AsgnEntColintoStorage()
            AsgnDsfldsintoSession()
        Catch
            ' Rethrowing with a bare Throw keeps the original stack trace for the caller.
            Throw
        Finally
        End Try
    End Function

#End Region

#End Region

End Class
