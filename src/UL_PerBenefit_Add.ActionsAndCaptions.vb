' Runs the server side of each toolbar action on the page and fills the page's captions and child
' menu. Each action method calls a matching save, fetch, delete, execute or print routine and
' compares its result with "-1". On any other value it shows a message keyed by the trimmed tool
' action. On "-1" it refreshes controls from the dataset, prepends the tool action to the
' HdnDynTlBrChange chain, and sets the ClrKeyFlds and ClrNonKeyFlds ViewState flags that
' ProcClearAction later reads to decide what to clear. Client-side focus, toolbar, report and task
' behaviour is sent as startup scripts under fixed keys; each key is emitted once per page, so the
' first registration under a key wins.
#Region "Imports"
Imports System
Imports System.Collections.Generic
Imports System.Web
Imports System.Data
Imports System.Math
Imports System.Web.UI
Imports System.Web.UI.WebControls
Imports System.Web.UI.HtmlControls
Imports TTSXMLHandler
Imports TTSDates
Imports TTSTextFile
Imports TTSDataAccess
Imports System.Data.SqlTypes
Imports System.Text.RegularExpressions
Imports System.Xml
Imports System.Web.Services
Imports WELNONOFRW.FRW
Imports OM_CustInfo
Imports System.Data.OleDb
#End Region

#Region "Class : PageClass.(Add / Modify / View)"
Partial Public Class UL_PerBenefit_Add
    Inherits System.Web.UI.Page
#Region "Object Creation for Other Classes"
#End Region

    Private Sub ProcDraftAction()
        '
        '   (2)...If Add Then
        '          ...Validate
        '          ...Depending on the task insert records into Form or Temp table or any Live table/s
        '          ...Clear all key and non key fields of the page
        '          ...Retrieve record(s) if any and assign to controls  
        '          ...Update change string with change task / agent type and modify date
        '          ...Display authorize message and enable the editability of all the controls 	
        '
        '   (2)...if Modi Then
        '          ...Validate
        '          ...Update Form table / Updated / Status flag on any Live table/s based on the task status
        '          ...Clear all key and non key fields of the page   
        '          ...Retrieve record(s) if any and assign to controls   
        '          ...Update change string with change task / agent type and modify date   
        '          ...Display authorize message and enable the editability of all the controls 
        '
        '   (2)...if Auth Then
        '          ...Validate 
        '          ...Update Live table with status flag and/or update Form / Temp table
        '          ...Clear all key and non key fields of the page   
        '          ...Update change string with change task / agent type and modify date   
        '          ...Display authorize message and enable the editability of all the controls 
        '
        Try

            ' The result is held as Object, so the comparison with "-1" below is late-bound; "-1"
            ' leads to the refresh branch, and any other value keeps the page as it is and shows
            ' the message for the current tool action.
            Dim stRetMsg As Object
            stRetMsg = FnSaveValues()
            If stRetMsg <> "-1" Then
                FnShowMsgPage(ToolTxt.Value.Trim, False)
            Else
                FnRetriveFromDs()
                ' Prepends the tool action and a '#' separator, e.g. ToolTxt "A" and an existing
                ' value "X" give "A#X", so every successful action lengthens this chain.
                HdnDynTlBrChange.Value = ToolTxt.Value & "#" & HdnDynTlBrChange.Value
                ' Setting both flags True makes the later ProcClearAction clear key and non-key
                ' fields after the save.
                ViewState("ClrKeyFlds") = True
                ViewState("ClrNonKeyFlds") = True
                ' HdnErrMsgTxt is set to "-1" before the success message, the same marker the save
                ' routine returns on this path.
                HdnErrMsgTxt.Value = "-1"
                FnShowMsgPage("F", True)
            End If
        Catch
            Throw
        End Try
    End Sub

    Private Sub ProcGetHistoryAction()
        ' (4)...In case of Add/Modify/View/Authorise
        '          ...Retrieve record(s)
        '          ...Separate the change string and assign to controls
        ' (8)...In case of Add/Modify/View/Authorise
        '          ...Update to-be history list BOX in the task bar

        Try
            Dim stRetMsg As Object
            stRetMsg = FnGetHistoryValues()
            If stRetMsg <> "-1" Then
                FnShowMsgPage(ToolTxt.Value.Trim, False)
            Else
                FnRetriveFromDs()   'Fns common to multi task
                HdnDynTlBrChange.Value = ToolTxt.Value & "#" & HdnDynTlBrChange.Value
                ' Both flags are False so the fetched history values stay on screen when
                ' ProcClearAction runs.
                ViewState("ClrKeyFlds") = False
                ViewState("ClrNonKeyFlds") = False
                ' Differs from ProcGetDraftAction only in this first argument being False and in
                ' the focus moved to txtGetIt.
                FnShowNonKeyFlds(False, True)
                FnEnableBtnCtls(True)   'Fns Specific to Getxxx Task
                ' Registers the "focus" script, which also stops ProcClearAction from moving focus
                ' to the first control later in the request.
                SetFocus("txtGetIt")
            End If
        Catch
            Throw
        End Try
    End Sub

    Private Sub ProcGetDraftAction()
        ' (4)...Retrieve record(s)
        '      ...Separate the change string and assign to controls
        ' (5)...In case of Add/Modify/View/Authorise
        '      ...Update to-be history list BOX in the task bar
        Try
            Dim stRetMsg As Object
            stRetMsg = FnGetDraftValues()
            If stRetMsg <> "-1" Then
                FnShowMsgPage(ToolTxt.Value.Trim, False)
            Else
                FnRetriveFromDs()   'Fns common to multi task
                HdnDynTlBrChange.Value = ToolTxt.Value & "#" & HdnDynTlBrChange.Value
                ViewState("ClrKeyFlds") = False
                ViewState("ClrNonKeyFlds") = False
                FnShowNonKeyFlds(True, True)
                FnEnableBtnCtls(True)   'Fns Specific to Getxxx Task
            End If
        Catch
            Throw
        End Try
    End Sub

    ''' <summary>
    ''' Loads unauthorised records and shows them with key and sub-key controls locked, so only the
    ''' buttons and txtGetIt stay usable.
    ''' </summary>
    Private Sub ProcGetUnauthorised()
        Try
            Dim stRetMsg As Object
            stRetMsg = FnGetUnauthorised()
            If stRetMsg <> "-1" Then
                FnShowMsgPage(ToolTxt.Value.Trim, False)
            Else
                FnRetriveFromDs()  'Fns common to multi task
                HdnDynTlBrChange.Value = ToolTxt.Value & "#" & HdnDynTlBrChange.Value
                ViewState("ClrKeyFlds") = False
                ViewState("ClrNonKeyFlds") = False
                ' Both arguments False, unlike the history and draft fetches, which pass True as
                ' the second argument.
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


    ''' <summary>
    ''' Same save-and-reset path as ProcDraftAction, except the success message code is "AP".
    ''' </summary>
    Private Sub ProcApprovalAction()
        Try
            Dim stRetMsg As Object
            stRetMsg = FnSaveValues()
            If stRetMsg <> "-1" Then
                FnShowMsgPage(ToolTxt.Value.Trim, False)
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
        End Try        'AP = Approved
    End Sub

    ''' <summary>
    ''' Same save-and-reset path as ProcDraftAction, with "R" as the success message code.
    ''' </summary>
    Private Sub ProcRejectAction()
        Try
            Dim stRetMsg As Object
            stRetMsg = FnSaveValues()
            If stRetMsg <> "-1" Then
                FnShowMsgPage(ToolTxt.Value.Trim, False)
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

    ''' <summary>
    ''' Same save-and-reset path as ProcDraftAction, with "CN" as the success message code.
    ''' </summary>
    Private Sub ProcConfirmAction()
        Try
            Dim stRetMsg As Object
            stRetMsg = FnSaveValues()
            If stRetMsg <> "-1" Then
                FnShowMsgPage(ToolTxt.Value.Trim, False)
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
        End Try      ' CN = to be confirmed
    End Sub

    ''' <summary>
    ''' Unlike the save actions, success neither reloads controls, extends the toolbar chain nor
    ''' touches the clear flags; only the "E" message is shown.
    ''' </summary>
    Private Sub ProcExecuteAction()
        Try
            Dim stRetMsg As Object
            stRetMsg = FnExecuteValues()
            If stRetMsg <> "-1" Then
                FnShowMsgPage(ToolTxt.Value.Trim, False)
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
            Dim stRetMsg As Object
            stRetMsg = FnPrintValues()
            If stRetMsg <> "-1" Then
                FnShowMsgPage(ToolTxt.Value.Trim, False)
            Else
                Dim drContrlDef As DataRow
                ' The report URL comes from the first row of TBLCONTROLDEF; if that table has no
                ' rows, the exception is rethrown by the Catch below.
                drContrlDef = dsFlds.Tables("TBLCONTROLDEF").Rows(0)
                ProcGenerateRpt(drContrlDef("URL"))
                drContrlDef = Nothing
                FnFocusToFirstCtl()  'Fns Specific to Print Task
            End If
        Catch
            Throw
        End Try
    End Sub
    ''' <summary>
    ''' The clear flags are not set here, so ProcClearAction keeps whatever values the previous
    ''' action left in ViewState.
    ''' </summary>
    Private Sub ProcDeleteAction()
        Try
            Dim stRetMsg As Object
            stRetMsg = FnDeleteValues()
            If stRetMsg <> "-1" Then
                FnShowMsgPage(ToolTxt.Value.Trim, False)
            Else
                FnRetriveFromDs()
                HdnDynTlBrChange.Value = ToolTxt.Value & "#" & HdnDynTlBrChange.Value
                HdnErrMsgTxt.Value = "-1"
                FnShowMsgPage("D", True)
            End If
        Catch
            Throw
        End Try
    End Sub

    ''' <summary>
    ''' Resets the page to a blank state: status bar texts and their stored column values, menu,
    ''' ViewState task data, controls and dataset.
    ''' </summary>
    Private Sub ProcCancelAction()
        Try
            ' Parent-form controls are cleared only when this page is not itself a child page.
            If IsChildPage = False Then
                FnClearParentFrmCtls()  'Fns ALSO common to multi TASK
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
            Xml2.Visible = False    'Fns Group specific to menu
            ViewState("ClrKeyFlds") = True    'Fns Group specific to ViewState
            ViewState("ClrNonKeyFlds") = True
            ViewState("FocusToCtrl") = Nothing
            ' The session key is the screen id followed by "PrntTlBarAXN", e.g. screen id "S01"
            ' gives "S01PrntTlBarAXN", so each screen keeps its own saved parent toolbar action.
            Session(FnRetPageHdnVal(HdnPageQryStrVal.Value, 2) + "PrntTlBarAXN") = Nothing
            ViewState("OMTaskGroup") = Nothing
            FnChangeColValues("evTaskName", "", False)
            FnClearCtls()   'Fns Group specific to controls
            FnClearDataset()  'Fns Group specific to datasets
            FnClearKeyCtls()
            ' Unlike the clearing steps above, this also resets non-key field display, using the
            ' same arguments as ProcGetHistoryAction.
            FnShowNonKeyFlds(False, True)   'Fns specific to multi task
        Catch
            Throw
        End Try
    End Sub
    Private Sub ProcClearAction()
        Try
            'Fns Group specific to ViewState
            If ViewState("ClrKeyFlds") = True Then
                FnClearKeyCtls() 'Fns Common to multi task
                If IsChildPage = False Then
                    FnClearParentFrmKeyCtls()
                End If
                ' A focus script already registered in this request (for example by SetFocus) is
                ' kept; the first key control gets focus only when none exists.
                If Not IsStartupScriptRegistered("focus") Then
                    FnFocusToFirstKCtl()  'Fns Specific to ClearXXXX Task
                End If
            End If
            If ViewState("ClrNonKeyFlds") = True Then
                FnClearCtls() 'Fns Common to multi task
                If IsChildPage = False Then
                    FnClearParentFrmCtls()
                End If
                ' Checked again after the key step, so if that step registered a "focus" script,
                ' focus to the first non-key control is skipped.
                If Not IsStartupScriptRegistered("focus") Then
                    FnFocusToFirstCtl()  'Fns Specific to ClearXXXX Task
                End If
            End If
            ' The dataset is cleared on every call, whatever the two flags hold.
            FnClearDataset()   'Fns Group specific to datasets
        Catch
            Throw
        End Try

    End Sub
    Private Sub ProcEditAction()
        Try
            Dim stRetMsg As Object
            stRetMsg = FnRetValues()
            If stRetMsg <> "-1" Then
                FnShowMsgPage(ToolTxt.Value.Trim, False)
            Else
                FnRetriveFromDs()
                ' A record flagged as modified adds "D|Y:" after the separator, e.g. ToolTxt "M"
                ' and existing "X" give "M#D|Y:X"; otherwise the result is "M#X".
                If FnRtnColValue("evRecModifiedStatus") = "Y" Then
                    HdnDynTlBrChange.Value = ToolTxt.Value & "#D|Y:" & HdnDynTlBrChange.Value
                Else
                    HdnDynTlBrChange.Value = ToolTxt.Value & "#" & HdnDynTlBrChange.Value
                End If
                ViewState("ClrKeyFlds") = False
                ViewState("ClrNonKeyFlds") = False
                FnShowNonKeyFlds(True, True)
                FnEnableBtnCtls(True)
                ' Runs after the editable setup above, so a "Y" in HDNDisableAll overrides it and
                ' leaves every main and sub control disabled.
                If HDNDisableAll.Value = "Y" Then
                    FnEnableCtls(False)
                    FnEnableSubCtls(False)
                End If
            End If
        Catch
            Throw
        End Try


    End Sub
    Private Sub ProcAddAction()
        Try
            Dim stRetMsg As Object
            stRetMsg = FnRetValues()
            If stRetMsg <> "-1" Then
                FnShowMsgPage(ToolTxt.Value.Trim, False)
            Else
                ' Existing values are cleared before FnRetriveFromDs, so only values held in the
                ' dataset reach the new record's controls.
                If IsChildPage = False Then
                    FnClearParentFrmCtls() 'Fns ALSO common to multi TASK
                End If
                FnClearCtls() 'Fns Common to multi task
                FnRetriveFromDs()
                HdnDynTlBrChange.Value = ToolTxt.Value & "#" & HdnDynTlBrChange.Value
                ViewState("ClrKeyFlds") = False
                ' Only non-key fields are marked for clearing, so key values typed for the new
                ' record survive ProcClearAction.
                ViewState("ClrNonKeyFlds") = True
                FnShowNonKeyFlds(True, True)
                FnEnableBtnCtls(True)
            End If
        Catch
            Throw
        End Try
    End Sub
    ''' <summary>
    ''' On first load, fetches the page data, stores the entity columns and dataset fields, then
    ''' shows the page in view mode through ProcViewPgOpenAction.
    ''' </summary>
    Private Sub ProcMainPgOpenAction()
        ' (1) Get the page Id and Scr type with the help of class ( from the Hidden Ctl PageQueryStr )
        ' (2) Retrieve record(s)
        Try
            Dim strAcr As String
            Dim stRetMsg As Object
            Dim strMenuPath As String
            Dim strModuleId As String
            Dim strScrId As String
            ' HdnPageQryStrVal holds the module id, screen id, menu path and access rights, at
            ' positions 1 to 4.
            strModuleId = FnRetPageHdnVal(HdnPageQryStrVal.Value, 1)
            strScrId = FnRetPageHdnVal(HdnPageQryStrVal.Value, 2)
            strMenuPath = FnRetPageHdnVal(HdnPageQryStrVal.Value, 3)
            strAcr = FnRetPageHdnVal(HdnPageQryStrVal.Value, 4)
            stRetMsg = FnRetValues()
            If stRetMsg <> "-1" Then
                FnShowMsgPage(ToolTxt.Value.Trim, False)
                ' DoLdCMenu "N" records that the fetch failed, "Y" that it succeeded, and is set
                ' before the view setup runs.
                ViewState("DoLdCMenu") = "N"
            Else
                AsgnEntColintoStorage()
                AsgnDsfldsintoSession()
                ViewState("DoLdCMenu") = "Y"
                ProcViewPgOpenAction()
            End If
        Catch
            Throw
        End Try
    End Sub

    Private Sub ProcViewPgOpenAction()
        '****HACK FOR VIEW PAGE OPEN ACTION******
        Try
            ' ToolTxt is forced to "V" before the toolbar chain is extended, so the chain always
            ' starts with "V#" on page open.
            ToolTxt.Value = "V"
            'To Make the Menu, Task Bar in View Mode 
            FnChangeToPreTBAction()

            FnRetriveFromDs()
            HdnDynTlBrChange.Value = ToolTxt.Value & "#" & HdnDynTlBrChange.Value
            ViewState("ClrKeyFlds") = False
            ViewState("ClrNonKeyFlds") = False

            ' Controls are shown but disabled; only buttons are enabled, making the page read-only
            ' until another action changes it.
            FnShowNonKeyFlds(True, False)
            FnEnableCtls(False)
            FnEnableSubCtls(False)
            FnEnableBtnCtls(True)
            SetFocus("txtGetIt")
            '***************************************
        Catch
            Throw
        End Try
    End Sub

    ''' <summary>
    ''' Chooses the screen type from ViewState ScrType when present, else "Y" if the page has a
    ''' child page, else "N", and registers a script that rebuilds the client toolbar with it.
    ''' </summary>
    Private Sub FnChangeToPreTBAction()
        Try
            Dim strScrTyAction As String
            Dim strlScrTy As String
            If ViewState("ScrType") <> Nothing Then
                strlScrTy = ViewState("ScrType")
            ElseIf blnHasChildPage = True Then
                strlScrTy = "Y"
            Else
                strlScrTy = "N"
            End If
            ' The same trimmed value goes into HdnScrType and into both client calls, so server
            ' and browser agree on the type.
            HdnScrType.Value = Trim(strlScrTy)
            strScrTyAction = "<SCRIPT language='javascript'>objTB.Build('" & Trim(strlScrTy) & "');objTB.fnChangeTBBtn('" & Trim(strlScrTy) & "');</SCRIPT>"
            RegisterStartupScript("ChangeToPreTBAction", strScrTyAction)
        Catch
            Throw
        End Try
    End Sub
    ''' <summary>
    ''' Focuses the named element only if it is not disabled on the client, which avoids a script
    ''' error on locked controls.
    ''' </summary>
    Private Sub SetFocus(ByVal ctrl As String)
        Try
            Dim focusScript As String = "<SCRIPT language='javascript'>" & _
   "if (document.getElementById('" + ctrl + "').disabled == false){document.getElementById('" + ctrl + "').focus()};" & "</SCRIPT>"
            ' Every call uses the key "focus", so only the first SetFocus in a request takes
            ' effect; ProcClearAction checks this key too.
            RegisterStartupScript("focus", focusScript)
        Catch
            Throw
        End Try
    End Sub
    ''' <summary>
    ''' Wraps the given script text in a script tag and registers it; the IsFromPB flag picks a
    ''' separate key so a default task script and a normal one can both run.
    ''' </summary>
    Private Sub ProcRegStartOMTask(ByVal strTaskGroup As String, Optional ByVal IsFromPB As Boolean = False)
        Try
            Dim StartOMTaskScript As String = "<SCRIPT language='javascript'>" + strTaskGroup + "</SCRIPT>"
            If IsFromPB = False Then
                RegisterStartupScript("OMTask", StartOMTaskScript)
            Else
                RegisterStartupScript("DefaultOMTask", StartOMTaskScript)
            End If
        Catch
            Throw
        End Try
    End Sub

    ''' <summary>
    ''' Blanks seven per-control columns in every TBLOMTASK row while keeping the rows, so the table
    ''' can be refilled for the next task.
    ''' </summary>
    Private Sub ProcClearOMTaskDS(ByRef dsFlds As DataSet)
        Try
            Dim drOneFld As DataRow
            Dim inti As Integer
            For inti = 0 To dsFlds.Tables("TBLOMTASK").Rows.Count - 1
                drOneFld = dsFlds.Tables("TBLOMTASK").Rows(inti)
                drOneFld.Item("CTLID") = ""
                drOneFld.Item("ENABLE") = ""
                drOneFld.Item("VISIBLE") = ""
                drOneFld.Item("READONLY") = ""
                drOneFld.Item("ROWHIDE") = ""
                drOneFld.Item("CLEARCTL") = ""
                drOneFld.Item("FOCUSTOCTRL") = ""
                drOneFld = Nothing
            Next
        Catch
            Throw
        End Try
    End Sub

    ''' <summary>
    ''' Copies caption values from the view into the XML document, matching each view row to a
    ''' DETAIL/Table node by control name.
    ''' </summary>
    Private Sub ProcAsgnCaptn(ByRef xmlDoc As XmlDocument, ByVal DView As DataView)
        ' The module id is used as a name prefix, stripped below from every view row's Name.
        Dim strCtlPrefix As String = FnRetPageHdnVal(HdnPageQryStrVal.Value, 1)
        Try
            Dim IntRow As Integer
            Dim PageCtlCaptn As XmlNodeList
            Dim PageCtlName As XmlNode
            Dim Path As String
            For IntRow = 0 To DView.Count - 1
                ' Mid starts after the prefix and one separator, e.g. module "UL" and name
                ' "UL_EmpNo" give Mid(name, 4) = "EmpNo", so the path becomes
                ' DETAIL/Table[PageCtlName='EmpNo']/PageCtlName.
                Path = "DETAIL/Table[PageCtlName='" & Mid(DView(IntRow)("Name"), strCtlPrefix.Length + 2) & "']/PageCtlName"
                PageCtlName = xmlDoc.SelectSingleNode(Path)
                If Not IsNothing(PageCtlName) Then
                    PageCtlCaptn = PageCtlName.ParentNode.SelectNodes("PageCtlCaption")
                    ' Only the first PageCtlCaption under the matched node is updated; rows
                    ' without a matching node or caption element are skipped.
                    If PageCtlCaptn.Count > 0 Then
                        PageCtlCaptn.Item(0).InnerText = DView(IntRow)("Value")
                    End If
                End If
            Next
        Catch
            Throw
        End Try
    End Sub
    ''' <summary>
    ''' Builds a nested menu XML from the child-menu dataset and binds it to Xml2, hiding the menu
    ''' when the data signals "Exit" or has no items.
    ''' </summary>
    Private Sub ProcChildMenu(ByVal StrToolTxt As String)
        Try
            Dim MenuDS As New DataSet
            Dim DrParent As DataRelation
            Dim IntCount, inti As Integer
            Dim strMenu, strMenuId As String
            Dim objXmlDoc As New XmlDocument

            ' A MID query-string value takes precedence over the module id held in the hidden
            ' field.
            If Not Request.QueryString("MID") = "" Then
                strMenuId = Request.QueryString("MID")
            Else
                strMenuId = FnRetPageHdnVal(HdnPageQryStrVal.Value, 1)
            End If

            ' The first argument joins the user id, screen id and a date-time stamp into one
            ' string.
            MenuDS = ObjOmMgr.FnGetChildMnuDetl(Session("evUsrId") + FnRetPageHdnVal(HdnPageQryStrVal.Value, 2) + FnDateTimeStamp(Global_asax.DateFormat), StrToolTxt, Session("evUsrId"), strMenuId, Session("evJobRole"))
            MenuDS.DataSetName = "menubars"
            If MenuDS.Tables.Count > 0 Then
                MenuDS.Tables(0).TableName = "menus"
                ' A first column named "Exit" is a signal rather than menu data, so the menu is
                ' hidden and nothing further is built.
                If MenuDS.Tables(0).Columns(0).ColumnName = "Exit" Then
                    Xml2.Visible = False
                    Exit Sub
                End If
            End If
            If MenuDS.Tables.Count > 1 Then
                If MenuDS.Tables(1).Rows.Count = 0 Then
                    Xml2.Visible = False
                    Exit Sub
                End If
                MenuDS.Tables(1).TableName = "items"
                ' The relation links the first column of the menu table to the first column of
                ' table 1; Nested makes GetXml write item rows inside their parent menu element.
                DrParent = New DataRelation("items", MenuDS.Tables(0).Columns(0), MenuDS.Tables(1).Columns(0), True)
                MenuDS.Relations.Add(DrParent)
                DrParent.Nested = True
            End If
            IntCount = MenuDS.Tables.Count - 1
            For inti = 1 To IntCount
                ' Every table from 1 on is renamed "items1", "items2" and so on, overwriting the
                ' "items" name given above, because DataSet table names must be unique.
                MenuDS.Tables(inti).TableName = "items" & inti
                ' Each level links its second column to the first column of the next table, so
                ' with three tables menus > items1 > items2 nest in the XML.
                If inti + 1 <= MenuDS.Tables.Count - 1 Then
                    DrParent = New DataRelation("items" & inti, _
                    MenuDS.Tables(inti).Columns(1), MenuDS.Tables(inti + 1).Columns(0), True)
                    MenuDS.Relations.Add(DrParent)
                    DrParent.Nested = True
                End If
            Next
            strMenu = MenuDS.GetXml
            If MenuDS.Tables.Count > 1 Then
                IntCount = MenuDS.Tables.Count - 1
                For inti = 1 To IntCount
                    ' Replaces the numbered tags so every level uses a plain <items> element, e.g.
                    ' <items1> and <items2> both become <items>.
                    strMenu = Replace(strMenu, "<items" & inti & ">", "<items>", 1, -1)
                    strMenu = Replace(strMenu, "</items" & inti & ">", "</items>", 1, -1)
                Next
            End If
            ' With no tables at all, Xml2 is left unchanged.
            If MenuDS.Tables.Count > 0 Then
                objXmlDoc.LoadXml(strMenu)
                Xml2.Document = objXmlDoc
                Xml2.Visible = True
            End If
        Catch
            Throw
        End Try
    End Sub

    Private Sub ProcGenerateRpt(ByVal StrReportPath As String)
        Try
            Dim StrScript As String
            ' Backslashes are doubled so the path survives inside a JavaScript string literal,
            ' e.g. "a\b" becomes "a\\b".
            StrReportPath = StrReportPath.Replace("\", "\\")
            ' Opens the report in a popup window named OpenReport with fixed size and scrollbars.
            StrScript = "<script language='javascript'>window.open('" & StrReportPath & "','OpenReport','width=450,height=400,menubar=yes,resizable=yes,status=no,location=no,titlebar=no,scrollbars=yes,modal=yes')</script>"
            RegisterStartupScript("OpenReport", StrScript)
        Catch
            Throw
        End Try
    End Sub
    ''' <summary>
    ''' Sets every label caption on the form, each from FnAsgnCaptn given the XML document, a
    ''' default English text, a control key and a resource lookup.
    ''' </summary>
    Private Sub ProcAsgnValToCaptn(ByRef xmlDoc As XmlDocument)
        Try
            Dim strModuleId As String
            strModuleId = FnRetPageHdnVal(HdnPageQryStrVal.Value, 1)

            ' Resource keys are the module id, an underscore and the control key, e.g. module "UL"
            ' gives "UL_PGCaption", read for the current language from the CAPTION group.
            LTXTPGCaption.Text = FnAsgnCaptn(xmlDoc, "Performance Benefit", "PGCaption", objTdll.FNReadResource(strModuleId & "_PGCaption", strlang, "CAPTION"))
            LTXTBranchID.Text = FnAsgnCaptn(xmlDoc, "BranchID", "BranchID", objTdll.FNReadResource(strModuleId & "_BranchID", strlang, "CAPTION"))

            LCBOEmpType.Text = FnAsgnCaptn(xmlDoc, "Employee Type", "EmpType", objTdll.FNReadResource(strModuleId & "_EmpType", strlang, "CAPTION"))
            LTXTEmpNo.Text = FnAsgnCaptn(xmlDoc, "Employee No", "EmpNo", objTdll.FNReadResource(strModuleId & "_EmpNo", strlang, "CAPTION"))
            LTTDContriDt_TEXT.Text = FnAsgnCaptn(xmlDoc, "Contribution Date", "ContriDt", objTdll.FNReadResource(strModuleId & "_ContriDt", strlang, "CAPTION"))
            LTXTContribution.Text = FnAsgnCaptn(xmlDoc, "Contribution", "Contribution", objTdll.FNReadResource(strModuleId & "_Contribution", strlang, "CAPTION"))
            LTXTContriIncentives.Text = FnAsgnCaptn(xmlDoc, "Contribution Incentives", "ContriIncentives", objTdll.FNReadResource(strModuleId & "_ContriIncentives", strlang, "CAPTION"))
            LCBOInstiName.Text = FnAsgnCaptn(xmlDoc, "Institute Name", "InstiName", objTdll.FNReadResource(strModuleId & "_InstiName", strlang, "CAPTION"))
            LCBOCourseTyp.Text = FnAsgnCaptn(xmlDoc, "CourseType", "CourseTyp", objTdll.FNReadResource(strModuleId & "_CourseTyp", strlang, "CAPTION"))
            LTTDCourStDt_TEXT.Text = FnAsgnCaptn(xmlDoc, "Course Start Date", "CourStDt", objTdll.FNReadResource(strModuleId & "_CourStDt", strlang, "CAPTION"))
            LTTDCourEndDt_TEXT.Text = FnAsgnCaptn(xmlDoc, "Course End Date", "CourEndDt", objTdll.FNReadResource(strModuleId & "_CourEndDt", strlang, "CAPTION"))
            LTXTPlace.Text = FnAsgnCaptn(xmlDoc, "Place", "Place", objTdll.FNReadResource(strModuleId & "_Place", strlang, "CAPTION"))
            LTTCFeePaid.Text = FnAsgnCaptn(xmlDoc, "Fees Paid", "FeePaid", objTdll.FNReadResource(strModuleId & "_FeePaid", strlang, "CAPTION"))
            LCBOPaidBy.Text = FnAsgnCaptn(xmlDoc, "Paid By", "PaidBy", objTdll.FNReadResource(strModuleId & "_PaidBy", strlang, "CAPTION"))
            LTTDPaidDt_TEXT.Text = FnAsgnCaptn(xmlDoc, "Paid Date", "PaidDt", objTdll.FNReadResource(strModuleId & "_PaidDt", strlang, "CAPTION"))
            LCBOCertiObtain.Text = FnAsgnCaptn(xmlDoc, "Whether Certification Obtained", "CertiObtain", objTdll.FNReadResource(strModuleId & "_CertiObtain", strlang, "CAPTION"))
            LTTDSanctionDt_TEXT.Text = FnAsgnCaptn(xmlDoc, "Sanction Date", "SanctionDt", objTdll.FNReadResource(strModuleId & "_SanctionDt", strlang, "CAPTION"))
            LTXTPerBenefitId.Text = FnAsgnCaptn(xmlDoc, "PerBenefitId", "PerBenefitId", objTdll.FNReadResource(strModuleId & "_PerBenefitId", strlang, "CAPTION"))
            LTXTGN_NotableContribution.Text = FnAsgnCaptn(xmlDoc, "NotableContribution", "NotableContribution", objTdll.FNReadResource(strModuleId & "_NotableContribution", strlang, "CAPTION"))
            LTXTGN_TrainingCourse.Text = FnAsgnCaptn(xmlDoc, "TrainingCourse", "TrainingCourse", objTdll.FNReadResource(strModuleId & "_TrainingCourse", strlang, "CAPTION"))

        Catch
            Throw
        End Try
    End Sub

End Class
#End Region
