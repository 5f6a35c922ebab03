Imports TTConstants
Imports Resources.ResourceManager
Partial Public Class UL_LON_ReVal_Data
    Inherits System.Web.UI.Page

#Region "Procedures"
    Private Sub procInitEntVar()
        Try
            ReDim ColnEntVar(23)
            'User Id    
            ColnEntVar(0) = New Collection
            ColnEntVar(0).Add(Session("evUsrId"), "INNERTEXT")
            ColnEntVar(0).Add("evUsrId", "NAME")

            'UserGroup
            ColnEntVar(1) = New Collection
            ColnEntVar(1).Add(Session("evJobRole"), "INNERTEXT")
            ColnEntVar(1).Add("evJobRole", "NAME")

            'Login Date
            ColnEntVar(2) = New Collection
            ColnEntVar(2).Add(Session("evLogDt"), "INNERTEXT")
            ColnEntVar(2).Add("evLogDt", "NAME")

            'Login Time
            ColnEntVar(3) = New Collection
            ColnEntVar(3).Add(Session("evLogTime"), "INNERTEXT")
            ColnEntVar(3).Add("evLogTime", "NAME")

            'Menu Id
            ColnEntVar(4) = New Collection
            ColnEntVar(4).Add(FnRetPageHdnVal(HdnPageQryStrVal.Value, 1), "INNERTEXT")
            ColnEntVar(4).Add("evMnuId", "NAME")

            'Screen Id
            ColnEntVar(5) = New Collection
            ColnEntVar(5).Add(FnRetPageHdnVal(HdnPageQryStrVal.Value, 2), "INNERTEXT")
            ColnEntVar(5).Add("evScrId", "NAME")

            'Operational Tag
            ColnEntVar(6) = New Collection
            ColnEntVar(6).Add("Z", "INNERTEXT")
            ColnEntVar(6).Add("evOprtnTag", "NAME")

            'View Stage Record Status
            ColnEntVar(7) = New Collection
            ColnEntVar(7).Add("", "INNERTEXT")
            ColnEntVar(7).Add("evRecStatus", "NAME")

            'Task Defn Name
            ColnEntVar(8) = New Collection
            ColnEntVar(8).Add("", "INNERTEXT")
            ColnEntVar(8).Add("evTaskName", "NAME")

            'Branch Id
            ColnEntVar(9) = New Collection
            ColnEntVar(9).Add(Session("evBrId"), "INNERTEXT")
            ColnEntVar(9).Add("evBrId", "NAME")

            'Branch Name
            ColnEntVar(10) = New Collection
            ColnEntVar(10).Add(Session("evBrName"), "INNERTEXT")
            ColnEntVar(10).Add("evBrName", "NAME")

            'Business Date
            ColnEntVar(11) = New Collection
            ColnEntVar(11).Add(Session("evBusnsDt"), "INNERTEXT")
            ColnEntVar(11).Add("evBusnsDt", "NAME")

            'Branch Currency
            ColnEntVar(12) = New Collection
            ColnEntVar(12).Add(Session("evBrCyId"), "INNERTEXT")
            ColnEntVar(12).Add("evBrCyId", "NAME")

            'Branch Language
            ColnEntVar(13) = New Collection
            ColnEntVar(13).Add(Session("evBrDefLangId"), "INNERTEXT")
            ColnEntVar(13).Add("evBrDefLangId", "NAME")

            'Access Rights Tag
            ColnEntVar(14) = New Collection
            ColnEntVar(14).Add(FnRetPageHdnVal(HdnPageQryStrVal.Value, 4), "INNERTEXT")
            ColnEntVar(14).Add("evAccessRights", "NAME")

            'Date Time
            ColnEntVar(15) = New Collection
            ColnEntVar(15).Add(Session("evDateTime"), "INNERTEXT")
            ColnEntVar(15).Add("evDateTime", "NAME")

            'User Browser Language
            ColnEntVar(16) = New Collection
            ColnEntVar(16).Add(Session("evUsrBrwLang"), "INNERTEXT")
            ColnEntVar(16).Add("evUsrBrwLang", "NAME")

            'Generated Unique Id 
            ColnEntVar(17) = New Collection
            ColnEntVar(17).Add(Session.SessionID, "INNERTEXT")
            ColnEntVar(17).Add("evGenUniqueID", "NAME")

            'Special Value
            ColnEntVar(18) = New Collection
            ColnEntVar(18).Add("", "INNERTEXT")
            ColnEntVar(18).Add("evOMSplValue", "NAME")

            'Session Value
            ColnEntVar(19) = New Collection
            ColnEntVar(19).Add("", "INNERTEXT")
            ColnEntVar(19).Add("evOMSessionValue", "NAME")

            'Company Name
            ColnEntVar(20) = New Collection
            ColnEntVar(20).Add(Session("evCmpName"), "INNERTEXT")
            ColnEntVar(20).Add("evCmpName", "NAME")

            'Record Modified Status
            ColnEntVar(21) = New Collection
            ColnEntVar(21).Add("", "INNERTEXT")
            ColnEntVar(21).Add("evRecModifiedStatus", "NAME")
            'Modified By
            ColnEntVar(22) = New Collection
            ColnEntVar(22).Add("", "INNERTEXT")
            ColnEntVar(22).Add("evModifiedBy", "NAME")

            'Modified Date
            ColnEntVar(23) = New Collection
            ColnEntVar(23).Add("", "INNERTEXT")
            ColnEntVar(23).Add("evModifiedDate", "NAME")

        Catch ex As Exception
            Throw
        End Try
    End Sub
    Private Sub ProcBtnUp()
        Dim objDs As DataSet
        Dim drw As DataRow
        Dim strMnuPath As String
        Dim strMnuType As String
        Dim strLinkUrl As String
        Dim strMnuLink As String
        Dim strJs As String
        Dim strFinalUpLink As String
        Try
            objDs = New DataSet
            objDs = ObjOmMgr.FnGetUpMenuDetl(FnRetPageHdnVal(HdnPageQryStrVal.Value, 2) + Session("evUsrId") + DateAndTime.Now.TimeOfDay.ToString, FnRetPageHdnVal(HdnPageQryStrVal.Value, 1), Session("evUsrId"), Session("evJobRole"))
            If objDs.Tables.Count > 0 Then
                drw = objDs.Tables(0).Rows(0)
                strFinalUpLink = HdnPageQryStrVal.Value
                HdnPageQryStrVal.Value = FnChkDBNull(drw("MId").Trim, "String") + "|"
                HdnPageQryStrVal.Value += FnChkDBNull(drw("ScrId").Trim, "String") + "|"
                HdnPageQryStrVal.Value += FnChkDBNull(drw("MenuPath").Trim, "String") + "|"
                HdnPageQryStrVal.Value += FnChkDBNull(drw("AccessRights").Trim, "String")
                strMnuLink = FnChkDBNull(drw("link").Trim, "String")
                strLinkUrl = FnChkDBNull(drw("MnuType").Trim, "String")
                If strLinkUrl = "M" Then
                    strLinkUrl = strMnuLink
                Else
                    strLinkUrl = strMnuLink + "?" + "ACR" & "=" & FnRetPageHdnVal(HdnPageQryStrVal.Value, 4) & "&" + "MID" + "=" & FnRetPageHdnVal(HdnPageQryStrVal.Value, 1) & "&" + "SCR" & "=" & FnRetPageHdnVal(HdnPageQryStrVal.Value, 2) & "&" + "MPT" + "=" & FnRetPageHdnVal(HdnPageQryStrVal.Value, 3)
                End If
                HdnPageQryStrVal.Value = strFinalUpLink
                drw = Nothing
                strJs = "<SCRIPT language='javascript'>FnLinkUp('" + strLinkUrl + "')</SCRIPT>"
                RegisterStartupScript("UpMenu", strJs)
            End If
        Catch ex As Exception
            Throw
        Finally
        End Try
    End Sub
    Private Sub ProcBtnClose()
        Dim objDs As DataSet
        Dim drw As DataRow
        Dim strMnuPath As String
        Dim strMnuType As String
        Dim strLinkUrl As String
        Dim strMnuLink As String
        Dim strJs As String
        Dim strFinalTopLink As String
        Try
            objDs = New DataSet
            objDs = ObjOmMgr.FnGetTopMenuDetl(FnRetPageHdnVal(HdnPageQryStrVal.Value, 2) + Session("evUsrId") + DateAndTime.Now.TimeOfDay.ToString, FnRetPageHdnVal(HdnPageQryStrVal.Value, 1), Session("evUsrId"), Session("evJobRole"))
            If objDs.Tables.Count > 0 Then
                drw = objDs.Tables(0).Rows(0)
                strFinalTopLink = HdnPageQryStrVal.Value
                HdnPageQryStrVal.Value = FnChkDBNull(drw("MId").Trim, "String") + "|"
                HdnPageQryStrVal.Value += FnChkDBNull(drw("ScrId").Trim, "String") + "|"
                HdnPageQryStrVal.Value += FnChkDBNull(drw("MenuPath").Trim, "String") + "|"
                HdnPageQryStrVal.Value += FnChkDBNull(drw("AccessRights").Trim, "String")
                strMnuLink = FnChkDBNull(drw("link").Trim, "String")
                strLinkUrl = FnChkDBNull(drw("MnuType").Trim, "String")
                If strLinkUrl = "M" Then
                    strLinkUrl = strMnuLink
                Else
                    strLinkUrl = strMnuLink + "?" + "ACR" & "=" & FnRetPageHdnVal(HdnPageQryStrVal.Value, 4) & "&" + "MID" + "=" & FnRetPageHdnVal(HdnPageQryStrVal.Value, 1) & "&" + "SCR" & "=" & FnRetPageHdnVal(HdnPageQryStrVal.Value, 2) & "&" + "MPT" + "=" & FnRetPageHdnVal(HdnPageQryStrVal.Value, 3)
                End If
                HdnPageQryStrVal.Value = strFinalTopLink
                drw = Nothing
                strJs = "<SCRIPT language='javascript'>FnLinkUp('" + strLinkUrl + "')</SCRIPT>"
                RegisterStartupScript("CloseMenu", strJs)
            End If
        Catch ex As Exception
            Throw
        Finally
        End Try
    End Sub
    Private Sub AsgnEntColintoStorage()

        Dim pQryStr As String
        Dim strsScrNm As String
        Try
            pQryStr = FnRetPageHdnVal(HdnPageQryStrVal.Value, 2)
            strsScrNm = pQryStr + "EntColl"
            If Session(strsScrNm) Is Nothing Then
                Session.Add(strsScrNm, ColnEntVar)
            Else
                Session(strsScrNm) = ColnEntVar
            End If
        Catch ex As Exception
            Throw
        Finally
        End Try

    End Sub
    Private Sub GetEntColFrmStorage()

        Dim pQryStr As String
        Dim strsScrNm As String
        Try
            pQryStr = FnRetPageHdnVal(HdnPageQryStrVal.Value, 2)
            strsScrNm = pQryStr + "EntColl"

            If Session(strsScrNm) IsNot Nothing Then
                ColnEntVar = CType(Session(strsScrNm), Collection())
            Else
                procInitEntVar()
            End If
        Catch ex As Exception
            Throw
        Finally
        End Try
    End Sub
    Private Sub AsgnDsfldsintoSession()

        Dim pQryStr As String
        Dim strsScrNm As String
        Try
            pQryStr = FnRetPageHdnVal(HdnPageQryStrVal.Value, 2)
            strsScrNm = pQryStr + "Dsflds"
            If Session(strsScrNm) Is Nothing Then
                Session.Add(strsScrNm, dsFlds)
            Else
                Session(strsScrNm) = dsFlds
            End If
        Catch ex As Exception
            Throw
        Finally
        End Try

    End Sub
    Private Sub GetDsfldsFrmSession()

        Dim pQryStr As String
        Dim strsScrNm As String
        Try
            pQryStr = FnRetPageHdnVal(HdnPageQryStrVal.Value, 2)
            strsScrNm = pQryStr + "Dsflds"
            If Session(strsScrNm) IsNot Nothing Then
                dsFlds = CType(Session(strsScrNm), DataSet)
            End If
        Catch ex As Exception
            Throw
        Finally
        End Try

    End Sub
    Private Sub ProcRefreshSessions()
        Try
            If Not IsNothing(Session("evUsrBrwLang")) Then
                strlang = Session("evUsrBrwLang")
            Else
                strlang = Session("evBrDefLangId")
            End If
            tdBusDt.InnerText = Session("evBusnsDt")
            sbDatePnl.InnerText = Now.Date()
            FnRecModifyStatus(False)

        Catch ex As Exception
            Throw
        End Try
    End Sub
    Private Sub ProcAsgnEntValues()
        Try
            HdnMenuID.Value = FnRetPageHdnVal(HdnPageQryStrVal.Value, 1)
            HdnScreenID.Value = FnRetPageHdnVal(HdnPageQryStrVal.Value, 2)
            tdMenuPath.InnerText = FnRetPageHdnVal(HdnPageQryStrVal.Value, 3)
            tdBankName.InnerText = Session("evBnkName") & "-" & Session("evBrName")
            LBLCmpName.Text = Session("evCmpName")
            tdPrdDesc.InnerText = Session("evPrdDesc")
            sbUsrPnl.InnerText = Session("evUsrId") & "[" & Session("evJobRole") & "]"

        Catch ex As Exception
            Throw
        End Try
    End Sub
    Private Sub ProcDraftAction()
        Dim strRetValue As Object
        Try
            strRetValue = FnSaveValues()
            If (strRetValue <> "-1") Then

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
        Finally
        End Try
    End Sub
    Private Sub ProcGetHistoryAction()
        Dim strRetValue As Object
        Dim strJSCall As String
        Try
            strRetValue = FnGetHistoryValues()
            If (strRetValue <> "-1") Then
                FnShowMsgPage(ToolTxt.Value.Trim, False)
                Exit Sub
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
        Finally
        End Try
    End Sub
    Private Sub ProcGetDraftAction()
        Dim strRetValue As Object
        Dim strJSCall As String
        Try
            strRetValue = FnGetDraftValues()
            If (strRetValue <> "-1") Then
                FnShowMsgPage(ToolTxt.Value.Trim, False)
                Exit Sub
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
        Finally
        End Try
    End Sub
    Private Sub ProcGetUnauthorised()
        Dim strRetValue As Object
        Try
            strRetValue = FnGetUnauthorised()
            If (strRetValue <> "-1") Then
                FnShowMsgPage(ToolTxt.Value.Trim, False)
                Exit Sub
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
        Finally
        End Try
    End Sub
    Private Sub ProcApprovalAction()
        Dim strRetValue As Object
        Dim strJSCall As String
        Try
            strRetValue = FnSaveValues()
            If (strRetValue <> "-1") Then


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
        Finally
        End Try
    End Sub
    Private Sub ProcRejectAction()
        Dim strRetValue As Object
        Dim strJSCall As String
        Try
            strRetValue = FnSaveValues()
            If (strRetValue <> "-1") Then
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
        Finally
        End Try
    End Sub
    Private Sub ProcConfirmAction()
        Dim strRetValue As Object
        Dim strJSCall As String
        Try
            strRetValue = FnSaveValues()
            If (strRetValue <> "-1") Then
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
        Finally
        End Try
    End Sub
    Private Sub ProcExecuteAction()
        Dim strRetValue As Object
        Dim strJSCall As String
        Try
            strRetValue = FnExecuteValues()
            If (strRetValue <> "-1") Then
                FnShowMsgPage(ToolTxt.Value.Trim, False)
            Else
                HdnErrMsgTxt.Value = "-1"
                FnShowMsgPage("E", True)
            End If
        Catch ex As Exception
            Throw
        Finally
        End Try
    End Sub
    Private Sub ProcPrintAction()
        Dim strRetValue As Object
        Dim strJSCall As String
        Dim drowCtrlDef As DataRow

        Try
            strRetValue = FnPrintValues()
            If (strRetValue <> "-1") Then
                FnShowMsgPage(ToolTxt.Value.Trim, False)
            Else
                drowCtrlDef = dsFlds.Tables("TBLCONTROLDEF").Rows(0)
                ProcGenerateRpt(drowCtrlDef("URL"))
                drowCtrlDef = Nothing
                FnFocusToFirstCtl()
            End If
        Catch ex As Exception
            Throw
        Finally
        End Try
    End Sub
    Private Sub ProcDeleteAction()
        Dim strRetValue As Object
        Try
            strRetValue = FnDeleteValues()
            If (strRetValue <> "-1") Then
                FnShowMsgPage(ToolTxt.Value.Trim, False)
            Else
                FnRetriveFromDs()
                HdnDynTlBrChange.Value = ToolTxt.Value + "#" + HdnDynTlBrChange.Value

                HdnErrMsgTxt.Value = "-1"
                FnShowMsgPage("D", True)
            End If

        Catch ex As Exception
            Throw
        Finally
        End Try
    End Sub
#End Region
End Class
