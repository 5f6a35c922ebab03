Imports System.Web.UI
Imports System.Web.UI.WebControls
Imports System.Web.HttpServerUtility
Imports System.Data
Imports Microsoft.VisualBasic
Imports System.Web
Imports System.Web.Services
Imports System.Web.Script.Services
Imports System.Web.Script.Serialization
Imports System
Imports System.Web.UI.HtmlControls
Imports System.Object
Imports TTDateWeb
Imports WELNONOFRW.FRW
Imports WELNONOFRW.FRW.TTErrorHandler
Imports OM_CustInfo
Imports TTDataAccess
Imports DAL_CustInfo
Imports System.Data.SqlClient

Partial Public Class UL_Claim_Excess
    Inherits System.Web.UI.Page
    Private Sub Page_Unload(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Unload
        Try

            '*************************** Set Nothing ****************************************

            ' ''Null variables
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
            blnHasChildPage = 0
            StrOpenPageName = Nothing
            StrAddPageName = Nothing
        Catch ex As Exception
            ExceptionManager.Publish(ex)
            Session("TTErrMsg") = TTErrorHandler.TTException.GetErrMsg(Err.Number, Err.Description, strlang, ex)
            Response.Redirect("/Includes/TTErrPage.aspx")
            Err.Clear()
        End Try
    End Sub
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

        Catch
            Throw
        End Try
    End Sub

    Private Sub ProcBtnUp()
        Dim dsUp As New DataSet
        Dim drUp As DataRow
        Dim strRtnUrl As String
        Dim strFinUrl As String
        Dim strMenuType As String
        Dim BtnUpScript As String
        Dim strHdnPageQrystringVal As String

        Try
            dsUp = ObjOmMgr.FnGetUpMenuDetl(FnRetPageHdnVal(HdnPageQryStrVal.Value, 2) + Session("evUsrId") + Now.TimeOfDay.ToString, _
                                            FnRetPageHdnVal(HdnPageQryStrVal.Value, 1), Session("evUsrId"), Session("evJobRole"))
            If dsUp.Tables.Count > 0 Then
                drUp = dsUp.Tables(0).Rows(0)
                strHdnPageQrystringVal = HdnPageQryStrVal.Value
                HdnPageQryStrVal.Value = FnChkDBNull(drUp("MId").Trim(), "String") + "|"
                HdnPageQryStrVal.Value += FnChkDBNull(drUp("ScrId").Trim(), "String") + "|"
                HdnPageQryStrVal.Value += FnChkDBNull(drUp("MenuPath").Trim(), "String") + "|"
                HdnPageQryStrVal.Value += FnChkDBNull(drUp("AccessRights").Trim(), "String")
                strRtnUrl = FnChkDBNull(drUp("link").Trim(), "String")
                strMenuType = FnChkDBNull(drUp("MnuType").Trim(), "String")
                If strMenuType = "M" Then
                    strFinUrl = strRtnUrl
                Else
                    strFinUrl = strRtnUrl + "?ACR=" + FnRetPageHdnVal(HdnPageQryStrVal.Value, 4) + "&MID=" + FnRetPageHdnVal(HdnPageQryStrVal.Value, 1) + "&SCR=" + FnRetPageHdnVal(HdnPageQryStrVal.Value, 2) + "&MPT=" + FnRetPageHdnVal(HdnPageQryStrVal.Value, 3)
                End If
                HdnPageQryStrVal.Value = strHdnPageQrystringVal
                drUp = Nothing
                BtnUpScript = "<SCRIPT language='javascript'>FnLinkUp('" + strFinUrl + "')</SCRIPT>"
                Page.RegisterStartupScript("UpMenu", BtnUpScript)
            End If
        Catch
            Throw
        End Try
    End Sub
    Private Sub ProcBtnClose()
        Dim dsUp As New DataSet
        Dim drUp As DataRow
        Dim strRtnUrl As String
        Dim strFinUrl As String
        Dim strMenuType As String
        Dim BtnUpScript As String
        Dim strHdnPageQrystringVal As String

        Try
            dsUp = ObjOmMgr.FnGetTopMenuDetl(FnRetPageHdnVal(HdnPageQryStrVal.Value, 2) + Session("evUsrId") + Now.TimeOfDay.ToString, _
                                            FnRetPageHdnVal(HdnPageQryStrVal.Value, 1), Session("evUsrId"), Session("evJobRole"))
            If dsUp.Tables.Count > 0 Then
                drUp = dsUp.Tables(0).Rows(0)
                strHdnPageQrystringVal = HdnPageQryStrVal.Value
                HdnPageQryStrVal.Value = FnChkDBNull(drUp("MId").Trim(), "String") + "|"
                HdnPageQryStrVal.Value += FnChkDBNull(drUp("ScrId").Trim(), "String") + "|"
                HdnPageQryStrVal.Value += FnChkDBNull(drUp("MenuPath").Trim(), "String") + "|"
                HdnPageQryStrVal.Value += FnChkDBNull(drUp("AccessRights").Trim(), "String")
                strRtnUrl = FnChkDBNull(drUp("link").Trim(), "String")
                strMenuType = FnChkDBNull(drUp("MnuType").Trim(), "String")
                If strMenuType = "M" Then
                    strFinUrl = strRtnUrl
                Else
                    strFinUrl = strRtnUrl + "?ACR=" + FnRetPageHdnVal(HdnPageQryStrVal.Value, 4) + "&MID=" + FnRetPageHdnVal(HdnPageQryStrVal.Value, 1) + "&SCR=" + FnRetPageHdnVal(HdnPageQryStrVal.Value, 2) + "&MPT=" + FnRetPageHdnVal(HdnPageQryStrVal.Value, 3)
                End If
                HdnPageQryStrVal.Value = strHdnPageQrystringVal
                drUp = Nothing
                BtnUpScript = "<SCRIPT language='javascript'>FnLinkUp('" + strFinUrl + "')</SCRIPT>"
                Page.RegisterStartupScript("CloseMenu", BtnUpScript)
            End If
        Catch
            Throw
        End Try
    End Sub
    Private Sub AsgnEntColintoStorage()
        Try
            Dim ScrId As String
            ScrId = FnRetPageHdnVal(HdnPageQryStrVal.Value, 2)
            If (Session(ScrId & "EntColl") Is Nothing) Then
                Session.Add(ScrId & "EntColl", ColnEntVar)
            Else
                Session(ScrId & "EntColl") = ColnEntVar
            End If
        Catch
            Throw
        End Try
    End Sub

    Private Sub GetEntColFrmStorage()
        Try
            Dim ScrId As String
            ScrId = FnRetPageHdnVal(HdnPageQryStrVal.Value, 2)
            If Not (Session(ScrId & "EntColl") Is Nothing) Then
                ColnEntVar = Session(ScrId & "EntColl")
            Else
                procInitEntVar()
            End If
        Catch
            Throw
        End Try
    End Sub
    Private Sub AsgnDsfldsintoSession()
        Try
            Dim ScrId As String
            ScrId = FnRetPageHdnVal(HdnPageQryStrVal.Value, 2)
            If (Session(ScrId & "Dsflds") Is Nothing) Then
                Session.Add(ScrId & "Dsflds", dsFlds)
            Else
                Session(ScrId & "Dsflds") = dsFlds
            End If
        Catch
            Throw
        End Try
    End Sub

    Private Sub GetDsfldsFrmSession()
        Try
            Dim ScrId As String
            ScrId = FnRetPageHdnVal(HdnPageQryStrVal.Value, 2)
            If Not (Session(ScrId & "Dsflds") Is Nothing) Then
                dsFlds = Session(ScrId & "Dsflds")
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

            FnRecModifyStatus(0)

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
        Dim StrRetVals As Object
        Try
            StrRetVals = FnSaveValues()
            If StrRetVals <> "-1" Then
                FnShowMsgPage(ToolTxt.Value.Trim, 0)
            Else
                FnRetriveFromDs()
                HdnDynTlBrChange.Value = ToolTxt.Value & "#" & HdnDynTlBrChange.Value
                ViewState("ClrKeyFlds") = True
                ViewState("ClrNonKeyFlds") = True
                HdnErrMsgTxt.Value = "-1"
                FnShowMsgPage("F", 1)
            End If
        Catch
            Throw
        End Try
    End Sub
    Private Sub ProcGetHistoryAction()
        Dim StrRetVals As Object
        Try
            StrRetVals = FnGetHistoryValues()
            If StrRetVals <> "-1" Then
                FnShowMsgPage(ToolTxt.Value.Trim, 0)
            Else
                FnRetriveFromDs()
                HdnDynTlBrChange.Value = ToolTxt.Value & "#" & HdnDynTlBrChange.Value
                ViewState("ClrKeyFlds") = False
                ViewState("ClrNonKeyFlds") = False
                FnShowNonKeyFlds(False, 1)
                FnEnableBtnCtls(1)
                SetFocus("txtGetIt")
            End If
        Catch
            Throw
        End Try
    End Sub
    Private Sub ProcGetDraftAction()
        Dim StrRetVals As Object
        Try
            StrRetVals = FnGetDraftValues()
            If StrRetVals <> "-1" Then
                FnShowMsgPage(ToolTxt.Value.Trim, 0)
            Else
                FnRetriveFromDs()
                ProcShowRecGrid()
                HdnDynTlBrChange.Value = ToolTxt.Value & "#" & HdnDynTlBrChange.Value
                ViewState("ClrKeyFlds") = False
                ViewState("ClrNonKeyFlds") = False
                FnShowNonKeyFlds(1, 1)
                FnEnableBtnCtls(1)

            End If
        Catch
            Throw
        End Try
    End Sub
    Private Sub ProcGetUnauthorised()
        Dim StrRetVals As Object
        Try
            StrRetVals = FnGetUnauthorised()
            If StrRetVals <> "-1" Then
                FnShowMsgPage(ToolTxt.Value.Trim, 0)
            Else
                FnRetriveFromDs()
                FnGridUpdate()
                HdnDynTlBrChange.Value = ToolTxt.Value & "#" & HdnDynTlBrChange.Value
                ViewState("ClrKeyFlds") = False
                ViewState("ClrNonKeyFlds") = False
                FnShowNonKeyFlds(0, 0)
                FnEnableKeyCtls(0)
                FnEnableSubKeyCtls(0)
                FnEnableBtnCtls(1)
                SetFocus("txtGetIt")
            End If
        Catch
            Throw
        End Try
    End Sub
    Private Sub ProcApprovalAction()
        Dim StrRetVals As Object
        Try

            StrRetVals = FnSaveValues()
            If StrRetVals <> "-1" Then
                FnShowMsgPage(ToolTxt.Value.Trim, 0)
            Else
                FnRetriveFromDs()
                HdnDynTlBrChange.Value = ToolTxt.Value & "#" & HdnDynTlBrChange.Value
                ViewState("ClrKeyFlds") = True
                ViewState("ClrNonKeyFlds") = True
                HdnErrMsgTxt.Value = "-1"
                FnShowMsgPage("AP", 1)
            End If
        Catch
            Throw
        End Try
    End Sub
    Private Sub ProcRejectAction()
        Dim StrRetVals As Object
        Try
            StrRetVals = FnSaveValues()
            If StrRetVals <> "-1" Then
                FnShowMsgPage(ToolTxt.Value.Trim, 0)
            Else
                FnRetriveFromDs()
                HdnDynTlBrChange.Value = ToolTxt.Value & "#" & HdnDynTlBrChange.Value
                ViewState("ClrKeyFlds") = True
                ViewState("ClrNonKeyFlds") = True
                HdnErrMsgTxt.Value = "-1"
                FnShowMsgPage("R", 1)
            End If
        Catch
            Throw
        End Try
    End Sub
    Private Sub ProcConfirmAction()
        Dim StrRetVals As Object
        Try
            StrRetVals = FnSaveValues()
            If StrRetVals <> "-1" Then
                FnShowMsgPage(ToolTxt.Value.Trim, 0)
            Else
                FnRetriveFromDs()
                HdnDynTlBrChange.Value = ToolTxt.Value & "#" & HdnDynTlBrChange.Value
                ViewState("ClrKeyFlds") = True
                ViewState("ClrNonKeyFlds") = True
                HdnErrMsgTxt.Value = "-1"
                FnShowMsgPage("CN", 1)
            End If
        Catch
            Throw
        End Try
    End Sub
    Private Sub ProcExecuteAction()
        Dim StrRetVals As Object
        Try
            StrRetVals = FnExecuteValues()
            If StrRetVals <> "-1" Then
                FnShowMsgPage(ToolTxt.Value.Trim, 0)
            Else
                HdnErrMsgTxt.Value = "-1"
                FnShowMsgPage("E", 1)
            End If
        Catch
            Throw
        End Try
    End Sub
End Class
