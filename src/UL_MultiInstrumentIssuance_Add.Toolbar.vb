' Dispatches the page's toolbar commands. FnToolbarActions takes a one-letter action code and, for
' each one, writes an audit entry, updates the "evOprtnTag" operation tag and runs the matching
' Proc routine. When the current tag is "V" (the main view), most actions instead record the code
' in session, store the entity columns and dataset fields, and redirect to the add page. That
' redirect rebuilds its query string from values unpacked out of HdnPageQryStrVal. The tag held
' before the action is kept in ViewState, so Print and Execute can put it back afterwards. Entity
' columns and dataset fields are stored again on every path that does not exit early.
Imports System.Web.UI
Imports System.Web.UI.WebControls
Imports System.Web
Imports System.Web.Services

Imports WELNONO.CP
Imports System.Data.SqlClient
Imports System.Web.UI.HtmlControls
Imports System.Math
Imports System.Data.OleDb
Imports OM_CustInfo.WELNONO.OM_CustInfo


Partial Class UL_MultiInstrumentIssuance_Add
    Inherits System.Web.UI.Page

#Region "ToolBar Fns..."

    ''' <summary>
    ''' Routes a toolbar action code to its handler. No return type is declared and no value is
    ''' assigned, so callers get Nothing. When blnFrmShowMsg is True, every audit insert below is
    ''' skipped while the rest of the flow stays the same.
    ''' </summary>
    Private Function FnToolbarActions(ByVal Action As String, Optional ByVal blnFrmShowMsg As Boolean = False)

        Try


            If blnFrmShowMsg = False And Right((FnRtnColValue("evOprtnTag")), 1) = Action Then
            End If
            ' Saves the last character of the operation tag before any branch changes it. Print
            ' and Execute read it back to restore the tag. For example, a tag ending in "M" saves
            ' "M", Print switches the tag to "P", and the tag then returns to "M".
            Me.ViewState("PreTBAction") = Right((FnRtnColValue("evOprtnTag")), 1)
            ' Positions 1 to 4 of the hidden query-string value hold MID, SCR, MPT and ACR. They
            ' are used to rebuild the redirect URL for the add page. Position 1 is also passed to
            ' every audit insert.
            Dim strMID As String = FnRetPageHdnVal(HdnPageQryStrVal.Value, 1)
            Dim strSCR As String = FnRetPageHdnVal(HdnPageQryStrVal.Value, 2)
            Dim strMPT As String = FnRetPageHdnVal(HdnPageQryStrVal.Value, 3)
            Dim strACR As String = FnRetPageHdnVal(HdnPageQryStrVal.Value, 4)

            ' An action code not listed below matches no Case. It then skips auditing and tag
            ' changes and only runs the storage calls after End Select.
            Select Case Action
                Case "F"  'Fwd Transferring the selected data from one screen to another with out altering the data

                    If blnFrmShowMsg = False Then
                        ' Every case records the same audit fields and differs only in its final
                        ' label. The date is formatted with the application-wide
                        ' Global_asax.DateFormat.
                        objAudTrl.FnCallFrmUIInsertAudit(Session("UNQID"), "Screen", Session("evUsrId"), FnRetPageHdnVal(HdnPageQryStrVal.Value, 1), Format(Now.Date, Global_asax.DateFormat), "Draft")
                    End If

                    ' On the main view page the action is not handled here. The page switches to
                    ' the add page, and the action is carried along in session.
                    If FnRtnColValue("evOprtnTag") = "V" Then
                        ' The session key joins the screen code with "CALLED". For example, a
                        ' screen code "X" stores "F" under "XCALLED", which records which toolbar
                        ' action preceded the redirect.
                        Session.Add(strSCR & "CALLED", "F")
                        FnChangeColValues("evOprtnTag", Action)
                        ' The entity columns and dataset fields are stored before redirecting, so
                        ' the values the user sees are saved in storage and session before the
                        ' page changes.
                        Call AsgnEntColintoStorage()
                        Call AsgnDsfldsintoSession()

                        ' Child pages keep the extra CHILD=YES parameter so the add page opens in
                        ' child mode. Otherwise the URL is the same.
                        If IsChildPage Then
                            ' Redirect is called with endResponse False, so execution continues.
                            ' The Select ends and the storage calls after it run a second time
                            ' before the response finishes.
                            Response.Redirect(StrAddPageName & "?ACR=" & strACR & "&MID=" & strMID & "&SCR=" & strSCR & "&MPT=" & strMPT & "&SCRTYP=" & StrScrType & "&CHILD=YES", False)
                        Else
                            Response.Redirect(StrAddPageName & "?ACR=" & strACR & "&MID=" & strMID & "&SCR=" & strSCR & "&MPT=" & strMPT & "&SCRTYP=" & StrScrType, False)
                        End If

                    Else
                        ' Draft and Confirm are the only cases that pass True as the third
                        ' argument to FnChangeColValues. Every other tag change uses the
                        ' two-argument form.
                        FnChangeColValues("evOprtnTag", Action, True)
                        Call ProcDraftAction()
                    End If


                ' View never redirects. It is the only case besides Print that skips the "V"
                ' check, and it always sets the tag and opens the main page.
                Case "V"  'View Opening the Main Page
                    If blnFrmShowMsg = False Then
                        objAudTrl.FnCallFrmUIInsertAudit(Session("UNQID"), "Screen", Session("evUsrId"), FnRetPageHdnVal(HdnPageQryStrVal.Value, 1), Format(Now.Date, Global_asax.DateFormat), "View")
                    End If
                    FnChangeColValues("evOprtnTag", Action)
                    Call ProcMainPgOpenAction()
                ' Delete, New, Modify, Approval, Reject, History, GetDraft, GetUnauthorised and
                ' Execute all follow the same shape as Draft. On "V" they record the code, store
                ' state and redirect. Otherwise they set the tag and run their Proc routine.
                Case "D"  'Ddelete Deleting the data of a Instrument Nature
                    If blnFrmShowMsg = False Then
                        objAudTrl.FnCallFrmUIInsertAudit(Session("UNQID"), "Screen", Session("evUsrId"), FnRetPageHdnVal(HdnPageQryStrVal.Value, 1), Format(Now.Date, Global_asax.DateFormat), "Delete")
                    End If
                    If FnRtnColValue("evOprtnTag") = "V" Then
                        Session.Add(strSCR & "CALLED", "D")
                        FnChangeColValues("evOprtnTag", Action)

                        Call AsgnEntColintoStorage()
                        Call AsgnDsfldsintoSession()

                        If IsChildPage Then
                            Response.Redirect(StrAddPageName & "?ACR=" & strACR & "&MID=" & strMID & "&SCR=" & strSCR & "&MPT=" & strMPT & "&SCRTYP=" & StrScrType & "&CHILD=YES", False)
                        Else
                            Response.Redirect(StrAddPageName & "?ACR=" & strACR & "&MID=" & strMID & "&SCR=" & strSCR & "&MPT=" & strMPT & "&SCRTYP=" & StrScrType, False)
                        End If
                    Else
                        ' The tag is set before ProcDeleteAction runs, so the handler sees "D" as
                        ' the current operation.
                        FnChangeColValues("evOprtnTag", Action)
                        Call ProcDeleteAction()
                    End If

                Case "N"  'New Resetting the Page for a new Instrument Nature
                    If blnFrmShowMsg = False Then
                        objAudTrl.FnCallFrmUIInsertAudit(Session("UNQID"), "Screen", Session("evUsrId"), FnRetPageHdnVal(HdnPageQryStrVal.Value, 1), Format(Now.Date, Global_asax.DateFormat), "Add")
                    End If
                    If FnRtnColValue("evOprtnTag") = "V" Then
                        Session.Add(strSCR & "CALLED", "N")
                        FnChangeColValues("evOprtnTag", Action)

                        Call AsgnEntColintoStorage()
                        Call AsgnDsfldsintoSession()

                        If IsChildPage Then
                            Response.Redirect(StrAddPageName & "?ACR=" & strACR & "&MID=" & strMID & "&SCR=" & strSCR & "&MPT=" & strMPT & "&SCRTYP=" & StrScrType & "&CHILD=YES", False)
                        Else
                            Response.Redirect(StrAddPageName & "?ACR=" & strACR & "&MID=" & strMID & "&SCR=" & strSCR & "&MPT=" & strMPT & "&SCRTYP=" & StrScrType, False)
                        End If
                    Else
                        ' The tag is set to "N" before ProcAddAction resets the page for a new
                        ' entry.
                        FnChangeColValues("evOprtnTag", Action)
                        Call ProcAddAction()
                    End If
                Case "M"  'Modification Modifying one of the data of Intruments Nature 
                    If blnFrmShowMsg = False Then
                        objAudTrl.FnCallFrmUIInsertAudit(Session("UNQID"), "Screen", Session("evUsrId"), FnRetPageHdnVal(HdnPageQryStrVal.Value, 1), Format(Now.Date, Global_asax.DateFormat), "Modify")
                    End If
                    If FnRtnColValue("evOprtnTag") = "V" Then
                        Session.Add(strSCR & "CALLED", "M")
                        FnChangeColValues("evOprtnTag", Action)

                        Call AsgnEntColintoStorage()
                        Call AsgnDsfldsintoSession()
                        If IsChildPage Then
                            Response.Redirect(StrAddPageName & "?ACR=" & strACR & "&MID=" & strMID & "&SCR=" & strSCR & "&MPT=" & strMPT & "&SCRTYP=" & StrScrType & "&CHILD=YES", False)
                        Else
                            Response.Redirect(StrAddPageName & "?ACR=" & strACR & "&MID=" & strMID & "&SCR=" & strSCR & "&MPT=" & strMPT & "&SCRTYP=" & StrScrType, False)
                        End If

                    Else
                        ' The tag is set to "M" before ProcEditAction runs, so edit handling sees
                        ' the modify state.
                        FnChangeColValues("evOprtnTag", Action)
                        Call ProcEditAction()
                    End If

                ' Cancel has its own flow. On the main view, a non-child page redirects and exits
                ' at once, which skips the final storage calls. A child page changes the tag and
                ' stores state, but it does not redirect and falls through to the child branch
                ' below.
                Case "Z"  'Cancel For Closing the  Page opened Newly or for Editing.

                    If blnFrmShowMsg = False Then
                        objAudTrl.FnCallFrmUIInsertAudit(Session("UNQID"), "Screen", Session("evUsrId"), FnRetPageHdnVal(HdnPageQryStrVal.Value, 1), Format(Now.Date, Global_asax.DateFormat), "Cancel")
                    End If
                    If FnRtnColValue("evOprtnTag") = "V" Then
                        Session.Add(strSCR & "CALLED", "Z")
                        FnChangeColValues("evOprtnTag", Action)
                        Call AsgnEntColintoStorage()
                        Call AsgnDsfldsintoSession()
                        ' Only non-child pages redirect here, so the URL never carries CHILD=YES.
                        If Not IsChildPage Then
                            Response.Redirect(StrAddPageName & "?ACR=" & strACR & "&MID=" & strMID & "&SCR=" & strSCR & "&MPT=" & strMPT & "&SCRTYP=" & StrScrType, False)
                            ' Exit Function inside Try leaves without reaching the storage calls
                            ' after End Select. Those calls already ran just above.
                            Exit Function
                        End If
                    End If
                    ' This branch runs after the view-page block, or directly when the tag was not
                    ' "V". A child page goes back to its parent through ProcBtnUp and sets the
                    ' BtnTriggered session flag, then exits without the final storage. A child
                    ' page that was not on the view also keeps its current tag.
                    If IsChildPage Then
                        Call ProcBtnUp()
                        ' The session flag is set after ProcBtnUp has run.
                        Session("BtnTriggered") = "BtnUp"
                        Exit Function
                    Else
                        ' Only non-child pages switch the tag to "Z" and run the normal cancel
                        ' routine.
                        FnChangeColValues("evOprtnTag", Action)
                        Call ProcCancelAction()
                    End If

                Case "C"  'Conform Executing the changes related to the data opened and saving the data
                    If blnFrmShowMsg = False Then
                        objAudTrl.FnCallFrmUIInsertAudit(Session("UNQID"), "Screen", Session("evUsrId"), FnRetPageHdnVal(HdnPageQryStrVal.Value, 1), Format(Now.Date, Global_asax.DateFormat), "Confirm")
                    End If
                    If FnRtnColValue("evOprtnTag") = "V" Then
                        Session.Add(strSCR & "CALLED", "C")
                        FnChangeColValues("evOprtnTag", Action)
                        Call AsgnEntColintoStorage()
                        Call AsgnDsfldsintoSession()
                        If IsChildPage Then
                            Response.Redirect(StrAddPageName & "?ACR=" & strACR & "&MID=" & strMID & "&SCR=" & strSCR & "&MPT=" & strMPT & "&SCRTYP=" & StrScrType & "&CHILD=YES", False)
                        Else
                            Response.Redirect(StrAddPageName & "?ACR=" & strACR & "&MID=" & strMID & "&SCR=" & strSCR & "&MPT=" & strMPT & "&SCRTYP=" & StrScrType, False)
                        End If

                    Else

                        ' The third argument is True, as in the Draft case, before
                        ' ProcConfirmAction saves the changes.
                        FnChangeColValues("evOprtnTag", Action, True)
                        Call ProcConfirmAction()
                    End If

                Case "A"  'Approval Authorising  the data aafter modification or saving the record (Benefull) only to go on screen.
                    If blnFrmShowMsg = False Then
                        objAudTrl.FnCallFrmUIInsertAudit(Session("UNQID"), "Screen", Session("evUsrId"), FnRetPageHdnVal(HdnPageQryStrVal.Value, 1), Format(Now.Date, Global_asax.DateFormat), "Approval")
                    End If
                    If FnRtnColValue("evOprtnTag") = "V" Then
                        Session.Add(strSCR & "CALLED", "A")
                        FnChangeColValues("evOprtnTag", Action)
                        Call AsgnEntColintoStorage()
                        Call AsgnDsfldsintoSession()
                        If IsChildPage Then
                            Response.Redirect(StrAddPageName & "?ACR=" & strACR & "&MID=" & strMID & "&SCR=" & strSCR & "&MPT=" & strMPT & "&SCRTYP=" & StrScrType & "&CHILD=YES", False)
                        Else
                            Response.Redirect(StrAddPageName & "?ACR=" & strACR & "&MID=" & strMID & "&SCR=" & strSCR & "&MPT=" & strMPT & "&SCRTYP=" & StrScrType, False)
                        End If

                    Else
                        ' The tag becomes "A" before ProcApprovalAction runs.
                        FnChangeColValues("evOprtnTag", Action)
                        Call ProcApprovalAction()
                    End If

                Case "R"  'Reject Canceling the changes done and rejecting the data.
                    If blnFrmShowMsg = False Then
                        objAudTrl.FnCallFrmUIInsertAudit(Session("UNQID"), "Screen", Session("evUsrId"), FnRetPageHdnVal(HdnPageQryStrVal.Value, 1), Format(Now.Date, Global_asax.DateFormat), "Reject")
                    End If
                    If FnRtnColValue("evOprtnTag") = "V" Then
                        Session.Add(strSCR & "CALLED", "R")
                        FnChangeColValues("evOprtnTag", Action)
                        Call AsgnEntColintoStorage()
                        Call AsgnDsfldsintoSession()
                        If IsChildPage Then
                            Response.Redirect(StrAddPageName & "?ACR=" & strACR & "&MID=" & strMID & "&SCR=" & strSCR & "&MPT=" & strMPT & "&SCRTYP=" & StrScrType & "&CHILD=YES", False)
                        Else
                            Response.Redirect(StrAddPageName & "?ACR=" & strACR & "&MID=" & strMID & "&SCR=" & strSCR & "&MPT=" & strMPT & "&SCRTYP=" & StrScrType, False)
                        End If
                    Else
                        ' The tag becomes "R" before ProcRejectAction runs.
                        FnChangeColValues("evOprtnTag", Action)
                        Call ProcRejectAction()
                    End If

                ' Off the main view, Clear runs ProcClearAction without changing the operation
                ' tag, so the page stays in its current mode.
                Case "L"  'Clear Clering all the objects on the text boxes 
                    If blnFrmShowMsg = False Then
                        objAudTrl.FnCallFrmUIInsertAudit(Session("UNQID"), "Screen", Session("evUsrId"), FnRetPageHdnVal(HdnPageQryStrVal.Value, 1), Format(Now.Date, Global_asax.DateFormat), "Clear")
                    End If
                    If FnRtnColValue("evOprtnTag") = "V" Then
                        Session.Add(strSCR & "CALLED", "L")
                        FnChangeColValues("evOprtnTag", Action)
                        Call AsgnEntColintoStorage()
                        Call AsgnDsfldsintoSession()
                        If IsChildPage Then
                            Response.Redirect(StrAddPageName & "?ACR=" & strACR & "&MID=" & strMID & "&SCR=" & strSCR & "&MPT=" & strMPT & "&SCRTYP=" & StrScrType & "&CHILD=YES", False)
                        Else
                            Response.Redirect(StrAddPageName & "?ACR=" & strACR & "&MID=" & strMID & "&SCR=" & strSCR & "&MPT=" & strMPT & "&SCRTYP=" & StrScrType, False)
                        End If
                    Else
                        Call ProcClearAction()
                    End If

                ' Print runs from any mode with no redirect. The tag is set to "P" only while
                ' ProcPrintAction runs.
                Case "P"  'print Printing the data
                    If blnFrmShowMsg = False Then
                        objAudTrl.FnCallFrmUIInsertAudit(Session("UNQID"), "Screen", Session("evUsrId"), FnRetPageHdnVal(HdnPageQryStrVal.Value, 1), Format(Now.Date, Global_asax.DateFormat), "Print")
                    End If
                    FnChangeColValues("evOprtnTag", Action)
                    Call ProcPrintAction()

                    ' Restores the tag saved at the top of the function. Without this, the page
                    ' would stay in "P" mode after printing.
                    FnChangeColValues("evOprtnTag", Me.ViewState("PreTBAction"))

                Case "H"  'GetHistory This is display the history of changes for a particular record base on its key 
                    If blnFrmShowMsg = False Then
                        objAudTrl.FnCallFrmUIInsertAudit(Session("UNQID"), "Screen", Session("evUsrId"), FnRetPageHdnVal(HdnPageQryStrVal.Value, 1), Format(Now.Date, Global_asax.DateFormat), "History")
                    End If
                    If FnRtnColValue("evOprtnTag") = "V" Then
                        Session.Add(strSCR & "CALLED", "H")
                        FnChangeColValues("evOprtnTag", Action)
                        Call AsgnEntColintoStorage()
                        Call AsgnDsfldsintoSession()
                        If IsChildPage Then
                            Response.Redirect(StrAddPageName & "?ACR=" & strACR & "&MID=" & strMID & "&SCR=" & strSCR & "&MPT=" & strMPT & "&SCRTYP=" & StrScrType & "&CHILD=YES", False)
                        Else
                            Response.Redirect(StrAddPageName & "?ACR=" & strACR & "&MID=" & strMID & "&SCR=" & strSCR & "&MPT=" & strMPT & "&SCRTYP=" & StrScrType, False)
                        End If
                    Else
                        ' The tag becomes "H" before ProcGetHistoryAction runs.
                        FnChangeColValues("evOprtnTag", Action)
                        Call ProcGetHistoryAction()
                    End If


                Case "G" 'Draft Type Draft Type selected previougly by the user for a particular transaction is loaded onto the Screen
                    If blnFrmShowMsg = False Then
                        objAudTrl.FnCallFrmUIInsertAudit(Session("UNQID"), "Screen", Session("evUsrId"), FnRetPageHdnVal(HdnPageQryStrVal.Value, 1), Format(Now.Date, Global_asax.DateFormat), "GetDraft")
                    End If
                    If FnRtnColValue("evOprtnTag") = "V" Then
                        Session.Add(strSCR & "CALLED", "G")
                        FnChangeColValues("evOprtnTag", Action)
                        Call AsgnEntColintoStorage()
                        Call AsgnDsfldsintoSession()
                        If IsChildPage Then
                            Response.Redirect(StrAddPageName & "?ACR=" & strACR & "&MID=" & strMID & "&SCR=" & strSCR & "&MPT=" & strMPT & "&SCRTYP=" & StrScrType & "&CHILD=YES", False)
                        Else
                            Response.Redirect(StrAddPageName & "?ACR=" & strACR & "&MID=" & strMID & "&SCR=" & strSCR & "&MPT=" & strMPT & "&SCRTYP=" & StrScrType, False)
                        End If
                    Else
                        ' The tag becomes "G" before ProcGetDraftAction loads the saved draft.
                        FnChangeColValues("evOprtnTag", Action)
                        Call ProcGetDraftAction()
                    End If

                Case "U" 'Getting Authorised On clicking this all the unauthorised Records are to be loaded
                    If blnFrmShowMsg = False Then
                        objAudTrl.FnCallFrmUIInsertAudit(Session("UNQID"), "Screen", Session("evUsrId"), FnRetPageHdnVal(HdnPageQryStrVal.Value, 1), Format(Now.Date, Global_asax.DateFormat), "GetUnauthorised")
                    End If
                    If FnRtnColValue("evOprtnTag") = "V" Then
                        Session.Add(strSCR & "CALLED", "U")
                        FnChangeColValues("evOprtnTag", Action)
                        Call AsgnEntColintoStorage()
                        Call AsgnDsfldsintoSession()
                        If IsChildPage Then
                            Response.Redirect(StrAddPageName & "?ACR=" & strACR & "&MID=" & strMID & "&SCR=" & strSCR & "&MPT=" & strMPT & "&SCRTYP=" & StrScrType & "&CHILD=YES", False)
                        Else
                            Response.Redirect(StrAddPageName & "?ACR=" & strACR & "&MID=" & strMID & "&SCR=" & strSCR & "&MPT=" & strMPT & "&SCRTYP=" & StrScrType, False)
                        End If
                    Else
                        ' The tag becomes "U" before ProcGetUnauthorised runs.
                        FnChangeColValues("evOprtnTag", Action)
                        Call ProcGetUnauthorised()
                    End If

                Case "E"  'Execute  Executing the query resulted in Getting Authorised

                    If blnFrmShowMsg = False Then
                        objAudTrl.FnCallFrmUIInsertAudit(Session("UNQID"), "Screen", Session("evUsrId"), FnRetPageHdnVal(HdnPageQryStrVal.Value, 1), Format(Now.Date, Global_asax.DateFormat), "Execute")
                    End If
                    If FnRtnColValue("evOprtnTag") = "V" Then
                        Session.Add(strSCR & "CALLED", "E")
                        FnChangeColValues("evOprtnTag", Action)
                        Call AsgnEntColintoStorage()
                        Call AsgnDsfldsintoSession()
                        If IsChildPage Then
                            Response.Redirect(StrAddPageName & "?ACR=" & strACR & "&MID=" & strMID & "&SCR=" & strSCR & "&MPT=" & strMPT & "&SCRTYP=" & StrScrType & "&CHILD=YES", False)
                        Else
                            Response.Redirect(StrAddPageName & "?ACR=" & strACR & "&MID=" & strMID & "&SCR=" & strSCR & "&MPT=" & strMPT & "&SCRTYP=" & StrScrType, False)
                        End If

                    Else
                        ' Execute sets "E" only while ProcExecuteAction runs and then restores the
                        ' earlier tag, the same way Print does.
                        FnChangeColValues("evOprtnTag", Action)
                        Call ProcExecuteAction()
                        FnChangeColValues("evOprtnTag", Me.ViewState("PreTBAction"))
                    End If

            End Select
            ' Runs on every path that did not exit early, including the redirect paths, so the
            ' entity columns and dataset fields in storage and session match the page after each
            ' action.
            Call AsgnEntColintoStorage()
            Call AsgnDsfldsintoSession()

        Catch
            ' Rethrows the original exception unchanged. Callers are responsible for handling any
            ' failure from the handlers or redirects.
            Throw
        End Try

    End Function

#End Region


End Class
