Imports System.Web.UI
Imports System.Web.UI.WebControls
Imports System.Web.UI.HtmlControls
Imports Microsoft.VisualBasic
Imports System.Data
Imports System.Web
Imports System.Xml.Xsl
Imports System.Web.SessionState
Imports System.Web.Security
Imports System.Math
Imports HTML = System.Web.UI.HtmlTextWriterTag
Imports TTDataAccess.DAL
Imports TTDataAccess.DAL.WebCache
Imports WELNONOFRW.FRW
Imports WELNONOFRW.FRW.TTErrorHandler
Imports OM_CustInfo.OM
Imports OM_CustInfo

Partial Public Class UL_RefinanceClosure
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

#Region " PageLoad "

    Private Sub procInitEntVar()
        Try
            ReDim ColnEntVar(23)
            ColnEntVar(0) = New Collection()
            ColnEntVar(0).Add(Session("evUsrId"), "INNERTEXT", Nothing, Nothing)
            ColnEntVar(0).Add("evUsrId", "NAME")
            ColnEntVar(1) = New Collection
            ColnEntVar(1).Add(Session("evJobRole"), "INNERTEXT", Nothing, Nothing)
            ColnEntVar(1).Add("evJobRole", "NAME")
            ColnEntVar(2) = New Collection
            ColnEntVar(2).Add(Session("evLogDt"), "INNERTEXT", Nothing, Nothing)
            ColnEntVar(2).Add("evLogDt", "NAME")
            ColnEntVar(3) = New Collection
            ColnEntVar(3).Add(Session("evLogTime"), "INNERTEXT", Nothing, Nothing)
            ColnEntVar(3).Add("evLogTime", "NAME")
            ColnEntVar(4) = New Collection
            ColnEntVar(4).Add(FnRetPageHdnVal(HdnPageQryStrVal.Value, 1), "INNERTEXT", Nothing, Nothing)
            ColnEntVar(4).Add("evMnuId", "NAME")
            ColnEntVar(5) = New Collection
            ColnEntVar(5).Add(FnRetPageHdnVal(HdnPageQryStrVal.Value, 2), "INNERTEXT", Nothing, Nothing)
            ColnEntVar(5).Add("evScrId", "NAME")
            ColnEntVar(6) = New Collection
            ColnEntVar(6).Add("Z", "INNERTEXT", Nothing, Nothing)
            ColnEntVar(6).Add("evOprtnTag", "NAME")
            ColnEntVar(7) = New Collection
            ColnEntVar(7).Add("", "INNERTEXT", Nothing, Nothing)
            ColnEntVar(7).Add("evRecStatus", "NAME")
            ColnEntVar(8) = New Collection
            ColnEntVar(8).Add("", "INNERTEXT", Nothing, Nothing)
            ColnEntVar(8).Add("evTaskName", "NAME")
            ColnEntVar(9) = New Collection
            ColnEntVar(9).Add(Session("evBrId"), "INNERTEXT", Nothing, Nothing)
            ColnEntVar(9).Add("evBrId", "NAME")
            ColnEntVar(10) = New Collection
            ColnEntVar(10).Add(Session("evBrName"), "INNERTEXT", Nothing, Nothing)
            ColnEntVar(10).Add("evBrName", "NAME")
            ColnEntVar(11) = New Collection
            ColnEntVar(11).Add(Session("evBusnsDt"), "INNERTEXT", Nothing, Nothing)
            ColnEntVar(11).Add("evBusnsDt", "NAME")
            ColnEntVar(12) = New Collection
            ColnEntVar(12).Add(Session("evBrCyId"), "INNERTEXT", Nothing, Nothing)
            ColnEntVar(12).Add("evBrCyId", "NAME")
            ColnEntVar(13) = New Collection
            ColnEntVar(13).Add(Session("evBrDefLangId"), "INNERTEXT", Nothing, Nothing)
            ColnEntVar(13).Add("evBrDefLangId", "NAME")
            ColnEntVar(14) = New Collection
            ColnEntVar(14).Add(FnRetPageHdnVal(HdnPageQryStrVal.Value, 4), "INNERTEXT", Nothing, Nothing)
            ColnEntVar(14).Add("evAccessRights", "NAME")
            ColnEntVar(15) = New Collection
            ColnEntVar(15).Add(Session("evDateTime"), "INNERTEXT", Nothing, Nothing)
            ColnEntVar(15).Add("evDateTime", "NAME")
            ColnEntVar(16) = New Collection
            ColnEntVar(16).Add(Session("evUsrBrwLang"), "INNERTEXT", Nothing, Nothing)
            ColnEntVar(16).Add("evUsrBrwLang", "NAME")
            ColnEntVar(17) = New Collection
            ColnEntVar(17).Add(Session.SessionID, "INNERTEXT", Nothing, Nothing)
            ColnEntVar(17).Add("evGenUniqueID", "NAME")
            ColnEntVar(18) = New Collection
            ColnEntVar(18).Add("", "INNERTEXT", Nothing, Nothing)
            ColnEntVar(18).Add("evOMSplValue", "NAME")
            ColnEntVar(19) = New Collection
            ColnEntVar(19).Add("", "INNERTEXT", Nothing, Nothing)
            ColnEntVar(19).Add("evOMSessionValue", "NAME")
            ColnEntVar(20) = New Collection
            ColnEntVar(20).Add(Session("evCmpName"), "INNERTEXT", Nothing, Nothing)
            ColnEntVar(20).Add("evCmpName", "NAME")
            ColnEntVar(21) = New Collection
            ColnEntVar(21).Add("", "INNERTEXT", Nothing, Nothing)
            ColnEntVar(21).Add("evRecModifiedStatus", "NAME")
            ColnEntVar(22) = New Collection
            ColnEntVar(22).Add("", "INNERTEXT", Nothing, Nothing)
            ColnEntVar(22).Add("evModifiedBy", "NAME")
            ColnEntVar(23) = New Collection
            ColnEntVar(23).Add("", "INNERTEXT", Nothing, Nothing)
            ColnEntVar(23).Add("evModifiedDate", "NAME")
        Catch
            Throw
        End Try
    End Sub

#End Region

#Region " Top and Bottom Buttons "

    Private Sub ProcBtnUp()
        Try
            Dim dsTemp As New DataSet()
            dsTemp = ObjOmMgr.FnGetUpMenuDetl(FnRetPageHdnVal(HdnPageQryStrVal.Value, 2) + Session("evUsrId") + Now.TimeOfDay.ToString, FnRetPageHdnVal(HdnPageQryStrVal.Value, 1), Session("evUsrId"), Session("evJobRole"))
            If dsTemp.Tables.Count > 0 Then
                Dim strLinkPath, strLinkName, strLinkType, ScriptString As String
                With dsTemp.Tables(0).Rows(0)
                    Dim strTmp As String = HdnPageQryStrVal.Value
                    HdnPageQryStrVal.Value = FnChkDBNull(.Item("MId").Trim(), "String") + "|"
                    HdnPageQryStrVal.Value += FnChkDBNull(.Item("ScrId").Trim(), "String") + "|"
                    HdnPageQryStrVal.Value += FnChkDBNull(.Item("MenuPath").Trim(), "String") + "|"
                    HdnPageQryStrVal.Value += FnChkDBNull(.Item("AccessRights").Trim(), "String")
                    strLinkPath = FnChkDBNull(.Item("link").Trim(), "String")
                    strLinkType = FnChkDBNull(.Item("MnuType").Trim(), "String")
                    If strLinkType = "M" Then
                        strLinkName = strLinkPath
                    Else
                        strLinkName = strLinkPath & "?ACR=" & FnRetPageHdnVal(HdnPageQryStrVal.Value, 4) & "&MID=" & FnRetPageHdnVal(HdnPageQryStrVal.Value, 1) & "&SCR=" & FnRetPageHdnVal(HdnPageQryStrVal.Value, 2) & "&MPT=" & FnRetPageHdnVal(HdnPageQryStrVal.Value, 3)
                    End If
                    HdnPageQryStrVal.Value = strTmp
                End With
                ScriptString = "<SCRIPT language='javascript'>FnLinkUp('" & strLinkName & "')</SCRIPT>"
                RegisterStartupScript("UpMenu", ScriptString)
            End If

        Catch ex As Exception
            Throw
        End Try
    End Sub

    Private Sub ProcBtnClose()
        Try
            Dim dsTemp As New DataSet()
            dsTemp = ObjOmMgr.FnGetTopMenuDetl(FnRetPageHdnVal(HdnPageQryStrVal.Value, 2) + Session("evUsrId") + Now.TimeOfDay.ToString, FnRetPageHdnVal(HdnPageQryStrVal.Value, 1), Session("evUsrId"), Session("evJobRole"))
            If dsTemp.Tables.Count > 0 Then
                Dim strLinkPath, strLinkName, strLinkType, ScriptString As String
                With dsTemp.Tables(0).Rows(0)
                    Dim strTmp As String = HdnPageQryStrVal.Value
                    HdnPageQryStrVal.Value = FnChkDBNull(.Item("MId").Trim(), "String") + "|"
                    HdnPageQryStrVal.Value += FnChkDBNull(.Item("ScrId").Trim(), "String") + "|"
                    HdnPageQryStrVal.Value += FnChkDBNull(.Item("MenuPath").Trim(), "String") + "|"
                    HdnPageQryStrVal.Value += FnChkDBNull(.Item("AccessRights").Trim(), "String")
                    strLinkPath = FnChkDBNull(.Item("link").Trim(), "String")
                    strLinkType = FnChkDBNull(.Item("MnuType").Trim(), "String")
                    If strLinkType = "M" Then
                        strLinkName = strLinkPath
                    Else
                        strLinkName = strLinkPath & "?ACR=" & FnRetPageHdnVal(HdnPageQryStrVal.Value, 4) & "&MID=" & FnRetPageHdnVal(HdnPageQryStrVal.Value, 1) & "&SCR=" & FnRetPageHdnVal(HdnPageQryStrVal.Value, 2) & "&MPT=" & FnRetPageHdnVal(HdnPageQryStrVal.Value, 3)
                    End If
                    HdnPageQryStrVal.Value = strTmp
                End With
                ScriptString = "<SCRIPT language='javascript'>FnLinkUp('" & strLinkName & "')</SCRIPT>"
                RegisterStartupScript("CloseMenu", ScriptString)
            End If

        Catch ex As Exception
            Throw
        End Try
    End Sub

#End Region

#Region "Session Storage"

    Private Sub AsgnEntColintoStorage()
        Try
            Dim strStorageID As String
            strStorageID = FnRetPageHdnVal(HdnPageQryStrVal.Value, 2)
            If (Session(strStorageID & "EntColl")) Is Nothing Then
                Session.Add(strStorageID & "EntColl", ColnEntVar)
            Else
                Session(strStorageID & "EntColl") = ColnEntVar
            End If
        Catch
            Throw
        End Try
    End Sub

    Private Sub GetEntColFrmStorage()
        Try
            Dim strStorageID As String
            strStorageID = FnRetPageHdnVal(HdnPageQryStrVal.Value, 2)
            If (Session(strStorageID & "EntColl")) IsNot Nothing Then
                ColnEntVar = Session(strStorageID & "EntColl")
            Else
                procInitEntVar()
            End If
        Catch
            Throw
        End Try
    End Sub

    Private Sub AsgnDsfldsintoSession()
        Try
            Dim strStorageID As String
            strStorageID = FnRetPageHdnVal(HdnPageQryStrVal.Value, 2)
            If (Session(strStorageID & "Dsflds")) Is Nothing Then
                Session.Add(strStorageID & "Dsflds", dsFlds)
            Else
                Session(strStorageID & "Dsflds") = dsFlds
            End If
        Catch
            Throw
        End Try
    End Sub

    Private Sub GetDsfldsFrmSession()
        Try
            Dim strStorageID As String
            strStorageID = FnRetPageHdnVal(HdnPageQryStrVal.Value, 2)
            If Not Session(strStorageID & "Dsflds") Is Nothing Then
                dsFlds = Session(strStorageID & "Dsflds")
            End If
        Catch
            Throw
        End Try
    End Sub

#End Region

#Region " Session Variables "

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
        Catch
            Throw
        End Try
    End Sub

    Private Sub ProcAsgnEntValues() 'Assign values to the Hidden entitlement Values control 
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

#Region " Action Buttons "

    Private Sub ProcDraftAction()
        Try
            If FnSaveValues() <> "-1" Then
                FnShowMsgPage(ToolTxt.Value.Trim, False)                            'Show the error in the message page
            Else
                FnRetriveFromDs()
                HdnDynTlBrChange.Value = ToolTxt.Value + "#" + HdnDynTlBrChange.Value
                ViewState("ClrKeyFlds") = True
                ViewState("ClrNonKeyFlds") = True
                HdnErrMsgTxt.Value = "-1"                                           'Set the Err Msg Value as empty
                FnShowMsgPage("F", True)                                            'Show the Message Page
            End If

        Catch
            Throw
        End Try
    End Sub

    Private Sub ProcGetHistoryAction()
        Try
            If FnGetHistoryValues() <> "-1" Then     'If we get a "-1" it means that the calling function didnot have any problems 
                FnShowMsgPage(ToolTxt.Value.Trim, False)                            'Show the error in the message page
            Else
                FnRetriveFromDs()
                HdnDynTlBrChange.Value = ToolTxt.Value + "#" + HdnDynTlBrChange.Value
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
        Try
            If FnGetDraftValues() <> "-1" Then     'If we get a "-1" it means that the calling function didnot have any problems 
                FnShowMsgPage(ToolTxt.Value.Trim, False)                            'Show the error in the message page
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
        Try
            If FnGetUnauthorised() <> "-1" Then     'If we get a "-1" it means that the calling function didnot have any problems 
                FnShowMsgPage(ToolTxt.Value.Trim, False)                            'Show the error in the message page
            Else
                FnRetriveFromDs()
                ' The grid the closure keeps (its accounts) is listed from the hidden button's value.
                btnHidden.Value = dsFlds.Tables("TBLCONTROL").Rows(0)("datagrid_claim").ToString
                FnGridUpdate()
                HdnDynTlBrChange.Value = ToolTxt.Value + "#" + HdnDynTlBrChange.Value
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
        Try
            If FnSaveValues() <> "-1" Then
                FnShowMsgPage(ToolTxt.Value.Trim, False)                            'Show the error in the message page
            Else
                FnRetriveFromDs()
                HdnDynTlBrChange.Value = ToolTxt.Value + "#" + HdnDynTlBrChange.Value
                ViewState("ClrKeyFlds") = True
                ViewState("ClrNonKeyFlds") = True
                HdnErrMsgTxt.Value = "-1"                                           'Set the Err Msg Value as empty
                FnShowMsgPage("AP", True)                                           'Show the Message Page
            End If

        Catch
            Throw
        End Try
    End Sub

    Private Sub ProcRejectAction()
        Try
            If FnSaveValues() <> "-1" Then
                FnShowMsgPage(ToolTxt.Value.Trim, False)
            Else
                FnRetriveFromDs()
                HdnDynTlBrChange.Value = ToolTxt.Value + "#" + HdnDynTlBrChange.Value
                ViewState("ClrKeyFlds") = True
                ViewState("ClrNonKeyFlds") = True
                HdnErrMsgTxt.Value = "-1"                                           'Set the Err Msg Value as empty
                FnShowMsgPage("R", True)                                            'Show the Message Page
            End If
        Catch
            Throw
        End Try
    End Sub


    Private Sub ProcConfirmAction()
        Try
            If FnSaveValues() <> "-1" Then
                FnShowMsgPage(ToolTxt.Value.Trim, False)                                'Show the error in the message page
            Else
                FnRetriveFromDs()
                HdnDynTlBrChange.Value = ToolTxt.Value + "#" + HdnDynTlBrChange.Value
                ViewState("ClrKeyFlds") = True
                ViewState("ClrNonKeyFlds") = True
                HdnErrMsgTxt.Value = "-1"                                           'Set the Err Msg Value as empty
                FnShowMsgPage("CN", True)                                               'Show the Message Page
            End If
        Catch
            Throw
        End Try
    End Sub

    Private Sub ProcExecuteAction()
        Try
            If FnExecuteValues() <> "-1" Then
                FnShowMsgPage(ToolTxt.Value.Trim, False)                                'Show the error in the message page
            Else
                HdnErrMsgTxt.Value = "-1"                                           'Set the Err Msg Value as empty
                FnShowMsgPage("E", True)                                               'Show the Message Page
            End If

        Catch
            Throw
        End Try
    End Sub

#End Region

End Class
