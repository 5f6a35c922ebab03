' Dispatches a one-letter toolbar action code for the page to the matching audit label and
' handler. Each recognised code except View and Print first checks whether the page is in view
' mode, meaning the operation tag returned by FnRtnColValue("evOprtnTag") equals "V". In view mode
' it saves the code in Session under the screen key, persists the entity and dataset fields, and
' redirects to StrAddPageName with the query values taken from HdnPageQryStrVal. Otherwise it
' changes the operation tag and then runs the matching Proc handler in place.
' ViewState("PreTBAction") holds the previous tag so that Print and Execute can restore it
' afterwards.
Imports System.Web
Imports System.Web.Services
Imports System.Web.UI
Imports System.Web.UI.WebControls
Imports System.Web.Script.Serialization
Imports System.Web.HttpServerUtility
Imports DAL_CustInfo
Imports WELNONOFRW.FRW.WebIO
Partial Public Class UL_ShareClosure_Add
    Inherits System.Web.UI.Page

#Region " FnToolbarActions "

    ''' <summary>
    ''' Action selects the branch and is matched exactly against the Case letters. When
    ''' blnFrmShowMsg is True, every audit insert below is skipped. No value is ever assigned to the
    ''' function name, so callers get Nothing back.
    ''' </summary>
    Private Function FnToolbarActions(ByVal Action As String, Optional ByVal blnFrmShowMsg As Boolean = False)
        Try

            If Not blnFrmShowMsg And Right(FnRtnColValue("evOprtnTag"), 1) = Action Then
            End If
            ' Captures the last character of the tag before any branch changes it. Print and
            ' Execute write this value back after their handlers run. For example, if the tag is
            ' "M" and Print is pressed, the tag becomes "P" during ProcPrintAction and is then
            ' reset to "M".
            ViewState("PreTBAction") = Right(FnRtnColValue("evOprtnTag"), 1)

            ' The four parts are read from the hidden field by position 1 to 4. They are passed
            ' back unchanged as MID, SCR, MPT and ACR on every redirect. Position 1 is also read
            ' again as the screen argument of each audit call, and evSCR prefixes the Session key
            ' that records which action was requested.
            Dim evMID As String = FnRetPageHdnVal(HdnPageQryStrVal.Value, 1)
            Dim evSCR As String = FnRetPageHdnVal(HdnPageQryStrVal.Value, 2)
            Dim evMPT As String = FnRetPageHdnVal(HdnPageQryStrVal.Value, 3)
            Dim evACR As String = FnRetPageHdnVal(HdnPageQryStrVal.Value, 4)

            Select Case (Action)
                Case "F"
                    ' Every audit call takes the same arguments: the session's UNQID, the fixed
                    ' kind "Screen", the user id, the screen value, today's date formatted with
                    ' Global_asax.DateFormat, and a label naming the action, here "Draft".
                    If Not blnFrmShowMsg Then objAudTrl.FnCallFrmUIInsertAudit(Session("UNQID"), "Screen", Session("evUsrId"), FnRetPageHdnVal(HdnPageQryStrVal.Value, 1), Format(Now().Date, Global_asax.DateFormat), "Draft")
                    ' From view mode the action is not run here. The page hands off to the add
                    ' page, and the values stored in the next lines are what that page reads back.
                    If FnRtnColValue("evOprtnTag") = "V" Then
                        ' Session.Add overwrites any earlier value under the same key. Only the
                        ' most recent action code for this screen is kept, for example
                        ' Session(evSCR & "CALLED") = "F".
                        Session.Add(evSCR & "CALLED", "F")
                        FnChangeColValues("evOprtnTag", Action)
                        ' Both stores must be written before redirecting, so the target page finds
                        ' the current data. Because Redirect is called with False, the request
                        ' keeps running after it, and the same two calls run again after the
                        ' Select.
                        AsgnEntColintoStorage()
                        AsgnDsfldsintoSession()
                        If IsChildPage Then
                            ' CHILD=YES is added only when the current page is a child page, so
                            ' the target page opens as a child as well.
                            Response.Redirect(StrAddPageName & "?ACR=" & evACR & "&MID=" & evMID & "&SCR=" & evSCR & "&MPT=" & evMPT & "&SCRTYP=" & StrScrType & "&CHILD=YES", False)
                        Else
                            Response.Redirect(StrAddPageName & "?ACR=" & evACR & "&MID=" & evMID & "&SCR=" & evSCR & "&MPT=" & evMPT & "&SCRTYP=" & StrScrType, False)
                        End If

                    Else
                        ' Draft and Confirm are the only branches that pass True as the third
                        ' argument of FnChangeColValues. Every other branch uses the two-argument
                        ' form.
                        FnChangeColValues("evOprtnTag", Action, True)
                        ProcDraftAction()
                    End If
                ' View never redirects. It always sets the tag to "V" and reloads the main page
                ' data in place.
                Case "V"
                    If Not blnFrmShowMsg Then objAudTrl.FnCallFrmUIInsertAudit(Session("UNQID"), "Screen", Session("evUsrId"), FnRetPageHdnVal(HdnPageQryStrVal.Value, 1), Format(Now().Date, Global_asax.DateFormat), "View")
                    FnChangeColValues("evOprtnTag", Action)
                    ProcMainPgOpenAction()

                Case "D"
                    If Not blnFrmShowMsg Then objAudTrl.FnCallFrmUIInsertAudit(Session("UNQID"), "Screen", Session("evUsrId"), FnRetPageHdnVal(HdnPageQryStrVal.Value, 1), Format(Now().Date, Global_asax.DateFormat), "Delete")
                    If FnRtnColValue("evOprtnTag") = "V" Then
                        Session.Add(evSCR & "CALLED", "D")
                        FnChangeColValues("evOprtnTag", Action)
                        AsgnEntColintoStorage()
                        AsgnDsfldsintoSession()
                        If IsChildPage Then
                            Response.Redirect(StrAddPageName & "?ACR=" & evACR & "&MID=" & evMID & "&SCR=" & evSCR & "&MPT=" & evMPT & "&SCRTYP=" & StrScrType & "&CHILD=YES", False)
                        Else
                            Response.Redirect(StrAddPageName & "?ACR=" & evACR & "&MID=" & evMID & "&SCR=" & evSCR & "&MPT=" & evMPT & "&SCRTYP=" & StrScrType, False)
                        End If
                    Else
                        FnChangeColValues("evOprtnTag", Action)
                        ProcDeleteAction()
                    End If
                ' Add follows the same pattern as Draft, Delete and Modify: in view mode it
                ' redirects with "N" recorded, otherwise it sets the tag and calls ProcAddAction.
                Case "N"
                    If Not blnFrmShowMsg Then objAudTrl.FnCallFrmUIInsertAudit(Session("UNQID"), "Screen", Session("evUsrId"), FnRetPageHdnVal(HdnPageQryStrVal.Value, 1), Format(Now().Date, Global_asax.DateFormat), "Add")
                    If FnRtnColValue("evOprtnTag") = "V" Then
                        Session.Add(evSCR & "CALLED", "N")
                        FnChangeColValues("evOprtnTag", Action)
                        AsgnEntColintoStorage()
                        AsgnDsfldsintoSession()
                        If IsChildPage Then
                            Response.Redirect(StrAddPageName & "?ACR=" & evACR & "&MID=" & evMID & "&SCR=" & evSCR & "&MPT=" & evMPT & "&SCRTYP=" & StrScrType & "&CHILD=YES", False)
                        Else
                            Response.Redirect(StrAddPageName & "?ACR=" & evACR & "&MID=" & evMID & "&SCR=" & evSCR & "&MPT=" & evMPT & "&SCRTYP=" & StrScrType, False)
                        End If
                    Else
                        FnChangeColValues("evOprtnTag", Action)
                        ProcAddAction()
                    End If
                Case "M"
                    If Not blnFrmShowMsg Then objAudTrl.FnCallFrmUIInsertAudit(Session("UNQID"), "Screen", Session("evUsrId"), FnRetPageHdnVal(HdnPageQryStrVal.Value, 1), Format(Now().Date, Global_asax.DateFormat), "Modify")
                    If FnRtnColValue("evOprtnTag") = "V" Then
                        Session.Add(evSCR & "CALLED", "M")
                        FnChangeColValues("evOprtnTag", Action)
                        AsgnEntColintoStorage()
                        AsgnDsfldsintoSession()
                        If IsChildPage Then
                            Response.Redirect(StrAddPageName & "?ACR=" & evACR & "&MID=" & evMID & "&SCR=" & evSCR & "&MPT=" & evMPT & "&SCRTYP=" & StrScrType & "&CHILD=YES", False)
                        Else
                            Response.Redirect(StrAddPageName & "?ACR=" & evACR & "&MID=" & evMID & "&SCR=" & evSCR & "&MPT=" & evMPT & "&SCRTYP=" & StrScrType, False)
                        End If
                    Else
                        FnChangeColValues("evOprtnTag", Action)
                        ProcEditAction()
                    End If
                ' Cancel is structured differently from the other branches. Non-child pages in
                ' view mode redirect and leave the function. Child pages, whatever their mode, go
                ' up a level and leave. Only non-child pages outside view mode reach
                ' ProcCancelAction.
                Case "Z"
                    If Not blnFrmShowMsg Then objAudTrl.FnCallFrmUIInsertAudit(Session("UNQID"), "Screen", Session("evUsrId"), FnRetPageHdnVal(HdnPageQryStrVal.Value, 1), Format(Now().Date, Global_asax.DateFormat), "Cancel")
                    If FnRtnColValue("evOprtnTag") = "V" Then
                        Session.Add(evSCR & "CALLED", "Z")
                        FnChangeColValues("evOprtnTag", Action)
                        AsgnEntColintoStorage()
                        AsgnDsfldsintoSession()
                        ' Exit Function here skips the storage calls after the Select. The tag and
                        ' the storage were already written in the lines above.
                        If Not IsChildPage Then
                            Response.Redirect(StrAddPageName & "?ACR=" & evACR & "&MID=" & evMID & "&SCR=" & evSCR & "&MPT=" & evMPT & "&SCRTYP=" & StrScrType, False)
                            Exit Function
                        End If
                    End If
                    ' A child page returns here. It skips the tag change to "Z", ProcCancelAction
                    ' and the final storage calls. Session("BtnTriggered") records "BtnUp" for
                    ' later code to see. A child page in view mode has already had its tag set to
                    ' "Z" and its data stored above.
                    If IsChildPage Then
                        ProcBtnUp()
                        Session("BtnTriggered") = "BtnUp"
                        Exit Function
                    End If
                    FnChangeColValues("evOprtnTag", Action)
                    ProcCancelAction()

                ' Confirm uses the same redirect-or-handle pattern. In view mode the tag becomes
                ' "C" and the page redirects; otherwise the three-argument tag change runs before
                ' ProcConfirmAction.
                Case "C"
                    If Not blnFrmShowMsg Then objAudTrl.FnCallFrmUIInsertAudit(Session("UNQID"), "Screen", Session("evUsrId"), FnRetPageHdnVal(HdnPageQryStrVal.Value, 1), Format(Now().Date, Global_asax.DateFormat), "Confirm")
                    If FnRtnColValue("evOprtnTag") = "V" Then
                        Session.Add(evSCR & "CALLED", "C")
                        FnChangeColValues("evOprtnTag", Action)
                        AsgnEntColintoStorage()
                        AsgnDsfldsintoSession()
                        If IsChildPage Then
                            Response.Redirect(StrAddPageName & "?ACR=" & evACR & "&MID=" & evMID & "&SCR=" & evSCR & "&MPT=" & evMPT & "&SCRTYP=" & StrScrType & "&CHILD=YES", False)
                        Else
                            Response.Redirect(StrAddPageName & "?ACR=" & evACR & "&MID=" & evMID & "&SCR=" & evSCR & "&MPT=" & evMPT & "&SCRTYP=" & StrScrType, False)
                        End If
                    Else
                        FnChangeColValues("evOprtnTag", Action, True)
                        ProcConfirmAction()
                    End If
                ' Approval and Reject are identical apart from the letter, the audit label and the
                ' handler they call.
                Case "A"
                    If Not blnFrmShowMsg Then objAudTrl.FnCallFrmUIInsertAudit(Session("UNQID"), "Screen", Session("evUsrId"), FnRetPageHdnVal(HdnPageQryStrVal.Value, 1), Format(Now().Date, Global_asax.DateFormat), "Approval")
                    If FnRtnColValue("evOprtnTag") = "V" Then
                        Session.Add(evSCR & "CALLED", "A")
                        FnChangeColValues("evOprtnTag", Action)
                        AsgnEntColintoStorage()
                        AsgnDsfldsintoSession()
                        If IsChildPage Then
                            Response.Redirect(StrAddPageName & "?ACR=" & evACR & "&MID=" & evMID & "&SCR=" & evSCR & "&MPT=" & evMPT & "&SCRTYP=" & StrScrType & "&CHILD=YES", False)
                        Else
                            Response.Redirect(StrAddPageName & "?ACR=" & evACR & "&MID=" & evMID & "&SCR=" & evSCR & "&MPT=" & evMPT & "&SCRTYP=" & StrScrType, False)
                        End If
                    Else
                        FnChangeColValues("evOprtnTag", Action)
                        ProcApprovalAction()
                    End If
                Case "R"
                    If Not blnFrmShowMsg Then objAudTrl.FnCallFrmUIInsertAudit(Session("UNQID"), "Screen", Session("evUsrId"), FnRetPageHdnVal(HdnPageQryStrVal.Value, 1), Format(Now().Date, Global_asax.DateFormat), "Reject")
                    If FnRtnColValue("evOprtnTag") = "V" Then
                        Session.Add(evSCR & "CALLED", "R")
                        FnChangeColValues("evOprtnTag", Action)
                        AsgnEntColintoStorage()
                        AsgnDsfldsintoSession()
                        If IsChildPage Then
                            Response.Redirect(StrAddPageName & "?ACR=" & evACR & "&MID=" & evMID & "&SCR=" & evSCR & "&MPT=" & evMPT & "&SCRTYP=" & StrScrType & "&CHILD=YES", False)
                        Else
                            Response.Redirect(StrAddPageName & "?ACR=" & evACR & "&MID=" & evMID & "&SCR=" & evSCR & "&MPT=" & evMPT & "&SCRTYP=" & StrScrType, False)
                        End If
                    Else
                        FnChangeColValues("evOprtnTag", Action)
                        ProcRejectAction()
                    End If
                ' Clear audits as "Clear". Outside view mode it calls ProcClearAction without
                ' changing the tag, so the previous mode remains in effect afterwards.
                Case "L"
                    If Not blnFrmShowMsg Then objAudTrl.FnCallFrmUIInsertAudit(Session("UNQID"), "Screen", Session("evUsrId"), FnRetPageHdnVal(HdnPageQryStrVal.Value, 1), Format(Now().Date, Global_asax.DateFormat), "Clear")
                    If FnRtnColValue("evOprtnTag") = "V" Then
                        Session.Add(evSCR & "CALLED", "L")
                        FnChangeColValues("evOprtnTag", Action)
                        AsgnEntColintoStorage()
                        AsgnDsfldsintoSession()
                        If IsChildPage Then
                            Response.Redirect(StrAddPageName & "?ACR=" & evACR & "&MID=" & evMID & "&SCR=" & evSCR & "&MPT=" & evMPT & "&SCRTYP=" & StrScrType & "&CHILD=YES", False)
                        Else
                            Response.Redirect(StrAddPageName & "?ACR=" & evACR & "&MID=" & evMID & "&SCR=" & evSCR & "&MPT=" & evMPT & "&SCRTYP=" & StrScrType, False)
                        End If
                    Else
                        ProcClearAction()
                    End If
                ' Print has no view-mode check and never redirects. The tag is "P" only while
                ' ProcPrintAction runs.
                Case "P"
                    If Not blnFrmShowMsg Then objAudTrl.FnCallFrmUIInsertAudit(Session("UNQID"), "Screen", Session("evUsrId"), FnRetPageHdnVal(HdnPageQryStrVal.Value, 1), Format(Now().Date, Global_asax.DateFormat), "Print")
                    FnChangeColValues("evOprtnTag", Action)
                    ProcPrintAction()
                    ' Restores the tag saved at the start of the call. For example, printing from
                    ' "V" puts the tag back to "V".
                    FnChangeColValues("evOprtnTag", ViewState("PreTBAction"))
                ' History, GetDraft, GetUnauthorised and Execute use the same redirect-or-handle
                ' pattern, each with its own letter and handler.
                Case "H"
                    If Not blnFrmShowMsg Then objAudTrl.FnCallFrmUIInsertAudit(Session("UNQID"), "Screen", Session("evUsrId"), FnRetPageHdnVal(HdnPageQryStrVal.Value, 1), Format(Now().Date, Global_asax.DateFormat), "History")
                    If FnRtnColValue("evOprtnTag") = "V" Then
                        Session.Add(evSCR & "CALLED", "H")
                        FnChangeColValues("evOprtnTag", Action)
                        AsgnEntColintoStorage()
                        AsgnDsfldsintoSession()
                        If IsChildPage Then
                            Response.Redirect(StrAddPageName & "?ACR=" & evACR & "&MID=" & evMID & "&SCR=" & evSCR & "&MPT=" & evMPT & "&SCRTYP=" & StrScrType & "&CHILD=YES", False)
                        Else
                            Response.Redirect(StrAddPageName & "?ACR=" & evACR & "&MID=" & evMID & "&SCR=" & evSCR & "&MPT=" & evMPT & "&SCRTYP=" & StrScrType, False)
                        End If
                    Else
                        FnChangeColValues("evOprtnTag", Action)
                        ProcGetHistoryAction()
                    End If
                Case "G"
                    If Not blnFrmShowMsg Then objAudTrl.FnCallFrmUIInsertAudit(Session("UNQID"), "Screen", Session("evUsrId"), FnRetPageHdnVal(HdnPageQryStrVal.Value, 1), Format(Now().Date, Global_asax.DateFormat), "GetDraft")
                    If FnRtnColValue("evOprtnTag") = "V" Then
                        Session.Add(evSCR & "CALLED", "G")
                        FnChangeColValues("evOprtnTag", Action)
                        AsgnEntColintoStorage()
                        AsgnDsfldsintoSession()
                        If IsChildPage Then
                            Response.Redirect(StrAddPageName & "?ACR=" & evACR & "&MID=" & evMID & "&SCR=" & evSCR & "&MPT=" & evMPT & "&SCRTYP=" & StrScrType & "&CHILD=YES", False)
                        Else
                            Response.Redirect(StrAddPageName & "?ACR=" & evACR & "&MID=" & evMID & "&SCR=" & evSCR & "&MPT=" & evMPT & "&SCRTYP=" & StrScrType, False)
                        End If
                    Else
                        FnChangeColValues("evOprtnTag", Action)
                        ProcGetDraftAction()
                    End If
                Case "U"
                    If Not blnFrmShowMsg Then objAudTrl.FnCallFrmUIInsertAudit(Session("UNQID"), "Screen", Session("evUsrId"), FnRetPageHdnVal(HdnPageQryStrVal.Value, 1), Format(Now().Date, Global_asax.DateFormat), "GetUnauthorised")
                    If FnRtnColValue("evOprtnTag") = "V" Then
                        Session.Add(evSCR & "CALLED", "U")
                        FnChangeColValues("evOprtnTag", Action)
                        AsgnEntColintoStorage()
                        AsgnDsfldsintoSession()
                        If IsChildPage Then
                            Response.Redirect(StrAddPageName & "?ACR=" & evACR & "&MID=" & evMID & "&SCR=" & evSCR & "&MPT=" & evMPT & "&SCRTYP=" & StrScrType & "&CHILD=YES", False)
                        Else
                            Response.Redirect(StrAddPageName & "?ACR=" & evACR & "&MID=" & evMID & "&SCR=" & evSCR & "&MPT=" & evMPT & "&SCRTYP=" & StrScrType, False)
                        End If
                    Else
                        FnChangeColValues("evOprtnTag", Action)
                        ProcGetUnauthorised()
                    End If
                ' Execute restores the earlier tag only in its in-place branch. After a view-mode
                ' redirect the tag stays "E".
                Case "E"
                    If Not blnFrmShowMsg Then objAudTrl.FnCallFrmUIInsertAudit(Session("UNQID"), "Screen", Session("evUsrId"), FnRetPageHdnVal(HdnPageQryStrVal.Value, 1), Format(Now().Date, Global_asax.DateFormat), "Execute")
                    If FnRtnColValue("evOprtnTag") = "V" Then
                        Session.Add(evSCR & "CALLED", "E")
                        FnChangeColValues("evOprtnTag", Action)
                        AsgnEntColintoStorage()
                        AsgnDsfldsintoSession()
                        If IsChildPage Then
                            Response.Redirect(StrAddPageName & "?ACR=" & evACR & "&MID=" & evMID & "&SCR=" & evSCR & "&MPT=" & evMPT & "&SCRTYP=" & StrScrType & "&CHILD=YES", False)
                        Else
                            Response.Redirect(StrAddPageName & "?ACR=" & evACR & "&MID=" & evMID & "&SCR=" & evSCR & "&MPT=" & evMPT & "&SCRTYP=" & StrScrType, False)
                        End If
                    Else
                        FnChangeColValues("evOprtnTag", Action)
                        ProcExecuteAction()
                        FnChangeColValues("evOprtnTag", ViewState("PreTBAction"))
                    End If

            End Select
            ' Reached by every path except the two Cancel exits, including after redirects, since
            ' those do not end the request. An Action that matches no Case still reaches here
            ' after only the ViewState update, with no audit entry and no handler call.
            AsgnEntColintoStorage()
            AsgnDsfldsintoSession()

        Catch
            Throw
        End Try

    End Function

#End Region


End Class
