Imports System
Imports System.Data
Imports System.Data.SqlClient
Imports Microsoft.VisualBasic
Imports System.Web.Mail

Imports System.Web
Imports System.Web.UI
Imports System.Web.UI.WebControls
Imports System.Web.UI.HtmlControls
Imports TTDataAccess.Utility
Imports OM_CustInfo.CustInfoFuctions
Imports TTDataAccess
Imports TTDateWeb.dateweb

Partial Public Class UL_GOIInvestments_View
    Inherits System.Web.UI.Page

    'Initialsing entry variables
    Private Sub procInitEntVar()
        Try
            ReDim ColnEntVar(23)
            ColnEntVar(0) = New Collection()
            ColnEntVar(0).Add(Session("evUsrId"), "INNERTEXT", , )
            ColnEntVar(0).Add("evUsrId", "NAME", , )

            ColnEntVar(1) = New Collection()
            ColnEntVar(1).Add(Session("evJobRole"), "INNERTEXT", , )
            ColnEntVar(1).Add("evJobRole", "NAME", , )

            ColnEntVar(2) = New Collection()
            ColnEntVar(2).Add(Session("evLogDt"), "INNERTEXT", , )
            ColnEntVar(2).Add("evLogDt", "NAME", , )

            ColnEntVar(3) = New Collection()
            ColnEntVar(3).Add(Session("evLogTime"), "INNERTEXT", , )
            ColnEntVar(3).Add("evLogTime", "NAME", , )

            ColnEntVar(4) = New Collection()
            ColnEntVar(4).Add(FnRetPageHdnVal(HdnPageQryStrVal.Value, 1), "INNERTEXT", , )
            ColnEntVar(4).Add("evMnuId", "NAME", , )

            ColnEntVar(5) = New Collection()
            ColnEntVar(5).Add(FnRetPageHdnVal(HdnPageQryStrVal.Value, 2), "INNERTEXT", , )
            ColnEntVar(5).Add("evScrId", "NAME", , )

            ColnEntVar(6) = New Collection()
            ColnEntVar(6).Add("Z", "INNERTEXT", , )
            ColnEntVar(6).Add("evOprtnTag", "NAME", , )

            ColnEntVar(7) = New Collection()
            ColnEntVar(7).Add("", "INNERTEXT", , )
            ColnEntVar(7).Add("evRecStatus", "NAME", , )

            ColnEntVar(8) = New Collection()
            ColnEntVar(8).Add("", "INNERTEXT", , )
            ColnEntVar(8).Add("evTaskName", "NAME", , )

            ColnEntVar(9) = New Collection()
            ColnEntVar(9).Add(Session("evBrId"), "INNERTEXT", , )
            ColnEntVar(9).Add("evBrId", "NAME", , )

            ColnEntVar(10) = New Collection()
            ColnEntVar(10).Add(Session("evBrName"), "INNERTEXT", , )
            ColnEntVar(10).Add("evBrName", "NAME", , )

            ColnEntVar(11) = New Collection()
            ColnEntVar(11).Add(Session("evBusnsDt"), "INNERTEXT", , )
            ColnEntVar(11).Add("evBusnsDt", "NAME", , )

            ColnEntVar(12) = New Collection()
            ColnEntVar(12).Add(Session("evBrCyId"), "INNERTEXT", , )
            ColnEntVar(12).Add("evBrCyId", "NAME", , )

            ColnEntVar(13) = New Collection()
            ColnEntVar(13).Add(Session("evBrDefLangId"), "INNERTEXT", , )
            ColnEntVar(13).Add("evBrDefLangId", "NAME", , )

            ColnEntVar(14) = New Collection()
            ColnEntVar(14).Add(FnRetPageHdnVal(HdnPageQryStrVal.Value, 4), "INNERTEXT", , )
            ColnEntVar(14).Add("evAccessRights", "NAME", , )

            ColnEntVar(15) = New Collection()
            ColnEntVar(15).Add(Session("evDateTime"), "INNERTEXT", , )
            ColnEntVar(15).Add("evDateTime", "NAME", , )

            ColnEntVar(16) = New Collection()
            ColnEntVar(16).Add(Session("evUsrBrwLang"), "INNERTEXT", , )
            ColnEntVar(16).Add("evUsrBrwLang", "NAME", , )

            ColnEntVar(17) = New Collection()
            ColnEntVar(17).Add(Session.SessionID, "INNERTEXT", , )
            ColnEntVar(17).Add("evGenUniqueID", "NAME", , )

            ColnEntVar(18) = New Collection()
            ColnEntVar(18).Add("", "INNERTEXT", , )
            ColnEntVar(18).Add("evOMSplValue", "NAME", , )

            ColnEntVar(19) = New Collection()
            ColnEntVar(19).Add("", "INNERTEXT", , )
            ColnEntVar(19).Add("evOMSessionValue", "NAME", , )

            ColnEntVar(20) = New Collection()
            ColnEntVar(20).Add(Session("evCmpName"), "INNERTEXT", , )
            ColnEntVar(20).Add("evCmpName", "NAME", , )

            ColnEntVar(21) = New Collection()
            ColnEntVar(21).Add("", "INNERTEXT", , )
            ColnEntVar(21).Add("evRecModifiedStatus", "NAME", , )

            ColnEntVar(22) = New Collection()
            ColnEntVar(22).Add("", "INNERTEXT", , )
            ColnEntVar(22).Add("evModifiedBy", "NAME", , )

            ColnEntVar(23) = New Collection()
            ColnEntVar(23).Add("", "INNERTEXT", , )
            ColnEntVar(23).Add("evModifiedDate", "NAME", , )

        Catch
            Throw
        End Try
    End Sub
    'Process Update Button "Link" Up for Menu Navigation
    Private Sub ProcBtnUp()
        Dim dsMnu As DataSet, dtrow As DataRow
        Dim uplink, upagename, upmenutype, ActUplink, uplinkscript As String
        Try
            dsMnu = New DataSet
            dsMnu = ObjOmMgr.FnGetUpMenuDetl(FnRetPageHdnVal(HdnPageQryStrVal.Value, 2) + Session("evUsrId") + Now.TimeOfDay.ToString, FnRetPageHdnVal(HdnPageQryStrVal.Value, 1), Session("evUsrId"), Session("evJobRole"))
            If dsMnu.Tables.Count > 0 Then
                dtrow = dsMnu.Tables(0).Rows(0)
                Dim strPageQryStrVal As String = HdnPageQryStrVal.Value
                HdnPageQryStrVal.Value = FnChkDBNull(dtrow("MId").Trim, "String") + "|"
                HdnPageQryStrVal.Value += FnChkDBNull(dtrow("ScrId").Trim, "String") + "|"
                HdnPageQryStrVal.Value += FnChkDBNull(dtrow("MenuPath").Trim, "String") + "|"
                HdnPageQryStrVal.Value += FnChkDBNull(dtrow("AccessRights").Trim, "String")
                uplink = FnChkDBNull(dtrow("link").Trim, "String")
                upmenutype = FnChkDBNull(dtrow("MnuType").Trim, "String")
                If upmenutype = "M" Then
                    ActUplink = uplink
                Else
                    ActUplink = uplink & "?ACR=" & FnRetPageHdnVal(HdnPageQryStrVal.Value, 4) & "&MID=" & FnRetPageHdnVal(HdnPageQryStrVal.Value, 1) & "&SCR=" & FnRetPageHdnVal(HdnPageQryStrVal.Value, 2) & "&MPT=" & FnRetPageHdnVal(HdnPageQryStrVal.Value, 3)
                End If
                'Clear Up Menu Node Values
                HdnPageQryStrVal.Value = strPageQryStrVal
                dtrow = Nothing
                uplinkscript = "<SCRIPT language='javascript'>FnLinkUp('" & ActUplink & "')</SCRIPT>"
                RegisterStartupScript("UpMenu", uplinkscript)
            End If
        Catch exp As Exception
            Throw
        End Try
    End Sub
    'Process Close Button "Link" Up for Menu Navigation
    Private Sub ProcBtnClose()
        Dim dsMnu As DataSet, dtrow As DataRow
        Dim uplink, upagename, upmenutype, ActUplink, uplinkscript As String
        Try
            dsMnu = New DataSet
            dsMnu = ObjOmMgr.FnGetTopMenuDetl(FnRetPageHdnVal(HdnPageQryStrVal.Value, 2) + Session("evUsrId") + Now.TimeOfDay.ToString, FnRetPageHdnVal(HdnPageQryStrVal.Value, 1), Session("evUsrId"), Session("evJobRole"))
            If dsMnu.Tables.Count > 0 Then
                dtrow = dsMnu.Tables(0).Rows(0)
                Dim strPageQryStrVal As String = HdnPageQryStrVal.Value
                HdnPageQryStrVal.Value = FnChkDBNull(dtrow("MId").Trim, "String") + "|"
                HdnPageQryStrVal.Value += FnChkDBNull(dtrow("ScrId").Trim, "String") + "|"
                HdnPageQryStrVal.Value += FnChkDBNull(dtrow("MenuPath").Trim, "String") + "|"
                HdnPageQryStrVal.Value += FnChkDBNull(dtrow("AccessRights").Trim, "String")
                uplink = FnChkDBNull(dtrow("link").Trim, "String")
                upmenutype = FnChkDBNull(dtrow("MnuType").Trim, "String")
                If upmenutype = "M" Then
                    ActUplink = uplink
                Else
                    ActUplink = uplink & "?ACR=" & FnRetPageHdnVal(HdnPageQryStrVal.Value, 4) & "&MID=" & FnRetPageHdnVal(HdnPageQryStrVal.Value, 1) & "&SCR=" & FnRetPageHdnVal(HdnPageQryStrVal.Value, 2) & "&MPT=" & FnRetPageHdnVal(HdnPageQryStrVal.Value, 3)
                End If
                'Clear Up Menu Node Values
                HdnPageQryStrVal.Value = strPageQryStrVal
                dtrow = Nothing
                uplinkscript = "<SCRIPT language='javascript'>FnLinkUp('" & ActUplink & "')</SCRIPT>"
                RegisterStartupScript("CloseMenu", uplinkscript)
            End If
        Catch exp As Exception
            Throw
        End Try
    End Sub
    'Assigning Entvariables into Session
    Private Sub AsgnEntColintoStorage()
        Try
            Dim strScrID As String = FnRetPageHdnVal(HdnPageQryStrVal.Value, 2)
            If Session(strScrID & "EntColl") Is Nothing Then
                Session.Add(strScrID & "EntColl", ColnEntVar)
            Else
                Session(strScrID & "EntColl") = ColnEntVar
            End If
        Catch
            Throw
        End Try
    End Sub
    'Assigning Entvariables Collection into Local Variable Entvar
    Private Sub GetEntColFrmStorage()
        Try
            Dim strScrID As String = FnRetPageHdnVal(HdnPageQryStrVal.Value, 2)
            If Session(strScrID & "EntColl") IsNot Nothing Then
                ColnEntVar = CType(Session(strScrID & "EntColl"), Collection())
            Else
                procInitEntVar()
            End If
        Catch
            Throw
        End Try
    End Sub
    'Assigning Dataset into Session Variable
    Private Sub AsgnDsfldsintoSession()
        Try
            Dim strScrID As String = FnRetPageHdnVal(HdnPageQryStrVal.Value, 2)
            If Session(strScrID & "Dsflds") Is Nothing Then
                Session.Add(strScrID & "Dsflds", dsFlds)
            Else
                Session(strScrID & "Dsflds") = dsFlds
            End If
        Catch
            Throw
        End Try
    End Sub
    Private Sub GetDsfldsFrmSession()
        Try
            Dim strScrID As String = FnRetPageHdnVal(HdnPageQryStrVal.Value, 2)
            If Session(strScrID & "Dsflds") IsNot Nothing Then
                dsFlds = CType(Session(strScrID & "Dsflds"), DataSet)
            End If
        Catch
            Throw
        End Try
    End Sub
    'Refreshing Session Variable
    Private Sub ProcRefreshSessions()
        Try
            If Not (IsNothing(Session("evUsrBrwLang"))) Then
                strlang = Session("evUsrBrwLang")
            Else
                strlang = Session("evBrDefLangId")
            End If
            tdBusDt.InnerText = Session("evBusnsDt")
            sbDatePnl.InnerText = Now.Date
            FnRecModifyStatus(False)
            StrScrType = Request.QueryString("SCRTYP")
        Catch
            Throw
        End Try
    End Sub
    'Assigning Values to Entity Variables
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
    'Procses the Draft Action
    Private Sub ProcDraftAction()
        Dim DraftVal
        Try
            'Save
            DraftVal = FnSaveValues()
            If DraftVal <> "-1" Then
                FnShowMsgPage(ToolTxt.Value.Trim, False)
            Else
                FnRetriveFromDs()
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
    'Process History Action
    Private Sub ProcGetHistoryAction()
        Dim GetHisVal
        Try
            GetHisVal = FnGetHistoryValues()
            If GetHisVal <> "-1" Then
                FnShowMsgPage(ToolTxt.Value.Trim, False)
            Else
                FnRetriveFromDs()
                HdnDynTlBrChange.Value = ToolTxt.Value & "#" & HdnDynTlBrChange.Value
                ViewState("ClrKeyFlds") = False
                ViewState("ClrNonKeyFlds") = False
                FnShowNonKeyFlds(False, True)
                FnEnableBtnCtls(True)
                SetFocus("txtGetIt")
            End If
        Catch
            Throw
        End Try
    End Sub
    'Process GetDraft Action
    Private Sub ProcGetDraftAction()
        Dim GetDraftVal
        Try
            GetDraftVal = FnGetDraftValues()
            If GetDraftVal <> "-1" Then
                FnShowMsgPage(ToolTxt.Value.Trim, False)
            Else
                FnRetriveFromDs()
                HdnDynTlBrChange.Value = ToolTxt.Value & "#" & HdnDynTlBrChange.Value
                ViewState("ClrKeyFlds") = False
                ViewState("ClrNonKeyFlds") = False
                FnShowNonKeyFlds(True, True)
                FnEnableBtnCtls(True)
            End If
        Catch
            Throw
        End Try
    End Sub
    'Process Getunauthorised Action
    Private Sub ProcGetUnauthorised()
        Dim GetUnauthVal
        Try
            GetUnauthVal = FnGetUnauthorised()
            If GetUnauthVal <> "-1" Then
                FnShowMsgPage(ToolTxt.Value.Trim, False)
            Else
                FnRetriveFromDs()
                HdnDynTlBrChange.Value = ToolTxt.Value & "#" & HdnDynTlBrChange.Value
                ViewState("ClrKeyFlds") = False
                ViewState("ClrNonKeyFlds") = False
                FnShowNonKeyFlds(False, False)
                FnEnableKeyCtls(False)
                FnEnableSubKeyCtls(False)
                FnEnableBtnCtls(True)
                SetFocus("txtGetIt")
            End If
        Catch
            Throw
        End Try
    End Sub
    'Process Authorise Action
    Private Sub ProcApprovalAction()
        Dim AuthorisedVal
        Try
            'Save
            AuthorisedVal = FnSaveValues()
            If AuthorisedVal <> "-1" Then
                FnShowMsgPage(ToolTxt.Value.Trim, False)
            Else
                FnRetriveFromDs()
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
    'Process Reject Action
    Private Sub ProcRejectAction()
        Dim RejectVal
        Try
            'Save
            RejectVal = FnSaveValues()
            If RejectVal <> "-1" Then
                FnShowMsgPage(ToolTxt.Value.Trim, False)
            Else
                FnRetriveFromDs()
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
    'Process Confirm Action
    Private Sub ProcConfirmAction()
        Dim ConfirmVal
        Try
            'Save
            ConfirmVal = FnSaveValues()
            If ConfirmVal <> "-1" Then
                FnShowMsgPage(ToolTxt.Value.Trim, False)
            Else
                FnRetriveFromDs()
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
    'Process Execution Action
    Private Sub ProcExecuteAction()
        Dim ExecuteVal
        Try
            ExecuteVal = FnExecuteValues()
            If ExecuteVal <> "-1" Then
                FnShowMsgPage(ToolTxt.Value.Trim, False)
            Else
                HdnErrMsgTxt.Value = "-1"
                FnShowMsgPage("E", True)
            End If
        Catch
            Throw
        End Try
    End Sub
    'Process Print Action
    Private Sub ProcPrintAction()
        Dim PrintVal
        Dim rowCtlDef As DataRow
        Dim strFileName As String
        Try
            PrintVal = FnPrintValues()
            If PrintVal <> "-1" Then
                FnShowMsgPage(ToolTxt.Value.Trim, False)
            Else
                'Call to print function
                rowCtlDef = dsFlds.Tables("TBLCONTROLDEF").Rows(0)
                strFileName = rowCtlDef("URL")
                ProcGenerateRpt(strFileName)
                rowCtlDef = Nothing
                FnFocusToFirstCtl()
            End If
        Catch
            Throw
        End Try
    End Sub
    Private Sub ProcDeleteAction()
        Dim DeleteVal
        Try
            DeleteVal = FnDeleteValues()
            If DeleteVal <> "-1" Then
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
End Class
