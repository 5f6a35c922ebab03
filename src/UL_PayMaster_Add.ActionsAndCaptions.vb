' Runs the pay master page's toolbar actions and sets its captions. Most Proc*Action methods call
' a data method and treat the string "-1" as success; any other result sends the user to
' FnShowMsgPage with the current ToolTxt code. On success they usually reload controls with
' FnRetriveFromDs, prepend ToolTxt plus "#" to HdnDynTlBrChange, and set the ViewState flags
' ClrKeyFlds and ClrNonKeyFlds, which ProcClearAction reads later to decide which fields to wipe.
' Client behaviour (toolbar rebuild, focus, report window, OM task script) is sent through
' RegisterStartupScript with fixed keys, and a key already registered in the request is not added
' again. Captions come from resources and an XML caption document, and ProcChildMenu turns a menu
' DataSet into nested XML for Xml2.
#Region "Imports"
Imports System.Web.UI
Imports System.Web.UI.WebControls
Imports System.Web.UI.HtmlControls
Imports System.Web
Imports System.Xml
Imports System.Data
Imports System.Web.HttpContext

Imports TTCommon
Imports TTSessionVariables
Imports TTControlProcs
Imports TTCommon.Global_asax
Imports TTBusinessLayer
Imports System.Web.Script.Serialization

Imports OM_CustInfo

#End Region

#Region "UL_PayMaster_Add.aspx.blComponent file Related Code"
Partial Class UL_PayMaster_Add
    Inherits System.Web.UI.Page

#Region "Common Variables Declaration"

#End Region

#Region "ProcAction"


    ''' <summary>
    ''' Saves a draft. Both clear flags become True, so the next Clear empties key and non-key
    ''' fields. HdnErrMsgTxt is set to "-1" before the message page is shown with code "F" and True.
    ''' </summary>
    Private Sub ProcDraftAction()
        Try
            Dim StrRetDrftVal
            StrRetDrftVal = FnSaveValues()

            ' Any result other than "-1", including an error text, goes to the message page with
            ' the trimmed toolbar code. The comparison is late-bound because the variable has no
            ' declared type.
            If StrRetDrftVal <> "-1" Then
                FnShowMsgPage(ToolTxt.Value.Trim(), False)
            Else
                FnRetriveFromDs()
                ' Prepending keeps the earlier content, so ToolTxt "X" and an existing value "abc"
                ' give "X#abc".
                HdnDynTlBrChange.Value = ToolTxt.Value + "#" + HdnDynTlBrChange.Value
                ViewState("ClrKeyFlds") = True : ViewState("ClrNonKeyFlds") = True
                HdnErrMsgTxt.Value = "-1"
                FnShowMsgPage("F", True)
            End If
        Catch
            Throw
        End Try
    End Sub

    ''' <summary>
    ''' Loads history values. Both clear flags stay False, so the loaded fields survive a later
    ''' Clear. Non-key fields are shown with (False, True).
    ''' </summary>
    Private Sub ProcGetHistoryAction()
        Try
            Dim ObjRetVal As Object = FnGetHistoryValues()
            If ObjRetVal <> "-1" Then
                FnShowMsgPage(ToolTxt.Value.Trim(), False)
            Else
                FnRetriveFromDs()
                HdnDynTlBrChange.Value = ToolTxt.Value + "#" + HdnDynTlBrChange.Value
                ViewState("ClrKeyFlds") = False : ViewState("ClrNonKeyFlds") = False
                FnShowNonKeyFlds(False, True)
                FnEnableBtnCtls(True)
                ' SetFocus registers under the key "focus", and ProcClearAction checks that key so
                ' it does not move focus again in the same request.
                SetFocus("txtGetIt")
            End If
        Catch
            Throw
        End Try
    End Sub

    ''' <summary>
    ''' Same as history retrieval, but non-key fields are shown with (True, True) and focus is not
    ''' set.
    ''' </summary>
    Private Sub ProcGetDraftAction()
        Try
            Dim ObjDrftRetVal As Object = FnGetDraftValues()
            If ObjDrftRetVal <> "-1" Then
                FnShowMsgPage(ToolTxt.Value.Trim(), False)
            Else
                FnRetriveFromDs()
                HdnDynTlBrChange.Value = ToolTxt.Value + "#" + HdnDynTlBrChange.Value
                ViewState("ClrKeyFlds") = False : ViewState("ClrNonKeyFlds") = False
                FnShowNonKeyFlds(True, True)
                FnEnableBtnCtls(True)
            End If
        Catch
            Throw
        End Try
    End Sub

    ''' <summary>
    ''' Loads unauthorised records. It also disables the key and sub-key controls so the loaded keys
    ''' cannot be changed, and it keeps the buttons enabled.
    ''' </summary>
    Private Sub ProcGetUnauthorised()
        Try
            Dim ObjGetUnAutRetVal As Object = FnGetUnauthorised()
            If ObjGetUnAutRetVal <> "-1" Then
                FnShowMsgPage(ToolTxt.Value.Trim(), False)
            Else
                FnRetriveFromDs()
                HdnDynTlBrChange.Value = ToolTxt.Value + "#" + HdnDynTlBrChange.Value
                ViewState("ClrKeyFlds") = False : ViewState("ClrNonKeyFlds") = False
                FnShowNonKeyFlds(False, False)
                FnEnableKeyCtls(False) : FnEnableSubKeyCtls(False)
                FnEnableBtnCtls(True)
                SetFocus("txtGetIt")
            End If
        Catch
            Throw
        End Try
    End Sub

    ''' <summary>
    ''' Approval, rejection and confirmation all save through FnSaveValues. They differ only in the
    ''' message code passed on success: "AP", "R" or "CN".
    ''' </summary>
    Private Sub ProcApprovalAction()
        Try
            Dim ObjAprRetVal As Object = FnSaveValues()
            If ObjAprRetVal <> "-1" Then
                FnShowMsgPage(ToolTxt.Value.Trim(), False)
            Else
                FnRetriveFromDs()
                HdnDynTlBrChange.Value = ToolTxt.Value + "#" + HdnDynTlBrChange.Value
                ViewState("ClrKeyFlds") = True : ViewState("ClrNonKeyFlds") = True
                HdnErrMsgTxt.Value = "-1"
                FnShowMsgPage("AP", True)
            End If
        Catch
            Throw
        End Try
    End Sub

    Private Sub ProcRejectAction()
        Try
            Dim ObjRjctRetVal As Object = FnSaveValues()
            If ObjRjctRetVal <> "-1" Then
                FnShowMsgPage(ToolTxt.Value.Trim(), False)
            Else
                FnRetriveFromDs()
                HdnDynTlBrChange.Value = ToolTxt.Value + "#" + HdnDynTlBrChange.Value
                ViewState("ClrKeyFlds") = True : ViewState("ClrNonKeyFlds") = True
                HdnErrMsgTxt.Value = "-1"
                FnShowMsgPage("R", True)
            End If
        Catch
            Throw
        End Try
    End Sub

    Private Sub ProcConfirmAction()
        Try
            Dim ObjCnfrmRetVal As Object = FnSaveValues()
            If ObjCnfrmRetVal <> "-1" Then
                FnShowMsgPage(ToolTxt.Value.Trim(), False)
            Else
                FnRetriveFromDs()
                HdnDynTlBrChange.Value = ToolTxt.Value + "#" + HdnDynTlBrChange.Value
                ViewState("ClrKeyFlds") = True : ViewState("ClrNonKeyFlds") = True
                HdnErrMsgTxt.Value = "-1"
                FnShowMsgPage("CN", True)
            End If
        Catch
            Throw
        End Try
    End Sub

    ''' <summary>
    ''' Execute does not reload from the dataset or change the toolbar string or clear flags. It
    ''' only reports success with code "E".
    ''' </summary>
    Private Sub ProcExecuteAction()
        Try
            Dim ObjRetVal As Object = FnExecuteValues()
            If ObjRetVal <> "-1" Then
                FnShowMsgPage(ToolTxt.Value.Trim(), False)
            Else
                HdnErrMsgTxt.Value = "-1"
                FnShowMsgPage("E", True)
            End If
        Catch
            Throw
        End Try
    End Sub

    ''' <summary>
    ''' On success, it opens the report whose URL is in the first row of TBLCONTROLDEF, so that
    ''' table must hold at least one row.
    ''' </summary>
    Private Sub ProcPrintAction()
        Try
            Dim ObjRetVal As Object = FnPrintValues()
            If ObjRetVal <> "-1" Then
                FnShowMsgPage(ToolTxt.Value.Trim(), False)
            Else
                Dim dr As DataRow = dsFlds.Tables("TBLCONTROLDEF").Rows(0)
                ProcGenerateRpt(dr("URL"))
                dr = Nothing
                FnFocusToFirstCtl()
            End If
        Catch
            Throw
        End Try
    End Sub


    ''' <summary>
    ''' Delete leaves the clear flags as an earlier action set them, so the next Clear follows those
    ''' values.
    ''' </summary>
    Private Sub ProcDeleteAction()
        Try
            Dim ObjDelRetVal As Object = FnDeleteValues()
            If ObjDelRetVal <> "-1" Then
                FnShowMsgPage(ToolTxt.Value.Trim(), False)
            Else
                FnRetriveFromDs()
                HdnDynTlBrChange.Value = ToolTxt.Value + "#" + HdnDynTlBrChange.Value
                HdnErrMsgTxt.Value = "-1"
                FnShowMsgPage("D", True)
            End If
        Catch
            Throw
        End Try
    End Sub


    ''' <summary>
    ''' Resets the page to an empty state. It blanks the status bar texts and their column values,
    ''' hides the child menu and drops the stored focus target, OM task group and parent toolbar
    ''' action. Both clear flags are set True.
    ''' </summary>
    Private Sub ProcCancelAction()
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
            ViewState("ClrKeyFlds") = True
            ViewState("ClrNonKeyFlds") = True
            ViewState("FocusToCtrl") = Nothing
            ' The session key is built from the second segment of HdnPageQryStrVal plus
            ' "PrntTlBarAXN", so each program keeps its own entry.
            Session(FnRetPageHdnVal(HdnPageQryStrVal.Value, 2) + "PrntTlBarAXN") = Nothing
            ViewState("OMTaskGroup") = Nothing

            FnChangeColValues("evTaskName", "", False)
            FnClearCtls()
            FnClearDataset()
            FnClearKeyCtls()
            FnShowNonKeyFlds(False, True)
        Catch
            Throw
        End Try
    End Sub


    ''' <summary>
    ''' Clears only what the last action allowed through the two ViewState flags. Parent-form
    ''' controls are cleared too when this is not a child page.
    ''' </summary>
    Private Sub ProcClearAction()
        Try
            If ViewState("ClrKeyFlds") = True Then
                FnClearKeyCtls()
                If IsChildPage = False Then
                    FnClearParentFrmKeyCtls()
                End If
                ' Focus moves here only if no "focus" script was registered earlier in the
                ' request, so a focus target set by an action takes precedence.
                If IsStartupScriptRegistered("focus") = False Then
                    FnFocusToFirstKCtl()                'This function should be called only if the Key fields are in Customer Page
                End If
            End If
            If ViewState("ClrNonKeyFlds") = True Then
                FnClearCtls()
                If IsChildPage = False Then
                    FnClearParentFrmCtls()
                End If
                If IsStartupScriptRegistered("focus") = False Then
                    FnFocusToFirstCtl()  'This function should be called only if the NonKey fields are in Customer Page
                End If
            End If

            ' The dataset is cleared whatever the flags say.
            FnClearDataset()

        Catch
            Throw
        End Try
    End Sub

    ''' <summary>
    ''' Loads a record for editing. Both clear flags become False, non-key fields are shown and
    ''' buttons are enabled.
    ''' </summary>
    Private Sub ProcEditAction()
        Try
            Dim StrRetVal As Object = FnRetValues()
            If StrRetVal <> "-1" Then
                FnShowMsgPage(ToolTxt.Value.Trim(), False)
            Else
                FnRetriveFromDs()

                ' A modified record gets "D|Y:" inserted after the "#", so ToolTxt "X" and
                ' existing "abc" give "X#D|Y:abc".
                If FnRtnColValue("evRecModifiedStatus") = "Y" Then
                    HdnDynTlBrChange.Value = ToolTxt.Value + "#D|Y:" + HdnDynTlBrChange.Value
                Else
                    HdnDynTlBrChange.Value = ToolTxt.Value + "#" + HdnDynTlBrChange.Value
                End If

                ViewState("ClrKeyFlds") = False : ViewState("ClrNonKeyFlds") = False
                FnShowNonKeyFlds(True, True)
                FnEnableBtnCtls(True)
                ' When HDNDisableAll is "Y", main and sub controls are disabled after they are
                ' shown, which leaves the record read-only.
                If HDNDisableAll.Value = "Y" Then
                    FnEnableCtls(False) : FnEnableSubCtls(False)
                End If
            End If
        Catch
            Throw
        End Try
    End Sub

    ''' <summary>
    ''' Prepares a new entry. Non-key controls are cleared before reloading, so entered key values
    ''' stay.
    ''' </summary>
    Private Sub ProcAddAction()
        Try
            Dim StrRetVal As Object = FnRetValues()
            If StrRetVal <> "-1" Then
                FnShowMsgPage(ToolTxt.Value.Trim(), False)
            Else
                If IsChildPage = False Then
                    FnClearParentFrmCtls()
                End If
                FnClearCtls()
                FnRetriveFromDs()
                HdnDynTlBrChange.Value = ToolTxt.Value + "#" + HdnDynTlBrChange.Value

                ' Key False and non-key True means a later Clear wipes only the non-key fields.
                ViewState("ClrKeyFlds") = False : ViewState("ClrNonKeyFlds") = True
                FnShowNonKeyFlds(True, True)
                FnEnableBtnCtls(True)
            End If
        Catch
            Throw
        End Try
    End Sub

    ''' <summary>
    ''' Opens the main page. On success it stores entity columns and dataset fields, sets DoLdCMenu
    ''' to "Y" and continues into view mode. On failure DoLdCMenu becomes "N".
    ''' </summary>
    Private Sub ProcMainPgOpenAction()
        Try
            Dim StrMenuId As String
            Dim StrPrgmId As String
            Dim StrMenuPath As String
            Dim StrAcr As String
            StrMenuId = FnRetPageHdnVal(HdnPageQryStrVal.Value, 1)
            StrPrgmId = FnRetPageHdnVal(HdnPageQryStrVal.Value, 2)
            StrMenuPath = FnRetPageHdnVal(HdnPageQryStrVal.Value, 3)
            StrAcr = FnRetPageHdnVal(HdnPageQryStrVal.Value, 4)
            Dim BlnRetVal As Object = FnRetValues()
            If BlnRetVal <> "-1" Then
                FnShowMsgPage(ToolTxt.Value.Trim(), False)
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

    ''' <summary>
    ''' View mode. ToolTxt is forced to "V" before the toolbar is rebuilt, so HdnDynTlBrChange
    ''' starts with "V#". Controls are disabled and the fields are kept.
    ''' </summary>
    Private Sub ProcViewPgOpenAction()
        Try
            ToolTxt.Value = "V"
            FnChangeToPreTBAction()
            FnRetriveFromDs()

            HdnDynTlBrChange.Value = ToolTxt.Value + "#" + HdnDynTlBrChange.Value
            ViewState("ClrKeyFlds") = False : ViewState("ClrNonKeyFlds") = False
            FnShowNonKeyFlds(True, False)
            FnEnableCtls(False)
            FnEnableSubCtls(False)
            FnEnableBtnCtls(True)
            SetFocus("txtGetIt")
        Catch
            Throw
        End Try
    End Sub

    ''' <summary>
    ''' Picks the screen type: ViewState("ScrType") when set, otherwise "Y" if the page has a child
    ''' page, else "N". The trimmed value goes to HdnScrType and to both client toolbar calls.
    ''' </summary>
    Private Sub FnChangeToPreTBAction()
        Try
            Dim strJSScript As String
            Dim ScrType As String
            If ViewState("ScrType") <> Nothing Then
                ScrType = ViewState("ScrType")
            Else
                If blnHasChildPage = True Then
                    ScrType = "Y"
                Else
                    ScrType = "N"
                End If
            End If
            HdnScrType.Value = Trim(ScrType)
            strJSScript = "<SCRIPT language='javascript'>objTB.Build('" & Trim(ScrType) & "');objTB.fnChangeTBBtn('" & Trim(ScrType) & "');</" & "SCRIPT>"

            ' Registered under "ChangeToPreTBAction", so only the first call in a request emits
            ' the script.
            RegisterStartupScript("ChangeToPreTBAction", strJSScript)
        Catch
            Throw
        End Try
    End Sub

    ''' <summary>
    ''' The emitted script focuses the element with the given id only when it is not disabled.
    ''' </summary>
    Private Sub SetFocus(ByVal ctrl As String)
        Try
            Dim strJSScript As String

            strJSScript = "<SCRIPT language='javascript'>if (document.getElementById('" & ctrl & "').disabled == false){document.getElementById('" & ctrl & "').focus()};</" & "SCRIPT>"
            RegisterStartupScript("focus", strJSScript)
        Catch
            Throw
        End Try
    End Sub


    ''' <summary>
    ''' strTaskGroup is placed as-is between script tags. IsFromPB picks the key "DefaultOMTask" or
    ''' "OMTask", so one script of each kind can be registered in the same request.
    ''' </summary>
    Private Sub ProcRegStartOMTask(ByVal strTaskGroup As String, Optional ByVal IsFromPB As Boolean = False)
        Dim strJSScript As String
        Try
            strJSScript = "<SCRIPT language='javascript'>" & strTaskGroup & "</" & "SCRIPT>"
            If IsFromPB = False Then
                RegisterStartupScript("OMTask", strJSScript)
            Else
                RegisterStartupScript("DefaultOMTask", strJSScript)
            End If
        Catch
            Throw
        End Try
    End Sub

    ''' <summary>
    ''' Blanks seven control-behaviour columns in every TBLOMTASK row but keeps the rows. An empty
    ''' table leaves the loop with nothing to do.
    ''' </summary>
    Private Sub ProcClearOMTaskDS(ByRef dsFlds As DataSet)
        Try
            Dim ArrInd As Integer
            For ArrInd = 0 To dsFlds.Tables("TBLOMTASK").Rows.Count - 1
                With dsFlds.Tables("TBLOMTASK").Rows(ArrInd)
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
    ''' For each view row, strips the prefix and one separator character from Name. Mid is 1-based,
    ''' so prefix "AB" and name "AB_EmpNo" start at position 4, giving "EmpNo".
    ''' </summary>
    Private Sub ProcAsgnCaptn(ByRef xmlDoc As XmlDocument, ByVal DView As DataView)
        Dim StrPrefix As String = FnRetPageHdnVal(HdnPageQryStrVal.Value, 1)
        Try
            Dim len As Integer
            Dim iLoopCounter As Integer
            len = DView.Count - 1
            For iLoopCounter = 0 To len

                Dim strNodePath As String = "DETAIL/Table[PageCtlName='" & Mid(DView(iLoopCounter).Item("Name"), StrPrefix.Length + 2) & "']/PageCtlName"

                ' Looks up the DETAIL/Table entry whose PageCtlName matches. Names with no match
                ' are skipped.
                Dim nod As XmlNode = xmlDoc.SelectSingleNode(strNodePath)
                If IsNothing(nod) = False Then
                    Dim nodelst As XmlNodeList
                    nodelst = nod.ParentNode.SelectNodes("PageCtlCaption")
                    ' Only the first PageCtlCaption sibling receives the row's Value. An entry
                    ' without a caption node is left unchanged.
                    If nodelst.Count > 0 Then nodelst.Item(0).InnerText = DView(iLoopCounter).Item("Value")
                End If
            Next
        Catch
            Throw
        End Try
    End Sub

    ''' <summary>
    ''' Builds the child menu XML for Xml2. A non-empty MID query string overrides the first hidden
    ''' page segment as the menu id.
    ''' </summary>
    Private Sub ProcChildMenu(ByVal StrToolTxt As String)
        Try
            Dim rels As System.Data.DataRelation
            Dim ds As New DataSet
            Dim tblscount As Integer
            Dim I As Integer
            Dim StrMenuId As String
            Dim strxml As String
            Dim xmlDoc As New XmlDocument
            Dim dtNowTime As Date
            Dim dtNowTimeSpn As TimeSpan
            Dim dtCurrentDate As Date
            If Not (Request.QueryString("MID") = "") Then
                StrMenuId = Request.QueryString("MID")
            Else
                StrMenuId = FnRetPageHdnVal(HdnPageQryStrVal.Value, 1)
            End If
            dtCurrentDate = Now
            dtNowTime = dtCurrentDate
            dtNowTimeSpn = dtNowTime.TimeOfDay
            ' The first argument joins user id, program id, the formatted date, two spaces and the
            ' time of day. The rest passes the toolbar code, user, menu id and job role.
            ds = ObjOmMgr.FnGetChildMnuDetl(Session("evUsrId") + FnRetPageHdnVal(HdnPageQryStrVal.Value, 2) + Format(dtCurrentDate.Date, DateFormat) + "  " + dtNowTimeSpn.ToString(), StrToolTxt, Session("evUsrId"), StrMenuId, Session("evJobRole"))
            ds.DataSetName = "menubars"
            If ds.Tables.Count > 0 Then
                ds.Tables(0).TableName = "menus"
                ' A first table whose first column is named "Exit" hides the menu and stops.
                If ds.Tables(0).Columns(0).ColumnName = "Exit" Then
                    Xml2.Visible = False
                    Exit Sub
                End If
            End If
            ' An empty second table also hides the menu. Otherwise a nested relation links table 0
            ' column 0 to table 1 column 0, so GetXml writes items inside their menus.
            If ds.Tables.Count > 1 Then
                If ds.Tables(1).Rows.Count = 0 Then
                    Xml2.Visible = False
                    Exit Sub
                End If
                ds.Tables(1).TableName = "items"
                ' With constraints enabled, the parent column gets a unique constraint, so
                ' duplicate menu keys make the relation throw.
                rels = New DataRelation("items", ds.Tables(0).Columns(0), ds.Tables(1).Columns(0), True)
                ds.Relations.Add(rels)
                rels.Nested = True
            End If

            ' Tables 1 to n are renamed items1 to itemsN. Each is chained to the next through its
            ' second column and the next table's first column, and marked nested to get deeper
            ' levels.
            tblscount = ds.Tables.Count - 1
            For I = 1 To tblscount
                ds.Tables(I).TableName = "items" & I
                If I + 1 <= ds.Tables.Count - 1 Then
                    rels = New DataRelation("items" & I, ds.Tables(I).Columns(1), ds.Tables(I + 1).Columns(0), True)
                    ds.Relations.Add(rels)
                    rels.Nested = True
                End If
            Next
            strxml = ds.GetXml

            ' GetXml uses table names as element names. Every level is turned back into a plain
            ' "items" element, so "<items2>" becomes "<items>". The closing ">" keeps items1 from
            ' matching items12.
            If ds.Tables.Count > 1 Then
                tblscount = ds.Tables.Count - 1
                For I = 1 To tblscount
                    strxml = Replace(strxml, "<items" & I & ">", "<items>")
                    strxml = Replace(strxml, "</items" & I & ">", "</items>")
                Next
            End If

            ' The document is loaded and shown only when the DataSet has at least one table.
            If ds.Tables.Count > 0 Then
                xmlDoc.LoadXml(strxml)
                Xml2.Document = xmlDoc
                Xml2.Visible = True
            End If
        Catch
            Throw
        End Try


    End Sub
    ''' <summary>
    ''' Backslashes are doubled so the path stays intact inside the JavaScript string, so "a\b"
    ''' becomes "a\\b". The window opens under the name OpenReport.
    ''' </summary>
    Private Sub ProcGenerateRpt(ByVal StrReportPath As String)
        Try
            StrReportPath = StrReportPath.Replace("\", "\\")
            Dim strScript As String = "<script language='javascript'>window.open('" & StrReportPath & "','OpenReport','width=450,height=400,menubar=yes,resizable=yes,status=no,location=no,titlebar=no,scrollbars=yes,modal=yes')</script>"

            RegisterStartupScript("OpenReport", strScript)
        Catch
            Throw
        End Try
    End Sub

    ''' <summary>
    ''' Sets every caption label. FnAsgnCaptn gets the caption document, a default text, the control
    ''' suffix, and the resource text looked up as prefix + "_" + suffix in strlang.
    ''' </summary>
    Private Sub ProcAsgnValToCaptn(ByRef xmlDoc As XmlDocument)
        Try
            Dim strPrgPfx As String
            strPrgPfx = FnRetPageHdnVal(HdnPageQryStrVal.Value, 1)

            'Pay master
            LTXTPGCaption.Text = FnAsgnCaptn(xmlDoc, "Pay Master", "PGCaption", objTdll.FNReadResource(strPrgPfx & "_PGCaption", strlang, "CAPTION"))
            LTTCSplPay.Text = FnAsgnCaptn(xmlDoc, "Special Pay", "SplPay", objTdll.FNReadResource(strPrgPfx & "_SplPay", strlang, "CAPTION"))
            LTTCCshAllow.Text = FnAsgnCaptn(xmlDoc, "Cashier Allowance", "CshAllow", objTdll.FNReadResource(strPrgPfx & "_CshAllow", strlang, "CAPTION"))
            LCBOQtrs.Text = FnAsgnCaptn(xmlDoc, "Quarters", "Qtrs", objTdll.FNReadResource(strPrgPfx & "_Qtrs", strlang, "CAPTION"))
            LCBOQrstype.Text = FnAsgnCaptn(xmlDoc, "Quarters Type", "Qrstype", objTdll.FNReadResource(strPrgPfx & "_Qrstype", strlang, "CAPTION"))
            LTTCQrtAllow.Text = FnAsgnCaptn(xmlDoc, "Quarters Allowance", "QrtAllow", objTdll.FNReadResource(strPrgPfx & "_QrtAllow", strlang, "CAPTION"))
            LCBOHra.Text = FnAsgnCaptn(xmlDoc, "HRA-150%", "Hra", objTdll.FNReadResource(strPrgPfx & "_Hra", strlang, "CAPTION"))
            LTTDStrDt_TEXT.Text = FnAsgnCaptn(xmlDoc, "CashAllowance StartDate", "StrDt", objTdll.FNReadResource(strPrgPfx & "_StrDt", strlang, "CAPTION"))
            LTTDEndDt_TEXT.Text = FnAsgnCaptn(xmlDoc, "CashAllowance EndDate", "EndDt", objTdll.FNReadResource(strPrgPfx & "_EndDt", strlang, "CAPTION"))
            LTTCGradPay.Text = FnAsgnCaptn(xmlDoc, "GradePay", "GradPay", objTdll.FNReadResource(strPrgPfx & "_GradPay", strlang, "CAPTION"))
            LTTCNewsAllow.Text = FnAsgnCaptn(xmlDoc, "NewsPaper Allowance", "NewsAllow", objTdll.FNReadResource(strPrgPfx & "_NewsAllow", strlang, "CAPTION"))
            LTTCGis.Text = FnAsgnCaptn(xmlDoc, "Group Insurance", "Gis", objTdll.FNReadResource(strPrgPfx & "_Gis", strlang, "CAPTION"))
            LTTCVpf.Text = FnAsgnCaptn(xmlDoc, "Vol.Provident Fund", "Vpf", objTdll.FNReadResource(strPrgPfx & "_Vpf", strlang, "CAPTION"))
            LTTCRd.Text = FnAsgnCaptn(xmlDoc, "R.D", "Rd", objTdll.FNReadResource(strPrgPfx & "_Rd", strlang, "CAPTION"))
            LTTCSplAlow.Text = FnAsgnCaptn(xmlDoc, "Special Allowance", "SplAlow", objTdll.FNReadResource(strPrgPfx & "_SplAlow", strlang, "CAPTION"))
            LTTCConveyAlow.Text = FnAsgnCaptn(xmlDoc, "Conveyance Allowance", "ConveyAlow", objTdll.FNReadResource(strPrgPfx & "_ConveyAlow", strlang, "CAPTION"))
            LTTCWashalow.Text = FnAsgnCaptn(xmlDoc, "Washing Allowance", "Washalow", objTdll.FNReadResource(strPrgPfx & "_Washalow", strlang, "CAPTION"))
            LTXTEmpNo.Text = FnAsgnCaptn(xmlDoc, "Employee No", "EmpNo", objTdll.FNReadResource(strPrgPfx & "_EmpNo", strlang, "CAPTION"))
            LTXTBranchID.Text = FnAsgnCaptn(xmlDoc, "Branch ID", "BranchID", objTdll.FNReadResource(strPrgPfx & "_BranchID", strlang, "CAPTION"))
            LTXTScaleID.Text = FnAsgnCaptn(xmlDoc, "Scale Type", "ScaleID", objTdll.FNReadResource(strPrgPfx & "_ScaleID", strlang, "CAPTION"))
            LCBOBasic.Text = FnAsgnCaptn(xmlDoc, "New Basic", "Basic", objTdll.FNReadResource(strPrgPfx & "_Basic", strlang, "CAPTION"))
            LTTCBsic.Text = FnAsgnCaptn(xmlDoc, "Basic", "Bsic", objTdll.FNReadResource(strPrgPfx & "_Bsic", strlang, "CAPTION"))
            LTTDValueDt_TEXT.Text = FnAsgnCaptn(xmlDoc, "Value Date", "ValueDt", objTdll.FNReadResource(strPrgPfx & "_ValueDt", strlang, "CAPTION"))
            ' The AllowanceDetails group caption uses the same suffix for its control key and
            ' resource key.
            LTXTGN_AllowanceDetails.Text = FnAsgnCaptn(xmlDoc, "AllowanceDetails", "AllowanceDetails", objTdll.FNReadResource(strPrgPfx & "_AllowanceDetails", strlang, "CAPTION"))
        Catch
            Throw
        End Try
    End Sub

#End Region

    '------------Designer Code - Begin

#Region "Designer Code"



#End Region

End Class
#End Region
