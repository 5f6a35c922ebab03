' Dispatches a one-letter toolbar action code to the page's matching Proc handler, and writes an
' audit row first unless blnFrmShowMsg is True. The current operation tag in the entity collection
' (evOprtnTag) picks the path. While it is "V", most actions record the requested code in session
' under the screen key, save page state and redirect to StrAddPageName with the query values
' rebuilt from HdnPageQryStrVal. Otherwise the tag is switched to the new code and the handler
' runs on this page. Print, and Execute outside View mode, put the previous tag back from
' ViewState afterwards, and every normal path except the two Cancel exits ends by saving the
' entity collection and the dataset again.
Imports System.Web.UI.WebControls

Partial Public Class UL_Servtax_mst_Add
    Inherits System.Web.UI.Page

#Region "Toolbar Functionality"
    '*************************************************************************************************************
    ' Purpose                   : Following function is used for handle all the Toobar actions based on TB_Action parameter
    ' Function Name             : FnToolbarActions
    ' Parameters                : ByVal Action As String
    ' Function Returns          : 
    ' ***********************************************************************************************************

    Private Function FnToolbarActions(ByVal Action As String, Optional ByVal blnFrmShowMsg As Boolean = False)

        ' Any exception from a handler or helper goes to the Catch below, which rethrows it, so
        ' the state saves after End Select do not run on that path.
        Try

            ' Before any branch changes the tag, the last character of the current evOprtnTag is
            ' kept in ViewState("PreTBAction") so Print and Execute can restore it once their
            ' handler returns; ViewState keeps it across postbacks of this page.
            If blnFrmShowMsg = False And Right(FnRtnColValue("evOprtnTag"), 1) = Action Then
            End If

            '*****Last Selected Toolbar Action
            ViewState("PreTBAction") = Right(FnRtnColValue("evOprtnTag"), 1)

            ' The hidden field holds the page's query values by position: 1 to 4 are read as MID,
            ' SCR, MPT and ACR, and they are used only to rebuild the redirect URL and to form the
            ' session key built from SCR.
            Dim strMID As String = FnRetPageHdnVal(HdnPageQryStrVal.Value, 1)
            Dim strSCR As String = FnRetPageHdnVal(HdnPageQryStrVal.Value, 2)
            Dim strMPT As String = FnRetPageHdnVal(HdnPageQryStrVal.Value, 3)
            Dim strACR As String = FnRetPageHdnVal(HdnPageQryStrVal.Value, 4)

            ' An action code with no Case below writes no audit and runs no handler; it only
            ' reaches the two state-saving calls after End Select.
            Select Case Action

                Case "F"        '**** Code for Drafting 

                    ' Every case writes its audit row only when blnFrmShowMsg is False, so a
                    ' caller passing True runs the action with no audit entry for that call.
                    If blnFrmShowMsg = False Then
                        ' Position 1 of the hidden query values is the same value as strMID; the
                        ' date is today's date formatted with Global_asax.DateFormat, and the last
                        ' argument is a label naming the action.
                        objAudTrl.FnCallFrmUIInsertAudit(Session("UNQID"), "Screen", Session("evUsrId"), FnRetPageHdnVal(HdnPageQryStrVal.Value, 1), Format(Now.Date, Global_asax.DateFormat), "Draft")
                    End If

                    ' A tag of "V" means the page is in View mode; in that mode the requested
                    ' action is not run here but forwarded to the add page through a redirect.
                    If FnRtnColValue("evOprtnTag") = "V" Then
                        ' Session.Add overwrites an existing item with the same name, so the key
                        ' holds only the latest requested code, e.g. SCR "S1" gives the key
                        ' "S1CALLED" with the value "F".
                        Session.Add(strSCR & "CALLED", "F")
                        ' The tag is changed before the two saves so the stored collection already
                        ' carries the new code when the redirected page reads it.
                        FnChangeColValues("evOprtnTag", Action, False)
                        AsgnEntColintoStorage()
                        AsgnDsfldsintoSession()

                        ' CHILD=YES is appended only for child pages. Passing False to Redirect
                        ' does not end the response, so execution continues and the saves after
                        ' End Select run a second time.
                        If IsChildPage Then
                            Response.Redirect(StrAddPageName & "?ACR=" & strACR & "&MID=" & strMID & "&SCR=" & strSCR & "&MPT=" & strMPT & "&SCRTYP=" & StrScrType & "&CHILD=YES", False)
                        Else
                            Response.Redirect(StrAddPageName & "?ACR=" & strACR & "&MID=" & strMID & "&SCR=" & strSCR & "&MPT=" & strMPT & "&SCRTYP=" & StrScrType, False)
                        End If
                    Else
                        ' Draft and Confirm are the only branches that pass True as the third
                        ' argument of FnChangeColValues; every other call in this method passes
                        ' False.
                        FnChangeColValues("evOprtnTag", Action, True)
                        ProcDraftAction()
                    End If


                ' View has no redirect branch: it always sets the tag to "V" and reopens the main
                ' page through ProcMainPgOpenAction, whatever the previous tag was.
                Case "V"        '***Code for View
                    If blnFrmShowMsg = False Then
                        objAudTrl.FnCallFrmUIInsertAudit(Session("UNQID"), "Screen", Session("evUsrId"), FnRetPageHdnVal(HdnPageQryStrVal.Value, 1), Format(Now.Date, Global_asax.DateFormat), "View")
                    End If
                    FnChangeColValues("evOprtnTag", Action, False)
                    ProcMainPgOpenAction()

                Case "D"        '***Code for Delete
                    If blnFrmShowMsg = False Then
                        objAudTrl.FnCallFrmUIInsertAudit(Session("UNQID"), "Screen", Session("evUsrId"), FnRetPageHdnVal(HdnPageQryStrVal.Value, 1), Format(Now.Date, Global_asax.DateFormat), "Delete")
                    End If

                    ' Delete uses the same redirect-or-run pattern as Draft, but with False as the
                    ' third argument of FnChangeColValues.
                    If FnRtnColValue("evOprtnTag") = "V" Then

                        Session.Add(strSCR & "CALLED", "D")
                        FnChangeColValues("evOprtnTag", Action, False)
                        AsgnEntColintoStorage()
                        AsgnDsfldsintoSession()

                        If IsChildPage Then
                            Response.Redirect(StrAddPageName & "?ACR=" & strACR & "&MID=" & strMID & "&SCR=" & strSCR & "&MPT=" & strMPT & "&SCRTYP=" & StrScrType & "&CHILD=YES", False)
                        Else
                            Response.Redirect(StrAddPageName & "?ACR=" & strACR & "&MID=" & strMID & "&SCR=" & strSCR & "&MPT=" & strMPT & "&SCRTYP=" & StrScrType, False)
                        End If
                    Else
                        ' Outside View mode the tag becomes "D" before ProcDeleteAction runs, so
                        ' that handler sees Delete as the current operation.
                        FnChangeColValues("evOprtnTag", Action, False)
                        ProcDeleteAction()
                    End If

                Case "N"        '***Code for Add new
                    If blnFrmShowMsg = False Then
                        objAudTrl.FnCallFrmUIInsertAudit(Session("UNQID"), "Screen", Session("evUsrId"), FnRetPageHdnVal(HdnPageQryStrVal.Value, 1), Format(Now.Date, Global_asax.DateFormat), "Add")
                    End If

                    ' From View mode, Add new is forwarded to the add page with "N" stored as the
                    ' called action.
                    If FnRtnColValue("evOprtnTag") = "V" Then

                        Session.Add(strSCR & "CALLED", "N")
                        FnChangeColValues("evOprtnTag", Action, False)
                        AsgnEntColintoStorage()
                        AsgnDsfldsintoSession()

                        If IsChildPage Then
                            Response.Redirect(StrAddPageName & "?ACR=" & strACR & "&MID=" & strMID & "&SCR=" & strSCR & "&MPT=" & strMPT & "&SCRTYP=" & StrScrType & "&CHILD=YES", False)
                        Else
                            Response.Redirect(StrAddPageName & "?ACR=" & strACR & "&MID=" & strMID & "&SCR=" & strSCR & "&MPT=" & strMPT & "&SCRTYP=" & StrScrType, False)
                        End If


                    Else
                        FnChangeColValues("evOprtnTag", Action, False)
                        ' ProcAddAction runs with the tag already set to "N".
                        ProcAddAction()
                    End If


                Case "M"        '***Code for Modify
                    If blnFrmShowMsg = False Then
                        objAudTrl.FnCallFrmUIInsertAudit(Session("UNQID"), "Screen", Session("evUsrId"), FnRetPageHdnVal(HdnPageQryStrVal.Value, 1), Format(Now.Date, Global_asax.DateFormat), "Modify")
                    End If

                    ' From View mode, Modify is forwarded to the add page with "M" stored as the
                    ' called action.
                    If FnRtnColValue("evOprtnTag") = "V" Then

                        Session.Add(strSCR & "CALLED", "M")
                        FnChangeColValues("evOprtnTag", Action, False)
                        AsgnEntColintoStorage()
                        AsgnDsfldsintoSession()

                        If IsChildPage Then
                            Response.Redirect(StrAddPageName & "?ACR=" & strACR & "&MID=" & strMID & "&SCR=" & strSCR & "&MPT=" & strMPT & "&SCRTYP=" & StrScrType & "&CHILD=YES", False)
                        Else
                            Response.Redirect(StrAddPageName & "?ACR=" & strACR & "&MID=" & strMID & "&SCR=" & strSCR & "&MPT=" & strMPT & "&SCRTYP=" & StrScrType, False)
                        End If


                    Else
                        FnChangeColValues("evOprtnTag", Action, False)
                        ' ProcEditAction runs with the tag already set to "M".
                        ProcEditAction()
                    End If


                Case "Z"        '***Code for Cancel
                    If blnFrmShowMsg = False Then
                        objAudTrl.FnCallFrmUIInsertAudit(Session("UNQID"), "Screen", Session("evUsrId"), FnRetPageHdnVal(HdnPageQryStrVal.Value, 1), Format(Now.Date, Global_asax.DateFormat), "Cancel")
                    End If
                    ' Cancel works unlike the other actions: in View mode only a non-child page
                    ' redirects and leaves at once, while a child page saves state and then falls
                    ' into the child branch below.
                    If FnRtnColValue("evOprtnTag") = "V" Then
                        Session.Add(strSCR & "CALLED", "Z")
                        FnChangeColValues("evOprtnTag", Action, False)


                        AsgnEntColintoStorage()
                        AsgnDsfldsintoSession()

                        If Not IsChildPage Then

                            Response.Redirect(StrAddPageName & "?ACR=" & strACR & "&MID=" & strMID & "&SCR=" & strSCR & "&MPT=" & strMPT & "&SCRTYP=" & StrScrType, False)
                            ' Leaving here skips the saves after End Select, which were already
                            ' done just above.
                            Exit Function
                        End If
                    End If

                    ' A child page never reaches ProcCancelAction: it runs ProcBtnUp, records
                    ' "BtnUp" in Session("BtnTriggered") and exits without the trailing saves.
                    ' Outside View mode the tag is not changed on this path.
                    If IsChildPage Then
                        ProcBtnUp()
                        Session("BtnTriggered") = "BtnUp"
                        Exit Function
                    Else
                        ' Only a non-child page outside View mode gets here.
                        FnChangeColValues("evOprtnTag", Action, False)
                        ProcCancelAction()
                    End If

                Case "C"        '***Code for Confirm
                    If blnFrmShowMsg = False Then
                        objAudTrl.FnCallFrmUIInsertAudit(Session("UNQID"), "Screen", Session("evUsrId"), FnRetPageHdnVal(HdnPageQryStrVal.Value, 1), Format(Now.Date, Global_asax.DateFormat), "Confirm")
                    End If

                    ' From View mode, Confirm is forwarded to the add page with "C" stored as the
                    ' called action.
                    If FnRtnColValue("evOprtnTag") = "V" Then

                        Session.Add(strSCR & "CALLED", "C")
                        FnChangeColValues("evOprtnTag", Action, False)
                        AsgnEntColintoStorage()
                        AsgnDsfldsintoSession()

                        If IsChildPage Then
                            Response.Redirect(StrAddPageName & "?ACR=" & strACR & "&MID=" & strMID & "&SCR=" & strSCR & "&MPT=" & strMPT & "&SCRTYP=" & StrScrType & "&CHILD=YES", False)
                        Else
                            Response.Redirect(StrAddPageName & "?ACR=" & strACR & "&MID=" & strMID & "&SCR=" & strSCR & "&MPT=" & strMPT & "&SCRTYP=" & StrScrType, False)
                        End If


                    Else
                        ' Like Draft, Confirm passes True to FnChangeColValues before its handler
                        ' runs.
                        FnChangeColValues("evOprtnTag", Action, True)
                        ProcConfirmAction()
                    End If

                Case "A"        '***Code for Approval
                    If blnFrmShowMsg = False Then
                        objAudTrl.FnCallFrmUIInsertAudit(Session("UNQID"), "Screen", Session("evUsrId"), FnRetPageHdnVal(HdnPageQryStrVal.Value, 1), Format(Now.Date, Global_asax.DateFormat), "Approval")
                    End If

                    ' From View mode, Approval is forwarded to the add page with "A" stored as the
                    ' called action.
                    If FnRtnColValue("evOprtnTag") = "V" Then

                        Session.Add(strSCR & "CALLED", "A")
                        FnChangeColValues("evOprtnTag", Action, False)
                        AsgnEntColintoStorage()
                        AsgnDsfldsintoSession()

                        If IsChildPage Then
                            Response.Redirect(StrAddPageName & "?ACR=" & strACR & "&MID=" & strMID & "&SCR=" & strSCR & "&MPT=" & strMPT & "&SCRTYP=" & StrScrType & "&CHILD=YES", False)
                        Else
                            Response.Redirect(StrAddPageName & "?ACR=" & strACR & "&MID=" & strMID & "&SCR=" & strSCR & "&MPT=" & strMPT & "&SCRTYP=" & StrScrType, False)
                        End If


                    Else
                        FnChangeColValues("evOprtnTag", Action, False)
                        ' ProcApprovalAction runs with the tag already set to "A".
                        ProcApprovalAction()
                    End If


                Case "R"        '***Code for Reject
                    If blnFrmShowMsg = False Then
                        objAudTrl.FnCallFrmUIInsertAudit(Session("UNQID"), "Screen", Session("evUsrId"), FnRetPageHdnVal(HdnPageQryStrVal.Value, 1), Format(Now.Date, Global_asax.DateFormat), "Reject")
                    End If

                    ' From View mode, Reject is forwarded to the add page with "R" stored as the
                    ' called action.
                    If FnRtnColValue("evOprtnTag") = "V" Then

                        Session.Add(strSCR & "CALLED", "R")
                        FnChangeColValues("evOprtnTag", Action, False)
                        AsgnEntColintoStorage()
                        AsgnDsfldsintoSession()

                        If IsChildPage Then
                            Response.Redirect(StrAddPageName & "?ACR=" & strACR & "&MID=" & strMID & "&SCR=" & strSCR & "&MPT=" & strMPT & "&SCRTYP=" & StrScrType & "&CHILD=YES", False)
                        Else
                            Response.Redirect(StrAddPageName & "?ACR=" & strACR & "&MID=" & strMID & "&SCR=" & strSCR & "&MPT=" & strMPT & "&SCRTYP=" & StrScrType, False)
                        End If


                    Else
                        FnChangeColValues("evOprtnTag", Action, False)
                        ' ProcRejectAction runs with the tag already set to "R".
                        ProcRejectAction()
                    End If


                Case "L"        '***Code for Clear
                    If blnFrmShowMsg = False Then
                        objAudTrl.FnCallFrmUIInsertAudit(Session("UNQID"), "Screen", Session("evUsrId"), FnRetPageHdnVal(HdnPageQryStrVal.Value, 1), Format(Now.Date, Global_asax.DateFormat), "Clear")
                    End If

                    ' From View mode, Clear is forwarded to the add page with "L" stored as the
                    ' called action.
                    If FnRtnColValue("evOprtnTag") = "V" Then

                        Session.Add(strSCR & "CALLED", "L")
                        FnChangeColValues("evOprtnTag", Action, False)
                        AsgnEntColintoStorage()
                        AsgnDsfldsintoSession()

                        If IsChildPage Then
                            Response.Redirect(StrAddPageName & "?ACR=" & strACR & "&MID=" & strMID & "&SCR=" & strSCR & "&MPT=" & strMPT & "&SCRTYP=" & StrScrType & "&CHILD=YES", False)
                        Else
                            Response.Redirect(StrAddPageName & "?ACR=" & strACR & "&MID=" & strMID & "&SCR=" & strSCR & "&MPT=" & strMPT & "&SCRTYP=" & StrScrType, False)
                        End If

                    Else
                        ' Outside View mode, Clear calls ProcClearAction without changing the tag,
                        ' so the page keeps its current operation code.
                        ProcClearAction()
                    End If

                Case "P"        '***Code for Print
                    If blnFrmShowMsg = False Then
                        objAudTrl.FnCallFrmUIInsertAudit(Session("UNQID"), "Screen", Session("evUsrId"), FnRetPageHdnVal(HdnPageQryStrVal.Value, 1), Format(Now.Date, Global_asax.DateFormat), "Print")
                    End If
                    ' Print has no View-mode branch. The tag is "P" only while ProcPrintAction
                    ' runs and is then restored, e.g. a tag of "M" goes M, P, then M again.
                    FnChangeColValues("evOprtnTag", Action, False)
                    ProcPrintAction()
                    ' If ProcPrintAction throws, this restore is skipped because of the rethrow,
                    ' and the tag stays "P".
                    FnChangeColValues("evOprtnTag", ViewState("PreTBAction"), False)

                Case "H"        '***Code for Hist
                    If blnFrmShowMsg = False Then
                        objAudTrl.FnCallFrmUIInsertAudit(Session("UNQID"), "Screen", Session("evUsrId"), FnRetPageHdnVal(HdnPageQryStrVal.Value, 1), Format(Now.Date, Global_asax.DateFormat), "History")
                    End If

                    ' From View mode, History is forwarded to the add page with "H" stored as the
                    ' called action.
                    If FnRtnColValue("evOprtnTag") = "V" Then

                        Session.Add(strSCR & "CALLED", "H")
                        FnChangeColValues("evOprtnTag", Action, False)
                        AsgnEntColintoStorage()
                        AsgnDsfldsintoSession()

                        If IsChildPage Then
                            Response.Redirect(StrAddPageName & "?ACR=" & strACR & "&MID=" & strMID & "&SCR=" & strSCR & "&MPT=" & strMPT & "&SCRTYP=" & StrScrType & "&CHILD=YES", False)
                        Else
                            Response.Redirect(StrAddPageName & "?ACR=" & strACR & "&MID=" & strMID & "&SCR=" & strSCR & "&MPT=" & strMPT & "&SCRTYP=" & StrScrType, False)
                        End If

                    Else
                        FnChangeColValues("evOprtnTag", Action, False)
                        ' ProcGetHistoryAction runs with the tag already set to "H".
                        ProcGetHistoryAction()
                    End If

                Case "G"        '***Code for GetDraft
                    If blnFrmShowMsg = False Then
                        objAudTrl.FnCallFrmUIInsertAudit(Session("UNQID"), "Screen", Session("evUsrId"), FnRetPageHdnVal(HdnPageQryStrVal.Value, 1), Format(Now.Date, Global_asax.DateFormat), "GetDraft")
                    End If

                    ' From View mode, GetDraft is forwarded to the add page with "G" stored as the
                    ' called action.
                    If FnRtnColValue("evOprtnTag") = "V" Then
                        Session.Add(strSCR & "CALLED", "G")
                        FnChangeColValues("evOprtnTag", Action, False)
                        AsgnEntColintoStorage()
                        AsgnDsfldsintoSession()

                        If IsChildPage Then
                            Response.Redirect(StrAddPageName & "?ACR=" & strACR & "&MID=" & strMID & "&SCR=" & strSCR & "&MPT=" & strMPT & "&SCRTYP=" & StrScrType & "&CHILD=YES", False)
                        Else
                            Response.Redirect(StrAddPageName & "?ACR=" & strACR & "&MID=" & strMID & "&SCR=" & strSCR & "&MPT=" & strMPT & "&SCRTYP=" & StrScrType, False)
                        End If

                    Else
                        FnChangeColValues("evOprtnTag", Action, False)
                        ' ProcGetDraftAction runs with the tag already set to "G".
                        ProcGetDraftAction()
                    End If


                Case "U"        '***Code for GetUnAuth
                    If blnFrmShowMsg = False Then
                        objAudTrl.FnCallFrmUIInsertAudit(Session("UNQID"), "Screen", Session("evUsrId"), FnRetPageHdnVal(HdnPageQryStrVal.Value, 1), Format(Now.Date, Global_asax.DateFormat), "GetUnauthorised")
                    End If

                    ' From View mode, GetUnAuth is forwarded to the add page with "U" stored as
                    ' the called action.
                    If FnRtnColValue("evOprtnTag") = "V" Then
                        Session.Add(strSCR & "CALLED", "U")
                        FnChangeColValues("evOprtnTag", Action, False)
                        AsgnEntColintoStorage()
                        AsgnDsfldsintoSession()

                        If IsChildPage Then
                            Response.Redirect(StrAddPageName & "?ACR=" & strACR & "&MID=" & strMID & "&SCR=" & strSCR & "&MPT=" & strMPT & "&SCRTYP=" & StrScrType & "&CHILD=YES", False)
                        Else
                            Response.Redirect(StrAddPageName & "?ACR=" & strACR & "&MID=" & strMID & "&SCR=" & strSCR & "&MPT=" & strMPT & "&SCRTYP=" & StrScrType, False)
                        End If

                    Else
                        FnChangeColValues("evOprtnTag", Action, False)
                        ' ProcGetUnauthorised runs with the tag already set to "U".
                        ProcGetUnauthorised()

                    End If

                Case "E"        '***Code for Execute
                    If blnFrmShowMsg = False Then
                        objAudTrl.FnCallFrmUIInsertAudit(Session("UNQID"), "Screen", Session("evUsrId"), FnRetPageHdnVal(HdnPageQryStrVal.Value, 1), Format(Now.Date, Global_asax.DateFormat), "Execute")
                    End If

                    ' Unlike Print, Execute does redirect from View mode, with "E" stored as the
                    ' called action.
                    If FnRtnColValue("evOprtnTag") = "V" Then
                        Session.Add(strSCR & "CALLED", "E")
                        FnChangeColValues("evOprtnTag", Action, False)
                        AsgnEntColintoStorage()
                        AsgnDsfldsintoSession()

                        If IsChildPage Then
                            Response.Redirect(StrAddPageName & "?ACR=" & strACR & "&MID=" & strMID & "&SCR=" & strSCR & "&MPT=" & strMPT & "&SCRTYP=" & StrScrType & "&CHILD=YES", False)
                        Else
                            Response.Redirect(StrAddPageName & "?ACR=" & strACR & "&MID=" & strMID & "&SCR=" & strSCR & "&MPT=" & strMPT & "&SCRTYP=" & StrScrType, False)
                        End If

                    Else
                        ' Outside View mode, Execute sets the tag to "E" only for the handler call
                        ' and then restores it from PreTBAction, the same way Print does.
                        FnChangeColValues("evOprtnTag", Action, False)


                        ProcExecuteAction()
                        ' Print and this branch are the only places that read PreTBAction; the
                        ' value comes from the tag as it stood when this method was entered.
                        FnChangeColValues("evOprtnTag", ViewState("PreTBAction"), False)

                    End If

            End Select
            '**** Assigning Entire Collection items or Primary Entity Collection variable to Page Stoarge variable
            AsgnEntColintoStorage()

            '**** Assigning Primary DataSet values to Disconnected DataSet Object in the session
            AsgnDsfldsintoSession()
        Catch ex As Exception
            ' Throw with no argument rethrows the same exception object and keeps its original
            ' stack trace.
            Throw
        End Try


    End Function
#End Region

End Class
