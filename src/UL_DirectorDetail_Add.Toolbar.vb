' Handles the page's toolbar by taking a one-letter action code, writing a screen audit entry for
' it and then either moving to the add page or running the matching Proc handler. The current
' operation comes from the "evOprtnTag" column value, read with FnRtnColValue and changed with
' FnChangeColValues. When that tag is "V", the code records the action in Session under the screen
' id plus "CALLED", saves entity and dataset state, and redirects. Otherwise it sets the tag to
' the new code and calls the handler. The hidden field HdnPageQryStrVal supplies the query-string
' parts for every redirect.
Imports System.Web.UI
Imports System.Web.UI.WebControls
Imports System.Data.SqlClient
Imports Microsoft.VisualBasic
Imports Microsoft.VisualBasic.DateAndTime
Imports TTS
Imports TTUTILS

Imports System.Web
Imports System.Web.Services
Imports System.Web.Services.Protocols
Imports System.Drawing
Imports System
Imports System.Security.Cryptography

Imports AjaxControlToolkit


Imports OM_CustInfo
Imports DAL_CustInfo

Imports Welnozo.Core.FW.Common
Imports TTDateWeb
Imports TTSelectTag

Imports Global_asax
Imports EDMSBSIF
Imports WELNONOFRW
Imports TheAuditTrail
Imports WelnozoDBAccess
Imports System.Web.Services.WebService
Imports Microsoft.Ajax.Utilities
Imports System.Web.Script.Serialization
Imports System.Web.UI.HtmlControls

Imports System.Xml.Serialization
Imports System.Dynamic
Imports System.Web.Script.Services
Imports System.util
Imports TTDataAccess
Imports ToolTips

Partial Public Class UL_DirectorDetail_Add
    Inherits System.Web.UI.Page

#Region " FnToolbarActions" 'Beging of Function "FnToolbarActions"


    ''' <summary>
    ''' Dispatches one toolbar action code. blnFrmShowMsg set to True suppresses every audit insert
    ''' below, so a second call for the same action after a message prompt is not logged twice. No
    ''' return value is ever assigned, so callers always get Nothing.
    ''' </summary>
    Private Function FnToolbarActions(ByVal Action As String, Optional ByVal blnFrmShowMsg As Boolean = False)

        '**********************************************************************
        'Purpose:Call the Appropriate Function after retriveing the Tool Bar Action
        '**********************************************************************
        Dim StrMID As String
        Dim StrSID As String
        Dim StrMPT As String
        Dim StrACR As String
        Try

            If blnFrmShowMsg = False And Microsoft.VisualBasic.Right(FnRtnColValue("evOprtnTag"), 1) = Action Then
            End If
            ' Saves the last character of the current operation tag before any branch changes it.
            ' The "E" branch uses this to put the tag back after executing; for example, tag "M"
            ' gives PreTBAction "M", and after Execute the tag is "M" again.
            ViewState("PreTBAction") = Microsoft.VisualBasic.Right(FnRtnColValue("evOprtnTag"), 1)

            ' Positions 1 to 4 of the hidden query-string value map to MID, SCR (screen id), MPT
            ' and ACR in every redirect URL built below.
            StrMID = FnRetPageHdnVal(HdnPageQryStrVal.Value, 1)
            StrSID = FnRetPageHdnVal(HdnPageQryStrVal.Value, 2)
            StrMPT = FnRetPageHdnVal(HdnPageQryStrVal.Value, 3)
            StrACR = FnRetPageHdnVal(HdnPageQryStrVal.Value, 4)

            ' An unrecognised code matches no case, so nothing is audited or retagged and only the
            ' state saves after the Select run.
            Select Case Action
                Case "F"
                    ' The audit entry takes the session user and unique id, the MID part of the
                    ' hidden value, today's date formatted with Global_asax.DateFormat, and a
                    ' label naming the action.
                    If blnFrmShowMsg = False Then objAudTrl.FnCallFrmUIInsertAudit(Session("UNQID"), "Screen", Session("evUsrId"), FnRetPageHdnVal(HdnPageQryStrVal.Value, 1), Format(Now.Date, Global_asax.DateFormat), "Draft")
                    ' While the tag is "V", the action is not run here. It is stored in Session,
                    ' for example screen id "S1" gives key "S1CALLED" with value "F", for the add
                    ' page to read after the redirect.
                    If FnRtnColValue("evOprtnTag") = "V" Then
                        Session.Add((StrSID + "CALLED"), "F")
                        FnChangeColValues("evOprtnTag", Action)
                        ' State is saved before redirecting so the target page can restore it.
                        ' Redirect is called with False, so the response is not ended, and the
                        ' saves after the Select run as well.
                        AsgnEntColintoStorage()
                        AsgnDsfldsintoSession()
                        ' A child page keeps its child status through the extra CHILD=YES query
                        ' parameter.
                        If IsChildPage = True Then
                            Response.Redirect(StrAddPageName + "?ACR=" & StrACR & "&MID=" & StrMID & "&SCR=" & StrSID & "&MPT=" & StrMPT & "&CHILD=YES", False)
                        Else
                            Response.Redirect(StrAddPageName + "?ACR=" & StrACR & "&MID=" & StrMID & "&SCR=" & StrSID & "&MPT=" & StrMPT, False)
                        End If
                    Else
                        ' Only this branch and the "C" branch pass True as the third argument to
                        ' FnChangeColValues.
                        FnChangeColValues("evOprtnTag", Action, True)
                        ProcDraftAction()
                    End If
                Case "V"
                    If blnFrmShowMsg = False Then objAudTrl.FnCallFrmUIInsertAudit(Session("UNQID"), "Screen", Session("evUsrId"), FnRetPageHdnVal(HdnPageQryStrVal.Value, 1), Format(Now.Date, Global_asax.DateFormat), "View")
                    ' Unlike the other codes, "V" never redirects: it sets the tag and opens the
                    ' main page whatever the previous tag was.
                    FnChangeColValues("evOprtnTag", Action)
                    ProcMainPgOpenAction()
                Case "D"
                    If blnFrmShowMsg = False Then objAudTrl.FnCallFrmUIInsertAudit(Session("UNQID"), "Screen", Session("evUsrId"), FnRetPageHdnVal(HdnPageQryStrVal.Value, 1), Format(Now.Date, Global_asax.DateFormat), "Delete")
                    ' Follows the same pattern as "F": redirect when the tag is "V", else set tag
                    ' "D" and run the delete handler.
                    If FnRtnColValue("evOprtnTag") = "V" Then
                        Session.Add((StrSID + "CALLED"), "D")
                        FnChangeColValues("evOprtnTag", Action)
                        AsgnEntColintoStorage()
                        AsgnDsfldsintoSession()

                        If IsChildPage = True Then
                            Response.Redirect(StrAddPageName + "?ACR=" & StrACR & "&MID=" & StrMID & "&SCR=" & StrSID & "&MPT=" & StrMPT & "&CHILD=YES", False)
                        Else
                            Response.Redirect(StrAddPageName + "?ACR=" & StrACR & "&MID=" & StrMID & "&SCR=" & StrSID & "&MPT=" & StrMPT, False)
                        End If
                    Else
                        FnChangeColValues("evOprtnTag", Action)
                        ProcDeleteAction()
                    End If
                Case "N"
                    If blnFrmShowMsg = False Then objAudTrl.FnCallFrmUIInsertAudit(Session("UNQID"), "Screen", Session("evUsrId"), FnRetPageHdnVal(HdnPageQryStrVal.Value, 1), Format(Now.Date, Global_asax.DateFormat), "Add")
                    ' With tag "V" the add is handed to the add page through the Session key;
                    ' otherwise ProcAddAction runs on this page.
                    If FnRtnColValue("evOprtnTag") = "V" Then
                        Session.Add((StrSID + "CALLED"), "N")
                        FnChangeColValues("evOprtnTag", Action)
                        AsgnEntColintoStorage()
                        AsgnDsfldsintoSession()
                        If IsChildPage = True Then
                            Response.Redirect(StrAddPageName + "?ACR=" & StrACR & "&MID=" & StrMID & "&SCR=" & StrSID & "&MPT=" & StrMPT & "&CHILD=YES", False)
                        Else
                            Response.Redirect(StrAddPageName + "?ACR=" & StrACR & "&MID=" & StrMID & "&SCR=" & StrSID & "&MPT=" & StrMPT, False)
                        End If
                    Else
                        FnChangeColValues("evOprtnTag", Action)
                        ProcAddAction()
                    End If
                Case "M"
                    If blnFrmShowMsg = False Then objAudTrl.FnCallFrmUIInsertAudit(Session("UNQID"), "Screen", Session("evUsrId"), FnRetPageHdnVal(HdnPageQryStrVal.Value, 1), Format(Now.Date, Global_asax.DateFormat), "Modify")
                    ' Follows the same pattern for modify, ending in ProcEditAction when the tag
                    ' is not "V".
                    If FnRtnColValue("evOprtnTag") = "V" Then
                        Session.Add((StrSID + "CALLED"), "M")
                        FnChangeColValues("evOprtnTag", Action)
                        AsgnEntColintoStorage()
                        AsgnDsfldsintoSession()
                        If IsChildPage = True Then
                            Response.Redirect(StrAddPageName + "?ACR=" & StrACR & "&MID=" & StrMID & "&SCR=" & StrSID & "&MPT=" & StrMPT & "&CHILD=YES", False)
                        Else
                            Response.Redirect(StrAddPageName + "?ACR=" & StrACR & "&MID=" & StrMID & "&SCR=" & StrSID & "&MPT=" & StrMPT, False)
                        End If
                    Else
                        FnChangeColValues("evOprtnTag", Action)
                        ProcEditAction()
                    End If
                ' "Z" differs from the other codes: its redirect only happens on a non-child page,
                ' and both ways out use Exit Function and skip the state saves after the Select.
                Case "Z"
                    If blnFrmShowMsg = False Then objAudTrl.FnCallFrmUIInsertAudit(Session("UNQID"), "Screen", Session("evUsrId"), FnRetPageHdnVal(HdnPageQryStrVal.Value, 1), Format(Now.Date, Global_asax.DateFormat), "Cancel")
                    If FnRtnColValue("evOprtnTag") = "V" Then
                        Session.Add((StrSID + "CALLED"), "Z")
                        FnChangeColValues("evOprtnTag", Action)
                        AsgnEntColintoStorage()
                        AsgnDsfldsintoSession()
                        ' A non-child page with tag "V" has already saved its state just above, so
                        ' it redirects and leaves at once.
                        If IsChildPage = False Then
                            Response.Redirect(StrAddPageName + "?ACR=" & StrACR & "&MID=" & StrMID & "&SCR=" & StrSID & "&MPT=" & StrMPT, False)
                            Exit Function
                        End If
                    End If
                    ' A child page, whether or not its tag was "V", never reaches
                    ' ProcCancelAction. It calls ProcBtnUp and marks Session("BtnTriggered") as
                    ' "BtnUp" instead. With tag "V" the tag has already been set to "Z" above.
                    If IsChildPage = True Then
                        ProcBtnUp()
                        Session("BtnTriggered") = "BtnUp"
                        Exit Function
                    Else
                        ' Only a non-child page whose tag was not "V" reaches the cancel handler.
                        FnChangeColValues("evOprtnTag", Action)
                        ProcCancelAction()
                    End If
                Case "C"
                    If blnFrmShowMsg = False Then objAudTrl.FnCallFrmUIInsertAudit(Session("UNQID"), "Screen", Session("evUsrId"), FnRetPageHdnVal(HdnPageQryStrVal.Value, 1), Format(Now.Date, Global_asax.DateFormat), "Confirm")
                    ' Follows the "F" pattern, including the True third argument when the tag is
                    ' set in the else branch.
                    If FnRtnColValue("evOprtnTag") = "V" Then
                        Session.Add((StrSID + "CALLED"), "C")
                        FnChangeColValues("evOprtnTag", Action)
                        AsgnEntColintoStorage()
                        AsgnDsfldsintoSession()
                        If IsChildPage = True Then
                            Response.Redirect(StrAddPageName + "?ACR=" & StrACR & "&MID=" & StrMID & "&SCR=" & StrSID & "&MPT=" & StrMPT & "&CHILD=YES", False)
                        Else
                            Response.Redirect(StrAddPageName + "?ACR=" & StrACR & "&MID=" & StrMID & "&SCR=" & StrSID & "&MPT=" & StrMPT, False)
                        End If
                    Else
                        FnChangeColValues("evOprtnTag", Action, True)
                        ProcConfirmAction()
                    End If
                Case "A"
                    If blnFrmShowMsg = False Then objAudTrl.FnCallFrmUIInsertAudit(Session("UNQID"), "Screen", Session("evUsrId"), FnRetPageHdnVal(HdnPageQryStrVal.Value, 1), Format(Now.Date, Global_asax.DateFormat), "Approval")
                    ' Approval follows the common pattern and ends in ProcApprovalAction.
                    If FnRtnColValue("evOprtnTag") = "V" Then
                        Session.Add((StrSID + "CALLED"), "A")
                        FnChangeColValues("evOprtnTag", Action)
                        AsgnEntColintoStorage()
                        AsgnDsfldsintoSession()
                        If IsChildPage = True Then
                            Response.Redirect(StrAddPageName + "?ACR=" & StrACR & "&MID=" & StrMID & "&SCR=" & StrSID & "&MPT=" & StrMPT & "&CHILD=YES", False)
                        Else
                            Response.Redirect(StrAddPageName + "?ACR=" & StrACR & "&MID=" & StrMID & "&SCR=" & StrSID & "&MPT=" & StrMPT, False)
                        End If
                    Else
                        FnChangeColValues("evOprtnTag", Action)
                        ProcApprovalAction()
                    End If
                Case "R"
                    If blnFrmShowMsg = False Then objAudTrl.FnCallFrmUIInsertAudit(Session("UNQID"), "Screen", Session("evUsrId"), FnRetPageHdnVal(HdnPageQryStrVal.Value, 1), Format(Now.Date, Global_asax.DateFormat), "Reject")
                    ' Reject follows the common pattern and ends in ProcRejectAction.
                    If FnRtnColValue("evOprtnTag") = "V" Then
                        Session.Add((StrSID + "CALLED"), "R")
                        FnChangeColValues("evOprtnTag", Action)
                        AsgnEntColintoStorage()
                        AsgnDsfldsintoSession()
                        If IsChildPage = True Then
                            Response.Redirect(StrAddPageName + "?ACR=" & StrACR & "&MID=" & StrMID & "&SCR=" & StrSID & "&MPT=" & StrMPT & "&CHILD=YES", False)
                        Else
                            Response.Redirect(StrAddPageName + "?ACR=" & StrACR & "&MID=" & StrMID & "&SCR=" & StrSID & "&MPT=" & StrMPT, False)
                        End If
                    Else
                        FnChangeColValues("evOprtnTag", Action)
                        ProcRejectAction()
                    End If
                Case "L"
                    If blnFrmShowMsg = False Then objAudTrl.FnCallFrmUIInsertAudit(Session("UNQID"), "Screen", Session("evUsrId"), FnRetPageHdnVal(HdnPageQryStrVal.Value, 1), Format(Now.Date, Global_asax.DateFormat), "Clear")
                    ' In the else branch the clear handler runs without any FnChangeColValues
                    ' call, so the operation tag keeps its earlier value.
                    If FnRtnColValue("evOprtnTag") = "V" Then
                        Session.Add((StrSID + "CALLED"), "L")
                        FnChangeColValues("evOprtnTag", Action)
                        AsgnEntColintoStorage()
                        AsgnDsfldsintoSession()
                        If IsChildPage = True Then
                            Response.Redirect(StrAddPageName + "?ACR=" & StrACR & "&MID=" & StrMID & "&SCR=" & StrSID & "&MPT=" & StrMPT & "&CHILD=YES", False)
                        Else
                            Response.Redirect(StrAddPageName + "?ACR=" & StrACR & "&MID=" & StrMID & "&SCR=" & StrSID & "&MPT=" & StrMPT, False)
                        End If
                    Else
                        ProcClearAction()
                    End If
                Case "P"
                    If blnFrmShowMsg = False Then objAudTrl.FnCallFrmUIInsertAudit(Session("UNQID"), "Screen", Session("evUsrId"), FnRetPageHdnVal(HdnPageQryStrVal.Value, 1), Format(Now.Date, Global_asax.DateFormat), "Print")
                    ' Print only sets the tag and calls no handler or redirect here.
                    FnChangeColValues("evOprtnTag", Action)
                Case "H"
                    If blnFrmShowMsg = False Then objAudTrl.FnCallFrmUIInsertAudit(Session("UNQID"), "Screen", Session("evUsrId"), FnRetPageHdnVal(HdnPageQryStrVal.Value, 1), Format(Now.Date, Global_asax.DateFormat), "History")
                    ' History follows the common pattern and ends in ProcGetHistoryAction.
                    If FnRtnColValue("evOprtnTag") = "V" Then
                        Session.Add((StrSID + "CALLED"), "H")
                        FnChangeColValues("evOprtnTag", Action)
                        AsgnEntColintoStorage()
                        AsgnDsfldsintoSession()
                        If IsChildPage = True Then
                            Response.Redirect(StrAddPageName + "?ACR=" & StrACR & "&MID=" & StrMID & "&SCR=" & StrSID & "&MPT=" & StrMPT & "&CHILD=YES", False)
                        Else
                            Response.Redirect(StrAddPageName + "?ACR=" & StrACR & "&MID=" & StrMID & "&SCR=" & StrSID & "&MPT=" & StrMPT, False)
                        End If
                    Else
                        FnChangeColValues("evOprtnTag", Action)
                        ProcGetHistoryAction()
                    End If
                Case "G"
                    If blnFrmShowMsg = False Then objAudTrl.FnCallFrmUIInsertAudit(Session("UNQID"), "Screen", Session("evUsrId"), FnRetPageHdnVal(HdnPageQryStrVal.Value, 1), Format(Now.Date, Global_asax.DateFormat), "GetDraft")
                    ' GetDraft follows the common pattern and ends in ProcGetDraftAction.
                    If FnRtnColValue("evOprtnTag") = "V" Then
                        Session.Add((StrSID + "CALLED"), "G")
                        FnChangeColValues("evOprtnTag", Action)
                        AsgnEntColintoStorage()
                        AsgnDsfldsintoSession()
                        If IsChildPage = True Then
                            Response.Redirect(StrAddPageName + "?ACR=" & StrACR & "&MID=" & StrMID & "&SCR=" & StrSID & "&MPT=" & StrMPT & "&CHILD=YES", False)
                        Else
                            Response.Redirect(StrAddPageName + "?ACR=" & StrACR & "&MID=" & StrMID & "&SCR=" & StrSID & "&MPT=" & StrMPT, False)
                        End If
                    Else
                        FnChangeColValues("evOprtnTag", Action)
                        ProcGetDraftAction()
                    End If
                Case "U"
                    If blnFrmShowMsg = False Then objAudTrl.FnCallFrmUIInsertAudit(Session("UNQID"), "Screen", Session("evUsrId"), FnRetPageHdnVal(HdnPageQryStrVal.Value, 1), Format(Now.Date, Global_asax.DateFormat), "GetUnauthorised")
                    ' GetUnauthorised follows the common pattern and ends in ProcGetUnauthorised.
                    If FnRtnColValue("evOprtnTag") = "V" Then
                        Session.Add((StrSID + "CALLED"), "U")
                        FnChangeColValues("evOprtnTag", Action)
                        AsgnEntColintoStorage()
                        AsgnDsfldsintoSession()
                        If IsChildPage = True Then
                            Response.Redirect(StrAddPageName + "?ACR=" & StrACR & "&MID=" & StrMID & "&SCR=" & StrSID & "&MPT=" & StrMPT & "&CHILD=YES", False)
                        Else
                            Response.Redirect(StrAddPageName + "?ACR=" & StrACR & "&MID=" & StrMID & "&SCR=" & StrSID & "&MPT=" & StrMPT, False)
                        End If
                    Else
                        FnChangeColValues("evOprtnTag", Action)
                        ProcGetUnauthorised()
                    End If
                Case "E"
                    If blnFrmShowMsg = False Then objAudTrl.FnCallFrmUIInsertAudit(Session("UNQID"), "Screen", Session("evUsrId"), FnRetPageHdnVal(HdnPageQryStrVal.Value, 1), Format(Now.Date, Global_asax.DateFormat), "Execute")
                    ' Execute redirects like the other codes when the tag is "V"; only its else
                    ' branch differs.
                    If FnRtnColValue("evOprtnTag") = "V" Then
                        Session.Add((StrSID + "CALLED"), "E")
                        FnChangeColValues("evOprtnTag", Action)
                        AsgnEntColintoStorage()


                        AsgnDsfldsintoSession()
                        If IsChildPage = True Then
                            Response.Redirect(StrAddPageName + "?ACR=" & StrACR & "&MID=" & StrMID & "&SCR=" & StrSID & "&MPT=" & StrMPT & "&CHILD=YES", False)
                        Else
                            Response.Redirect(StrAddPageName + "?ACR=" & StrACR & "&MID=" & StrMID & "&SCR=" & StrSID & "&MPT=" & StrMPT, False)
                        End If
                    Else
                        ' The tag is "E" only while ProcExecuteAction runs and is then reset to
                        ' the single character saved in PreTBAction, so Execute leaves the earlier
                        ' operation in place.
                        FnChangeColValues("evOprtnTag", Action)
                        ProcExecuteAction()
                        FnChangeColValues("evOprtnTag", ViewState("PreTBAction"))
                    End If


            End Select
            ' Every path that does not exit early saves entity columns and dataset fields again
            ' here, including those that just redirected with False.
            AsgnEntColintoStorage()
            AsgnDsfldsintoSession()
        Catch ex As Exception
            ' The exception is rethrown unchanged so the caller sees the original stack trace; the
            ' empty Finally adds nothing.
            Throw
        Finally
        End Try
    End Function

#End Region  'End of Function "FnToolbarActions" 


End Class
