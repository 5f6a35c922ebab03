Imports System.Data
Imports Microsoft.VisualBasic
Imports System.Web.UI
Imports System.Web.UI.WebControls
Imports System.Web.UI.HtmlControls
Imports System.Web
Imports OM_CustInfo
Imports TTDataAccess

Partial Public Class UL_DividendEntry_Add
	Inherits System.Web.UI.Page
#Region " Web Form Designer Generated Code "
#Region " Variables Declaration "
#End Region
#Region " Controls Declaration "
#End Region
#End Region
#Region "Proc to initialise the Entity Variables"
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
			ColnEntVar(17).Add(Me.Session.SessionID, "INNERTEXT")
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
#End Region
#Region " Procedures for Control Actions "
	'*********Proc to Handle Up ***************
	Private Sub ProcBtnUp()
		Dim DsMenu As DataSet
		Dim StrMLink As String
		Dim StrMTarget As String
		Dim StrMType As String
		Dim strScript As String
		Try
			DsMenu = New DataSet()
			DsMenu = ObjOmMgr.FnGetUpMenuDetl(FnRetPageHdnVal(HdnPageQryStrVal.Value, 2) + Session("evUsrId") + Now.TimeOfDay.ToString, FnRetPageHdnVal(HdnPageQryStrVal.Value, 1), Session("evUsrId"), Session("evJobRole"))
			If DsMenu.Tables.Count > 0 Then
				Dim DrMenu As DataRow
				Dim StrPrevPageQueryStrValue As String
				DrMenu = DsMenu.Tables(0).Rows(0)
				StrPrevPageQueryStrValue = HdnPageQryStrVal.Value
				HdnPageQryStrVal.Value = FnChkDBNull(DrMenu("MId").Trim, "String") + "|"
				HdnPageQryStrVal.Value += FnChkDBNull(DrMenu("ScrId").Trim, "String") + "|"
				HdnPageQryStrVal.Value += FnChkDBNull(DrMenu("MenuPath").Trim, "String") + "|"
				HdnPageQryStrVal.Value += FnChkDBNull(DrMenu("AccessRights").Trim, "String")
				StrMLink = FnChkDBNull(DrMenu("link").Trim, "String")
				StrMType = FnChkDBNull(DrMenu("MnuType").Trim, "String")
				If StrMType = "M" Then
					StrMTarget = StrMLink
				Else
					StrMTarget = StrMLink & "?ACR=" & FnRetPageHdnVal(HdnPageQryStrVal.Value, 4) & "&MID=" & FnRetPageHdnVal(HdnPageQryStrVal.Value, 1) & "&SCR=" & FnRetPageHdnVal(HdnPageQryStrVal.Value, 2) & "&MPT=" & FnRetPageHdnVal(HdnPageQryStrVal.Value, 3)
				End If
				HdnPageQryStrVal.Value = StrPrevPageQueryStrValue
				DrMenu = Nothing
				strScript = "<SCRIPT language='javascript'>FnLinkUp('" & StrMTarget & "')</SCRIPT>"
				Me.RegisterStartupScript("UpMenu", strScript)
			End If
		Catch e1 As Exception
			Throw
		End Try
	End Sub
	'*********** PROC FOR CLOSE ******************
	Private Sub ProcBtnClose()
		Dim DsMenu As DataSet
		Dim StrMLink As String
		Dim StrMTarget As String
		Dim StrMType As String
		Dim strScript As String
		Try
			DsMenu = New DataSet()
			DsMenu = ObjOmMgr.FnGetTopMenuDetl(FnRetPageHdnVal(HdnPageQryStrVal.Value, 2) + Session("evUsrId") + Now.TimeOfDay.ToString, FnRetPageHdnVal(HdnPageQryStrVal.Value, 1), Session("evUsrId"), Session("evJobRole"))
			If DsMenu.Tables.Count > 0 Then
				Dim DrMenu As DataRow
				Dim StrPrevPageQueryStrValue As String
				DrMenu = DsMenu.Tables(0).Rows(0)
				StrPrevPageQueryStrValue = HdnPageQryStrVal.Value
				HdnPageQryStrVal.Value = FnChkDBNull(DrMenu("MId").Trim, "String") + "|"
				HdnPageQryStrVal.Value += FnChkDBNull(DrMenu("ScrId").Trim, "String") + "|"
				HdnPageQryStrVal.Value += FnChkDBNull(DrMenu("MenuPath").Trim, "String") + "|"
				HdnPageQryStrVal.Value += FnChkDBNull(DrMenu("AccessRights").Trim, "String")
				StrMLink = FnChkDBNull(DrMenu("link").Trim, "String")
				StrMType = FnChkDBNull(DrMenu("MnuType").Trim, "String")
				If StrMType = "M" Then
					StrMTarget = StrMLink
				Else
					StrMTarget = StrMLink & "?ACR=" & FnRetPageHdnVal(HdnPageQryStrVal.Value, 4) & "&MID=" & FnRetPageHdnVal(HdnPageQryStrVal.Value, 1) & "&SCR=" & FnRetPageHdnVal(HdnPageQryStrVal.Value, 2) & "&MPT=" & FnRetPageHdnVal(HdnPageQryStrVal.Value, 3)
				End If
				HdnPageQryStrVal.Value = StrPrevPageQueryStrValue
				DrMenu = Nothing
				strScript = "<SCRIPT language='javascript'>FnLinkUp('" & StrMTarget & "')</SCRIPT>"
				Me.RegisterStartupScript("CloseMenu", strScript)
			End If
		Catch e1 As Exception
			Throw
		End Try
	End Sub

	'*************** FN TO ASSIGN ENTITY COLLECTION *************
	Private Sub AsgnEntColintoStorage()
		Dim ScrId As String
		Try
			ScrId = FnRetPageHdnVal(HdnPageQryStrVal.Value, 2)
			If Session(ScrId & "EntColl") Is Nothing Then
				Session.Add(ScrId & "EntColl", ColnEntVar)
			Else
				Session(ScrId & "EntColl") = ColnEntVar
			End If
		Catch exp As Exception
			Throw
		End Try
	End Sub
	'*************** FN TO GET ENTITY COLLECTION *************
	Private Sub GetEntColFrmStorage()
		Dim ScrId As String
		Try
			ScrId = FnRetPageHdnVal(HdnPageQryStrVal.Value, 2)
			If Not Session(ScrId & "EntColl") Is Nothing Then
				ColnEntVar = Session(ScrId & "EntColl")
			Else
				procInitEntVar()
			End If
		Catch exp As Exception
			Throw
		End Try
	End Sub
	'*************** FN TO ASSIGN TO SESSION *************
	Private Sub AsgnDsfldsintoSession()
		Dim ScrId As String
		Try
			ScrId = FnRetPageHdnVal(HdnPageQryStrVal.Value, 2)
			If Session(ScrId & "Dsflds") Is Nothing Then
				Session.Add(ScrId & "Dsflds", dsFlds)
			Else
				Session(ScrId & "Dsflds") = dsFlds
			End If
		Catch exp As Exception
			Throw
		End Try
	End Sub
	'*************** FN TO GET FROM SESSION *************
	Private Sub GetDsfldsFrmSession()
		Dim ScrId As String
		Try
			ScrId = FnRetPageHdnVal(HdnPageQryStrVal.Value, 2)
			If Not Session(ScrId & "Dsflds") Is Nothing Then
				dsFlds = Session(ScrId & "Dsflds")
			End If
		Catch exp As Exception
			Throw
		End Try
	End Sub
	'*************** FN TO REFRESH SESSIONS *************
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
			StrScrType = Request.QueryString("SCRTYP")
		Catch exp As Exception
			Throw
		End Try
	End Sub

	'******************PROC TO ASSIGN ENTITY VALUES**************
	Private Sub ProcAsgnEntValues()
		Try
			HdnMenuID.Value = FnRetPageHdnVal(HdnPageQryStrVal.Value, 1)
			HdnScreenID.Value = FnRetPageHdnVal(HdnPageQryStrVal.Value, 2)
			tdMenuPath.InnerText = FnRetPageHdnVal(HdnPageQryStrVal.Value, 3)
			tdBankName.InnerText = Session("evBnkName") & "-" & Session("evBrName")
			LBLCmpName.Text = Session("evCmpName")
			tdPrdDesc.InnerText = Session("evPrdDesc")
			sbUsrPnl.InnerText = Session("evUsrId") & "[" & Session("evJobRole") & "]"
		Catch exp As Exception
			Throw
		End Try
	End Sub

#Region " Proc for Authorize Actions "
	'********PROC TO DRAFT ACTION*********
	Private Sub ProcDraftAction()
		Dim stat As Object
		Try
			stat = FnSaveValues()
			If stat <> "-1" Then
				FnShowMsgPage(ToolTxt.Value.Trim, False)
			Else
				Call FnRetriveFromDs()
				HdnDynTlBrChange.Value = ToolTxt.Value + "#" + HdnDynTlBrChange.Value
				Me.ViewState("ClrKeyFlds") = True
				Me.ViewState("ClrNonKeyFlds") = True
				HdnErrMsgTxt.Value = "-1"
				FnShowMsgPage("F", True)
			End If
		Catch exp As Exception
			Throw
		End Try
	End Sub
	'********PROC FOR GET HISTORY ACTION*******
	Private Sub ProcGetHistoryAction()
		Dim stat As Object
		Try
			stat = FnGetHistoryValues()
			If stat <> "-1" Then
				FnShowMsgPage(ToolTxt.Value.Trim, False)
				Exit Sub
			Else
				Call FnRetriveFromDs()
				HdnDynTlBrChange.Value = ToolTxt.Value + "#" + HdnDynTlBrChange.Value
				Me.ViewState("ClrKeyFlds") = False
				Me.ViewState("ClrNonKeyFlds") = False
				Call FnShowNonKeyFlds(False, True)
				Call FnEnableBtnCtls(True)
				SetFocus("txtGetIt")
			End If
		Catch exp As Exception
			Throw
		End Try
	End Sub
	'******PROC TO GETDRAFT ACTION*******
	Private Sub ProcGetDraftAction()
		Dim stat As Object
		Try
			stat = FnGetDraftValues()
			If stat <> "-1" Then
				FnShowMsgPage(ToolTxt.Value.Trim, False)
				Exit Sub
			Else
				Call FnRetriveFromDs()
				HdnDynTlBrChange.Value = ToolTxt.Value + "#" + HdnDynTlBrChange.Value
				Me.ViewState("ClrKeyFlds") = False
				Me.ViewState("ClrNonKeyFlds") = False
				Call FnShowNonKeyFlds(True, True)
				Call FnEnableBtnCtls(True)
			End If
		Catch exp As Exception
			Throw
		End Try
	End Sub
	'********PROC FOR GET UNAUTHORIZED ACTION******
	Private Sub ProcGetUnauthorised()
		Dim stat As Object
		Try
			stat = FnGetUnauthorised()
			If stat <> "-1" Then
				FnShowMsgPage(ToolTxt.Value.Trim, False)
				Exit Sub
			Else
				Call FnRetriveFromDs()
				HdnDynTlBrChange.Value = ToolTxt.Value + "#" + HdnDynTlBrChange.Value
				Me.ViewState("ClrKeyFlds") = False
				Me.ViewState("ClrNonKeyFlds") = False
				Call FnShowNonKeyFlds(False, False)
				Call FnEnableKeyCtls(False)
				Call FnEnableSubKeyCtls(False)
				Call FnEnableBtnCtls(True)
				SetFocus("txtGetIt")
			End If
		Catch exp As Exception
			Throw
		End Try
	End Sub
	'**************** PROC FOR APPROVAL ACTION
	Private Sub ProcApprovalAction()
		Dim stat As Object
		Try
			stat = FnSaveValues()
			If stat <> "-1" Then
				FnShowMsgPage(ToolTxt.Value.Trim, False)
			Else
				Call FnRetriveFromDs()
				HdnDynTlBrChange.Value = ToolTxt.Value + "#" + HdnDynTlBrChange.Value
				Me.ViewState("ClrKeyFlds") = True
				Me.ViewState("ClrNonKeyFlds") = True
				HdnErrMsgTxt.Value = "-1"
				FnShowMsgPage("AP", True)
			End If
		Catch exp As Exception
			Throw
		End Try
	End Sub
	'********PROC FOR REJECT ACTION*****
	Private Sub ProcRejectAction()
		Dim stat As Object
		Try
			stat = FnSaveValues()
			If stat <> "-1" Then
				FnShowMsgPage(ToolTxt.Value.Trim, False)
			Else
				Call FnRetriveFromDs()
				HdnDynTlBrChange.Value = ToolTxt.Value + "#" + HdnDynTlBrChange.Value
				Me.ViewState("ClrKeyFlds") = True
				Me.ViewState("ClrNonKeyFlds") = True
				HdnErrMsgTxt.Value = "-1"
				FnShowMsgPage("R", True)
			End If
		Catch exp As Exception
			Throw
		End Try
	End Sub
	'********PROC FOR CONFIRM ACTION*******
	Private Sub ProcConfirmAction()
		Dim stat As Object
		Try
			stat = FnSaveValues()
			If stat <> "-1" Then
				FnShowMsgPage(ToolTxt.Value.Trim, False)
			Else
				Call FnRetriveFromDs()
				HdnDynTlBrChange.Value = ToolTxt.Value + "#" + HdnDynTlBrChange.Value
				Me.ViewState("ClrKeyFlds") = True
				Me.ViewState("ClrNonKeyFlds") = True
				HdnErrMsgTxt.Value = "-1"
				FnShowMsgPage("CN", True)
			End If
		Catch exp As Exception
			Throw
		End Try
	End Sub
	'*************PROC FOR EXECUTE ACTIION ********
	Private Sub ProcExecuteAction()
		Dim stat As Object
		Try
			stat = FnExecuteValues()
			If stat <> "-1" Then
				FnShowMsgPage(ToolTxt.Value.Trim, False)
			Else
				HdnErrMsgTxt.Value = "-1"
				FnShowMsgPage("E", True)
			End If
		Catch exp As Exception
			Throw
		End Try
	End Sub

#End Region

#Region " Proc for Non Authorize Actions "
	'********PROC FOR PRINT ACTION*******
	Private Sub ProcPrintAction()
		Dim stat As Object
		Dim dr As DataRow
		Try
			stat = FnPrintValues()
			If stat <> "-1" Then
				FnShowMsgPage(ToolTxt.Value.Trim, False)
			Else
				dr = dsFlds.Tables("TBLCONTROLDEF").Rows(0)
				Call ProcGenerateRpt(dr("URL"))
				dr = Nothing
				Call FnFocusToFirstCtl()
			End If
		Catch exp As Exception
			Throw
		End Try
	End Sub
#End Region
#Region "Proc for Delete"
	Private Sub ProcDeleteAction()
		Dim stat As Object
		Try
			stat = FnDeleteValues()
			If stat <> "-1" Then
				FnShowMsgPage(ToolTxt.Value.Trim, False)
			Else
				Call FnRetriveFromDs()
				HdnDynTlBrChange.Value = ToolTxt.Value + "#" + HdnDynTlBrChange.Value
				HdnErrMsgTxt.Value = "-1"
				FnShowMsgPage("D", True)
			End If
		Catch exp As Exception
			Throw
		End Try
	End Sub
#End Region

#End Region

End Class
