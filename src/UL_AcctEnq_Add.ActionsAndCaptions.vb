Imports System
Imports System.Data
Imports System.Data.SqlClient
Imports System.Web
Imports System.Web.UI
Imports System.Web.UI.WebControls
Imports System.Xml
Imports OrIo = System.IO
Imports System.Web.UI.HtmlControls
Imports Microsoft.VisualBasic
Imports WELNONOFRW.FRW
Imports TTDataAccess
Imports OM_CustInfo
Imports DAL_CustInfo
Partial Public Class UL_AcctEnq_Add
	Inherits System.Web.UI.Page


	#Region "Declarations - Local variables and controls"

			#End Region

			#Region "Procedures "
	Private Sub ProcCancelAction()
		'Description:Clear Controls when Cancel of type Submit is done  
		Try
			If IsChildPage = False Then
				FnClearParentFrmCtls()
				FnClearParentFrmKeyCtls()
			End If

			sbRecStatus.InnerText = ""
			sbRecModifiedStatus.InnerText = ""
			sbModifiedBy.InnerText = ""
			sbModifiedDate.InnerText = ""

			FnChangeColValues("evRecStatus", "", False)
			FnChangeColValues("evRecModifiedStatus", "", False)
			FnChangeColValues("evModifiedBy", "", False)
			FnChangeColValues("evModifiedDate", "", False)
			Xml2.Visible = False
			' Cancel sets both flags, so the next Clear empties key and non key fields and
			' sets focus.
			ViewState("ClrKeyFlds") = True
			ViewState("ClrNonKeyFlds") = True
			ViewState("FocusToCtrl") = Nothing
			' The session key starts with the screen from field 2 of the hidden query value,
			' so each screen keeps its own pending grid action.
			Session(FnRetPageHdnVal(HdnPageQryStrVal.Value, 2) & "PrntTlBarAXN") = Nothing 'Remove Grid Row updation action - TUX1
			ViewState("OMTaskGroup") = Nothing 'Remove defaulted OM Task
			FnChangeColValues("evTaskName", "", False)
			FnClearCtls()                       'This method will clear all the controls in the page 
			FnClearDataset()                    'This method will remove values from the dataset 
			FnClearKeyCtls()                    'This method will clear all key controls
			FnShowNonKeyFlds(False, True)       'This method will make all non key fields in the page as non visible
		Catch

			Throw
		End Try
	End Sub
	Private Sub ProcClearAction()
		'Description:Clear Controls when CLEAR button is clicked.If the KeyFlds = True is set in the page 
		'then Clear//Focus will be done to Key fields   ,If the ClrNonKeyFlds = True is set in the page
		'then ClearModify //Focus wiil be done to non Key fields
		Try
			'Check to KeyFlds Clear in viewstate 
			If ViewState("ClrKeyFlds") = True Then
				FnClearKeyCtls() 'Clears the key fields in the page

				'Add Back to clear the parent key fields
				If IsChildPage = False Then FnClearParentFrmKeyCtls()

				'JS to set focus for the first key field in the page
				If IsStartupScriptRegistered("focus") = False Then
					FnFocusToFirstKCtl() 'This function will set the focus to the first visible key
				End If

			End If

			'Check to ClearNonKeyFlds Clear flag in viewstate 
			If ViewState("ClrNonKeyFlds") = True Then
				FnClearCtls() 'Clears the Non Key fields in the page

				'Add Back to clear the parent key fields
				If IsChildPage = False Then FnClearParentFrmCtls()

				'JS to set focus for the first Non key field in the page
				If IsStartupScriptRegistered("focus") = False Then
					FnFocusToFirstCtl()
				End If
			End If

			'Clearing the Dataset created to store the current form values
			FnClearDataset()

		Catch

			Throw
		End Try
	End Sub
	Private Sub ProcEditAction()
		'Description:Actions to be taken for EDIT type of action is to be taken
		Try
			Dim strval As Object
			strval = FnRetValues()
			' Any result other than "-1" shows the message page for the current toolbar action
			' and abandons the edit. Nothing below runs, so the flags and the toolbar stay as
			' they were.
			If strval <> "-1" Then
				FnShowMsgPage(ToolTxt.Value.Trim, False)
				Return
			End If
			FnRetriveFromDs()
			'call the function to show the modified date in record level for multimode
			If FnRtnColValue("evRecModifiedStatus") = "Y" Then
				' A "Y" in evRecModifiedStatus adds a "D|Y:" marker after the action code. The
				' new entry is put in front of the existing HdnDynTlBrChange value, so entries
				' pile up as "E#D|Y:..." or "E#...".
				HdnDynTlBrChange.Value = ToolTxt.Value & "#D|Y:" & HdnDynTlBrChange.Value
			Else
				HdnDynTlBrChange.Value = ToolTxt.Value & "#" & HdnDynTlBrChange.Value
			End If
			' Both clear flags are off here, so a later Clear action empties only the stored
			' dataset and keeps every field the user sees.
			ViewState("ClrKeyFlds") = False
			ViewState("ClrNonKeyFlds") = False
			FnShowNonKeyFlds(True, True)
			FnEnableBtnCtls(True)
			' When HDNDisableAll is "Y", the edit still loads, but every control and sub
			' control is locked.
			If HDNDisableAll.Value = "Y" Then
				FnEnableCtls(False)
				FnEnableSubCtls(False)
			End If
		Catch
			Throw
		End Try
	End Sub 
	Private Sub ProcAddAction()
		'Description:Actions to be taken for ADD type of action is to be taken 
		Try
			Dim strval As Object
			strval = FnRetValues()
			If strval <> "-1" Then
				FnShowMsgPage(ToolTxt.Value.Trim, False)
				Return

			End If
			If IsChildPage = False Then
				FnClearParentFrmCtls()
			End If
			FnClearCtls()
			FnRetriveFromDs()
			HdnDynTlBrChange.Value = ToolTxt.Value & "#" & HdnDynTlBrChange.Value
			ViewState("ClrKeyFlds") = False
			' Add keeps the key fields through a later Clear and clears only the non key
			' fields.
			ViewState("ClrNonKeyFlds") = True
			FnShowNonKeyFlds(True, True)
			FnEnableBtnCtls(True)
		Catch
			Throw
		End Try
	End Sub
	Private Sub ProcMainPgOpenAction()
		'Description:Actions to be taken for MAINPGOPEN type of action is to be taken 
		Try
			Dim StrMenuid As String = FnRetPageHdnVal(HdnPageQryStrVal.Value, 1)
			Dim StrPgScr As String = FnRetPageHdnVal(HdnPageQryStrVal.Value, 2)
			Dim strMenuPath As String = FnRetPageHdnVal(HdnPageQryStrVal.Value, 3)
			Dim strACR As String = FnRetPageHdnVal(HdnPageQryStrVal.Value, 4)

			Dim strval As Object

			strval = FnRetValues()
			If strval <> "-1" Then
				FnShowMsgPage(ToolTxt.Value.Trim, False)
				' "N" stops the child menu from loading when the open is refused. It is set to
				' "Y" only once the open goes ahead.
				ViewState("DoLdCMenu") = "N"
				Return
			End If
			' Storage and session must be written before the redirect, because the opened page
			' reads the columns and dataset on a new request.
			AsgnEntColintoStorage() 'This Enclosing in Storage is must to retain the column properties while Redirect is done

			AsgnDsfldsintoSession() 'Assigning The Updated Dataset to the session

			ViewState("DoLdCMenu") = "Y"
			'Calling  Page if child page then attaching Child=Yes to find the call is made from the other form
			If IsChildPage = True Then
				' Redirect with False does not end the response, so the rest of the page cycle
				' still runs. CHILD=YES is added only when this page is itself a child.
				Response.Redirect(StrOpenPageName & "?ACR=" & strACR & "&MID=" & StrMenuid & "&SCR=" & StrPgScr & "&MPT=" & strMenuPath & "&SCRTYP=" & StrScrType & "&CHILD=YES", False)
			Else
				Response.Redirect(StrOpenPageName & "?ACR=" & strACR & "&MID=" & StrMenuid & "&SCR=" & StrPgScr & "&MPT=" & strMenuPath & "&SCRTYP=" & StrScrType, False)
			End If
		Catch

			Throw
		End Try
	End Sub
	Private Sub ProcViewPgOpenAction()
		'Description:Actions to be taken for VIEWPGOPEN type of action is to be taken 
		Try
			' The mode is forced to view before the toolbar is rebuilt, so the toolbar and the
			' controls below follow view mode.
			ToolTxt.Value = "V" & ""
			FnChangeToPreTBAction()
			FnRetriveFromDs()
			HdnDynTlBrChange.Value = ToolTxt.Value & "#" & HdnDynTlBrChange.Value
			ViewState("ClrKeyFlds") = False
			ViewState("ClrNonKeyFlds") = False
			FnShowNonKeyFlds(True, False)
			FnEnableCtls(False)
			FnEnableSubCtls(False)
			FnEnableBtnCtls(True)
			SetFocus("txtGetIt")

		Catch
			Throw
		End Try
	End Sub
	Private Sub FnChangeToPreTBAction()
		'Description:Rebuilds the toolbar for the current screen type
		Try
			Dim strJs As String
			Dim strScrTyp As String
			' A screen type kept in ViewState wins. Otherwise "Y" means the page has child
			' pages and "N" means it has none.
			If ViewState("ScrType") <> Nothing Then

				strScrTyp = ViewState("ScrType")
			ElseIf blnHasChildPage = True Then
				strScrTyp = "Y"
			Else
				strScrTyp = "N"
			End If
			HdnScrType.Value = Trim(strScrTyp)
			strJs = "<SCRIPT language='javascript'>objTB.Build('" & Trim(strScrTyp) & "');" & "objTB.fnChangeTBBtn('" & Trim(strScrTyp) & "');" & "</SCRIPT>"
			RegisterStartupScript("ChangeToPreTBAction", strJs)
		Catch

			Throw
		End Try
	End Sub
	''' <summary>
	''' The key "focus" is the one ProcClearAction checks. RegisterStartupScript keeps the first
	''' script per key, so the earliest focus request on a response wins.
	''' </summary>
	Private Sub SetFocus(ByVal ctrl As String)
		Try
			'Checks if the ctrl is disabled then will not set focus
			Dim strJs As String
			strJs = "<SCRIPT language='javascript'>" & _
			   "if (document.getElementById('" & ctrl & "').disabled == false)" & _
			   "{document.getElementById('" & ctrl & "').focus()};</SCRIPT>"
			RegisterStartupScript("focus", strJs)
		Catch
			Throw
		End Try
	End Sub
	''' <summary>
	''' The two keys let a task script and a default task script both go out on one response.
	''' strTaskGroup is written into the script block exactly as passed.
	''' </summary>
	Private Sub ProcRegStartOMTask(ByVal strTaskGroup As String, Optional ByVal IsFromPB As Boolean = False)
		Try
			Dim strjs As String
			strjs = "<SCRIPT language='javascript'>" & strTaskGroup & "</SCRIPT>"
			If IsFromPB = False Then
				RegisterStartupScript("OMTask", strjs)
			Else
				RegisterStartupScript("DefaultOMTask", strjs)
			End If
		Catch
			Throw
		End Try
	End Sub

	''' <summary>
	''' Rows are kept and only their values are blanked. The TBLOMTASK table must exist in
	''' dsFlds.
	''' </summary>
	Private Sub ProcClearOMTaskDS(ByRef dsFlds As DataSet)
		'Purpose:   To Clear TBLOMTASK for every post back

		Try
			Dim intRowLoop As Integer
			For intRowLoop = 0 To dsFlds.Tables("TBLOMTASK").Rows.Count - 1
				With dsFlds.Tables("TBLOMTASK").Rows(intRowLoop)
					.Item("CTLID") = ""
					.Item("ENABLE") = ""
					.Item("VISIBLE") = ""
					.Item("READONLY") = ""
					.Item("ROWHIDE") = ""
					.Item("CLEARCTL") = ""
					.Item("FOCUSTOCTRL") = ""
				End With
			Next
		Catch
			Throw
		End Try
	End Sub

	Private Sub ProcAsgnCaptn(ByRef xmlDoc As XmlDocument, ByVal DView As DataView)
		'------------------------------------------------------------
		'Done for displaying the Property values dynamically
		'------------------------------------------------------------
		Dim strXPath As String
		Dim strPrefix As String = FnRetPageHdnVal(HdnPageQryStrVal.Value, 1)
		Dim xmlNodeList As XmlNodeList
		Dim Idx As Integer
		Dim xmlNod As XmlNode
		Dim PagCntrlId As String
		Try
			For Idx = 0 To DView.Count - 1
				PagCntrlId = Mid(DView(Idx)("Name"), strPrefix.Length + 2)
				strXPath = "DETAIL/Table[PageCtlName='" & PagCntrlId & "']/PageCtlName"
				xmlNod = xmlDoc.SelectSingleNode(strXPath)
				If Not IsNothing(xmlNod) Then
					' Only the first PageCtlCaption next to the matching PageCtlName gets the
					' view's Value.
					xmlNodeList = xmlNod.ParentNode.SelectNodes("PageCtlCaption")
					If xmlNodeList.Count > 0 Then
						xmlNodeList.Item(0).InnerText = DView(Idx)("Value")
					End If
				End If
			Next
		Catch

			Throw

		End Try

	End Sub

	Private Sub ProcChildMenu(ByVal StrToolTxt As String)
		'------------------------------------------------------------
		'Done For Displaying the Child Menu 
		'------------------------------------------------------------
		Try
			Dim dsChilddetl As New DataSet
			Dim intloop, i As Integer
			Dim Parent As DataRelation
			Dim StrMenuId As String
			Dim strMenuXml As String
			Dim xmlMenu As New XmlDocument
			If Request.QueryString("MID") <> "" Then
				StrMenuId = Request.QueryString("MID")
			Else
				StrMenuId = FnRetPageHdnVal(HdnPageQryStrVal.Value, 1)
			End If
			' The first argument joins user id, screen, today's date, two spaces and the time
			' of day, so each call gets its own key.
			dsChilddetl = ObjOmMgr.FnGetChildMnuDetl(Session("evUsrId") + FnRetPageHdnVal(HdnPageQryStrVal.Value, 2) + FnDateTimeStamp(Global_asax.DateFormat), StrToolTxt, Session("evUsrId"), StrMenuId, Session("evJobRole"))
			dsChilddetl.DataSetName = "menubars"
			If dsChilddetl.Tables.Count > 0 Then
				dsChilddetl.Tables(0).TableName = "menus"
				' A first column named Exit means no menu for this user and action. The menu
				' is hidden.
				If dsChilddetl.Tables(0).Columns(0).ColumnName = "Exit" Then
					Xml2.Visible = False
					Exit Sub
				End If
			End If
			If dsChilddetl.Tables.Count > 1 Then
				If dsChilddetl.Tables(1).Rows.Count = 0 Then
					Xml2.Visible = False
					Exit Sub
				End If
				dsChilddetl.Tables(1).TableName = "items"
				' This relation joins column 0 of both tables, and the constraint it creates
				' needs unique values in the parent column. The loop below renames table 1 to
				' "items1".
				Parent = New DataRelation("items", dsChilddetl.Tables(0).Columns(0), dsChilddetl.Tables(1).Columns(0), True)
				dsChilddetl.Relations.Add(Parent)
				Parent.Nested = True
			End If

			For intloop = 1 To dsChilddetl.Tables.Count - 1
				dsChilddetl.Tables(intloop).TableName = "items" & intloop
				If intloop + 1 <= dsChilddetl.Tables.Count - 1 Then
					' Deeper levels join column 1 of the parent to column 0 of the child.
					' Nested relations make GetXml write each child inside its parent row, and
					' duplicate parent values throw when the constraint is built.
					Parent = New DataRelation("items" & intloop, dsChilddetl.Tables(intloop).Columns(1), dsChilddetl.Tables(intloop + 1).Columns(0), True)
					dsChilddetl.Relations.Add(Parent)
					Parent.Nested = True
				End If
			Next

			strMenuXml = dsChilddetl.GetXml
			If dsChilddetl.Tables.Count > 1 Then
				For i = 1 To dsChilddetl.Tables.Count - 1
					' Every level is renamed back to a plain <items> tag. For example, with
					' three tables the output is menus, items, items, so the menu XML has one
					' element name at each depth.
					strMenuXml = Replace(strMenuXml, "<items" & i & ">", "<items>")
					strMenuXml = Replace(strMenuXml, "</items" & i & ">", "</items>")
				Next
			End If
			' With no tables returned, Xml2 keeps whatever visibility it already had.
			If dsChilddetl.Tables.Count > 0 Then
				xmlMenu.LoadXml(strMenuXml)
				Xml2.Document = xmlMenu
				Xml2.Visible = True
			End If

		Catch
			Throw
		End Try
	End Sub
	Private Sub ProcGenerateRpt(ByVal StrReportPath As String)
		'Description:Actions to be taken for GENERATERPT type of action is to be taken 
		Try
			Dim strClientJS As String

			' The path is placed inside a single-quoted JavaScript string, so each backslash
			' is doubled. C:\r\a.pdf becomes C:\\r\\a.pdf, and the browser reads back the
			' original path.
			StrReportPath = StrReportPath.Replace("\", "\\") 'This to append the slash properly

			strClientJS = "<script language='javascript'>window.open('" & StrReportPath & "','OpenReport','width=450,height=400,menubar=yes,resizable=yes,status=no,location=no,titlebar=no,scrollbars=yes,modal=yes')</script>"
			RegisterStartupScript("OpenReport", strClientJS)

		Catch
			Throw
		End Try
	End Sub
	Private Sub ProcAsgnValToCaptn(ByRef xmlDoc As XmlDocument)
		Try
			Dim MenuId As String
			MenuId = FnRetPageHdnVal(HdnPageQryStrVal.Value, 1)

			' Each caption is made from the English default, the control name and the resource
			' entry for the user's language. The resource key is field 1 of the hidden query
			' value, then "_" and the field name.
			LTXTPGCaption.Text = FnAsgnCaptn(xmlDoc, "Account Enquiry", "PGCaption", objTdll.FNReadResource(MenuId & "_PGCaption", strlang, "CAPTION"))
			LCBOPurpose.Text = FnAsgnCaptn(xmlDoc, "Purpose", "Purpose", objTdll.FNReadResource(MenuId & "_Purpose", strlang, "CAPTION"))
			LTXTAccountId.Text = FnAsgnCaptn(xmlDoc, "Account Id", "AccountId", objTdll.FNReadResource(MenuId & "_AccountId", strlang, "CAPTION"))
			LTXTBranchId.Text = FnAsgnCaptn(xmlDoc, "Branch Id", "BranchId", objTdll.FNReadResource(MenuId & "_BranchId", strlang, "CAPTION"))
			LTXTProductId.Text = FnAsgnCaptn(xmlDoc, "Product Id", "ProductId", objTdll.FNReadResource(MenuId & "_ProductId", strlang, "CAPTION"))
		Catch
			Throw
		End Try

	End Sub
	#End Region
End Class
