' Dispatches the page's toolbar commands, each a one-letter action code, to the page's matching
' Proc routines. The current operation tag, read with FnRtnColValue and written with
' FnChangeColValues on "evOprtnTag", picks the path. While the tag is "V", most actions store the
' requested code in session, save the entity and dataset fields, and redirect to StrAddPageName,
' rebuilding the query string from HdnPageQryStrVal. Otherwise the tag is set and the action's
' routine runs on this request. Every case writes an audit row first unless the caller passes
' True, and the fields are saved again after the Select unless an early Exit Function skips that.
Option Strict Off
Option Explicit On

Imports System
Imports System.Web
Imports System.Web.Security
Imports System.Web.UI
Imports System.Web.UI.WebControls
Imports System.Web.UI.WebControls.WebControl
Imports System.Web.UI.HtmlControls
Imports System.Data.SqlClient
Imports System.Math
Imports TTDateWeb
Imports TTDateWeb.EN
Imports WELNONO.EN


Imports Microsoft.Win32

Partial Public Class UL_Purchase_Add
    Inherits System.Web.UI.Page

#Region "Start of ToolBar Action Procedure"

    ''' <summary>
    ''' Action is the one-letter code; passing blnFrmShowMsg as True only suppresses the audit rows.
    ''' The function declares no return type and sets no return value, so under Option Strict Off it
    ''' returns Nothing as Object and callers should not rely on its result.
    ''' </summary>
    Private Function FnToolbarActions(ByVal Action As String, Optional ByVal blnFrmShowMsg As Boolean = False)

        Try
            If blnFrmShowMsg = False And Right(FnRtnColValue("evOprtnTag"), 1) = Action Then ' Avoid double click
            End If

            ' End of If Block

            ViewState("PreTBAction") = Right(FnRtnColValue("evOprtnTag"), 1)
            ' Before this, the last character of the current tag was saved in
            ' ViewState("PreTBAction") so Print and Execute can put it back afterwards. The hidden
            ' field's values are read by position: piece 1 is MID, 2 is SCR, 3 is MPT and 4 is
            ' ACR, so keep this order if the field's layout changes.
            Dim strMID As String = FnRetPageHdnVal(HdnPageQryStrVal.Value, 1)
            Dim strScr As String = FnRetPageHdnVal(HdnPageQryStrVal.Value, 2)
            Dim strMPT As String = FnRetPageHdnVal(HdnPageQryStrVal.Value, 3)
            Dim strACR As String = FnRetPageHdnVal(HdnPageQryStrVal.Value, 4)

            ' An Action that matches no Case writes no audit row and runs no routine; only the
            ' save calls after the Select run.
            Select Case Action
                Case "F" ' Draft
                    If blnFrmShowMsg = False Then
                        ' Each audit row carries the session's UNQID and evUsrId, the same MID
                        ' piece as strMID, today's date formatted with Global_asax.DateFormat, and
                        ' a label naming the action.
                        objAudTrl.FnCallFrmUIInsertAudit(Session("UNQID"), "Screen", Session("evUsrId"), FnRetPageHdnVal(HdnPageQryStrVal.Value, 1), Format(Now.Date, Global_asax.DateFormat), "Draft")
                    End If
                    ' This "V" test is the gate every redirecting case uses: from view mode the
                    ' action is handed to the add page by redirect, and in any other mode its
                    ' routine runs here.
                    If FnRtnColValue("evOprtnTag") = "V" Then
                        ' The key is the SCR value plus "CALLED", for example "S1CALLED" holding
                        ' "F" when strScr is "S1". Session.Add replaces an existing value under
                        ' the same key, so a later action overwrites an earlier one.
                        Session.Add(strScr & "CALLED", "F")
                        FnChangeColValues("evOprtnTag", Action) ' Line Added Here to Avoid Double Click
                        ' Line Added Here to Avoid Double Click
                        AsgnEntColintoStorage()

                        ' The entity columns and dataset fields are saved before redirecting,
                        ' after the tag has been changed.
                        AsgnDsfldsintoSession()
                        If IsChildPage Then
                            ' The redirect passes False, so the response is not ended and
                            ' execution goes on to the save calls after the Select. With strACR
                            ' "a", strMID "m", strScr "S1" and strMPT "p", the query is
                            ' "?ACR=a&MID=m&SCR=S1&MPT=p&SCRTYP=" plus StrScrType, with
                            ' "&CHILD=YES" added for a child page.
                            Response.Redirect(StrAddPageName & "?ACR=" & strACR & "&MID=" & strMID & "&SCR=" & strScr & "&MPT=" & strMPT & "&SCRTYP=" & StrScrType & "&CHILD=YES", False)
                        Else
                            Response.Redirect(StrAddPageName & "?ACR=" & strACR & "&MID=" & strMID & "&SCR=" & strScr & "&MPT=" & strMPT & "&SCRTYP=" & StrScrType, False)
                        End If
                    Else
                        ' Draft and Confirm are the only cases that pass True as the third
                        ' argument to FnChangeColValues.
                        FnChangeColValues("evOprtnTag", Action, True)
                        ProcDraftAction()
                    End If
                ' View has no redirect branch: it always sets the tag to "V" and reopens the main
                ' page through ProcMainPgOpenAction on this request.
                Case "V" 'View
                    If blnFrmShowMsg = False Then
                        objAudTrl.FnCallFrmUIInsertAudit(Session("UNQID"), "Screen", Session("evUsrId"), FnRetPageHdnVal(HdnPageQryStrVal.Value, 1), Format(Now.Date, Global_asax.DateFormat), "View")
                    End If


                    FnChangeColValues("evOprtnTag", Action)
                    ProcMainPgOpenAction()
                ' The Delete case follows the same pattern: redirect with "D" from view mode,
                ' otherwise set the tag and call ProcDeleteAction.
                Case "D"
                    If blnFrmShowMsg = False Then
                        objAudTrl.FnCallFrmUIInsertAudit(Session("UNQID"), "Screen", Session("evUsrId"), FnRetPageHdnVal(HdnPageQryStrVal.Value, 1), Format(Now.Date, Global_asax.DateFormat), "Delete")
                    End If
                    If FnRtnColValue("evOprtnTag") = "V" Then
                        Session.Add(strScr & "CALLED", "D")
                        FnChangeColValues("evOprtnTag", Action) ' Line Added Here to Avoid Double Click
                        ' Line Added Here to Avoid Double Click
                        AsgnEntColintoStorage()

                        AsgnDsfldsintoSession()
                        If IsChildPage Then
                            Response.Redirect(StrAddPageName & "?ACR=" & strACR & "&MID=" & strMID & "&SCR=" & strScr & "&MPT=" & strMPT & "&SCRTYP=" & StrScrType & "&CHILD=YES", False)
                        Else
                            Response.Redirect(StrAddPageName & "?ACR=" & strACR & "&MID=" & strMID & "&SCR=" & strScr & "&MPT=" & strMPT & "&SCRTYP=" & StrScrType, False)
                        End If
                    Else
                        FnChangeColValues("evOprtnTag", Action)
                        ProcDeleteAction()
                    End If
                Case "N"  'New
                    ' This exact text match on the product ID box runs before the audit call and
                    ' in both modes, so cboCategory is enabled whether or not the page then
                    ' redirects.
                    If TXTPrdID.Text = "880" Then cboCategory.Enabled = True

                    If blnFrmShowMsg = False Then
                        objAudTrl.FnCallFrmUIInsertAudit(Session("UNQID"), "Screen", Session("evUsrId"), FnRetPageHdnVal(HdnPageQryStrVal.Value, 1), Format(Now.Date, Global_asax.DateFormat), "Add")
                    End If
                    ' The same view-mode handoff as Draft, with "N" recorded; outside view mode
                    ' ProcAddAction runs with the tag set to "N".
                    If FnRtnColValue("evOprtnTag") = "V" Then
                        Session.Add(strScr & "CALLED", "N")
                        FnChangeColValues("evOprtnTag", Action) ' Line Added Here to Avoid Double Click
                        ' Line Added Here to Avoid Double Click
                        AsgnEntColintoStorage()

                        AsgnDsfldsintoSession()
                        If IsChildPage Then
                            Response.Redirect(StrAddPageName & "?ACR=" & strACR & "&MID=" & strMID & "&SCR=" & strScr & "&MPT=" & strMPT & "&SCRTYP=" & StrScrType & "&CHILD=YES", False)
                        Else
                            Response.Redirect(StrAddPageName & "?ACR=" & strACR & "&MID=" & strMID & "&SCR=" & strScr & "&MPT=" & strMPT & "&SCRTYP=" & StrScrType, False)
                        End If
                    Else
                        FnChangeColValues("evOprtnTag", Action)
                        ProcAddAction()
                    End If
                ' Modify hands off from view mode like the other actions, and otherwise calls
                ' ProcEditAction with the tag set to "M".
                Case "M"  'Modify
                    If blnFrmShowMsg = False Then
                        objAudTrl.FnCallFrmUIInsertAudit(Session("UNQID"), "Screen", Session("evUsrId"), FnRetPageHdnVal(HdnPageQryStrVal.Value, 1), Format(Now.Date, Global_asax.DateFormat), "Modify")
                    End If
                    If FnRtnColValue("evOprtnTag") = "V" Then
                        Session.Add(strScr & "CALLED", "M")

                        FnChangeColValues("evOprtnTag", Action) ' Line Added Here to Avoid Double Click
                        ' Line Added Here to Avoid Double Click

                        AsgnEntColintoStorage()

                        AsgnDsfldsintoSession()
                        If IsChildPage Then
                            Response.Redirect(StrAddPageName & "?ACR=" & strACR & "&MID=" & strMID & "&SCR=" & strScr & "&MPT=" & strMPT & "&SCRTYP=" & StrScrType & "&CHILD=YES", False)
                        Else
                            Response.Redirect(StrAddPageName & "?ACR=" & strACR & "&MID=" & strMID & "&SCR=" & strScr & "&MPT=" & strMPT & "&SCRTYP=" & StrScrType, False)
                        End If
                    Else
                        FnChangeColValues("evOprtnTag", Action)
                        ProcEditAction()
                    End If
                ' Cancel differs from the other cases: what happens depends both on view mode and
                ' on whether the page is a child page.
                Case "Z"  'Cancel
                    If blnFrmShowMsg = False Then
                        objAudTrl.FnCallFrmUIInsertAudit(Session("UNQID"), "Screen", Session("evUsrId"), FnRetPageHdnVal(HdnPageQryStrVal.Value, 1), Format(Now.Date, Global_asax.DateFormat), "Cancel")
                    End If
                    If FnRtnColValue("evOprtnTag") = "V" Then
                        Session.Add(strScr & "CALLED", "Z")

                        FnChangeColValues("evOprtnTag", Action) ' Line Added Here to Avoid Double Click
                        ' Line Added Here to Avoid Double Click

                        AsgnEntColintoStorage()

                        AsgnDsfldsintoSession()
                        ' Only a non-child page redirects here. It exits at once, skipping the
                        ' save calls after the Select, which is harmless because they have just
                        ' been run.
                        If Not IsChildPage Then
                            Response.Redirect(StrAddPageName & "?ACR=" & strACR & "&MID=" & strMID & "&SCR=" & strScr & "&MPT=" & strMPT & "&SCRTYP=" & StrScrType, False)
                            Exit Function
                        End If
                    End If
                    ' A child page always lands here, whether or not it was in view mode. It calls
                    ' ProcBtnUp, marks Session("BtnTriggered") as "BtnUp" and exits, so the save
                    ' calls after the Select do not run. In view mode the tag is already "Z" and
                    ' the fields were saved above.
                    If IsChildPage Then
                        ProcBtnUp()
                        Session("BtnTriggered") = "BtnUp"
                        Exit Function
                    Else
                        ' Only a non-child page that is not in view mode reaches ProcCancelAction,
                        ' with the tag set to "Z".
                        FnChangeColValues("evOprtnTag", Action)
                        ProcCancelAction()
                    End If
                ' Confirm passes True to FnChangeColValues in its non-view branch, like Draft.
                Case "C"  'Confirm
                    If blnFrmShowMsg = False Then
                        objAudTrl.FnCallFrmUIInsertAudit(Session("UNQID"), "Screen", Session("evUsrId"), FnRetPageHdnVal(HdnPageQryStrVal.Value, 1), Format(Now.Date, Global_asax.DateFormat), "Confirm")
                    End If
                    If FnRtnColValue("evOprtnTag") = "V" Then
                        Session.Add(strScr & "CALLED", "C")

                        FnChangeColValues("evOprtnTag", Action) ' Line Added Here to Avoid Double Click
                        ' Line Added Here to Avoid Double Click

                        AsgnEntColintoStorage()

                        AsgnDsfldsintoSession()
                        If IsChildPage Then
                            Response.Redirect(StrAddPageName & "?ACR=" & strACR & "&MID=" & strMID & "&SCR=" & strScr & "&MPT=" & strMPT & "&SCRTYP=" & StrScrType & "&CHILD=YES", False)
                        Else
                            Response.Redirect(StrAddPageName & "?ACR=" & strACR & "&MID=" & strMID & "&SCR=" & strScr & "&MPT=" & strMPT & "&SCRTYP=" & StrScrType, False)
                        End If
                    Else
                        FnChangeColValues("evOprtnTag", Action, True)
                        ProcConfirmAction()
                    End If
                ' Approval and Reject below use the standard handoff, calling ProcApprovalAction
                ' or ProcRejectAction when not in view mode.
                Case "A" ' Approval
                    If blnFrmShowMsg = False Then
                        objAudTrl.FnCallFrmUIInsertAudit(Session("UNQID"), "Screen", Session("evUsrId"), FnRetPageHdnVal(HdnPageQryStrVal.Value, 1), Format(Now.Date, Global_asax.DateFormat), "Approval")
                    End If
                    If FnRtnColValue("evOprtnTag") = "V" Then
                        Session.Add(strScr & "CALLED", "A")

                        FnChangeColValues("evOprtnTag", Action) ' Line Added Here to Avoid Double Click
                        ' Line Added Here to Avoid Double Click

                        AsgnEntColintoStorage()

                        AsgnDsfldsintoSession()
                        If IsChildPage Then
                            Response.Redirect(StrAddPageName & "?ACR=" & strACR & "&MID=" & strMID & "&SCR=" & strScr & "&MPT=" & strMPT & "&SCRTYP=" & StrScrType & "&CHILD=YES", False)
                        Else
                            Response.Redirect(StrAddPageName & "?ACR=" & strACR & "&MID=" & strMID & "&SCR=" & strScr & "&MPT=" & strMPT & "&SCRTYP=" & StrScrType, False)
                        End If
                    Else
                        FnChangeColValues("evOprtnTag", Action)
                        ProcApprovalAction()
                    End If

                Case "R"  'Reject
                    If blnFrmShowMsg = False Then
                        objAudTrl.FnCallFrmUIInsertAudit(Session("UNQID"), "Screen", Session("evUsrId"), FnRetPageHdnVal(HdnPageQryStrVal.Value, 1), Format(Now.Date, Global_asax.DateFormat), "Reject")
                    End If
                    If FnRtnColValue("evOprtnTag") = "V" Then
                        Session.Add(strScr & "CALLED", "R")

                        FnChangeColValues("evOprtnTag", Action) ' Line Added Here to Avoid Double Click
                        ' Line Added Here to Avoid Double Click

                        AsgnEntColintoStorage()

                        AsgnDsfldsintoSession()
                        If IsChildPage Then
                            Response.Redirect(StrAddPageName & "?ACR=" & strACR & "&MID=" & strMID & "&SCR=" & strScr & "&MPT=" & strMPT & "&SCRTYP=" & StrScrType & "&CHILD=YES", False)
                        Else
                            Response.Redirect(StrAddPageName & "?ACR=" & strACR & "&MID=" & strMID & "&SCR=" & strScr & "&MPT=" & strMPT & "&SCRTYP=" & StrScrType, False)
                        End If
                    Else
                        FnChangeColValues("evOprtnTag", Action)
                        ProcRejectAction()
                    End If
                ' Clear changes the tag only in its view-mode branch.
                Case "L" 'Clear

                    If blnFrmShowMsg = False Then
                        objAudTrl.FnCallFrmUIInsertAudit(Session("UNQID"), "Screen", Session("evUsrId"), FnRetPageHdnVal(HdnPageQryStrVal.Value, 1), Format(Now.Date, Global_asax.DateFormat), "Clear")
                    End If

                    If FnRtnColValue("evOprtnTag") = "V" Then
                        Session.Add(strScr & "CALLED", "L")

                        FnChangeColValues("evOprtnTag", Action) ' Line Added Here to Avoid Double Click
                        ' Line Added Here to Avoid Double Click

                        AsgnEntColintoStorage()

                        AsgnDsfldsintoSession()
                        If IsChildPage Then
                            Response.Redirect(StrAddPageName & "?ACR=" & strACR & "&MID=" & strMID & "&SCR=" & strScr & "&MPT=" & strMPT & "&SCRTYP=" & StrScrType & "&CHILD=YES", False)
                        Else
                            Response.Redirect(StrAddPageName & "?ACR=" & strACR & "&MID=" & strMID & "&SCR=" & strScr & "&MPT=" & strMPT & "&SCRTYP=" & StrScrType, False)
                        End If
                    Else
                        ' The tag is left as it was, so ProcClearAction runs under whatever
                        ' operation was in progress.
                        ProcClearAction()
                    End If

                ' Print has no view-mode check and never redirects. It runs on this request in
                ' every mode and afterwards puts the previous tag back.
                Case "P" 'Print
                    If blnFrmShowMsg = False Then
                        objAudTrl.FnCallFrmUIInsertAudit(Session("UNQID"), "Screen", Session("evUsrId"), FnRetPageHdnVal(HdnPageQryStrVal.Value, 1), Format(Now.Date, Global_asax.DateFormat), "Print")
                    End If
                    FnChangeColValues("evOprtnTag", Action)
                    ProcPrintAction()

                    ' This restores the value saved before the Select. For example, a tag of "M"
                    ' is saved as "M", becomes "P" while printing and is set back to "M", so
                    ' printing does not change the page's mode. Only the last character was saved,
                    ' so a longer tag comes back as that one character.
                    FnChangeColValues("evOprtnTag", ViewState("PreTBAction"))

                ' Get History, Get Draft and Get Unauthorised List below use the standard
                ' view-mode handoff with codes "H", "G" and "U".
                Case "H" 'Get History
                    If blnFrmShowMsg = False Then
                        objAudTrl.FnCallFrmUIInsertAudit(Session("UNQID"), "Screen", Session("evUsrId"), FnRetPageHdnVal(HdnPageQryStrVal.Value, 1), Format(Now.Date, Global_asax.DateFormat), "History")
                    End If
                    If FnRtnColValue("evOprtnTag") = "V" Then
                        Session.Add(strScr & "CALLED", "H")

                        FnChangeColValues("evOprtnTag", Action) ' Line Added Here to Avoid Double Click
                        ' Line Added Here to Avoid Double Click

                        AsgnEntColintoStorage()

                        AsgnDsfldsintoSession()
                        If IsChildPage Then
                            Response.Redirect(StrAddPageName & "?ACR=" & strACR & "&MID=" & strMID & "&SCR=" & strScr & "&MPT=" & strMPT & "&SCRTYP=" & StrScrType & "&CHILD=YES", False)
                        Else
                            Response.Redirect(StrAddPageName & "?ACR=" & strACR & "&MID=" & strMID & "&SCR=" & strScr & "&MPT=" & strMPT & "&SCRTYP=" & StrScrType, False)
                        End If
                    Else
                        FnChangeColValues("evOprtnTag", Action)
                        ProcGetHistoryAction()
                    End If
                Case "G" 'Get Draft
                    If blnFrmShowMsg = False Then
                        objAudTrl.FnCallFrmUIInsertAudit(Session("UNQID"), "Screen", Session("evUsrId"), FnRetPageHdnVal(HdnPageQryStrVal.Value, 1), Format(Now.Date, Global_asax.DateFormat), "GetDraft")
                    End If

                    If FnRtnColValue("evOprtnTag") = "V" Then
                        Session.Add(strScr & "CALLED", "G")

                        FnChangeColValues("evOprtnTag", Action) ' Line Added Here to Avoid Double Click
                        ' Line Added Here to Avoid Double Click

                        AsgnEntColintoStorage()

                        AsgnDsfldsintoSession()
                        If IsChildPage Then
                            Response.Redirect(StrAddPageName & "?ACR=" & strACR & "&MID=" & strMID & "&SCR=" & strScr & "&MPT=" & strMPT & "&SCRTYP=" & StrScrType & "&CHILD=YES", False)
                        Else
                            Response.Redirect(StrAddPageName & "?ACR=" & strACR & "&MID=" & strMID & "&SCR=" & strScr & "&MPT=" & strMPT & "&SCRTYP=" & StrScrType, False)
                        End If
                    Else
                        FnChangeColValues("evOprtnTag", Action)
                        ProcGetDraftAction()
                    End If
                ' Outside view mode this calls ProcGetUnauthorised with the tag set to "U".
                Case "U" 'Get Unauthorised List
                    If blnFrmShowMsg = False Then
                        objAudTrl.FnCallFrmUIInsertAudit(Session("UNQID"), "Screen", Session("evUsrId"), FnRetPageHdnVal(HdnPageQryStrVal.Value, 1), Format(Now.Date, Global_asax.DateFormat), "GetUnauthorised")
                    End If
                    If FnRtnColValue("evOprtnTag") = "V" Then
                        Session.Add(strScr & "CALLED", "U")

                        FnChangeColValues("evOprtnTag", Action) ' Line Added Here to Avoid Double Click
                        ' Line Added Here to Avoid Double Click

                        AsgnEntColintoStorage()

                        AsgnDsfldsintoSession()
                        If IsChildPage Then
                            Response.Redirect(StrAddPageName & "?ACR=" & strACR & "&MID=" & strMID & "&SCR=" & strScr & "&MPT=" & strMPT & "&SCRTYP=" & StrScrType & "&CHILD=YES", False)
                        Else
                            Response.Redirect(StrAddPageName & "?ACR=" & strACR & "&MID=" & strMID & "&SCR=" & strScr & "&MPT=" & strMPT & "&SCRTYP=" & StrScrType, False)
                        End If
                    Else
                        FnChangeColValues("evOprtnTag", Action)
                        ProcGetUnauthorised()
                    End If
                ' Execute hands off from view mode like the others, but outside view mode it
                ' restores the previous tag after running, as Print does.
                Case "E" ' Execute
                    If blnFrmShowMsg = False Then
                        objAudTrl.FnCallFrmUIInsertAudit(Session("UNQID"), "Screen", Session("evUsrId"), FnRetPageHdnVal(HdnPageQryStrVal.Value, 1), Format(Now.Date, Global_asax.DateFormat), "Execute")
                    End If
                    If FnRtnColValue("evOprtnTag") = "V" Then
                        Session.Add(strScr & "CALLED", "E")

                        FnChangeColValues("evOprtnTag", Action) ' Line Added Here to Avoid Double Click
                        ' Line Added Here to Avoid Double Click

                        AsgnEntColintoStorage()

                        AsgnDsfldsintoSession()
                        If IsChildPage Then
                            Response.Redirect(StrAddPageName & "?ACR=" & strACR & "&MID=" & strMID & "&SCR=" & strScr & "&MPT=" & strMPT & "&SCRTYP=" & StrScrType & "&CHILD=YES", False)
                        Else
                            Response.Redirect(StrAddPageName & "?ACR=" & strACR & "&MID=" & strMID & "&SCR=" & strScr & "&MPT=" & strMPT & "&SCRTYP=" & StrScrType, False)
                        End If
                    Else
                        FnChangeColValues("evOprtnTag", Action)
                        ProcExecuteAction()

                        ' The tag returns to the value it had before Execute, so ProcExecuteAction
                        ' does not leave the page in "E" mode.
                        FnChangeColValues("evOprtnTag", ViewState("PreTBAction"))
                    End If
            End Select
            ' These save calls run after every case that does not exit early, including the
            ' redirecting ones, because their redirects do not end the response. Any field changes
            ' made by the Proc routines are saved here.
            AsgnEntColintoStorage()

            AsgnDsfldsintoSession()
        Catch
            ' The bare Throw rethrows the original exception with its stack trace, so all error
            ' handling is left to the caller.
            Throw
        End Try
    End Function
#End Region
End Class
