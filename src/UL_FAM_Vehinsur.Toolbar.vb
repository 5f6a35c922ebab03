Partial Public Class UL_FAM_Vehinsur
    Inherits System.Web.UI.Page

    ''' <summary>
    ''' One toolbar letter: the action runs on this page, or, from view mode, is handed to the entry page
    ''' (StrAddPageName) with the letter left in the session under the screen id and "CALLED".
    ''' </summary>
    Private Function FnToolbarActions(ByVal Action As String, Optional ByVal blnFrmShowMsg As Boolean = False)
        Try
            If Right(FnRtnColValue("evOprtnTag"), 1) = Action And Not blnFrmShowMsg Then
            End If
            ViewState("PreTBAction") = Right(FnRtnColValue("evOprtnTag"), 1)
            Dim FRW_MainMnu As String = FnRetPageHdnVal(HdnPageQryStrVal.Value, 1)
            Dim FRW_ScrId As String = FnRetPageHdnVal(HdnPageQryStrVal.Value, 2)
            Dim FRW_ScrMpt As String = FnRetPageHdnVal(HdnPageQryStrVal.Value, 3)
            Dim FRW_AccessRights As String = FnRetPageHdnVal(HdnPageQryStrVal.Value, 4)
            Select Case Action
                Case "F"
                    If Not blnFrmShowMsg Then objAudTrl.FnCallFrmUIInsertAudit(Session("UNQID"), "Screen", Session("evUsrId"), FnRetPageHdnVal(HdnPageQryStrVal.Value, 1), Format(Now.Date, Global_asax.DateFormat), "Draft")
                    If FnRtnColValue("evOprtnTag") = "V" Then
                        Session.Add(FRW_ScrId + "CALLED", "F")
                        Call FnChangeColValues("evOprtnTag", Action)
                        Call AsgnEntColintoStorage()
                        Call AsgnDsfldsintoSession()
                        If IsChildPage Then
                            Response.Redirect(StrAddPageName + "?ACR=" + FRW_AccessRights + "&MID=" + FRW_MainMnu + "&SCR=" + FRW_ScrId + "&MPT=" + FRW_ScrMpt + "&SCRTYP=" + StrScrType + "&CHILD=YES", False)
                        Else
                            Response.Redirect(StrAddPageName + "?ACR=" + FRW_AccessRights + "&MID=" + FRW_MainMnu + "&SCR=" + FRW_ScrId + "&MPT=" + FRW_ScrMpt + "&SCRTYP=" + StrScrType, False)
                        End If
                    Else
                        Call FnChangeColValues("evOprtnTag", Action, True)
                        Call ProcDraftAction()
                    End If
                Case "V"  'View
                    If Not blnFrmShowMsg Then objAudTrl.FnCallFrmUIInsertAudit(Session("UNQID"), "Screen", Session("evUsrId"), FnRetPageHdnVal(HdnPageQryStrVal.Value, 1), Format(Now.Date, Global_asax.DateFormat), "View")
                    Call FnChangeColValues("evOprtnTag", Action)
                    Call ProcMainPgOpenAction()
                Case "D"  'Delete
                    If Not blnFrmShowMsg Then objAudTrl.FnCallFrmUIInsertAudit(Session("UNQID"), "Screen", Session("evUsrId"), FnRetPageHdnVal(HdnPageQryStrVal.Value, 1), Format(Now.Date, Global_asax.DateFormat), "Delete")
                    If FnRtnColValue("evOprtnTag") = "V" Then
                        Session.Add(FRW_ScrId + "CALLED", "D")
                        Call FnChangeColValues("evOprtnTag", Action)
                        Call AsgnEntColintoStorage()
                        Call AsgnDsfldsintoSession()
                        If IsChildPage Then
                            Response.Redirect(StrAddPageName + "?ACR=" + FRW_AccessRights + "&MID=" + FRW_MainMnu + "&SCR=" + FRW_ScrId + "&MPT=" + FRW_ScrMpt + "&SCRTYP=" + StrScrType + "&CHILD=YES", False)
                        Else
                            Response.Redirect(StrAddPageName + "?ACR=" + FRW_AccessRights + "&MID=" + FRW_MainMnu + "&SCR=" + FRW_ScrId + "&MPT=" + FRW_ScrMpt + "&SCRTYP=" + StrScrType, False)
                        End If
                    Else
                        Call FnChangeColValues("evOprtnTag", Action)
                        Call ProcDeleteAction()
                    End If
                Case "N"  'Add
                    If Not blnFrmShowMsg Then objAudTrl.FnCallFrmUIInsertAudit(Session("UNQID"), "Screen", Session("evUsrId"), FnRetPageHdnVal(HdnPageQryStrVal.Value, 1), Format(Now.Date, Global_asax.DateFormat), "Add")
                    If FnRtnColValue("evOprtnTag") = "V" Then
                        Session.Add(FRW_ScrId + "CALLED", "N")
                        Call FnChangeColValues("evOprtnTag", Action)
                        Call AsgnEntColintoStorage()
                        Call AsgnDsfldsintoSession()
                        If IsChildPage Then
                            Response.Redirect(StrAddPageName + "?ACR=" + FRW_AccessRights + "&MID=" + FRW_MainMnu + "&SCR=" + FRW_ScrId + "&MPT=" + FRW_ScrMpt + "&SCRTYP=" + StrScrType + "&CHILD=YES", False)
                        Else
                            Response.Redirect(StrAddPageName + "?ACR=" + FRW_AccessRights + "&MID=" + FRW_MainMnu + "&SCR=" + FRW_ScrId + "&MPT=" + FRW_ScrMpt + "&SCRTYP=" + StrScrType, False)
                        End If
                    Else
                        Call FnChangeColValues("evOprtnTag", Action)
                        Call ProcAddAction()
                    End If
                Case "M"  'Modify
                    If Not blnFrmShowMsg Then objAudTrl.FnCallFrmUIInsertAudit(Session("UNQID"), "Screen", Session("evUsrId"), FnRetPageHdnVal(HdnPageQryStrVal.Value, 1), Format(Now.Date, Global_asax.DateFormat), "Modify")
                    If FnRtnColValue("evOprtnTag") = "V" Then
                        Session.Add(FRW_ScrId + "CALLED", "M")
                        Call FnChangeColValues("evOprtnTag", Action)
                        Call AsgnEntColintoStorage()
                        Call AsgnDsfldsintoSession()
                        If IsChildPage Then
                            Response.Redirect(StrAddPageName + "?ACR=" + FRW_AccessRights + "&MID=" + FRW_MainMnu + "&SCR=" + FRW_ScrId + "&MPT=" + FRW_ScrMpt + "&SCRTYP=" + StrScrType + "&CHILD=YES", False)
                        Else
                            Response.Redirect(StrAddPageName + "?ACR=" + FRW_AccessRights + "&MID=" + FRW_MainMnu + "&SCR=" + FRW_ScrId + "&MPT=" + FRW_ScrMpt + "&SCRTYP=" + StrScrType, False)
                        End If
                    Else
                        Call FnChangeColValues("evOprtnTag", Action)
                        Call ProcEditAction()
                    End If
                Case "Z"  'Cancel
                    If Not blnFrmShowMsg Then objAudTrl.FnCallFrmUIInsertAudit(Session("UNQID"), "Screen", Session("evUsrId"), FnRetPageHdnVal(HdnPageQryStrVal.Value, 1), Format(Now.Date, Global_asax.DateFormat), "Cancel")
                    If FnRtnColValue("evOprtnTag") = "V" Then
                        Session.Add(FRW_ScrId + "CALLED", "Z")
                        Call FnChangeColValues("evOprtnTag", Action)
                        Call AsgnEntColintoStorage()
                        Call AsgnDsfldsintoSession()
                        If Not IsChildPage Then
                            Response.Redirect(StrAddPageName + "?ACR=" + FRW_AccessRights + "&MID=" + FRW_MainMnu + "&SCR=" + FRW_ScrId + "&MPT=" + FRW_ScrMpt + "&SCRTYP=" + StrScrType, False)
                            Exit Function
                        End If
                    End If
                    If IsChildPage Then
                        Call ProcBtnUp()
                        Session("BtnTriggered") = "BtnUp"
                        Exit Function
                    Else
                        Call FnChangeColValues("evOprtnTag", Action)
                        Call ProcCancelAction()
                    End If
                Case "C"  'Confirm
                    If Not blnFrmShowMsg Then objAudTrl.FnCallFrmUIInsertAudit(Session("UNQID"), "Screen", Session("evUsrId"), FnRetPageHdnVal(HdnPageQryStrVal.Value, 1), Format(Now.Date, Global_asax.DateFormat), "Confirm")
                    If FnRtnColValue("evOprtnTag") = "V" Then
                        Session.Add(FRW_ScrId + "CALLED", "C")
                        Call FnChangeColValues("evOprtnTag", Action)
                        Call AsgnEntColintoStorage()
                        Call AsgnDsfldsintoSession()
                        If IsChildPage Then
                            Response.Redirect(StrAddPageName + "?ACR=" + FRW_AccessRights + "&MID=" + FRW_MainMnu + "&SCR=" + FRW_ScrId + "&MPT=" + FRW_ScrMpt + "&SCRTYP=" + StrScrType + "&CHILD=YES", False)
                        Else
                            Response.Redirect(StrAddPageName + "?ACR=" + FRW_AccessRights + "&MID=" + FRW_MainMnu + "&SCR=" + FRW_ScrId + "&MPT=" + FRW_ScrMpt + "&SCRTYP=" + StrScrType, False)
                        End If
                    Else
                        Call FnChangeColValues("evOprtnTag", Action, True)
                        Call ProcConfirmAction()
                    End If
                Case "A"  'Approval
                    If Not blnFrmShowMsg Then objAudTrl.FnCallFrmUIInsertAudit(Session("UNQID"), "Screen", Session("evUsrId"), FnRetPageHdnVal(HdnPageQryStrVal.Value, 1), Format(Now.Date, Global_asax.DateFormat), "Approval")
                    If FnRtnColValue("evOprtnTag") = "V" Then
                        Session.Add(FRW_ScrId + "CALLED", "A")
                        Call FnChangeColValues("evOprtnTag", Action)
                        Call AsgnEntColintoStorage()
                        Call AsgnDsfldsintoSession()
                        If IsChildPage Then
                            Response.Redirect(StrAddPageName + "?ACR=" + FRW_AccessRights + "&MID=" + FRW_MainMnu + "&SCR=" + FRW_ScrId + "&MPT=" + FRW_ScrMpt + "&SCRTYP=" + StrScrType + "&CHILD=YES", False)
                        Else
                            Response.Redirect(StrAddPageName + "?ACR=" + FRW_AccessRights + "&MID=" + FRW_MainMnu + "&SCR=" + FRW_ScrId + "&MPT=" + FRW_ScrMpt + "&SCRTYP=" + StrScrType, False)
                        End If
                    Else
                        Call FnChangeColValues("evOprtnTag", Action)
                        Call ProcApprovalAction()
                    End If
                Case "R"  'Reject
                    If Not blnFrmShowMsg Then objAudTrl.FnCallFrmUIInsertAudit(Session("UNQID"), "Screen", Session("evUsrId"), FnRetPageHdnVal(HdnPageQryStrVal.Value, 1), Format(Now.Date, Global_asax.DateFormat), "Reject")
                    If FnRtnColValue("evOprtnTag") = "V" Then
                        Session.Add(FRW_ScrId + "CALLED", "R")
                        Call FnChangeColValues("evOprtnTag", Action)
                        Call AsgnEntColintoStorage()
                        Call AsgnDsfldsintoSession()
                        If IsChildPage Then
                            Response.Redirect(StrAddPageName + "?ACR=" + FRW_AccessRights + "&MID=" + FRW_MainMnu + "&SCR=" + FRW_ScrId + "&MPT=" + FRW_ScrMpt + "&SCRTYP=" + StrScrType + "&CHILD=YES", False)
                        Else
                            Response.Redirect(StrAddPageName + "?ACR=" + FRW_AccessRights + "&MID=" + FRW_MainMnu + "&SCR=" + FRW_ScrId + "&MPT=" + FRW_ScrMpt + "&SCRTYP=" + StrScrType, False)
                        End If
                    Else
                        Call FnChangeColValues("evOprtnTag", Action)
                        Call ProcRejectAction()
                    End If
                Case "L"  'Clear
                    If Not blnFrmShowMsg Then objAudTrl.FnCallFrmUIInsertAudit(Session("UNQID"), "Screen", Session("evUsrId"), FnRetPageHdnVal(HdnPageQryStrVal.Value, 1), Format(Now.Date, Global_asax.DateFormat), "Clear")
                    If FnRtnColValue("evOprtnTag") = "V" Then
                        Session.Add(FRW_ScrId + "CALLED", "L")
                        Call FnChangeColValues("evOprtnTag", Action)
                        Call AsgnEntColintoStorage()
                        Call AsgnDsfldsintoSession()
                        If IsChildPage Then
                            Response.Redirect(StrAddPageName + "?ACR=" + FRW_AccessRights + "&MID=" + FRW_MainMnu + "&SCR=" + FRW_ScrId + "&MPT=" + FRW_ScrMpt + "&SCRTYP=" + StrScrType + "&CHILD=YES", False)
                        Else
                            Response.Redirect(StrAddPageName + "?ACR=" + FRW_AccessRights + "&MID=" + FRW_MainMnu + "&SCR=" + FRW_ScrId + "&MPT=" + FRW_ScrMpt + "&SCRTYP=" + StrScrType, False)
                        End If
                    Else
                        Call ProcClearAction()
                    End If
                Case "P"  'Print
                    If Not blnFrmShowMsg Then objAudTrl.FnCallFrmUIInsertAudit(Session("UNQID"), "Screen", Session("evUsrId"), FnRetPageHdnVal(HdnPageQryStrVal.Value, 1), Format(Now.Date, Global_asax.DateFormat), "Print")
                    Call FnChangeColValues("evOprtnTag", Action)
                    Call ProcPrintAction()
                    Call FnChangeColValues("evOprtnTag", ViewState("PreTBAction"))
                Case "H"  'GetHistory
                    If Not blnFrmShowMsg Then objAudTrl.FnCallFrmUIInsertAudit(Session("UNQID"), "Screen", Session("evUsrId"), FnRetPageHdnVal(HdnPageQryStrVal.Value, 1), Format(Now.Date, Global_asax.DateFormat), "History")
                    If FnRtnColValue("evOprtnTag") = "V" Then
                        Session.Add(FRW_ScrId + "CALLED", "H")
                        Call FnChangeColValues("evOprtnTag", Action)
                        Call AsgnEntColintoStorage()
                        Call AsgnDsfldsintoSession()
                        If IsChildPage Then
                            Response.Redirect(StrAddPageName + "?ACR=" + FRW_AccessRights + "&MID=" + FRW_MainMnu + "&SCR=" + FRW_ScrId + "&MPT=" + FRW_ScrMpt + "&SCRTYP=" + StrScrType + "&CHILD=YES", False)
                        Else
                            Response.Redirect(StrAddPageName + "?ACR=" + FRW_AccessRights + "&MID=" + FRW_MainMnu + "&SCR=" + FRW_ScrId + "&MPT=" + FRW_ScrMpt + "&SCRTYP=" + StrScrType, False)
                        End If
                    Else
                        Call FnChangeColValues("evOprtnTag", Action)
                        Call ProcGetHistoryAction()
                    End If
                Case "G"  'GetDraft
                    If Not blnFrmShowMsg Then objAudTrl.FnCallFrmUIInsertAudit(Session("UNQID"), "Screen", Session("evUsrId"), FnRetPageHdnVal(HdnPageQryStrVal.Value, 1), Format(Now.Date, Global_asax.DateFormat), "GetDraft")
                    If FnRtnColValue("evOprtnTag") = "V" Then
                        Session.Add(FRW_ScrId + "CALLED", "G")
                        Call FnChangeColValues("evOprtnTag", Action)
                        Call AsgnEntColintoStorage()
                        Call AsgnDsfldsintoSession()
                        If IsChildPage Then
                            Response.Redirect(StrAddPageName + "?ACR=" + FRW_AccessRights + "&MID=" + FRW_MainMnu + "&SCR=" + FRW_ScrId + "&MPT=" + FRW_ScrMpt + "&SCRTYP=" + StrScrType + "&CHILD=YES", False)
                        Else
                            Response.Redirect(StrAddPageName + "?ACR=" + FRW_AccessRights + "&MID=" + FRW_MainMnu + "&SCR=" + FRW_ScrId + "&MPT=" + FRW_ScrMpt + "&SCRTYP=" + StrScrType, False)
                        End If
                    Else
                        Call FnChangeColValues("evOprtnTag", Action)
                        Call ProcGetDraftAction()
                    End If
                Case "U"  'GetUnauthorised
                    If Not blnFrmShowMsg Then objAudTrl.FnCallFrmUIInsertAudit(Session("UNQID"), "Screen", Session("evUsrId"), FnRetPageHdnVal(HdnPageQryStrVal.Value, 1), Format(Now.Date, Global_asax.DateFormat), "GetUnauthorised")
                    If FnRtnColValue("evOprtnTag") = "V" Then
                        Session.Add(FRW_ScrId + "CALLED", "U")
                        Call FnChangeColValues("evOprtnTag", Action)
                        Call AsgnEntColintoStorage()
                        Call AsgnDsfldsintoSession()
                        If IsChildPage Then
                            Response.Redirect(StrAddPageName + "?ACR=" + FRW_AccessRights + "&MID=" + FRW_MainMnu + "&SCR=" + FRW_ScrId + "&MPT=" + FRW_ScrMpt + "&SCRTYP=" + StrScrType + "&CHILD=YES", False)
                        Else
                            Response.Redirect(StrAddPageName + "?ACR=" + FRW_AccessRights + "&MID=" + FRW_MainMnu + "&SCR=" + FRW_ScrId + "&MPT=" + FRW_ScrMpt + "&SCRTYP=" + StrScrType, False)
                        End If
                    Else
                        Call FnChangeColValues("evOprtnTag", Action)
                        Call ProcGetUnauthorised()
                    End If
                Case "E"
                    If Not blnFrmShowMsg Then objAudTrl.FnCallFrmUIInsertAudit(Session("UNQID"), "Screen", Session("evUsrId"), FnRetPageHdnVal(HdnPageQryStrVal.Value, 1), Format(Now.Date, Global_asax.DateFormat), "Execute")
                    If FnRtnColValue("evOprtnTag") = "V" Then
                        Session.Add(FRW_ScrId + "CALLED", "E")
                        Call FnChangeColValues("evOprtnTag", Action)
                        Call AsgnEntColintoStorage()
                        Call AsgnDsfldsintoSession()
                        If IsChildPage Then
                            Response.Redirect(StrAddPageName + "?ACR=" + FRW_AccessRights + "&MID=" + FRW_MainMnu + "&SCR=" + FRW_ScrId + "&MPT=" + FRW_ScrMpt + "&SCRTYP=" + StrScrType + "&CHILD=YES", False)
                        Else
                            Response.Redirect(StrAddPageName + "?ACR=" + FRW_AccessRights + "&MID=" + FRW_MainMnu + "&SCR=" + FRW_ScrId + "&MPT=" + FRW_ScrMpt + "&SCRTYP=" + StrScrType, False)
                        End If
                    Else
                        Call FnChangeColValues("evOprtnTag", Action)
                        Call ProcExecuteAction()
                        Call FnChangeColValues("evOprtnTag", ViewState("PreTBAction"))
                    End If
            End Select
            Call AsgnEntColintoStorage()
            Call AsgnDsfldsintoSession()
        Catch
            Throw
        End Try
    End Function

End Class
