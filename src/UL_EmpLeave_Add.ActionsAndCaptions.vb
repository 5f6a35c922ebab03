Imports System.Data
Imports System.Web.UI.Page
Imports System
Imports System.Xml
Imports System.IO
Imports System.Web
Imports System.Web.UI
Imports System.Web.UI.HtmlControls
Imports System.Web.UI.WebControls
Imports OM_CustInfo
Imports WELNONO.THEME_COMMON_FUNCS
Imports WELNONOFRW.FRW
Imports DAL_CustInfo
Imports System.Xml.XPath

Partial Class UL_EmpLeave_Add
    Inherits System.Web.UI.Page


    ''"'
    ''Description : To Reset Page to a non-changed state.
    ''Arguments   :
    ''Return Type : 
    Private Sub ProcCancelAction()
        Try
            ' A child page does not own the parent form, so only a parent page clears the parent
            ' form controls.
            If IsChildPage = False Then
                FnClearParentFrmCtls()                  'To clear parent Form Controls
                FnClearParentFrmKeyCtls()               'To clear parent Key controls
            End If
            sbRecStatus.InnerText = ""                  'Set blank to Record status
            sbRecModifiedStatus.InnerText = ""          'Set blank to Rec Modified status
            sbModifiedBy.InnerText = ""                 'Set blank to Modified by
            sbModifiedDate.InnerText = ""               'Set blank to Modified Date
            FnChangeColValues("evRecStatus", "", False) 'Set blank to Record Stautus in common hidden control
            FnChangeColValues("evRecModifiedStatus", "", False) 'Set blank to Rec Modified Status in common hidden control
            FnChangeColValues("evModifiedBy", "", False)    'Set blank to Modified by in common hidden control 
            FnChangeColValues("evModifiedDate", "", False)  'Set blank to Modified Date in common hidden control
            Xml2.Visible = False                        'Make XML menu component invisible
            ' Both flags are set so that a later clear can reset key and non-key fields alike.
            ViewState("ClrKeyFlds") = True              'Enable Key controls
            ViewState("ClrNonKeyFlds") = True           'Enable Non-Key Controls
            ViewState("FocusToCtrl") = Nothing          'To Store Focus to control
            ' The session key is prefixed with the sub page type, the second hidden page value, so
            ' each page type keeps its own parent and child toolbar action.
            Session(FnRetPageHdnVal(HdnPageQryStrVal.Value, 2) + "PrntTlBarAXN") = Nothing  'Set blank to Parent Child ToolBar Action
            ViewState("OMTaskGroup") = Nothing          'Set blank to OMTaskGroup in viewstate
            FnChangeColValues("evTaskName", "", False)  'Set blank to Task Name in common hidden control
            ' The page controls and dataset are cleared only after the status fields and flags are
            ' reset. Non-key fields are then hidden, leaving only the key fields to enter.
            FnClearCtls()                               'To clear page controls
            FnClearDataset()                            'To clear page dataset
            FnClearKeyCtls()                            'To clear Key controls
            FnShowNonKeyFlds(False, True)               'To hide non-key fields
        Catch                                           'Error Handler
            Throw
        End Try
    End Sub

    ''"'
    ''Description : To Clear all the controls in the page
    ''Arguments   :
    ''Return Type : 

    Private Sub ProcClearAction()
        Try
            '--- Clear Key Controls if Enables   
            If ViewState("ClrKeyFlds") = True Then      'If key fields are disabled clear the key fields
                FnClearKeyCtls()
                If IsChildPage = False Then             'if parent, Then clear the parent form key fields
                    FnClearParentFrmKeyCtls()
                End If
                ' RegisterStartupScript ignores a second script with the same key. Checking first
                ' keeps a focus request already made in this request.
                If IsStartupScriptRegistered("focus") = False Then  'Focus to first key field if not done, by setting focus to first control on the page
                    FnFocusToFirstKCtl()
                End If
            End If
            '--- Clear other page controls if enabled ---
            If ViewState("ClrNonKeyFlds") = True Then   'If non key fields are disabled clear non-key fields
                FnClearCtls()
                If IsChildPage = False Then             ' if parent, Then clear parent form non-key fields
                    FnClearParentFrmCtls()
                End If
                ' Checked again because the key field branch above may already have registered a
                ' focus script. In that case the key field keeps the focus.
                If IsStartupScriptRegistered("focus") = False Then ' Focus to first control if key fields are disabled
                    FnFocusToFirstCtl()
                End If
            End If
            ' The dataset fields are cleared whatever the two flags say.
            FnClearDataset()                            'Clear page dataset table fields

        Catch                                           'Error Handler
            Throw
        End Try
    End Sub


    ''"'
    ''Description : To Edit page or move to the page in edit mode, enable non-key controls
    ''Arguments   :
    ''Return Type : 


    Private Sub ProcEditAction()
        Try
            Dim retVal As Object                        'To Store the return for ds(Dataset)
            retVal = FnRetValues()                      'Return values to dataset
            ' Any value other than "-1" stops the action. The message shown comes from ToolTxt,
            ' not from retVal.
            If retVal <> "-1" Then                      'If retVal<>-1 Then Show the message in page
                FnShowMsgPage(ToolTxt.Value.Trim, False)
                Exit Sub
            End If

            FnRetriveFromDs()                           'Retrieve Values from Dataset

            If FnRtnColValue("evRecModifiedStatus") = "Y" Then  'If modified then replace D with Y in toolbar value
                ' The new action is prepended ahead of the previous toolbar state. With ToolTxt
                ' "E" and a stored "A", a modified record gives "E#D|Y:A" and an unmodified one
                ' gives "E#A".
                HdnDynTlBrChange.Value = ToolTxt.Value + "#D|Y:" + HdnDynTlBrChange.Value
            Else                                        'else Replace D with ToolBar value
                HdnDynTlBrChange.Value = ToolTxt.Value + "#" + HdnDynTlBrChange.Value
            End If

            'Enable or disable key and non-key controls and sub controls
            ViewState("ClrKeyFlds") = False
            ' Locking both flags makes ProcClearAction leave key and non-key fields alone while
            ' editing. Only the dataset is still cleared.
            ViewState("ClrNonKeyFlds") = False
            FnShowNonKeyFlds(True, True)                'Make non-key fields visible
            FnEnableBtnCtls(True)                       'Enable buttons on the page
            ' This runs after the buttons are enabled, so "Y" overrides the edit-mode enabling of
            ' the page and sub controls.
            If HDNDisableAll.Value = "Y" Then
                FnEnableCtls(False)                     'Disable all the page controls on the application page
                FnEnableSubCtls(False)
            End If

        Catch                                           'Error Handler
            Throw
        End Try
    End Sub

    ''"'
    ''Description : To Add new record or page because of change, Enable the non-key fields
    ''Arguments   :
    ''Return Type : 


    Private Sub ProcAddAction()
        Try
            Dim retVal As Object                        'Return Dataset Values
            retVal = FnRetValues()
            If retVal <> "-1" Then                      'If retVal<>-1 then Show message
                FnShowMsgPage(ToolTxt.Value.Trim, False)
                Exit Sub
            End If
            If IsChildPage = False Then                 'If parent then clear parent form controls
                FnClearParentFrmCtls()
            End If
            FnClearCtls()                               'Clear page controls
            FnRetriveFromDs()                           'Retrieve value
            HdnDynTlBrChange.Value = ToolTxt.Value + "#" + HdnDynTlBrChange.Value
            'Enable or disable key and non-key controls and sub controls
            ViewState("ClrKeyFlds") = False
            ' In add mode the key fields stay locked but the non-key fields can still be cleared.
            ViewState("ClrNonKeyFlds") = True
            FnShowNonKeyFlds(True, True)                'Show the non-key fields
            FnEnableBtnCtls(True)
        Catch                                           'Error Handler
            Throw
        End Try
    End Sub

    ''"'
    ''Description : To handle event when the control is passed in Query string with value 
    ''Arguments   :
    ''Return Type : 
    Private Sub ProcMainPgOpenAction()
        Try
            Dim MenuId As String                        'Store menu id
            Dim ScrId As String                         'Store screen id
            Dim strMenuPath As String                   'Store menu path
            Dim strAcr As String                        'Store access rights
            MenuId = FnRetPageHdnVal(HdnPageQryStrVal.Value, 1)
            ScrId = FnRetPageHdnVal(HdnPageQryStrVal.Value, 2)
            strMenuPath = FnRetPageHdnVal(HdnPageQryStrVal.Value, 3)
            strAcr = FnRetPageHdnVal(HdnPageQryStrVal.Value, 4)
            Dim retVal As Object                        'Store Return Value 
            retVal = FnRetValues()
            If retVal <> "-1" Then                      'If retval<>-1 Then show message, and make dobuildtoolbar false
                FnShowMsgPage(ToolTxt.Value.Trim, False)
                ' DoLdCMenu is "N" when the values could not be loaded and "Y" otherwise. Nothing
                ' is written to storage or session on failure.
                ViewState("DoLdCMenu") = "N"
                Exit Sub
            End If
            'Build Control Storage XMl od DB data
            AsgnEntColintoStorage()                     'Assign data to storage
            AsgnDsfldsintoSession()                     'Assign fields to the page session
            ViewState("DoLdCMenu") = "Y"                'Make DoLdCMenu viewstate variable to True
            ProcViewPgOpenAction()                      'Proceed to ProcVIewPgOpenAction
        Catch
            Throw
        End Try

    End Sub

    ''"' 
    ''Description : To Open page in view mode, Set toolbar to Continue/Cancel ,Move dataobject values to dataset, disable key and non-key controls, and disable sub controls
    ''Arguments   :
    ''Return Type : 

    Private Sub ProcViewPgOpenAction()
        Try
            ' ToolTxt is set before the toolbar value is built, so the stored value starts with
            ' "V#".
            ToolTxt.Value = "V"                         'Make Tool Text View
            FnChangeToPreTBAction()                     'Change Page Tool Bar to previous Tool bar
            FnRetriveFromDs()                           'Retrieve values from dataset
            HdnDynTlBrChange.Value = ToolTxt.Value + "#" + HdnDynTlBrChange.Value
            'Enable or disable key and non-key controls and sub controls
            ViewState("ClrKeyFlds") = False
            ViewState("ClrNonKeyFlds") = False
            ' View mode shows the non-key fields but disables every page and sub control. Only the
            ' buttons stay enabled.
            FnShowNonKeyFlds(True, False)               'Make non-key fields visible, make col visible to False
            FnEnableCtls(False)                         'Disable all the page controls on the application page
            FnEnableSubCtls(False)
            FnEnableBtnCtls(True)
            SetFocus("txtGetIt")                        'To focus on the txtGetIt control, the first control in the page
        Catch
            Throw
        End Try
    End Sub

    ''"'
    ''Description : To change menu build arg as pre toolbar action When previous page is called using history
    ''Arguments   :
    ''Return Type : 

    Private Sub FnChangeToPreTBAction()
        Try
            Dim StrScript As String                     'Stores Script in StrScript
            Dim strTolBr As String                      'Stores script in strTolBr
            ' In VB an empty stored screen type compares equal to Nothing, so it counts as unset.
            ' The screen type then follows whether the page has a child page.
            If ViewState("ScrType") <> Nothing Then
                strTolBr = ViewState("ScrType")         'Stores screen type in strBTolBr
            Else
                If blnHasChildPage Then                 'if Page has child then make Y otherwise N in strTolBr
                    strTolBr = "Y"
                Else
                    strTolBr = "N"
                End If
            End If
            HdnScrType.Value = Trim(strTolBr)           'Store in hidden control
            ' The same value goes to both toolbar calls, quoted as a JavaScript string. Without a
            ' stored screen type it is always "Y" or "N".
            StrScript = "<SCRIPT language='javascript'>objTB.Build('" + Trim(strTolBr) + "');objTB.fnChangeTBBtn('" + Trim(strTolBr) + "');</SCRIPT>"
            ' Only the first registration under this key in a request takes effect.
            RegisterStartupScript("ChangeToPreTBAction", StrScript)  'Register Startup script for the page ChangeToPreTBAction
        Catch
            Throw
        End Try
    End Sub

    ''"'
    ''Description : To focus on specific control
    ''Arguments   :
    ''Return Type : 
    Private Sub SetFocus(ByVal ctrl As String)
        Try
            Dim focus As String
            ' The script checks the client-side disabled state first, so a disabled control is
            ' left without focus. The control ID goes inside single quotes in the script.
            focus = "<SCRIPT language='javascript'>if (document.getElementById('" + ctrl + "').disabled == false){document.getElementById('" + ctrl + "').focus()};</SCRIPT>"
            'Stores control name and client-side "disabled" property to "ctrl" control
            RegisterStartupScript("focus", focus)
            'Register Startup script for the page focus
        Catch
            Throw
        End Try
    End Sub

    ''"'
    ''Description : To Start Open Method from Branch Specific Task
    ''Arguments   :
    ''Return Type :
    Private Sub ProcRegStartOMTask(ByVal strTaskGroup As String, Optional ByVal IsFromPB As Boolean = False)
        Try
            Dim strJSScript As String
            ' The task group text is used as the body of the script block as it stands.
            strJSScript = "<SCRIPT language='javascript'>" + strTaskGroup + "</SCRIPT>"
            ' Two keys let a default task and an ordinary task both be registered in one request.
            ' Each key still takes only its first script.
            If IsFromPB Then
                RegisterStartupScript("DefaultOMTask", strJSScript)
            Else
                RegisterStartupScript("OMTask", strJSScript)
            End If
        Catch                                           'Error Handler
            Throw                                       'Throw the error to the calling block
        End Try
    End Sub

    ''"'
    ''Description : To clear OMTask Dataset fields
    ''Arguments   :
    ''Return Type :
    Private Sub ProcClearOMTaskDS(ByRef dsFlds As DataSet)
        Try
            With dsFlds
                Dim intLoop As Integer
                'Loop through the dataset fields and clear the fields
                For intLoop = 0 To dsFlds.Tables("TBLOMTASK").Rows.Count - 1
                    .Tables("TBLOMTASK").Rows(intLoop)("CTLID") = ""
                    .Tables("TBLOMTASK").Rows(intLoop)("ENABLE") = ""
                    .Tables("TBLOMTASK").Rows(intLoop)("VISIBLE") = ""
                    .Tables("TBLOMTASK").Rows(intLoop)("READONLY") = ""
                    .Tables("TBLOMTASK").Rows(intLoop)("ROWHIDE") = ""
                    .Tables("TBLOMTASK").Rows(intLoop)("CLEARCTL") = ""
                    .Tables("TBLOMTASK").Rows(intLoop)("FOCUSTOCTRL") = ""
                Next
            End With
        Catch
            Throw
        End Try
    End Sub

    ''"'
    ''Description : To Assign Caption of the Pages Label controls surrounded in XML
    ''Arguments   :xmlDoc - Xml output of the Page, DView - DataView Object
    ''Return Type : 
    Private Sub ProcAsgnCaptn(ByRef xmlDoc As XmlDocument, ByVal DView As DataView)
        Dim strPrefix As String = FnRetPageHdnVal(HdnPageQryStrVal.Value, 1)
        Try
            Dim intCnt As Integer
            Dim Cap As XmlNodeList
            Dim xmlStr As String
            Dim Node As XmlNode

            For intCnt = 0 To DView.Count - 1           'Loop through all fields of the page DataView
                'Xpath name of the NODE  
                xmlStr = "DETAIL/Table[PageCtlName='" & Mid$(DView(intCnt)("Name"), strPrefix.Length + 2) & "']/PageCtlName"
                ' Fields with no matching node are skipped.
                Node = xmlDoc.SelectSingleNode(xmlStr)  'NOde gets that particular xml
                If Not IsNothing(Node) Then             'If exists the node then check for Caption and assign value otherwise ignore
                    Cap = Node.ParentNode.SelectNodes("PageCtlCaption")
                    ' Only the first PageCtlCaption under the matched node receives the caption
                    ' value.
                    If Cap.Count > 0 Then               ' Assign the text Caption to innerText property
                        Cap.Item(0).InnerText = DView(intCnt)("Value")
                    End If
                End If
            Next
        Catch
            Throw
        End Try
    End Sub

    ''"'
    ''Description : To Load child Menu
    ''Arguments   : Value of Tool Bar text
    ''Return Type :

    Private Sub ProcChildMenu(ByVal StrToolTxt As String)
        Try
            Dim dsMenu As DataSet = New DataSet         'Declare a New dataset
            Dim dtrow As DataRelation
            Dim intLoop As Integer
            Dim intLoop1 As Integer
            Dim MenuId As String
            Dim strChildXml As String
            Dim XmlTempDoc As XmlDocument = New XmlDocument
            ' An absent MID compares equal to "" in VB, so it falls back to the first hidden page
            ' value. A non-empty MID always takes precedence.
            If Request.QueryString("MID") <> "" Then
                MenuId = Request.QueryString("MID")
            Else
                MenuId = FnRetPageHdnVal(HdnPageQryStrVal.Value, 1)
            End If
            'To get the Child Menu details from the menu table for the detail Panel Type
            dsMenu = ObjOmMgr.FnGetChildMnuDetl(Session("evUsrId") + FnRetPageHdnVal(HdnPageQryStrVal.Value, 2) + FnDateTimeStamp(Global_asax.DateFormat), StrToolTxt, Session("evUsrId"), MenuId, Session("evJobRole"))

            dsMenu.DataSetName = "menubars"
            If dsMenu.Tables.Count > 0 Then
                dsMenu.Tables(0).TableName = "menus"
                ' A first column named "Exit" means there is no menu to show. The page hides the
                ' menu and skips the XML build.
                If dsMenu.Tables(0).Columns(0).ColumnName = "Exit" Then   'If Dataset Menu contains the Exit menu, don't make more changes, make the XML Visible communication Component to False
                    Xml2.Visible = False
                    Exit Sub
                End If
            End If
            If dsMenu.Tables.Count > 1 Then             'To check whether the DataSet table count is > 1
                ' An empty second table also hides the menu. With only the "menus" table, the loop
                ' below does not run and the XML holds the top level alone. With no tables at all,
                ' Xml2 keeps its current visibility.
                If dsMenu.Tables(1).Rows.Count = 0 Then 'If the Dataset table count is 0, Make the XML menu control invisible and exit from the processing
                    Xml2.Visible = False                ''Otherwise rename the dataset as items and make releationship with that of index 0
                    Exit Sub
                Else                                    ' If dataset contains data Menus and Sub menus
                    dsMenu.Tables(1).TableName = "items"
                    ' The relation name "items" stays when the loop below renames this table to
                    ' "items1". With constraints on, parent key values in the first column of
                    ' "menus" must be unique and every child key must match one, or adding the
                    ' relation fails.
                    dtrow = New DataRelation("items", dsMenu.Tables(0).Columns(0), dsMenu.Tables(1).Columns(0), True)
                    dsMenu.Relations.Add(dtrow)         'Create Relationship between the Tables in the DataSet
                    dtrow.Nested = True                 'Nest the tables within the parent table
                End If
            End If
            For intLoop1 = 1 To dsMenu.Tables.Count - 1 'Loop through the Data set table and rename the tables as items + index and Create Relationship between the tables          
                dsMenu.Tables(intLoop1).TableName = "items" & intLoop1
                If intLoop1 + 1 <= dsMenu.Tables.Count - 1 Then
                    ' Each level links on its second column to the first column of the next level.
                    ' With three tables the chain is menus.col0 to items1.col0, then items1.col1
                    ' to items2.col0. Nested relations make GetXml write child rows inside their
                    ' parent rows.
                    dtrow = New DataRelation("items" & intLoop1, dsMenu.Tables(intLoop1).Columns(1), dsMenu.Tables(intLoop1 + 1).Columns(0), True)
                    dsMenu.Relations.Add(dtrow)
                    dtrow.Nested = True
                End If
            Next
            strChildXml = dsMenu.GetXml()
            'Loop through the match items and replace all the menu with items otherwise every child node will be renamed as items1,2,3...and so on
            If dsMenu.Tables.Count > 1 Then
                For intLoop = 1 To dsMenu.Tables.Count - 1
                    ' The numbered tags only tell the levels apart while the relations are built.
                    ' For example "<items2>" becomes "<items>", so every level of the menu XML
                    ' uses the same element name.
                    strChildXml = Replace(strChildXml, "<items" & intLoop & ">", "<items>")
                    strChildXml = Replace(strChildXml, "</items" & intLoop & ">", "</items>")
                Next
            End If
            'Then load the XML document with XML data of the menu and assign the same to XML communication component
            If dsMenu.Tables.Count > 0 Then
                XmlTempDoc.LoadXml(strChildXml)
                Xml2.Document = XmlTempDoc
                Xml2.Visible = True
            End If

        Catch                                           'Error Handler 
            Throw
        End Try
    End Sub


    ''"'
    ''Description : To Generate Report
    ''Arguments   : StrReportPath - Full Path of the Report
    ''Return Type : 
    Private Sub ProcGenerateRpt(ByVal StrReportPath As String)
        Try
            ' Backslashes are doubled because the path is written into a JavaScript string
            ' literal. For example Reports\Leave.rpt becomes Reports\\Leave.rpt, which the browser
            ' reads back with single backslashes.
            StrReportPath = StrReportPath.Replace("\", "\\")    'To Replace the "\" with "\\" if the Rpt Path has "\"
            'Open the Report form in another window
            Dim strScript As String
            ' The fixed window name "OpenReport" makes later reports load into the same window.
            strScript = "<script language='javascript'>window.open('" & StrReportPath & "','OpenReport','width=450,height=400,menubar=yes,resizable=yes,status=no,location=no,titlebar=no,scrollbars=yes,modal=yes')</script>"
            RegisterStartupScript("OpenReport", strScript)
        Catch
            Throw
        End Try
    End Sub


    ''' <summary>
    ''' Each label gets its caption from FnAsgnCaptn, given the English default text, the control
    ''' key and the resource text for the current language.
    ''' </summary>
    Private Sub ProcAsgnValToCaptn(ByRef xmlDoc As XmlDocument)
        Try
            Dim StrMymenu As String
            StrMymenu = FnRetPageHdnVal(HdnPageQryStrVal.Value, 1)
            '-- Calling function to read xml file. 
            LTXTPGCaption.Text = FnAsgnCaptn(xmlDoc, "Employee Leave", "PGCaption", objTdll.FNReadResource(StrMymenu + "_PGCaption", strlang, "CAPTION"))

            LCBOLevTyp.Text = FnAsgnCaptn(xmlDoc, "Leave Type", "LevTyp", objTdll.FNReadResource(StrMymenu + "_LevTyp", strlang, "CAPTION"))
            LTTDBalDt_TEXT.Text = FnAsgnCaptn(xmlDoc, "Balance Date", "BalDt", objTdll.FNReadResource(StrMymenu + "_BalDt", strlang, "CAPTION"))
            LTXTBalDays.Text = FnAsgnCaptn(xmlDoc, "Eligible Balance Days", "BalDays", objTdll.FNReadResource(StrMymenu + "_BalDays", strlang, "CAPTION"))
            LTTDFrmDt_TEXT.Text = FnAsgnCaptn(xmlDoc, "From Date", "FrmDt", objTdll.FNReadResource(StrMymenu + "_FrmDt", strlang, "CAPTION"))
            LTTDToDt_TEXT.Text = FnAsgnCaptn(xmlDoc, "To Date", "ToDt", objTdll.FNReadResource(StrMymenu + "_ToDt", strlang, "CAPTION"))
            LTXTNoDays.Text = FnAsgnCaptn(xmlDoc, "No Of Days", "NoDays", objTdll.FNReadResource(StrMymenu + "_NoDays", strlang, "CAPTION"))
            LTTDAppliDt_TEXT.Text = FnAsgnCaptn(xmlDoc, "Application Date", "AppliDt", objTdll.FNReadResource(StrMymenu + "_AppliDt", strlang, "CAPTION"))
            LTTDSancDt_TEXT.Text = FnAsgnCaptn(xmlDoc, "Sanctioned Date", "SancDt", objTdll.FNReadResource(StrMymenu + "_SancDt", strlang, "CAPTION"))
            LTXTSancBy.Text = FnAsgnCaptn(xmlDoc, "Sanctioned By", "SancBy", objTdll.FNReadResource(StrMymenu + "_SancBy", strlang, "CAPTION"))
            LTXTUnavailLev.Text = FnAsgnCaptn(xmlDoc, "Unavailed Leave", "UnavailLev", objTdll.FNReadResource(StrMymenu + "_UnavailLev", strlang, "CAPTION"))
            LTXTEncshLev.Text = FnAsgnCaptn(xmlDoc, "Encashed Leave", "EncshLev", objTdll.FNReadResource(StrMymenu + "_EncshLev", strlang, "CAPTION"))
            LTTDEncshDt_TEXT.Text = FnAsgnCaptn(xmlDoc, "Encashed Date", "EncshDt", objTdll.FNReadResource(StrMymenu + "_EncshDt", strlang, "CAPTION"))
            LTTCEncshAmt.Text = FnAsgnCaptn(xmlDoc, "Encashed Amount", "EncshAmt", objTdll.FNReadResource(StrMymenu + "_EncshAmt", strlang, "CAPTION"))
            LTXTBalFrcDays.Text = FnAsgnCaptn(xmlDoc, "Balance Fraction Days", "BalFrcDays", objTdll.FNReadResource(StrMymenu + "_BalFrcDays", strlang, "CAPTION"))
            LTTDLFCDt_TEXT.Text = FnAsgnCaptn(xmlDoc, "LFC Date", "LFCDt", objTdll.FNReadResource(StrMymenu + "_LFCDt", strlang, "CAPTION"))
            LTXTLFCDays.Text = FnAsgnCaptn(xmlDoc, "LFC Days", "LFCDays", objTdll.FNReadResource(StrMymenu + "_LFCDays", strlang, "CAPTION"))
            LTXTNoInYrs.Text = FnAsgnCaptn(xmlDoc, "No InYears", "NoInYrs", objTdll.FNReadResource(StrMymenu + "_NoInYrs", strlang, "CAPTION"))
            LTTDSLCrdtDt_TEXT.Text = FnAsgnCaptn(xmlDoc, "SL Credit Date", "SLCrdtDt", objTdll.FNReadResource(StrMymenu + "_SLCrdtDt", strlang, "CAPTION"))
            LTTDSLCrdtEndDt_TEXT.Text = FnAsgnCaptn(xmlDoc, "SL Credit End Date", "SLCrdtEndDt", objTdll.FNReadResource(StrMymenu + "_SLCrdtEndDt", strlang, "CAPTION"))
            LCBOPayTyp.Text = FnAsgnCaptn(xmlDoc, "Pay Type", "PayTyp", objTdll.FNReadResource(StrMymenu + "_PayTyp", strlang, "CAPTION"))
            LTXTRemarks.Text = FnAsgnCaptn(xmlDoc, "Remarks", "Remarks", objTdll.FNReadResource(StrMymenu + "_Remarks", strlang, "CAPTION"))
            LTXTLeaveID.Text = FnAsgnCaptn(xmlDoc, "Leave ID", "LeaveID", objTdll.FNReadResource(StrMymenu + "_LeaveID", strlang, "CAPTION"))
            LTXTBranchID.Text = FnAsgnCaptn(xmlDoc, "BranchID", "BranchID", objTdll.FNReadResource(StrMymenu + "_BranchID", strlang, "CAPTION"))
            LTXTEmpNo.Text = FnAsgnCaptn(xmlDoc, "Employee No", "EmpNo", objTdll.FNReadResource(StrMymenu + "_EmpNo", strlang, "CAPTION"))
            LTXTGN_Leave.Text = FnAsgnCaptn(xmlDoc, "Leave", "Leave", objTdll.FNReadResource(StrMymenu + "_Leave", strlang, "CAPTION"))

        Catch
            Throw
        End Try
    End Sub

End Class
