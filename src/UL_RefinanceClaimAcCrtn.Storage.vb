#Region "Imports"
Imports OM_CustInfo
Imports DAL_CustInfo
Imports TTDateWeb.DateUtils
Imports TT_DataAccess.TT_FrameWorkServices
Imports System.Web.UI
Imports System.Web.UI.HtmlControls
Imports WELNONOFRW.FRW
#End Region
Partial Public Class UL_RefinanceClaimAcCrtn
	Inherits System.Web.UI.Page

#Region " Private Functions/Procedure "
	Private Sub btnGetIt_ServerClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnGetIt.ServerClick
		Try
			FnGetIt()
		Catch ex As Exception
			TTErrorHandler.ExceptionManager.Publish(ex)
			Session("TTErrMsg") = TTErrorHandler.TTException.GetErrMsg(Err.Number, Err.Description, strlang, ex)
			Response.Redirect("/Includes/TTErrPage.aspx")
		End Try
	End Sub

	Private Sub btnHdnErrMsg_ServerClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnHdnErrMsg.ServerClick
		Try
			Dim StrHdnErrMsgvalue As String
			Dim IsFrmEventarr() As String

			StrHdnErrMsgvalue = HdnErrMsgvalue.Value
			If StrHdnErrMsgvalue = "Y" Then
				blnAllowOverride = True
				FnChangeColValues("evOprtnTag", Me.ViewState("PreTBAction"), False)
				FnToolbarActions(ToolTxt.Value.Trim, True)
				HdnErrMsgvalue.Value = ""
			Else
				If Me.ViewState("IsFromPostBack") = "True" Then
					ProcBtnUp()
					If IsChildPage Then
						Session("BtnTriggered") = "BtnUp"
					End If
					Me.ViewState("IsFromPostBack") = "False"
					Exit Sub
				End If
				If Not IsNothing(Me.ViewState("IsFromEvent")) Then
					IsFrmEventarr = Me.ViewState("IsFromEvent").Split("#")
					Select Case IsFrmEventarr.Length
						Case 0
							Me.ViewState("IsFromEvent") = "False"
						Case 1
							Me.ViewState("IsFromEvent") = IsFrmEventarr(0)
						Case 2
							Me.ViewState("IsFromEvent") = IsFrmEventarr(0)
							SetFocus(IsFrmEventarr(1))
					End Select
				End If
				If Me.ViewState("IsFromEvent") <> "True" Then
					If ToolTxt.Value = "C" Then
						If FnIsMsgTypeExist(Me.ViewState("StrRtnErrMsg"), UCase("Process")) Then
							If blnHasChildPage Then
								Me.ViewState("OprtnTagTemp") = FnRtnColValue("evOprtnTag")
								Me.ViewState("PreTBAction") = "M"
							End If
						End If
					End If
					FnRetriveFromDs()
					FnChangeColValues("evOprtnTag", Me.ViewState("PreTBAction"), False)
					ToolTxt.Value = Me.ViewState("PreTBAction")
					FnRecModifyStatus(True)
					FnChangeToPreTBAction()
				Else
					Me.ViewState("IsFromEvent") = "False"
				End If
			End If
		Catch ex As Exception
			TTErrorHandler.ExceptionManager.Publish(ex)
			Session("TTErrMsg") = TTErrorHandler.TTException.GetErrMsg(Err.Number, Err.Description, strlang, ex)
			Response.Redirect("/Includes/TTErrPage.aspx")
		End Try

	End Sub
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
			TTErrorHandler.ExceptionManager.Publish(ex)
			Session("TTErrMsg") = TTErrorHandler.TTException.GetErrMsg(Err.Number, Err.Description, strlang, ex)
			Response.Redirect("/Includes/TTErrPage.aspx")
		End Try
	End Sub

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

		Catch ex As Exception
			Throw
		End Try
	End Sub

	Private Sub ProcBtnUp()
		Dim objDsBtnUp As New DataSet
		Dim StrUpLink, StrFinUpLink, StrMnuType, StrScriptLoader, StrhdnPageQryStrValTemp As String
		Try
			objDsBtnUp = ObjOmMgr.FnGetUpMenuDetl(FnRetPageHdnVal(HdnPageQryStrVal.Value, 2) + Session("evUsrId") + Now.TimeOfDay.ToString, FnRetPageHdnVal(HdnPageQryStrVal.Value, 1), Session("evUsrId"), Session("evJobRole"))
			If objDsBtnUp.Tables.Count > 0 Then
				With objDsBtnUp.Tables(0).Rows(0)
					StrhdnPageQryStrValTemp = HdnPageQryStrVal.Value
					HdnPageQryStrVal.Value = FnChkDBNull(.Item("MId").Trim, "String") + "|"
					HdnPageQryStrVal.Value += FnChkDBNull(.Item("ScrId").Trim, "String") + "|"
					HdnPageQryStrVal.Value += FnChkDBNull(.Item("MenuPath").Trim, "String") + "|"
					HdnPageQryStrVal.Value += FnChkDBNull(.Item("AccessRights").Trim, "String")
					StrUpLink = FnChkDBNull(.Item("link").Trim, "String")
					StrMnuType = FnChkDBNull(.Item("MnuType").Trim, "String")
					If StrMnuType = "M" Then
						StrFinUpLink = StrUpLink
					Else
						StrFinUpLink = StrUpLink + "?ACR=" + FnRetPageHdnVal(HdnPageQryStrVal.Value, 4) + "&MID=" + FnRetPageHdnVal(HdnPageQryStrVal.Value, 1) + "&SCR=" + FnRetPageHdnVal(HdnPageQryStrVal.Value, 2) + "&MPT=" + FnRetPageHdnVal(HdnPageQryStrVal.Value, 3)
					End If
					HdnPageQryStrVal.Value = StrhdnPageQryStrValTemp
				End With
				StrScriptLoader = "<SCRIPT language='javascript'>FnLinkUp('" & StrFinUpLink & "')</SCRIPT>"
				RegisterStartupScript("UpMenu", StrScriptLoader)
			End If
		Catch ex As Exception
			Throw
		End Try
	End Sub

	Private Sub ProcBtnClose()
		Dim objDsBtnClose As New DataSet
		Dim StrCloselink, StrFinCloseLink, StrMnuType, StrScriptLoader, StrhdnPageQryStrValTemp As String
		Try
			objDsBtnClose = ObjOmMgr.FnGetTopMenuDetl(FnRetPageHdnVal(HdnPageQryStrVal.Value, 2) + Session("evUsrId") + Now.TimeOfDay.ToString, FnRetPageHdnVal(HdnPageQryStrVal.Value, 1), Session("evUsrId"), Session("evJobRole"))
			If objDsBtnClose.Tables.Count > 0 Then
				With objDsBtnClose.Tables(0).Rows(0)
					StrhdnPageQryStrValTemp = HdnPageQryStrVal.Value
					HdnPageQryStrVal.Value = FnChkDBNull(.Item("MId").Trim, "String") + "|"
					HdnPageQryStrVal.Value += FnChkDBNull(.Item("ScrId").Trim, "String") + "|"
					HdnPageQryStrVal.Value += FnChkDBNull(.Item("MenuPath").Trim, "String") + "|"
					HdnPageQryStrVal.Value += FnChkDBNull(.Item("AccessRights").Trim, "String")
					StrCloselink = FnChkDBNull(.Item("link").Trim, "String")
					StrMnuType = FnChkDBNull(.Item("MnuType").Trim, "String")
					If StrMnuType = "M" Then
						StrFinCloseLink = StrCloselink
					Else
						StrFinCloseLink = StrCloselink + "?ACR=" + FnRetPageHdnVal(HdnPageQryStrVal.Value, 4) + "&MID=" + FnRetPageHdnVal(HdnPageQryStrVal.Value, 1) + "&SCR=" + FnRetPageHdnVal(HdnPageQryStrVal.Value, 2) + "&MPT=" + FnRetPageHdnVal(HdnPageQryStrVal.Value, 3)
					End If
					HdnPageQryStrVal.Value = StrhdnPageQryStrValTemp
				End With
				StrScriptLoader = "<SCRIPT language='javascript'>FnLinkUp('" & StrFinCloseLink & "')</SCRIPT>"
				RegisterStartupScript("CloseMenu", StrScriptLoader)
			End If
		Catch ex As Exception
			Throw
		End Try
	End Sub

	Private Sub AsgnEntColintoStorage()
		Try
			Dim StrEntColl As String
			StrEntColl = FnRetPageHdnVal(HdnPageQryStrVal.Value, 2)
			If Session(StrEntColl + "EntColl") Is Nothing Then
				Session.Add((StrEntColl + "EntColl"), ColnEntVar)
			Else
				Session(StrEntColl + "EntColl") = ColnEntVar
			End If
		Catch ex As Exception
			Throw
		End Try
	End Sub

	Private Sub GetEntColFrmStorage()
		Try
			Dim StrEntColl As String
			StrEntColl = FnRetPageHdnVal(HdnPageQryStrVal.Value, 2)
			If Not Session(StrEntColl + "EntColl") Is Nothing Then
				ColnEntVar = Session(StrEntColl + "EntColl")
			Else
				procInitEntVar()
			End If
		Catch ex As Exception
			Throw
		End Try
	End Sub

	Private Sub AsgnDsfldsintoSession()
		Try
			Dim StrEntColl As String
			StrEntColl = FnRetPageHdnVal(HdnPageQryStrVal.Value, 2)
			If Session(StrEntColl + "Dsflds") Is Nothing Then
				Session.Add((StrEntColl + "Dsflds"), dsFlds)
			Else
				Session(StrEntColl + "Dsflds") = dsFlds
			End If
		Catch ex As Exception
			Throw
		End Try
	End Sub

	Private Sub GetDsfldsFrmSession()
		Try
			Dim StrEntColl As String
			StrEntColl = FnRetPageHdnVal(HdnPageQryStrVal.Value, 2)
			If Not Session(StrEntColl + "Dsflds") Is Nothing Then
				dsFlds = Session(StrEntColl + "Dsflds")
			End If
		Catch ex As Exception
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
		Catch ex As Exception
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
		Catch ex As Exception
			Throw
		End Try
	End Sub

	Private Sub ProcDraftAction()
		Try
			Dim StrKeyColumns As Object
			StrKeyColumns = FnSaveValues()
			If StrKeyColumns <> "-1" Then
				FnShowMsgPage(ToolTxt.Value.Trim, False)
			Else
				FnRetriveFromDs()
				HdnDynTlBrChange.Value = ToolTxt.Value + "#" + HdnDynTlBrChange.Value
				Me.ViewState("ClrKeyFlds") = True
				Me.ViewState("ClrNonKeyFlds") = True
				HdnErrMsgTxt.Value = "-1"
				FnShowMsgPage("F", True)
			End If
		Catch ex As Exception
			Throw
		End Try
	End Sub

	Private Sub ProcGetHistoryAction()
		Try
			Dim StrGetHistoryMsg As Object
			StrGetHistoryMsg = FnGetHistoryValues()
			If StrGetHistoryMsg <> "-1" Then
				FnShowMsgPage(ToolTxt.Value.Trim, False)
			Else
				FnRetriveFromDs()
				HdnDynTlBrChange.Value = ToolTxt.Value + "#" + HdnDynTlBrChange.Value
				Me.ViewState("ClrKeyFlds") = False
				Me.ViewState("ClrNonKeyFlds") = False
				FnShowNonKeyFlds(False, True)
				FnEnableBtnCtls(True)
				SetFocus("txtGetIt")
			End If
		Catch ex As Exception
			Throw
		End Try
	End Sub


#End Region
End Class
