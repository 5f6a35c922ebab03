' Handles the toolbar actions and caption setup for a staff transfer detail entry page. Most
' action handlers follow one pattern. They call a data-layer function and treat a return of "-1"
' as the go-ahead; any other value sends the user to the message page using the trimmed ToolTxt.
' On the go-ahead path they reload controls from the dataset with FnRetriveFromDs, prefix
' HdnDynTlBrChange with ToolTxt and "#", and set the ViewState flags ClrKeyFlds and ClrNonKeyFlds,
' which ProcClearAction reads later. Client behaviour such as focus, toolbar rebuild, report
' window and task chains is emitted as startup scripts under fixed keys. The menu and caption code
' builds XML that the page renders.
Imports System.Data
Imports System.Web.UI.Page
Imports System.Configuration
Imports System.Xml
Imports OM_CustInfo.OM_eventCollector
Imports OM_CustInfo.OM_eventDispatcher
Imports OM_CustInfo.OM_eventArgs

Partial Public Class UL_TransferDetl_Add
    Inherits System.Web.UI.Page
    'Declaration of variable declare define in page 

    '***********************************************************************************		
    '*     	ProcAsgnEntValues IS USED TO ASSIGN VALUES TO STORAGE CLASS OBJECT 
    '***********************************************************************************	

    Private Sub ProcAsgnEntValues()
        Try
            ' Each value is pulled by position from the packed HdnPageQryStrVal string, and the
            ' enumQueryStrLoc member chooses the slot.
            HdnMenuID.Value = FnRetPageHdnVal(HdnPageQryStrVal.Value, enumQueryStrLoc.MenuId)
            HdnScreenID.Value = FnRetPageHdnVal(HdnPageQryStrVal.Value, enumQueryStrLoc.UiID)
            tdMenuPath.InnerText = FnRetPageHdnVal(HdnPageQryStrVal.Value, enumQueryStrLoc.menupath)
            ' A missing Session entry comes back as Nothing, which & treats as an empty string, so
            ' an absent bank or branch leaves just "-" instead of raising an error.
            tdBankName.InnerText = Session("evBnkName") & "-" & Session("evBrName")
            LBLCmpName.Text = Session("evCmpName")
            tdPrdDesc.InnerText = Session("evPrdDesc")
            sbUsrPnl.InnerText = Session("evUsrId") & "[" & Session("evJobRole") & "]"
        Catch
            ' Rethrows with the original stack trace; the Try block adds no handling of its own,
            ' and the same holds for every Try/Catch below.
            Throw
        End Try
    End Sub
    '^^End of procedure 

    '***********************************************************************************		
    '*		ProcDraftAction IS USED TO SAVE DATA AS DRAFT
    '***********************************************************************************	

    Private Sub ProcDraftAction()
        Try
            Dim retval As Object
            ' The result is late-bound Object compared with the string "-1"; only that exact value
            ' counts as success.
            retval = FnSaveValues()
            If Not (retval = "-1") Then
                ' Failure path: the message page gets the current toolbar code and False, and
                ' controls are left unchanged.
                FnShowMsgPage(ToolTxt.Value.Trim, False)
            Else
                FnRetriveFromDs()
                ' Accumulates the toolbar history in front of what is already there; with ToolTxt
                ' "A" and a previous value "X", the result is "A#X".
                HdnDynTlBrChange.Value = ToolTxt.Value & "#" & HdnDynTlBrChange.Value
                ' Both flags True means the next ProcClearAction empties both key and non-key
                ' controls after the save.
                ViewState.Item("ClrKeyFlds") = True
                ViewState.Item("ClrNonKeyFlds") = True
                ' HdnErrMsgTxt is set to "-1" before the success message is shown, as on every
                ' other success path that calls FnShowMsgPage with True.
                HdnErrMsgTxt.Value = "-1"
                ' The draft path passes "F"; the approve, reject, confirm, execute and delete
                ' paths pass "AP", "R", "CN", "E" and "D" instead.
                FnShowMsgPage("F", True)
            End If
        Catch
            Throw
        End Try
    End Sub
    '^^End of procedure 

    '***********************************************************************************		
    '*		ProcGetHistoryAction IS USED TO GET HISTORY DATA FROM TABLES
    '***********************************************************************************	

    Private Sub ProcGetHistoryAction()
        Try
            Dim retval As Object
            retval = FnGetHistoryValues()
            ' Exit Sub stops here so that a failed fetch never overwrites the controls with stale
            ' dataset values.
            If Not (retval = "-1") Then
                FnShowMsgPage(ToolTxt.Value.Trim, False)
                Exit Sub
            End If
            FnRetriveFromDs()
            HdnDynTlBrChange.Value = ToolTxt.Value & "#" & HdnDynTlBrChange.Value
            ' Both flags False keep the loaded history visible through a later clear.
            ViewState.Item("ClrKeyFlds") = False
            ViewState.Item("ClrNonKeyFlds") = False
            ' Unlike the draft and edit paths, the first argument is False here, so history is
            ' shown with different non-key field handling than editable retrieval.
            FnShowNonKeyFlds(False, True)
            FnEnableBtnCtls(True)
            ' Registers the "focus" startup script, which also stops ProcClearAction from moving
            ' focus to its default control in the same request.
            SetFocus("txtGetIt")
        Catch
            Throw
        End Try
    End Sub
    '^^End of procedure 

    '***********************************************************************************		
    '*		ProcGetDraftAction IS USED TO RETRIVE
    '***********************************************************************************	

    Private Sub ProcGetDraftAction()
        Try
            Dim retval As Object
            retval = FnGetDraftValues()
            If Not (retval = "-1") Then
                FnShowMsgPage(ToolTxt.Value.Trim, False)
                Exit Sub
            End If
            FnRetriveFromDs()
            HdnDynTlBrChange.Value = ToolTxt.Value & "#" & HdnDynTlBrChange.Value
            ViewState.Item("ClrKeyFlds") = False
            ViewState.Item("ClrNonKeyFlds") = False
            ' Same as the history fetch, except the first argument to FnShowNonKeyFlds is True.
            FnShowNonKeyFlds(True, True)
            FnEnableBtnCtls(True)
        Catch
            Throw
        End Try
    End Sub
    ''^^End of procedure 

    '***********************************************************************************		
    '*		ProcGetUnauthorised IS USED TO RETRIVE
    '***********************************************************************************	
    Private Sub ProcGetUnauthorised()
        Try
            Dim retval As Object
            retval = FnGetUnauthorised()
            If Not (retval = "-1") Then
                FnShowMsgPage(ToolTxt.Value.Trim, False)
                Exit Sub
            End If
            FnRetriveFromDs()
            HdnDynTlBrChange.Value = ToolTxt.Value & "#" & HdnDynTlBrChange.Value
            ViewState.Item("ClrKeyFlds") = False
            ViewState.Item("ClrNonKeyFlds") = False
            ' Key and sub-key controls are disabled but buttons stay enabled, so an unauthorised
            ' record can be acted on without its identity being edited.
            FnShowNonKeyFlds(False, False)
            FnEnableKeyCtls(False)
            FnEnableSubKeyCtls(False)
            FnEnableBtnCtls(True)
            SetFocus("txtGetIt")
        Catch
            Throw
        End Try
    End Sub
    '***********************************************************************************		
    '*		ProcApprovalAction IS USED TO Approval 
    '***********************************************************************************	
    Private Sub ProcApprovalAction()
        Try
            Dim retval As Object
            ' Approval, rejection and confirmation share FnSaveValues with the draft action; only
            ' the code passed to FnShowMsgPage on success differs.
            retval = FnSaveValues()
            If Not (retval = "-1") Then
                FnShowMsgPage(ToolTxt.Value.Trim, False)
            Else
                FnRetriveFromDs()
                HdnDynTlBrChange.Value = ToolTxt.Value & "#" & HdnDynTlBrChange.Value
                ViewState.Item("ClrKeyFlds") = True
                ViewState.Item("ClrNonKeyFlds") = True
                HdnErrMsgTxt.Value = "-1"
                FnShowMsgPage("AP", True)
            End If
        Catch
            Throw
        End Try
    End Sub
    ''^^End of procedure 

    '***********************************************************************************		
    '*		ProcRejectAction IS USED TO Reject
    '***********************************************************************************	

    Private Sub ProcRejectAction()
        Try
            Dim retval As Object
            retval = FnSaveValues()
            If Not (retval = "-1") Then
                FnShowMsgPage(ToolTxt.Value.Trim, False)
            Else
                FnRetriveFromDs()
                HdnDynTlBrChange.Value = ToolTxt.Value & "#" & HdnDynTlBrChange.Value
                ViewState.Item("ClrKeyFlds") = True
                ViewState.Item("ClrNonKeyFlds") = True
                HdnErrMsgTxt.Value = "-1"
                FnShowMsgPage("R", True)
            End If
        Catch
            Throw
        End Try
    End Sub
    '^^End of procedure 

    '***********************************************************************************		
    '*		ProcConfirmAction IS USED TO CONFIRM 
    '***********************************************************************************	

    Private Sub ProcConfirmAction()
        Try
            Dim retval As Object
            retval = FnSaveValues()
            If Not (retval = "-1") Then
                FnShowMsgPage(ToolTxt.Value.Trim, False)
            Else
                FnRetriveFromDs()
                HdnDynTlBrChange.Value = ToolTxt.Value & "#" & HdnDynTlBrChange.Value
                ViewState.Item("ClrKeyFlds") = True
                ViewState.Item("ClrNonKeyFlds") = True
                HdnErrMsgTxt.Value = "-1"
                FnShowMsgPage("CN", True)
            End If
        Catch
            Throw
        End Try
    End Sub
    '^^End of procedure 

    '***********************************************************************************		
    '*		ProcExecuteAction IS USED TO UPDATE 
    '***********************************************************************************	

    Private Sub ProcExecuteAction()
        Try
            Dim retval As Object
            ' On success this path neither reloads the controls nor touches the clear flags or the
            ' toolbar history, unlike the save-based actions.
            retval = FnExecuteValues()
            If Not (retval = "-1") Then
                FnShowMsgPage(ToolTxt.Value.Trim, False)
            Else
                HdnErrMsgTxt.Value = "-1"
                FnShowMsgPage("E", True)
            End If
        Catch
            Throw
        End Try
    End Sub
    '^^End of procedure 

    '***********************************************************************************		
    '*		ProcPrintAction IS USED TO  REPORTS GENRATE
    '***********************************************************************************	

    Private Sub ProcPrintAction()
        Try
            Dim retval As Object
            retval = FnPrintValues()
            If Not (retval = "-1") Then
                FnShowMsgPage(ToolTxt.Value.Trim, False)
            Else
                Dim drCntlDef As DataRow
                ' Requires TBLCONTROLDEF to hold at least one row; if it does not, the exception
                ' from Rows(0) propagates through the Throw below.
                drCntlDef = dsFlds.Tables("TBLCONTROLDEF").Rows(0)
                ' The row's URL column becomes the report address that the browser opens.
                ProcGenerateRpt(drCntlDef("URL"))
                drCntlDef = Nothing
                ' Focus is set by the first-control routine, not by SetFocus, so no "focus" script
                ' key is consumed here.
                FnFocusToFirstCtl()
            End If
        Catch
            Throw
        End Try
    End Sub

    '***********************************************************************************		
    '*		ProcDeleteAction IS USED TO DeletE MODE
    '***********************************************************************************	

    Private Sub ProcDeleteAction()
        Try
            Dim retval As Object
            retval = FnDeleteValues()
            If Not (retval = "-1") Then
                FnShowMsgPage(ToolTxt.Value.Trim, False)
            Else
                ' The clear flags are not set here, so whatever the previous action left in
                ' ViewState decides what ProcClearAction clears afterwards.
                FnRetriveFromDs()
                HdnDynTlBrChange.Value = ToolTxt.Value & "#" & HdnDynTlBrChange.Value
                HdnErrMsgTxt.Value = "-1"
                FnShowMsgPage("D", True)
            End If
        Catch
            Throw
        End Try
    End Sub
    ''^^End of procedure 


    '***********************************************************************************		
    '*		ProcCancelAction IS USED TO CANCEL AND CLEAR THE SCREEN
    '***********************************************************************************		

    Private Sub ProcCancelAction()
        Try

            'Changes For Going to Null status on Back on Cancel button
            If IsChildPage = False Then
                ' Parent-frame controls are cleared only when this page is not running as a child
                ' page.
                FnClearParentFrmCtls()
                FnClearParentFrmKeyCtls()
            End If

            ' The status bar text is blanked here, and the matching stored columns are blanked
            ' just below, so the display and the data agree.
            sbRecStatus.InnerText = ""
            sbRecModifiedStatus.InnerText = ""
            sbModifiedBy.InnerText = ""
            sbModifiedDate.InnerText = ""
            ' Passing False with an empty value resets the stored record status; a later
            ' FnRtnColValue check (such as the edit path's modified-status test) then finds no
            ' "Y".
            FnChangeColValues("evRecStatus", "", False)
            FnChangeColValues("evRecModifiedStatus", "", False)
            FnChangeColValues("evModifiedBy", "", False)
            FnChangeColValues("evModifiedDate", "", False)
            ' Hides the rendered child menu built by ProcChildMenu.
            Xml2.Visible = False

            ' Both flags True and no pending focus target, so the next clear starts from a blank
            ' screen.
            ViewState.Item("ClrKeyFlds") = True
            ViewState.Item("ClrNonKeyFlds") = True
            ViewState.Item("FocusToCtrl") = Nothing

            'Setting Parent ToolTxt for Menu Items on Cancel clearing
            Session.Item(FnRetPageHdnVal(HdnPageQryStrVal.Value, 2) & "PrntTlBarAXN") = Nothing

            'Changes For Going to Null status on Back on Cancel button
            ViewState.Item("OMTaskGroup") = Nothing
            ' Blanks the stored task name alongside the OMTaskGroup entry removed from ViewState.
            FnChangeColValues("evTaskName", "", False)
            ' Order matters: non-key controls are cleared, then the dataset, then the key
            ' controls, and only then are non-key fields shown again in their empty state.
            FnClearCtls()
            FnClearDataset()
            FnClearKeyCtls()
            FnShowNonKeyFlds(False, True)

        Catch
            Throw
        End Try
    End Sub
    '^^End of procedure 

    '***********************************************************************************		
    '*			ProcClearAction IS USED TO CLEAR VALUES
    '***********************************************************************************			

    Private Sub ProcClearAction()
        Try
            ' An unset flag is Nothing, and Nothing = True evaluates to False, so a group whose
            ' flag was never set is left untouched.
            If ViewState.Item("ClrKeyFlds") = True Then
                FnClearKeyCtls()
                If IsChildPage = False Then FnClearParentFrmKeyCtls()
                ' Skips the default focus when a "focus" script was already registered in this
                ' request, so an explicit SetFocus wins.
                If Not IsStartupScriptRegistered("focus") Then FnFocusToFirstKCtl()
            End If
            If ViewState.Item("ClrNonKeyFlds") = True Then
                FnClearCtls()
                If IsChildPage = False Then FnClearParentFrmCtls()
                If Not IsStartupScriptRegistered("focus") Then FnFocusToFirstCtl()
            End If
            ' The dataset is cleared whatever the flags say.
            FnClearDataset()
        Catch
            Throw
        End Try
    End Sub
    ''^^End of procedure 

    '***********************************************************************************		
    '*		ProcEditAction IS USED TO RETRIVE DATA FOR EDITING
    '***********************************************************************************	

    Private Sub ProcEditAction()
        Try
            Dim retval As Object
            retval = FnRetValues()
            If Not (retval = "-1") Then
                FnShowMsgPage(ToolTxt.Value.Trim, False)
                Exit Sub
            End If
            FnRetriveFromDs()
            ' A modified record inserts an extra "D|Y:" segment after the separator; with ToolTxt
            ' "M" and a previous value "Z", the result is "M#D|Y:Z".
            If (FnRtnColValue("evRecModifiedStatus") = "Y") Then
                HdnDynTlBrChange.Value = ToolTxt.Value & "#D|Y:" & HdnDynTlBrChange.Value
            Else
                HdnDynTlBrChange.Value = ToolTxt.Value & "#" & HdnDynTlBrChange.Value
            End If
            ViewState.Item("ClrKeyFlds") = False
            ViewState.Item("ClrNonKeyFlds") = False
            FnShowNonKeyFlds(True, True)
            FnEnableBtnCtls(True)
            ' Controls are disabled after the buttons are enabled, which leaves the record
            ' read-only while the toolbar buttons still work.
            If (HDNDisableAll.Value = "Y") Then
                FnEnableCtls(False)
                FnEnableSubCtls(False)
            End If
        Catch
            Throw
        End Try
    End Sub
    '^^End of procedure 

    '***********************************************************************************		
    '*			ProcAddAction USED TO ADD VALUES IN TABLES
    '***********************************************************************************				
    Private Sub ProcAddAction()
        Try
            Dim retval As Object
            retval = FnRetValues()
            If Not (retval = "-1") Then
                FnShowMsgPage(ToolTxt.Value.Trim, False)
                Exit Sub
            End If
            ' Clearing happens before FnRetriveFromDs, so only values supplied by the dataset
            ' remain in the controls.
            If Not IsChildPage Then FnClearParentFrmCtls()
            FnClearCtls()
            FnRetriveFromDs()
            HdnDynTlBrChange.Value = ToolTxt.Value & "#" & HdnDynTlBrChange.Value
            ' Keys survive the next clear while non-key fields are emptied, ready for another
            ' entry under the same key.
            ViewState.Item("ClrKeyFlds") = False
            ViewState.Item("ClrNonKeyFlds") = True
            FnShowNonKeyFlds(True, True)
            FnEnableBtnCtls(True)
        Catch
            Throw
        End Try
    End Sub
    ''^^End of procedure 


    '***********************************************************************************		
    '*			ProcMainPgOpenAction USED TO OPEN PAGE SUBMENU
    '***********************************************************************************					


    Private Sub ProcMainPgOpenAction()
        Try
            Dim strMenuId As String
            Dim strScrId As String
            Dim strMenuName As String
            Dim strTaskName As String
            Dim retval As Object
            strMenuId = FnRetPageHdnVal(HdnPageQryStrVal.Value, enumQueryStrLoc.MenuId)
            strScrId = FnRetPageHdnVal(HdnPageQryStrVal.Value, enumQueryStrLoc.UiID)
            strMenuName = FnRetPageHdnVal(HdnPageQryStrVal.Value, enumQueryStrLoc.menupath)
            strTaskName = FnRetPageHdnVal(HdnPageQryStrVal.Value, enumQueryStrLoc.TaskName)
            ' On failure the child-menu flag is set to "N"; on success it is set to "Y" before the
            ' page switches to view mode.
            retval = FnRetValues()
            If Not (retval = "-1") Then
                FnShowMsgPage(ToolTxt.Value.Trim, False)
                ViewState.Item("DoLdCMenu") = "N"
                Exit Sub
            End If
            ' The entity columns and the dataset fields are copied into storage and Session before
            ' the view-mode display reads them.
            AsgnEntColintoStorage()
            AsgnDsfldsintoSession()
            ViewState.Item("DoLdCMenu") = "Y"
            ProcViewPgOpenAction()
        Catch
            Throw
        End Try
    End Sub
    ''^^End of procedure 

    '***********************************************************************************		
    '*     ProcViewPgOpenAction IS USED FOR ENABLE DISABLE START 
    '***********************************************************************************		
    Private Sub ProcViewPgOpenAction()
        Try
            ' Forces the toolbar code to "V" before the toolbar script is built and before the
            ' history prefix, so HdnDynTlBrChange gains "V#".
            ToolTxt.Value = "V"
            FnChangeToPreTBAction()
            FnRetriveFromDs()
            HdnDynTlBrChange.Value = ToolTxt.Value & "#" & HdnDynTlBrChange.Value
            ViewState.Item("ClrKeyFlds") = False
            ViewState.Item("ClrNonKeyFlds") = False
            FnShowNonKeyFlds(True, False)
            ' View mode disables controls and sub-controls but keeps the buttons enabled.
            FnEnableCtls(False)
            FnEnableSubCtls(False)
            FnEnableBtnCtls(True)
            SetFocus("txtGetIt")
        Catch
            Throw
        End Try
    End Sub
    ''^^End of procedure 

    '***********************************************************************************		
    '*  	"FnChangeToPreTBAction" IS USED TO CURRENT WORKING VIEW 	
    '***********************************************************************************		

    Private Sub FnChangeToPreTBAction()
        Try
            Dim strScript As String
            Dim strScrTyp As String
            ' A non-empty ScrType in ViewState wins. An empty string compares equal to Nothing in
            ' VB, so it falls through to the child-page test, which gives "Y" or "N".
            If ViewState.Item("ScrType") <> Nothing Then
                strScrTyp = ViewState.Item("ScrType")
            ElseIf blnHasChildPage Then
                strScrTyp = "Y"
            Else
                strScrTyp = "N"
            End If
            HdnScrType.Value = Trim(strScrTyp)
            ' The script calls Build and fnChangeTBBtn on the client-side objTB object, so that
            ' object must exist on the rendered page.
            strScript = "<SCRIPT language='javascript'>" & "objTB.Build('" & Trim(strScrTyp) & "');" & "objTB.fnChangeTBBtn('" & Trim(strScrTyp) & "');" & "</SCRIPT>"
            ' Uses a fixed key, so only the first registration in a request is emitted.
            RegisterStartupScript("ChangeToPreTBAction", strScript)
        Catch
            Throw
        End Try
    End Sub
    ''^^End of procedure 

    '***********************************************************************************		
    '*     SetFocus IS USED FOR FOCUS REGISTER 
    '***********************************************************************************		
    Private Sub SetFocus(ByVal ctrl As String)
        Try
            Dim strScript As String
            ' The control id is inserted as given, so it must be the element's client-side id;
            ' focus is attempted only when the element is not disabled.
            strScript = "<SCRIPT language='javascript'>" & "if (document.getElementById('" & ctrl & "').disabled == false)" & "{document.getElementById('" & ctrl & "').focus()}" & ";</SCRIPT>"

            ' The key "focus" is the same one that ProcClearAction tests before choosing a default
            ' focus.
            RegisterStartupScript("focus", strScript)
        Catch
            Throw
        End Try
    End Sub

    '------------------------------------------------------------------------------------------------------------------
    '* Procedure Name    : ProcRegStartOMTask
    '* Procedure Purpose : To register start up script for starting OM task chain 
    '------------------------------------------------------------------------------------------------------------------
    Private Sub ProcRegStartOMTask(ByVal strTaskGroup As String, Optional ByVal IsFromPB As Boolean = False)
        Try
            Dim strScript As String
            ' strTaskGroup is inserted as raw script text between the script tags.
            strScript = "<SCRIPT language='javascript'>" & strTaskGroup & "</SCRIPT>"
            ' Two separate keys let a normal task chain and a default one both be registered in
            ' the same request.
            If Not IsFromPB Then
                RegisterStartupScript("OMTask", strScript)
            Else
                RegisterStartupScript("DefaultOMTask", strScript)
            End If
        Catch
            Throw
        End Try
    End Sub
    '^^End of procedure

    Private Sub ProcClearOMTaskDS(ByRef dsFlds As DataSet)
        Try
            Dim LngCnt As Integer
            Dim drCntlDef As DataRow
            ' Blanks the control-state columns of every row in TBLOMTASK; the table must exist,
            ' and an empty table leaves the loop with nothing to do.
            For LngCnt = 0 To dsFlds.Tables("TBLOMTASK").Rows.Count - 1
                drCntlDef = dsFlds.Tables("TBLOMTASK").Rows(LngCnt)
                drCntlDef.Item("CTLID") = ""
                drCntlDef.Item("ENABLE") = ""
                drCntlDef.Item("VISIBLE") = ""
                drCntlDef.Item("READONLY") = ""
                drCntlDef.Item("ROWHIDE") = ""
                drCntlDef.Item("CLEARCTL") = ""
                drCntlDef.Item("FOCUSTOCTRL") = ""
                drCntlDef = Nothing
            Next
        Catch
            Throw
        End Try
    End Sub
    '^^End of procedure 


    Private Sub ProcAsgnCaptn(ByRef xmlDoc As XmlDocument, ByVal DView As DataView)
        ' The prefix comes from slot 1 of the packed query values and is read outside the Try
        ' block.
        Dim Prefix As String = FnRetPageHdnVal(HdnPageQryStrVal.Value, 1)
        Try
            Dim idx As Integer
            Dim nlNodes As XmlNodeList
            Dim IfNode As XmlNode
            Dim strSrchString As String
            For idx = 0 To DView.Count - 1
                ' Mid skips the prefix plus one separator character; with prefix "ABC" and Name
                ' "ABC_EmpNo", it starts at position 5 and yields "EmpNo". That name is then
                ' looked up in DETAIL/Table.
                strSrchString = "DETAIL/Table[PageCtlName='" & Mid(DView(idx)("Name"), Prefix.Length + 2) & "']/PageCtlName"
                IfNode = xmlDoc.SelectSingleNode(strSrchString)
                If Not IsNothing(IfNode) Then
                    nlNodes = IfNode.ParentNode.SelectNodes("PageCtlCaption")
                    ' Only the first PageCtlCaption under the matched Table node is overwritten;
                    ' if there is none, the row is skipped.
                    If nlNodes.Count > 0 Then
                        nlNodes.Item(0).InnerText = DView(idx)("Value")
                    End If
                End If
            Next
        Catch
            Throw
        End Try
    End Sub
    '^^End of procedure 

    '***********************************************************************************		
    '*     	ProcChildMenu IS USED FOR DYNAMICALLY CREATION OF MENU 
    '***********************************************************************************			
    Private Sub ProcChildMenu(ByVal StrToolTxt As String)

        Try
            Dim drRelation As System.Data.DataRelation
            Dim dsMain As New System.Data.DataSet
            Dim intCntr As Integer, intChildCount As Integer
            Dim strMenuID As String, XmlMain As String
            Dim xmlDoc As New System.Xml.XmlDocument

            ' A missing MID parameter comes back as Nothing, which equals "" in this comparison,
            ' so the code falls back to slot 1 of the packed values.
            If Request.QueryString("MID") <> "" Then
                strMenuID = Request.QueryString("MID")
            Else
                strMenuID = FnRetPageHdnVal(HdnPageQryStrVal.Value, 1)
            End If

            ' The first argument joins the user id, slot 2 of the packed values and a timestamp in
            ' the configured date format.
            dsMain = ObjOmMgr.FnGetChildMnuDetl( _
                                            Session("evUsrId") + FnRetPageHdnVal(HdnPageQryStrVal.Value, 2) + FnDateTimeStamp(Global_asax.DateFormat), _
                                            StrToolTxt, _
                                            Session("evUsrId"), _
                                            strMenuID, _
                                            Session("evJobRole"))

            ' The dataset name becomes the root element of the XML produced by GetXml.
            dsMain.DataSetName = "menubars"
            If dsMain.Tables.Count > 0 Then
                dsMain.Tables(0).TableName = "menus"
                ' A first column named "Exit" is treated as a signal that there is no menu, so the
                ' menu is hidden and nothing is built.
                If (dsMain.Tables(0).Columns(0).ColumnName = "Exit") Then
                    Xml2.Visible = False
                    Exit Sub
                End If
            End If

            If dsMain.Tables.Count > 1 Then
                If dsMain.Tables(1).Rows.Count = 0 Then
                    Xml2.Visible = False
                    Exit Sub
                End If
                dsMain.Tables(1).TableName = "items"
                ' Links the first columns of the top two tables and nests child rows in the XML.
                ' The True argument also creates constraints, so duplicate parent keys raise an
                ' error.
                drRelation = New Data.DataRelation("items", dsMain.Tables(0).Columns(0), dsMain.Tables(1).Columns(0), True)
                dsMain.Relations.Add(drRelation)
                drRelation.Nested = True
            End If

            intChildCount = dsMain.Tables.Count - 1
            ' Each level i is linked by its second column to the first column of level i+1. With
            ' three tables, the relations are "items" (menus to items1) and "items1" (items1 to
            ' items2). Table 1 loses the name "items" here and becomes "items1".
            For intCntr = 1 To intChildCount
                dsMain.Tables(intCntr).TableName = "items" & intCntr
                If (intCntr + 1) <= (dsMain.Tables.Count - 1) Then
                    drRelation = New Data.DataRelation("items" & intCntr, dsMain.Tables(intCntr).Columns(1), dsMain.Tables(intCntr + 1).Columns(0), True)
                    dsMain.Relations.Add(drRelation)
                    drRelation.Nested = True
                End If
            Next

            XmlMain = dsMain.GetXml
            'Corrects Child Menu Strucure in Menu Bar xml
            'This section of code needs to be executed only when there is a Childmenu level further

            If dsMain.Tables.Count > 1 Then
                intChildCount = dsMain.Tables.Count - 1
                For intCntr = 1 To intChildCount
                    ' Renames every numbered level element to plain items, so all depths share one
                    ' element name in the menu XML.
                    XmlMain = Replace(XmlMain, "<items" & intCntr & ">", "<items>")
                    XmlMain = Replace(XmlMain, "</items" & intCntr & ">", "</items>")
                Next
            End If

            ' With no tables at all, the menu's visibility is left as it was.
            If (dsMain.Tables.Count > 0) Then
                xmlDoc.LoadXml(XmlMain)
                Xml2.Document = xmlDoc
                Xml2.Visible = True
            End If

        Catch
            Throw
        End Try
    End Sub
    '^^End of Procedure

    '***********************************************************************************		
    '*     	ProcGenerateRpt IS USED FOR REPORT GENRATION 
    '***********************************************************************************	
    Private Sub ProcGenerateRpt(ByVal StrReportPath As String)
        Try
            '^ Replace single backslashes with double backslashes
            StrReportPath = StrReportPath.Replace("\", "\\")
            Dim strScript As String
            ' The path goes inside a JavaScript string, which is why the backslashes were doubled
            ' above. The fixed window name "OpenReport" makes later reports reuse the same browser
            ' window.
            strScript = "<script language='javascript'>window.open('" & StrReportPath & "','OpenReport','width=450,height=400,menubar=yes,resizable=yes,status=no,location=no,titlebar=no,scrollbars=yes,modal=yes')</script>"
            RegisterStartupScript("OpenReport", strScript)
        Catch
            Throw
        End Try
    End Sub
    ''^^End of procedure 

    '***********************************************************************************		
    '* 		"ProcAsgnValToCaptn" USED TO GET CAPTION FROM RESOURCES FILE		
    '***********************************************************************************	
    Private Sub ProcAsgnValToCaptn(ByRef xmlDoc As XmlDocument)
        Try
            Dim Scr_Id As String
            ' The menu id slot is stored in Scr_Id and forms the prefix of every resource key, in
            ' the form Scr_Id & "_" & suffix.
            Scr_Id = FnRetPageHdnVal(HdnPageQryStrVal.Value, enumQueryStrLoc.MenuId) 'Get Menu_Id From HdnPageQryStrVal
            ' For each label, FnAsgnCaptn receives the same document, a default caption, the short
            ' control name and the resource value read for the current strlang, and the label
            ' shows whatever text it returns.
            LTXTPGCaption.Text = FnAsgnCaptn(xmlDoc, "Career Details", "PGCaption", objTdll.FNReadResource(Scr_Id & "_PGCaption", strlang, "CAPTION"))
            LTXTOldBrID.Text = FnAsgnCaptn(xmlDoc, "Branch ID", "OldBrID", objTdll.FNReadResource(Scr_Id & "_OldBrID", strlang, "CAPTION"))
            LTXTDesig.Text = FnAsgnCaptn(xmlDoc, "Designation", "Desig", objTdll.FNReadResource(Scr_Id & "_Desig", strlang, "CAPTION"))
            LTTDToDt_TEXT.Text = FnAsgnCaptn(xmlDoc, "To Date", "ToDt", objTdll.FNReadResource(Scr_Id & "_ToDt", strlang, "CAPTION"))
            LCBOProbation.Text = FnAsgnCaptn(xmlDoc, "Probation", "Probation", objTdll.FNReadResource(Scr_Id & "_Probation", strlang, "CAPTION"))
            LTTCOldBasic.Text = FnAsgnCaptn(xmlDoc, "Current Basic", "OldBasic", objTdll.FNReadResource(Scr_Id & "_OldBasic", strlang, "CAPTION"))
            LTXTOldScal.Text = FnAsgnCaptn(xmlDoc, "Old ScaleID", "OldScal", objTdll.FNReadResource(Scr_Id & "_OldScal", strlang, "CAPTION"))
            LCBOOldHra.Text = FnAsgnCaptn(xmlDoc, "OldBranchHRA(150%)", "OldHra", objTdll.FNReadResource(Scr_Id & "_OldHra", strlang, "CAPTION"))
            LTXTEmpNo.Text = FnAsgnCaptn(xmlDoc, "Employee No", "EmpNo", objTdll.FNReadResource(Scr_Id & "_EmpNo", strlang, "CAPTION"))
            LTXTOptype.Text = FnAsgnCaptn(xmlDoc, "Operation Type", "Optype", objTdll.FNReadResource(Scr_Id & "_Optype", strlang, "CAPTION"))
            LTTDFrmDt_TEXT.Text = FnAsgnCaptn(xmlDoc, "From Date", "FrmDt", objTdll.FNReadResource(Scr_Id & "_FrmDt", strlang, "CAPTION"))
            LTXTNewBrID.Text = FnAsgnCaptn(xmlDoc, "New BranchID", "NewBrID", objTdll.FNReadResource(Scr_Id & "_NewBrID", strlang, "CAPTION"))
            LTXTNewDesig.Text = FnAsgnCaptn(xmlDoc, "New Designation", "NewDesig", objTdll.FNReadResource(Scr_Id & "_NewDesig", strlang, "CAPTION"))
            LTTCNewBasic.Text = FnAsgnCaptn(xmlDoc, "New Basic", "NewBasic", objTdll.FNReadResource(Scr_Id & "_NewBasic", strlang, "CAPTION"))
            LTXTNewScal.Text = FnAsgnCaptn(xmlDoc, "New ScaleID", "NewScal", objTdll.FNReadResource(Scr_Id & "_NewScal", strlang, "CAPTION"))
            LCBONewHra.Text = FnAsgnCaptn(xmlDoc, "NewBranchHra(150%)", "NewHra", objTdll.FNReadResource(Scr_Id & "_NewHra", strlang, "CAPTION"))

        Catch
            Throw
        End Try
    End Sub
    ''^^End of procedure 
End Class
