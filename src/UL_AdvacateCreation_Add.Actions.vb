' Toolbar action handlers and shared helpers for a record-entry page. Each action calls a data
' routine that returns "-1" on success; any other result shows the message page with the current
' toolbar text and stops. On success, most actions reload the controls from dsFlds through
' FnRetriveFromDs and prepend the toolbar code to HDNDynTlBrChange. They also set the ViewState
' flags ClrKeyFlds and ClrNonKeyFlds, which ProcClearAction reads later to decide which controls
' to wipe. Page identity comes from FnRetPageHdnVal on HdnPageQryStrVal (part 1 menu id, 2 screen
' id, 3 menu path, 4 ACR), and the screen id keys the per-screen Session entries. Client-side
' behaviour is emitted as named startup scripts, and only the first script registered under a
' given key in a request is rendered.
#Region "Imports"
Imports System
Imports System.Data
Imports System.Data.SqlClient
Imports System.Math
Imports System.Xml

Imports DAL_CustInfo
Imports OM_CustInfo
Imports System.Web.UI.WebControls
#End Region

Partial Public Class UL_AdvacateCreation_Add
    Inherits System.Web.UI.Page

#Region "Variables"
    '**----------------------General Declaration--------------------------**

    'to hold parent page childpg indicator

    'to Save for after authorization redirect

#End Region

#Region "UserDefined"
#Region "User Defined Functions"

#Region "Procedures"


    ''' <summary>
    ''' Stores dsFlds in Session under the screen id plus "Dsflds" (screen id "S01" gives
    ''' "S01Dsflds"), so GetDsfldsFrmSession can restore it on a later request that carries the same
    ''' HdnPageQryStrVal.
    ''' </summary>
    Private Sub AsgnDsfldsintoSession()
        Try
            Dim StrPgName As String = FnRetPageHdnVal(HdnPageQryStrVal.Value, 2)
            If Session(StrPgName & "Dsflds") Is Nothing Then
                Session.Add(StrPgName & "Dsflds", dsFlds)
            Else
                Session(StrPgName & "Dsflds") = dsFlds
            End If
        Catch ex As Exception
            ' A bare Throw rethrows with the original stack trace; every handler in this class
            ' uses this pattern, so errors reach the caller unchanged.
            Throw
        End Try
    End Sub

    'Assigning Dsflds from the session
    Private Sub GetDsfldsFrmSession()
        ' When nothing is stored for this screen, dsFlds keeps whatever value it already holds
        ' rather than being set to Nothing.
        Try
            Dim StrPgName As String = FnRetPageHdnVal(HdnPageQryStrVal.Value, 2)
            If Not Session(StrPgName & "Dsflds") Is Nothing Then
                dsFlds = Session(StrPgName & "Dsflds")
            End If
        Catch ex As Exception
            Throw
        End Try
    End Sub

    'Procedure used to refresh Active Session Vars.
    Private Sub ProcRefreshSessions()
        Try
            ' Uses the user's browser language when the Session has one, otherwise the branch
            ' default language.
            If Not IsNothing(Session("evUsrBrwLang")) Then
                strlang = Session("evUsrBrwLang")
            Else
                strlang = Session("evBrDefLangId")
            End If
            tdBusDt.InnerText = Session("evBusnsDt")
            ' The status panel shows the server's calendar date, while tdBusDt shows the business
            ' date held in Session; the two can differ.
            sbDatePnl.InnerText = Now.Date
            FnRecModifyStatus(False)
            ' The screen type read here is carried into the query string that ProcMainPgOpenAction
            ' builds for its redirect.
            StrScrType = Request.QueryString("SCRTYP")
        Catch ex As Exception
            Throw
        End Try
    End Sub

    'Assigning Control Values to Header,Footer and menutoolbar.
    Private Sub ProcAsgnEntValues()
        '**----------------------Menu Paths--------------------------**
        Try

            ' The hidden query-string value packs several parts: 1 is the menu id, 2 the screen id
            ' and 3 the menu path text.
            HdnMenuID.Value = FnRetPageHdnVal(HdnPageQryStrVal.Value, 1)
            HdnScreenID.Value = FnRetPageHdnVal(HdnPageQryStrVal.Value, 2)
            tdMenuPath.InnerText = FnRetPageHdnVal(HdnPageQryStrVal.Value, 3)
            '**---------------------------------------------------**

            tdBankName.InnerText = Session("evBnkName") & "-" & Session("evBrName")
            LBLCmpName.Text = Session("evCmpName")
            tdPrdDesc.InnerText = Session("evPrdDesc")
            sbUsrPnl.InnerText = Session("evUsrId") & "[" & Session("evJobRole") & "]"
        Catch ex As Exception
            Throw
        End Try
    End Sub

    'Draft Action
    Private Sub ProcDraftAction()
        Try
            Dim objResult As Object
            ' "-1" means success, and any other result is treated as an error whose message
            ' depends on the current toolbar code.
            objResult = FnSaveValues()
            If objResult <> "-1" Then
                FnShowMsgPage(Me.ToolTxt.Value.Trim, False)
                Exit Sub
            End If
            FnRetriveFromDs()
            ' Prepends the action code with a "#" separator, so ToolTxt "A" and an existing value
            ' "B#C" become "A#B#C".
            HDNDynTlBrChange.Value = ToolTxt.Value & "#" & HDNDynTlBrChange.Value
            ' Both flags set True mean the next ProcClearAction wipes key and non-key controls.
            ViewState("ClrKeyFlds") = True
            ViewState("ClrNonKeyFlds") = True
            ' "-1" in the error field tells the message page the action succeeded; the first
            ' argument is this action's message code.
            HdnErrMsgTxt.Value = "-1"
            FnShowMsgPage("F", True)
        Catch ex As Exception
            Throw
        End Try
    End Sub

    'GetHistory Action
    Private Sub ProcGetHistoryAction()
        Try
            Dim objResult As Object
            objResult = FnGetHistoryValues()
            If objResult <> "-1" Then
                FnShowMsgPage(Me.ToolTxt.Value.Trim, False)
                Exit Sub
            End If
            FnRetriveFromDs()
            HDNDynTlBrChange.Value = ToolTxt.Value & "#" & HDNDynTlBrChange.Value
            ' The flags are left False so a later Clear keeps the history record on screen.
            ViewState("ClrKeyFlds") = False
            ViewState("ClrNonKeyFlds") = False
            FnShowNonKeyFlds(False, True)
            FnEnableBtnCtls(True)
            SetFocus("txtGetIt")
        Catch ex As Exception
            Throw
        End Try
    End Sub

    'GetDraft Action
    Private Sub ProcGetDraftAction()
        Try
            Dim objResult As Object
            objResult = FnGetDraftValues()
            If objResult <> "-1" Then
                FnShowMsgPage(Me.ToolTxt.Value.Trim, False)
                Exit Sub
            End If
            FnRetriveFromDs()
            HDNDynTlBrChange.Value = ToolTxt.Value & "#" & HDNDynTlBrChange.Value
            ViewState("ClrKeyFlds") = False
            ViewState("ClrNonKeyFlds") = False
            FnShowNonKeyFlds(True, True)
            FnEnableBtnCtls(True)
        Catch ex As Exception
            Throw
        End Try
    End Sub

    'Getunauthorised
    Private Sub ProcGetUnauthorised()
        Try
            Dim objResult As Object
            objResult = FnGetUnauthorised()
            If objResult <> "-1" Then
                FnShowMsgPage(Me.ToolTxt.Value.Trim, False)
                Exit Sub
            End If
            FnRetriveFromDs()
            HDNDynTlBrChange.Value = ToolTxt.Value & "#" & HDNDynTlBrChange.Value
            ' Keeps the loaded record's fields, and calls the key and sub-key control helpers with
            ' False so the fetched key is left as loaded while only the buttons get True.
            ViewState("ClrKeyFlds") = False
            ViewState("ClrNonKeyFlds") = False
            FnShowNonKeyFlds(False, False)
            FnEnableKeyCtls(False)
            FnEnableSubKeyCtls(False)
            FnEnableBtnCtls(True)
            SetFocus("txtGetIt")
        Catch ex As Exception
            Throw
        End Try
    End Sub

    'Approval Action
    Private Sub ProcApprovalAction()
        Try
            Dim objResult As Object
            ' Approval, Reject and Confirm all go through FnSaveValues with identical steps and
            ' differ only in the message code ("AP", "R", "CN").
            objResult = FnSaveValues()
            If objResult <> "-1" Then
                FnShowMsgPage(Me.ToolTxt.Value.Trim, False)
                Exit Sub
            End If
            FnRetriveFromDs()
            HDNDynTlBrChange.Value = ToolTxt.Value & "#" & HDNDynTlBrChange.Value
            ViewState("ClrKeyFlds") = True
            ViewState("ClrNonKeyFlds") = True
            HdnErrMsgTxt.Value = "-1"
            FnShowMsgPage("AP", True)
        Catch ex As Exception
            Throw
        End Try
    End Sub

    'Reject Action
    Private Sub ProcRejectAction()
        Try
            Dim objResult As Object
            objResult = FnSaveValues()
            If objResult <> "-1" Then
                FnShowMsgPage(Me.ToolTxt.Value.Trim, False)
                Exit Sub
            End If
            FnRetriveFromDs()
            HDNDynTlBrChange.Value = ToolTxt.Value & "#" & HDNDynTlBrChange.Value
            ViewState("ClrKeyFlds") = True
            ViewState("ClrNonKeyFlds") = True
            HdnErrMsgTxt.Value = "-1"
            FnShowMsgPage("R", True)
        Catch ex As Exception
            Throw
        End Try
    End Sub

    'Confirm Action
    Private Sub ProcConfirmAction()
        Try
            Dim objResult As Object
            objResult = FnSaveValues()
            If objResult <> "-1" Then
                FnShowMsgPage(Me.ToolTxt.Value.Trim, False)
                Exit Sub
            End If
            FnRetriveFromDs()
            HDNDynTlBrChange.Value = ToolTxt.Value & "#" & HDNDynTlBrChange.Value
            ViewState("ClrKeyFlds") = True
            ViewState("ClrNonKeyFlds") = True
            HdnErrMsgTxt.Value = "-1"
            FnShowMsgPage("CN", True)
        Catch ex As Exception
            Throw
        End Try
    End Sub

    'Execute Action
    Private Sub ProcExecuteAction()
        Try
            Dim objResult As Object
            ' Execute neither reloads controls nor touches the clear flags, so the next Clear
            ' behaves as the previous action left it.
            objResult = FnExecuteValues()
            If objResult <> "-1" Then
                FnShowMsgPage(Me.ToolTxt.Value.Trim, False)
                Exit Sub
            End If
            HdnErrMsgTxt.Value = "-1"
            FnShowMsgPage("E", True)
        Catch ex As Exception
            Throw
        End Try
    End Sub

    'Print Action
    Private Sub ProcPrintAction()
        Try
            Dim objResult As Object
            objResult = FnPrintValues()
            If objResult <> "-1" Then
                FnShowMsgPage(Me.ToolTxt.Value.Trim, False)
                Exit Sub
            End If

            ' The report URL comes from the first row of TBLCONTROLDEF, so that table must hold at
            ' least one row when Print succeeds.
            With dsFlds.Tables("TBLCONTROLDEF").Rows(0)
                ProcGenerateRpt(.Item("URL"))
            End With

            FnFocusToFirstCtl()
        Catch ex As Exception
            Throw
        End Try
    End Sub

    'Delete Action
    Private Sub ProcDeleteAction()
        Try
            Dim objResult As Object
            ' Delete reloads controls but leaves the clear flags as they were.
            objResult = FnDeleteValues()
            If objResult <> "-1" Then
                FnShowMsgPage(Me.ToolTxt.Value.Trim, False)
                Exit Sub
            End If
            FnRetriveFromDs()
            HDNDynTlBrChange.Value = ToolTxt.Value & "#" & HDNDynTlBrChange.Value
            HdnErrMsgTxt.Value = "-1"
            FnShowMsgPage("D", True)
        Catch ex As Exception
            Throw
        End Try
    End Sub

    'Procedure to perform Cancel:
    Private Sub ProcCancelAction()
        Try
            'Clears the Parent Form's Control for this Child Page
            If IsChildPage = False Then
                FnClearParentFrmCtls()
                FnClearParentFrmKeyCtls()
            End If

            sbRecStatus.InnerText = ""
            sbRecModifiedStatus.InnerText = ""
            sbModifiedBy.InnerText = ""
            sbModifiedDate.InnerText = ""
            ' Each status-bar text cleared above has a matching column value that is blanked too,
            ' so a reload does not bring the old status back.
            FnChangeColValues("evRecStatus", "", False)
            FnChangeColValues("evRecModifiedStatus", "", False)
            FnChangeColValues("evModifiedBy", "", False)
            FnChangeColValues("evModifiedDate", "", False)
            Xml2.Visible = False
            ViewState("ClrKeyFlds") = True
            ViewState("ClrNonKeyFlds") = True
            ViewState("FocusToCtrl") = Nothing
            ' Drops this screen's stored parent-toolbar action from Session, using the screen id
            ' as the key prefix.
            Session(FnRetPageHdnVal(HdnPageQryStrVal.Value, 2) & "PrntTlBarAXN") = Nothing
            ViewState("OMTaskGroup") = Nothing
            FnChangeColValues("evTaskName", "", False)
            FnClearCtls()
            FnClearDataset()
            FnClearKeyCtls()
            FnShowNonKeyFlds(False, True)
        Catch ex As Exception
            Throw
        End Try
    End Sub

    'Procedure to perform Clear:
    Private Sub ProcClearAction()
        Try
            ' A flag that was never set reads as Nothing, which compares as False here, so with no
            ' prior action only the dataset is cleared.
            If ViewState("ClrKeyFlds") = True Then
                FnClearKeyCtls()
                If Not IsChildPage Then FnClearParentFrmKeyCtls()
                ' Focus is set only if no "focus" script exists yet; if the key-field focus call
                ' registers one, the non-key focus call below is skipped.
                If Not IsStartupScriptRegistered("focus") Then FnFocusToFirstKCtl()
            End If
            If ViewState("ClrNonKeyFlds") = True Then
                FnClearCtls()
                If Not IsChildPage Then FnClearParentFrmCtls()
                If Not IsStartupScriptRegistered("focus") Then FnFocusToFirstCtl()
            End If
            FnClearDataset()
        Catch ex As Exception
            Throw
        End Try
    End Sub

    'Procedure to perform Add Edit Action:
    Private Sub ProcEditAction()
        Try
            Dim objResult As Object
            objResult = FnRetValues()
            If objResult <> "-1" Then
                FnShowMsgPage(Me.ToolTxt.Value.Trim, False)
                Exit Sub
            End If
            FnRetriveFromDs()
            ' A record flagged as modified gets "D|Y:" inserted after the separator, so ToolTxt
            ' "E" and an existing value "X" become "E#D|Y:X".
            If FnRtnColValue("evRecModifiedStatus") = "Y" Then
                HDNDynTlBrChange.Value = ToolTxt.Value & "#" & "D|Y:" & HDNDynTlBrChange.Value
            Else
                HDNDynTlBrChange.Value = ToolTxt.Value & "#" & HDNDynTlBrChange.Value
            End If
            ViewState("ClrKeyFlds") = False
            ViewState("ClrNonKeyFlds") = False
            FnShowNonKeyFlds(True, True)
        Catch ex As Exception
            Throw
        End Try
    End Sub

    'Procedure to on page load  ADD button:
    Private Sub ProcAddAction()
        Try
            Dim objResult As Object
            ' Add clears the non-key controls before reloading, and sets ClrKeyFlds False with
            ' ClrNonKeyFlds True so a later Clear keeps the entered key.
            objResult = FnRetValues()
            If objResult <> "-1" Then
                FnShowMsgPage(Me.ToolTxt.Value.Trim, False)
                Exit Sub
            End If
            If Not IsChildPage Then
                FnClearParentFrmCtls()
            End If
            FnClearCtls()
            FnRetriveFromDs()
            HDNDynTlBrChange.Value = ToolTxt.Value & "#" & HDNDynTlBrChange.Value
            ViewState("ClrKeyFlds") = False
            ViewState("ClrNonKeyFlds") = True
            FnShowNonKeyFlds(True, True)
            FnEnableBtnCtls(True)
        Catch ex As Exception
            Throw
        End Try
    End Sub

    'Procedure to perform Open Page on Main toolbar:
    Private Sub ProcMainPgOpenAction()
        Try
            Dim StrMnuId As String
            Dim StrScrId As String
            Dim StrMnuPath As String
            Dim StrAcr As String
            Dim objResult As Object

            StrMnuId = FnRetPageHdnVal(HdnPageQryStrVal.Value, 1)
            StrScrId = FnRetPageHdnVal(HdnPageQryStrVal.Value, 2)
            StrMnuPath = FnRetPageHdnVal(HdnPageQryStrVal.Value, 3)
            StrAcr = FnRetPageHdnVal(HdnPageQryStrVal.Value, 4)
            ' On failure DoLdCMenu is set to "N"; on success it is set to "Y" before the redirect.
            objResult = FnRetValues()
            If objResult <> "-1" Then
                FnShowMsgPage(Me.ToolTxt.Value.Trim, False)
                ViewState("DoLdCMenu") = "N"
                Exit Sub
            End If
            ' Column storage and dsFlds are saved before redirecting so the opened page can read
            ' them back through Session.
            AsgnEntColintoStorage()
            AsgnDsfldsintoSession()
            ViewState("DoLdCMenu") = "Y"
            If IsChildPage Then
                ' Redirect with False does not end the response at this point; the URL has the
                ' form page?ACR=..&MID=..&SCR=..&MPT=..&SCRTYP=.., plus &CHILD=YES on child pages.
                Response.Redirect(StrOpenPageName & "?ACR=" & StrAcr & "&MID=" & StrMnuId & "&SCR=" & StrScrId & "&MPT=" & StrMnuPath & "&SCRTYP=" & StrScrType & "&CHILD=YES", False)
            Else
                Response.Redirect(StrOpenPageName & "?ACR=" & StrAcr & "&MID=" & StrMnuId & "&SCR=" & StrScrId & "&MPT=" & StrMnuPath & "&SCRTYP=" & StrScrType, False)
            End If
        Catch ex As Exception
            Throw
        End Try
    End Sub

    Private Sub ProcViewPgOpenAction()

        Try
            ' ToolTxt is forced to "V" first, so the toolbar prefix written below starts with
            ' "V#".
            ToolTxt.Value = "V"
            FnChangeToPreTBAction()
            FnRetriveFromDs()
            HDNDynTlBrChange.Value = ToolTxt.Value & "#" & HDNDynTlBrChange.Value
            ViewState("ClrKeyFlds") = False
            ViewState("ClrNonKeyFlds") = False
            FnShowNonKeyFlds(True, False)
            FnEnableCtls(False)
            FnEnableSubCtls(False)
            FnEnableBtnCtls(True)
            SetFocus("txtGetIt")
        Catch ex As Exception
            Throw
        End Try
    End Sub

    'Changing Toolbar Actions During Page Load:
    'To change action buttons for Preauthorised tb
    Private Sub FnChangeToPreTBAction()
        Try
            Dim strBuild As String
            Dim strScrTyp As String
            ' An empty-string ScrType compares equal to Nothing here, so it falls through to the
            ' child-page default as well.
            If ViewState("ScrType") <> Nothing Then
                strScrTyp = ViewState("ScrType")
            Else
                If blnHasChildPage = True Then
                    ' With no stored screen type, "Y" is used when the page has a child page and
                    ' "N" when it does not.
                    strScrTyp = "Y"
                Else
                    strScrTyp = "N"
                End If
            End If
            HdnScrType.Value = Trim(strScrTyp)
            ' Both the toolbar build and the button change receive the same trimmed screen type,
            ' which is also copied to HdnScrType for the client.
            strBuild = "<SCRIPT language='javascript'>objTB.Build('" & Trim(strScrTyp) & "');objTB.fnChangeTBBtn('" & Trim(strScrTyp) & "');</SCRIPT>"
            RegisterStartupScript("ChangeToPreTBAction", strBuild)
        Catch ex As Exception
            Throw
        End Try
    End Sub

    'Common Procedure to Set Focus
    Private Sub SetFocus(ByVal ctrl As String)
        Try
            ' The client script moves focus only when the element is enabled; because the key
            ' "focus" is fixed, the first SetFocus call in a request wins.
            Dim StrScriptTxt As String = "<SCRIPT language='javascript'>if (document.getElementById('" & ctrl & "').disabled == false){document.getElementById('" & ctrl & "').focus()};</SCRIPT>"
            RegisterStartupScript("focus", StrScriptTxt)
        Catch ex As Exception
            Throw
        End Try
    End Sub

    'Common Procedure to Register Start up Script for OM Task
    Private Sub ProcRegStartOMTask(ByVal strTaskGroup As String, Optional ByVal IsFromPB As Boolean = False)
        Dim StrScriptTxt As String

        Try

            ' strTaskGroup is inserted as raw script text inside the script tags, with no
            ' escaping.
            StrScriptTxt = "<SCRIPT language='javascript'>" & strTaskGroup & "</SCRIPT>"
            ' Separate keys let a regular task script and a default task script both be emitted in
            ' the same request.
            If Not IsFromPB Then
                RegisterStartupScript("OMTask", StrScriptTxt)
            Else
                RegisterStartupScript("DefaultOMTask", StrScriptTxt)
            End If
        Catch ex As Exception
            Throw
        End Try
    End Sub

    'Common Procedure to Clear dataset  with out Execute Block values
    Private Sub ProcClearOMTaskDS(ByRef dsFlds As DataSet)
        ' Blanks the seven control-behaviour columns in each TBLOMTASK row and leaves every other
        ' column untouched; an empty table leaves the loop with nothing to do.
        Dim intCnt As Integer

        Try
            For intCnt = 0 To dsFlds.Tables("TBLOMTASK").Rows.Count - 1
                With dsFlds.Tables("TBLOMTASK").Rows(intCnt)
                    .Item("CTLID") = ""
                    .Item("ENABLE") = ""
                    .Item("VISIBLE") = ""
                    .Item("READONLY") = ""
                    .Item("ROWHIDE") = ""
                    .Item("CLEARCTL") = ""
                    .Item("FOCUSTOCTRL") = ""

                End With
            Next
        Catch ex As Exception
            Throw
        End Try
    End Sub

    'Common Procedure to Assign Captions to Controls
    Private Sub ProcAsgnCaptn(ByRef xmlDoc As XmlDocument, ByVal DView As Data.DataView)
        Dim xNodRead As XmlNode
        Dim xNodList As XmlNodeList
        Dim sbXpath As String
        ' Control names carry the menu id as a prefix, so its length decides how much of each name
        ' to strip.
        Dim Prefix As String = FnRetPageHdnVal(HdnPageQryStrVal.Value, 1)
        Dim intCnt As Integer
        Try
            For intCnt = 0 To DView.Count - 1
                ' Mid starts after the prefix plus one separator character, so prefix "M1" and
                ' name "M1_txtName" give "txtName", which selects the matching Table node.
                sbXpath = "DETAIL/Table[PageCtlName='" & Mid(DView(intCnt)("Name"), Prefix.Length + 2) & "']/PageCtlName"
                xNodRead = xmlDoc.SelectSingleNode(sbXpath)
                If Not IsNothing(xNodRead) Then
                    xNodList = xNodRead.ParentNode.SelectNodes("PageCtlCaption")
                    If xNodList.Count > 0 Then
                        ' Only the first PageCtlCaption under the matched node is updated; names
                        ' with no matching node are skipped.
                        xNodList.Item(0).InnerText = DView(intCnt)("Value")
                    End If
                End If
            Next
        Catch ex As Exception
            Throw
        End Try
    End Sub

    'Common Procedure Load Data
    Private Sub ProcChildMenu(ByVal StrToolTxt As String)
        Dim dsXml As DataSet
        Dim dr As DataRelation
        Dim intCnt As Integer
        Dim StrMid As String
        Dim XMLData As String
        Dim xmlDoc As XmlDocument

        Try
            dsXml = New DataSet()
            xmlDoc = New XmlDocument()
            ' A menu id in the query string takes priority over the one packed in the hidden
            ' field.
            If Request.QueryString("MID") <> "" Then
                StrMid = Request.QueryString("MID")
            Else
                StrMid = FnRetPageHdnVal(HdnPageQryStrVal.Value, 1)
            End If

            ' The first argument joins the user id, screen id and a timestamp into one string; the
            ' tool code, user, menu id and job role follow.
            dsXml = ObjOmMgr.FnGetChildMnuDetl(Session("evUsrId") + FnRetPageHdnVal(HdnPageQryStrVal.Value, 2) + FnDateTimeStamp(Global_asax.DateFormat), StrToolTxt, Session("evUsrId"), StrMid, Session("evJobRole"))
            dsXml.DataSetName = "menubars"
            'Put into Variable here we don't need to add to the relations.
            If dsXml.Tables.Count > 0 Then
                dsXml.Tables(0).TableName = "menus"
                ' A first column named "Exit" on the first table hides the child menu and stops
                ' before any XML is built.
                If dsXml.Tables(0).Columns(0).ColumnName = "Exit" Then
                    Xml2.Visible = False
                    Exit Sub
                End If
            End If

            'create relations only for menu items.
            If dsXml.Tables.Count > 1 Then
                ' An empty second table also hides the menu, so a menu is only shown when it has
                ' at least one item.
                If dsXml.Tables.Item(1).Rows.Count = 0 Then
                    Xml2.Visible = False
                    Exit Sub
                End If
                dsXml.Tables(1).TableName = "items"
                ' The relation is created with constraints and Nested set, so GetXml writes item
                ' rows inside their parent menu element.
                dr = New DataRelation("items", dsXml.Tables(0).Columns(0), dsXml.Tables(1).Columns(0), True)
                dsXml.Relations.Add(dr)
                dr.Nested = True
            End If

            For intCnt = 1 To dsXml.Tables.Count - 1
                ' This renames table 1 from "items" to "items1" and chains each table's second
                ' column to the next table's first column. With three tables the names are menus,
                ' items1, items2.
                dsXml.Tables(intCnt).TableName = "items" & intCnt
                If intCnt + 1 <= dsXml.Tables.Count - 1 Then
                    dr = New DataRelation("items" & intCnt, dsXml.Tables(intCnt).Columns(1), dsXml.Tables(intCnt + 1).Columns(0), True)
                    dsXml.Relations.Add(dr)
                    dr.Nested = True
                End If
            Next

            XMLData = dsXml.GetXml()
            If dsXml.Tables.Count > 1 Then
                For intCnt = 1 To dsXml.Tables.Count - 1
                    ' Numbered tags are folded back to one element name, so "<items1>" and
                    ' "<items2>" both become "<items>". Every menu level then shares the same tag,
                    ' and including ">" in the match keeps "items1" from matching "items10".
                    XMLData = Replace(XMLData, "<items" & intCnt & ">", "<items>")
                    XMLData = Replace(XMLData, "</items" & intCnt & ">", "</items>")
                Next
            End If

            ' With no tables at all, no document is bound and Xml2 keeps its current visibility.
            If dsXml.Tables.Count > 0 Then
                xmlDoc.LoadXml(XMLData)
                Xml2.Document = xmlDoc
                Xml2.Visible = True
            End If

        Catch ex As Exception
            Throw
        End Try
    End Sub

#End Region
    Private Sub ProcGenerateRpt(ByVal StrReportPath As String)
        Dim StrScriptlt As String

        Try
            ' Backslashes are doubled because the path goes inside a JavaScript single-quoted
            ' string, so "a\b" is written as "a\\b" and the browser reads it back as "a\b".
            StrReportPath = StrReportPath.Replace("\", "\\")
            StrScriptlt = "<script language='javascript'>window.open('" & StrReportPath & "','OpenReport','width=450,height=400,menubar=yes,resizable=yes,status=no,location=no,titlebar=no,scrollbars=yes,modal=yes')" & "</script>"
            RegisterStartupScript("OpenReport", StrScriptlt)

        Catch ex As Exception
            Throw
        End Try
    End Sub


#End Region
#End Region

End Class
