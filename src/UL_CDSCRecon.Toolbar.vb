' Handles one single-letter toolbar action for this page by writing an audit entry, updating the
' operation tag read through FnRtnColValue and set through FnChangeColValues, and then either
' redirecting to the add page or running the matching Proc handler in place. When the current tag
' is "V", every action except V and P saves the action letter in session under the screen
' reference plus "CALLED", stores entity columns and dataset fields, and redirects to
' StrAddPageName with the ACR, MID, SCR, MPT and SCRTYP query values. After the Select, the
' columns and fields are stored again unless a branch exits early.
#Region "Imports"
Imports System
Imports System.Data.SqlClient
Imports System.Web
Imports System.Web.UI
Imports System.Web.UI.WebControls
Imports System.Web.UI.HtmlControls
Imports TTDataAccess.clsDataAccess
Imports WELNONOFRW.FRW
Imports WELNONOFRW.FRW.Toolbar_Buttons
Imports TTDateWeb
Imports System.Security.AccessControl
#End Region
Partial Public Class UL_CDSCRecon
    Inherits System.Web.UI.Page
#Region "Functions/Routine"
    ''' <summary>
    ''' Action is one toolbar letter. Passing True for blnFrmShowMsg suppresses the audit call in
    ''' every branch while leaving the rest of the flow unchanged. No return value is assigned, so
    ''' callers get Nothing.
    ''' </summary>
    Private Function FnToolbarActions(ByVal Action As String, Optional ByVal blnFrmShowMsg As Boolean = False)
        Try
            If blnFrmShowMsg = False And Right(FnRtnColValue("evOprtnTag"), 1) = Action Then
            End If
            ' Takes the last character of the tag before any branch changes it. The P branch, and
            ' the non-view E branch, write this value back after their handler runs. For example,
            ' a tag of "M" is saved as "M".
            ViewState("PreTBAction") = Right(FnRtnColValue("evOprtnTag"), 1)
            Dim StrMenuPgRef, StrScrRef, StrMptRef, StrAcrRef As String
            ' The hidden field packs the page's query references by position: 1 is the menu ref, 2
            ' the screen ref, 3 the MPT ref and 4 the ACR ref. They are sent back unchanged in the
            ' redirect URLs as MID, SCR, MPT and ACR.
            StrMenuPgRef = FnRetPageHdnVal(HdnPageQryStrVal.Value, 1)
            StrScrRef = FnRetPageHdnVal(HdnPageQryStrVal.Value, 2)
            StrMptRef = FnRetPageHdnVal(HdnPageQryStrVal.Value, 3)
            StrAcrRef = FnRetPageHdnVal(HdnPageQryStrVal.Value, 4)

            Dim StrActionType As String
            StrActionType = Action
            ' A letter not listed below matches no Case, writes no audit row and changes no tag.
            ' It goes straight to the storage calls after End Select.
            Select Case StrActionType
                Case "F"
                    If blnFrmShowMsg = False Then
                        ' The audit row records the session's UNQID and evUsrId, the menu ref and
                        ' today's date formatted with Global_asax.DateFormat. The last argument
                        ' labels the action; here it is "Draft".
                        objAudTrl.FnCallFrmUIInsertAudit(Session("UNQID"), "Screen", Session("evUsrId"), FnRetPageHdnVal(HdnPageQryStrVal.Value, 1), Format(Now.Date, Global_asax.DateFormat), "Draft")
                    End If

                    ' From view mode the work moves to the add page. The session key is the screen
                    ' ref followed by "CALLED", and Session.Add overwrites any earlier value under
                    ' that key.
                    If FnRtnColValue("evOprtnTag") = "V" Then
                        Session.Add(StrScrRef & "CALLED", "F")
                        FnChangeColValues("evOprtnTag", Action, False)
                        ' Columns and dataset fields are stored before the redirect so the target
                        ' page can pick up the current entity from storage and session.
                        AsgnEntColintoStorage()
                        AsgnDsfldsintoSession()
                        If IsChildPage Then
                            ' Child pages get an extra CHILD=YES parameter. Because endResponse is
                            ' False, execution continues after the redirect and the storage calls
                            ' after End Select still run.
                            Response.Redirect(StrAddPageName & "?ACR=" & StrAcrRef & "&MID=" & StrMenuPgRef & "&SCR=" & StrScrRef & "&MPT=" & StrMptRef & "&SCRTYP=" & StrScrType & "&CHILD=YES", False)
                        Else
                            Response.Redirect(StrAddPageName & "?ACR=" & StrAcrRef & "&MID=" & StrMenuPgRef & "&SCR=" & StrScrRef & "&MPT=" & StrMptRef & "&SCRTYP=" & StrScrType, False)
                        End If
                    Else
                        ' F and C are the only branches that pass True as the third argument to
                        ' FnChangeColValues.
                        FnChangeColValues("evOprtnTag", Action, True)
                        ProcDraftAction()
                    End If

                ' View never redirects. It sets the tag to "V" and reopens the main page, so the
                ' next action taken here will follow the redirect paths.
                Case "V"
                    If blnFrmShowMsg = False Then
                        objAudTrl.FnCallFrmUIInsertAudit(Session("UNQID"), "Screen", Session("evUsrId"), FnRetPageHdnVal(HdnPageQryStrVal.Value, 1), Format(Now.Date, Global_asax.DateFormat), "View")
                    End If
                    FnChangeColValues("evOprtnTag", Action, False)
                    ProcMainPgOpenAction()

                Case "D"
                    If blnFrmShowMsg = False Then
                        objAudTrl.FnCallFrmUIInsertAudit(Session("UNQID"), "Screen", Session("evUsrId"), FnRetPageHdnVal(HdnPageQryStrVal.Value, 1), Format(Now.Date, Global_asax.DateFormat), "Delete")
                    End If
                    ' Same view-mode pattern as F, with "D" saved under the CALLED key.
                    If FnRtnColValue("evOprtnTag") = "V" Then
                        Session.Add(StrScrRef & "CALLED", "D")
                        FnChangeColValues("evOprtnTag", Action, False)
                        AsgnEntColintoStorage()
                        AsgnDsfldsintoSession()

                        If IsChildPage Then
                            Response.Redirect(StrAddPageName & "?ACR=" & StrAcrRef & "&MID=" & StrMenuPgRef & "&SCR=" & StrScrRef & "&MPT=" & StrMptRef & "&SCRTYP=" & StrScrType & "&CHILD=YES", False)
                        Else
                            Response.Redirect(StrAddPageName & "?ACR=" & StrAcrRef & "&MID=" & StrMenuPgRef & "&SCR=" & StrScrRef & "&MPT=" & StrMptRef & "&SCRTYP=" & StrScrType, False)
                        End If
                    Else
                        ' Outside view mode the tag becomes "D" and the delete runs on this page
                        ' without a redirect.
                        FnChangeColValues("evOprtnTag", Action, False)
                        ProcDeleteAction()
                    End If

                Case "N"
                    If blnFrmShowMsg = False Then
                        objAudTrl.FnCallFrmUIInsertAudit(Session("UNQID"), "Screen", Session("evUsrId"), FnRetPageHdnVal(HdnPageQryStrVal.Value, 1), Format(Now.Date, Global_asax.DateFormat), "Add")
                    End If
                    ' The view-mode redirect for Add saves "N" under the CALLED key.
                    If FnRtnColValue("evOprtnTag") = "V" Then
                        Session.Add(StrScrRef & "CALLED", "N")
                        FnChangeColValues("evOprtnTag", Action, False)
                        AsgnEntColintoStorage()
                        AsgnDsfldsintoSession()
                        If IsChildPage Then
                            Response.Redirect(StrAddPageName & "?ACR=" & StrAcrRef & "&MID=" & StrMenuPgRef & "&SCR=" & StrScrRef & "&MPT=" & StrMptRef & "&SCRTYP=" & StrScrType & "&CHILD=YES", False)
                        Else
                            Response.Redirect(StrAddPageName & "?ACR=" & StrAcrRef & "&MID=" & StrMenuPgRef & "&SCR=" & StrScrRef & "&MPT=" & StrMptRef & "&SCRTYP=" & StrScrType, False)
                        End If
                    Else
                        ' Outside view mode the add handler runs in place after the tag becomes
                        ' "N".
                        FnChangeColValues("evOprtnTag", Action, False)
                        ProcAddAction()
                    End If

                Case "M"
                    If blnFrmShowMsg = False Then
                        objAudTrl.FnCallFrmUIInsertAudit(Session("UNQID"), "Screen", Session("evUsrId"), FnRetPageHdnVal(HdnPageQryStrVal.Value, 1), Format(Now.Date, Global_asax.DateFormat), "Modify")
                    End If
                    ' The view-mode redirect for Modify saves "M" under the CALLED key.
                    If FnRtnColValue("evOprtnTag") = "V" Then
                        Session.Add(StrScrRef & "CALLED", "M")
                        FnChangeColValues("evOprtnTag", Action, False)
                        AsgnEntColintoStorage()
                        AsgnDsfldsintoSession()
                        If IsChildPage Then
                            Response.Redirect(StrAddPageName & "?ACR=" & StrAcrRef & "&MID=" & StrMenuPgRef & "&SCR=" & StrScrRef & "&MPT=" & StrMptRef & "&SCRTYP=" & StrScrType & "&CHILD=YES", False)
                        Else
                            Response.Redirect(StrAddPageName & "?ACR=" & StrAcrRef & "&MID=" & StrMenuPgRef & "&SCR=" & StrScrRef & "&MPT=" & StrMptRef & "&SCRTYP=" & StrScrType, False)
                        End If
                    Else
                        ' The edit handler runs in place once the tag is "M".
                        FnChangeColValues("evOprtnTag", Action, False)
                        ProcEditAction()
                    End If

                ' Cancel differs from the other branches on child pages. In view mode, a non-child
                ' page redirects and exits, which skips the storage calls after End Select. A
                ' child page in view mode still saves "Z" and stores data, but it does not
                ' redirect and falls through to the child handling below.
                Case "Z"
                    If blnFrmShowMsg = False Then
                        objAudTrl.FnCallFrmUIInsertAudit(Session("UNQID"), "Screen", Session("evUsrId"), FnRetPageHdnVal(HdnPageQryStrVal.Value, 1), Format(Now.Date, Global_asax.DateFormat), "Cancel")
                    End If
                    If FnRtnColValue("evOprtnTag") = "V" Then
                        Session.Add(StrScrRef & "CALLED", "Z")
                        FnChangeColValues("evOprtnTag", Action, False)
                        AsgnEntColintoStorage()
                        AsgnDsfldsintoSession()
                        If Not IsChildPage Then
                            Response.Redirect(StrAddPageName & "?ACR=" & StrAcrRef & "&MID=" & StrMenuPgRef & "&SCR=" & StrScrRef & "&MPT=" & StrMptRef & "&SCRTYP=" & StrScrType, False)
                            Exit Function
                        End If
                    End If
                    ' Every child page ends here: ProcBtnUp runs, the flag is set, and the
                    ' function exits before the final storage calls. A child page outside view
                    ' mode keeps its current tag.
                    If IsChildPage Then
                        ProcBtnUp()
                        ' The "BtnUp" session flag is set only after ProcBtnUp has returned.
                        Session("BtnTriggered") = "BtnUp"
                        Exit Function
                    Else
                        ' Only non-child pages reach this point, and only when the tag was not
                        ' "V", so the cancel handler runs on this page.
                        FnChangeColValues("evOprtnTag", Action, False)
                        ProcCancelAction()
                    End If
                Case "C"
                    If blnFrmShowMsg = False Then
                        objAudTrl.FnCallFrmUIInsertAudit(Session("UNQID"), "Screen", Session("evUsrId"), FnRetPageHdnVal(HdnPageQryStrVal.Value, 1), Format(Now.Date, Global_asax.DateFormat), "Confirm")
                    End If
                    ' Confirm redirects from view mode with "C" under the CALLED key.
                    If FnRtnColValue("evOprtnTag") = "V" Then
                        Session.Add(StrScrRef & "CALLED", "C")
                        FnChangeColValues("evOprtnTag", Action, False)
                        AsgnEntColintoStorage()
                        AsgnDsfldsintoSession()
                        If IsChildPage Then
                            Response.Redirect(StrAddPageName & "?ACR=" & StrAcrRef & "&MID=" & StrMenuPgRef & "&SCR=" & StrScrRef & "&MPT=" & StrMptRef & "&SCRTYP=" & StrScrType & "&CHILD=YES", False)
                        Else
                            Response.Redirect(StrAddPageName & "?ACR=" & StrAcrRef & "&MID=" & StrMenuPgRef & "&SCR=" & StrScrRef & "&MPT=" & StrMptRef & "&SCRTYP=" & StrScrType, False)
                        End If
                    Else
                        ' Like Draft, Confirm passes True as the third argument before calling its
                        ' handler.
                        FnChangeColValues("evOprtnTag", Action, True)
                        ProcConfirmAction()
                    End If
                Case "A"
                    If blnFrmShowMsg = False Then
                        objAudTrl.FnCallFrmUIInsertAudit(Session("UNQID"), "Screen", Session("evUsrId"), FnRetPageHdnVal(HdnPageQryStrVal.Value, 1), Format(Now.Date, Global_asax.DateFormat), "Approval")
                    End If
                    ' Approval follows the same view-mode redirect, saving "A".
                    If FnRtnColValue("evOprtnTag") = "V" Then
                        Session.Add(StrScrRef & "CALLED", "A")
                        FnChangeColValues("evOprtnTag", Action, False)
                        AsgnEntColintoStorage()
                        AsgnDsfldsintoSession()
                        If IsChildPage Then
                            Response.Redirect(StrAddPageName & "?ACR=" & StrAcrRef & "&MID=" & StrMenuPgRef & "&SCR=" & StrScrRef & "&MPT=" & StrMptRef & "&SCRTYP=" & StrScrType & "&CHILD=YES", False)
                        Else
                            Response.Redirect(StrAddPageName & "?ACR=" & StrAcrRef & "&MID=" & StrMenuPgRef & "&SCR=" & StrScrRef & "&MPT=" & StrMptRef & "&SCRTYP=" & StrScrType, False)
                        End If
                    Else
                        ' Outside view mode the approval handler runs after the tag becomes "A".
                        FnChangeColValues("evOprtnTag", Action, False)
                        ProcApprovalAction()
                    End If
                Case "R"
                    If blnFrmShowMsg = False Then
                        objAudTrl.FnCallFrmUIInsertAudit(Session("UNQID"), "Screen", Session("evUsrId"), FnRetPageHdnVal(HdnPageQryStrVal.Value, 1), Format(Now.Date, Global_asax.DateFormat), "Reject")
                    End If
                    ' Reject follows the same view-mode redirect, saving "R".
                    If FnRtnColValue("evOprtnTag") = "V" Then
                        Session.Add(StrScrRef & "CALLED", "R")
                        FnChangeColValues("evOprtnTag", Action, False)
                        AsgnEntColintoStorage()
                        AsgnDsfldsintoSession()
                        If IsChildPage Then
                            Response.Redirect(StrAddPageName & "?ACR=" & StrAcrRef & "&MID=" & StrMenuPgRef & "&SCR=" & StrScrRef & "&MPT=" & StrMptRef & "&SCRTYP=" & StrScrType & "&CHILD=YES", False)
                        Else
                            Response.Redirect(StrAddPageName & "?ACR=" & StrAcrRef & "&MID=" & StrMenuPgRef & "&SCR=" & StrScrRef & "&MPT=" & StrMptRef & "&SCRTYP=" & StrScrType, False)
                        End If
                    Else
                        ' Outside view mode the reject handler runs after the tag becomes "R".
                        FnChangeColValues("evOprtnTag", Action, False)
                        ProcRejectAction()
                    End If
                Case "L"
                    If blnFrmShowMsg = False Then
                        objAudTrl.FnCallFrmUIInsertAudit(Session("UNQID"), "Screen", Session("evUsrId"), FnRetPageHdnVal(HdnPageQryStrVal.Value, 1), Format(Now.Date, Global_asax.DateFormat), "Clear")
                    End If
                    ' Clear follows the same view-mode redirect, saving "L".
                    If FnRtnColValue("evOprtnTag") = "V" Then
                        Session.Add(StrScrRef & "CALLED", "L")
                        FnChangeColValues("evOprtnTag", Action, False)
                        AsgnEntColintoStorage()
                        AsgnDsfldsintoSession()
                        If IsChildPage Then
                            Response.Redirect(StrAddPageName & "?ACR=" & StrAcrRef & "&MID=" & StrMenuPgRef & "&SCR=" & StrScrRef & "&MPT=" & StrMptRef & "&SCRTYP=" & StrScrType & "&CHILD=YES", False)
                        Else
                            Response.Redirect(StrAddPageName & "?ACR=" & StrAcrRef & "&MID=" & StrMenuPgRef & "&SCR=" & StrScrRef & "&MPT=" & StrMptRef & "&SCRTYP=" & StrScrType, False)
                        End If
                    Else
                        ' Unlike the other non-view paths, Clear leaves the operation tag
                        ' unchanged and only calls the clear handler.
                        ProcClearAction()
                    End If

                ' Print runs on this page in every mode.
                Case "P"
                    If blnFrmShowMsg = False Then
                        objAudTrl.FnCallFrmUIInsertAudit(Session("UNQID"), "Screen", Session("evUsrId"), FnRetPageHdnVal(HdnPageQryStrVal.Value, 1), Format(Now.Date, Global_asax.DateFormat), "Print")
                    End If
                    ' The tag is "P" only while ProcPrintAction runs and is then set back to the
                    ' value saved in PreTBAction. For example, "M" becomes "P" during printing and
                    ' returns to "M" afterward, so printing does not change the page mode.
                    FnChangeColValues("evOprtnTag", Action, False)
                    ProcPrintAction()
                    FnChangeColValues("evOprtnTag", ViewState("PreTBAction"), False)

                Case "H"
                    If blnFrmShowMsg = False Then
                        objAudTrl.FnCallFrmUIInsertAudit(Session("UNQID"), "Screen", Session("evUsrId"), FnRetPageHdnVal(HdnPageQryStrVal.Value, 1), Format(Now.Date, Global_asax.DateFormat), "History")
                    End If
                    ' History follows the same view-mode redirect, saving "H".
                    If FnRtnColValue("evOprtnTag") = "V" Then
                        Session.Add(StrScrRef & "CALLED", "H")
                        FnChangeColValues("evOprtnTag", Action, False)
                        AsgnEntColintoStorage()
                        AsgnDsfldsintoSession()
                        If IsChildPage Then
                            Response.Redirect(StrAddPageName & "?ACR=" & StrAcrRef & "&MID=" & StrMenuPgRef & "&SCR=" & StrScrRef & "&MPT=" & StrMptRef & "&SCRTYP=" & StrScrType & "&CHILD=YES", False)
                        Else
                            Response.Redirect(StrAddPageName & "?ACR=" & StrAcrRef & "&MID=" & StrMenuPgRef & "&SCR=" & StrScrRef & "&MPT=" & StrMptRef & "&SCRTYP=" & StrScrType, False)
                        End If
                    Else
                        ' Outside view mode the history handler runs in place after the tag
                        ' becomes "H".
                        FnChangeColValues("evOprtnTag", Action, False)
                        ProcGetHistoryAction()
                    End If
                Case "G"
                    If blnFrmShowMsg = False Then
                        objAudTrl.FnCallFrmUIInsertAudit(Session("UNQID"), "Screen", Session("evUsrId"), FnRetPageHdnVal(HdnPageQryStrVal.Value, 1), Format(Now.Date, Global_asax.DateFormat), "GetDraft")
                    End If
                    ' GetDraft follows the same view-mode redirect, saving "G".
                    If FnRtnColValue("evOprtnTag") = "V" Then
                        Session.Add(StrScrRef & "CALLED", "G")
                        FnChangeColValues("evOprtnTag", Action, False)
                        AsgnEntColintoStorage()
                        AsgnDsfldsintoSession()
                        If IsChildPage Then
                            Response.Redirect(StrAddPageName & "?ACR=" & StrAcrRef & "&MID=" & StrMenuPgRef & "&SCR=" & StrScrRef & "&MPT=" & StrMptRef & "&SCRTYP=" & StrScrType & "&CHILD=YES", False)
                        Else
                            Response.Redirect(StrAddPageName & "?ACR=" & StrAcrRef & "&MID=" & StrMenuPgRef & "&SCR=" & StrScrRef & "&MPT=" & StrMptRef & "&SCRTYP=" & StrScrType, False)
                        End If
                    Else
                        ' Outside view mode the draft lookup runs in place after the tag becomes
                        ' "G".
                        FnChangeColValues("evOprtnTag", Action, False)
                        ProcGetDraftAction()
                    End If

                Case "U"
                    If blnFrmShowMsg = False Then
                        objAudTrl.FnCallFrmUIInsertAudit(Session("UNQID"), "Screen", Session("evUsrId"), FnRetPageHdnVal(HdnPageQryStrVal.Value, 1), Format(Now.Date, Global_asax.DateFormat), "GetUnauthorised")
                    End If
                    ' GetUnauthorised follows the same view-mode redirect, saving "U".
                    If FnRtnColValue("evOprtnTag") = "V" Then
                        Session.Add(StrScrRef & "CALLED", "U")
                        FnChangeColValues("evOprtnTag", Action, False)
                        AsgnEntColintoStorage()
                        AsgnDsfldsintoSession()
                        If IsChildPage Then
                            Response.Redirect(StrAddPageName & "?ACR=" & StrAcrRef & "&MID=" & StrMenuPgRef & "&SCR=" & StrScrRef & "&MPT=" & StrMptRef & "&SCRTYP=" & StrScrType & "&CHILD=YES", False)
                        Else
                            Response.Redirect(StrAddPageName & "?ACR=" & StrAcrRef & "&MID=" & StrMenuPgRef & "&SCR=" & StrScrRef & "&MPT=" & StrMptRef & "&SCRTYP=" & StrScrType, False)
                        End If
                    Else
                        ' Outside view mode the unauthorised lookup runs in place after the tag
                        ' becomes "U".
                        FnChangeColValues("evOprtnTag", Action, False)
                        ProcGetUnauthorised()
                    End If

                Case "E"
                    If blnFrmShowMsg = False Then
                        objAudTrl.FnCallFrmUIInsertAudit(Session("UNQID"), "Screen", Session("evUsrId"), FnRetPageHdnVal(HdnPageQryStrVal.Value, 1), Format(Now.Date, Global_asax.DateFormat), "Execute")
                    End If
                    ' Execute follows the same view-mode redirect, saving "E"; on that path the
                    ' tag stays "E".
                    If FnRtnColValue("evOprtnTag") = "V" Then
                        Session.Add(StrScrRef & "CALLED", "E")
                        FnChangeColValues("evOprtnTag", Action, False)
                        AsgnEntColintoStorage()
                        AsgnDsfldsintoSession()
                        If IsChildPage Then
                            Response.Redirect(StrAddPageName & "?ACR=" & StrAcrRef & "&MID=" & StrMenuPgRef & "&SCR=" & StrScrRef & "&MPT=" & StrMptRef & "&SCRTYP=" & StrScrType & "&CHILD=YES", False)
                        Else
                            Response.Redirect(StrAddPageName & "?ACR=" & StrAcrRef & "&MID=" & StrMenuPgRef & "&SCR=" & StrScrRef & "&MPT=" & StrMptRef & "&SCRTYP=" & StrScrType, False)
                        End If
                    Else
                        ' Outside view mode the tag is "E" only while ProcExecuteAction runs, and
                        ' then it returns to the saved PreTBAction value, as in Print.
                        FnChangeColValues("evOprtnTag", Action, False)
                        ProcExecuteAction()
                        FnChangeColValues("evOprtnTag", ViewState("PreTBAction"), False)

                    End If
            End Select
            ' These calls run after every branch that does not exit early, including those that
            ' issued a redirect. The Z branch skips them on non-child pages that redirected and on
            ' all child pages.
            AsgnEntColintoStorage()
            AsgnDsfldsintoSession()
        Catch
            Throw
        End Try
    End Function
#End Region
End Class
