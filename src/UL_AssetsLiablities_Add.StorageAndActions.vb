#Region "NameSpace Imports"
Imports System
Imports System.Data
Imports System.Data.SqlClient
Imports System.Web
Imports System.Web.UI
Imports System.Web.UI.WebControls
Imports System.Web.UI.HtmlControls
Imports System.Web.HttpRequest
#End Region

#Region "Namespace body Of WELNONO"
#Region "Page UL_AssetsLiablities_Add"
Partial Public Class UL_AssetsLiablities_Add
    Inherits System.Web.UI.Page

#Region "Variables"
#End Region

#Region "Controls"
#End Region

#Region "Init Entity Varibales"
    Private Sub procInitEntVar()
        Try
            ReDim ColnEntVar(23)
            '1 evUsrId 
            ColnEntVar(0) = New Collection
            ColnEntVar(0).Add(item:=Session.Item("evUsrId"), Key:="INNERTEXT")
            ColnEntVar(0).Add(item:="evUsrId", Key:="NAME")
            '2 evJobRole 
            ColnEntVar(1) = New Collection
            ColnEntVar(1).Add(item:=Session.Item("evJobRole"), Key:="INNERTEXT")
            ColnEntVar(1).Add(item:="evJobRole", Key:="NAME")
            '3 evLogDt 
            ColnEntVar(2) = New Collection
            ColnEntVar(2).Add(item:=Session.Item("evLogDt"), Key:="INNERTEXT")
            ColnEntVar(2).Add(item:="evLogDt", Key:="NAME")
            '4 evLogTime 
            ColnEntVar(3) = New Collection
            ColnEntVar(3).Add(item:=Session.Item("evLogTime"), Key:="INNERTEXT")
            ColnEntVar(3).Add(item:="evLogTime", Key:="NAME")
            '5 evMnuId 
            ColnEntVar(4) = New Collection
            ColnEntVar(4).Add(item:=FnRetPageHdnVal(HdnPageQryStrVal.Value, 1), Key:="INNERTEXT")
            ColnEntVar(4).Add(item:="evMnuId", Key:="NAME")
            '6 ScreenId 
            ColnEntVar(5) = New Collection
            ColnEntVar(5).Add(item:=FnRetPageHdnVal(HdnPageQryStrVal.Value, 2), Key:="INNERTEXT")
            ColnEntVar(5).Add(item:="evScrId", Key:="NAME")
            '7 evOprtnTag 
            ColnEntVar(6) = New Collection
            ColnEntVar(6).Add(item:="Z", Key:="INNERTEXT")
            ColnEntVar(6).Add(item:="evOprtnTag", Key:="NAME")
            '8 evRecStatus 
            ColnEntVar(7) = New Collection
            ColnEntVar(7).Add(item:="", Key:="INNERTEXT")
            ColnEntVar(7).Add(item:="evRecStatus", Key:="NAME")
            '9 evTaskName 
            ColnEntVar(8) = New Collection
            ColnEntVar(8).Add(item:="", Key:="INNERTEXT")
            ColnEntVar(8).Add(item:="evTaskName", Key:="NAME")
            '10 evBrId 
            ColnEntVar(9) = New Collection
            ColnEntVar(9).Add(item:=Session.Item("evBrId"), Key:="INNERTEXT")
            ColnEntVar(9).Add(item:="evBrId", Key:="NAME")
            '11 evBrName
            ColnEntVar(10) = New Collection
            ColnEntVar(10).Add(item:=Session.Item("evBrName"), Key:="INNERTEXT")
            ColnEntVar(10).Add(item:="evBrName", Key:="NAME")
            '12 evBusnsDt 
            ColnEntVar(11) = New Collection
            ColnEntVar(11).Add(item:=Session.Item("evBusnsDt"), Key:="INNERTEXT")
            ColnEntVar(11).Add(item:="evBusnsDt", Key:="NAME")
            '13 evBrCyId
            ColnEntVar(12) = New Collection
            ColnEntVar(12).Add(item:=Session.Item("evBrCyId"), Key:="INNERTEXT")
            ColnEntVar(12).Add(item:="evBrCyId", Key:="NAME")
            '14 evBrDefLangId
            ColnEntVar(13) = New Collection
            ColnEntVar(13).Add(item:=Session.Item("evBrDefLangId"), Key:="INNERTEXT")
            ColnEntVar(13).Add(item:="evBrDefLangId", Key:="NAME")
            '15 evAccessRights 
            ColnEntVar(14) = New Collection
            ColnEntVar(14).Add(item:=FnRetPageHdnVal(HdnPageQryStrVal.Value, 4), Key:="INNERTEXT")
            ColnEntVar(14).Add(item:="evAccessRights", Key:="NAME")
            ' 16 EvDateTime
            ColnEntVar(15) = New Collection
            ColnEntVar(15).Add(item:=Session.Item("evDateTime"), Key:="INNERTEXT")
            ColnEntVar(15).Add(item:="evDateTime", Key:="NAME")
            ' 17 EvUsrBrwLang
            ColnEntVar(16) = New Collection
            ColnEntVar(16).Add(item:=Session.Item("evUsrBrwLang"), Key:="INNERTEXT")
            ColnEntVar(16).Add(item:="evUsrBrwLang", Key:="NAME")
            '18 evGenUniqueID
            ColnEntVar(17) = New Collection
            ColnEntVar(17).Add(item:=Session.SessionID, Key:="INNERTEXT")
            ColnEntVar(17).Add(item:="evGenUniqueID", Key:="NAME")
            '19 evOMSplValue ' To Pass Special Condition Value 
            ColnEntVar(18) = New Collection
            ColnEntVar(18).Add(item:="", Key:="INNERTEXT")
            ColnEntVar(18).Add(item:="evOMSplValue", Key:="NAME")
            '20 evOMSessionValue
            ColnEntVar(19) = New Collection
            ColnEntVar(19).Add(item:="", Key:="INNERTEXT")
            ColnEntVar(19).Add(item:="evOMSessionValue", Key:="NAME")
            '21 evCmpName
            ColnEntVar(20) = New Collection
            ColnEntVar(20).Add(item:=Session.Item("evCmpName"), Key:="INNERTEXT")
            ColnEntVar(20).Add(item:="evCmpName", Key:="NAME")
            '22 evRecModifiedStatus
            ColnEntVar(21) = New Collection
            ColnEntVar(21).Add(item:="", Key:="INNERTEXT")
            ColnEntVar(21).Add(item:="evRecModifiedStatus", Key:="NAME")
            '23 evModifiedBy
            ColnEntVar(22) = New Collection
            ColnEntVar(22).Add(item:="", Key:="INNERTEXT")
            ColnEntVar(22).Add(item:="evModifiedBy", Key:="NAME")
            '24 evModifiedDate
            ColnEntVar(23) = New Collection
            ColnEntVar(23).Add(item:="", Key:="INNERTEXT")
            ColnEntVar(23).Add(item:="evModifiedDate", Key:="NAME")
        Catch
            Throw
        End Try
    End Sub
#End Region

#Region "Up/Close Button Actions"
    Private Sub ProcBtnUp()
        Try
            Dim dsUpMenu As New Data.DataSet
            dsUpMenu = ObjOmMgr.FnGetUpMenuDetl(FnRetPageHdnVal(HdnPageQryStrVal.Value, 2) + Session.Item("evUsrId") + Now.TimeOfDay.ToString, FnRetPageHdnVal(HdnPageQryStrVal.Value, 1), Session("evUsrId"), Session("evJobRole"))
            If dsUpMenu.Tables.Count > 0 Then
                Dim drUpMenu As Data.DataRow = dsUpMenu.Tables(0).Rows(0)
                Dim tmpHdnPgQryStrVal As String = HdnPageQryStrVal.Value
                HdnPageQryStrVal.Value = FnChkDBNull(drUpMenu("MId").Trim, "String") + "|"
                HdnPageQryStrVal.Value += FnChkDBNull(drUpMenu("ScrId").Trim, "String") + "|"
                HdnPageQryStrVal.Value += FnChkDBNull(drUpMenu("MenuPath").Trim, "String") + "|"
                HdnPageQryStrVal.Value += FnChkDBNull(drUpMenu("AccessRights").Trim, "String")
                Dim tmpStr As String = FnChkDBNull(drUpMenu("link").Trim, "String")
                Dim tmpMnuType As String = FnChkDBNull(drUpMenu("MnuType").Trim, "String")
                Dim RedUrl As String
                If tmpMnuType = "M" Then
                    RedUrl = tmpStr
                Else
                    RedUrl = tmpStr + "?ACR=" + FnRetPageHdnVal(HdnPageQryStrVal.Value, 4) + "&MID=" + FnRetPageHdnVal(HdnPageQryStrVal.Value, 1) + "&SCR=" + FnRetPageHdnVal(HdnPageQryStrVal.Value, 2) + "&MPT=" + FnRetPageHdnVal(HdnPageQryStrVal.Value, 3)
                End If
                HdnPageQryStrVal.Value = tmpHdnPgQryStrVal
                drUpMenu = Nothing
                Dim ScriptStr As String = "<SCRIPT language='javascript'>FnLinkUp('" + RedUrl + "')</SCRIPT>"
                RegisterStartupScript("UpMenu", ScriptStr)
            End If
        Catch ex As Exception
            Throw
        End Try
    End Sub

    Private Sub ProcBtnClose()
        Try
            Dim dsUpMenu As New Data.DataSet
            dsUpMenu = ObjOmMgr.FnGetTopMenuDetl(FnRetPageHdnVal(HdnPageQryStrVal.Value, 2) + Session.Item("evUsrId") + Now.TimeOfDay.ToString, FnRetPageHdnVal(HdnPageQryStrVal.Value, 1), Session("evUsrId"), Session("evJobRole"))
            If dsUpMenu.Tables.Count > 0 Then
                Dim drUpMenu As Data.DataRow = dsUpMenu.Tables(0).Rows(0)
                Dim tmpHdnPgQryStrVal As String = HdnPageQryStrVal.Value
                HdnPageQryStrVal.Value = FnChkDBNull(drUpMenu("MId").Trim, "String") + "|"
                HdnPageQryStrVal.Value += FnChkDBNull(drUpMenu("ScrId").Trim, "String") + "|"
                HdnPageQryStrVal.Value += FnChkDBNull(drUpMenu("MenuPath").Trim, "String") + "|"
                HdnPageQryStrVal.Value += FnChkDBNull(drUpMenu("AccessRights").Trim, "String")
                Dim tmpStr As String = FnChkDBNull(drUpMenu("link").Trim, "String")
                Dim tmpMnuType As String = FnChkDBNull(drUpMenu("MnuType").Trim, "String")
                Dim RedUrl As String
                If tmpMnuType = "M" Then
                    RedUrl = tmpStr
                Else
                    RedUrl = tmpStr + "?ACR=" + FnRetPageHdnVal(HdnPageQryStrVal.Value, 4) + "&MID=" + FnRetPageHdnVal(HdnPageQryStrVal.Value, 1) + "&SCR=" + FnRetPageHdnVal(HdnPageQryStrVal.Value, 2) + "&MPT=" + FnRetPageHdnVal(HdnPageQryStrVal.Value, 3)
                End If
                HdnPageQryStrVal.Value = tmpHdnPgQryStrVal
                drUpMenu = Nothing
                Dim ScriptStr As String = "<SCRIPT language='javascript'>FnLinkUp('" + RedUrl + "')</SCRIPT>"
                RegisterStartupScript("CloseMenu", ScriptStr)
            End If
        Catch ex As Exception
            Throw
        End Try
    End Sub

#End Region

#Region "Entity Collection"
    Private Sub AsgnEntColintoStorage()
        Try
            Dim stScrId As String = FnRetPageHdnVal(HdnPageQryStrVal.Value, 2)
            If Session.Item(stScrId + "EntColl") Is Nothing Then
                Session.Add(stScrId + "EntColl", ColnEntVar)
            Else
                Session.Item(stScrId + "EntColl") = ColnEntVar
            End If
        Catch
            Throw
        End Try
    End Sub

    Private Sub GetEntColFrmStorage()
        Try
            Dim stScrId As String = FnRetPageHdnVal(HdnPageQryStrVal.Value, 2)
            If Not Session.Item(stScrId + "EntColl") Is Nothing Then
                ColnEntVar = Session.Item(stScrId + "EntColl")
            Else
                procInitEntVar()
            End If
        Catch
            Throw
        End Try
    End Sub
#End Region

#Region "DataSet"
    Private Sub AsgnDsfldsintoSession()
        Try
            Dim stScrId As String = FnRetPageHdnVal(HdnPageQryStrVal.Value, 2)
            If Session.Item(stScrId + "Dsflds") Is Nothing Then
                Session.Add(stScrId + "Dsflds", dsFlds)
            Else
                Session.Item(stScrId + "Dsflds") = dsFlds
            End If
        Catch
            Throw
        End Try
    End Sub

    Private Sub GetDsfldsFrmSession()
        Try
            Dim stScrId As String = FnRetPageHdnVal(HdnPageQryStrVal.Value, 2)
            If Not Session.Item(stScrId + "Dsflds") Is Nothing Then
                dsFlds = Session.Item(stScrId + "Dsflds")
            End If
        Catch
            Throw
        End Try
    End Sub
#End Region

    Private Sub ProcRefreshSessions()
        Try
            If Not IsNothing(Session.Item("evUsrBrwLang")) Then
                strlang = CStr(Session.Item("evUsrBrwLang"))
            Else
                strlang = CStr(Session.Item("evBrDefLangId"))
            End If
            'Resetting the Session Values
            tdBusDt.InnerText = Session.Item("evBusnsDt")
            sbDatePnl.InnerText = Now.Date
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
            tdBankName.InnerText = Session.Item("evBnkName") & "-" & Session.Item("evBrName")
            LBLCmpName.Text = Session.Item("evCmpName")
            tdPrdDesc.InnerText = Session.Item("evPrdDesc")
            sbUsrPnl.InnerText = Session.Item("evUsrId") & "[" & Session.Item("evJobRole") & "]"
        Catch
            Throw
        End Try
    End Sub

#Region "Button Actions"

    Private Sub ProcDraftAction()
        Try
            Dim objRes As Object = FnSaveValues()
            If objRes <> "-1" Then
                FnShowMsgPage(CType(ToolTxt.Value, String).Trim, False)
            Else
                FnRetriveFromDs()
                HdnDynTlBrChange.Value = ToolTxt.Value + "#" + HdnDynTlBrChange.Value 'Appending Toolbar Value to Hidden variable(It is used to change Toolbar by Javascript)
                ViewState.Item("ClrKeyFlds") = True
                ViewState.Item("ClrNonKeyFlds") = True
                HdnErrMsgTxt.Value = "-1"
                FnShowMsgPage("F", True)
            End If
        Catch
            Throw
        End Try
    End Sub

    Private Sub ProcGetHistoryAction()
        Try
            Dim objRes As Object = FnGetHistoryValues()
            If objRes <> "-1" Then
                FnShowMsgPage(CType(ToolTxt.Value, String).Trim, False)
            Else
                FnRetriveFromDs()
                HdnDynTlBrChange.Value = ToolTxt.Value + "#" + HdnDynTlBrChange.Value 'Appending Toolbar Value to Hidden variable(It is used to change Toolbar by Javascript)
                ViewState.Item("ClrKeyFlds") = False
                ViewState.Item("ClrNonKeyFlds") = False
                FnShowNonKeyFlds(False, True)
                FnEnableBtnCtls(True)
                SetFocus("txtGetIt")
            End If
        Catch
            Throw
        End Try
    End Sub

    Private Sub ProcGetDraftAction()
        Try
            Dim objRes As Object = FnGetDraftValues()
            If objRes = "-1" Then
                FnRetriveFromDs()
                HdnDynTlBrChange.Value = ToolTxt.Value + "#" + HdnDynTlBrChange.Value 'Appending Toolbar Value to Hidden variable(It is used to change Toolbar by Javascript)
                ViewState.Item("ClrKeyFlds") = False
                ViewState.Item("ClrNonKeyFlds") = False
                FnShowNonKeyFlds(True, True)
                FnEnableBtnCtls(True)
            Else
                FnShowMsgPage(CType(ToolTxt.Value, String).Trim, False)
            End If
        Catch
            Throw
        End Try
    End Sub

    Private Sub ProcGetUnauthorised()
        Try
            Dim objRes As Object = FnGetUnauthorised()
            If objRes = "-1" Then
                FnRetriveFromDs()
                HdnDynTlBrChange.Value = ToolTxt.Value + "#" + HdnDynTlBrChange.Value 'Appending Toolbar Value to Hidden variable(It is used to change Toolbar by Javascript)
                ViewState.Item("ClrKeyFlds") = False
                ViewState.Item("ClrNonKeyFlds") = False
                FnShowNonKeyFlds(False, False)
                FnEnableKeyCtls(False)
                FnEnableSubKeyCtls(False)
                FnEnableBtnCtls(True)
                SetFocus("txtGetIt")
            Else
                FnShowMsgPage(CType(ToolTxt.Value, String).Trim, False)
            End If
        Catch
            Throw
        End Try
    End Sub

    Private Sub ProcApprovalAction()
        Try
            Dim objRes As Object = FnSaveValues()
            If objRes <> "-1" Then
                FnShowMsgPage(CType(ToolTxt.Value, String).Trim, False)
            Else
                FnRetriveFromDs()
                HdnDynTlBrChange.Value = ToolTxt.Value + "#" + HdnDynTlBrChange.Value 'Appending Toolbar Value to Hidden variable(It is used to change Toolbar by Javascript)
                ViewState.Item("ClrKeyFlds") = True
                ViewState.Item("ClrNonKeyFlds") = True
                HdnErrMsgTxt.Value = "-1"
                FnShowMsgPage("AP", True)
            End If
        Catch
            Throw
        End Try
    End Sub

    Private Sub ProcRejectAction()
        Try
            Dim objRes As Object = FnSaveValues()
            If objRes <> "-1" Then
                FnShowMsgPage(CType(ToolTxt.Value, String).Trim, False)
            Else
                FnRetriveFromDs()
                HdnDynTlBrChange.Value = ToolTxt.Value + "#" + HdnDynTlBrChange.Value 'Appending Toolbar Value to Hidden variable(It is used to change Toolbar by Javascript)
                ViewState.Item("ClrKeyFlds") = True
                ViewState.Item("ClrNonKeyFlds") = True
                HdnErrMsgTxt.Value = "-1"
                FnShowMsgPage("R", True)
            End If
        Catch
            Throw
        End Try
    End Sub

    Private Sub ProcConfirmAction()
        Try
            Dim objRes As Object = FnSaveValues()
            If objRes <> "-1" Then
                FnShowMsgPage(CType(ToolTxt.Value, String).Trim, False)
            Else
                FnRetriveFromDs()
                HdnDynTlBrChange.Value = ToolTxt.Value + "#" + HdnDynTlBrChange.Value 'Appending Toolbar Value to Hidden variable(It is used to change Toolbar by Javascript)
                ViewState.Item("ClrKeyFlds") = True
                ViewState.Item("ClrNonKeyFlds") = True
                HdnErrMsgTxt.Value = "-1"
                FnShowMsgPage("CN", True)
            End If
        Catch
            Throw
        End Try
    End Sub

    Private Sub ProcExecuteAction()
        Try
            Dim objRes As Object = FnExecuteValues()
            If objRes <> "-1" Then
                FnShowMsgPage(CType(ToolTxt.Value, String).Trim, False)
            Else
                HdnErrMsgTxt.Value = "-1"
                FnShowMsgPage("E", True)
            End If
        Catch
            Throw
        End Try
    End Sub

    Private Sub ProcPrintAction()
        Try
            Dim objRes As Object = FnPrintValues()
            If objRes <> "-1" Then
                FnShowMsgPage(CType(ToolTxt.Value, String).Trim, False)
            Else
                Dim drTBLCONTROLDEF As DataRow = dsFlds.Tables("TBLCONTROLDEF").Rows(0)
                ProcGenerateRpt(CType(drTBLCONTROLDEF.Item("URL"), String))
                drTBLCONTROLDEF = Nothing
                FnFocusToFirstCtl()
            End If
        Catch
            Throw
        End Try
    End Sub

    Private Sub ProcDeleteAction()
        Try
            Dim objRes As Object = FnDeleteValues()
            If objRes <> "-1" Then
                FnShowMsgPage(CType(ToolTxt.Value, String).Trim, False)
            Else
                FnRetriveFromDs()
                HdnDynTlBrChange.Value = ToolTxt.Value + "#" + HdnDynTlBrChange.Value 'Appending Toolbar Value to Hidden variable(It is used to change Toolbar by Javascript)
                HdnErrMsgTxt.Value = "-1"
                FnShowMsgPage("D", True)
            End If
        Catch
            Throw
        End Try
    End Sub

#End Region

End Class
#End Region
#End Region
