' Runs the toolbar actions of this page and fills its captions. Each Proc*Action calls one data
' function, and a result other than "-1" sends the current ToolTxt code to FnShowMsgPage and
' stops. On success most actions reload fields with FnRetriveFromDs, prefix "ToolTxt#" onto
' HdnDynTlBrChange, and set the ViewState flags ClrKeyFlds and ClrNonKeyFlds. ProcClearAction
' later reads those flags to decide what to wipe. Client-side work such as toolbar rebuild, focus,
' report window and task scripts is queued with RegisterStartupScript under fixed keys, so each
' key takes effect at most once per request.
Imports System.IO.Path
Imports System.Data.OleDb
Imports System.Xml
Imports Microsoft.VisualBasic
Imports System.Web.SessionState
Imports System.Web
Imports System.Web.UI

Imports System.Security
Imports System.Security.Principal
Imports System.OperatingSystem
Imports System.Runtime.InteropServices
Imports System.IO
Imports WELNONOFRW.FRW
Imports WELNONOFRW.FRW.TTDeveloper

Imports System.Web.UI.WebControls
Imports OM_CustInfo
Imports System.Web.Services
Imports System.Web.Script.Services
Imports DAL_CustInfo

Partial Public Class UL_CrDetail_Add
    Inherits System.Web.UI.Page

    ''' <summary>
    ''' Saves through FnSaveValues and, on success, marks both key and non-key fields for clearing,
    ''' then shows the message page with code "F".
    ''' </summary>
    Private Sub ProcDraftAction()
        Dim strRtnVal As Object
        Try
            strRtnVal = FnSaveValues()
            ' Any result other than "-1" counts as failure. The message page gets the current
            ' action code and nothing below runs, so the fields and flags keep their earlier
            ' state.
            If strRtnVal <> "-1" Then
                FnShowMsgPage(ToolTxt.Value.Trim, False)
                Exit Sub
            End If
            FnRetriveFromDs()
            ' Prepends the action code and "#" to the toolbar change value. For example, ToolTxt
            ' "F" with a stored "abc" gives "F#abc". Each action adds another prefix on top of
            ' what is already there.
            HdnDynTlBrChange.Value = ToolTxt.Value + "#" + HdnDynTlBrChange.Value
            ' Both flags True means the next ProcClearAction wipes key and non-key controls, and
            ' the parent-form controls too on a non-child page.
            ViewState("ClrKeyFlds") = True
            ViewState("ClrNonKeyFlds") = True
            ' The error text is reset to the "-1" success marker before the success message page
            ' is shown.
            HdnErrMsgTxt.Value = "-1"
            FnShowMsgPage("F", True)
        Catch ex As Exception
            Throw
        End Try
    End Sub

    ''' <summary>
    ''' Loads history values into the fields and leaves them in place: both clear flags are False.
    ''' Fields are shown with FnShowNonKeyFlds(False, True), and focus goes to txtGetIt.
    ''' </summary>
    Private Sub ProcGetHistoryAction()
        Dim strRtnVal As Object
        Try
            strRtnVal = FnGetHistoryValues()
            If strRtnVal <> "-1" Then
                FnShowMsgPage(ToolTxt.Value.Trim, False)
                Exit Sub
            End If
            FnRetriveFromDs()
            HdnDynTlBrChange.Value = ToolTxt.Value + "#" + HdnDynTlBrChange.Value
            ViewState("ClrKeyFlds") = False
            ViewState("ClrNonKeyFlds") = False
            ' History differs from the draft fetch below only in the first argument here and in
            ' setting focus.
            FnShowNonKeyFlds(False, True)
            FnEnableBtnCtls(True)
            SetFocus("txtGetIt")
        Catch ex As Exception
            Throw
        End Try
    End Sub

    ''' <summary>
    ''' Loads a saved draft and keeps it on screen. Both clear flags are False, so a later clear
    ''' action leaves the loaded values alone.
    ''' </summary>
    Private Sub ProcGetDraftAction()
        Dim strRtnVal As Object
        Try
            strRtnVal = FnGetDraftValues()
            If strRtnVal <> "-1" Then
                FnShowMsgPage(ToolTxt.Value.Trim, False)
                Exit Sub
            End If
            FnRetriveFromDs()
            HdnDynTlBrChange.Value = ToolTxt.Value + "#" + HdnDynTlBrChange.Value
            ViewState("ClrKeyFlds") = False
            ViewState("ClrNonKeyFlds") = False
            FnShowNonKeyFlds(True, True)
            FnEnableBtnCtls(True)
        Catch ex As Exception
            Throw
        End Try
    End Sub

    ''' <summary>
    ''' Loads an unauthorised record for review. Besides the shared reload steps, it disables the
    ''' key and sub-key controls, so the fetched keys cannot be edited before approval or rejection.
    ''' </summary>
    Private Sub ProcGetUnauthorised()
        Dim strRtnVal As Object
        Try
            strRtnVal = FnGetUnauthorised()
            If strRtnVal <> "-1" Then
                FnShowMsgPage(ToolTxt.Value.Trim, False)
                Exit Sub
            End If
            FnRetriveFromDs()
            HdnDynTlBrChange.Value = ToolTxt.Value + "#" + HdnDynTlBrChange.Value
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


    ''' <summary>
    ''' Approval, reject and confirm all persist through FnSaveValues. They differ only in the code
    ''' passed to the success message page: "AP", "R" or "CN".
    ''' </summary>
    Private Sub ProcApprovalAction()
        Dim strRtnVal As Object
        Try
            strRtnVal = FnSaveValues()
            If strRtnVal <> "-1" Then
                FnShowMsgPage(ToolTxt.Value.Trim, False)
                Exit Sub
            End If
            FnRetriveFromDs()
            HdnDynTlBrChange.Value = ToolTxt.Value + "#" + HdnDynTlBrChange.Value
            ViewState("ClrKeyFlds") = True
            ViewState("ClrNonKeyFlds") = True
            HdnErrMsgTxt.Value = "-1"
            FnShowMsgPage("AP", True)
        Catch ex As Exception
            Throw
        End Try
    End Sub


    ''' <summary>
    ''' Same save-and-clear flow as approval, but reports the success code "R".
    ''' </summary>
    Private Sub ProcRejectAction()
        Dim strRtnVal As Object
        Try
            strRtnVal = FnSaveValues()
            If strRtnVal <> "-1" Then
                FnShowMsgPage(ToolTxt.Value.Trim, False)
                Exit Sub
            End If
            FnRetriveFromDs()
            HdnDynTlBrChange.Value = ToolTxt.Value + "#" + HdnDynTlBrChange.Value
            ViewState("ClrKeyFlds") = True
            ViewState("ClrNonKeyFlds") = True
            HdnErrMsgTxt.Value = "-1"
            FnShowMsgPage("R", True)
        Catch ex As Exception
            Throw
        End Try
    End Sub


    ''' <summary>
    ''' Same save-and-clear flow as approval, but reports the success code "CN".
    ''' </summary>
    Private Sub ProcConfirmAction()
        Dim strRtnVal As Object
        Try
            strRtnVal = FnSaveValues()
            If strRtnVal <> "-1" Then
                FnShowMsgPage(ToolTxt.Value.Trim, False)
                Exit Sub
            End If
            FnRetriveFromDs()
            HdnDynTlBrChange.Value = ToolTxt.Value + "#" + HdnDynTlBrChange.Value
            ViewState("ClrKeyFlds") = True
            ViewState("ClrNonKeyFlds") = True
            HdnErrMsgTxt.Value = "-1"
            FnShowMsgPage("CN", True)
        Catch ex As Exception
            Throw
        End Try
    End Sub

    ''' <summary>
    ''' Unlike the save actions, execute does not reload from the dataset, does not touch the
    ''' toolbar change value and leaves the clear flags unchanged. It only reports the success code
    ''' "E".
    ''' </summary>
    Private Sub ProcExecuteAction()
        Dim strRtnVal As Object
        Try
            strRtnVal = FnExecuteValues()
            If strRtnVal <> "-1" Then
                FnShowMsgPage(ToolTxt.Value.Trim, False)
                Exit Sub
            End If
            HdnErrMsgTxt.Value = "-1"
            FnShowMsgPage("E", True)

        Catch ex As Exception
            Throw
        End Try
    End Sub


    ''' <summary>
    ''' Prints in two steps. FnPrintValues prepares the data, then the report address is taken from
    ''' the URL column of the first TBLCONTROLDEF row.
    ''' </summary>
    Private Sub ProcPrintAction()
        Dim dtrowfield As DataRow
        Dim strRtnVal As Object
        Try

            strRtnVal = FnPrintValues()
            If strRtnVal <> "-1" Then
                FnShowMsgPage(ToolTxt.Value.Trim, False)
                Exit Sub
            End If
            ' Rows(0) requires FnPrintValues to leave at least one row in TBLCONTROLDEF. An empty
            ' table raises an exception here, which the Catch rethrows.
            dtrowfield = dsFlds.Tables("TBLCONTROLDEF").Rows(0)
            ProcGenerateRpt(dtrowfield("URL"))
            dtrowfield = Nothing
            FnFocusToFirstCtl()
        Catch ex As Exception
            Throw
        End Try
    End Sub

    '*************************************************************************************************
    ' procedure to handle delete action
    ' Call proc to retrieve values from session object to dataset
    ' Call proc to show message page
    ' Call proc to retrieve error message from ds to hidden var HdnErrMsgTxt
    ' Call proc to get current task name indicated in title var and builds toolbar with change even
    '*************************************************************************************************
    Private Sub ProcDeleteAction()
        ' Delete does not set the clear flags, so a following clear action acts on whatever an
        ' earlier action left in ViewState.
        Dim strRtnVal As Object
        Try
            strRtnVal = FnDeleteValues()
            If strRtnVal <> "-1" Then
                FnShowMsgPage(ToolTxt.Value.Trim, False)
                Exit Sub
            End If

            FnRetriveFromDs()
            HdnDynTlBrChange.Value = ToolTxt.Value + "#" + HdnDynTlBrChange.Value
            HdnErrMsgTxt.Value = "-1"
            FnShowMsgPage("D", True)
        Catch ex As Exception
            Throw
        End Try
    End Sub

    '*************************************************************************************************
    ' procedure to handle cancel action 
    ' Call proc to clear value from fields.
    ' allow user to change key value
    '*************************************************************************************************
    Private Sub ProcCancelAction()
        ' The parent-form controls are only cleared when this page is not shown as a child page.
        Try
            If IsChildPage = False Then
                FnClearParentFrmCtls()
                FnClearParentFrmKeyCtls()
            End If
            sbRecStatus.InnerText = ""
            sbRecModifiedStatus.InnerText = ""
            sbModifiedBy.InnerText = ""
            sbModifiedDate.InnerText = ""
            ' The status-bar spans are blanked above, and the matching stored columns are blanked
            ' here, so a later reload does not bring the old status back.
            FnChangeColValues("evRecStatus", "", False)
            FnChangeColValues("evRecModifiedStatus", "", False)
            FnChangeColValues("evModifiedBy", "", False)
            FnChangeColValues("evModifiedDate", "", False)

            ' Hides the child menu that ProcChildMenu fills.
            Xml2.Visible = False
            ViewState("ClrKeyFlds") = True
            ViewState("ClrNonKeyFlds") = True
            ViewState("FocusToCtrl") = Nothing
            ' The session key is the screen id, position 2 of HdnPageQryStrVal, plus
            ' "PrntTlBarAXN", so each screen keeps its own saved parent toolbar action.
            Session(FnRetPageHdnVal(HdnPageQryStrVal.Value, 2) & "PrntTlBarAXN") = Nothing
            ViewState("OMTaskGroup") = Nothing
            FnChangeColValues("evTaskName", "", False)
            ' Clears controls, then the dataset, then key controls, so nothing from the cancelled
            ' record is left on screen or in the dataset.
            FnClearCtls()
            FnClearDataset()
            FnClearKeyCtls()
            FnShowNonKeyFlds(False, True)
        Catch ex As Exception
            Throw
        End Try
    End Sub

    '*************************************************************************************************
    ' procedure to handle clear action
    '*************************************************************************************************
    Private Sub ProcClearAction()
        Try
            ' An unset flag is Nothing. Compared with True under late binding, Nothing acts as
            ' False, so nothing is cleared until some action has set the flag.
            If ViewState("ClrKeyFlds") = True Then
                FnClearKeyCtls()
                If IsChildPage = False Then
                    FnClearParentFrmKeyCtls()
                End If
                ' Focus is moved only if no "focus" script is registered yet. A focus request made
                ' earlier in the same request, for example by SetFocus, is therefore not
                ' overridden.
                If IsStartupScriptRegistered("focus") = False Then
                    FnFocusToFirstKCtl()
                End If
            End If
            If ViewState("ClrNonKeyFlds") = True Then
                FnClearCtls()
                If IsChildPage = False Then
                    FnClearParentFrmCtls()
                End If
                ' Checked again because the key-field branch above may already have registered
                ' focus.
                If IsStartupScriptRegistered("focus") = False Then
                    FnFocusToFirstCtl()
                End If
            End If
            ' The dataset is cleared whatever the two flags say.
            FnClearDataset()
        Catch ex As Exception
            Throw
        End Try
    End Sub


    ''' <summary>
    ''' Edit reloads the record with FnRetValues and keeps both key and non-key values on screen for
    ''' modification.
    ''' </summary>
    Private Sub ProcEditAction()
        Dim strRtnVal As Object
        Try
            strRtnVal = FnRetValues
            If strRtnVal <> "-1" Then         'Return values to dataset
                FnShowMsgPage(ToolTxt.Value.Trim, False)
                Exit Sub
            End If
            FnRetriveFromDs()
            ' A record whose modified status is "Y" gets "D|Y:" inserted after the "#". For
            ' example, ToolTxt "M" and a stored "abc" give "M#D|Y:abc"; otherwise the result is
            ' "M#abc".
            If FnRtnColValue("evRecModifiedStatus") = "Y" Then
                HdnDynTlBrChange.Value = ToolTxt.Value + "#" + "D|Y:" + HdnDynTlBrChange.Value
            Else
                HdnDynTlBrChange.Value = ToolTxt.Value + "#" + HdnDynTlBrChange.Value
            End If
            ViewState("ClrKeyFlds") = False
            ViewState("ClrNonKeyFlds") = False
            FnShowNonKeyFlds(True, True)
            FnEnableBtnCtls(True)
            ' Runs after the buttons are enabled, so with HDNDisableAll "Y" the record can be
            ' viewed and the toolbar used, but no field can be edited.
            If HDNDisableAll.Value = "Y" Then
                FnEnableCtls(False)
                FnEnableSubCtls(False)
            End If
        Catch ex As Exception
            Throw
        End Try
    End Sub


    '*************************************************************************************************
    ' procedure to handle add action.
    ' get all values from session object and check whether there is error
    ' if error display error message
    ' else clear all fields and allow users to enter record 
    '*************************************************************************************************
    Private Sub ProcAddAction()
        ' Add loads fresh values. It clears the controls before FnRetriveFromDs, so only what the
        ' dataset supplies appears.
        Dim strRtnVal As Object
        Try
            strRtnVal = FnRetValues()
            If strRtnVal <> "-1" Then         'Return values to dataset
                FnShowMsgPage(ToolTxt.Value.Trim, False)
                Exit Sub
            End If
            If IsChildPage = False Then
                FnClearParentFrmCtls()
            End If
            FnClearCtls()
            FnRetriveFromDs()
            HdnDynTlBrChange.Value = ToolTxt.Value + "#" + HdnDynTlBrChange.Value
            ' Key values stay on a later clear while entered non-key data is wiped, which allows
            ' several entries under the same key.
            ViewState("ClrKeyFlds") = False
            ViewState("ClrNonKeyFlds") = True
            FnShowNonKeyFlds(True, True)
            FnEnableBtnCtls(True)
        Catch ex As Exception
            Throw
        End Try
    End Sub

    '*************************************************************************************************
    ' procedure to handle first opening of main page  /add/ delete/ in views.
    ' get all values from session object and check whether there is error
    ' if error display error message
    ' else clear all fields and allow users to enter record 
    ' if no error then call view open
    '*************************************************************************************************
    Private Sub ProcMainPgOpenAction()
        Dim strRtnVal As Object
        Dim strModule, strScrId, strMenuPath, strAcr As String
        Try
            ' Splits the page query-string hidden value by position: 1 module, 2 screen id, 3 menu
            ' path, 4 the fourth field.
            strModule = FnRetPageHdnVal(HdnPageQryStrVal.Value, 1)
            strScrId = FnRetPageHdnVal(HdnPageQryStrVal.Value, 2)
            strMenuPath = FnRetPageHdnVal(HdnPageQryStrVal.Value, 3)
            strAcr = FnRetPageHdnVal(HdnPageQryStrVal.Value, 4)
            strRtnVal = FnRetValues()
            ' On failure DoLdCMenu is set to "N" before leaving, so the page records that the
            ' child menu is not to be loaded.
            If strRtnVal <> "-1" Then         'Return values to dataset
                FnShowMsgPage(ToolTxt.Value.Trim, False)
                ViewState("DoLdCMenu") = "N"
                Exit Sub
            End If
            ' Stores the entity columns and dataset fields in their stores before switching to
            ' view mode, and only after FnRetValues succeeded.
            AsgnEntColintoStorage()
            AsgnDsfldsintoSession()
            ' Marks the child menu for loading, then shows the page read-only through the
            ' view-open routine.
            ViewState("DoLdCMenu") = "Y"
            ProcViewPgOpenAction()
        Catch ex As Exception
            Throw
        End Try
    End Sub


    '*************************************************************************************************
    ' procedure to handle first opening of Main page / delete / view.
    ' Call proc to retrieve values from session object to dataset
    ' Call proc to enable controls
    ' call proc to get current object name indicated in title var and builds toolbar without change event
    ' Call proc to disable controls
    '*************************************************************************************************
    Private Sub ProcViewPgOpenAction()
        ' ToolTxt is forced to "V" before the toolbar is built, so the change value prefixed below
        ' starts with "V#".
        Try
            ToolTxt.Value = "V"
            FnChangeToPreTBAction()
            FnRetriveFromDs()
            HdnDynTlBrChange.Value = ToolTxt.Value + "#" + HdnDynTlBrChange.Value
            ViewState("ClrKeyFlds") = False
            ViewState("ClrNonKeyFlds") = False
            ' All fields and sub-controls are disabled, while buttons stay enabled so the user can
            ' pick the next action.
            FnShowNonKeyFlds(True, False)
            FnEnableCtls(False)           'Disable fields
            FnEnableSubCtls(False)
            FnEnableBtnCtls(True)
            SetFocus("txtGetIt")
        Catch ex As Exception
            Throw
        End Try
    End Sub

    '*************************************************************************************************
    ' procedure to handle First opening of page for modify action
    '*************************************************************************************************
    Private Sub FnChangeToPreTBAction()
        ' Chooses the toolbar type. A ViewState value wins; otherwise it is "Y" when the page has
        ' a child page, else "N".
        Dim strToolBar, strScrType As String
        Try
            ' With late binding an empty string also compares equal to Nothing. A ViewState value
            ' of "" therefore falls through to the child-page test.
            If ViewState("ScrType") <> Nothing Then
                strScrType = ViewState("ScrType")
            ElseIf blnHasChildPage = True Then
                strScrType = "Y"
            Else
                strScrType = "N"
            End If
            HdnScrType.Value = Trim(strScrType)
            ' The client script builds the toolbar and then switches its buttons, both with the
            ' same trimmed type stored in HdnScrType.
            strToolBar = "<SCRIPT language='javascript'>objTB.Build('" & Trim(strScrType) & "');objTB.fnChangeTBBtn('" & Trim(strScrType) & "');</SCRIPT>"
            RegisterStartupScript("ChangeToPreTBAction", strToolBar)
        Catch ex As Exception
            Throw
        End Try
    End Sub

    ''' <summary>
    ''' Registers a client script under the key "focus" that focuses the element with the given id
    ''' only when it is not disabled. ProcClearAction checks that key.
    ''' </summary>
    Private Sub SetFocus(ByVal ctrl As String)
        Dim strFocusCtl As String
        Try
            strFocusCtl = "<SCRIPT language='javascript'>if (document.getElementById('" & ctrl & "').disabled == false)" & _
                        "{document.getElementById('" & ctrl & "').focus()};</SCRIPT>"

            RegisterStartupScript("focus", strFocusCtl)
        Catch ex As Exception
            Throw
        End Try
    End Sub

    ''' <summary>
    ''' Wraps the given script text in a script tag. Task scripts registered with IsFromPB True use
    ''' a separate key, so a default task and a regular task can both run in one request.
    ''' </summary>
    Private Sub ProcRegStartOMTask(ByVal strTaskGroup As String, Optional ByVal IsFromPB As Boolean = False)
        Dim strJavaScr As String
        Try
            strJavaScr = "<SCRIPT language='javascript'>" & strTaskGroup & "</SCRIPT>"
            If IsFromPB = False Then
                RegisterStartupScript("OMTask", strJavaScr)
            Else
                RegisterStartupScript("DefaultOMTask", strJavaScr)
            End If
        Catch ex As Exception
            Throw
        End Try
    End Sub

    '*************************************************************************************************
    ' Procedure to clear values in OMTaskDs
    ' get all the index
    ' in each record clear the fields
    '*************************************************************************************************
    Private Sub ProcClearOMTaskDS(ByRef dsFlds As DataSet)
        ' Blanks the seven control-state columns of each TBLOMTASK row but keeps the rows. An
        ' empty table makes the loop run zero times, from 0 to -1.
        Dim intCnt As Integer
        Dim varIndex As Integer
        Dim dtrowfield As DataRow
        Try
            varIndex = dsFlds.Tables("TBLOMTASK").Rows.Count - 1
            For intCnt = 0 To varIndex
                dtrowfield = dsFlds.Tables("TBLOMTASK").Rows(intCnt)
                dtrowfield("CTLID") = ""
                dtrowfield("ENABLE") = ""
                dtrowfield("VISIBLE") = ""
                dtrowfield("READONLY") = ""
                dtrowfield("ROWHIDE") = ""
                dtrowfield("CLEARCTL") = ""
                dtrowfield("FOCUSTOCTRL") = ""
                dtrowfield = Nothing
            Next
        Catch
            Throw
        End Try
    End Sub

    ''' <summary>
    ''' Overwrites captions in the DETAIL section of the XML with the Value of each view row whose
    ''' Name maps to a PageCtlName there.
    ''' </summary>
    Private Sub ProcAsgnCaptn(ByRef xmlDoc As XmlDocument, ByVal DView As DataView)

        Dim intcnt, intToCnt As Integer
        Dim xmlNode As XmlNode
        Dim xmlNodeLst As XmlNodeList
        Dim strXMLPath, strFldNm As String
        Dim strTab As String
        Try
            strTab = "DETAIL"
            intToCnt = DView.Count - 1
            For intcnt = 0 To intToCnt
                ' Drops the "DETAIL" prefix plus one separator character, since Mid starts at
                ' position 8. For example, "DETAIL_EmpNo" becomes "EmpNo".
                strFldNm = Mid(DView(intcnt)("Name"), strTab.Length + 2)
                strXMLPath = strTab & "/Table[PageCtlName='" & strFldNm & "']/PageCtlName"
                xmlNode = xmlDoc.SelectSingleNode(strXMLPath)
                ' Names with no matching PageCtlName are skipped. When several match,
                ' SelectSingleNode takes the first.
                If Not IsNothing(xmlNode) Then
                    ' Goes up to the matching Table element and sets only its first PageCtlCaption
                    ' child.
                    xmlNodeLst = xmlNode.ParentNode.SelectNodes("PageCtlCaption")
                    If xmlNodeLst.Count > 0 Then
                        xmlNodeLst.Item(0).InnerText = DView(intcnt)("Value")
                    End If
                End If
            Next
        Catch
            Throw
        End Try
    End Sub

    ''' <summary>
    ''' Fetches the child menu for the given toolbar action and turns its tables into one nested XML
    ''' document for the Xml2 control.
    ''' </summary>
    Private Sub ProcChildMenu(ByVal StrToolTxt As String)
        Try
            Dim ds As New DataSet
            Dim dr As DataRelation
            Dim intToCnt, intCnt As Integer
            Dim strChngTxt, strMID As String
            'DataSet suitable for XmlDataSourceControl
            Dim DSXML As New XmlDocument

            ' The menu id comes from the MID query-string value when it is present, otherwise from
            ' position 1 of HdnPageQryStrVal.
            If Not Request.QueryString("MID") = "" Then
                strMID = Request.QueryString("MID")
            Else
                strMID = FnRetPageHdnVal(HdnPageQryStrVal.Value, 1)
            End If

            ' The first argument joins the user id, the screen id (position 2) and a timestamp
            ' formatted with the global date format.
            ds = ObjOmMgr.FnGetChildMnuDetl(Session("evUsrId") + FnRetPageHdnVal(HdnPageQryStrVal.Value, 2) + FnDateTimeStamp(Global_asax.DateFormat), StrToolTxt, Session("evUsrId"), strMID, Session("evJobRole"))
            ds.DataSetName = "menubars"
            If ds.Tables.Count > 0 Then
                ds.Tables(0).TableName = "menus"
                ' A first table whose first column is named "Exit" means there is no menu to show,
                ' so the control is hidden.
                If ds.Tables(0).Columns(0).ColumnName = "Exit" Then
                    Xml2.Visible = False
                    Exit Sub
                End If
            End If
            ' A second table with no rows also hides the menu.
            If ds.Tables.Count > 1 Then
                If ds.Tables(1).Rows.Count = 0 Then
                    Xml2.Visible = False
                    Exit Sub
                End If
                ds.Tables(1).TableName = "items"
                ' Links the first column of the menus table to the first column of the first item
                ' table. With createConstraints True, duplicate parent values or child values
                ' missing from the parent make the Add throw.
                dr = New DataRelation("items", ds.Tables(0).Columns(0), ds.Tables(1).Columns(0), True)
                ds.Relations.Add(dr)
                ' Nested relations make GetXml write child rows inside their parent elements
                ' instead of as sibling lists.
                dr.Nested = True
            End If
            intToCnt = ds.Tables.Count - 1
            ' Each item level is renamed "items" plus its index and chained to the next level
            ' through column 1 of the parent and column 0 of the child. With three tables this
            ' gives menus > items1 > items2.
            For intCnt = 1 To intToCnt

                ds.Tables(intCnt).TableName = "items" & intCnt
                If (intCnt + 1 <= ds.Tables.Count - 1) Then
                    dr = New DataRelation("items" & intCnt, ds.Tables(intCnt).Columns(1), ds.Tables(intCnt + 1).Columns(0), True)
                    ds.Relations.Add(dr)
                    dr.Nested = True
                End If
            Next
            strChngTxt = ds.GetXml
            If ds.Tables.Count > 1 Then
                intToCnt = ds.Tables.Count - 1
                For intCnt = 1 To intToCnt
                    ' Renames every numbered level tag back to "items", so all menu levels share
                    ' one element name under the "menubars" root.
                    strChngTxt = Replace(strChngTxt, "<items" & intCnt & ">", "<items>")
                    strChngTxt = Replace(strChngTxt, "</items" & intCnt & ">", "</items>")
                Next
            End If
            ' The XML is only loaded and shown when the call returned at least one table;
            ' otherwise Xml2 keeps its current visibility.
            If ds.Tables.Count > 0 Then
                DSXML.LoadXml(strChngTxt)
                Xml2.Document = DSXML
                Xml2.Visible = True
            End If
        Catch ex As Exception
            Throw
        End Try
    End Sub

    Private Sub ProcGenerateRpt(ByVal StrReportPath As String)
        Try
            ' Escapes the URL so that quotes or backslashes in it cannot end the single-quoted
            ' window.open argument early.
            StrReportPath = HttpUtility.JavaScriptStringEncode(StrReportPath)
            ' Opens the report in a named window, "OpenReport", with a fixed size of 450 by 400
            ' and scrollbars.
            Dim strOpenWindow As String = "<script language='javascript'>window.open('" & StrReportPath & "','OpenReport','width=450,height=400,menubar=yes,resizable=yes,status=no,location=no,titlebar=no,scrollbars=yes,modal=yes')</script>"
            RegisterStartupScript("OpenReport", strOpenWindow)
        Catch ex As Exception
            Throw
        End Try
    End Sub

    '***************************************************************************************************
    ' Procedure to display captions into controls.
    ' Read values from properties file and assign them to fields.
    '***************************************************************************************************
    Private Sub ProcAsgnValToCaptn(ByRef xmlDoc As XmlDocument)
        Dim strMenuId As String
        Try
            strMenuId = FnRetPageHdnVal(HdnPageQryStrVal.Value, 1)
            ' Each caption takes a default text, the field key, and the resource
            ' "<menu id>_<field>" in the current language. The menu id comes from position
            ' 1 of HdnPageQryStrVal.
            LTXTEmpNo.Text = FnAsgnCaptn(xmlDoc, "Employee No", "EmpNo", objTdll.FNReadResource(strMenuId & "_EmpNo", strlang, "CAPTION"))
            LTXTBranchID.Text = FnAsgnCaptn(xmlDoc, "Branch ID", "BranchID", objTdll.FNReadResource(strMenuId & "_BranchID", strlang, "CAPTION"))
            LTXTOrgNme.Text = FnAsgnCaptn(xmlDoc, "Name of Orgination", "OrgNme", objTdll.FNReadResource(strMenuId & "_OrgNme", strlang, "CAPTION"))
            LTXTPstHld.Text = FnAsgnCaptn(xmlDoc, "Post Held", "PstHld", objTdll.FNReadResource(strMenuId & "_PstHld", strlang, "CAPTION"))
            LTXTplace.Text = FnAsgnCaptn(xmlDoc, "Place", "place", objTdll.FNReadResource(strMenuId & "_place", strlang, "CAPTION"))
            LTTDSrStrDt_TEXT.Text = FnAsgnCaptn(xmlDoc, "Service Start Date", "SrStrDt", objTdll.FNReadResource(strMenuId & "_SrStrDt", strlang, "CAPTION"))
            LTXTReason.Text = FnAsgnCaptn(xmlDoc, "Reason For Leaving", "Reason", objTdll.FNReadResource(strMenuId & "_Reason", strlang, "CAPTION"))
            LTTDSrEndDt_TEXT.Text = FnAsgnCaptn(xmlDoc, "Service End Date", "SrEndDt", objTdll.FNReadResource(strMenuId & "_SrEndDt", strlang, "CAPTION"))
            LCBOOptype.Text = FnAsgnCaptn(xmlDoc, "Operation Type", "Optype", objTdll.FNReadResource(strMenuId & "_Optype", strlang, "CAPTION"))
            LTTDfrmDt_TEXT.Text = FnAsgnCaptn(xmlDoc, "From Date", "frmDt", objTdll.FNReadResource(strMenuId & "_frmDt", strlang, "CAPTION"))
            LTTDToDt_TEXT.Text = FnAsgnCaptn(xmlDoc, "To Date", "ToDt", objTdll.FNReadResource(strMenuId & "_ToDt", strlang, "CAPTION"))
            LTXTBranch.Text = FnAsgnCaptn(xmlDoc, "Branch Name", "Branch", objTdll.FNReadResource(strMenuId & "_Branch", strlang, "CAPTION"))
            LCBODesig.Text = FnAsgnCaptn(xmlDoc, "Designation", "Desig", objTdll.FNReadResource(strMenuId & "_Desig", strlang, "CAPTION"))
            LCBOProb.Text = FnAsgnCaptn(xmlDoc, "Probation", "Prob", objTdll.FNReadResource(strMenuId & "_Prob", strlang, "CAPTION"))
            LTTCBasic.Text = FnAsgnCaptn(xmlDoc, "Basic", "Basic", objTdll.FNReadResource(strMenuId & "_Basic", strlang, "CAPTION"))
            LCBODepTo.Text = FnAsgnCaptn(xmlDoc, "Deputed To", "DepTo", objTdll.FNReadResource(strMenuId & "_DepTo", strlang, "CAPTION"))
            LTTDDepFrmDt_TEXT.Text = FnAsgnCaptn(xmlDoc, "From Date", "DepFrmDt", objTdll.FNReadResource(strMenuId & "_DepFrmDt", strlang, "CAPTION"))
            LTTDDepToDt_TEXT.Text = FnAsgnCaptn(xmlDoc, "Deputed to Date", "DepToDt", objTdll.FNReadResource(strMenuId & "_DepToDt", strlang, "CAPTION"))
            LTXTposition.Text = FnAsgnCaptn(xmlDoc, "Position Held", "position", objTdll.FNReadResource(strMenuId & "_position", strlang, "CAPTION"))
            LCBOPayDran.Text = FnAsgnCaptn(xmlDoc, "Pay Drawn At", "PayDran", objTdll.FNReadResource(strMenuId & "_PayDran", strlang, "CAPTION"))
            LTTCDepAllow.Text = FnAsgnCaptn(xmlDoc, "Deputation Allowance", "DepAllow", objTdll.FNReadResource(strMenuId & "_DepAllow", strlang, "CAPTION"))
            ' The three group headings use the same text as both default caption and field key.
            LTXTGN_PreviousExperience.Text = FnAsgnCaptn(xmlDoc, "PreviousExperience", "PreviousExperience", objTdll.FNReadResource(strMenuId & "_PreviousExperience", strlang, "CAPTION"))
            LTXTGN_TransferDetails.Text = FnAsgnCaptn(xmlDoc, "TransferDetails", "TransferDetails", objTdll.FNReadResource(strMenuId & "_TransferDetails", strlang, "CAPTION"))
            LTXTGN_DeputationDetails.Text = FnAsgnCaptn(xmlDoc, "DeputationDetails", "DeputationDetails", objTdll.FNReadResource(strMenuId & "_DeputationDetails", strlang, "CAPTION"))
        Catch Ex As Exception
            Throw
        End Try
    End Sub
End Class
