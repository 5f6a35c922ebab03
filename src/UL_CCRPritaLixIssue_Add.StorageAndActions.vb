#Region "Imports Directives"
Imports System.Data.SqlClient
Imports TTClasses.Front
Imports OM
Imports TTDAL.OM
Imports Model.OM
Imports TTConstants
Imports TTModelConstants
Imports TTDALUtil
Imports DB_TT_APPCOMMON_FINAL.APP_COMMON

#End Region

Partial Public Class UL_CCRPritaLixIssue_Add
    Inherits System.Web.UI.Page

#Region " Variable Declaration "

#End Region


#Region " Private Sub procInitEntVar - Procedure to initliase the Entity Variables "

    Private Sub procInitEntVar()
        Try
            ReDim ColnEntVar(24)

            ColnEntVar(0) = New Collection()
            ColnEntVar(0).Add(Session("evUsrId"), "INNERTEXT")
            ColnEntVar(0).Add("evUsrId", "NAME")

            ColnEntVar(1) = New Collection()
            ColnEntVar(1).Add(Session("evJobRole"), "INNERTEXT")
            ColnEntVar(1).Add("evJobRole", "NAME")

            ColnEntVar(2) = New Collection()
            ColnEntVar(2).Add(Session("evLogDt"), "INNERTEXT")
            ColnEntVar(2).Add("evLogDt", "NAME")

            ColnEntVar(3) = New Collection()
            ColnEntVar(3).Add(Session("evLogTime"), "INNERTEXT")
            ColnEntVar(3).Add("evLogTime", "NAME")

            ColnEntVar(4) = New Collection()
            ColnEntVar(4).Add(FnRetPageHdnVal(HdnPageQryStrVal.Value, 1), "INNERTEXT")
            ColnEntVar(4).Add("evMnuId", "NAME")

            ColnEntVar(5) = New Collection()
            ColnEntVar(5).Add(FnRetPageHdnVal(HdnPageQryStrVal.Value, 2), "INNERTEXT")
            ColnEntVar(5).Add("evScrId", "NAME")

            ColnEntVar(6) = New Collection()
            ColnEntVar(6).Add("Z", "INNERTEXT")
            ColnEntVar(6).Add("evOprtnTag", "NAME")

            ColnEntVar(7) = New Collection()
            ColnEntVar(7).Add("", "INNERTEXT")
            ColnEntVar(7).Add("evRecStatus", "NAME")

            ColnEntVar(8) = New Collection()
            ColnEntVar(8).Add("", "INNERTEXT")
            ColnEntVar(8).Add("evTaskName", "NAME")

            ColnEntVar(9) = New Collection()
            ColnEntVar(9).Add(Session("evBrId"), "INNERTEXT")
            ColnEntVar(9).Add("evBrId", "NAME")

            ColnEntVar(10) = New Collection()
            ColnEntVar(10).Add(Session("evBrName"), "INNERTEXT")
            ColnEntVar(10).Add("evBrName", "NAME")

            ColnEntVar(11) = New Collection()
            ColnEntVar(11).Add(Session("evBusnsDt"), "INNERTEXT")
            ColnEntVar(11).Add("evBusnsDt", "NAME")

            ColnEntVar(12) = New Collection()
            ColnEntVar(12).Add(Session("evBrCyId"), "INNERTEXT")
            ColnEntVar(12).Add("evBrCyId", "NAME")

            ColnEntVar(13) = New Collection()
            ColnEntVar(13).Add(Session("evBrDefLangId"), "INNERTEXT")
            ColnEntVar(13).Add("evBrDefLangId", "NAME")

            ColnEntVar(14) = New Collection()
            ColnEntVar(14).Add(FnRetPageHdnVal(HdnPageQryStrVal.Value, 4), "INNERTEXT")
            ColnEntVar(14).Add("evAccessRights", "NAME")

            ColnEntVar(15) = New Collection()
            ColnEntVar(15).Add(Session("evDateTime"), "INNERTEXT")
            ColnEntVar(15).Add("evDateTime", "NAME")

            ColnEntVar(16) = New Collection()
            ColnEntVar(16).Add(Session("evUsrBrwLang"), "INNERTEXT")
            ColnEntVar(16).Add("evUsrBrwLang", "NAME")

            ColnEntVar(17) = New Collection()
            ColnEntVar(17).Add(Session.SessionID, "INNERTEXT")
            ColnEntVar(17).Add("evGenUniqueID", "NAME")

            ColnEntVar(18) = New Collection()
            ColnEntVar(18).Add("", "INNERTEXT")
            ColnEntVar(18).Add("evOMSplValue", "NAME")

            ColnEntVar(19) = New Collection()
            ColnEntVar(19).Add("", "INNERTEXT")
            ColnEntVar(19).Add("evOMSessionValue", "NAME")

            ColnEntVar(20) = New Collection()
            ColnEntVar(20).Add(Session("evCmpName"), "INNERTEXT")
            ColnEntVar(20).Add("evCmpName", "NAME")

            ColnEntVar(21) = New Collection()
            ColnEntVar(21).Add("", "INNERTEXT")
            ColnEntVar(21).Add("evRecModifiedStatus", "NAME")

            ColnEntVar(22) = New Collection()
            ColnEntVar(22).Add("", "INNERTEXT")
            ColnEntVar(22).Add("evModifiedBy", "NAME")

            ColnEntVar(23) = New Collection()
            ColnEntVar(23).Add("", "INNERTEXT")
            ColnEntVar(23).Add("evModifiedDate", "NAME")

            ColnEntVar(24) = New Collection()
            ColnEntVar(24).Add(CStr(Session.Timeout * 60 * 1000), "INNERTEXT")
            ColnEntVar(24).Add("evSessionExp", "NAME")

        Catch
            Throw
        End Try
    End Sub

#End Region

#Region " Button Up "

    Private Sub ProcBtnUp()
        Dim ds As New System.Data.DataSet
        Dim strVrtDir, strLinkUrl, StrMnuType, strTmp, StrHdnPageQryStrVal As String
        Try
            ds = ObjOmMgr.FnGetUpMenuDetl(CStr(FnRetPageHdnVal(HdnPageQryStrVal.Value, 2) + Session("evUsrId") + Now.TimeOfDay.ToString), FnRetPageHdnVal(HdnPageQryStrVal.Value, 1), Session("evUsrId"), Session("evJobRole"))
            If ds.Tables.Count > 0 Then
                Dim dr As DataRow
                dr = ds.Tables(0).Rows(0)
                StrHdnPageQryStrVal = HdnPageQryStrVal.Value
                'Adding MenuId
                HdnPageQryStrVal.Value = FnChkDBNull(dr("MId").Trim, "String") + "|"
                'Adding ScreenId
                HdnPageQryStrVal.Value += FnChkDBNull(dr("ScrId").Trim, "String") + "|"
                ' Adding MenuPath
                HdnPageQryStrVal.Value += FnChkDBNull(dr("MenuPath").Trim, "String") + "|"
                ' Adding AccessRights
                HdnPageQryStrVal.Value += FnChkDBNull(dr("AccessRights").Trim, "String")
                strVrtDir = FnChkDBNull(dr("link").Trim, "String")
                StrMnuType = FnChkDBNull(dr("MnuType").Trim, "String")
                If StrMnuType = "M" Then
                    strLinkUrl = strVrtDir
                Else
                    strLinkUrl = strVrtDir + "?ACR=" & FnRetPageHdnVal(Me.HdnPageQryStrVal.Value, 4) & "&MID=" & FnRetPageHdnVal(Me.HdnPageQryStrVal.Value, 1) & "&SCR=" & FnRetPageHdnVal(Me.HdnPageQryStrVal.Value, 2) & "&MPT=" & FnRetPageHdnVal(Me.HdnPageQryStrVal.Value, 3)

                End If
                HdnPageQryStrVal.Value = StrHdnPageQryStrVal
                dr = Nothing
                strTmp = "<SCRIPT language='javascript'>FnLinkUp('" & strLinkUrl & "')</SCRIPT>"
                RegisterStartupScript("UpMenu", strTmp)
            End If
        Catch ex As Exception
            Throw
        End Try
    End Sub

#End Region

#Region " Close Button "

    Private Sub ProcBtnClose()
        Dim ds As New System.Data.DataSet
        Dim strVrtDir, strLinkUrl, StrMnuType, strTmp, StrHdnPageQryStrVal As String
        Try
            ds = ObjOmMgr.FnGetTopMenuDetl(CStr(FnRetPageHdnVal(HdnPageQryStrVal.Value, 2) + Session("evUsrId") + Now.TimeOfDay.ToString), FnRetPageHdnVal(HdnPageQryStrVal.Value, 1), Session("evUsrId"), Session("evJobRole"))
            If ds.Tables.Count > 0 Then
                Dim dr As DataRow
                dr = ds.Tables(0).Rows(0)
                StrHdnPageQryStrVal = HdnPageQryStrVal.Value
                'Adding MenuId
                HdnPageQryStrVal.Value = FnChkDBNull(dr("MId").Trim, "String") + "|"
                'Adding ScreenId
                HdnPageQryStrVal.Value += FnChkDBNull(dr("ScrId").Trim, "String") + "|"
                ' Adding MenuPath
                HdnPageQryStrVal.Value += FnChkDBNull(dr("MenuPath").Trim, "String") + "|"
                ' Adding AccessRights
                HdnPageQryStrVal.Value += FnChkDBNull(dr("AccessRights").Trim, "String")
                strVrtDir = FnChkDBNull(dr("link").Trim, "String")
                StrMnuType = FnChkDBNull(dr("MnuType").Trim, "String")
                If StrMnuType = "M" Then
                    strLinkUrl = strVrtDir
                Else
                    strLinkUrl = strVrtDir + "?ACR=" & FnRetPageHdnVal(Me.HdnPageQryStrVal.Value, 4) & "&MID=" & FnRetPageHdnVal(Me.HdnPageQryStrVal.Value, 1) & "&SCR=" & FnRetPageHdnVal(Me.HdnPageQryStrVal.Value, 2) & "&MPT=" & FnRetPageHdnVal(Me.HdnPageQryStrVal.Value, 3)
                End If
                HdnPageQryStrVal.Value = StrHdnPageQryStrVal
                dr = Nothing
                strTmp = "<SCRIPT language='javascript'>FnLinkUp('" & strLinkUrl & "')</SCRIPT>"
                RegisterStartupScript("CloseMenu", strTmp)
            End If
        Catch ex As Exception
            Throw
        End Try
    End Sub

#End Region

#Region "Handling Storage"
    Private Sub AsgnEntColintoStorage()

        Dim StrScrId As String
        Try
            StrScrId = FnRetPageHdnVal(HdnPageQryStrVal.Value, 2)
            If Session(StrScrId + "EntColl") Is Nothing Then
                Session.Add(StrScrId + "EntColl", ColnEntVar)
            Else
                Session(StrScrId + "EntColl") = ColnEntVar
            End If
        Catch
            Throw
        End Try
    End Sub
#End Region

#Region " Handling Storage "
    Private Sub GetEntColFrmStorage()
        Dim StrScrId As String
        Try
            StrScrId = FnRetPageHdnVal(HdnPageQryStrVal.Value, 2)

            If Session(StrScrId + "EntColl") IsNot Nothing Then
                ColnEntVar = Session(StrScrId + "EntColl")
            Else
                procInitEntVar()
            End If
        Catch
            Throw
        End Try
    End Sub
#End Region


#Region "Handling Storage"
    Private Sub AsgnDsfldsintoSession()
        Dim StrScrId As String
        Try
            StrScrId = FnRetPageHdnVal(HdnPageQryStrVal.Value, 2)
            If Session(StrScrId + "Dsflds") Is Nothing Then
                Session.Add(StrScrId + "Dsflds", dsFlds)
            Else
                Session(StrScrId + "Dsflds") = dsFlds
            End If
        Catch
            Throw
        End Try
    End Sub
#End Region

#Region " Handling Storage "
    Private Sub GetDsfldsFrmSession()
        Dim StrScrId As String
        Try
            StrScrId = FnRetPageHdnVal(HdnPageQryStrVal.Value, 2)

            If Session(StrScrId + "Dsflds") IsNot Nothing Then
                dsFlds = Session(StrScrId + "Dsflds")
            End If
        Catch
            Throw
        End Try
    End Sub
#End Region

#Region "Refresh Handling"
    Private Sub ProcRefreshSessions()
        Try
            'Screen Level Sessions which can change from other screen should be handled here

            If Not IsNothing(Session("evUsrBrwLang")) Then
                strlang = Session("evUsrBrwLang")
            Else
                strlang = Session("evBrDefLangId")
            End If
            tdBusDt.InnerText = Session("evBusnsDt")
            sbDatePnl.InnerText = Now.Date()
            FnRecModifyStatus(False)
            StrScrType = Request.QueryString("SCRTYP")
        Catch
            Throw
        End Try
    End Sub
#End Region

#Region "Assign Entity Values"

    Private Sub ProcAsgnEntValues()
        Try
            HdnMenuID.Value = FnRetPageHdnVal(HdnPageQryStrVal.Value, 1)
            HdnScreenID.Value = FnRetPageHdnVal(HdnPageQryStrVal.Value, 2)
            tdMenuPath.InnerText = FnRetPageHdnVal(HdnPageQryStrVal.Value, 3)
            tdBankName.InnerText = Session("evBnkName") & "-" & Session("evBrName")
            LBLCmpName.Text = Session("evCmpName")
            tdPrdDesc.InnerText = Session("evPrdDesc")
            sbUsrPnl.InnerText = Session("evUsrId") & "[" & Session("evJobRole") & "]"
        Catch
            Throw
        End Try
    End Sub

#End Region

#Region "Generalised Implementation Of retrieving -Save"

#Region " Procedure for Save Code "

    Private Sub ProcDraftAction() ' Call Back Function For Save Event 
        Try
            Dim varRetVal As Object
            varRetVal = FnSaveValues()
            If varRetVal <> "-1" Then
                FnShowMsgPage(ToolTxt.Value.Trim, False)
            Else

                FnRetriveFromDs() 'retrieving will take place here
                HdnDynTlBrChange.Value = ToolTxt.Value & "#" & HdnDynTlBrChange.Value
                ViewState("ClrKeyFlds") = True
                ViewState("ClrNonKeyFlds") = True
                HdnErrMsgTxt.Value = "-1"
                FnShowMsgPage("F", True)
            End If


        Catch
            Throw
        End Try
    End Sub
#End Region

#End Region

#Region "Generalised Implementation Of retrieving -GetHistory"

#Region " Procedure for GetHistory Code "
    Private Sub ProcGetHistoryAction() ' Call Back Function For GetHistory Event 
        Try

            Dim varRetVal As Object
            varRetVal = FnGetHistoryValues()
            If varRetVal <> "-1" Then
                FnShowMsgPage(ToolTxt.Value.Trim, False)
                Exit Sub
            End If

            FnRetriveFromDs()
            HdnDynTlBrChange.Value = ToolTxt.Value & "#" & HdnDynTlBrChange.Value
            ViewState("ClrKeyFlds") = False
            ViewState("ClrNonKeyFlds") = False
            FnShowNonKeyFlds(False, True)
            FnEnableBtnCtls(True)
            SetFocus("txtGetIt")
        Catch
            Throw
        End Try
    End Sub

#End Region

#End Region

#Region "Generalised Implementation Of retrieving -Get/GetDraft"

#Region " Procedure for GetDraft Code "
    Private Sub ProcGetDraftAction() ' Call Back Function For GetDraft Event 
        Try
            Dim varRetVal As Object
            varRetVal = FnGetDraftValues()

            If varRetVal <> "-1" Then
                FnShowMsgPage(ToolTxt.Value.Trim, False)
                Exit Sub
            End If
            FnRetriveFromDs()
            HdnDynTlBrChange.Value = ToolTxt.Value & "#" & HdnDynTlBrChange.Value
            ViewState("ClrKeyFlds") = False
            ViewState("ClrNonKeyFlds") = False
            FnShowNonKeyFlds(True, True)
            FnEnableBtnCtls(True)
        Catch
            Throw
        End Try
    End Sub

#End Region

#End Region

#Region "Generalised Implementation Of retrieving -GetUnauthorised"

#Region " Procedure for GetUnauthorised Code "
    Private Sub ProcGetUnauthorised() ' Call Back Function For GetUnauthorised Event 
        Try
            Dim varRetVal As Object

            varRetVal = FnGetUnauthorised()

            If varRetVal <> "-1" Then
                FnShowMsgPage(ToolTxt.Value.Trim, False)
                Exit Sub
            End If

            FnRetriveFromDs()
            HdnDynTlBrChange.Value = ToolTxt.Value & "#" & HdnDynTlBrChange.Value
            ViewState("ClrKeyFlds") = False
            ViewState("ClrNonKeyFlds") = False
            FnShowNonKeyFlds(False, False)
            FnEnableKeyCtls(False)
            FnEnableSubKeyCtls(False)
            FnEnableBtnCtls(True)
            SetFocus("txtGetIt")
        Catch
            Throw
        End Try
    End Sub

#End Region


#End Region

#Region "Generalised Implementation Of retrieving -Approve Save"

#Region " Procedure for ApprovalSave Code "
    Private Sub ProcApprovalAction() ' Call Back Function For Approval Event 
        Try
            Dim varRetVal As Object

            varRetVal = FnSaveValues()
            If varRetVal <> "-1" Then
                FnShowMsgPage(ToolTxt.Value.Trim, False)
            Else
                FnRetriveFromDs() 'retrieving will take place here
                HdnDynTlBrChange.Value = ToolTxt.Value & "#" & HdnDynTlBrChange.Value
                ViewState("ClrKeyFlds") = True
                ViewState("ClrNonKeyFlds") = True

                HdnErrMsgTxt.Value = "-1"
                FnShowMsgPage("AP", True)
            End If
        Catch
            Throw
        End Try
    End Sub

#End Region
#End Region

#Region "Generalised Implementation Of retrieving -Reject save"

#Region " Procedure for RejectSave Code "
    Private Sub ProcRejectAction() ' Call Back Function For Reject Event 
        Try
            Dim varRetVal As Object
            varRetVal = FnSaveValues()

            If varRetVal <> "-1" Then
                FnShowMsgPage(ToolTxt.Value.Trim, False)
            Else
                FnRetriveFromDs() 'retrieving will take place here
                HdnDynTlBrChange.Value = ToolTxt.Value & "#" & HdnDynTlBrChange.Value
                ViewState("ClrKeyFlds") = True
                ViewState("ClrNonKeyFlds") = True
                HdnErrMsgTxt.Value = "-1"
                FnShowMsgPage("R", True)
            End If
        Catch
            Throw
        End Try
    End Sub
#End Region

#End Region

#Region "Generalised Implementation Of retrieving -Confirm"

#Region " Procedure for Confirm Code "
    Private Sub ProcConfirmAction() ' Call Back Function For Confirm Event 
        Try
            Dim varRetVal As Object
            varRetVal = FnSaveValues()
            If varRetVal <> "-1" Then
                FnShowMsgPage(ToolTxt.Value.Trim, False)
            Else
                FnRetriveFromDs() 'retrieving will take place here
                HdnDynTlBrChange.Value = ToolTxt.Value & "#" & HdnDynTlBrChange.Value
                ViewState("ClrKeyFlds") = True
                ViewState("ClrNonKeyFlds") = True
                HdnErrMsgTxt.Value = "-1"
                FnShowMsgPage("CN", True)
            End If
        Catch
            Throw
        End Try
    End Sub
#End Region

#End Region

#Region " Execute Action "

    Private Sub ProcExecuteAction() ' Call Back Function For Execute Event
        Try
            Dim varRetVal As Object
            varRetVal = FnExecuteValues()

            If varRetVal <> "-1" Then
                FnShowMsgPage(ToolTxt.Value.Trim, False)
            Else
                HdnErrMsgTxt.Value = "-1"
                FnShowMsgPage("E", True)

            End If
        Catch
            Throw
        End Try
    End Sub

#End Region

#Region " Print Action "

    Private Sub ProcPrintAction() ' Call Back Function For Print Event
        Try
            Dim varRetVal As Object
            varRetVal = FnPrintValues()

            If varRetVal <> "-1" Then
                FnShowMsgPage(ToolTxt.Value.Trim, False)
            Else
                Dim dr As DataRow
                dr = dsFlds.Tables("TBLCONTROLDEF").Rows(0)
                Call ProcGenerateRpt(dr("URL"))
                dr = Nothing
                FnFocusToFirstCtl()
            End If
        Catch
            Throw
        End Try
    End Sub

#End Region

#Region " Delete Action "

    Private Sub ProcDeleteAction()
        Try
            Dim varRetVal As Object
            varRetVal = FnDeleteValues()
            If (varRetVal <> "-1") Then
                FnShowMsgPage(ToolTxt.Value.Trim, False)
            Else
                FnRetriveFromDs()
                HdnDynTlBrChange.Value = ToolTxt.Value & "#" & HdnDynTlBrChange.Value
                HdnErrMsgTxt.Value = "-1"
                FnShowMsgPage("D", True)

            End If
        Catch
            Throw
        End Try
    End Sub
#End Region

End Class
