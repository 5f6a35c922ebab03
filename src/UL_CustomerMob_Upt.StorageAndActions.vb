Imports System
Imports System.Data.SqlClient
Imports System.Web
Imports System.Web.UI
Imports System.Web.UI.WebControls
Imports System.Web.HttpServerUtility
Imports System.Web.HttpResponse
Imports System.Web.HttpRequest
Imports System.Web.Mail
Imports System.Web.UI.HtmlControls
Imports System.Web.UI.Page
Imports System.Web.Mail.SmtpMail
Imports System.Web.Mail.MailMessage
Imports System.Security.Cryptography
Imports System.Configuration.ConfigurationSettings
Imports System.Data
Imports System.Security
Imports TTDateWeb.CDateWeb
Imports OM_CustInfo.OM_MainPage
Imports DAL_CustInfo.DAL_CustInfo

Partial Public Class UL_CustomerMob_Upt
    Inherits System.Web.UI.Page

#Region "GLOBAL DECLARATION SECTION"

#End Region

#Region "PAGE MANAGEMENT FUNCTIONS"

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
            ColnEntVar(24).Add("", "INNERTEXT")
            ColnEntVar(24).Add("evRecAcctStatus", "NAME")

        Catch
            Throw
        End Try
    End Sub

    Private Sub ProcBtnUp()
        Dim dsUpMenu As DataSet
        Dim DrUpMenu As DataRow
        Dim strEntQueryString As String
        Dim strLinkUrl As String
        Dim strMnuType As String
        Dim strClScript As String
        Dim stOldPgQryStringValue As String
        Dim HdnCtrl As HtmlInputHidden

        Try
            dsUpMenu = New DataSet()
            dsUpMenu = ObjOmMgr.FnGetUpMenuDetl(FnRetPageHdnVal(HdnPageQryStrVal.Value(), 2) + Session("evUsrId") + Now.TimeOfDay.ToString, FnRetPageHdnVal(HdnPageQryStrVal.Value(), 1), Session("evUsrId"), Session("evJobRole"))
            If dsUpMenu.Tables.Count > 0 Then
                DrUpMenu = dsUpMenu.Tables(0).Rows(0)
                stOldPgQryStringValue = HdnPageQryStrVal.Value
                HdnPageQryStrVal.Value = FnChkDBNull(DrUpMenu("MId").Trim(), "String") + "|"
                HdnCtrl = HdnPageQryStrVal
                HdnCtrl.Value += FnChkDBNull(DrUpMenu("ScrId").Trim(), "String") + "|"
                HdnCtrl = HdnPageQryStrVal
                HdnCtrl.Value += FnChkDBNull(DrUpMenu("MenuPath").Trim(), "String") + "|"
                HdnCtrl = HdnPageQryStrVal
                HdnCtrl.Value += FnChkDBNull(DrUpMenu("AccessRights").Trim(), "String")
                strEntQueryString = FnChkDBNull(DrUpMenu("link").Trim(), "String")
                strMnuType = FnChkDBNull(DrUpMenu("MnuType").Trim(), "String")
                If strMnuType = "M" Then
                    strLinkUrl = strEntQueryString
                Else
                    strLinkUrl = (strEntQueryString + "?ACR=") + FnRetPageHdnVal(HdnPageQryStrVal.Value, 4) + "&MID=" + FnRetPageHdnVal(HdnPageQryStrVal.Value, 1) + "&SCR=" + FnRetPageHdnVal(HdnPageQryStrVal.Value, 2) + "&MPT=" + FnRetPageHdnVal(HdnPageQryStrVal.Value, 3)
                End If
                HdnPageQryStrVal.Value = stOldPgQryStringValue
                DrUpMenu = Nothing
                strClScript = "<SCRIPT language='javascript'>FnLinkUp('" + strLinkUrl + "')</SCRIPT>"
                RegisterStartupScript("UpMenu", strClScript)
            End If
        Catch Excp As Exception
            Throw
        End Try


    End Sub

    Private Sub ProcBtnClose()
        Dim dsUpMenu As DataSet
        Dim drUpMenu As DataRow
        Dim strEntQueryString As String
        Dim strLinkUrl As String
        Dim strMnuType As String
        Dim strClScript As String
        Dim stOldPgQryStringValue As String
        Dim HdnCtrl As HtmlInputHidden

        Try
            dsUpMenu = New DataSet()
            dsUpMenu = ObjOmMgr.FnGetTopMenuDetl(FnRetPageHdnVal(HdnPageQryStrVal.Value(), 2) + Session("evUsrId") + Now.TimeOfDay.ToString, FnRetPageHdnVal(HdnPageQryStrVal.Value(), 1), Session("evUsrId"), Session("evJobRole"))
            If dsUpMenu.Tables.Count > 0 Then
                drUpMenu = dsUpMenu.Tables(0).Rows(0)
                stOldPgQryStringValue = HdnPageQryStrVal.Value
                HdnPageQryStrVal.Value = FnChkDBNull(drUpMenu("MId").Trim(), "String") + "|"
                HdnCtrl = HdnPageQryStrVal
                HdnCtrl.Value += FnChkDBNull(drUpMenu("ScrId").Trim(), "String") + "|"
                HdnCtrl = HdnPageQryStrVal
                HdnCtrl.Value += FnChkDBNull(drUpMenu("MenuPath").Trim(), "String") + "|"
                HdnCtrl = HdnPageQryStrVal
                HdnCtrl.Value += FnChkDBNull(drUpMenu("AccessRights").Trim(), "String")
                strEntQueryString = FnChkDBNull(drUpMenu("link").Trim(), "String")
                strMnuType = FnChkDBNull(drUpMenu("MnuType").Trim(), "String")
                If strMnuType = "M" Then
                    strLinkUrl = strEntQueryString
                Else
                    strLinkUrl = (strEntQueryString + "?ACR=") + FnRetPageHdnVal(HdnPageQryStrVal.Value, 4) + "&MID=" + FnRetPageHdnVal(HdnPageQryStrVal.Value, 1) + "&SCR=" + FnRetPageHdnVal(HdnPageQryStrVal.Value, 2) + "&MPT=" + FnRetPageHdnVal(HdnPageQryStrVal.Value, 3)
                End If
                HdnPageQryStrVal.Value = stOldPgQryStringValue
                drUpMenu = Nothing
                strClScript = "<SCRIPT language='javascript'>FnLinkUp('" + strLinkUrl + "')</SCRIPT>"
                RegisterStartupScript("CloseMenu", strClScript)
            End If
        Catch excp As Exception
            Throw
        End Try


    End Sub

    Private Sub AsgnEntColintoStorage()
        Try
            Dim strScrId As String
            strScrId = FnRetPageHdnVal(HdnPageQryStrVal.Value, 2)
            If Session.Item(strScrId + "EntColl") Is Nothing Then
                Session.Add((strScrId + "EntColl"), ColnEntVar)
            Else
                Session.Item(strScrId + "EntColl") = ColnEntVar
            End If
        Catch
            Throw
        End Try
    End Sub

    Private Sub GetEntColFrmStorage()
        Try
            Dim strScrId As String
            strScrId = FnRetPageHdnVal(HdnPageQryStrVal.Value(), 2)

            If Not (Session.Item(strScrId + "EntColl") Is Nothing) Then
                ColnEntVar = Session.Item(strScrId + "EntColl")
            Else
                procInitEntVar()
            End If
        Catch
            Throw
        End Try

    End Sub

    Private Sub AsgnDsfldsintoSession()
        Try
            Dim strScrId As String
            strScrId = FnRetPageHdnVal(HdnPageQryStrVal.Value, 2)
            If Session.Item(strScrId + "Dsflds") Is Nothing Then
                Session.Add((strScrId + "Dsflds"), dsFlds)
            Else
                Session.Item(strScrId + "Dsflds") = dsFlds
            End If
        Catch
            Throw
        End Try
    End Sub

    Private Sub GetDsfldsFrmSession()
        Try
            Dim strScrId As String
            strScrId = FnRetPageHdnVal(HdnPageQryStrVal.Value(), 2)
            If Not (Session.Item(strScrId + "Dsflds") Is Nothing) Then
                dsFlds = Session.Item(strScrId + "Dsflds")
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
            '************************************************************************
            'added for date format 
            tdBusDt.InnerText = Session("evBusnsDt")
            sbDatePnl.InnerText = Now.Date
            FnRecModifyStatus(False)
            StrScrType = Request.QueryString("SCRTYP")
            '**************************************************************************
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

    Private Sub ProcDraftAction()
        Dim ObjRslt As Object
        Try
            ObjRslt = FnSaveValues()
            If ObjRslt <> "-1" Then
                FnShowMsgPage(ToolTxt.Value.Trim(), False)
            Else
                FnRetriveFromDs()
                HdnDynTlBrChange.Value = ToolTxt.Value + "#" + HdnDynTlBrChange.Value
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
        Dim ObjRslt As Object
        '*************************************************** 
        ' Purpose: For getting history data
        '*************************************************** 
        Try
            ObjRslt = FnGetHistoryValues()
            If ObjRslt <> "-1" Then
                FnShowMsgPage(ToolTxt.Value.Trim(), False)
            Else
                FnRetriveFromDs()
                HdnDynTlBrChange.Value = ToolTxt.Value + "#" + HdnDynTlBrChange.Value
                ViewState("ClrKeyFlds") = False
                ViewState("ClrNonKeyFlds") = False
                FnShowNonKeyFlds(False, True)
                FnEnableBtnCtls(True)
                SetFocus("txtGetIt")
                ViewState("DoLdCMenu") = "Y"
                ProcChildMenu(ToolTxt.Value.Trim())
            End If
        Catch
            Throw
        End Try


    End Sub

    Private Sub ProcGetDraftAction()
        '*************************************************** 
        ' Purpose: For getting draft data
        '*************************************************** 
        Dim ObjRslt As Object
        Try
            ObjRslt = FnGetDraftValues()
            If ObjRslt <> "-1" Then
                FnShowMsgPage(ToolTxt.Value.Trim(), False)
            Else
                FnRetriveFromDs()
                HdnDynTlBrChange.Value = ToolTxt.Value + "#" + HdnDynTlBrChange.Value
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
        Dim ObjRslt As Object
        '***************************************************** 
        'purpose     For getting unauthorised input
        '***************************************************** 
        Try
            ObjRslt = FnGetUnauthorised()
            If ObjRslt <> "-1" Then
                FnShowMsgPage(ToolTxt.Value.Trim(), False)
            Else
                FnRetriveFromDs()
                HdnDynTlBrChange.Value = ToolTxt.Value + "#" + HdnDynTlBrChange.Value
                ViewState("ClrKeyFlds") = False
                ViewState("ClrNonKeyFlds") = False
                FnShowNonKeyFlds(False, False)
                FnEnableKeyCtls(False)
                FnEnableSubKeyCtls(False)
                FnEnableBtnCtls(True)
                SetFocus("txtGetIt")
                ViewState("DoLdCMenu") = "Y"
                ProcChildMenu(ToolTxt.Value.Trim())
            End If

        Catch
            Throw
        End Try

    End Sub

    Private Sub ProcApprovalAction()
        Dim ObjRslt As Object
        Try
            ObjRslt = FnSaveValues()
            If ObjRslt <> "-1" Then
                FnShowMsgPage(ToolTxt.Value.Trim(), False)
            Else
                FnRetriveFromDs()
                HdnDynTlBrChange.Value = ToolTxt.Value + "#" + HdnDynTlBrChange.Value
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
        Dim ObjRslt As Object
        Try
            ObjRslt = FnSaveValues()
            If ObjRslt <> "-1" Then
                FnShowMsgPage(ToolTxt.Value.Trim(), False)
            Else
                FnRetriveFromDs()
                HdnDynTlBrChange.Value = ToolTxt.Value + "#" + HdnDynTlBrChange.Value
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
        Dim ObjRslt As Object
        Try
            ObjRslt = FnSaveValues()
            If ObjRslt <> "-1" Then
                FnShowMsgPage(ToolTxt.Value.Trim(), False)
            Else
                ViewState("DoLdCMenu") = "Y"
                FnRetriveFromDs()
                HdnDynTlBrChange.Value = ToolTxt.Value + "#" + HdnDynTlBrChange.Value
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
        Dim ObjRslt As Object
        Try
            ObjRslt = FnExecuteValues()
            If ObjRslt <> "-1" Then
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
        Dim DrCntrl As DataRow
        Dim ObjRslt As Object
        Try
            ObjRslt = FnPrintValues()
            If ObjRslt <> "-1" Then
                FnShowMsgPage(ToolTxt.Value.Trim(), False)
            Else
                DrCntrl = dsFlds.Tables("TBLCONTROLDEF").Rows(0)
                ProcGenerateRpt(DrCntrl("URL"))
                DrCntrl = Nothing
                'Focus on First child control
                FnFocusToFirstCtl()
            End If

        Catch
            Throw
        End Try
    End Sub

    Private Sub ProcDeleteAction()
        Dim ObjRslt As Object
        Try
            ObjRslt = FnDeleteValues()
            If ObjRslt <> "-1" Then
                FnShowMsgPage(ToolTxt.Value.Trim(), False)
            Else
                FnRetriveFromDs()
                HdnDynTlBrChange.Value = ToolTxt.Value + "#" + HdnDynTlBrChange.Value
                HdnErrMsgTxt.Value = "-1"
                FnShowMsgPage("D", True)
            End If
        Catch
            Throw
        End Try
    End Sub

#End Region

End Class
