Imports System.Data
Imports OM_CustInfo
Imports CustInfo
Imports TTDataAccess
Imports TTDataInterface
Imports System.DBNull
Imports WELNONOFRW.FRW.TTErrorHandler
Imports System.Data.SqlClient
Imports System.Math
Imports System.CultureInfo
Imports System.Xml.XPath
Imports WELNONOFRW.FRW.TTSecurity
Imports TTDateWeb.DateWeb
Imports TTText.TextUtil
Imports WELNONOFRW.FRW
Imports WELNONOFRW.FRW.TTXml_Utility
Imports WELNONOFRW.FRW.TTMail_Utility
Imports TTtextCustInfo.TextUtilities
Imports TTDateWeb.DateWebCustinfo
Imports System.Windows.Forms
Imports System.Web
Imports System.Web.Security
Imports System.Web.UI
Imports System.Web.UI.WebControls
Imports System.Web.UI.HtmlControls
Imports System.Drawing.Color

Partial Class UL_Claim_Reject
    Inherits System.Web.UI.Page

    Private Sub Page_Unload(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Unload
        Try
            ActionTag = Nothing
            objErr = Nothing
            objTdll = Nothing
            objUIFunctions = Nothing
            StrSeperator = Nothing
            strlang = Nothing
            dsXML = Nothing
            StrErrMsg = Nothing
            blnAllowOverride = Nothing
            StrRtnErrMsg = Nothing
            StrXmlCaption = Nothing
            StrDetXmlSchema = Nothing
            dsFlds = Nothing
            objAudTrl = Nothing
            objSecurity = Nothing
            ObjWELNONO = Nothing
            objXmlMsg = Nothing
            ObjOmMgr = Nothing
            ColnEntVar = Nothing
            objOMan = Nothing
            IsChildPage = Nothing
            blnHasChildPage = Nothing
            StrOpenPageName = Nothing
            StrAddPageName = Nothing
        Catch ex As Exception
            ExceptionManager.Publish(ex)
            Session("TTErrMsg") = TTException.GetErrMsg(Err.Number, Err.Description, strlang, ex)
            Response.Redirect("/Includes/TTErrPage.aspx")
        End Try
    End Sub
    Private Sub procInitEntVar()
        Try
            ReDim ColnEntVar(23)

            ColnEntVar(0) = New Collection()
            ColnEntVar(0).Add(Session("evUsrId"), "INNERTEXT", Nothing, Nothing)
            ColnEntVar(0).Add("evUsrId", "NAME", Nothing, Nothing)
            ColnEntVar(1) = New Collection()
            ColnEntVar(1).Add(Session("evJobRole"), "INNERTEXT", Nothing, Nothing)
            ColnEntVar(1).Add("evJobRole", "NAME", Nothing, Nothing)
            ColnEntVar(2) = New Collection()
            ColnEntVar(2).Add(Session("evLogDt"), "INNERTEXT", Nothing, Nothing)
            ColnEntVar(2).Add("evLogDt", "NAME", Nothing, Nothing)
            ColnEntVar(3) = New Collection()
            ColnEntVar(3).Add(Session("evLogTime"), "INNERTEXT", Nothing, Nothing)
            ColnEntVar(3).Add("evLogTime", "NAME", Nothing, Nothing)
            ColnEntVar(4) = New Collection()
            ColnEntVar(4).Add(FnRetPageHdnVal(HdnPageQryStrVal.Value, 1), "INNERTEXT", Nothing, Nothing)
            ColnEntVar(4).Add("evMnuId", "NAME", Nothing, Nothing)
            ColnEntVar(5) = New Collection()
            ColnEntVar(5).Add(FnRetPageHdnVal(HdnPageQryStrVal.Value, 2), "INNERTEXT", Nothing, Nothing)
            ColnEntVar(5).Add("evScrId", "NAME", Nothing, Nothing)
            ColnEntVar(6) = New Collection()
            ColnEntVar(6).Add("Z", "INNERTEXT", Nothing, Nothing)
            ColnEntVar(6).Add("evOprtnTag", "NAME", Nothing, Nothing)
            ColnEntVar(7) = New Collection()
            ColnEntVar(7).Add("", "INNERTEXT", Nothing, Nothing)
            ColnEntVar(7).Add("evRecStatus", "NAME", Nothing, Nothing)
            ColnEntVar(8) = New Collection()
            ColnEntVar(8).Add("", "INNERTEXT", Nothing, Nothing)
            ColnEntVar(8).Add("evTaskName", "NAME", Nothing, Nothing)
            ColnEntVar(9) = New Collection()
            ColnEntVar(9).Add(Session("evBrId"), "INNERTEXT", Nothing, Nothing)
            ColnEntVar(9).Add("evBrId", "NAME", Nothing, Nothing)
            ColnEntVar(10) = New Collection()
            ColnEntVar(10).Add(Session("evBrName"), "INNERTEXT", Nothing, Nothing)
            ColnEntVar(10).Add("evBrName", "NAME", Nothing, Nothing)
            ColnEntVar(11) = New Collection()
            ColnEntVar(11).Add(Session("evBusnsDt"), "INNERTEXT", Nothing, Nothing)
            ColnEntVar(11).Add("evBusnsDt", "NAME", Nothing, Nothing)
            ColnEntVar(12) = New Collection()
            ColnEntVar(12).Add(Session("evBrCyId"), "INNERTEXT", Nothing, Nothing)
            ColnEntVar(12).Add("evBrCyId", "NAME", Nothing, Nothing)
            ColnEntVar(13) = New Collection()
            ColnEntVar(13).Add(Session("evBrDefLangId"), "INNERTEXT", Nothing, Nothing)
            ColnEntVar(13).Add("evBrDefLangId", "NAME", Nothing, Nothing)
            ColnEntVar(14) = New Collection()
            ColnEntVar(14).Add(FnRetPageHdnVal(HdnPageQryStrVal.Value, 4), "INNERTEXT", Nothing, Nothing)
            ColnEntVar(14).Add("evAccessRights", "NAME", Nothing, Nothing)
            ColnEntVar(15) = New Collection()
            ColnEntVar(15).Add(Session("evDateTime"), "INNERTEXT", Nothing, Nothing)
            ColnEntVar(15).Add("evDateTime", "NAME", Nothing, Nothing)
            ColnEntVar(16) = New Collection()
            ColnEntVar(16).Add(Session("evUsrBrwLang"), "INNERTEXT", Nothing, Nothing)
            ColnEntVar(16).Add("evUsrBrwLang", "NAME", Nothing, Nothing)
            ColnEntVar(17) = New Collection()
            ColnEntVar(17).Add(Session.SessionID, "INNERTEXT", Nothing, Nothing)
            ColnEntVar(17).Add("evGenUniqueID", "NAME", Nothing, Nothing)
            ColnEntVar(18) = New Collection()
            ColnEntVar(18).Add("", "INNERTEXT", Nothing, Nothing)
            ColnEntVar(18).Add("evOMSplValue", "NAME", Nothing, Nothing)
            ColnEntVar(19) = New Collection()
            ColnEntVar(19).Add("", "INNERTEXT", Nothing, Nothing)
            ColnEntVar(19).Add("evOMSessionValue", "NAME", Nothing, Nothing)
            ColnEntVar(20) = New Collection()
            ColnEntVar(20).Add(Session("evCmpName"), "INNERTEXT", Nothing, Nothing)
            ColnEntVar(20).Add("evCmpName", "NAME", Nothing, Nothing)
            ColnEntVar(21) = New Collection()
            ColnEntVar(21).Add("", "INNERTEXT", Nothing, Nothing)
            ColnEntVar(21).Add("evRecModifiedStatus", "NAME", Nothing, Nothing)
            ColnEntVar(22) = New Collection()
            ColnEntVar(22).Add("", "INNERTEXT", Nothing, Nothing)
            ColnEntVar(22).Add("evModifiedBy", "NAME", Nothing, Nothing)
            ColnEntVar(23) = New Collection()
            ColnEntVar(23).Add("", "INNERTEXT", Nothing, Nothing)
            ColnEntVar(23).Add("evModifiedDate", "NAME", Nothing, Nothing)
        Catch
            Throw
        End Try
    End Sub
    Private Sub ProcBtnUp()
        Dim dsUpMenu As DataSet
        Dim StrPgUpLnk, StrUpUrl, StrMnuUpType, strScript, strScrHdnVal As String
        Dim dRowup As DataRow
        Try
            dsUpMenu = New DataSet
            dsUpMenu = ObjOmMgr.FnGetUpMenuDetl(FnRetPageHdnVal(HdnPageQryStrVal.Value, 2) + Session("evUsrId") + Now.TimeOfDay.ToString, FnRetPageHdnVal(HdnPageQryStrVal.Value, 1), Session("evUsrId"), Session("evJobRole"))
            If dsUpMenu.Tables.Count > 0 Then
                dRowup = dsUpMenu.Tables(0).Rows(0)
                strScrHdnVal = HdnPageQryStrVal.Value
                HdnPageQryStrVal.Value = CType(FnChkDBNull(dRowup("MId").Trim(), "String") + "|", String)
                HdnPageQryStrVal.Value += CType(FnChkDBNull(dRowup("ScrId").Trim(), "String") + "|", String)
                HdnPageQryStrVal.Value += CType(FnChkDBNull(dRowup("MenuPath").Trim(), "String") + "|", String)
                HdnPageQryStrVal.Value += CType(FnChkDBNull(dRowup("AccessRights").Trim(), "String"), String)
                StrPgUpLnk = CType(FnChkDBNull(dRowup("link").Trim(), "String"), String)
                StrMnuUpType = CType(FnChkDBNull(dRowup("MnuType").Trim(), "String"), String)
                If StrMnuUpType = "M" Then
                    StrUpUrl = StrPgUpLnk
                Else
                    StrUpUrl = CType(StrPgUpLnk + "?ACR=" + FnRetPageHdnVal(HdnPageQryStrVal.Value, 4) + "&MID=" + FnRetPageHdnVal(HdnPageQryStrVal.Value, 1) + "&SCR=" + FnRetPageHdnVal(HdnPageQryStrVal.Value, 2) + "&MPT=" + FnRetPageHdnVal(HdnPageQryStrVal.Value, 3), String)
                End If
                HdnPageQryStrVal.Value = strScrHdnVal
                dRowup = Nothing
                strScript = "<SCRIPT language='javascript'>FnLinkUp('" + StrUpUrl + "')</SCRIPT>"
                RegisterStartupScript("UpMenu", strScript)
            End If
        Catch ex As Exception
            Throw
        End Try
    End Sub
    Private Sub ProcBtnClose()
        Dim dsTopMenu As DataSet
        Dim StrPgUpLnk, StrUpUrl, StrMnuUpType, strScript, strScrHdnVal As String
        Dim dRowup As DataRow
        Try
            dsTopMenu = New DataSet
            dsTopMenu = ObjOmMgr.FnGetTopMenuDetl(FnRetPageHdnVal(HdnPageQryStrVal.Value, 2) + Session("evUsrId") + Now.TimeOfDay.ToString, FnRetPageHdnVal(HdnPageQryStrVal.Value, 1), Session("evUsrId"), Session("evJobRole"))
            If dsTopMenu.Tables.Count > 0 Then
                dRowup = dsTopMenu.Tables(0).Rows(0)
                strScrHdnVal = HdnPageQryStrVal.Value
                HdnPageQryStrVal.Value = CType(FnChkDBNull(dRowup("MId").Trim(), "String") + "|", String)
                HdnPageQryStrVal.Value += CType(FnChkDBNull(dRowup("ScrId").Trim(), "String") + "|", String)
                HdnPageQryStrVal.Value += CType(FnChkDBNull(dRowup("MenuPath").Trim(), "String") + "|", String)
                HdnPageQryStrVal.Value += CType(FnChkDBNull(dRowup("AccessRights").Trim(), "String"), String)
                StrPgUpLnk = CType(FnChkDBNull(dRowup("link").Trim(), "String"), String)
                StrMnuUpType = CType(FnChkDBNull(dRowup("MnuType").Trim(), "String"), String)
                If StrMnuUpType = "M" Then
                    StrUpUrl = StrPgUpLnk
                Else
                    StrUpUrl = CType(StrPgUpLnk + "?ACR=" + FnRetPageHdnVal(HdnPageQryStrVal.Value, 4) + "&MID=" + FnRetPageHdnVal(HdnPageQryStrVal.Value, 1) + "&SCR=" + FnRetPageHdnVal(HdnPageQryStrVal.Value, 2) + "&MPT=" + FnRetPageHdnVal(HdnPageQryStrVal.Value, 3), String)
                End If
                HdnPageQryStrVal.Value = strScrHdnVal
                dRowup = Nothing
                strScript = "<SCRIPT language='javascript'>FnLinkUp('" + StrUpUrl + "')</SCRIPT>"
                RegisterStartupScript("CloseMenu", strScript)
            End If
        Catch ex As Exception
            Throw
        End Try
    End Sub
    Private Sub AsgnEntColintoStorage()
        Dim strScrId As String
        Try
            strScrId = FnRetPageHdnVal(HdnPageQryStrVal.Value, 2)
            If Session(strScrId & "EntColl") Is Nothing Then
                Session.Add(strScrId & "EntColl", ColnEntVar)
            Else
                Session.Item(strScrId & "EntColl") = ColnEntVar
            End If
        Catch ex As Exception
            Throw
        End Try
    End Sub
    Private Sub GetEntColFrmStorage()
        Dim strScrId As String
        Try
            strScrId = FnRetPageHdnVal(HdnPageQryStrVal.Value, 2)
            If Not (Session(strScrId & "EntColl") Is Nothing) Then
                ColnEntVar = CType(Session(strScrId & "EntColl"), Collection())
            Else
                procInitEntVar()
            End If
        Catch
            Throw
        End Try
    End Sub
    Private Sub AsgnDsfldsintoSession()
        Dim strScrId As String
        Try
            strScrId = FnRetPageHdnVal(HdnPageQryStrVal.Value, 2)
            If Session(strScrId & "Dsflds") Is Nothing Then
                Session.Add(strScrId & "Dsflds", dsFlds)
            Else
                Session.Item(strScrId & "Dsflds") = dsFlds
            End If
        Catch
            Throw
        End Try
    End Sub
    Private Sub GetDsfldsFrmSession()
        Dim strScrId As String
        Try
            strScrId = FnRetPageHdnVal(HdnPageQryStrVal.Value, 2)
            If Not (Session(strScrId & "Dsflds") Is Nothing) Then
                dsFlds = CType(Session(strScrId & "Dsflds"), DataSet)
            End If
        Catch
            Throw
        End Try
    End Sub
    Private Sub ProcRefreshSessions()
        Try
            If Not IsNothing(Session("evUsrBrwLang")) Then
                strlang = CType(Session("evUsrBrwLang"), String)
            Else
                strlang = CType(Session("evBrDefLangId"), String)
            End If
            tdBusDt.InnerText = CType(Session("evBusnsDt"), String)
            sbDatePnl.InnerText = CType(Now().Date(), String)
            FnRecModifyStatus(False)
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
            LBLCmpName.Text = CType(Session("evCmpName"), String)
            tdPrdDesc.InnerText = CType(Session("evPrdDesc"), String)
            sbUsrPnl.InnerText = Session("evUsrId") & "[" & Session("evJobRole") & "]"
        Catch
            Throw
        End Try
    End Sub
    Private Sub ProcDraftAction()
        Dim objResult As Object
        Try
            objResult = FnSaveValues()

            If objResult <> "-1" Then
                FnShowMsgPage(CType(ToolTxt.Value.Trim, String), False)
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
        Dim objResult As Object
        Try
            objResult = FnGetHistoryValues()

            If objResult <> "-1" Then
                FnShowMsgPage(CType(ToolTxt.Value.Trim, String), False)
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
        Dim objResult As Object
        Try
            objResult = FnGetDraftValues()
            If objResult <> "-1" Then
                FnShowMsgPage(CType(ToolTxt.Value.Trim, String), False)
            Else
                FnRetriveFromDs()
                ProcShowRecGrid()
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
        Dim objResult As Object
        Try
            objResult = FnGetUnauthorised()
            If objResult <> "-1" Then
                FnShowMsgPage(CType(ToolTxt.Value.Trim, String), False)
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
        Dim objResult As Object
        Try
            objResult = FnSaveValues()
            If objResult <> "-1" Then
                FnShowMsgPage(CType(ToolTxt.Value.Trim, String), False)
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
        Dim objResult As Object
        Try
            objResult = FnSaveValues()
            If objResult <> "-1" Then
                FnShowMsgPage(CType(ToolTxt.Value.Trim, String), False)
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
        Dim objResult As Object
        Try
            objResult = FnSaveValues()
            If objResult <> "-1" Then
                FnShowMsgPage(CType(ToolTxt.Value.Trim, String), False)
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
        Dim objResult As Object
        Try
            objResult = FnExecuteValues()
            If objResult <> "-1" Then
                FnShowMsgPage(CType(ToolTxt.Value.Trim, String), False)
            Else
                HdnErrMsgTxt.Value = "-1"
                FnShowMsgPage("E", True)
            End If
        Catch
            Throw
        End Try
    End Sub
    Private Sub ProcPrintAction()
        Dim objResult As Object
        Dim dRow As DataRow
        Try
            objResult = FnPrintValues()
            If objResult <> "-1" Then
                FnShowMsgPage(CType(ToolTxt.Value.Trim, String), False)
            Else
                dRow = dsFlds.Tables("TBLCONTROLDEF").Rows(0)
                ProcGenerateRpt(CType(dRow("URL"), String))
                dRow = Nothing
                FnFocusToFirstCtl()
            End If
        Catch
            Throw
        End Try
    End Sub
End Class
