#Region "Imports"
Imports System.Web
Imports System.Web.UI
Imports System.Web.UI.WebControls
Imports System.Web.UI.HtmlControls
Imports WELNONOFRW.FRW
Imports System.Data.SqlClient
Imports System.Web.Script.Serialization
Imports TTDateWeb.TTDateWeb
Imports OM_CustInfo
#End Region

Partial Public Class UL_CustomerMaster_View : Inherits System.Web.UI.Page

#Region "Form Variables"
#End Region

#Region "Controls"
#End Region

#Region "General Routines Place Holder"

#Region "GetChildItem"
    ''' <summary>
    ''' Get Child Item, on clicking Child Menu Button
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    Private Sub btnChildMnu_ServerClick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnChildMnu.ServerClick
        Try
            Session(FnRetPageHdnVal(HdnPageQryStrVal.Value, 2) & "PrntTlBarAXN") = ToolTxt.Value.Trim
            Session("PrntIDs") = FnRetPageHdnVal(HdnPageQryStrVal.Value, 1) & "|" & FnRetPageHdnVal(HdnPageQryStrVal.Value, 2)
            ProcAsgnKeyFldValToSes()
            FnAssignToDataset()
            FnAsgnSessionVar()
            AsgnEntColintoStorage()
            AsgnDsfldsintoSession()
            Dim AryAllID() As String = FnSplit(HDNCommon.Value, "|")
            Dim strOpenWin As String = "FnOpenWindow("
            For cnt As Integer = 0 To AryAllID.Length - 1
                If cnt = AryAllID.Length - 1 Then
                    strOpenWin = strOpenWin & "'" & HttpUtility.JavaScriptStringEncode(AryAllID(cnt)) & "')"
                Else
                    strOpenWin = strOpenWin & "'" & HttpUtility.JavaScriptStringEncode(AryAllID(cnt)) & "',"
                End If
            Next
            HDNCommon.Value = ""
            Dim strScrpt As String = "<SCRIPT language='javascript'>" & strOpenWin & "</SCRIPT>"
            RegisterStartupScript("OpenChildPage", strScrpt)
        Catch ex As Exception
            TTErrorHandler.ExceptionManager.Publish(ex)
            Session("TTErrMsg") = TTErrorHandler.TTException.GetErrMsg(Err.Number, Err.Description, strlang, ex)
            Response.Redirect("/Includes/TTErrPage.aspx")
        End Try
    End Sub
#End Region

#Region "Get Client Info & Initialise Entcolvars"

    ''' <summary>
    ''' Get Client Information
    ''' </summary>
    ''' <remarks>Get Client Information</remarks>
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

#Region "Buttons"

    Private Sub ProcBtnUp()
        Try
            Dim dsTop As DataSet
            Dim strLink As String
            Dim strScpt As String
            Dim strActualLink As String
            Dim strMenuType As String
            Dim strQryStringVal As String
            dsTop = New DataSet
            dsTop = ObjOmMgr.FnGetUpMenuDetl(FnRetPageHdnVal(HdnPageQryStrVal.Value, 2) + Session("evUsrId") + Now().TimeOfDay.ToString, FnRetPageHdnVal(HdnPageQryStrVal.Value, 1), Session("evUsrId"), Session("evJobRole"))
            If (dsTop.Tables.Count > 0) Then
                Dim drTopRow As DataRow = dsTop.Tables(0).Rows(0)
                strQryStringVal = HdnPageQryStrVal.Value
                HdnPageQryStrVal.Value = FnChkDBNull(drTopRow("MId").Trim, "String") + "|"
                HdnPageQryStrVal.Value += FnChkDBNull(drTopRow("ScrId").Trim, "String") + "|"
                HdnPageQryStrVal.Value += FnChkDBNull(drTopRow("MenuPath").Trim, "String") + "|"
                HdnPageQryStrVal.Value += FnChkDBNull(drTopRow("AccessRights").Trim, "String")
                strLink = FnChkDBNull(drTopRow("link").Trim, "String")
                strMenuType = FnChkDBNull(drTopRow("MnuType").Trim, "String")
                If strMenuType = "M" Then
                    strActualLink = strLink
                Else
                    strActualLink = strLink & "?ACR=" + FnRetPageHdnVal(HdnPageQryStrVal.Value, 4) + "&MID=" + FnRetPageHdnVal(HdnPageQryStrVal.Value, 1) + "&SCR=" + FnRetPageHdnVal(HdnPageQryStrVal.Value, 2) + "&MPT=" + FnRetPageHdnVal(HdnPageQryStrVal.Value, 3)
                End If
                HdnPageQryStrVal.Value = strQryStringVal
                drTopRow = Nothing
                strScpt = "<SCRIPT language='javascript'>" & "FnLinkUp(" & "'" + strActualLink + "'" & ")" & "</SCRIPT>"
                RegisterStartupScript("UpMenu", strScpt)
            End If
        Catch ex As Exception
            Throw
        End Try
    End Sub

    Private Sub ProcBtnClose()
        Try
            Dim dsTop As DataSet
            Dim strLink As String
            Dim strScpt As String
            Dim strActualLink As String
            Dim strMenuType As String
            Dim strQryStringVal As String
            dsTop = New DataSet
            dsTop = ObjOmMgr.FnGetTopMenuDetl(FnRetPageHdnVal(HdnPageQryStrVal.Value, 2) + Session("evUsrId") + Now().TimeOfDay.ToString, FnRetPageHdnVal(HdnPageQryStrVal.Value, 1), Session("evUsrId"), Session("evJobRole"))
            If (dsTop.Tables.Count > 0) Then
                Dim drTopRow As DataRow = dsTop.Tables(0).Rows(0)
                strQryStringVal = HdnPageQryStrVal.Value
                HdnPageQryStrVal.Value = FnChkDBNull(drTopRow("MId").Trim, "String") + "|"
                HdnPageQryStrVal.Value += FnChkDBNull(drTopRow("ScrId").Trim, "String") + "|"
                HdnPageQryStrVal.Value += FnChkDBNull(drTopRow("MenuPath").Trim, "String") + "|"
                HdnPageQryStrVal.Value += FnChkDBNull(drTopRow("AccessRights").Trim, "String")
                strLink = FnChkDBNull(drTopRow("link").Trim, "String")
                strMenuType = FnChkDBNull(drTopRow("MnuType").Trim, "String")
                If strMenuType = "M" Then
                    strActualLink = strLink
                Else
                    strActualLink = strLink & "?ACR=" + FnRetPageHdnVal(HdnPageQryStrVal.Value, 4) + "&MID=" + FnRetPageHdnVal(HdnPageQryStrVal.Value, 1) + "&SCR=" + FnRetPageHdnVal(HdnPageQryStrVal.Value, 2) + "&MPT=" + FnRetPageHdnVal(HdnPageQryStrVal.Value, 3)
                End If
                HdnPageQryStrVal.Value = strQryStringVal
                drTopRow = Nothing
                strScpt = "<SCRIPT language='javascript'>" & "FnLinkUp(" & "'" + strActualLink + "'" & ")" & "</SCRIPT>"
                RegisterStartupScript("CloseMenu", strScpt)
            End If
        Catch ex As Exception
            Throw
        End Try
    End Sub

#End Region

#Region "Entity Var Storage"
    Private Sub AsgnEntColintoStorage()
        Try
            Dim StrSesName As String
            StrSesName = FnRetPageHdnVal(HdnPageQryStrVal.Value, 2)
            If (Session(StrSesName & "EntColl") Is Nothing) Then
                Session.Add(StrSesName & "EntColl", ColnEntVar)
            Else
                Session(StrSesName & "EntColl") = ColnEntVar
            End If
        Catch
            Throw
        End Try
    End Sub
    Private Sub GetEntColFrmStorage()
        Try
            Dim StrSesName As String
            StrSesName = FnRetPageHdnVal(HdnPageQryStrVal.Value, 2)
            If (Not Session(StrSesName & "EntColl") Is Nothing) Then
                ColnEntVar = Session(StrSesName & "EntColl")
            Else
                procInitEntVar()
            End If
        Catch
            Throw
        End Try
    End Sub
    Private Sub AsgnDsfldsintoSession()
        Try
            Dim StrSesName As String
            StrSesName = FnRetPageHdnVal(HdnPageQryStrVal.Value, 2)
            If (Session(StrSesName & "Dsflds") Is Nothing) Then
                Session.Add(StrSesName & "Dsflds", dsFlds)
            Else
                Session(StrSesName & "Dsflds") = dsFlds
            End If
        Catch
            Throw
        End Try
    End Sub
    Private Sub GetDsfldsFrmSession()
        Try
            Dim StrSesName As String
            StrSesName = FnRetPageHdnVal(HdnPageQryStrVal.Value, 2)
            If (Not Session(StrSesName & "Dsflds") Is Nothing) Then
                dsFlds = Session(StrSesName & "Dsflds")
            End If
        Catch
            Throw
        End Try
    End Sub
#End Region

#Region "Refresh  , Datapanel and Menupanel Value                    "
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
#End Region

#Region "Load Menu Name,BankName,BuildingName,Userid"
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
        Try
            Dim objresult
            objresult = FnSaveValues()
            If objresult <> "-1" Then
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
        Try
            Dim objresult
            objresult = FnGetHistoryValues()
            If objresult <> "-1" Then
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

                ViewState("DoLdCMenu") = "Y"
                ProcChildMenu(ToolTxt.Value.Trim)
                Exit Sub
            End If
        Catch
            Throw
        End Try
    End Sub
    Private Sub ProcGetDraftAction()
        Try

            Dim objresult
            objresult = FnGetDraftValues()
            If objresult <> "-1" Then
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
        Try
            Dim objresult
            objresult = FnGetUnauthorised()
            If objresult <> "-1" Then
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

                ViewState("DoLdCMenu") = "Y"
                ProcChildMenu(ToolTxt.Value.Trim)
                Exit Sub
            End If
        Catch
            Throw
        End Try
    End Sub
    Private Sub ProcApprovalAction()
        Try
            Dim objresult
            objresult = FnSaveValues()
            If objresult <> "-1" Then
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
        Try
            Dim objresult
            objresult = FnSaveValues()
            If objresult <> "-1" Then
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
        Try
            Dim objresult
            objresult = FnSaveValues()
            If objresult <> "-1" Then
                FnShowMsgPage(ToolTxt.Value.Trim, False)
                Exit Sub
            Else
                ViewState("DoLdCMenu") = "Y"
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
#End Region

#End Region

End Class
