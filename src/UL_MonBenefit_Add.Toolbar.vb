' Routes a toolbar action letter to the matching page handler, and first writes an audit record
' unless the call comes from a message prompt. The current operation tag, read through
' FnRtnColValue and set through FnChangeColValues, decides the path. While the tag is "V", most
' actions save the entered data, store the action letter in session under the screen id plus
' "CALLED", and redirect to the add page with the screen parameters taken from the hidden
' query-string field. Otherwise the tag is switched to the action and the handler runs in place on
' this page. Print and execute put the earlier tag back after their handler, and every path that
' does not exit early ends by saving entity columns and dataset fields again.
Imports TTdatatype.TTDateCopy
Imports System.Web.UI
Imports System.Web.UI.WebControls
Imports System.Web
Imports System
Imports System.Math
Imports Microsoft.VisualBasic
Imports TTsetng
Imports TTUtils
Imports CustomExceptions
Imports System.Web.Services ' For Web Services
Imports System.Web.Script.Services ' JSON Serialization
Imports System.Web.Script.Serialization ' JSON Serialization
Imports System.Web.UI.HtmlControls
Imports TTSession
Imports TTRsxData

Partial Class UL_MonBenefit_Add
    Inherits System.Web.UI.Page

#Region "Toolbar Button Click Events"

#Region "Crud Click Events"
    ''' <summary>
    ''' Action is a single letter. A letter that matches no case skips every branch and only runs
    ''' the two save calls after the Select. When blnFrmShowMsg is True, the audit insert is skipped
    ''' for every action, but the rest of the flow does not change.
    ''' </summary>
    Private Function FnToolbarActions(ByVal Action As String, Optional ByVal blnFrmShowMsg As Boolean = False) As Object
        Try
            Dim strScrId As String
            Dim strMPT As String
            Dim strMnuId As String
            Dim strACR As String
            ' Only the last character of the current tag is kept, in ViewState, so it lasts across
            ' postbacks. Print and execute read it back to restore the tag once their handler has
            ' run. For example, a tag of "M" stores "M".
            Me.ViewState("PreTBAction") = Right(FnRtnColValue("evOprtnTag"), 1)
            ' Positions 1 to 4 of the hidden field are read once here. They are reused in every
            ' redirect URL as MID, SCR, MPT and ACR respectively, and position 1 is also read
            ' again as the menu id for each audit row.
            strMnuId = FnRetPageHdnVal(HdnPageQryStrVal.Value, 1)
            strScrId = FnRetPageHdnVal(HdnPageQryStrVal.Value, 2)
            strMPT = FnRetPageHdnVal(HdnPageQryStrVal.Value, 3)
            strACR = FnRetPageHdnVal(HdnPageQryStrVal.Value, 4)
            ' Each case follows the same pattern: an optional audit, then either the view-mode
            ' redirect or the in-place handler. The cases differ in which ones skip the view
            ' check, which ones restore the tag, which ones pass True to FnChangeColValues, and
            ' how cancel treats child pages.
            Select Case Action
                Case "F"
                    ' The audit row records the session's unique id, the user id, the menu id and
                    ' today's date formatted with the application date format. It is labelled with
                    ' the action's name, here "Draft".
                    If blnFrmShowMsg = False Then
                        objAudTrl.FnCallFrmUIInsertAudit(Session("UNQID"), _
                                                         "Screen", _
                                                         Session("evUsrId"), _
                                                          FnRetPageHdnVal(HdnPageQryStrVal.Value, 1), _
                                                          Format(Now.Date, Global_asax.DateFormat), _
                          "Draft")
                    End If
                    ' In view mode the action does not run on this page. The tag is set to the
                    ' action letter, the current values are stored, and the request moves to the
                    ' add page.
                    If FnRtnColValue("evOprtnTag") = "V" Then
                        ' HttpSessionState.Add replaces an existing key, so repeated actions on
                        ' one screen keep only the latest letter. For example, SCR "ABC" gives the
                        ' key "ABCCALLED" with the value "F".
                        Session.Add(strScrId & "CALLED", "F")
                        FnChangeColValues("evOprtnTag", Action, False)
                        ' Both saves run before the redirect is issued. They run a second time
                        ' after the Select because the redirect does not end the request.
                        AsgnEntColintoStorage()
                        AsgnDsfldsintoSession()

                        ' The child and non-child redirects differ only in the trailing CHILD=YES
                        ' parameter. StrScrType is appended as SCRTYP in both.
                        If IsChildPage Then
                            ' Passing False to Response.Redirect lets the request continue instead
                            ' of raising ThreadAbortException. Control therefore comes back here
                            ' and reaches the saves after the Select.
                            Response.Redirect(StrAddPageName & "?ACR=" & strACR & "&MID=" & strMnuId & "&SCR=" & strScrId & "&MPT=" & strMPT & "&SCRTYP=" & StrScrType & "&CHILD=YES", False)
                        Else
                            Response.Redirect(StrAddPageName & "?ACR=" & strACR & "&MID=" & strMnuId & "&SCR=" & strScrId & "&MPT=" & strMPT & "&SCRTYP=" & StrScrType, False)
                        End If
                    Else
                        ' Draft passes True as the third argument to FnChangeColValues where most
                        ' cases pass False. Confirm does the same.
                        FnChangeColValues("evOprtnTag", Action, True)
                        ProcDraftAction()
                    End If
                ' View has no view-mode check and no redirect. It always sets the tag to "V" and
                ' runs ProcMainPgOpenAction in place.
                Case "V"
                    If blnFrmShowMsg = False Then
                        objAudTrl.FnCallFrmUIInsertAudit(Session("UNQID"), _
                                                         "Screen", _
                                                         Session("evUsrId"), _
                                                          FnRetPageHdnVal(HdnPageQryStrVal.Value, 1), _
                                                          Format(Now.Date, Global_asax.DateFormat), _
                          "View")
                    End If
                    FnChangeColValues("evOprtnTag", Action, False)
                    ProcMainPgOpenAction()
                ' Delete uses the same view-mode redirect as draft. Outside view mode it sets the
                ' tag to "D" with False and calls ProcDeleteAction.
                Case "D"

                    If blnFrmShowMsg = False Then
                        objAudTrl.FnCallFrmUIInsertAudit(Session("UNQID"), _
                                                         "Screen", _
                                                         Session("evUsrId"), _
                                                          FnRetPageHdnVal(HdnPageQryStrVal.Value, 1), _
                                                          Format(Now.Date, Global_asax.DateFormat), _
                          "Delete")
                    End If
                    If FnRtnColValue("evOprtnTag") = "V" Then
                        Session.Add(strScrId & "CALLED", "D")
                        FnChangeColValues("evOprtnTag", Action, False)
                        AsgnEntColintoStorage()
                        AsgnDsfldsintoSession()
                        If IsChildPage Then
                            Response.Redirect(StrAddPageName & "?ACR=" & strACR & "&MID=" & strMnuId & "&SCR=" & strScrId & "&MPT=" & strMPT & "&SCRTYP=" & StrScrType & "&CHILD=YES", False)
                        Else
                            Response.Redirect(StrAddPageName & "?ACR=" & strACR & "&MID=" & strMnuId & "&SCR=" & strScrId & "&MPT=" & strMPT & "&SCRTYP=" & StrScrType, False)
                        End If
                    Else
                        FnChangeColValues("evOprtnTag", Action, False)
                        ProcDeleteAction()
                    End If
                ' Add follows the same pattern. Outside view mode it sets the tag to "N" and calls
                ' ProcAddAction.
                Case "N"
                    If blnFrmShowMsg = False Then
                        objAudTrl.FnCallFrmUIInsertAudit(Session("UNQID"), _
                                                         "Screen", _
                                                         Session("evUsrId"), _
                                                          FnRetPageHdnVal(HdnPageQryStrVal.Value, 1), _
                                                          Format(Now.Date, Global_asax.DateFormat), _
                          "Add")
                    End If
                    If FnRtnColValue("evOprtnTag") = "V" Then
                        Session.Add(strScrId & "CALLED", "N")
                        FnChangeColValues("evOprtnTag", Action, False)
                        AsgnEntColintoStorage()
                        AsgnDsfldsintoSession()
                        If IsChildPage Then
                            Response.Redirect(StrAddPageName & "?ACR=" & strACR & "&MID=" & strMnuId & "&SCR=" & strScrId & "&MPT=" & strMPT & "&SCRTYP=" & StrScrType & "&CHILD=YES", False)
                        Else
                            Response.Redirect(StrAddPageName & "?ACR=" & strACR & "&MID=" & strMnuId & "&SCR=" & strScrId & "&MPT=" & strMPT & "&SCRTYP=" & StrScrType, False)
                        End If
                    Else
                        FnChangeColValues("evOprtnTag", Action, False)
                        ProcAddAction()
                    End If
                ' Modify follows the same pattern. Outside view mode it sets the tag to "M" and
                ' calls ProcEditAction.
                Case "M"


                    If blnFrmShowMsg = False Then
                        objAudTrl.FnCallFrmUIInsertAudit(Session("UNQID"), _
                                                         "Screen", _
                                                         Session("evUsrId"), _
                                                          FnRetPageHdnVal(HdnPageQryStrVal.Value, 1), _
                                                          Format(Now.Date, Global_asax.DateFormat), _
                          "Modify")
                    End If
                    If FnRtnColValue("evOprtnTag") = "V" Then
                        Session.Add(strScrId & "CALLED", "M")
                        FnChangeColValues("evOprtnTag", Action, False)
                        AsgnEntColintoStorage()
                        AsgnDsfldsintoSession()
                        If IsChildPage Then
                            Response.Redirect(StrAddPageName & "?ACR=" & strACR & "&MID=" & strMnuId & "&SCR=" & strScrId & "&MPT=" & strMPT & "&SCRTYP=" & StrScrType & "&CHILD=YES", False)
                        Else
                            Response.Redirect(StrAddPageName & "?ACR=" & strACR & "&MID=" & strMnuId & "&SCR=" & strScrId & "&MPT=" & strMPT & "&SCRTYP=" & StrScrType, False)
                        End If
                    Else
                        FnChangeColValues("evOprtnTag", Action, False)
                        ProcEditAction()

                    End If

                ' Cancel is the one case that splits on IsChildPage outside the redirect itself. A
                ' child page never reaches ProcCancelAction, and two of its paths leave through
                ' Exit Function.
                Case "Z"
                    If blnFrmShowMsg = False Then
                        objAudTrl.FnCallFrmUIInsertAudit(Session("UNQID"), _
                                                         "Screen", _
                                                         Session("evUsrId"), _
                                                          FnRetPageHdnVal(HdnPageQryStrVal.Value, 1), _
                                                          Format(Now.Date, Global_asax.DateFormat), _
                          "Cancel")
                    End If
                    If FnRtnColValue("evOprtnTag") = "V" Then
                        Session.Add(strScrId & "CALLED", "Z")
                        FnChangeColValues("evOprtnTag", Action, False)
                        AsgnEntColintoStorage()
                        AsgnDsfldsintoSession()
                        ' Only a non-child page redirects here. A child page in view mode has
                        ' already had its tag set to "Z" and its data saved, and it falls through
                        ' to the child handling below.
                        If Not IsChildPage Then
                            Response.Redirect(StrAddPageName & "?ACR=" & strACR & "&MID=" & strMnuId & "&SCR=" & strScrId & "&MPT=" & strMPT & "&SCRTYP=" & StrScrType, False)
                            ' Exit Function skips the two saves after the Select. They have just
                            ' run above, before the redirect.
                            Exit Function
                        End If
                    End If
                    ' A child page calls ProcBtnUp instead of the cancel handler, whatever the tag
                    ' was. If the tag was not "V", this branch leaves it unchanged.
                    If IsChildPage Then
                        ProcBtnUp()
                        ' The session flag is set after ProcBtnUp returns. The following Exit
                        ' Function skips the trailing saves, so a child page that was not in view
                        ' mode saves nothing here.
                        Session("BtnTriggered") = "BtnUp"
                        Exit Function
                    End If
                    ' Reached only by a non-child page whose tag was not "V".
                    FnChangeColValues("evOprtnTag", Action, False)
                    ProcCancelAction()
                ' Confirm follows the shared pattern. Outside view mode it sets the tag with True,
                ' as draft does, before calling ProcConfirmAction.
                Case "C"


                    If blnFrmShowMsg = False Then
                        objAudTrl.FnCallFrmUIInsertAudit(Session("UNQID"), _
                                                         "Screen", _
                                                         Session("evUsrId"), _
                                                          FnRetPageHdnVal(HdnPageQryStrVal.Value, 1), _
                                                          Format(Now.Date, Global_asax.DateFormat), _
                          "Confirm")
                    End If
                    If FnRtnColValue("evOprtnTag") = "V" Then
                        Session.Add(strScrId & "CALLED", "C")
                        FnChangeColValues("evOprtnTag", Action, False)
                        AsgnEntColintoStorage()
                        AsgnDsfldsintoSession()
                        If IsChildPage Then
                            Response.Redirect(StrAddPageName & "?ACR=" & strACR & "&MID=" & strMnuId & "&SCR=" & strScrId & "&MPT=" & strMPT & "&SCRTYP=" & StrScrType & "&CHILD=YES", False)
                        Else
                            Response.Redirect(StrAddPageName & "?ACR=" & strACR & "&MID=" & strMnuId & "&SCR=" & strScrId & "&MPT=" & strMPT & "&SCRTYP=" & StrScrType, False)
                        End If
                    Else
                        FnChangeColValues("evOprtnTag", Action, True)
                        ProcConfirmAction()
                    End If
                ' Approval follows the shared pattern. Outside view mode it sets the tag to "A"
                ' and calls ProcApprovalAction.
                Case "A"

                    If blnFrmShowMsg = False Then
                        objAudTrl.FnCallFrmUIInsertAudit(Session("UNQID"), _
                                                         "Screen", _
                                                         Session("evUsrId"), _
                                                          FnRetPageHdnVal(HdnPageQryStrVal.Value, 1), _
                                                          Format(Now.Date, Global_asax.DateFormat), _
                          "Approval")
                    End If
                    If FnRtnColValue("evOprtnTag") = "V" Then
                        Session.Add(strScrId & "CALLED", "A")
                        FnChangeColValues("evOprtnTag", Action, False)
                        AsgnEntColintoStorage()
                        AsgnDsfldsintoSession()
                        If IsChildPage Then
                            Response.Redirect(StrAddPageName & "?ACR=" & strACR & "&MID=" & strMnuId & "&SCR=" & strScrId & "&MPT=" & strMPT & "&SCRTYP=" & StrScrType & "&CHILD=YES", False)
                        Else
                            Response.Redirect(StrAddPageName & "?ACR=" & strACR & "&MID=" & strMnuId & "&SCR=" & strScrId & "&MPT=" & strMPT & "&SCRTYP=" & StrScrType, False)
                        End If
                    Else
                        FnChangeColValues("evOprtnTag", Action, False)
                        ProcApprovalAction()
                    End If
                ' Reject follows the shared pattern. Outside view mode it sets the tag to "R" and
                ' calls ProcRejectAction.
                Case "R"

                    If blnFrmShowMsg = False Then
                        objAudTrl.FnCallFrmUIInsertAudit(Session("UNQID"), _
                                                         "Screen", _
                                                         Session("evUsrId"), _
                                                          FnRetPageHdnVal(HdnPageQryStrVal.Value, 1), _
                                                          Format(Now.Date, Global_asax.DateFormat), _
                          "Reject")
                    End If
                    If FnRtnColValue("evOprtnTag") = "V" Then
                        Session.Add(strScrId & "CALLED", "R")
                        FnChangeColValues("evOprtnTag", Action, False)
                        AsgnEntColintoStorage()
                        AsgnDsfldsintoSession()
                        If IsChildPage Then
                            Response.Redirect(StrAddPageName & "?ACR=" & strACR & "&MID=" & strMnuId & "&SCR=" & strScrId & "&MPT=" & strMPT & "&SCRTYP=" & StrScrType & "&CHILD=YES", False)
                        Else
                            Response.Redirect(StrAddPageName & "?ACR=" & strACR & "&MID=" & strMnuId & "&SCR=" & strScrId & "&MPT=" & strMPT & "&SCRTYP=" & StrScrType, False)
                        End If
                    Else
                        FnChangeColValues("evOprtnTag", Action, False)
                        ProcRejectAction()
                    End If
                ' Clear redirects from view mode like the other cases, but its in-place branch
                ' differs, as noted below.
                Case "L"

                    If blnFrmShowMsg = False Then
                        objAudTrl.FnCallFrmUIInsertAudit(Session("UNQID"), _
                                                         "Screen", _
                                                         Session("evUsrId"), _
                                                          FnRetPageHdnVal(HdnPageQryStrVal.Value, 1), _
                                                          Format(Now.Date, Global_asax.DateFormat), _
                          "Clear")
                    End If
                    If FnRtnColValue("evOprtnTag") = "V" Then
                        Session.Add(strScrId & "CALLED", "L")
                        FnChangeColValues("evOprtnTag", Action, False)
                        AsgnEntColintoStorage()
                        AsgnDsfldsintoSession()
                        If IsChildPage Then
                            Response.Redirect(StrAddPageName & "?ACR=" & strACR & "&MID=" & strMnuId & "&SCR=" & strScrId & "&MPT=" & strMPT & "&SCRTYP=" & StrScrType & "&CHILD=YES", False)
                        Else
                            Response.Redirect(StrAddPageName & "?ACR=" & strACR & "&MID=" & strMnuId & "&SCR=" & strScrId & "&MPT=" & strMPT & "&SCRTYP=" & StrScrType, False)
                        End If
                    Else
                        ' Unlike every other in-place branch, clear does not call
                        ' FnChangeColValues. The tag keeps its previous value while
                        ' ProcClearAction runs.
                        ProcClearAction()
                    End If

                ' Print has no view-mode check and never redirects. It runs in place in every
                ' mode, and the tag reads "P" only while ProcPrintAction runs.
                Case "P"
                    If blnFrmShowMsg = False Then
                        objAudTrl.FnCallFrmUIInsertAudit(Session("UNQID"), _
                                                         "Screen", _
                                                         Session("evUsrId"), _
                                                          FnRetPageHdnVal(HdnPageQryStrVal.Value, 1), _
                                                          Format(Now.Date, Global_asax.DateFormat), _
                          "Print")
                    End If
                    FnChangeColValues("evOprtnTag", Action, False)
                    ProcPrintAction()
                    ' Restores the character saved at the top. For example, a tag of "M" becomes
                    ' "P" for the print and then returns to "M". Because only one character was
                    ' kept, a longer tag comes back as its last character.
                    FnChangeColValues("evOprtnTag", Me.ViewState("PreTBAction"), False)

                ' History follows the shared pattern. Outside view mode it sets the tag to "H" and
                ' calls ProcGetHistoryAction.
                Case "H"
                    If blnFrmShowMsg = False Then
                        objAudTrl.FnCallFrmUIInsertAudit(Session("UNQID"), _
                                                         "Screen", _
                                                         Session("evUsrId"), _
                                                          FnRetPageHdnVal(HdnPageQryStrVal.Value, 1), _
                                                          Format(Now.Date, Global_asax.DateFormat), _
                          "History")
                    End If
                    If FnRtnColValue("evOprtnTag") = "V" Then
                        Session.Add(strScrId & "CALLED", "H")
                        FnChangeColValues("evOprtnTag", Action, False)
                        AsgnEntColintoStorage()
                        AsgnDsfldsintoSession()
                        If IsChildPage Then
                            Response.Redirect(StrAddPageName & "?ACR=" & strACR & "&MID=" & strMnuId & "&SCR=" & strScrId & "&MPT=" & strMPT & "&SCRTYP=" & StrScrType & "&CHILD=YES", False)
                        Else
                            Response.Redirect(StrAddPageName & "?ACR=" & strACR & "&MID=" & strMnuId & "&SCR=" & strScrId & "&MPT=" & strMPT & "&SCRTYP=" & StrScrType, False)
                        End If
                    Else
                        FnChangeColValues("evOprtnTag", Action, False)
                        ProcGetHistoryAction()
                    End If

                ' Get-draft follows the shared pattern. Outside view mode it sets the tag to "G"
                ' and calls ProcGetDraftAction.
                Case "G"
                    If blnFrmShowMsg = False Then
                        objAudTrl.FnCallFrmUIInsertAudit(Session("UNQID"), _
                                                         "Screen", _
                                                         Session("evUsrId"), _
                                                          FnRetPageHdnVal(HdnPageQryStrVal.Value, 1), _
                                                          Format(Now.Date, Global_asax.DateFormat), _
                          "GetDraft")
                    End If
                    If FnRtnColValue("evOprtnTag") = "V" Then
                        Session.Add(strScrId & "CALLED", "G")
                        FnChangeColValues("evOprtnTag", Action, False)
                        AsgnEntColintoStorage()
                        AsgnDsfldsintoSession()
                        If IsChildPage Then
                            Response.Redirect(StrAddPageName & "?ACR=" & strACR & "&MID=" & strMnuId & "&SCR=" & strScrId & "&MPT=" & strMPT & "&SCRTYP=" & StrScrType & "&CHILD=YES", False)
                        Else
                            Response.Redirect(StrAddPageName & "?ACR=" & strACR & "&MID=" & strMnuId & "&SCR=" & strScrId & "&MPT=" & strMPT & "&SCRTYP=" & StrScrType, False)
                        End If
                    Else
                        FnChangeColValues("evOprtnTag", Action, False)
                        ProcGetDraftAction()
                    End If
                ' Unauthorised retrieval follows the shared pattern. Outside view mode it sets the
                ' tag to "U" and calls ProcGetUnauthorised.
                Case "U"
                    If blnFrmShowMsg = False Then
                        objAudTrl.FnCallFrmUIInsertAudit(Session("UNQID"), _
                                                         "Screen", _
                                                         Session("evUsrId"), _
                                                          FnRetPageHdnVal(HdnPageQryStrVal.Value, 1), _
                                                          Format(Now.Date, Global_asax.DateFormat), _
                          "GetUnauthorised")
                    End If
                    If FnRtnColValue("evOprtnTag") = "V" Then
                        Session.Add(strScrId & "CALLED", "U")
                        FnChangeColValues("evOprtnTag", Action, False)
                        AsgnEntColintoStorage()
                        AsgnDsfldsintoSession()
                        If IsChildPage Then
                            Response.Redirect(StrAddPageName & "?ACR=" & strACR & "&MID=" & strMnuId & "&SCR=" & strScrId & "&MPT=" & strMPT & "&SCRTYP=" & StrScrType & "&CHILD=YES", False)
                        Else
                            Response.Redirect(StrAddPageName & "?ACR=" & strACR & "&MID=" & strMnuId & "&SCR=" & strScrId & "&MPT=" & strMPT & "&SCRTYP=" & StrScrType, False)
                        End If
                    Else
                        FnChangeColValues("evOprtnTag", Action, False)
                        ProcGetUnauthorised()
                    End If
                ' Execute redirects from view mode like the others. Only its in-place branch
                ' restores the earlier tag afterwards.
                Case "E"
                    If blnFrmShowMsg = False Then
                        objAudTrl.FnCallFrmUIInsertAudit(Session("UNQID"), _
                                                         "Screen", _
                                                         Session("evUsrId"), _
                                                          FnRetPageHdnVal(HdnPageQryStrVal.Value, 1), _
                                                          Format(Now.Date, Global_asax.DateFormat), _
                          "Execute")
                    End If
                    If FnRtnColValue("evOprtnTag") = "V" Then
                        Session.Add(strScrId & "CALLED", "E")
                        FnChangeColValues("evOprtnTag", Action, False)
                        AsgnEntColintoStorage()
                        AsgnDsfldsintoSession()
                        If IsChildPage Then
                            Response.Redirect(StrAddPageName & "?ACR=" & strACR & "&MID=" & strMnuId & "&SCR=" & strScrId & "&MPT=" & strMPT & "&SCRTYP=" & StrScrType & "&CHILD=YES", False)
                        Else
                            Response.Redirect(StrAddPageName & "?ACR=" & strACR & "&MID=" & strMnuId & "&SCR=" & strScrId & "&MPT=" & strMPT & "&SCRTYP=" & StrScrType, False)
                        End If
                    Else
                        FnChangeColValues("evOprtnTag", Action, False)
                        ProcExecuteAction()
                        ' As with print, the tag is "E" only while ProcExecuteAction runs, and it
                        ' then returns to the saved last character. The view-mode branch above
                        ' leaves the tag at "E" for the redirected page.
                        FnChangeColValues("evOprtnTag", Me.ViewState("PreTBAction"), False)
                    End If

            End Select

            ' Runs after every case that does not exit early, including the redirect paths and
            ' unmatched letters. Storage and session therefore hold the values as they stand after
            ' the handler or the tag change.
            AsgnEntColintoStorage()
            AsgnDsfldsintoSession()
        Catch
            ' Throw with no argument rethrows the same exception and keeps its original stack
            ' trace. This Try block therefore adds no handling of its own.
            Throw
        End Try

    End Function
#End Region

#End Region
#Region "Generating Output files for Application UI Reports"

#End Region
  
End Class
