' Runs one toolbar action, given as a single letter, for the purchase screen and records it in the
' audit trail. Before anything changes, it saves the last character of the current evOprtnTag
' value and reads four values from HdnPageQryStrVal. When the current tag is exactly "V", most
' actions do not run here: the code stores a "CALLED" marker in session, switches the tag, saves
' state and redirects to StrAddPageName. Otherwise it switches the tag and calls that action's
' Proc routine. After the Select, AsgnEntColintoStorage and AsgnDsfldsintoSession run again,
' except on the paths that use Exit Function.
Imports System.Web.UI
Imports System.Web.UI.WebControls
Imports System.Web.HttpContext
Imports System.Web
Imports System
Imports System.Data.SqlClient
Imports System.Web.Script.Serialization
Imports System.Web.Services
Imports System.Web.UI.Page
Imports System.Web.Configuration
Imports VB = Microsoft.VisualBasic
Imports WELNONOFRW

Partial Class UL_Purchase_Add_1
    Inherits System.Web.UI.Page

#Disable Warning BC42105 ' Function doesn't return a value on all code paths
    Private Function FnToolbarActions(ByVal Action As String, Optional ByVal blnFrmShowMsg As Boolean = False)
        Try
            If blnFrmShowMsg = False And VB.Right(FnRtnColValue("evOprtnTag"), 1) = Action Then
            End If
            ' Saved before any case changes the tag so that P and E can put it back afterwards.
            ' For example, a tag of "M" stores "M" here.
            Me.ViewState("PreTBAction") = VB.Right(FnRtnColValue("evOprtnTag"), 1)
            ' The four values come from HdnPageQryStrVal by position 1 to 4 and go back out in
            ' each redirect as MID, SCR, MPT and ACR. strScrName is also the prefix of the session
            ' "CALLED" key.
            Dim strMnuId As String = FnRetPageHdnVal(Me.HdnPageQryStrVal.Value, 1)
            Dim strScrName As String = FnRetPageHdnVal(Me.HdnPageQryStrVal.Value, 2)
            Dim strScrMPT As String = FnRetPageHdnVal(Me.HdnPageQryStrVal.Value, 3)
            Dim strACR As String = FnRetPageHdnVal(Me.HdnPageQryStrVal.Value, 4)
            ' An Action letter with no matching case runs no branch, but it still reaches the two
            ' storage calls after End Select.
            Select Case Action
                Case "F"
                    ' Each case writes the same audit record and changes only its label ("Draft"
                    ' here). The date is today's date formatted with Global_asax.DateFormat, and
                    ' the menu id is read again from position 1.
                    If blnFrmShowMsg = False Then objAudTrl.FnCallFrmUIInsertAudit(Session("UNQID"), "Screen", Session("evUsrId"), FnRetPageHdnVal(Me.HdnPageQryStrVal.Value, 1), Format(Now.Date, Global_asax.DateFormat), "Draft")
                    If FnRtnColValue("evOprtnTag") = "V" Then
                        ' For screen name "PO", the key is "POCALLED" with value "F". Session.Add
                        ' replaces any earlier value under that key, so the latest action wins.
                        Session.Add(strScrName & "CALLED", "F")
                        Call FnChangeColValues("evOprtnTag", Action)
                        ' Entity columns and dataset fields are written out before the redirect so
                        ' the requested add page can pick them up.
                        Call AsgnEntColintoStorage()
                        Call AsgnDsfldsintoSession()
                        ' A child page keeps the CHILD=YES marker in the URL. Apart from that
                        ' marker, both redirects build identical query strings.
                        If IsChildPage Then
                            ' Passing False to Redirect does not end the response, so execution
                            ' continues to End Select and the storage calls run a second time.
                            Response.Redirect(StrAddPageName & "?ACR=" & strACR & "&MID=" & strMnuId & "&SCR=" & strScrName & "&MPT=" & strScrMPT & "&SCRTYP=" & StrScrType & "&CHILD=YES", False)
                        Else
                            Response.Redirect(StrAddPageName & "?ACR=" & strACR & "&MID=" & strMnuId & "&SCR=" & strScrName & "&MPT=" & strScrMPT & "&SCRTYP=" & StrScrType, False)
                        End If

                    Else
                        ' F and C are the only cases that pass True as the third argument to
                        ' FnChangeColValues. All other cases use the two-argument form.
                        Call FnChangeColValues("evOprtnTag", Action, True)

                        ' Not in view mode, so the draft is handled on this page rather than
                        ' through a redirect.
                        Call ProcDraftAction()

                    End If
                ' V never redirects. It always sets the tag to "V" and calls ProcMainPgOpenAction,
                ' which makes it the state that the other cases test for.
                Case "V"
                    If blnFrmShowMsg = False Then objAudTrl.FnCallFrmUIInsertAudit(Session("UNQID"), "Screen", Session("evUsrId"), FnRetPageHdnVal(Me.HdnPageQryStrVal.Value, 1), Format(Now.Date, Global_asax.DateFormat), "View")
                    Call FnChangeColValues("evOprtnTag", Action)

                    Call ProcMainPgOpenAction()

                ' D follows the F pattern: it redirects from "V" and otherwise calls
                ' ProcDeleteAction.
                Case "D"
                    If blnFrmShowMsg = False Then objAudTrl.FnCallFrmUIInsertAudit(Session("UNQID"), "Screen", Session("evUsrId"), FnRetPageHdnVal(Me.HdnPageQryStrVal.Value, 1), Format(Now.Date, Global_asax.DateFormat), "Delete")
                    If FnRtnColValue("evOprtnTag") = "V" Then
                        Session.Add(strScrName & "CALLED", "D")
                        Call FnChangeColValues("evOprtnTag", Action)
                        Call AsgnEntColintoStorage()
                        Call AsgnDsfldsintoSession()
                        If IsChildPage Then
                            Response.Redirect(StrAddPageName & "?ACR=" & strACR & "&MID=" & strMnuId & "&SCR=" & strScrName & "&MPT=" & strScrMPT & "&SCRTYP=" & StrScrType & "&CHILD=YES", False)
                        Else
                            Response.Redirect(StrAddPageName & "?ACR=" & strACR & "&MID=" & strMnuId & "&SCR=" & strScrName & "&MPT=" & strScrMPT & "&SCRTYP=" & StrScrType, False)
                        End If

                    Else
                        Call FnChangeColValues("evOprtnTag", Action)

                        Call ProcDeleteAction()
                    End If

                ' N follows the same pattern and ends in ProcAddAction.
                Case "N"
                    If blnFrmShowMsg = False Then objAudTrl.FnCallFrmUIInsertAudit(Session("UNQID"), "Screen", Session("evUsrId"), FnRetPageHdnVal(Me.HdnPageQryStrVal.Value, 1), Format(Now.Date, Global_asax.DateFormat), "Add")
                    If FnRtnColValue("evOprtnTag") = "V" Then
                        Session.Add(strScrName & "CALLED", "N")
                        Call FnChangeColValues("evOprtnTag", Action)
                        Call AsgnEntColintoStorage()
                        Call AsgnDsfldsintoSession()
                        If IsChildPage Then
                            Response.Redirect(StrAddPageName & "?ACR=" & strACR & "&MID=" & strMnuId & "&SCR=" & strScrName & "&MPT=" & strScrMPT & "&SCRTYP=" & StrScrType & "&CHILD=YES", False)
                        Else
                            Response.Redirect(StrAddPageName & "?ACR=" & strACR & "&MID=" & strMnuId & "&SCR=" & strScrName & "&MPT=" & strScrMPT & "&SCRTYP=" & StrScrType, False)
                        End If

                    Else
                        Call FnChangeColValues("evOprtnTag", Action)

                        Call ProcAddAction()
                    End If

                ' M follows the same pattern and ends in ProcEditAction.
                Case "M"
                    If blnFrmShowMsg = False Then objAudTrl.FnCallFrmUIInsertAudit(Session("UNQID"), "Screen", Session("evUsrId"), FnRetPageHdnVal(Me.HdnPageQryStrVal.Value, 1), Format(Now.Date, Global_asax.DateFormat), "Modify")
                    If FnRtnColValue("evOprtnTag") = "V" Then
                        Session.Add(strScrName & "CALLED", "M")
                        Call FnChangeColValues("evOprtnTag", Action)
                        Call AsgnEntColintoStorage()
                        Call AsgnDsfldsintoSession()
                        If IsChildPage Then
                            Response.Redirect(StrAddPageName & "?ACR=" & strACR & "&MID=" & strMnuId & "&SCR=" & strScrName & "&MPT=" & strScrMPT & "&SCRTYP=" & StrScrType & "&CHILD=YES", False)
                        Else
                            Response.Redirect(StrAddPageName & "?ACR=" & strACR & "&MID=" & strMnuId & "&SCR=" & strScrName & "&MPT=" & strScrMPT & "&SCRTYP=" & StrScrType, False)
                        End If

                    Else
                        Call FnChangeColValues("evOprtnTag", Action)

                        Call ProcEditAction()

                    End If
                ' Z breaks the shared pattern. When the tag is "V" on a non-child page, it
                ' redirects and exits at once. On a child page, it changes the tag and saves state
                ' but does not redirect, then continues to the child check below.
                Case "Z"
                    If blnFrmShowMsg = False Then objAudTrl.FnCallFrmUIInsertAudit(Session("UNQID"), "Screen", Session("evUsrId"), FnRetPageHdnVal(Me.HdnPageQryStrVal.Value, 1), Format(Now.Date, Global_asax.DateFormat), "Cancel")
                    If FnRtnColValue("evOprtnTag") = "V" Then
                        Session.Add(strScrName & "CALLED", "Z")
                        Call FnChangeColValues("evOprtnTag", Action)
                        Call AsgnEntColintoStorage()
                        Call AsgnDsfldsintoSession()
                        If Not IsChildPage Then
                            Response.Redirect(StrAddPageName & "?ACR=" & strACR & "&MID=" & strMnuId & "&SCR=" & strScrName & "&MPT=" & strScrMPT & "&SCRTYP=" & StrScrType, False)
                            Exit Function
                        End If

                    End If
                    ' A child page always takes this branch, even when it came through the "V"
                    ' block, so ProcCancelAction never runs for a child. Exiting here also skips
                    ' the final storage calls.
                    If IsChildPage Then
                        Call ProcBtnUp()
                        ' Set after ProcBtnUp returns, so that routine itself sees the earlier
                        ' BtnTriggered value.
                        Session("BtnTriggered") = "BtnUp"
                        Exit Function
                    Else
                        ' Only a non-child page reaches this point. The tag was not "V" to begin
                        ' with, so no redirect has been started.
                        Call FnChangeColValues("evOprtnTag", Action)
                        Call ProcCancelAction()

                    End If

                ' C mirrors F, including the True third argument, and calls ProcConfirmAction.
                Case "C"
                    If blnFrmShowMsg = False Then objAudTrl.FnCallFrmUIInsertAudit(Session("UNQID"), "Screen", Session("evUsrId"), FnRetPageHdnVal(Me.HdnPageQryStrVal.Value, 1), Format(Now.Date, Global_asax.DateFormat), "Confirm")
                    If FnRtnColValue("evOprtnTag") = "V" Then
                        Session.Add(strScrName & "CALLED", "C")
                        Call FnChangeColValues("evOprtnTag", Action)
                        Call AsgnEntColintoStorage()
                        Call AsgnDsfldsintoSession()
                        If IsChildPage Then
                            Response.Redirect(StrAddPageName & "?ACR=" & strACR & "&MID=" & strMnuId & "&SCR=" & strScrName & "&MPT=" & strScrMPT & "&SCRTYP=" & StrScrType & "&CHILD=YES", False)
                        Else
                            Response.Redirect(StrAddPageName & "?ACR=" & strACR & "&MID=" & strMnuId & "&SCR=" & strScrName & "&MPT=" & strScrMPT & "&SCRTYP=" & StrScrType, False)
                        End If

                    Else
                        Call FnChangeColValues("evOprtnTag", Action, True)

                        Call ProcConfirmAction()

                    End If

                ' A follows the redirect-or-run pattern and ends in ProcApprovalAction.
                Case "A"
                    If blnFrmShowMsg = False Then objAudTrl.FnCallFrmUIInsertAudit(Session("UNQID"), "Screen", Session("evUsrId"), FnRetPageHdnVal(Me.HdnPageQryStrVal.Value, 1), Format(Now.Date, Global_asax.DateFormat), "Approval")
                    If FnRtnColValue("evOprtnTag") = "V" Then
                        Session.Add(strScrName & "CALLED", "A")
                        Call FnChangeColValues("evOprtnTag", Action)
                        Call AsgnEntColintoStorage()
                        Call AsgnDsfldsintoSession()
                        If IsChildPage Then
                            Response.Redirect(StrAddPageName & "?ACR=" & strACR & "&MID=" & strMnuId & "&SCR=" & strScrName & "&MPT=" & strScrMPT & "&SCRTYP=" & StrScrType & "&CHILD=YES", False)
                        Else
                            Response.Redirect(StrAddPageName & "?ACR=" & strACR & "&MID=" & strMnuId & "&SCR=" & strScrName & "&MPT=" & strScrMPT & "&SCRTYP=" & StrScrType, False)
                        End If

                    Else
                        Call FnChangeColValues("evOprtnTag", Action)
                        Call ProcApprovalAction()
                    End If

                ' R follows the same pattern and ends in ProcRejectAction.
                Case "R"
                    If blnFrmShowMsg = False Then objAudTrl.FnCallFrmUIInsertAudit(Session("UNQID"), "Screen", Session("evUsrId"), FnRetPageHdnVal(Me.HdnPageQryStrVal.Value, 1), Format(Now.Date, Global_asax.DateFormat), "Reject")
                    If FnRtnColValue("evOprtnTag") = "V" Then
                        Session.Add(strScrName & "CALLED", "R")
                        Call FnChangeColValues("evOprtnTag", Action)
                        Call AsgnEntColintoStorage()
                        Call AsgnDsfldsintoSession()
                        If IsChildPage Then
                            Response.Redirect(StrAddPageName & "?ACR=" & strACR & "&MID=" & strMnuId & "&SCR=" & strScrName & "&MPT=" & strScrMPT & "&SCRTYP=" & StrScrType & "&CHILD=YES", False)
                        Else
                            Response.Redirect(StrAddPageName & "?ACR=" & strACR & "&MID=" & strMnuId & "&SCR=" & strScrName & "&MPT=" & strScrMPT & "&SCRTYP=" & StrScrType, False)
                        End If

                    Else
                        Call FnChangeColValues("evOprtnTag", Action)
                        Call ProcRejectAction()

                    End If
                ' L follows the redirect-or-run pattern for "V".
                Case "L"
                    If blnFrmShowMsg = False Then objAudTrl.FnCallFrmUIInsertAudit(Session("UNQID"), "Screen", Session("evUsrId"), FnRetPageHdnVal(Me.HdnPageQryStrVal.Value, 1), Format(Now.Date, Global_asax.DateFormat), "Clear")
                    If FnRtnColValue("evOprtnTag") = "V" Then
                        Session.Add(strScrName & "CALLED", "L")
                        Call FnChangeColValues("evOprtnTag", Action)
                        Call AsgnEntColintoStorage()
                        Call AsgnDsfldsintoSession()
                        If IsChildPage Then
                            Response.Redirect(StrAddPageName & "?ACR=" & strACR & "&MID=" & strMnuId & "&SCR=" & strScrName & "&MPT=" & strScrMPT & "&SCRTYP=" & StrScrType & "&CHILD=YES", False)
                        Else
                            Response.Redirect(StrAddPageName & "?ACR=" & strACR & "&MID=" & strMnuId & "&SCR=" & strScrName & "&MPT=" & strScrMPT & "&SCRTYP=" & StrScrType, False)
                        End If

                    Else
                        ' Unlike the other cases, this branch leaves evOprtnTag unchanged, so
                        ' ProcClearAction runs under the previous operation tag.
                        Call ProcClearAction()
                    End If

                ' P never redirects and always runs on this page, whatever the current tag is.
                Case "P"
                    If blnFrmShowMsg = False Then objAudTrl.FnCallFrmUIInsertAudit(Session("UNQID"), "Screen", Session("evUsrId"), FnRetPageHdnVal(Me.HdnPageQryStrVal.Value, 1), Format(Now.Date, Global_asax.DateFormat), "Print")
                    ' The tag is "P" only while ProcPrintAction runs, so code inside it that reads
                    ' the tag sees printing.
                    Call FnChangeColValues("evOprtnTag", Action)
                    Call ProcPrintAction()
                    Call FnChangeColValues("evOprtnTag", Me.ViewState("PreTBAction"))

                ' H follows the redirect-or-run pattern and ends in ProcGetHistoryAction.
                Case "H"
                    If blnFrmShowMsg = False Then objAudTrl.FnCallFrmUIInsertAudit(Session("UNQID"), "Screen", Session("evUsrId"), FnRetPageHdnVal(Me.HdnPageQryStrVal.Value, 1), Format(Now.Date, Global_asax.DateFormat), "History")
                    If FnRtnColValue("evOprtnTag") = "V" Then
                        Session.Add(strScrName & "CALLED", "H")
                        Call FnChangeColValues("evOprtnTag", Action)
                        Call AsgnEntColintoStorage()
                        Call AsgnDsfldsintoSession()
                        If IsChildPage Then
                            Response.Redirect(StrAddPageName & "?ACR=" & strACR & "&MID=" & strMnuId & "&SCR=" & strScrName & "&MPT=" & strScrMPT & "&SCRTYP=" & StrScrType & "&CHILD=YES", False)
                        Else
                            Response.Redirect(StrAddPageName & "?ACR=" & strACR & "&MID=" & strMnuId & "&SCR=" & strScrName & "&MPT=" & strScrMPT & "&SCRTYP=" & StrScrType, False)
                        End If

                    Else
                        Call FnChangeColValues("evOprtnTag", Action)
                        Call ProcGetHistoryAction()
                    End If

                ' G follows the same pattern and ends in ProcGetDraftAction.
                Case "G"
                    If blnFrmShowMsg = False Then objAudTrl.FnCallFrmUIInsertAudit(Session("UNQID"), "Screen", Session("evUsrId"), FnRetPageHdnVal(Me.HdnPageQryStrVal.Value, 1), Format(Now.Date, Global_asax.DateFormat), "GetDraft")
                    If FnRtnColValue("evOprtnTag") = "V" Then
                        Session.Add(strScrName & "CALLED", "G")
                        Call FnChangeColValues("evOprtnTag", Action)
                        Call AsgnEntColintoStorage()
                        Call AsgnDsfldsintoSession()
                        If IsChildPage Then
                            Response.Redirect(StrAddPageName & "?ACR=" & strACR & "&MID=" & strMnuId & "&SCR=" & strScrName & "&MPT=" & strScrMPT & "&SCRTYP=" & StrScrType & "&CHILD=YES", False)
                        Else
                            Response.Redirect(StrAddPageName & "?ACR=" & strACR & "&MID=" & strMnuId & "&SCR=" & strScrName & "&MPT=" & strScrMPT & "&SCRTYP=" & StrScrType, False)
                        End If

                    Else
                        Call FnChangeColValues("evOprtnTag", Action)
                        Call ProcGetDraftAction()
                    End If

                ' U follows the same pattern and ends in ProcGetUnauthorised.
                Case "U"
                    If blnFrmShowMsg = False Then objAudTrl.FnCallFrmUIInsertAudit(Session("UNQID"), "Screen", Session("evUsrId"), FnRetPageHdnVal(Me.HdnPageQryStrVal.Value, 1), Format(Now.Date, Global_asax.DateFormat), "GetUnauthorised")
                    If FnRtnColValue("evOprtnTag") = "V" Then
                        Session.Add(strScrName & "CALLED", "U")
                        Call FnChangeColValues("evOprtnTag", Action)
                        Call AsgnEntColintoStorage()
                        Call AsgnDsfldsintoSession()
                        If IsChildPage Then
                            Response.Redirect(StrAddPageName & "?ACR=" & strACR & "&MID=" & strMnuId & "&SCR=" & strScrName & "&MPT=" & strScrMPT & "&SCRTYP=" & StrScrType & "&CHILD=YES", False)
                        Else
                            Response.Redirect(StrAddPageName & "?ACR=" & strACR & "&MID=" & strMnuId & "&SCR=" & strScrName & "&MPT=" & strScrMPT & "&SCRTYP=" & StrScrType, False)
                        End If

                    Else
                        Call FnChangeColValues("evOprtnTag", Action)
                        Call ProcGetUnauthorised()
                    End If

                ' E follows the redirect-or-run pattern. On this page it also restores the
                ' previous tag, as P does.
                Case "E"
                    If blnFrmShowMsg = False Then objAudTrl.FnCallFrmUIInsertAudit(Session("UNQID"), "Screen", Session("evUsrId"), FnRetPageHdnVal(Me.HdnPageQryStrVal.Value, 1), Format(Now.Date, Global_asax.DateFormat), "Execute")
                    If FnRtnColValue("evOprtnTag") = "V" Then
                        Session.Add(strScrName & "CALLED", "E")
                        Call FnChangeColValues("evOprtnTag", Action)
                        Call AsgnEntColintoStorage()
                        Call AsgnDsfldsintoSession()
                        If IsChildPage Then
                            Response.Redirect(StrAddPageName & "?ACR=" & strACR & "&MID=" & strMnuId & "&SCR=" & strScrName & "&MPT=" & strScrMPT & "&SCRTYP=" & StrScrType & "&CHILD=YES", False)
                        Else
                            Response.Redirect(StrAddPageName & "?ACR=" & strACR & "&MID=" & strMnuId & "&SCR=" & strScrName & "&MPT=" & strScrMPT & "&SCRTYP=" & StrScrType, False)
                        End If

                    Else
                        Call FnChangeColValues("evOprtnTag", Action)
                        Call ProcExecuteAction()
                        ' Only the non-"V" branch restores the tag. The redirect branch leaves it
                        ' as "E" for the requested page.
                        Call FnChangeColValues("evOprtnTag", Me.ViewState("PreTBAction"))

                    End If


            End Select
            ' Runs after every case except the Z exits. In the redirect branches, this is the
            ' second save of the same state.
            Call AsgnEntColintoStorage()
            Call AsgnDsfldsintoSession()
        Catch
            Throw
        End Try
    End Function

End Class
