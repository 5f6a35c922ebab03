' Sends toolbar actions on this page through one dispatcher that branches on a one-letter action
' code. The dispatcher reads the page's current operation tag through FnRtnColValue and writes an
' audit record unless the caller turns that off. It then either forwards the request to the page
' named by StrAddPageName or runs the matching Proc routine on this page. The branches share three
' pieces of state: the operation tag "evOprtnTag", the session entry keyed by the screen ID
' followed by "CALLED", and the ViewState slot "PreTBAction" that holds the previous action.
' Unless a branch exits early, the entity columns and dataset fields are saved again at the end of
' the call.
Imports System.Data.OleDb
Imports System.Web.UI
Imports System.Drawing
Imports DaldaRa.FRW.SessionHndlr
Imports DaldaRa.FRW.Global_asax
Imports DaldaRa.FRW.TTAuditTrail
Imports DBCONN

Imports System.Xml.XPath
Imports System.Xml.Serialization
Imports System.Web
Imports System.Data.SqlClient
Imports System
Imports System.Web.Security


Partial Public Class UL_Nach_umnrno
    Inherits System.Web.UI.Page

#Region "FnCode"

#Region "FnToolbarActions"

    ''' <param name="Action">F=FindBtnFn,V=ViewBtnFn,D=DeleteBtnfn,N=AddBtnfn,M=EditBtnfn,Z=CancelBtnfn,C=ConfirmBtnfn,A=ApproveBtnfn,R=RejectBtnfn,L=ClearBtnfn,P=PrintBtnfn,H=HistoryBtnFn,G=GetDraftBtnFn,U=GetUnauthorisedBtnfn,E=ExecuteBtnfn</param>
    ''' <param name="blnFrmShowMsg">blnFrmShowMsg default=false, pls do not pass this paramtr when u work on toolbar buttons</param>
    Private Function FnToolbarActions(ByVal Action As String, Optional ByVal blnFrmShowMsg As Boolean = False) As Object
        ' Carries out one toolbar action. If the tag is exactly "V", the action is not done here.
        ' Instead it is recorded in session, the current values are saved, and the browser is sent
        ' to StrAddPageName with the module, screen, menu path, access rights and screen type in
        ' the query string. If the tag is anything else, the page sets the tag to the action code
        ' and runs the Proc routine for that action. Exceptions to this pattern are View and
        ' Print, which never forward, and Cancel and Clear, which differ as noted below.
        Try
            Dim MenuPath, ScreenID, ModuleID, AccesRights As String

            If (blnFrmShowMsg = False And Microsoft.VisualBasic.Right(FnRtnColValue("evOprtnTag"), 1) = Action) Then
            End If


            ' Keeps the last character of the tag as it was before this action, so that Print and
            ' Execute can put it back afterwards. For example, a tag of "M" is stored as "M",
            ' Print then sets the tag to "P", and after printing the tag becomes "M" again.
            ViewState("PreTBAction") = Microsoft.VisualBasic.Right(FnRtnColValue("evOprtnTag"), 1)

            ' The hidden field HdnPageQryStrVal holds the page's query-string values, read here by
            ' position. Positions 1 to 4 give the module, screen, menu path and access rights, and
            ' these are passed on unchanged as MID, SCR, MPT and ACR when redirecting.
            ModuleID = FnRetPageHdnVal(HdnPageQryStrVal.Value, 1)
            ScreenID = FnRetPageHdnVal(HdnPageQryStrVal.Value, 2)
            MenuPath = FnRetPageHdnVal(HdnPageQryStrVal.Value, 3)
            AccesRights = FnRetPageHdnVal(HdnPageQryStrVal.Value, 4)

            ' The match is on the exact string. A code that is none of the letters handled below
            ' runs no branch and only resaves state at the end.
            Select Case Action
                ' For Find, the audit label is "Draft". Outside "V", the tag is set with True as
                ' the third argument (Confirm is the only other code that does this) and
                ' ProcDraftAction runs.
                Case "F"
                    ' When blnFrmShowMsg is True, no audit record is written. The record uses the
                    ' session's UNQID and evUsrId, the module ID from the hidden field, and
                    ' today's date formatted with Global_asax.DateFormat.
                    If blnFrmShowMsg = False Then
                        objAudTrl.FnCallFrmUIInsertAudit(Session.Item("UNQID"), "Screen", Session.Item("evUsrId"), FnRetPageHdnVal(HdnPageQryStrVal.Value, 1), Format(Microsoft.VisualBasic.Now.Date, Global_asax.DateFormat), "Draft")
                    End If
                    If (FnRtnColValue("evOprtnTag") = "V") Then
                        ' Session.Add replaces an existing value under the same key, so the
                        ' session holds only the latest action code for this screen.
                        Session.Add(ScreenID + "CALLED", "F")
                        FnChangeColValues("evOprtnTag", Action, False)
                        ' The column and dataset values are saved before control leaves this page.
                        ' With the tag already changed to the new code, the saved state reflects
                        ' the requested action.
                        AsgnEntColintoStorage()
                        AsgnDsfldsintoSession()
                        If IsChildPage = True Then
                            ' Passing False keeps the response open. Execution therefore continues
                            ' past End Select, and the two save calls at the end run a second
                            ' time. Child pages add CHILD=YES to the query string.
                            Response.Redirect(StrAddPageName & "?ACR=" & AccesRights & "&MID=" & ModuleID & "&SCR=" & ScreenID & "&MPT=" & MenuPath & "&SCRTYP=" & StrScrType & "&CHILD=YES", False)
                        Else
                            Response.Redirect(StrAddPageName & "?ACR=" & AccesRights & "&MID=" & ModuleID & "&SCR=" & ScreenID & "&MPT=" & MenuPath & "&SCRTYP=" & StrScrType, False)
                        End If
                    Else
                        FnChangeColValues("evOprtnTag", Action, True)
                        ProcDraftAction()
                    End If
                ' View never forwards. It sets the tag to "V" and calls ProcMainPgOpenAction, so
                ' the next Find, Delete, Add or similar action will take the forwarding path
                ' unless something else changes the tag first.
                Case "V"
                    If blnFrmShowMsg = False Then
                        objAudTrl.FnCallFrmUIInsertAudit(Session.Item("UNQID"), "Screen", Session.Item("evUsrId"), FnRetPageHdnVal(HdnPageQryStrVal.Value, 1), Format(Microsoft.VisualBasic.Now.Date, Global_asax.DateFormat), "View")
                    End If
                    FnChangeColValues("evOprtnTag", Action, False)
                    ProcMainPgOpenAction()
                ' Delete follows the common pattern. From "V" it forwards with "D" recorded;
                ' otherwise the tag becomes "D" and ProcDeleteAction runs.
                Case Is = "D"
                    If blnFrmShowMsg = False Then
                        objAudTrl.FnCallFrmUIInsertAudit(Session.Item("UNQID"), "Screen", Session.Item("evUsrId"), FnRetPageHdnVal(HdnPageQryStrVal.Value, 1), Format(Microsoft.VisualBasic.Now.Date, Global_asax.DateFormat), "Delete")
                    End If
                    If (FnRtnColValue("evOprtnTag") = "V") Then
                        Session.Add(ScreenID + "CALLED", "D")
                        FnChangeColValues("evOprtnTag", Action, False)
                        AsgnEntColintoStorage()
                        AsgnDsfldsintoSession()
                        If IsChildPage = True Then
                            Response.Redirect(StrAddPageName & "?ACR=" & AccesRights & "&MID=" & ModuleID & "&SCR=" & ScreenID & "&MPT=" & MenuPath & "&SCRTYP=" & StrScrType & "&CHILD=YES", False)
                        Else
                            Response.Redirect(StrAddPageName & "?ACR=" & AccesRights & "&MID=" & ModuleID & "&SCR=" & ScreenID & "&MPT=" & MenuPath & "&SCRTYP=" & StrScrType, False)
                        End If
                    Else
                        FnChangeColValues("evOprtnTag", Action, False)
                        ProcDeleteAction()
                    End If
                ' The audit label for "N" is "Add". Outside "V", ProcAddAction runs once the tag
                ' reads "N".
                Case "N"
                    If blnFrmShowMsg = False Then
                        objAudTrl.FnCallFrmUIInsertAudit(Session.Item("UNQID"), "Screen", Session.Item("evUsrId"), FnRetPageHdnVal(HdnPageQryStrVal.Value, 1), Format(Microsoft.VisualBasic.Now.Date, Global_asax.DateFormat), "Add")
                    End If
                    If (FnRtnColValue("evOprtnTag") = "V") Then
                        Session.Add(ScreenID + "CALLED", "N")
                        FnChangeColValues("evOprtnTag", Action, False)
                        AsgnEntColintoStorage()
                        AsgnDsfldsintoSession()
                        If IsChildPage = True Then
                            Response.Redirect(StrAddPageName & "?ACR=" & AccesRights & "&MID=" & ModuleID & "&SCR=" & ScreenID & "&MPT=" & MenuPath & "&SCRTYP=" & StrScrType & "&CHILD=YES", False)
                        Else
                            Response.Redirect(StrAddPageName & "?ACR=" & AccesRights & "&MID=" & ModuleID & "&SCR=" & ScreenID & "&MPT=" & MenuPath & "&SCRTYP=" & StrScrType, False)
                        End If
                    Else
                        FnChangeColValues("evOprtnTag", Action, False)
                        ProcAddAction()
                    End If
                ' "M" is audited as "Modify" and, when not forwarding, is handled by
                ' ProcEditAction.
                Case "M"
                    If blnFrmShowMsg = False Then
                        objAudTrl.FnCallFrmUIInsertAudit(Session.Item("UNQID"), "Screen", Session.Item("evUsrId"), FnRetPageHdnVal(HdnPageQryStrVal.Value, 1), Format(Microsoft.VisualBasic.Now.Date, Global_asax.DateFormat), "Modify")
                    End If
                    If (FnRtnColValue("evOprtnTag") = "V") Then
                        Session.Add(ScreenID + "CALLED", "M")
                        FnChangeColValues("evOprtnTag", Action, False)
                        AsgnEntColintoStorage()
                        AsgnDsfldsintoSession()
                        If IsChildPage = True Then
                            Response.Redirect(StrAddPageName & "?ACR=" & AccesRights & "&MID=" & ModuleID & "&SCR=" & ScreenID & "&MPT=" & MenuPath & "&SCRTYP=" & StrScrType & "&CHILD=YES", False)
                        Else
                            Response.Redirect(StrAddPageName & "?ACR=" & AccesRights & "&MID=" & ModuleID & "&SCR=" & ScreenID & "&MPT=" & MenuPath & "&SCRTYP=" & StrScrType, False)
                        End If
                    Else
                        FnChangeColValues("evOprtnTag", Action, False)
                        ProcEditAction()
                    End If
                ' Cancel has its own flow. From "V" on a normal page, it redirects and exits
                ' immediately, skipping the final save. On a child page it always runs ProcBtnUp,
                ' sets BtnTriggered to "BtnUp" in session and exits, so ProcCancelAction and the
                ' final save never run there. Only a normal page whose tag is not "V" sets the tag
                ' to "Z" and runs ProcCancelAction.
                Case "Z"
                    If blnFrmShowMsg = False Then
                        objAudTrl.FnCallFrmUIInsertAudit(Session.Item("UNQID"), "Screen", Session.Item("evUsrId"), FnRetPageHdnVal(HdnPageQryStrVal.Value, 1), Format(Microsoft.VisualBasic.Now.Date, Global_asax.DateFormat), "Cancel")
                    End If
                    If (FnRtnColValue("evOprtnTag") = "V") Then
                        Session.Add(ScreenID + "CALLED", "Z")
                        FnChangeColValues("evOprtnTag", Action, False)
                        AsgnEntColintoStorage()
                        AsgnDsfldsintoSession()
                        ' No redirect is made for a child page here. Instead, with the tag already
                        ' "Z" and saved, it falls through to the child handling below.
                        If IsChildPage = False Then
                            Response.Redirect(StrAddPageName & "?ACR=" & AccesRights & "&MID=" & ModuleID & "&SCR=" & ScreenID & "&MPT=" & MenuPath & "&SCRTYP=" & StrScrType, False)
                            ' Exiting here skips the save calls at the end of the method, whereas
                            ' the other forwarding branches fall through to them.
                            Exit Function
                        End If
                    End If
                    If IsChildPage = True Then
                        ' Taken by every child page regardless of its tag, so a child page never
                        ' reaches ProcCancelAction.
                        ProcBtnUp()
                        Session.Item("BtnTriggered") = "BtnUp"
                        Exit Function
                    End If
                    FnChangeColValues("evOprtnTag", Action, False)
                    ProcCancelAction()
                ' Confirm, like Find, sets the tag to "C" with True as the third argument before
                ' ProcConfirmAction runs. All other codes pass False.
                Case Is = "C"
                    If blnFrmShowMsg = False Then
                        objAudTrl.FnCallFrmUIInsertAudit(Session.Item("UNQID"), "Screen", Session.Item("evUsrId"), FnRetPageHdnVal(HdnPageQryStrVal.Value, 1), Format(Microsoft.VisualBasic.Now.Date, Global_asax.DateFormat), "Confirm")
                    End If
                    If (FnRtnColValue("evOprtnTag") = "V") Then
                        Session.Add(ScreenID + "CALLED", "C")
                        FnChangeColValues("evOprtnTag", Action, False)
                        AsgnEntColintoStorage()
                        AsgnDsfldsintoSession()
                        If IsChildPage = True Then
                            Response.Redirect(StrAddPageName & "?ACR=" & AccesRights & "&MID=" & ModuleID & "&SCR=" & ScreenID & "&MPT=" & MenuPath & "&SCRTYP=" & StrScrType & "&CHILD=YES", False)
                        Else
                            Response.Redirect(StrAddPageName & "?ACR=" & AccesRights & "&MID=" & ModuleID & "&SCR=" & ScreenID & "&MPT=" & MenuPath & "&SCRTYP=" & StrScrType, False)
                        End If
                    Else
                        FnChangeColValues("evOprtnTag", Action, True)
                        ProcConfirmAction()
                    End If

                ' Approval uses the common pattern, with "Approval" as the audit label and
                ' ProcApprovalAction as the handler.
                Case Is = "A"
                    If blnFrmShowMsg = False Then
                        objAudTrl.FnCallFrmUIInsertAudit(Session.Item("UNQID"), "Screen", Session.Item("evUsrId"), FnRetPageHdnVal(HdnPageQryStrVal.Value, 1), Format(Microsoft.VisualBasic.Now.Date, Global_asax.DateFormat), "Approval")
                    End If
                    If (FnRtnColValue("evOprtnTag") = "V") Then
                        Session.Add(ScreenID + "CALLED", "A")
                        FnChangeColValues("evOprtnTag", Action, False)
                        AsgnEntColintoStorage()
                        AsgnDsfldsintoSession()
                        If IsChildPage = True Then
                            Response.Redirect(StrAddPageName & "?ACR=" & AccesRights & "&MID=" & ModuleID & "&SCR=" & ScreenID & "&MPT=" & MenuPath & "&SCRTYP=" & StrScrType & "&CHILD=YES", False)
                        Else
                            Response.Redirect(StrAddPageName & "?ACR=" & AccesRights & "&MID=" & ModuleID & "&SCR=" & ScreenID & "&MPT=" & MenuPath & "&SCRTYP=" & StrScrType, False)
                        End If
                    Else
                        FnChangeColValues("evOprtnTag", Action, False)
                        ProcApprovalAction()
                    End If

                ' Reject uses the common pattern, with the "Reject" audit label and
                ' ProcRejectAction.
                Case Is = "R"
                    If blnFrmShowMsg = False Then
                        objAudTrl.FnCallFrmUIInsertAudit(Session.Item("UNQID"), "Screen", Session.Item("evUsrId"), FnRetPageHdnVal(HdnPageQryStrVal.Value, 1), Format(Microsoft.VisualBasic.Now.Date, Global_asax.DateFormat), "Reject")
                    End If
                    If (FnRtnColValue("evOprtnTag") = "V") Then
                        Session.Add(ScreenID + "CALLED", "R")
                        FnChangeColValues("evOprtnTag", Action, False)
                        AsgnEntColintoStorage()
                        AsgnDsfldsintoSession()
                        If IsChildPage = True Then
                            Response.Redirect(StrAddPageName & "?ACR=" & AccesRights & "&MID=" & ModuleID & "&SCR=" & ScreenID & "&MPT=" & MenuPath & "&SCRTYP=" & StrScrType & "&CHILD=YES", False)
                        Else
                            Response.Redirect(StrAddPageName & "?ACR=" & AccesRights & "&MID=" & ModuleID & "&SCR=" & ScreenID & "&MPT=" & MenuPath & "&SCRTYP=" & StrScrType, False)
                        End If
                    Else
                        FnChangeColValues("evOprtnTag", Action, False)
                        ProcRejectAction()
                    End If
                ' Clear is the only non-forwarding branch that leaves the tag unchanged.
                ' ProcClearAction runs with the tag as it was before, for example still "M" during
                ' an edit, and that tag is what the final save stores.
                Case Is = "L"
                    If blnFrmShowMsg = False Then
                        objAudTrl.FnCallFrmUIInsertAudit(Session.Item("UNQID"), "Screen", Session.Item("evUsrId"), FnRetPageHdnVal(HdnPageQryStrVal.Value, 1), Format(Microsoft.VisualBasic.Now.Date, Global_asax.DateFormat), "Clear")
                    End If
                    If (FnRtnColValue("evOprtnTag") = "V") Then
                        Session.Add(ScreenID + "CALLED", "L")
                        FnChangeColValues("evOprtnTag", Action, False)
                        AsgnEntColintoStorage()
                        AsgnDsfldsintoSession()
                        If IsChildPage = True Then
                            Response.Redirect(StrAddPageName & "?ACR=" & AccesRights & "&MID=" & ModuleID & "&SCR=" & ScreenID & "&MPT=" & MenuPath & "&SCRTYP=" & StrScrType & "&CHILD=YES", False)
                        Else
                            Response.Redirect(StrAddPageName & "?ACR=" & AccesRights & "&MID=" & ModuleID & "&SCR=" & ScreenID & "&MPT=" & MenuPath & "&SCRTYP=" & StrScrType, False)
                        End If
                    Else
                        ProcClearAction()
                    End If

                ' Print never forwards, even when the tag is "V". The tag reads "P" only while
                ' ProcPrintAction runs and is then reset from PreTBAction, so printing does not
                ' change the page's mode.
                Case Is = "P"
                    If blnFrmShowMsg = False Then
                        objAudTrl.FnCallFrmUIInsertAudit(Session.Item("UNQID"), "Screen", Session.Item("evUsrId"), FnRetPageHdnVal(HdnPageQryStrVal.Value, 1), Format(Microsoft.VisualBasic.Now.Date, Global_asax.DateFormat), "Print")
                    End If
                    FnChangeColValues("evOprtnTag", Action, False)
                    ProcPrintAction()
                    FnChangeColValues("evOprtnTag", ViewState.Item("PreTBAction"), False)
                ' History uses the common pattern. From "V" it forwards with "H" recorded;
                ' otherwise ProcGetHistoryAction runs with the tag set to "H".
                Case Is = "H"
                    If blnFrmShowMsg = False Then
                        objAudTrl.FnCallFrmUIInsertAudit(Session.Item("UNQID"), "Screen", Session.Item("evUsrId"), FnRetPageHdnVal(HdnPageQryStrVal.Value, 1), Format(Microsoft.VisualBasic.Now.Date, Global_asax.DateFormat), "History")
                    End If
                    If (FnRtnColValue("evOprtnTag") = "V") Then
                        Session.Add(ScreenID + "CALLED", "H")
                        FnChangeColValues("evOprtnTag", Action, False)
                        AsgnEntColintoStorage()
                        AsgnDsfldsintoSession()
                        If IsChildPage = True Then
                            Response.Redirect(StrAddPageName & "?ACR=" & AccesRights & "&MID=" & ModuleID & "&SCR=" & ScreenID & "&MPT=" & MenuPath & "&SCRTYP=" & StrScrType & "&CHILD=YES", False)
                        Else
                            Response.Redirect(StrAddPageName & "?ACR=" & AccesRights & "&MID=" & ModuleID & "&SCR=" & ScreenID & "&MPT=" & MenuPath & "&SCRTYP=" & StrScrType, False)
                        End If
                    Else
                        FnChangeColValues("evOprtnTag", Action, False)
                        ProcGetHistoryAction()
                    End If
                ' GetDraft is handled by ProcGetDraftAction, while Find, whose audit label is also
                ' "Draft", uses ProcDraftAction.
                Case Is = "G"
                    If blnFrmShowMsg = False Then
                        objAudTrl.FnCallFrmUIInsertAudit(Session.Item("UNQID"), "Screen", Session.Item("evUsrId"), FnRetPageHdnVal(HdnPageQryStrVal.Value, 1), Format(Microsoft.VisualBasic.Now.Date, Global_asax.DateFormat), "GetDraft")
                    End If
                    If (FnRtnColValue("evOprtnTag") = "V") Then
                        Session.Add(ScreenID + "CALLED", "G")
                        FnChangeColValues("evOprtnTag", Action, False)
                        AsgnEntColintoStorage()
                        AsgnDsfldsintoSession()
                        If IsChildPage = True Then
                            Response.Redirect(StrAddPageName & "?ACR=" & AccesRights & "&MID=" & ModuleID & "&SCR=" & ScreenID & "&MPT=" & MenuPath & "&SCRTYP=" & StrScrType & "&CHILD=YES", False)
                        Else
                            Response.Redirect(StrAddPageName & "?ACR=" & AccesRights & "&MID=" & ModuleID & "&SCR=" & ScreenID & "&MPT=" & MenuPath & "&SCRTYP=" & StrScrType, False)
                        End If
                    Else
                        FnChangeColValues("evOprtnTag", Action, False)
                        ProcGetDraftAction()
                    End If
                ' GetUnauthorised uses the common pattern, with ProcGetUnauthorised as the
                ' handler.
                Case Is = "U"
                    If blnFrmShowMsg = False Then
                        objAudTrl.FnCallFrmUIInsertAudit(Session.Item("UNQID"), "Screen", Session.Item("evUsrId"), FnRetPageHdnVal(HdnPageQryStrVal.Value, 1), Format(Microsoft.VisualBasic.Now.Date, Global_asax.DateFormat), "GetUnauthorised")
                    End If
                    If (FnRtnColValue("evOprtnTag") = "V") Then
                        Session.Add(ScreenID + "CALLED", "U")
                        FnChangeColValues("evOprtnTag", Action, False)
                        AsgnEntColintoStorage()
                        AsgnDsfldsintoSession()
                        If IsChildPage = True Then
                            Response.Redirect(StrAddPageName & "?ACR=" & AccesRights & "&MID=" & ModuleID & "&SCR=" & ScreenID & "&MPT=" & MenuPath & "&SCRTYP=" & StrScrType & "&CHILD=YES", False)
                        Else
                            Response.Redirect(StrAddPageName & "?ACR=" & AccesRights & "&MID=" & ModuleID & "&SCR=" & ScreenID & "&MPT=" & MenuPath & "&SCRTYP=" & StrScrType, False)
                        End If
                    Else
                        FnChangeColValues("evOprtnTag", Action, False)
                        ProcGetUnauthorised()
                    End If
                ' Like Print, Execute resets the tag from PreTBAction after ProcExecuteAction, but
                ' only when it does not forward. When forwarding from "V", the tag stays "E" and
                ' is saved that way.
                Case Is = "E"
                    If blnFrmShowMsg = False Then
                        objAudTrl.FnCallFrmUIInsertAudit(Session.Item("UNQID"), "Screen", Session.Item("evUsrId"), FnRetPageHdnVal(HdnPageQryStrVal.Value, 1), Format(Microsoft.VisualBasic.Now.Date, Global_asax.DateFormat), "Execute")
                    End If
                    If (FnRtnColValue("evOprtnTag") = "V") Then
                        Session.Add(ScreenID + "CALLED", "E")
                        FnChangeColValues("evOprtnTag", Action, False)
                        AsgnEntColintoStorage()
                        AsgnDsfldsintoSession()
                        If IsChildPage = True Then
                            Response.Redirect(StrAddPageName & "?ACR=" & AccesRights & "&MID=" & ModuleID & "&SCR=" & ScreenID & "&MPT=" & MenuPath & "&SCRTYP=" & StrScrType & "&CHILD=YES", False)
                        Else
                            Response.Redirect(StrAddPageName & "?ACR=" & AccesRights & "&MID=" & ModuleID & "&SCR=" & ScreenID & "&MPT=" & MenuPath & "&SCRTYP=" & StrScrType, False)
                        End If
                    Else
                        FnChangeColValues("evOprtnTag", Action, False)
                        ProcExecuteAction()

                        FnChangeColValues("evOprtnTag", ViewState.Item("PreTBAction"), False)
                    End If
            End Select


            ' Reached by every branch that does not exit early, including those that forward, so
            ' the tag and values set above are saved through AsgnEntColintoStorage and
            ' AsgnDsfldsintoSession at the end of each such call.
            AsgnEntColintoStorage()
            AsgnDsfldsintoSession()
        Catch
            ' A bare Throw rethrows the original exception with its stack trace intact. A failure
            ' in an audit call, a redirect or any Proc routine therefore reaches the caller
            ' unchanged, and the final save calls do not run.
            Throw
        End Try
    End Function

#End Region


#End Region
End Class
