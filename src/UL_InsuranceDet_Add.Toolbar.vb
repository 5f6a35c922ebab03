' Dispatches the page's toolbar commands, each given as a one-letter action code, and records them
' in the audit trail. When the page's operation tag is "V", most commands are not run here. The
' action is stored in Session under the screen id, the tag and entered values are saved, and the
' browser is redirected to the add page with a query string rebuilt from a hidden field. Otherwise
' the matching Proc handler runs on this page. The tag read on entry is kept in ViewState, so
' Print, and Execute outside view mode, can restore it afterwards.
Imports System.Web
Imports System.Web.Services
Imports System.Web.Services.Protocols
Imports System.Web.UI
Imports System.Web.UI.WebControls
Imports System.Web.UI.Page
Imports System.Web.UI.HtmlControls
Imports System.Web.Script.Serialization
Imports System.Math
Imports System.Security
Imports System.Data.SqlClient


Partial Public Class UL_InsuranceDet_Add
    Inherits System.Web.UI.Page

#Region "Standard ToolBar Functionality"

    ''' <summary>
    ''' Action selects the command. blnFrmShowMsg set to True only suppresses the audit call in
    ''' every branch; routing is the same either way. An Action matching no Case still updates
    ''' PreTBAction and runs the final save calls.
    ''' </summary>
    Private Function FnToolbarActions(ByVal Action As String, Optional ByVal blnFrmShowMsg As Boolean = False) As Object
        Try
            Dim VstrTTMnuId As String = ""
            Dim VstrTTScrId As String = ""
            Dim VstrTTMpt As String = ""
            Dim VstrTTAcr As String = ""
            If blnFrmShowMsg = False And Right(FnRtnColValue("evOprtnTag"), 1) = Action Then
            End If
            ' Right(..., 1) keeps only the last character of the current tag, so a tag "M" stores
            ' "M". The P and E branches read this value back to return the tag to its state before
            ' the command.
            ViewState("PreTBAction") = Right(FnRtnColValue("evOprtnTag"), 1)


            ' The hidden field holds positional values read by index 1 to 4. They become the MID,
            ' SCR, MPT and ACR query-string parameters on redirect. The screen id (position 2)
            ' also prefixes the Session key that passes the requested action to the add page.
            VstrTTMnuId = FnRetPageHdnVal(HdnPageQryStrVal.Value, 1)
            VstrTTScrId = FnRetPageHdnVal(HdnPageQryStrVal.Value, 2)
            VstrTTMpt = FnRetPageHdnVal(HdnPageQryStrVal.Value, 3)
            VstrTTAcr = FnRetPageHdnVal(HdnPageQryStrVal.Value, 4)

            ' Most branches follow one pattern: audit, then either redirect when the tag is "V" or
            ' set the tag and call the local handler. The exceptions are V, P, Z and L, each noted
            ' below.
            Select Case Action
                Case "F"
                    ' The audit label passed last ("Draft" here) is the only per-branch difference
                    ' in these audit calls. Menu id, user and unique id come from Session and the
                    ' hidden field, and the date is formatted with Global_asax.DateFormat.
                    If blnFrmShowMsg = False Then objAudTrl.FnCallFrmUIInsertAudit(CStr(Session("UNQID")), "Screen", CStr(Session("evUsrId")), FnRetPageHdnVal(HdnPageQryStrVal.Value, 1), Format(Now.Date, Global_asax.DateFormat), "Draft")
                    ' A "V" tag means the record is open read-only. The command is handed to the
                    ' add page rather than run here.
                    If FnRtnColValue("evOprtnTag") = "V" Then
                        ' For example, screen id SCR01 gives the key "SCR01CALLED" with value "F",
                        ' which the add page can read after the redirect. Session.Add replaces a
                        ' value already stored under that key.
                        Session.Add(VstrTTScrId & "CALLED", "F")
                        FnChangeColValues("evOprtnTag", Action)
                        ' The tag is changed and both saves run before the redirect. This way the
                        ' add page starts from the new tag and the current entries.
                        AsgnEntColintoStorage()
                        AsgnDsfldsintoSession()
                        If IsChildPage Then
                            ' Passing False to Redirect lets the request continue instead of
                            ' ending it. Execution therefore falls through to the saves after End
                            ' Select, which run a second time. Child pages add CHILD=YES so the
                            ' target page keeps the child context.
                            Response.Redirect(StrAddPageName & "?ACR=" & VstrTTAcr & "&MID=" & VstrTTMnuId & "&SCR=" & VstrTTScrId & "&MPT=" & VstrTTMpt & "&SCRTYP=" & StrScrType & "&CHILD=YES", False)
                        Else
                            Response.Redirect(StrAddPageName & "?ACR=" & VstrTTAcr & "&MID=" & VstrTTMnuId & "&SCR=" & VstrTTScrId & "&MPT=" & VstrTTMpt & "&SCRTYP=" & StrScrType, False)
                        End If
                    Else
                        ' F and C are the only branches that pass True as the third argument to
                        ' FnChangeColValues.
                        FnChangeColValues("evOprtnTag", Action, True)
                        ProcDraftAction()
                    End If
                ' View never redirects. It sets the tag to "V" and reopens the main page data
                ' whatever the current tag is.
                Case "V"
                    If blnFrmShowMsg = False Then objAudTrl.FnCallFrmUIInsertAudit(CStr(Session("UNQID")), "Screen", CStr(Session("evUsrId")), FnRetPageHdnVal(HdnPageQryStrVal.Value, 1), Format(Now.Date, Global_asax.DateFormat), "View")
                    FnChangeColValues("evOprtnTag", Action)
                    ProcMainPgOpenAction()
                Case "D"
                    If blnFrmShowMsg = False Then objAudTrl.FnCallFrmUIInsertAudit(CStr(Session("UNQID")), "Screen", CStr(Session("evUsrId")), FnRetPageHdnVal(HdnPageQryStrVal.Value, 1), Format(Now.Date, Global_asax.DateFormat), "Delete")
                    If FnRtnColValue("evOprtnTag") = "V" Then
                        Session.Add(VstrTTScrId & "CALLED", "D")
                        FnChangeColValues("evOprtnTag", Action)
                        AsgnEntColintoStorage()
                        AsgnDsfldsintoSession()
                        If IsChildPage Then
                            Response.Redirect(StrAddPageName & "?ACR=" & VstrTTAcr & "&MID=" & VstrTTMnuId & "&SCR=" & VstrTTScrId & "&MPT=" & VstrTTMpt & "&SCRTYP=" & StrScrType & "&CHILD=YES", False)
                        Else
                            Response.Redirect(StrAddPageName & "?ACR=" & VstrTTAcr & "&MID=" & VstrTTMnuId & "&SCR=" & VstrTTScrId & "&MPT=" & VstrTTMpt & "&SCRTYP=" & StrScrType, False)
                        End If
                    Else
                        ' Outside view mode the tag changes to "D" before ProcDeleteAction runs,
                        ' so the handler sees the new mode.
                        FnChangeColValues("evOprtnTag", Action)
                        ProcDeleteAction()
                    End If
                Case "N"
                    If blnFrmShowMsg = False Then objAudTrl.FnCallFrmUIInsertAudit(CStr(Session("UNQID")), "Screen", CStr(Session("evUsrId")), FnRetPageHdnVal(HdnPageQryStrVal.Value, 1), Format(Now.Date, Global_asax.DateFormat), "Add")
                    If FnRtnColValue("evOprtnTag") = "V" Then
                        Session.Add(VstrTTScrId & "CALLED", "N")
                        FnChangeColValues("evOprtnTag", Action)
                        AsgnEntColintoStorage()
                        AsgnDsfldsintoSession()
                        If IsChildPage Then
                            Response.Redirect(StrAddPageName & "?ACR=" & VstrTTAcr & "&MID=" & VstrTTMnuId & "&SCR=" & VstrTTScrId & "&MPT=" & VstrTTMpt & "&SCRTYP=" & StrScrType & "&CHILD=YES", False)
                        Else
                            Response.Redirect(StrAddPageName & "?ACR=" & VstrTTAcr & "&MID=" & VstrTTMnuId & "&SCR=" & VstrTTScrId & "&MPT=" & VstrTTMpt & "&SCRTYP=" & StrScrType, False)
                        End If
                    Else
                        FnChangeColValues("evOprtnTag", Action)
                        ProcAddAction()
                    End If
                Case "M"
                    If blnFrmShowMsg = False Then objAudTrl.FnCallFrmUIInsertAudit(CStr(Session("UNQID")), "Screen", CStr(Session("evUsrId")), FnRetPageHdnVal(HdnPageQryStrVal.Value, 1), Format(Now.Date, Global_asax.DateFormat), "Modify")
                    If FnRtnColValue("evOprtnTag") = "V" Then
                        Session.Add(VstrTTScrId & "CALLED", "M")
                        FnChangeColValues("evOprtnTag", Action)
                        AsgnEntColintoStorage()
                        AsgnDsfldsintoSession()
                        If IsChildPage Then
                            Response.Redirect(StrAddPageName & "?ACR=" & VstrTTAcr & "&MID=" & VstrTTMnuId & "&SCR=" & VstrTTScrId & "&MPT=" & VstrTTMpt & "&SCRTYP=" & StrScrType & "&CHILD=YES", False)
                        Else
                            Response.Redirect(StrAddPageName & "?ACR=" & VstrTTAcr & "&MID=" & VstrTTMnuId & "&SCR=" & VstrTTScrId & "&MPT=" & VstrTTMpt & "&SCRTYP=" & StrScrType, False)
                        End If
                    Else
                        FnChangeColValues("evOprtnTag", Action)
                        ProcEditAction()
                    End If
                ' Cancel differs from the other commands: a child page in view mode saves state
                ' but does not redirect. It then continues into the child-page branch below.
                Case "Z"
                    If blnFrmShowMsg = False Then objAudTrl.FnCallFrmUIInsertAudit(CStr(Session("UNQID")), "Screen", CStr(Session("evUsrId")), FnRetPageHdnVal(HdnPageQryStrVal.Value, 1), Format(Now.Date, Global_asax.DateFormat), "Cancel")
                    If FnRtnColValue("evOprtnTag") = "V" Then
                        Session.Add(VstrTTScrId & "CALLED", "Z")
                        FnChangeColValues("evOprtnTag", Action)
                        AsgnEntColintoStorage()
                        AsgnDsfldsintoSession()

                        ' Exit Function skips the saves at the end of the method. They have
                        ' already run just above on this path.
                        If Not IsChildPage Then
                            Response.Redirect(StrAddPageName & "?ACR=" & VstrTTAcr & "&MID=" & VstrTTMnuId & "&SCR=" & VstrTTScrId & "&MPT=" & VstrTTMpt & "&SCRTYP=" & StrScrType, False)
                            Exit Function
                        End If
                    End If
                    ' On a child page, Cancel goes back up to the parent through ProcBtnUp and
                    ' flags "BtnUp" in Session. It never sets the tag to "Z" on this path unless
                    ' the view-mode block above did. Exit Function skips the final saves here too.
                    If IsChildPage Then
                        ProcBtnUp()
                        Session("BtnTriggered") = "BtnUp"
                        Exit Function
                    Else
                        ' Only a top-level page that is not in view mode reaches ProcCancelAction.
                        FnChangeColValues("evOprtnTag", Action)
                        ProcCancelAction()
                    End If
                Case "C"
                    If blnFrmShowMsg = False Then objAudTrl.FnCallFrmUIInsertAudit(CStr(Session("UNQID")), "Screen", CStr(Session("evUsrId")), FnRetPageHdnVal(HdnPageQryStrVal.Value, 1), Format(Now.Date, Global_asax.DateFormat), "Confirm")
                    If FnRtnColValue("evOprtnTag") = "V" Then
                        Session.Add(VstrTTScrId & "CALLED", "C")
                        FnChangeColValues("evOprtnTag", Action)
                        AsgnEntColintoStorage()
                        AsgnDsfldsintoSession()
                        If IsChildPage Then
                            Response.Redirect(StrAddPageName & "?ACR=" & VstrTTAcr & "&MID=" & VstrTTMnuId & "&SCR=" & VstrTTScrId & "&MPT=" & VstrTTMpt & "&SCRTYP=" & StrScrType & "&CHILD=YES", False)
                        Else
                            Response.Redirect(StrAddPageName & "?ACR=" & VstrTTAcr & "&MID=" & VstrTTMnuId & "&SCR=" & VstrTTScrId & "&MPT=" & VstrTTMpt & "&SCRTYP=" & StrScrType, False)
                        End If
                    Else
                        ' As with Draft, Confirm passes True when it sets the tag, unlike Approval
                        ' and the other commands.
                        FnChangeColValues("evOprtnTag", Action, True)
                        ProcConfirmAction()
                    End If
                Case "A"
                    If blnFrmShowMsg = False Then objAudTrl.FnCallFrmUIInsertAudit(CStr(Session("UNQID")), "Screen", CStr(Session("evUsrId")), FnRetPageHdnVal(HdnPageQryStrVal.Value, 1), Format(Now.Date, Global_asax.DateFormat), "Approval")
                    If FnRtnColValue("evOprtnTag") = "V" Then
                        Session.Add(VstrTTScrId & "CALLED", "A")
                        FnChangeColValues("evOprtnTag", Action)
                        AsgnEntColintoStorage()
                        AsgnDsfldsintoSession()
                        If IsChildPage Then
                            Response.Redirect(StrAddPageName & "?ACR=" & VstrTTAcr & "&MID=" & VstrTTMnuId & "&SCR=" & VstrTTScrId & "&MPT=" & VstrTTMpt & "&SCRTYP=" & StrScrType & "&CHILD=YES", False)
                        Else
                            Response.Redirect(StrAddPageName & "?ACR=" & VstrTTAcr & "&MID=" & VstrTTMnuId & "&SCR=" & VstrTTScrId & "&MPT=" & VstrTTMpt & "&SCRTYP=" & StrScrType, False)
                        End If
                    Else
                        FnChangeColValues("evOprtnTag", Action)
                        ProcApprovalAction()
                    End If
                Case "R"
                    If blnFrmShowMsg = False Then objAudTrl.FnCallFrmUIInsertAudit(CStr(Session("UNQID")), "Screen", CStr(Session("evUsrId")), FnRetPageHdnVal(HdnPageQryStrVal.Value, 1), Format(Now.Date, Global_asax.DateFormat), "Reject")
                    If FnRtnColValue("evOprtnTag") = "V" Then
                        Session.Add(VstrTTScrId & "CALLED", "R")
                        FnChangeColValues("evOprtnTag", Action)
                        AsgnEntColintoStorage()
                        AsgnDsfldsintoSession()
                        If IsChildPage Then
                            Response.Redirect(StrAddPageName & "?ACR=" & VstrTTAcr & "&MID=" & VstrTTMnuId & "&SCR=" & VstrTTScrId & "&MPT=" & VstrTTMpt & "&SCRTYP=" & StrScrType & "&CHILD=YES", False)
                        Else
                            Response.Redirect(StrAddPageName & "?ACR=" & VstrTTAcr & "&MID=" & VstrTTMnuId & "&SCR=" & VstrTTScrId & "&MPT=" & VstrTTMpt & "&SCRTYP=" & StrScrType, False)
                        End If
                    Else
                        FnChangeColValues("evOprtnTag", Action)
                        ProcRejectAction()
                    End If

                ' Clear in view mode redirects like the others. Outside view mode it calls
                ' ProcClearAction without touching the tag, so the current mode stays in place.
                Case "L"
                    If blnFrmShowMsg = False Then objAudTrl.FnCallFrmUIInsertAudit(CStr(Session("UNQID")), "Screen", CStr(Session("evUsrId")), FnRetPageHdnVal(HdnPageQryStrVal.Value, 1), Format(Now.Date, Global_asax.DateFormat), "Clear")
                    If FnRtnColValue("evOprtnTag") = "V" Then
                        Session.Add(VstrTTScrId & "CALLED", "L")
                        FnChangeColValues("evOprtnTag", Action)
                        AsgnEntColintoStorage()
                        AsgnDsfldsintoSession()
                        If IsChildPage Then
                            Response.Redirect(StrAddPageName & "?ACR=" & VstrTTAcr & "&MID=" & VstrTTMnuId & "&SCR=" & VstrTTScrId & "&MPT=" & VstrTTMpt & "&SCRTYP=" & StrScrType & "&CHILD=YES", False)
                        Else
                            Response.Redirect(StrAddPageName & "?ACR=" & VstrTTAcr & "&MID=" & VstrTTMnuId & "&SCR=" & VstrTTScrId & "&MPT=" & VstrTTMpt & "&SCRTYP=" & StrScrType, False)
                        End If
                    Else
                        ProcClearAction()
                    End If
                ' Print runs in any mode and never redirects. For example, with tag "M",
                ' PreTBAction holds "M", the tag becomes "P" for ProcPrintAction and then returns
                ' to "M".
                Case "P"
                    If blnFrmShowMsg = False Then objAudTrl.FnCallFrmUIInsertAudit(CStr(Session("UNQID")), "Screen", CStr(Session("evUsrId")), FnRetPageHdnVal(HdnPageQryStrVal.Value, 1), Format(Now.Date, Global_asax.DateFormat), "Print")
                    FnChangeColValues("evOprtnTag", Action)
                    ProcPrintAction()
                    ' The restore must come after printing. Without it the page would be left in
                    ' print mode, and later tag checks would see "P".
                    FnChangeColValues("evOprtnTag", ViewState("PreTBAction"))
                Case "H"
                    If blnFrmShowMsg = False Then objAudTrl.FnCallFrmUIInsertAudit(CStr(Session("UNQID")), "Screen", CStr(Session("evUsrId")), FnRetPageHdnVal(HdnPageQryStrVal.Value, 1), Format(Now.Date, Global_asax.DateFormat), "History")
                    If FnRtnColValue("evOprtnTag") = "V" Then
                        Session.Add(VstrTTScrId & "CALLED", "H")
                        FnChangeColValues("evOprtnTag", Action)
                        AsgnEntColintoStorage()
                        AsgnDsfldsintoSession()
                        If IsChildPage Then
                            Response.Redirect(StrAddPageName & "?ACR=" & VstrTTAcr & "&MID=" & VstrTTMnuId & "&SCR=" & VstrTTScrId & "&MPT=" & VstrTTMpt & "&SCRTYP=" & StrScrType & "&CHILD=YES", False)
                        Else
                            Response.Redirect(StrAddPageName & "?ACR=" & VstrTTAcr & "&MID=" & VstrTTMnuId & "&SCR=" & VstrTTScrId & "&MPT=" & VstrTTMpt & "&SCRTYP=" & StrScrType, False)
                        End If
                    Else
                        FnChangeColValues("evOprtnTag", Action)
                        ProcGetHistoryAction()
                    End If
                Case "G"
                    If blnFrmShowMsg = False Then objAudTrl.FnCallFrmUIInsertAudit(CStr(Session("UNQID")), "Screen", CStr(Session("evUsrId")), FnRetPageHdnVal(HdnPageQryStrVal.Value, 1), Format(Now.Date, Global_asax.DateFormat), "GetDraft")
                    If FnRtnColValue("evOprtnTag") = "V" Then
                        Session.Add(VstrTTScrId & "CALLED", "G")
                        FnChangeColValues("evOprtnTag", Action)
                        AsgnEntColintoStorage()
                        AsgnDsfldsintoSession()
                        If IsChildPage Then
                            Response.Redirect(StrAddPageName & "?ACR=" & VstrTTAcr & "&MID=" & VstrTTMnuId & "&SCR=" & VstrTTScrId & "&MPT=" & VstrTTMpt & "&SCRTYP=" & StrScrType & "&CHILD=YES", False)
                        Else
                            Response.Redirect(StrAddPageName & "?ACR=" & VstrTTAcr & "&MID=" & VstrTTMnuId & "&SCR=" & VstrTTScrId & "&MPT=" & VstrTTMpt & "&SCRTYP=" & StrScrType, False)
                        End If
                    Else
                        FnChangeColValues("evOprtnTag", Action)
                        ProcGetDraftAction()
                    End If
                ' Get Unauthorised follows the standard pattern. Its handler is
                ' ProcGetUnauthorised, without the Action suffix the other handlers use.
                Case "U"
                    If blnFrmShowMsg = False Then objAudTrl.FnCallFrmUIInsertAudit(CStr(Session("UNQID")), "Screen", CStr(Session("evUsrId")), FnRetPageHdnVal(HdnPageQryStrVal.Value, 1), Format(Now.Date, Global_asax.DateFormat), "GetUnauthorised")
                    If FnRtnColValue("evOprtnTag") = "V" Then
                        Session.Add(VstrTTScrId & "CALLED", "U")
                        FnChangeColValues("evOprtnTag", Action)
                        AsgnEntColintoStorage()
                        AsgnDsfldsintoSession()
                        If IsChildPage Then
                            Response.Redirect(StrAddPageName & "?ACR=" & VstrTTAcr & "&MID=" & VstrTTMnuId & "&SCR=" & VstrTTScrId & "&MPT=" & VstrTTMpt & "&SCRTYP=" & StrScrType & "&CHILD=YES", False)
                        Else
                            Response.Redirect(StrAddPageName & "?ACR=" & VstrTTAcr & "&MID=" & VstrTTMnuId & "&SCR=" & VstrTTScrId & "&MPT=" & VstrTTMpt & "&SCRTYP=" & StrScrType, False)
                        End If
                    Else
                        FnChangeColValues("evOprtnTag", Action)
                        ProcGetUnauthorised()
                    End If
                ' Execute restores the previous tag only on the in-page path. The redirect path
                ' leaves the tag as "E" for the add page.
                Case "E"
                    'to execute
                    If blnFrmShowMsg = False Then objAudTrl.FnCallFrmUIInsertAudit(CStr(Session("UNQID")), "Screen", CStr(Session("evUsrId")), FnRetPageHdnVal(HdnPageQryStrVal.Value, 1), Format(Now.Date, Global_asax.DateFormat), "Execute")
                    If FnRtnColValue("evOprtnTag") = "V" Then
                        Session.Add(VstrTTScrId & "CALLED", "E")
                        FnChangeColValues("evOprtnTag", Action)
                        AsgnEntColintoStorage()
                        AsgnDsfldsintoSession()
                        If IsChildPage Then
                            Response.Redirect(StrAddPageName & "?ACR=" & VstrTTAcr & "&MID=" & VstrTTMnuId & "&SCR=" & VstrTTScrId & "&MPT=" & VstrTTMpt & "&SCRTYP=" & StrScrType & "&CHILD=YES", False)
                        Else
                            Response.Redirect(StrAddPageName & "?ACR=" & VstrTTAcr & "&MID=" & VstrTTMnuId & "&SCR=" & VstrTTScrId & "&MPT=" & VstrTTMpt & "&SCRTYP=" & StrScrType, False)
                        End If
                    Else
                        FnChangeColValues("evOprtnTag", Action)
                        ProcExecuteAction()
                        ' The tag is restored from the value captured on entry, so after
                        ' ProcExecuteAction the page returns to the mode it had before the
                        ' command.
                        FnChangeColValues("evOprtnTag", ViewState("PreTBAction"))
                    End If
            End Select
            ' These saves run after every branch that does not exit early. This includes redirect
            ' paths, because Redirect(..., False) does not stop execution. They capture the tag
            ' and field values left by whichever handler ran.
            AsgnEntColintoStorage()
            AsgnDsfldsintoSession()
        Catch ex As Exception
            ' A bare Throw rethrows with the original stack trace intact. Errors therefore reach
            ' the caller unchanged, and any state already saved or redirect already issued is left
            ' as it was.
            Throw
        End Try
    End Function

#End Region

End Class
