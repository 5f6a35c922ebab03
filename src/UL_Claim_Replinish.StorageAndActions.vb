Imports System.Web
Partial Public Class UL_Claim_Replinish
    Inherits System.Web.UI.Page

#Region "Page Events"

    Private Sub Page_Unload(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Me.Unload
        Try
            'To Clear The Page Specific Session Varaibles
            ActionTag = Nothing
            objErr = Nothing
            objTdll = Nothing
            objUIFunctions = Nothing
            StrSeperator = Nothing
            strlang = Nothing
            dsXML = Nothing
            StrErrMsg = Nothing
            blnAllowOverride = False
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
            IsChildPage = False
            blnHasChildPage = False
            StrOpenPageName = Nothing
            StrAddPageName = Nothing
        Catch ex As Exception
            WELNONOFRW.FRW.TTErrorHandler.ExceptionManager.Publish(ex)
            Session("TTErrMsg") = WELNONOFRW.FRW.TTErrorHandler.TTException.GetErrMsg(Err.Number, Err.Description, strlang, ex)
            Response.Redirect("/Includes/TTErrPage.aspx")
        End Try
    End Sub

#End Region

#Region "Context Menu Procedure"

    Private Sub procInitEntVar()
        Try
            'Initialise the Entvar collection and assign values
            ReDim ColnEntVar(23) 'Dimension the array to store the Entvars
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
        Dim ds As New DataSet, dr As DataRow
        Dim strURL, strURL1, mnuType, strHrefStr, strHdnPageQryStrVal As String
        Try
            ds = ObjOmMgr.FnGetUpMenuDetl(FnRetPageHdnVal(HdnPageQryStrVal.Value, 2) + Session("evUsrId") + Now.TimeOfDay.ToString(), FnRetPageHdnVal(HdnPageQryStrVal.Value, 1), Session("evUsrId"), Session("evJobRole"))
            If ds.Tables.Count > 0 Then
                dr = ds.Tables(0).Rows(0)
                'Below code to replace previous menu's det that are stored in URL
                strHdnPageQryStrVal = HdnPageQryStrVal.Value
                HdnPageQryStrVal.Value = FnChkDBNull(dr("MId").Trim, "String") + "|"
                HdnPageQryStrVal.Value += FnChkDBNull(dr("ScrId").Trim, "String") + "|"
                HdnPageQryStrVal.Value += FnChkDBNull(dr("MenuPath").Trim, "String") + "|"
                HdnPageQryStrVal.Value += FnChkDBNull(dr("AccessRights").Trim, "String")
                'Above Code To Replace Menu's Details That Are Stored IN URL
                strURL = FnChkDBNull(dr("link").Trim, "String")
                mnuType = FnChkDBNull(dr("MnuType").Trim, "String")
                If mnuType = "M" Then
                    strURL1 = strURL
                Else
                    strURL1 = strURL & "?ACR=" & FnRetPageHdnVal(HdnPageQryStrVal.Value, 4) & "&MID=" & FnRetPageHdnVal(HdnPageQryStrVal.Value, 1) & "&SCR=" & FnRetPageHdnVal(HdnPageQryStrVal.Value, 2) & "&MPT=" & FnRetPageHdnVal(HdnPageQryStrVal.Value, 3)
                End If
                HdnPageQryStrVal.Value = strHdnPageQryStrVal
                dr = Nothing
                strHrefStr = "<SCRIPT language='javascript'>FnLinkUp('" & strURL1 & "')</SCRIPT>"
                RegisterStartupScript("UpMenu", strHrefStr)
            End If
        Catch ex As Exception
            Throw
        End Try
    End Sub
    Private Sub ProcBtnClose()
        Dim ds As New DataSet, dr As DataRow
        Dim strURL, strURL1, mnuType, strHrefStr, strHdnPageQryStrVal As String
        Try
            ds = ObjOmMgr.FnGetTopMenuDetl(FnRetPageHdnVal(HdnPageQryStrVal.Value, 2) + Session("evUsrId") + Now.TimeOfDay.ToString(), FnRetPageHdnVal(HdnPageQryStrVal.Value, 1), Session("evUsrId"), Session("evJobRole"))
            If ds.Tables.Count > 0 Then
                dr = ds.Tables(0).Rows(0)
                'Below code to replace previous menu's det that are stored in URL
                strHdnPageQryStrVal = HdnPageQryStrVal.Value
                HdnPageQryStrVal.Value = FnChkDBNull(dr("MId").Trim, "String") + "|"
                HdnPageQryStrVal.Value += FnChkDBNull(dr("ScrId").Trim, "String") + "|"
                HdnPageQryStrVal.Value += FnChkDBNull(dr("MenuPath").Trim, "String") + "|"
                HdnPageQryStrVal.Value += FnChkDBNull(dr("AccessRights").Trim, "String")
                'Above Code To Replace Menu's Details That Are Stored IN URL
                strURL = FnChkDBNull(dr("link").Trim, "String")
                mnuType = FnChkDBNull(dr("MnuType").Trim, "String")
                If mnuType = "M" Then
                    strURL1 = strURL
                Else
                    strURL1 = strURL & "?ACR=" & FnRetPageHdnVal(HdnPageQryStrVal.Value, 4) & "&MID=" & FnRetPageHdnVal(HdnPageQryStrVal.Value, 1) & "&SCR=" & FnRetPageHdnVal(HdnPageQryStrVal.Value, 2) & "&MPT=" & FnRetPageHdnVal(HdnPageQryStrVal.Value, 3)
                End If
                HdnPageQryStrVal.Value = strHdnPageQryStrVal
                dr = Nothing
                strHrefStr = "<SCRIPT language='javascript'>FnLinkUp('" & strURL1 & "')</SCRIPT>"
                RegisterStartupScript("CloseMenu", strHrefStr)
            End If
        Catch ex As Exception
            Throw
        End Try
    End Sub

    Private Sub AsgnEntColintoStorage()
        Dim lstrScrKey As String
        Try
            'To Store The Entvar Values Once It Is Loaded With Values.
            lstrScrKey = FnRetPageHdnVal(HdnPageQryStrVal.Value, 2)
            If Session(lstrScrKey & "EntColl") Is Nothing Then
                Session.Add(lstrScrKey & "EntColl", ColnEntVar)
            Else
                Session.Item(lstrScrKey & "EntColl") = ColnEntVar
            End If
        Catch
            Throw
        End Try
    End Sub
    Private Sub GetEntColFrmStorage()
        Dim lstrScrKey As String
        Try
            lstrScrKey = FnRetPageHdnVal(HdnPageQryStrVal.Value, 2)
            If Not Session(lstrScrKey & "EntColl") Is Nothing Then
                ColnEntVar = Session.Item(lstrScrKey & "EntColl")
            Else
                procInitEntVar()
            End If
        Catch
            Throw
        End Try
    End Sub
    Private Sub AsgnDsfldsintoSession()
        Dim lstrScrKey As String
        Try
            'To Store The Dsflds Values Into Session Once It Is Filled.
            lstrScrKey = FnRetPageHdnVal(HdnPageQryStrVal.Value, 2)
            If Session(lstrScrKey & "Dsflds") Is Nothing Then
                Session.Add(lstrScrKey & "Dsflds", dsFlds)
            Else
                Session.Item(lstrScrKey & "Dsflds") = dsFlds
            End If
        Catch
            Throw
        End Try
    End Sub
    Private Sub GetDsfldsFrmSession()
        Dim lstrScrKey As String
        Try
            lstrScrKey = FnRetPageHdnVal(HdnPageQryStrVal.Value, 2)
            If Not Session(lstrScrKey & "Dsflds") Is Nothing Then
                dsFlds = Session.Item(lstrScrKey & "Dsflds")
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

#Region "Action Procedure"
    Private Sub ProcDraftAction()
        Dim objRetVal As Object
        Try
            objRetVal = FnSaveValues()
            If objRetVal <> "-1" Then
                'Error Occured 
                FnShowMsgPage(CType(ToolTxt.Value.Trim, String), False)
            Else
                'Successful Completion 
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
        Dim objRetVal As Object
        Try
            objRetVal = FnGetHistoryValues()
            If objRetVal <> "-1" Then
                'Error Occured 
                FnShowMsgPage(CType(ToolTxt.Value.Trim, String), False)
            Else
                'Successful Completion 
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
                'Error Occured 
                FnShowMsgPage(CType(ToolTxt.Value.Trim, String), False)
            Else
                'Successful Completion 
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
        Dim objRetVal As Object
        Try
            objRetVal = FnGetUnauthorised()
            If objRetVal <> "-1" Then
                'Error Occured 
                FnShowMsgPage(CType(ToolTxt.Value.Trim, String), False)
            Else
                'Successful Completion 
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
                'Error Occured 
                FnShowMsgPage(CType(ToolTxt.Value.Trim, String), False)
            Else
                'Successful Completion 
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
        Dim objRetVal As Object
        Try
            objRetVal = FnSaveValues()
            If objRetVal <> "-1" Then
                'Error Occured 
                FnShowMsgPage(CType(ToolTxt.Value.Trim, String), False)
            Else
                'Successful Completion 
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
        Dim objRetVal As Object
        Try
            objRetVal = FnSaveValues()
            If objRetVal <> "-1" Then
                'Error Occured 
                FnShowMsgPage(CType(ToolTxt.Value.Trim, String), False)
            Else
                'Successful Completion 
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
        Dim objRetVal As Object
        Try
            objRetVal = FnExecuteValues()
            If objRetVal <> "-1" Then
                'Error Occured 
                FnShowMsgPage(CType(ToolTxt.Value.Trim, String), False)
            Else
                'Successful Completion 
                HdnErrMsgTxt.Value = "-1"
                FnShowMsgPage("E", True)
            End If
        Catch
            Throw
        End Try
    End Sub
    Private Sub ProcPrintAction()
        Dim objRetVal As Object
        Dim rowTbl As DataRow
        Try
            objRetVal = FnPrintValues()
            If objRetVal <> "-1" Then
                'Error Occured 
                FnShowMsgPage(CType(ToolTxt.Value.Trim, String), False)
            Else
                'Successful Completion 
                rowTbl = dsFlds.Tables("TBLCONTROLDEF").Rows(0)
                ProcGenerateRpt(rowTbl.Item("URL"))
                rowTbl = Nothing
                FnFocusToFirstCtl()
            End If

        Catch
            Throw
        End Try
    End Sub
#End Region

End Class
