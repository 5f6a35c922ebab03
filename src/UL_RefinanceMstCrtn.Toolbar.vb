' Handles the page's toolbar. One function takes a single-letter action, writes an audit row for
' it, and then either sends the request to the add page or runs the matching Proc routine on this
' page. The operation tag, read through FnRtnColValue and written through FnChangeColValues under
' the name evOprtnTag, chooses the path: while it is exactly "V", most actions save state and
' redirect, and otherwise they run here. State carries between requests through
' ViewState("PreTBAction"), a session key made of the screen id plus "CALLED", and the copies made
' by AsgnEntColintoStorage and AsgnDsfldsintoSession. Those copies run again after every branch
' that does not exit early.
Imports System.Data.SqlClient
Imports System.Web
Imports System.Web.UI
Imports System.Web.UI.WebControls
Imports System.Web.UI.HtmlControls
Imports System.Web.Services
Imports System.Web.Script.Services
Imports System.Web.Script.Serialization


Partial Class UL_RefinanceMstCrtn
    Inherits System.Web.UI.Page


#Region "Function"

    ''' <summary>
    ''' Dispatches one toolbar letter. When blnFrmShowMsg is True, every branch skips its audit
    ''' insert and otherwise behaves the same. A letter with no matching Case only reaches the two
    ''' storage calls at the end. The function never assigns a result, so callers receive Nothing.
    ''' </summary>
    Private Function FnToolbarActions(ByVal Action As String, Optional ByVal blnFrmShowMsg As Boolean = False)
        Try
            If Not blnFrmShowMsg And Strings.Right(FnRtnColValue("evOprtnTag"), 1) = Action Then
            End If
            ' Saves the last character of the tag before this action changes it. The Print and
            ' Execute branches restore the tag from this value. For example, with a tag of "M",
            ' Print stores "M" here, sets the tag to "P" while printing, and then sets it back to
            ' "M".
            ViewState("PreTBAction") = Strings.Right(FnRtnColValue("evOprtnTag"), 1)

            ' Pieces 1 to 4 of the hidden query value are reused unchanged as MID, SCR, MPT and
            ' ACR in every redirect below. The second piece also prefixes the "CALLED" session
            ' key.
            Dim strModID As String = FnRetPageHdnVal(HdnPageQryStrVal.Value, 1)
            Dim strScrID As String = FnRetPageHdnVal(HdnPageQryStrVal.Value, 2)
            Dim strMPTID As String = FnRetPageHdnVal(HdnPageQryStrVal.Value, 3)
            Dim strACR As String = FnRetPageHdnVal(HdnPageQryStrVal.Value, 4)

            Dim strAct As String = Action

            ' Unless a branch says otherwise, each Case audits first. It then checks whether the
            ' whole tag value, not just its last character, equals "V". If so, it saves the
            ' letter, sets the tag, copies state and redirects to StrAddPageName. If not, it sets
            ' the tag and runs the local routine.
            Select Case strAct
                Case "F"
                    If Not blnFrmShowMsg Then
                        ' The audit row gets the session id, user id, first hidden-field piece,
                        ' today's date formatted with Global_asax.DateFormat, and a label; "F" is
                        ' labelled "Draft".
                        objAudTrl.FnCallFrmUIInsertAudit(Session("UNQID"), "Screen", Session("evUsrId"), FnRetPageHdnVal(HdnPageQryStrVal.Value, 1), Format(Now.Date, Global_asax.DateFormat), "Draft")
                    End If
                    If FnRtnColValue("evOprtnTag") = "V" Then
                        ' Keeps the letter in session under the screen id plus "CALLED" so it
                        ' outlives this request. Session.Add overwrites an earlier value for the
                        ' same key, so only the latest letter remains.
                        Session.Add(strScrID & "CALLED", "F")
                        FnChangeColValues("evOprtnTag", Action)
                        AsgnEntColintoStorage()
                        AsgnDsfldsintoSession()
                        If IsChildPage Then
                            ' Passing False to Response.Redirect does not end the response.
                            ' Control comes back, leaves the Select and runs the final storage
                            ' calls again. Child pages add CHILD=YES; otherwise the URL is
                            ' identical.
                            Response.Redirect(StrAddPageName & "?ACR=" & strACR & "&MID=" & strModID & "&SCR=" & strScrID & "&MPT=" & strMPTID & "&CHILD=" & "YES", False)
                        Else
                            Response.Redirect(StrAddPageName & "?ACR=" & strACR & "&MID=" & strModID & "&SCR=" & strScrID & "&MPT=" & strMPTID, False)
                        End If
                    Else
                        ' Outside view mode, Draft sets the tag with True as the third argument,
                        ' as Confirm does, and then ProcDraftAction runs on this page.
                        FnChangeColValues("evOprtnTag", Action, True)
                        ProcDraftAction()
                    End If
                ' View never redirects. It sets the tag to "V" and calls ProcMainPgOpenAction.
                ' Unless that routine changes the tag, the other letters then take their redirect
                ' path on later clicks.
                Case "V"
                    If Not blnFrmShowMsg Then
                        objAudTrl.FnCallFrmUIInsertAudit(Session("UNQID"), "Screen", Session("evUsrId"), FnRetPageHdnVal(HdnPageQryStrVal.Value, 1), Format(Now.Date, Global_asax.DateFormat), "View")
                    End If
                    FnChangeColValues("evOprtnTag", Action)
                    ProcMainPgOpenAction()
                Case "D"
                    If Not blnFrmShowMsg Then
                        objAudTrl.FnCallFrmUIInsertAudit(Session("UNQID"), "Screen", Session("evUsrId"), FnRetPageHdnVal(HdnPageQryStrVal.Value, 1), Format(Now.Date, Global_asax.DateFormat), "Delete")
                    End If
                    ' Delete follows the common pattern; its local path passes False when setting
                    ' the tag before ProcDeleteAction.
                    If FnRtnColValue("evOprtnTag") = "V" Then
                        Session.Add(strScrID & "CALLED", "D")
                        FnChangeColValues("evOprtnTag", Action)
                        AsgnEntColintoStorage()
                        AsgnDsfldsintoSession()
                        If IsChildPage Then
                            Response.Redirect(StrAddPageName & "?ACR=" & strACR & "&MID=" & strModID & "&SCR=" & strScrID & "&MPT=" & strMPTID & "&CHILD=" & "YES", False)
                        Else
                            Response.Redirect(StrAddPageName & "?ACR=" & strACR & "&MID=" & strModID & "&SCR=" & strScrID & "&MPT=" & strMPTID, False)
                        End If
                    Else
                        FnChangeColValues("evOprtnTag", Action, False)
                        ProcDeleteAction()
                    End If
                Case "N"
                    If Not blnFrmShowMsg Then
                        objAudTrl.FnCallFrmUIInsertAudit(Session("UNQID"), "Screen", Session("evUsrId"), FnRetPageHdnVal(HdnPageQryStrVal.Value, 1), Format(Now.Date, Global_asax.DateFormat), "Add")
                    End If
                    ' Add redirects from view mode like the others; otherwise it sets the tag to
                    ' "N" without a third argument and runs ProcAddAction.
                    If FnRtnColValue("evOprtnTag") = "V" Then
                        Session.Add(strScrID & "CALLED", "N")
                        FnChangeColValues("evOprtnTag", Action)
                        AsgnEntColintoStorage()
                        AsgnDsfldsintoSession()
                        If IsChildPage Then
                            Response.Redirect(StrAddPageName & "?ACR=" & strACR & "&MID=" & strModID & "&SCR=" & strScrID & "&MPT=" & strMPTID & "&CHILD=" & "YES", False)
                        Else
                            Response.Redirect(StrAddPageName & "?ACR=" & strACR & "&MID=" & strModID & "&SCR=" & strScrID & "&MPT=" & strMPTID, False)
                        End If
                    Else
                        FnChangeColValues("evOprtnTag", Action)
                        ProcAddAction()
                    End If
                Case "M"
                    If Not blnFrmShowMsg Then
                        objAudTrl.FnCallFrmUIInsertAudit(Session("UNQID"), "Screen", Session("evUsrId"), FnRetPageHdnVal(HdnPageQryStrVal.Value, 1), Format(Now.Date, Global_asax.DateFormat), "Modify")
                    End If
                    ' Modify is logged as "Modify"; locally it passes False when setting the tag,
                    ' then ProcEditAction runs.
                    If FnRtnColValue("evOprtnTag") = "V" Then
                        Session.Add(strScrID & "CALLED", "M")
                        FnChangeColValues("evOprtnTag", Action)
                        AsgnEntColintoStorage()
                        AsgnDsfldsintoSession()
                        If IsChildPage Then
                            Response.Redirect(StrAddPageName & "?ACR=" & strACR & "&MID=" & strModID & "&SCR=" & strScrID & "&MPT=" & strMPTID & "&CHILD=" & "YES", False)
                        Else
                            Response.Redirect(StrAddPageName & "?ACR=" & strACR & "&MID=" & strModID & "&SCR=" & strScrID & "&MPT=" & strMPTID, False)
                        End If
                    Else
                        FnChangeColValues("evOprtnTag", Action, False)
                        ProcEditAction()
                    End If
                ' Cancel departs from the common pattern: a child page never runs
                ' ProcCancelAction, whichever mode it is in.
                Case "Z"
                    If Not blnFrmShowMsg Then
                        objAudTrl.FnCallFrmUIInsertAudit(Session("UNQID"), "Screen", Session("evUsrId"), FnRetPageHdnVal(HdnPageQryStrVal.Value, 1), Format(Now.Date, Global_asax.DateFormat), "Cancel")
                    End If
                    ' From view mode the letter, tag and state copies are still saved. Only a
                    ' non-child page redirects, and it exits at once, so the final storage calls
                    ' are skipped for it.
                    If FnRtnColValue("evOprtnTag") = "V" Then
                        Session.Add(strScrID & "CALLED", "Z")
                        FnChangeColValues("evOprtnTag", Action)
                        AsgnEntColintoStorage()
                        AsgnDsfldsintoSession()
                        If Not IsChildPage Then
                            Response.Redirect(StrAddPageName & "?ACR=" & strACR & "&MID=" & strModID & "&SCR=" & strScrID & "&MPT=" & strMPTID, False)
                            Exit Function
                        End If
                    End If
                    ' A child page goes back through ProcBtnUp, records "BtnUp" in
                    ' Session("BtnTriggered") and exits without the final storage calls. Coming
                    ' from view mode, the tag is already "Z" at this point; otherwise the tag is
                    ' left unchanged.
                    If IsChildPage Then
                        ProcBtnUp()
                        Session("BtnTriggered") = "BtnUp"
                        Exit Function
                    Else
                        ' Reached only by a non-child page that was not in view mode, so the tag
                        ' is set here before ProcCancelAction.
                        FnChangeColValues("evOprtnTag", Action)
                        ProcCancelAction()
                    End If
                Case "C"
                    If Not blnFrmShowMsg Then
                        objAudTrl.FnCallFrmUIInsertAudit(Session("UNQID"), "Screen", Session("evUsrId"), FnRetPageHdnVal(HdnPageQryStrVal.Value, 1), Format(Now.Date, Global_asax.DateFormat), "Confirm")
                    End If
                    ' Confirm redirects from view mode; locally it sets the tag with True, like
                    ' Draft, before ProcConfirmAction.
                    If FnRtnColValue("evOprtnTag") = "V" Then
                        Session.Add(strScrID & "CALLED", "C")
                        FnChangeColValues("evOprtnTag", Action)
                        AsgnEntColintoStorage()
                        AsgnDsfldsintoSession()
                        If IsChildPage Then
                            Response.Redirect(StrAddPageName & "?ACR=" & strACR & "&MID=" & strModID & "&SCR=" & strScrID & "&MPT=" & strMPTID & "&CHILD=" & "YES", False)
                        Else
                            Response.Redirect(StrAddPageName & "?ACR=" & strACR & "&MID=" & strModID & "&SCR=" & strScrID & "&MPT=" & strMPTID, False)
                        End If
                    Else
                        FnChangeColValues("evOprtnTag", Action, True)
                        ProcConfirmAction()
                    End If
                Case "A"
                    If Not blnFrmShowMsg Then
                        objAudTrl.FnCallFrmUIInsertAudit(Session("UNQID"), "Screen", Session("evUsrId"), FnRetPageHdnVal(HdnPageQryStrVal.Value, 1), Format(Now.Date, Global_asax.DateFormat), "Approval")
                    End If
                    ' Approval follows the common pattern; its local path sets the tag without a
                    ' third argument before ProcApprovalAction.
                    If FnRtnColValue("evOprtnTag") = "V" Then
                        Session.Add(strScrID & "CALLED", "A")
                        FnChangeColValues("evOprtnTag", Action)
                        AsgnEntColintoStorage()
                        AsgnDsfldsintoSession()
                        If IsChildPage Then
                            Response.Redirect(StrAddPageName & "?ACR=" & strACR & "&MID=" & strModID & "&SCR=" & strScrID & "&MPT=" & strMPTID & "&CHILD=" & "YES", False)
                        Else
                            Response.Redirect(StrAddPageName & "?ACR=" & strACR & "&MID=" & strModID & "&SCR=" & strScrID & "&MPT=" & strMPTID, False)
                        End If
                    Else
                        FnChangeColValues("evOprtnTag", Action)
                        ProcApprovalAction()
                    End If
                Case "R"
                    If Not blnFrmShowMsg Then
                        objAudTrl.FnCallFrmUIInsertAudit(Session("UNQID"), "Screen", Session("evUsrId"), FnRetPageHdnVal(HdnPageQryStrVal.Value, 1), Format(Now.Date, Global_asax.DateFormat), "Reject")
                    End If
                    ' Reject follows the same shape as Approval, ending in ProcRejectAction.
                    If FnRtnColValue("evOprtnTag") = "V" Then
                        Session.Add(strScrID & "CALLED", "R")
                        FnChangeColValues("evOprtnTag", Action)
                        AsgnEntColintoStorage()
                        AsgnDsfldsintoSession()
                        If IsChildPage Then
                            Response.Redirect(StrAddPageName & "?ACR=" & strACR & "&MID=" & strModID & "&SCR=" & strScrID & "&MPT=" & strMPTID & "&CHILD=" & "YES", False)
                        Else
                            Response.Redirect(StrAddPageName & "?ACR=" & strACR & "&MID=" & strModID & "&SCR=" & strScrID & "&MPT=" & strMPTID, False)
                        End If
                    Else
                        FnChangeColValues("evOprtnTag", Action)
                        ProcRejectAction()
                    End If
                Case "L"
                    If Not blnFrmShowMsg Then
                        objAudTrl.FnCallFrmUIInsertAudit(Session("UNQID"), "Screen", Session("evUsrId"), FnRetPageHdnVal(HdnPageQryStrVal.Value, 1), Format(Now.Date, Global_asax.DateFormat), "Clear")
                    End If
                    ' Clear redirects from view mode like the others.
                    If FnRtnColValue("evOprtnTag") = "V" Then
                        Session.Add(strScrID & "CALLED", "L")
                        FnChangeColValues("evOprtnTag", Action)
                        AsgnEntColintoStorage()
                        AsgnDsfldsintoSession()
                        If IsChildPage Then
                            Response.Redirect(StrAddPageName & "?ACR=" & strACR & "&MID=" & strModID & "&SCR=" & strScrID & "&MPT=" & strMPTID & "&CHILD=" & "YES", False)
                        Else
                            Response.Redirect(StrAddPageName & "?ACR=" & strACR & "&MID=" & strModID & "&SCR=" & strScrID & "&MPT=" & strMPTID, False)
                        End If
                    Else
                        ' The local path of Clear does not change the tag, so the page keeps the
                        ' operation it was already in while ProcClearAction runs.
                        ProcClearAction()
                    End If
                ' Print ignores view mode and never redirects. The tag is "P" only while
                ' ProcPrintAction runs, and is then restored from PreTBAction with False, so
                ' printing leaves the page in its earlier operation.
                Case "P"
                    If Not blnFrmShowMsg Then
                        objAudTrl.FnCallFrmUIInsertAudit(Session("UNQID"), "Screen", Session("evUsrId"), FnRetPageHdnVal(HdnPageQryStrVal.Value, 1), Format(Now.Date, Global_asax.DateFormat), "Print")
                    End If
                    FnChangeColValues("evOprtnTag", Action)
                    ProcPrintAction()
                    FnChangeColValues("evOprtnTag", ViewState("PreTBAction"), False)
                Case "H"
                    If Not blnFrmShowMsg Then
                        objAudTrl.FnCallFrmUIInsertAudit(Session("UNQID"), "Screen", Session("evUsrId"), FnRetPageHdnVal(HdnPageQryStrVal.Value, 1), Format(Now.Date, Global_asax.DateFormat), "History")
                    End If
                    ' History redirects from view mode; locally it sets the tag with False, then
                    ' ProcGetHistoryAction runs.
                    If FnRtnColValue("evOprtnTag") = "V" Then
                        Session.Add(strScrID & "CALLED", "H")
                        FnChangeColValues("evOprtnTag", Action)
                        AsgnEntColintoStorage()
                        AsgnDsfldsintoSession()
                        If IsChildPage Then
                            Response.Redirect(StrAddPageName & "?ACR=" & strACR & "&MID=" & strModID & "&SCR=" & strScrID & "&MPT=" & strMPTID & "&CHILD=" & "YES", False)
                        Else
                            Response.Redirect(StrAddPageName & "?ACR=" & strACR & "&MID=" & strModID & "&SCR=" & strScrID & "&MPT=" & strMPTID, False)
                        End If
                    Else
                        FnChangeColValues("evOprtnTag", Action, False)
                        ProcGetHistoryAction()
                    End If
                Case "G"
                    If Not blnFrmShowMsg Then
                        objAudTrl.FnCallFrmUIInsertAudit(Session("UNQID"), "Screen", Session("evUsrId"), FnRetPageHdnVal(HdnPageQryStrVal.Value, 1), Format(Now.Date, Global_asax.DateFormat), "GetDraft")
                    End If
                    ' GetDraft follows the same shape, ending in ProcGetDraftAction.
                    If FnRtnColValue("evOprtnTag") = "V" Then
                        Session.Add(strScrID & "CALLED", "G")
                        FnChangeColValues("evOprtnTag", Action)
                        AsgnEntColintoStorage()
                        AsgnDsfldsintoSession()
                        If IsChildPage Then
                            Response.Redirect(StrAddPageName & "?ACR=" & strACR & "&MID=" & strModID & "&SCR=" & strScrID & "&MPT=" & strMPTID & "&CHILD=" & "YES", False)
                        Else
                            Response.Redirect(StrAddPageName & "?ACR=" & strACR & "&MID=" & strModID & "&SCR=" & strScrID & "&MPT=" & strMPTID, False)
                        End If
                    Else
                        FnChangeColValues("evOprtnTag", Action, False)
                        ProcGetDraftAction()
                    End If
                Case "U"
                    If Not blnFrmShowMsg Then
                        objAudTrl.FnCallFrmUIInsertAudit(Session("UNQID"), "Screen", Session("evUsrId"), FnRetPageHdnVal(HdnPageQryStrVal.Value, 1), Format(Now.Date, Global_asax.DateFormat), "GetUnauthorised")
                    End If
                    ' GetUnauthorised follows the same shape, logged as "GetUnauthorised" and
                    ' ending in ProcGetUnauthorised.
                    If FnRtnColValue("evOprtnTag") = "V" Then
                        Session.Add(strScrID & "CALLED", "U")
                        FnChangeColValues("evOprtnTag", Action)
                        AsgnEntColintoStorage()
                        AsgnDsfldsintoSession()
                        If IsChildPage Then
                            Response.Redirect(StrAddPageName & "?ACR=" & strACR & "&MID=" & strModID & "&SCR=" & strScrID & "&MPT=" & strMPTID & "&CHILD=" & "YES", False)
                        Else
                            Response.Redirect(StrAddPageName & "?ACR=" & strACR & "&MID=" & strModID & "&SCR=" & strScrID & "&MPT=" & strMPTID, False)
                        End If
                    Else
                        FnChangeColValues("evOprtnTag", Action, False)
                        ProcGetUnauthorised()
                    End If
                Case "E"
                    If Not blnFrmShowMsg Then
                        objAudTrl.FnCallFrmUIInsertAudit(Session("UNQID"), "Screen", Session("evUsrId"), FnRetPageHdnVal(HdnPageQryStrVal.Value, 1), Format(Now.Date, Global_asax.DateFormat), "Execute")
                    End If
                    ' Execute redirects from view mode like the others.
                    If FnRtnColValue("evOprtnTag") = "V" Then
                        Session.Add(strScrID & "CALLED", "E")
                        FnChangeColValues("evOprtnTag", Action)
                        AsgnEntColintoStorage()
                        AsgnDsfldsintoSession()
                        If IsChildPage Then
                            Response.Redirect(StrAddPageName & "?ACR=" & strACR & "&MID=" & strModID & "&SCR=" & strScrID & "&MPT=" & strMPTID & "&CHILD=" & "YES", False)
                        Else
                            Response.Redirect(StrAddPageName & "?ACR=" & strACR & "&MID=" & strModID & "&SCR=" & strScrID & "&MPT=" & strMPTID, False)
                        End If
                    Else
                        FnChangeColValues("evOprtnTag", Action)
                        ProcExecuteAction()
                        ' After ProcExecuteAction, the tag goes back to the value saved in
                        ' PreTBAction, without the third argument that Print passes. For example,
                        ' a tag of "N" becomes "E" for the run and then "N" again.
                        FnChangeColValues("evOprtnTag", ViewState("PreTBAction"))
                    End If
            End Select
            ' Runs after every branch except the Cancel exits, including after the redirects,
            ' because those do not end the response. The copies reflect the tag as the branch left
            ' it.
            AsgnEntColintoStorage()
            AsgnDsfldsintoSession()

        Catch
            ' Throw with no argument rethrows the same exception with its original stack trace.
            ' Callers see the failure unchanged, and nothing is recovered here.
            Throw
        End Try
    End Function

#End Region

End Class
