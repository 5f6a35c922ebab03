#Region "System NameSpaces"
Imports System
Imports System.IO
Imports System.Web
Imports System.Web.UI
#End Region

#Region "User NameSpaces"
Imports DAL_CustInfo
Imports OM_CustInfo
Imports System.Xml
Imports TTDateWeb
Imports System.Web.UI.HtmlControls
Imports ttDataAccess
Imports System.Data
Imports System.Security.Cryptography
Imports System.Text.RegularExpressions
#End Region

Partial Public Class UL_PritaLixIssue_Add
    Inherits System.Web.UI.Page


#Region "Procedures"
    Private Sub ProcRefreshSessions()
        Try
            'This will be executed when page is posted back
            'Referesh all sessions. Used mainly to Copy from Nav bar
            If Not IsNothing(Session("evUsrBrwLang")) Then
                ' Falls back to the branch default language when no browser language is stored.
                strlang = Session("evUsrBrwLang")
            Else
                strlang = Session("evBrDefLangId")
            End If
            tdBusDt.InnerText = Session("evBusnsDt")
            ' Shows the server's calendar date, while tdBusDt above shows the business date from
            ' the session.
            sbDatePnl.InnerText = Now.Date()
            FnRecModifyStatus(False)
            ' Nothing when SCRTYP is absent from the query string.
            StrScrType = (Request.QueryString("SCRTYP"))
        Catch
            Throw
        End Try
    End Sub

    'Display date, BrName, Currency Dec and Period Info and Menu Location
    Private Sub ProcAsgnEntValues()
        Try
            'When Querystring is displayed in Menu Path, "?" is allowed. But "?" is not allowed in ASPX & Prefix is appended to the saved menuid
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

    'This will be executed when the user clicks Draft Button
    Private Sub ProcDraftAction()
        Try
            Dim objDraft, objRetVal As Object
            objDraft = FnSaveValues()
            ' "-1" is the success value. Any other result shows the message for the current
            ' toolbar action and stops.
            If objDraft <> "-1" Then
                FnShowMsgPage(ToolTxt.Value.Trim(), False)
                Exit Sub
            Else
                FnRetriveFromDs()
                ' Prepends the current action and "#" to the existing value. With ToolTxt "F" and
                ' "X" already present, the result is "F#X".
                HdnDynTlBrChange.Value = ToolTxt.Value & "#" & HdnDynTlBrChange.Value
                ' Both flags are read by ProcClearAction. True here means the next clear empties
                ' both key and non-key fields.
                ViewState("ClrKeyFlds") = True
                ViewState("ClrNonKeyFlds") = True
                HdnErrMsgTxt.Value = "-1"
                FnShowMsgPage("F", True)
            End If
        Catch
            Throw
        End Try
    End Sub

    'This will be executed when the user clicks Get History Button
    Private Sub ProcGetHistoryAction()
        Try
            Dim objGetHistory As Object
            objGetHistory = FnGetHistoryValues()
            If objGetHistory <> "-1" Then
                FnShowMsgPage(ToolTxt.Value.Trim(), False)
            Else
                FnRetriveFromDs()
                HdnDynTlBrChange.Value = ToolTxt.Value & "#" & HdnDynTlBrChange.Value
                ViewState("ClrKeyFlds") = False
                ViewState("ClrNonKeyFlds") = False
                FnShowNonKeyFlds(False, True)
                'Disable Validatons in Delete Mode
                FnEnableBtnCtls(True)
                SetFocus("txtGetIt")
            End If

        Catch
            Throw
        End Try
    End Sub

    'This will be executed when the user clicks Get Draft Button
    Private Sub ProcGetDraftAction()
        Try
            Dim objGetDraft As Object
            objGetDraft = FnGetDraftValues()
            If objGetDraft <> "-1" Then
                FnShowMsgPage(ToolTxt.Value.Trim(), False)
                Exit Sub
            Else
                'Retrive From Ds
                FnRetriveFromDs()
                'Toolbar 
                HdnDynTlBrChange.Value = ToolTxt.Value & "#" & HdnDynTlBrChange.Value
                'Clear Dataset
                ViewState("ClrKeyFlds") = False
                ViewState("ClrNonKeyFlds") = False
                FnShowNonKeyFlds(True, True)
                FnEnableBtnCtls(True)
            End If

        Catch
            Throw
        End Try
    End Sub

    'Procedure that handles Get Unauthorised
    Private Sub ProcGetUnauthorised()
        Try
            Dim objGetUnauthorised As Object
            objGetUnauthorised = FnGetUnauthorised()
            If objGetUnauthorised <> "-1" Then
                FnShowMsgPage(ToolTxt.Value.Trim(), False)
                Exit Sub
            Else
                FnRetriveFromDs()
                HdnDynTlBrChange.Value = ToolTxt.Value & "#" & HdnDynTlBrChange.Value
                ViewState("ClrKeyFlds") = False
                ViewState("ClrNonKeyFlds") = False
                'Disable Validatons in Delete Mode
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

    'Procedure that handles Approvals
    Private Sub ProcApprovalAction()
        Try
            Dim objAppr, objRetVal As Object
            objAppr = FnSaveValues()
            If objAppr <> "-1" Then
                FnShowMsgPage(ToolTxt.Value.Trim(), False)
                Exit Sub
            Else
                FnRetriveFromDs()
                HdnDynTlBrChange.Value = ToolTxt.Value & "#" & HdnDynTlBrChange.Value
                ViewState("ClrKeyFlds") = True
                ViewState("ClrNonKeyFlds") = True
                'Execute and Reset Selector and Hidden button will be clicked onExit of MsgBox
                HdnErrMsgTxt.Value = "-1"
                FnShowMsgPage("AP", True)
            End If
        Catch
            Throw
        End Try
    End Sub

    'Procedure that handles Rejections
    Private Sub ProcRejectAction()
        Try
            Dim objAppr, objRetVal As Object
            objAppr = FnSaveValues()
            If objAppr <> "-1" Then
                FnShowMsgPage(ToolTxt.Value.Trim(), False)
                Exit Sub
            Else
                FnRetriveFromDs()
                HdnDynTlBrChange.Value = ToolTxt.Value & "#" & HdnDynTlBrChange.Value
                ViewState("ClrKeyFlds") = True
                ViewState("ClrNonKeyFlds") = True
                'Execute and Reset Selector and Hidden button will be clicked onExit of MsgBox
                HdnErrMsgTxt.Value = "-1"
                FnShowMsgPage("R", True)
            End If
        Catch
            Throw
        End Try
    End Sub



    'Procedure that handles Confrim operations
    Private Sub ProcConfirmAction()
        Try
            Dim objConfirm, objRetVal As Object
            objConfirm = FnSaveValues()
            If objConfirm <> "-1" Then
                FnShowMsgPage(ToolTxt.Value.Trim(), False)
                Exit Sub
            Else
                FnRetriveFromDs()
                HdnDynTlBrChange.Value = ToolTxt.Value & "#" & HdnDynTlBrChange.Value
                ViewState("ClrKeyFlds") = True
                ViewState("ClrNonKeyFlds") = True
                'Execute and Reset Selector and Hidden button will be clicked onExit of MsgBox
                HdnErrMsgTxt.Value = "-1"
                FnShowMsgPage("CN", True)
            End If
        Catch
            Throw
        End Try
    End Sub

    'Procedure to handle operations after user clicks Execute
    Private Sub ProcExecuteAction()
        Try
            Dim objExecute As Object
            objExecute = FnExecuteValues()
            If objExecute <> "-1" Then
                FnShowMsgPage(ToolTxt.Value.Trim(), False)
                Exit Sub
            Else
                HdnErrMsgTxt.Value = "-1"
                FnShowMsgPage("E", True)
            End If
        Catch
            Throw
        End Try
    End Sub

    'Procedure to handle Print Action
    Private Sub ProcPrintAction()
        Try
            Dim objPrint As Object
            objPrint = FnPrintValues()
            If objPrint <> "-1" Then
                FnShowMsgPage(ToolTxt.Value.Trim(), False)
                Exit Sub
            Else
                Dim drRow As DataRow
                ' Takes the report address from the first TBLCONTROLDEF row. An empty table throws
                ' here.
                drRow = dsFlds.Tables("TBLCONTROLDEF").Rows(0)
                ProcGenerateRpt(drRow.Item("URL"))
                FnFocusToFirstCtl()
            End If
        Catch
            Throw
        End Try
    End Sub

    'Procedure to hanlde the activities when the user clicks delete
    Private Sub ProcDeleteAction()
        Try
            Dim objDelete As Object
            objDelete = FnDeleteValues()
            If objDelete <> "-1" Then
                FnShowMsgPage(ToolTxt.Value.Trim(), False)
                Exit Sub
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

    'This procedure will handle the operations once the user clicks Cancel
    Private Sub ProcCancelAction()
        Try
            ' A child page leaves the parent form's controls untouched.
            If Not IsChildPage Then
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
            'Hide Xml File if its made visible
            Xml2.Visible = False
            ' Both flags True make the next clear empty key and non-key fields alike.
            ViewState("ClrKeyFlds") = True
            ViewState("ClrNonKeyFlds") = True
            ViewState("FocusToCtrl") = Nothing
            'Remove the Toolbar PArent Window Action Value from session in cancel operation
            Session(FnRetPageHdnVal(HdnPageQryStrVal.Value, 2) & "PrntTlBarAXN") = Nothing
            'Remove the OMTaskGroup flag from ViewState
            ViewState("OMTaskGroup") = Nothing
            FnChangeColValues("evTaskName", "", False)
            'Rest of the ClrCtls and set to focus Control ID

            FnClearCtls()
            FnClearDataset()
            FnClearKeyCtls()

            'If any Child Page is visible after clicking 
            'Chart Navigation button, then dont show the Non Key Fields
            'While returning from child page to Parent

            'Issue moved as Non Key field from KEY field
            FnShowNonKeyFlds(False, True)
        Catch
            Throw
        End Try
    End Sub

    'This proecdure will be executed when the user clicks the clear button on Tool Bar
    Private Sub ProcClearAction()
        Try
            If ViewState("ClrKeyFlds") = True Then
                'Clear Key Controls Div
                FnClearKeyCtls()
                If Not IsChildPage Then
                    ' Clear Child Page Ctls before add, edit, view operation
                    FnClearParentFrmKeyCtls()
                End If
                ' Set the Focus to First Control in Details Tab
                If Not IsStartupScriptRegistered("focus") Then
                    FnFocusToFirstKCtl()
                End If
            End If
            If ViewState("ClrNonKeyFlds") = True Then
                FnClearCtls()
                If Not IsChildPage Then
                    FnClearParentFrmCtls()
                End If
                If Not IsStartupScriptRegistered("focus") Then
                    FnFocusToFirstCtl()
                End If
            End If
            FnClearDataset()

        Catch
            Throw
        End Try
    End Sub

    'Procedure that will hanlde the operations if the user clicks the Edit link button of the Tool bar
    Private Sub ProcEditAction()
        Try
            Dim objRetVal, objEdit As Object
            objRetVal = FnRetValues()
            If objRetVal <> "-1" Then
                FnShowMsgPage(ToolTxt.Value.Trim(), False)
                Exit Sub
            Else
                FnRetriveFromDs()
                If FnRtnColValue("evRecModifiedStatus") = "Y" Then
                    ' A modified record gets "D|Y:" inserted after the "#". With ToolTxt "E" and
                    ' an existing value "X", the result is "E#D|Y:X".
                    HdnDynTlBrChange.Value = ToolTxt.Value & "#" & "D|Y:" & HdnDynTlBrChange.Value
                Else
                    HdnDynTlBrChange.Value = ToolTxt.Value & "#" & HdnDynTlBrChange.Value
                End If
                ViewState("ClrKeyFlds") = False
                ViewState("ClrNonKeyFlds") = False
                FnShowNonKeyFlds(True, True)
                FnEnableBtnCtls(True)
                ' "Y" opens the record in edit mode with all field controls disabled.
                If HDNDisableAll.Value = "Y" Then
                    FnEnableCtls(False)
                    FnEnableSubCtls(False)
                End If
            End If
        Catch
            Throw
        End Try
    End Sub

    'Procedure to add a page
    Private Sub ProcAddAction()
        Try
            Dim objRetVal As Object
            objRetVal = FnRetValues()
            If objRetVal <> "-1" Then
                FnShowMsgPage(ToolTxt.Value.Trim(), False)
                Exit Sub
            Else
                If Not IsChildPage Then
                    FnClearParentFrmCtls()
                End If
                FnClearCtls()
                FnRetriveFromDs()
                HdnDynTlBrChange.Value = ToolTxt.Value & "#" & HdnDynTlBrChange.Value
                ViewState("ClrKeyFlds") = False
                ' Add keeps the key fields but clears the non-key fields on the next clear.
                ViewState("ClrNonKeyFlds") = True
                FnShowNonKeyFlds(True, True)
                FnEnableBtnCtls(True)
            End If
        Catch
            Throw
        End Try
    End Sub

    'Procedure to open the Main Page
    Private Sub ProcMainPgOpenAction()
        Dim objRetVal As Object
        Dim strMenuId As String
        Dim strScrId, strMnPath, strACR, OurPage As String
        Try
            'This procedure handles when a main page is opened
            'Get the Values from Hidden fields
            'Retrive the MenuID, ScreenID, ACTION, Menu Path from Page Value
            strMenuId = FnRetPageHdnVal(Me.HdnPageQryStrVal.Value, 1)
            strScrId = FnRetPageHdnVal(Me.HdnPageQryStrVal.Value, 2)
            strMnPath = FnRetPageHdnVal(Me.HdnPageQryStrVal.Value, 3)
            strACR = FnRetPageHdnVal(Me.HdnPageQryStrVal.Value, 4)
            objRetVal = FnRetValues()
            If objRetVal <> "-1" Then
                FnShowMsgPage(ToolTxt.Value.Trim(), False)
                'To check the Action and Load CMenus in VIEW 
                ViewState("DoLdCMenu") = "N"

            Else
                AsgnEntColintoStorage()
                AsgnDsfldsintoSession()
                'Load CMenu only if OM Action is valid
                ViewState("DoLdCMenu") = "Y"
                If IsChildPage = True Then
                    ' Redirect with False does not end the response, so ProcViewPgOpenAction below
                    ' still runs and registers its scripts on this response.
                    Response.Redirect(StrOpenPageName & "?ACR=" & strACR & "&MID=" & strMenuId & "&SCR=" & strScrId & "&MPT=" & strMnPath & "&CHILD=YES" _
                    , False)
                Else
                    Response.Redirect(StrOpenPageName & "?ACR=" & strACR & "&MID=" & strMenuId & "&SCR=" & strScrId & "&MPT=" & strMnPath, False)
                End If
                Call ProcViewPgOpenAction()
            End If
        Catch
            Throw
        End Try
    End Sub

    'Procedure to open up the view mode page
    Private Sub ProcViewPgOpenAction()
        Try
            ' Forces view mode before the toolbar script and the "V#" prefix are built from
            ' ToolTxt.
            ToolTxt.Value = "V"
            FnChangeToPreTBAction()
            FnRetriveFromDs()
            HdnDynTlBrChange.Value = ToolTxt.Value & "#" & HdnDynTlBrChange.Value
            ViewState("ClrKeyFlds") = False
            ViewState("ClrNonKeyFlds") = False
            'Refresh Non Key Classification Fields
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
        Try
            Dim StrTBMode As String
            Dim strTemp As String
            ' ViewState returns Object, so this comparison is late-bound. An empty ScrType
            ' compares equal to Nothing and falls back to the child-page test.
            If ViewState("ScrType") <> Nothing Then
                StrTBMode = (ViewState("ScrType"))
            Else
                If blnHasChildPage = True Then
                    ' "Y" when the screen has a child page, "N" otherwise. The same mode goes to
                    ' both the hidden field and the client toolbar calls.
                    StrTBMode = "Y"
                Else
                    StrTBMode = "N"
                End If
            End If
            Me.HdnScrType.Value = Trim(StrTBMode)
            strTemp = "<SCRIPT language='javascript'>objTB.Build('" & Trim(StrTBMode) & "');objTB.fnChangeTBBtn('" & Trim(StrTBMode) & "');</SCRIPT>"
            RegisterStartupScript("ChangeToPreTBAction", strTemp)
        Catch
            Throw
        End Try
    End Sub

    Private Sub SetFocus(ByVal ctrl As String)
        Dim strScript As String
        Try
            ' The element with this id must exist on the page, or the script fails on a null
            ' element. A disabled control is left unfocused.
            strScript = "<SCRIPT language='javascript'>if (document.getElementById('" & ctrl & "').disabled == false){document.getElementById('" & ctrl & "').focus()};</SCRIPT>"
            ' Registered under the key "focus", the same key ProcClearAction tests before setting
            ' its own focus.
            RegisterStartupScript("focus", strScript)
        Catch
            Throw
        End Try
    End Sub

    'Script registration to begin OM task group
    Private Sub ProcRegStartOMTask(ByVal strTaskGroup As String, Optional ByVal IsFromPB As Boolean = False)
        Try
            Dim strOMTask As String

            ' strTaskGroup is emitted verbatim as the script body, so it must already be valid
            ' JavaScript.
            strOMTask = "<SCRIPT language='javascript'>" & strTaskGroup & "</SCRIPT>"
            If Not IsFromPB Then
                ' The two keys differ, so a postback task script and an action task script can
                ' both be emitted on one response. Repeating a key keeps only the first.
                RegisterStartupScript("OMTask", strOMTask)
            Else
                RegisterStartupScript("DefaultOMTask", strOMTask)
            End If
        Catch
            Throw
        End Try
    End Sub

    'Procedure to clear the values in Handler generated dataset.
    'This dataset has the values of action in Page Load and PB

    Private Sub ProcClearOMTaskDS(ByRef dsFlds As DataSet)
        Try
            Dim i As Integer
            ' Only the per-row action columns are blanked. The rows themselves stay, so the row
            ' count is unchanged. The TBLOMTASK table must exist.
            For i = 0 To dsFlds.Tables("TBLOMTASK").Rows.Count - 1
                With dsFlds.Tables("TBLOMTASK").Rows(i)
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

    ''' <summary>
    ''' Copies each view row's Value into the PageCtlCaption of the DETAIL/Table node whose
    ''' PageCtlName matches. Names with no matching node are skipped, and only the first caption
    ''' node is changed.
    ''' </summary>
    Private Sub ProcAsgnCaptn(ByRef xmlDoc As XmlDocument, ByVal DView As DataView)
        Dim strPrefix As String = FnRetPageHdnVal(HdnPageQryStrVal.Value, 1)
        Try
            Dim strXPath As String
            Dim nodeCurNode As XmlNode
            Dim nodelist As XmlNodeList
            For i As Integer = 0 To DView.Count - 1
                strXPath = "DETAIL/Table[PageCtlName='" & Mid(DView.Item(i)("Name"), strPrefix.Length + 2) & "']/PageCtlName"
                nodeCurNode = xmlDoc.SelectSingleNode(strXPath)
                If Not IsNothing(nodeCurNode) Then
                    nodelist = nodeCurNode.ParentNode.SelectNodes("PageCtlCaption")
                    If nodelist.Count > 0 Then
                        nodelist.Item(0).InnerText = DView.Item(i)("Value")
                    End If
                End If
            Next
        Catch
            Throw
        End Try
    End Sub

    Private Sub ProcChildMenu(ByVal StrToolTxt As String)
        Try

            Dim xDs As New DataSet
            Dim Index As Integer
            Dim i As Integer
            Dim Counter As Integer

            Dim StrSQL As String
            Dim childXML As String
            Dim xrel As Data.DataRelation
            Dim xmlDoc As New XmlDocument
            Dim strMenuId As String

            'Resolving bug, SCR ID is passed instead of passing MID
            'Added If Condition to differentiate Whether the child page is called from Menu or from a Page
            If (Request.QueryString("MID") <> "") Then
                ' A page-opened child passes MID in the query string. Otherwise the menu id comes
                ' from the hidden page value.
                strMenuId = Request.QueryString("MID")
            Else
                strMenuId = FnRetPageHdnVal(Me.HdnPageQryStrVal.Value, 1)
            End If

            ' The first argument joins the user id, the screen id from the hidden value, the
            ' formatted date, two spaces and the time of day. For user "U1" and screen "S9" it
            ' gives "U1S9<date>  10:15:30.1234567".
            xDs = ObjOmMgr.FnGetChildMnuDetl(Session("evUsrId") + FnRetPageHdnVal(Me.HdnPageQryStrVal.Value, 2) + FnDateTimeStamp(Global_asax.DateFormat), StrToolTxt, Session("evUsrId"), strMenuId, Session("evJobRole"))
            xDs.DataSetName = "menubars"
            If xDs.Tables.Count > 0 Then
                xDs.Tables(0).TableName = "menus"
                ' A first column named "Exit" means there is no child menu to build, so the menu
                ' XML stays hidden.
                If xDs.Tables(0).Columns(0).ColumnName = "Exit" Then
                    Xml2.Visible = False
                    Exit Sub
                End If
            End If
            If (xDs.Tables.Count > 1) Then
                ' A result with no item rows hides the menu rather than rendering empty menus.
                If (xDs.Tables(1).Rows.Count = 0) Then
                    Xml2.Visible = False
                    Exit Sub
                End If
                xDs.Tables(1).TableName = "items"
                ' Menus column 0 is tied to items column 0 with constraints on. A duplicate menu
                ' key, or an item whose key has no menu, throws here. Nested output places items
                ' inside their menu in GetXml.
                xrel = New DataRelation("items", xDs.Tables(0).Columns(0), xDs.Tables(1).Columns(0), True)

                xDs.Relations.Add(xrel)
                xrel.Nested = True

            End If

            'Resolving incorrect XML structure in case the no. of records is 1
            For Index = 1 To xDs.Tables.Count - 1
                xDs.Tables(Index).TableName = "items" & Index
                If (Index + 1 <= xDs.Tables.Count - 1) Then
                    xrel = New DataRelation("items" & Index, xDs.Tables(Index).Columns(1), xDs.Tables(Index + 1).Columns(0), True)

                    xDs.Relations.Add(xrel)
                    xrel.Nested = True
                End If
            Next

            childXML = xDs.GetXml()

            If (xDs.Tables.Count > 1) Then
                For i = 1 To xDs.Tables.Count - 1
                    ' Turns the numbered element names back into a plain "items" tag at every
                    ' depth, e.g. <items1> and <items2> both become <items>. The closing ">" keeps
                    ' "<items1>" from matching "<items10>".
                    childXML = Replace(childXML, "<items" & CStr(i) & ">", "<items>")
                    childXML = Replace(childXML, "</items" & CStr(i) & ">", "</items>")
                Next
            End If


            ' With no tables at all, Xml2 keeps whatever visibility it already had.
            If xDs.Tables.Count > 0 Then
                xmlDoc.LoadXml(childXML)
                Xml2.Document = xmlDoc
                Xml2.Visible = True
            End If
        Catch
            Throw
        End Try
    End Sub




    Private Sub ProcGenerateRpt(ByVal StrReportPath As String)
        'Open ReportDesigner BAsed on the Report Path Given. Taken from Report Configuration Table.
        Try
            ' The path is placed inside a single-quoted JavaScript string, where a backslash is an
            ' escape. "Reports\A.rpt" must be sent as "Reports\\A.rpt".
            StrReportPath = StrReportPath.Replace("\", "\\")
            Dim StrScript As String
            StrScript = "<script language='javascript'>"
            StrScript = StrScript & "window.open('" & StrReportPath & "','OpenReport','width=450,height=400,menubar=yes,resizable=yes,status=no,location=no,titlebar=no,scrollbars=yes,modal=yes')"
            StrScript = StrScript & "</script>"
            RegisterStartupScript("OpenReport", StrScript)
        Catch
            Throw
        End Try
    End Sub


    Private Sub ProcAsgnValToCaptn(ByRef xmlDoc As XmlDocument)
        Try
            Dim strMenuId As String
            strMenuId = FnRetPageHdnVal(Me.HdnPageQryStrVal.Value, 1)
            ' Each caption gets a default text, the XML key, and a resource read by "<first hidden
            ' field>_<key>" in strlang. For a first field "M1", the key is "M1_BrID".
            LTXTPGCaption.Text = FnAsgnCaptn(xmlDoc, "Internal Account Transaction", "PGCaption", objTdll.FNReadResource(strMenuId & "_PGCaption", strlang, "CAPTION"))
            LTXTBrID.Text = FnAsgnCaptn(xmlDoc, "Branch ID", "BrID", objTdll.FNReadResource(strMenuId & "_BrID", strlang, "CAPTION"))
            LCBOCyID.Text = FnAsgnCaptn(xmlDoc, "Currency ID", "CyID", objTdll.FNReadResource(strMenuId & "_CyID", strlang, "CAPTION"))
            LTTNInsGrpID.Text = FnAsgnCaptn(xmlDoc, "Transactions ID", "InsGrpID", objTdll.FNReadResource(strMenuId & "_InsGrpID", strlang, "CAPTION"))

            LTXTAcctID.Text = FnAsgnCaptn(xmlDoc, "Account ID", "AcctID", objTdll.FNReadResource(strMenuId & "_AcctID", strlang, "CAPTION"))
            LTXTOprID.Text = FnAsgnCaptn(xmlDoc, "Business Operation", "OprID", objTdll.FNReadResource(strMenuId & "_OprID", strlang, "CAPTION"))
            LLBLBusnDt.Text = FnAsgnCaptn(xmlDoc, "Business Date", "BusnDt", objTdll.FNReadResource(strMenuId & "_BusnDt", strlang, "CAPTION"))
            LCHKCHKForIDH.Text = FnAsgnCaptn(xmlDoc, "Fetch Transactions", "CHKForIDH", objTdll.FNReadResource(strMenuId & "_CHKForIDH", strlang, "CAPTION"))


            LTXTBRSPrdId.Text = FnAsgnCaptn(xmlDoc, "MemberID", "BRSPrdId", objTdll.FNReadResource(strMenuId & "_BRSPrdId", strlang, "CAPTION"))
            LTXTBRSAcctID.Text = FnAsgnCaptn(xmlDoc, "DD Amount", "BRSAcctID", objTdll.FNReadResource(strMenuId & "_BRSAcctID", strlang, "CAPTION"))

            LTXTCheqNo.Text = FnAsgnCaptn(xmlDoc, "Cheque No", "CheqNo", objTdll.FNReadResource(strMenuId & "_CheqNo", strlang, "CAPTION"))
            LTTDInstrDt_TEXT.Text = FnAsgnCaptn(xmlDoc, "Cheque Date", "InstrDt", objTdll.FNReadResource(strMenuId & "_InstrDt", strlang, "CAPTION"))

            ' The resource key suffix here is "DistTo", while the XML key is "InFavourOf". They
            ' are looked up independently.
            LTXTDistTo.Text = FnAsgnCaptn(xmlDoc, "InFavourOf", "InFavourOf", objTdll.FNReadResource(strMenuId & "_DistTo", strlang, "CAPTION"))




        Catch
            Throw
        End Try
    End Sub


#End Region


End Class
