Imports System.Data
Imports System.Data.SqlClient
Imports System.Drawing.Color
Imports TTDataAccess.DB_SqlAccess
Imports DAL_CustInfo.DAL_CustInfo
Imports OM_CustInfo.OM_CustInfo
Imports TTDateWeb.Dateweb
Imports System.Web
Imports WELNONO.Miscellaneous
Imports System.Web.UI.Page
Imports System.Web.UI
Imports TTtext.Webtext

Partial Public Class UL_BuyingEntry_Add
    Inherits System.Web.UI.Page

#Region "Page Subroutines"

    Private Sub procInitEntVar()

        Try
            ReDim ColnEntVar(23)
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

        Catch
            Throw
        End Try

    End Sub

    Private Sub ProcBtnUp()
        Dim DsMenuDt As DataSet
        Dim DrMenuDt As DataRow
        Dim StrMenuLink As String
        Dim StrMenuFullLink As String
        Dim StrMnuType As String
        Dim StrScript As String
        Dim StrTempQry As String
        Try
            DsMenuDt = New DataSet
            DsMenuDt = ObjOmMgr.FnGetUpMenuDetl(FnRetPageHdnVal(HdnPageQryStrVal.Value, 2) + Session("evUsrId") + Now.TimeOfDay.ToString, FnRetPageHdnVal(HdnPageQryStrVal.Value, 1), Session("evUsrId"), Session("evJobRole"))
            If DsMenuDt.Tables.Count > 0 Then
                DrMenuDt = DsMenuDt.Tables(0).Rows(0)
                StrTempQry = HdnPageQryStrVal.Value

                HdnPageQryStrVal.Value = FnChkDBNull(DrMenuDt.Item("MId").Trim, "String") + "|"
                HdnPageQryStrVal.Value += FnChkDBNull(DrMenuDt.Item("ScrId").Trim, "String") + "|"
                HdnPageQryStrVal.Value += FnChkDBNull(DrMenuDt.Item("MenuPath").Trim, "String") + "|"
                HdnPageQryStrVal.Value += FnChkDBNull(DrMenuDt.Item("AccessRights").Trim, "String")

                StrMenuLink = FnChkDBNull(DrMenuDt.Item("link").Trim, "String")
                StrMnuType = FnChkDBNull(DrMenuDt.Item("MnuType").Trim, "String")

                If StrMnuType = "M" Then
                    StrMenuFullLink = StrMenuLink
                Else
                    StrMenuFullLink = StrMenuLink & "?ACR=" & FnRetPageHdnVal(HdnPageQryStrVal.Value, 4) & "&MID=" & FnRetPageHdnVal(HdnPageQryStrVal.Value, 1) & "&SCR=" & FnRetPageHdnVal(HdnPageQryStrVal.Value, 2) & "&MPT=" & FnRetPageHdnVal(HdnPageQryStrVal.Value, 3)
                End If
                HdnPageQryStrVal.Value = StrTempQry
                DrMenuDt = Nothing
                StrScript = "<SCRIPT language='javascript'>FnLinkUp('" & StrMenuFullLink & "')</SCRIPT>"
                RegisterStartupScript("UpMenu", StrScript)
            End If
        Catch ex As Exception
            Throw
        End Try
    End Sub

    Private Sub ProcBtnClose()
        Dim DsMnDetl As DataSet
        Dim DrMnDetl As DataRow
        Dim StrMenuLink As String
        Dim StrMenuFullLink As String
        Dim StrMnuType As String
        Dim StrCloseScript As String
        Dim StrTempQry As String
        Try
            DsMnDetl = New DataSet
            DsMnDetl = ObjOmMgr.FnGetTopMenuDetl(FnRetPageHdnVal(HdnPageQryStrVal.Value, 2) + Session("evUsrId") + Now.TimeOfDay.ToString, FnRetPageHdnVal(HdnPageQryStrVal.Value, 1), Session("evUsrId"), Session("evJobRole"))
            If DsMnDetl.Tables.Count > 0 Then
                DrMnDetl = DsMnDetl.Tables(0).Rows(0)
                StrTempQry = HdnPageQryStrVal.Value

                HdnPageQryStrVal.Value = FnChkDBNull(DrMnDetl.Item("MId").Trim, "String") + "|"
                HdnPageQryStrVal.Value += FnChkDBNull(DrMnDetl.Item("ScrId").Trim, "String") + "|"
                HdnPageQryStrVal.Value += FnChkDBNull(DrMnDetl.Item("MenuPath").Trim, "String") + "|"
                HdnPageQryStrVal.Value += FnChkDBNull(DrMnDetl.Item("AccessRights").Trim, "String")

                StrMenuLink = FnChkDBNull(DrMnDetl.Item("link").Trim, "String")
                StrMnuType = FnChkDBNull(DrMnDetl.Item("MnuType").Trim, "String")

                If StrMnuType = "M" Then
                    StrMenuFullLink = StrMenuLink
                Else
                    StrMenuFullLink = StrMenuLink & "?ACR=" & FnRetPageHdnVal(HdnPageQryStrVal.Value, 4) & "&MID=" & FnRetPageHdnVal(HdnPageQryStrVal.Value, 1) & "&SCR=" & FnRetPageHdnVal(HdnPageQryStrVal.Value, 2) & "&MPT=" & FnRetPageHdnVal(HdnPageQryStrVal.Value, 3)
                End If
                HdnPageQryStrVal.Value = StrTempQry
                DrMnDetl = Nothing
                StrCloseScript = "<SCRIPT language='javascript'>FnLinkUp('" & StrMenuFullLink & "')</SCRIPT>"
                RegisterStartupScript("CloseMenu", StrCloseScript)
            End If
        Catch ex As Exception
            Throw
        End Try
    End Sub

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
    Private Sub GetEntColFrmStorage()
        Dim StrScrId As String
        Try
            StrScrId = FnRetPageHdnVal(HdnPageQryStrVal.Value, 2)
            If Session(StrScrId + "EntColl") Is Nothing Then
                procInitEntVar()
            Else
                ColnEntVar = Session(StrScrId + "EntColl")
            End If
        Catch
            Throw
        End Try
    End Sub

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
    Private Sub GetDsfldsFrmSession()
        Dim StrScrId As String
        Try
            StrScrId = FnRetPageHdnVal(HdnPageQryStrVal.Value, 2)
            If Session(StrScrId + "Dsflds") Is Nothing Then
            Else
                dsFlds = Session(StrScrId + "Dsflds")
            End If
        Catch
            Throw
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
            sbDatePnl.InnerText = Now.Date
            FnRecModifyStatus(False)
            StrScrType = Request.QueryString.Item("SCRTYP")
        Catch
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
        Catch
            Throw
        End Try
    End Sub

#End Region

#Region "User defined Subroutines"

    Private Sub ProcDraftAction()
        Dim RetStatus As Object
        Try

            RetStatus = FnSaveValues()

            If RetStatus <> "-1" Then
                FnShowMsgPage(ToolTxt.Value.Trim(), False)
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

    Private Sub ProcGetHistoryAction()
        Dim RetStatus As Object
        Try
            RetStatus = FnGetHistoryValues()

            If RetStatus <> "-1" Then
                FnShowMsgPage(ToolTxt.Value.Trim(), False)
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
        Dim RetStatus As Object
        Try
            RetStatus = FnGetDraftValues()

            If RetStatus <> "-1" Then
                FnShowMsgPage(ToolTxt.Value.Trim(), False)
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
        Dim RetStatus As Object
        Try
            RetStatus = FnGetUnauthorised()

            If RetStatus <> "-1" Then
                FnShowMsgPage(ToolTxt.Value.Trim(), False)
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
        Dim RetStatus As Object
        Try
            RetStatus = FnSaveValues()

            If RetStatus <> "-1" Then
                FnShowMsgPage(ToolTxt.Value.Trim(), False)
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

    Private Sub ProcRejectAction()
        Dim RetStatus As Object
        Try
            RetStatus = FnSaveValues()

            If RetStatus <> "-1" Then
                FnShowMsgPage(ToolTxt.Value.Trim(), False)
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

    Private Sub ProcConfirmAction()
        Dim RetStatus As Object
        Try
            RetStatus = FnSaveValues()

            If RetStatus <> "-1" Then
                FnShowMsgPage(ToolTxt.Value.Trim(), False)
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

    Private Sub ProcExecuteAction()
        Dim RetStatus As Object
        Try

            RetStatus = FnExecuteValues()

            If RetStatus <> "-1" Then
                FnShowMsgPage(ToolTxt.Value.Trim(), False)
            Else
                HdnErrMsgTxt.Value = "-1"
                FnShowMsgPage("E", True)
            End If

        Catch
            Throw
        End Try
    End Sub

    Private Sub ProcPrintAction()
        Dim RetStatus As Object
        Try
            RetStatus = FnPrintValues()

            If RetStatus <> "-1" Then
                FnShowMsgPage(ToolTxt.Value.Trim(), False)
            Else
                Dim dr As DataRow = dsFlds.Tables("TBLCONTROLDEF").Rows(0)
                ProcGenerateRpt(dr("URL"))
                dr = Nothing
                FnFocusToFirstCtl()
            End If

        Catch
            Throw
        End Try
    End Sub

    Private Sub ProcDeleteAction()
        Dim RetStatus As Object
        Try
            RetStatus = FnDeleteValues()

            If RetStatus <> "-1" Then
                FnShowMsgPage(ToolTxt.Value.Trim(), False)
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
