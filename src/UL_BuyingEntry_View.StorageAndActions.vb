#Region "Imports"

Imports System.Data
Imports System.Math
Imports System.Web
Imports System.Web.UI
Imports System.Web.UI.Page
Imports Microsoft.VisualBasic
Imports WELNONO.THEMEProcCommon
Imports WELNONOFRW.THEMEProcCommonWeb
Imports OM_CustInfo.OM_MainPage
Imports System.Web.UI.HtmlControls

#End Region

Partial Class UL_BuyingEntry_View
    Inherits System.Web.UI.Page

#Region "Parameters"

#End Region

#Region "Controls"

#End Region

#Region "procInitEntVar"
    Private Sub procInitEntVar()

        Try
            ReDim ColnEntVar(23)

            ColnEntVar(0) = New Collection
            ColnEntVar(0).Add(Session("evUsrId"), "INNERTEXT")
            ColnEntVar(0).Add("evUsrId", "NAME")

            ColnEntVar(1) = New Collection
            ColnEntVar(1).Add(Session("evJobRole"), "INNERTEXT")
            ColnEntVar(1).Add("evJobRole", "NAME")

            ColnEntVar(2) = New Collection
            ColnEntVar(2).Add(Session("evLogDt"), "INNERTEXT")
            ColnEntVar(2).Add("evLogDt", "NAME")

            ColnEntVar(3) = New Collection
            ColnEntVar(3).Add(Session("evLogTime"), "INNERTEXT")
            ColnEntVar(3).Add("evLogTime", "NAME")

            ColnEntVar(4) = New Collection
            ColnEntVar(4).Add(FnRetPageHdnVal(HdnPageQryStrVal.Value, 1), "INNERTEXT")
            ColnEntVar(4).Add("evMnuId", "NAME")

            ColnEntVar(5) = New Collection
            ColnEntVar(5).Add(FnRetPageHdnVal(HdnPageQryStrVal.Value, 2), "INNERTEXT")
            ColnEntVar(5).Add("evScrId", "NAME")

            ColnEntVar(6) = New Collection
            ColnEntVar(6).Add("Z", "INNERTEXT")
            ColnEntVar(6).Add("evOprtnTag", "NAME")

            ColnEntVar(7) = New Collection
            ColnEntVar(7).Add("", "INNERTEXT")
            ColnEntVar(7).Add("evRecStatus", "NAME")

            ColnEntVar(8) = New Collection
            ColnEntVar(8).Add("", "INNERTEXT")
            ColnEntVar(8).Add("evTaskName", "NAME")

            ColnEntVar(9) = New Collection
            ColnEntVar(9).Add(Session("evBrId"), "INNERTEXT")
            ColnEntVar(9).Add("evBrId", "NAME")

            ColnEntVar(10) = New Collection
            ColnEntVar(10).Add(Session("evBrName"), "INNERTEXT")
            ColnEntVar(10).Add("evBrName", "NAME")

            ColnEntVar(11) = New Collection
            ColnEntVar(11).Add(Session("evBusnsDt"), "INNERTEXT")
            ColnEntVar(11).Add("evBusnsDt", "NAME")

            ColnEntVar(12) = New Collection
            ColnEntVar(12).Add(Session("evBrCyId"), "INNERTEXT")
            ColnEntVar(12).Add("evBrCyId", "NAME")

            ColnEntVar(13) = New Collection
            ColnEntVar(13).Add(Session("evBrDefLangId"), "INNERTEXT")
            ColnEntVar(13).Add("evBrDefLangId", "NAME")

            ColnEntVar(14) = New Collection
            ColnEntVar(14).Add(FnRetPageHdnVal(HdnPageQryStrVal.Value, 4), "INNERTEXT")
            ColnEntVar(14).Add("evAccessRights", "NAME")

            ColnEntVar(15) = New Collection
            ColnEntVar(15).Add(Session("evDateTime"), "INNERTEXT")
            ColnEntVar(15).Add("evDateTime", "NAME")

            ColnEntVar(16) = New Collection
            ColnEntVar(16).Add(Session("evUsrBrwLang"), "INNERTEXT")
            ColnEntVar(16).Add("evUsrBrwLang", "NAME")

            ColnEntVar(17) = New Collection
            ColnEntVar(17).Add(Session.SessionID, "INNERTEXT")
            ColnEntVar(17).Add("evGenUniqueID", "NAME")

            ColnEntVar(18) = New Collection
            ColnEntVar(18).Add("", "INNERTEXT")
            ColnEntVar(18).Add("evOMSplValue", "NAME")

            ColnEntVar(19) = New Collection
            ColnEntVar(19).Add("", "INNERTEXT")
            ColnEntVar(19).Add("evOMSessionValue", "NAME")

            '.....Company nae added to get the company name for internet c/a.
            ColnEntVar(20) = New Collection
            ColnEntVar(20).Add(Session("evCmpName"), "INNERTEXT")
            ColnEntVar(20).Add("evCmpName", "NAME")

            ColnEntVar(21) = New Collection
            ColnEntVar(21).Add("", "INNERTEXT")
            ColnEntVar(21).Add("evRecModifiedStatus", "NAME")

            ColnEntVar(22) = New Collection
            ColnEntVar(22).Add("", "INNERTEXT")
            ColnEntVar(22).Add("evModifiedBy", "NAME")

            ColnEntVar(23) = New Collection
            ColnEntVar(23).Add("", "INNERTEXT")
            ColnEntVar(23).Add("evModifiedDate", "NAME")

        Catch
            Throw
        End Try
    End Sub

#End Region

#Region "Up & Close Option Buttons"
    Private Sub ProcBtnUp()
        Dim dsMenu As New DataSet
        Dim strNewLink, strLink, strType, strScript As String

        Try
            dsMenu = ObjOmMgr.FnGetUpMenuDetl(FnRetPageHdnVal(HdnPageQryStrVal.Value, 2) + Session("evUsrId") + Now.TimeOfDay.ToString, FnRetPageHdnVal(HdnPageQryStrVal.Value, 1), Session("evUsrId"), Session("evJobRole"))

            If dsMenu.Tables.Count > 0 Then
                Dim dtrow As DataRow = dsMenu.Tables(0).Rows(0)
                Dim strHdn As String = HdnPageQryStrVal.Value
                HdnPageQryStrVal.Value = FnChkDBNull(dtrow("MId").Trim, "String") + "|"
                HdnPageQryStrVal.Value += FnChkDBNull(dtrow("ScrId").Trim, "String") + "|"
                HdnPageQryStrVal.Value += FnChkDBNull(dtrow("MenuPath").Trim, "String") + "|"
                HdnPageQryStrVal.Value += FnChkDBNull(dtrow("AccessRights").Trim, "String")
                strLink = FnChkDBNull(dtrow("link").Trim, "String")
                strType = FnChkDBNull(dtrow("MnuType").Trim, "String")
                If strType = "M" Then
                    strNewLink = strLink
                Else
                    strNewLink = strLink + "?ACR=" + FnRetPageHdnVal(HdnPageQryStrVal.Value, 4) + "&MID=" + FnRetPageHdnVal(HdnPageQryStrVal.Value, 1) + "&SCR=" + FnRetPageHdnVal(HdnPageQryStrVal.Value, 2) + "&MPT=" + FnRetPageHdnVal(HdnPageQryStrVal.Value, 3)
                End If
                HdnPageQryStrVal.Value = strHdn
                dtrow = Nothing
                strScript = "<SCRIPT language='javascript'>FnLinkUp('" + strNewLink + "')</SCRIPT>"
                RegisterStartupScript("UpMenu", strScript)
            End If

        Catch ex As Exception
            Throw
        End Try
    End Sub

    Private Sub ProcBtnClose()
        Dim dsMenu As New DataSet
        Dim strNewLink, strLink, strType, strScript As String
        Try
            dsMenu = ObjOmMgr.FnGetTopMenuDetl(FnRetPageHdnVal(HdnPageQryStrVal.Value, 2) + Session("evUsrId") + Now.TimeOfDay.ToString, FnRetPageHdnVal(HdnPageQryStrVal.Value, 1), Session("evUsrId"), Session("evJobRole"))

            If dsMenu.Tables.Count > 0 Then
                Dim dtrow As DataRow = dsMenu.Tables(0).Rows(0)
                Dim strHdn As String = HdnPageQryStrVal.Value
                HdnPageQryStrVal.Value = FnChkDBNull(dtrow("MId").Trim, "String") + "|"
                HdnPageQryStrVal.Value += FnChkDBNull(dtrow("ScrId").Trim, "String") + "|"
                HdnPageQryStrVal.Value += FnChkDBNull(dtrow("MenuPath").Trim, "String") + "|"
                HdnPageQryStrVal.Value += FnChkDBNull(dtrow("AccessRights").Trim, "String")
                strLink = FnChkDBNull(dtrow("link").Trim, "String")
                strType = FnChkDBNull(dtrow("MnuType").Trim, "String")
                If strType = "M" Then
                    strNewLink = strLink
                Else
                    strNewLink = strLink + "?ACR=" + FnRetPageHdnVal(HdnPageQryStrVal.Value, 4) + "&MID=" + FnRetPageHdnVal(HdnPageQryStrVal.Value, 1) + "&SCR=" + FnRetPageHdnVal(HdnPageQryStrVal.Value, 2) + "&MPT=" + FnRetPageHdnVal(HdnPageQryStrVal.Value, 3)
                End If
                HdnPageQryStrVal.Value = strHdn
                dtrow = Nothing
                strScript = "<SCRIPT language='javascript'>FnLinkUp('" + strNewLink + "')</SCRIPT>"
                RegisterStartupScript("CloseMenu", strScript)
            End If

        Catch ex As Exception
            Throw
        End Try
    End Sub

#End Region

#Region "Entity Variable Storing methods"
    Private Sub AsgnEntColintoStorage()
        Dim strScrId As String

        Try
            strScrId = FnRetPageHdnVal(HdnPageQryStrVal.Value, 2)
            If Session(strScrId & "EntColl") Is Nothing Then
                Session.Add(strScrId & "EntColl", ColnEntVar)
            Else
                Session(strScrId & "EntColl") = ColnEntVar
            End If
        Catch
            Throw
        End Try

    End Sub

    Private Sub GetEntColFrmStorage()
        Dim strScrId As String

        Try
            strScrId = FnRetPageHdnVal(HdnPageQryStrVal.Value, 2)
            If Session(strScrId & "EntColl") Is Nothing = False Then
                ColnEntVar = Session(strScrId & "EntColl")
            Else
                procInitEntVar()

            End If
        Catch
            Throw
        End Try

    End Sub

#End Region

#Region "Dataset Save Fucntions"
    Private Sub AsgnDsfldsintoSession()
        Dim strScrId As String

        Try
            strScrId = FnRetPageHdnVal(HdnPageQryStrVal.Value, 2)
            If Session(strScrId & "Dsflds") Is Nothing Then
                Session.Add(strScrId & "Dsflds", dsFlds)
            Else
                Session(strScrId & "Dsflds") = dsFlds
            End If
        Catch
            Throw
        End Try

    End Sub

    Private Sub GetDsfldsFrmSession()
        Dim strScrId As String

        Try
            strScrId = FnRetPageHdnVal(HdnPageQryStrVal.Value, 2)
            If Session(strScrId & "Dsflds") Is Nothing = False Then
                dsFlds = Session(strScrId & "Dsflds")
            End If
        Catch
            Throw
        End Try

    End Sub

#End Region

#Region "Refresh Session"
    Private Sub ProcRefreshSessions()
        Try

            If Not IsNothing(Session("evUsrBrwLang")) Then
                strlang = CStr(Session("evUsrBrwLang"))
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

#End Region

#Region "Assign Pagequery Strings"

    Private Sub ProcAsgnEntValues()
        Try

            HdnMenuID.Value = FnRetPageHdnVal(HdnPageQryStrVal.Value, 1)
            HdnScreenID.Value = FnRetPageHdnVal(HdnPageQryStrVal.Value, 2)
            tdMenuPath.InnerText = FnRetPageHdnVal(HdnPageQryStrVal.Value, 3)

            tdBankName.InnerText = Session("evBnkName") & "-" & Session("evBrName")
            LBLCmpName.Text = Session("evCmpName") 'Display Company Name in Header Section
            tdPrdDesc.InnerText = Session("evPrdDesc")
            sbUsrPnl.InnerText = Session("evUsrId") & "[" & Session("evJobRole") & "]"
        Catch
            Throw
        End Try
    End Sub

#End Region

#Region "Validations Different Actions"

    Private Sub ProcDraftAction()

        Dim objRetVal As Object
        Try
            objRetVal = FnSaveValues()
            If objRetVal <> "-1" Then
                FnShowMsgPage(ToolTxt.Value.Trim, False)
                Exit Sub
            Else
                FnRetriveFromDs()
                HdnDynTlBrChange.Value = ToolTxt.Value & "#" & HdnDynTlBrChange.Value
                ViewState("ClrKeyFlds") = True
                ViewState("ClrNonKeyFlds") = True
                HdnErrMsgTxt.Value = "-1"
                FnShowMsgPage("F", True)
                Exit Sub
            End If

        Catch
            Throw
        End Try
    End Sub

    Private Sub ProcGetHistoryAction()
        Dim objRetVal As Object
        Try

            objRetVal = FnGetHistoryValues()
            If objRetVal <> "-1" Then
                FnShowMsgPage(ToolTxt.Value.Trim, False)
                Exit Sub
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

    Private Sub ProcGetDraftAction()
        Dim objRetVal As Object
        Try
            objRetVal = FnGetDraftValues()
            If objRetVal <> "-1" Then
                FnShowMsgPage(ToolTxt.Value.Trim, False)
                Exit Sub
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

    Private Sub ProcGetUnauthorised()
        Dim objRetVal As Object
        Try
            objRetVal = FnGetUnauthorised()
            If objRetVal <> "-1" Then
                FnShowMsgPage(ToolTxt.Value.Trim, False)
                Exit Sub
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

    Private Sub ProcApprovalAction()
        Dim objRetVal As Object
        Try
            objRetVal = FnSaveValues()
            If objRetVal <> "-1" Then
                FnShowMsgPage(ToolTxt.Value.Trim, False)
                Exit Sub
            Else
                FnRetriveFromDs()
                HdnDynTlBrChange.Value = ToolTxt.Value & "#" & HdnDynTlBrChange.Value
                ViewState("ClrKeyFlds") = True
                ViewState("ClrNonKeyFlds") = True
                HdnErrMsgTxt.Value = "-1"
                FnShowMsgPage("AP", True)
                Exit Sub
            End If

        Catch
            Throw
        End Try
    End Sub

    Private Sub ProcRejectAction()
        Dim objRetVal As Object
        Try

            objRetVal = FnSaveValues()
            If objRetVal <> "-1" Then
                FnShowMsgPage(ToolTxt.Value.Trim, False)
                Exit Sub
            Else
                FnRetriveFromDs()
                HdnDynTlBrChange.Value = ToolTxt.Value & "#" & HdnDynTlBrChange.Value
                ViewState("ClrKeyFlds") = True
                ViewState("ClrNonKeyFlds") = True
                HdnErrMsgTxt.Value = "-1"
                FnShowMsgPage("R", True)
                Exit Sub
            End If

        Catch
            Throw
        End Try
    End Sub

    Private Sub ProcConfirmAction()
        Dim objRetVal As Object
        Try

            objRetVal = FnSaveValues()
            If objRetVal <> "-1" Then
                FnShowMsgPage(ToolTxt.Value.Trim, False)
                Exit Sub
            Else
                FnRetriveFromDs()
                HdnDynTlBrChange.Value = ToolTxt.Value & "#" & HdnDynTlBrChange.Value
                ViewState("ClrKeyFlds") = True
                ViewState("ClrNonKeyFlds") = True
                HdnErrMsgTxt.Value = "-1"
                FnShowMsgPage("CN", True)
                Exit Sub
            End If
        Catch
            Throw
        End Try
    End Sub

    Private Sub ProcExecuteAction()
        Dim objRetVal As Object
        Try
            objRetVal = FnExecuteValues()
            If objRetVal <> "-1" Then
                FnShowMsgPage(ToolTxt.Value.Trim, False)
                Exit Sub
            Else
                HdnErrMsgTxt.Value = "-1"
                FnShowMsgPage("E", True)
                Exit Sub
            End If

        Catch
            Throw
        End Try
    End Sub

    Private Sub ProcPrintAction()
        Dim objRetVal As Object
        Try

            objRetVal = FnPrintValues()
            If objRetVal <> "-1" Then
                FnShowMsgPage(ToolTxt.Value.Trim, False)
                Exit Sub
            Else
                Dim drCntlDef As DataRow = dsFlds.Tables("TBLCONTROLDEF").Rows(0)
                ProcGenerateRpt(drCntlDef("URL"))
                drCntlDef = Nothing
                FnFocusToFirstCtl()
            End If

        Catch
            Throw
        End Try
    End Sub

    Private Sub ProcDeleteAction()
        Dim objRetVal As Object
        Try
            objRetVal = FnDeleteValues()
            If objRetVal <> "-1" Then
                FnShowMsgPage(ToolTxt.Value.Trim, False)
                Exit Sub
            Else
                FnRetriveFromDs()
                HdnDynTlBrChange.Value = ToolTxt.Value & "#" & HdnDynTlBrChange.Value
                HdnErrMsgTxt.Value = "-1"
                FnShowMsgPage("D", True)
                Exit Sub
            End If
        Catch
            Throw
        End Try
    End Sub

#End Region
End Class
