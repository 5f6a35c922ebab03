Imports System.Web
Imports System.Web.Services
Partial Public Class UL_MonBenefit_Add
    Inherits System.Web.UI.Page
#Region "Global Variables"
#End Region
#Region "Controls"
#End Region
#Region "Proc To Initialize Session Storage Variables"
    Private Sub procInitEntVar()
        Try
            ReDim ColnEntVar(23)
            ColnEntVar(0) = New Collection
            ColnEntVar(0).Add(Session("evUsrId"), "INNERTEXT", , )
            ColnEntVar(0).Add("evUsrId", "NAME", , )

            ColnEntVar(1) = New Collection
            ColnEntVar(1).Add(Session("evJobRole"), "INNERTEXT", , )
            ColnEntVar(1).Add("evJobRole", "NAME", , )

            ColnEntVar(2) = New Collection
            ColnEntVar(2).Add(Session("evLogDt"), "INNERTEXT", , )
            ColnEntVar(2).Add("evLogDt", "NAME", , )

            ColnEntVar(3) = New Collection
            ColnEntVar(3).Add(Session("evLogTime"), "INNERTEXT", , )
            ColnEntVar(3).Add("evLogTime", "NAME", , )

            ColnEntVar(4) = New Collection
            ColnEntVar(4).Add(FnRetPageHdnVal(HdnPageQryStrVal.Value, 1), "INNERTEXT", , )
            ColnEntVar(4).Add("evMnuId", "NAME", , )

            ColnEntVar(5) = New Collection
            ColnEntVar(5).Add(FnRetPageHdnVal(HdnPageQryStrVal.Value, 2), "INNERTEXT", , )
            ColnEntVar(5).Add("evScrId", "NAME", , )

            ColnEntVar(6) = New Collection
            ColnEntVar(6).Add("Z", "INNERTEXT", , )
            ColnEntVar(6).Add("evOprtnTag", "NAME", , )

            ColnEntVar(7) = New Collection
            ColnEntVar(7).Add("", "INNERTEXT", , )
            ColnEntVar(7).Add("evRecStatus", "NAME", , )

            ColnEntVar(8) = New Collection
            ColnEntVar(8).Add("", "INNERTEXT", , )
            ColnEntVar(8).Add("evTaskName", "NAME", , )

            ColnEntVar(9) = New Collection
            ColnEntVar(9).Add(Session("evBrId"), "INNERTEXT", , )
            ColnEntVar(9).Add("evBrId", "NAME", , )

            ColnEntVar(10) = New Collection
            ColnEntVar(10).Add(Session("evBrName"), "INNERTEXT", , )
            ColnEntVar(10).Add("evBrName", "NAME", , )

            ColnEntVar(11) = New Collection
            ColnEntVar(11).Add(Session("evBusnsDt"), "INNERTEXT", , )
            ColnEntVar(11).Add("evBusnsDt", "NAME", , )

            ColnEntVar(12) = New Collection
            ColnEntVar(12).Add(Session("evBrCyId"), "INNERTEXT", , )
            ColnEntVar(12).Add("evBrCyId", "NAME", , )

            ColnEntVar(13) = New Collection
            ColnEntVar(13).Add(Session("evBrDefLangId"), "INNERTEXT", , )
            ColnEntVar(13).Add("evBrDefLangId", "NAME", , )

            ColnEntVar(14) = New Collection
            ColnEntVar(14).Add(FnRetPageHdnVal(HdnPageQryStrVal.Value, 4), "INNERTEXT", , )
            ColnEntVar(14).Add("evAccessRights", "NAME", , )

            ColnEntVar(15) = New Collection
            ColnEntVar(15).Add(Session("evDateTime"), "INNERTEXT", , )
            ColnEntVar(15).Add("evDateTime", "NAME", , )

            ColnEntVar(16) = New Collection
            ColnEntVar(16).Add(Session("evUsrBrwLang"), "INNERTEXT", , )
            ColnEntVar(16).Add("evUsrBrwLang", "NAME", , )

            ColnEntVar(17) = New Collection
            ColnEntVar(17).Add(Session.SessionID, "INNERTEXT", , )
            ColnEntVar(17).Add("evGenUniqueID", "NAME", , )

            ColnEntVar(18) = New Collection
            ColnEntVar(18).Add("", "INNERTEXT", , )
            ColnEntVar(18).Add("evOMSplValue", "NAME", , )

            ColnEntVar(19) = New Collection
            ColnEntVar(19).Add("", "INNERTEXT", , )
            ColnEntVar(19).Add("evOMSessionValue", "NAME", , )

            ColnEntVar(20) = New Collection
            ColnEntVar(20).Add(Session("evCmpName"), "INNERTEXT", , )
            ColnEntVar(20).Add("evCmpName", "NAME", , )

            ColnEntVar(21) = New Collection
            ColnEntVar(21).Add("", "INNERTEXT", , )
            ColnEntVar(21).Add("evRecModifiedStatus", "NAME", , )

            ColnEntVar(22) = New Collection
            ColnEntVar(22).Add("", "INNERTEXT", , )
            ColnEntVar(22).Add("evModifiedBy", "NAME", , )

            ColnEntVar(23) = New Collection
            ColnEntVar(23).Add("", "INNERTEXT", , )
            ColnEntVar(23).Add("evModifiedDate", "NAME", , )
        Catch Ex As Exception
            Throw
        End Try
    End Sub
#End Region
#Region "Page Events"
    
#Region "Menu Button Events"
    Private Sub ProcBtnUp()
        Try
            Dim strScript As String
            Dim strMnuType As String
            Dim strSavHdl As String
            Dim DsUp As New DataSet
            Dim DRUpSer As DataRow
            Dim strlink As String
            Dim strLinkUrl As String
            'UP
            DsUp = ObjOmMgr.FnGetUpMenuDetl(FnRetPageHdnVal(HdnPageQryStrVal.Value, 2) + Session("evUsrId") + Now.TimeOfDay.ToString, FnRetPageHdnVal(HdnPageQryStrVal.Value, 1), Session("evUsrId"), Session("evJobRole"))
            If DsUp.Tables.Count > 0 Then
                DRUpSer = DsUp.Tables(0).Rows(0)
                strSavHdl = HdnPageQryStrVal.Value
                HdnPageQryStrVal.Value = FnChkDBNull(DRUpSer.Item("MId").Trim, "String") + "|"
                HdnPageQryStrVal.Value += FnChkDBNull(DRUpSer.Item("ScrId").Trim, "String") + "|"
                HdnPageQryStrVal.Value += FnChkDBNull(DRUpSer.Item("MenuPath").Trim, "String") + "|"
                HdnPageQryStrVal.Value += FnChkDBNull(DRUpSer.Item("AccessRights").Trim, "String")
                strlink = FnChkDBNull(DRUpSer.Item("link").Trim, "String")
                strMnuType = FnChkDBNull(DRUpSer.Item("MnuType").Trim, "String")
                If strMnuType = "M" Then
                    strLinkUrl = strlink
                Else
                    strLinkUrl = strlink & "?ACR=" & FnRetPageHdnVal(HdnPageQryStrVal.Value, 4) & "&MID=" & FnRetPageHdnVal(HdnPageQryStrVal.Value, 1) & "&SCR=" & FnRetPageHdnVal(HdnPageQryStrVal.Value, 2) & "&MPT=" & FnRetPageHdnVal(HdnPageQryStrVal.Value, 3)
                End If
                HdnPageQryStrVal.Value = strSavHdl
                DRUpSer = Nothing
                strScript = "<SCRIPT language='javascript'>FnLinkUp('" + strLinkUrl + "')</SCRIPT>"
                RegisterStartupScript("UpMenu", strScript)
            End If
        Catch ex As Exception
            Throw
        End Try
    End Sub

    Private Sub ProcBtnClose()
        Try
            Dim strScript As String
            Dim strMnuType As String
            Dim strSavHdl As String
            Dim DsClose As New DataSet
            Dim DRCloseSer As DataRow
            Dim strlink As String
            Dim strLinkUrl As String
            'Close
            DsClose = ObjOmMgr.FnGetTopMenuDetl(FnRetPageHdnVal(HdnPageQryStrVal.Value, 2) + Session("evUsrId") + Now.TimeOfDay.ToString, FnRetPageHdnVal(HdnPageQryStrVal.Value, 1), Session("evUsrId"), Session("evJobRole"))
            If DsClose.Tables.Count > 0 Then
                DRCloseSer = DsClose.Tables(0).Rows(0)
                strSavHdl = HdnPageQryStrVal.Value
                HdnPageQryStrVal.Value = FnChkDBNull(DRCloseSer.Item("MId").Trim, "String") + "|"
                HdnPageQryStrVal.Value += FnChkDBNull(DRCloseSer.Item("ScrId").Trim, "String") + "|"
                HdnPageQryStrVal.Value += FnChkDBNull(DRCloseSer.Item("MenuPath").Trim, "String") + "|"
                HdnPageQryStrVal.Value += FnChkDBNull(DRCloseSer.Item("AccessRights").Trim, "String")
                strlink = FnChkDBNull(DRCloseSer.Item("link").Trim, "String")
                strMnuType = FnChkDBNull(DRCloseSer.Item("MnuType").Trim, "String")
                If strMnuType = "M" Then
                    strLinkUrl = strlink
                Else
                    strLinkUrl = strlink & "?ACR=" & FnRetPageHdnVal(HdnPageQryStrVal.Value, 4) & "&MID=" & FnRetPageHdnVal(HdnPageQryStrVal.Value, 1) & "&SCR=" & FnRetPageHdnVal(HdnPageQryStrVal.Value, 2) & "&MPT=" & FnRetPageHdnVal(HdnPageQryStrVal.Value, 3)
                End If
                HdnPageQryStrVal.Value = strSavHdl
                DRCloseSer = Nothing
                strScript = "<SCRIPT language='javascript'>FnLinkUp('" + strLinkUrl + "')</SCRIPT>"
                RegisterStartupScript("CloseMenu", strScript)
            End If
        Catch ex As Exception
            Throw
        End Try
    End Sub
#End Region
#Region "Proc Entity Vars{ColnEntVar()} Handling"
    Private Sub AsgnEntColintoStorage()
        Try
            Dim ScrId As String

            ScrId = FnRetPageHdnVal(HdnPageQryStrVal.Value, 2)
            If Session(ScrId + "EntColl") Is Nothing Then
                Session.Add(ScrId + "EntColl", ColnEntVar)
            Else
                Session(ScrId + "EntColl") = ColnEntVar
            End If
        Catch Ex As Exception
            Throw
        End Try
    End Sub
    Private Sub GetEntColFrmStorage()
        Try
            Dim ScrId As String
            ScrId = FnRetPageHdnVal(HdnPageQryStrVal.Value, 2)


            If Session(ScrId + "EntColl") Is Nothing = False Then
                ColnEntVar = Session(ScrId + "EntColl")
            Else
                procInitEntVar()
            End If
        Catch Ex As Exception
            Throw
        End Try
    End Sub
#End Region
#Region "Proc DsFlds Handling"
    Private Sub AsgnDsfldsintoSession()
        Try
            Dim ScrId As String
            ScrId = FnRetPageHdnVal(HdnPageQryStrVal.Value, 2)
            If Session(ScrId + "Dsflds") Is Nothing Then
                Session.Add(ScrId + "Dsflds", dsFlds)
            Else
                Session(ScrId + "Dsflds") = dsFlds
            End If
        Catch Ex As Exception
            Throw
        End Try
    End Sub
    Private Sub GetDsfldsFrmSession()
        Try
            Dim ScrId As String
            ScrId = FnRetPageHdnVal(HdnPageQryStrVal.Value, 2)
            If Session(ScrId + "Dsflds") Is Nothing = False Then
                dsFlds = Session(ScrId + "Dsflds")
            End If
        Catch Ex As Exception
            Throw
        End Try
    End Sub
#End Region
#Region "ProcRefreshSessions"
    Private Sub ProcRefreshSessions()
        Try
            'fno0055 begin
            If IsNothing(Session("evUsrBrwLang")) = False Then
                strlang = Session("evUsrBrwLang")
            Else
                strlang = Session("evBrDefLangId")
            End If
            'fno0055 end
            tdBusDt.InnerText = Session("evBusnsDt")
            sbDatePnl.InnerText = Now.Date
            FnRecModifyStatus(False)
            StrScrType = Request.QueryString.Item("SCRTYP")
        Catch ex As Exception
            Throw
        End Try
    End Sub
#End Region
#Region "Proc Assign Entity Vars from Declared Var values"
    Private Sub ProcAsgnEntValues()
        Try
            HdnMenuID.Value = FnRetPageHdnVal(HdnPageQryStrVal.Value, 1)
            HdnScreenID.Value = FnRetPageHdnVal(HdnPageQryStrVal.Value, 2)
            tdMenuPath.InnerText = FnRetPageHdnVal(HdnPageQryStrVal.Value, 3)
            tdBankName.InnerText = Session("evBnkName") & "-" & Session("evBrName")
            LBLCmpName.Text = Session("evCmpName")
            tdPrdDesc.InnerText = Session("evPrdDesc")
            'fno0165 begin
            sbUsrPnl.InnerText = Session("evUsrId") & "[" & Session("evJobRole") & "]"
            'fno0165 end

        Catch ex As Exception
            Throw
        End Try
    End Sub
#End Region
#End Region
#Region "Action Methods"
    Private Sub ProcDraftAction()
        Try
            Dim lstrResult As Object
            'SaveDraft
            lstrResult = FnSaveValues()
            If lstrResult <> "-1" Then
                FnShowMsgPage(ToolTxt.Value.Trim, False)
            Else
                FnRetriveFromDs()
                HdnDynTlBrChange.Value = ToolTxt.Value + "#" + HdnDynTlBrChange.Value
                Me.ViewState("ClrKeyFlds") = True
                Me.ViewState("ClrNonKeyFlds") = True
                HdnErrMsgTxt.Value = "-1"
                FnShowMsgPage("F", True)
            End If
        Catch ex As Exception
            Throw
        End Try
    End Sub
    Private Sub ProcGetHistoryAction()
        Try
            Dim lstrResult As Object
            'GetHistory
            lstrResult = FnGetHistoryValues()
            If lstrResult <> "-1" Then
                FnShowMsgPage(ToolTxt.Value.Trim, False)
            Else
                FnRetriveFromDs()
                HdnDynTlBrChange.Value = ToolTxt.Value + "#" + HdnDynTlBrChange.Value
                Me.ViewState("ClrKeyFlds") = False
                Me.ViewState("ClrNonKeyFlds") = False
                FnShowNonKeyFlds(False, True)
                FnEnableBtnCtls(True)
                SetFocus("txtGetIt")
            End If
        Catch ex As Exception
            Throw
        End Try
    End Sub
    Private Sub ProcGetDraftAction()
        Try
            Dim lstrResult As Object
            'GetDraft
            lstrResult = FnGetDraftValues()
            If lstrResult <> "-1" Then
                FnShowMsgPage(ToolTxt.Value.Trim, False)
            Else
                FnRetriveFromDs()
                HdnDynTlBrChange.Value = ToolTxt.Value + "#" + HdnDynTlBrChange.Value
                Me.ViewState("ClrKeyFlds") = False
                Me.ViewState("ClrNonKeyFlds") = False
                FnShowNonKeyFlds(True, True)
                FnEnableBtnCtls(True)
            End If
        Catch ex As Exception
            Throw
        End Try
    End Sub
    Private Sub ProcGetUnauthorised()
        Try
            Dim lstrResult As Object
            'GetUnauth
            lstrResult = FnGetUnauthorised()
            If lstrResult <> "-1" Then
                FnShowMsgPage(ToolTxt.Value.Trim, False)
            Else
                FnRetriveFromDs()
                HdnDynTlBrChange.Value = ToolTxt.Value + "#" + HdnDynTlBrChange.Value
                Me.ViewState("ClrKeyFlds") = False
                Me.ViewState("ClrNonKeyFlds") = False
                FnShowNonKeyFlds(False, False)
                FnEnableKeyCtls(False)
                FnEnableSubKeyCtls(False)
                FnEnableBtnCtls(True)
                SetFocus("txtGetIt")
            End If
        Catch ex As Exception
            Throw
        End Try
    End Sub
    Private Sub ProcApprovalAction()
        Try
            Dim lstrResult As Object
            'Approve
            lstrResult = FnSaveValues()
            If lstrResult <> "-1" Then
                FnShowMsgPage(ToolTxt.Value.Trim, False)
            Else
                FnRetriveFromDs()
                HdnDynTlBrChange.Value = ToolTxt.Value + "#" + HdnDynTlBrChange.Value
                Me.ViewState("ClrKeyFlds") = True
                Me.ViewState("ClrNonKeyFlds") = True
                HdnErrMsgTxt.Value = "-1"
                FnShowMsgPage("AP", True)
            End If
        Catch ex As Exception
            Throw
        End Try
    End Sub
    Private Sub ProcRejectAction()
        Try
            Dim lstrResult As Object
            'Reject
            lstrResult = FnSaveValues()
            If lstrResult <> "-1" Then
                FnShowMsgPage(ToolTxt.Value.Trim, False)
            Else
                FnRetriveFromDs()
                HdnDynTlBrChange.Value = ToolTxt.Value + "#" + HdnDynTlBrChange.Value
                Me.ViewState("ClrKeyFlds") = True
                Me.ViewState("ClrNonKeyFlds") = True
                HdnErrMsgTxt.Value = "-1"
                FnShowMsgPage("R", True)
            End If
        Catch ex As Exception
            Throw
        End Try
    End Sub
    Private Sub ProcConfirmAction()
        Try
            Dim lstrResult As Object
            'Confirm
            lstrResult = FnSaveValues()
            If lstrResult <> "-1" Then
                FnShowMsgPage(ToolTxt.Value.Trim, False)
            Else
                FnRetriveFromDs()
                HdnDynTlBrChange.Value = ToolTxt.Value + "#" + HdnDynTlBrChange.Value
                Me.ViewState("ClrKeyFlds") = True
                Me.ViewState("ClrNonKeyFlds") = True
                HdnErrMsgTxt.Value = "-1"
                FnShowMsgPage("CN", True)
            End If
        Catch ex As Exception
            Throw
        End Try
    End Sub
    Private Sub ProcExecuteAction()
        Try
            Dim lstrResult As Object
            'Execute
            lstrResult = FnExecuteValues()
            If lstrResult <> "-1" Then
                FnShowMsgPage(ToolTxt.Value.Trim, False)
            Else
                HdnErrMsgTxt.Value = "-1"
                FnShowMsgPage("E", True)
            End If
        Catch ex As Exception
            Throw
        End Try
    End Sub
    Private Sub ProcPrintAction()
        Try
            Dim lstrResult As Object
            'Print
            lstrResult = FnPrintValues()
            If lstrResult <> "-1" Then
                FnShowMsgPage(ToolTxt.Value.Trim, False)
            Else
                Dim DRUrlChk As DataRow

                DRUrlChk = dsFlds.Tables("TBLCONTROLDEF").Rows(0)
                ProcGenerateRpt(DRUrlChk.Item("URL"))
                DRUrlChk = Nothing
                FnFocusToFirstCtl()
            End If
        Catch ex As Exception
            Throw
        End Try
    End Sub
    Private Sub ProcDeleteAction()
        Try
            Dim lstrResult As Object
            'Delete
            lstrResult = FnDeleteValues()
            If lstrResult <> "-1" Then
                FnShowMsgPage(ToolTxt.Value.Trim, False)
            Else
                FnRetriveFromDs()
                HdnDynTlBrChange.Value = ToolTxt.Value + "#" + HdnDynTlBrChange.Value
                HdnErrMsgTxt.Value = "-1"
                FnShowMsgPage("D", True)
            End If
        Catch ex As Exception
            Throw
        End Try
    End Sub
#End Region
End Class
