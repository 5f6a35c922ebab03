' Runs the toolbar actions of the asset entry page and fills in its captions. Most handlers call
' one data function and treat a return of "-1" as success. On any other value they show the
' message for the current toolbar code in ToolTxt and stop. On success they reload the form
' through FnRetriveFromDs, prepend the action code to HDNDynTlBrChange, and set the ViewState
' flags ClrKeyFlds and ClrNonKeyFlds, which ProcClearAction later reads to decide what to clear.
' ProcMainPgOpenAction stores the loaded data before handing over to ProcViewPgOpenAction; other
' helpers register browser scripts, build the child menu XML and assign captions.
Option Explicit On
Imports System.Web
Imports System.Data
Imports System.Web.Services
Imports System.Web.Services.Protocols
Imports System.ComponentModel
Imports System.Web.UI
Imports System.Web.UI.WebControls
Imports System.Web.UI.HtmlControls
Imports System.Xml
Imports System.Resources
Imports WELNONOFRW.FRW.TTDeveloper
Imports WELNONOFRW.FRW.TTFunctions
Imports System.Configuration
Imports OM_CustInfo
Imports DAL_CustInfo
Partial Public Class UL_Asset_Add
    Inherits System.Web.UI.Page

    'DRAFT Related
    Private Sub ProcDraftAction()
        Dim strRetVal As Object
        Try
            ' Saves through FnSaveValues. Any return other than "-1" shows the message for the
            ' current ToolTxt code and leaves before the form is reloaded or any toolbar or
            ' ViewState value changes.
            strRetVal = FnSaveValues()
            If strRetVal <> "-1" Then
                FnShowMsgPage(ToolTxt.Value.Trim(), False)
                Exit Sub
            End If

            FnRetriveFromDs()

            ' Prepends the current toolbar code and a "#" separator to the value already held, so
            ' ToolTxt "F" with a held value "X" gives "F#X"; every handler that reloads the form
            ' builds it the same way.
            HDNDynTlBrChange.Value = ToolTxt.Value & "#" & HDNDynTlBrChange.Value

            ' Both flags are read by ProcClearAction, so after a completed save the next Clear
            ' wipes key and non-key controls alike.
            ViewState("ClrKeyFlds") = True
            ViewState("ClrNonKeyFlds") = True
            HdnErrMsgTxt.Value = "-1" 'To Show the Success Msg Which is Not Set in Class File
            ' "F" goes to FnShowMsgPage with True only after HdnErrMsgTxt holds "-1"; Approve,
            ' Reject, Confirm, Execute and Delete repeat this sequence with their own codes.
            FnShowMsgPage("F", True)

        Catch
            Throw
        End Try
    End Sub


    'GETHISTORY Related
    Private Sub ProcGetHistoryAction()
        Dim strRetVal As Object
        Try

            ' Loads a history record instead of saving; the flags are set False so a later Clear
            ' keeps this record's controls and only runs FnClearDataset.
            strRetVal = FnGetHistoryValues()
            If strRetVal <> "-1" Then
                FnShowMsgPage(ToolTxt.Value.Trim(), False)
                Exit Sub
            End If

            FnRetriveFromDs()

            HDNDynTlBrChange.Value = ToolTxt.Value & "#" & HDNDynTlBrChange.Value

            ViewState("ClrKeyFlds") = False
            ViewState("ClrNonKeyFlds") = False

            ' History passes (False, True) where GetDraft passes (True, True); focus then moves to
            ' txtGetIt, but only if that element is not disabled in the browser.
            FnShowNonKeyFlds(False, True)
            FnEnableBtnCtls(True)
            SetFocus("txtGetIt")

        Catch
            Throw
        End Try
    End Sub
    'GETDRAFT Related
    Private Sub ProcGetDraftAction()
        Dim strRetVal As Object
        Try

            strRetVal = FnGetDraftValues() ' GetDraft Function to Read the GetHistory(AV)Record as Draft Record

            If strRetVal <> "-1" Then
                FnShowMsgPage(ToolTxt.Value.Trim(), False)
                Exit Sub
            End If

            FnRetriveFromDs()
            HDNDynTlBrChange.Value = ToolTxt.Value & "#" & HDNDynTlBrChange.Value

            ViewState("ClrKeyFlds") = False
            ViewState("ClrNonKeyFlds") = False

            ' Unlike GetHistory, the draft view passes True as the first argument and requests no
            ' focus.
            FnShowNonKeyFlds(True, True)
            FnEnableBtnCtls(True)

        Catch
            Throw
        End Try
    End Sub
    'Unauthorised Related
    Private Sub ProcGetUnauthorised()
        Dim strRetVal As Object
        Try

            strRetVal = FnGetUnauthorised() ' getUnauthorised Function to Read the GetHistory(AV)Record as unauthorised Record

            If strRetVal <> "-1" Then
                FnShowMsgPage(ToolTxt.Value.Trim(), False)
                Exit Sub
            End If

            FnRetriveFromDs()

            HDNDynTlBrChange.Value = ToolTxt.Value & "#" & HDNDynTlBrChange.Value

            ViewState("ClrKeyFlds") = False
            ViewState("ClrNonKeyFlds") = False

            ' After the non-key fields are shown, key and sub-key controls are disabled while the
            ' button controls stay enabled.
            FnShowNonKeyFlds(False, False)
            FnEnableKeyCtls(False)
            FnEnableSubKeyCtls(False)
            FnEnableBtnCtls(True)
            SetFocus("txtGetIt")

        Catch
            Throw
        End Try
    End Sub
    'APPROVAL Related
    Private Sub ProcApprovalAction()
        Dim strRetVal As Object
        Try

            ' Approval shares the save path with Draft, Reject and Confirm; only the code passed
            ' to FnShowMsgPage differs, "AP" here.
            strRetVal = FnSaveValues()
            If strRetVal <> "-1" Then
                FnShowMsgPage(ToolTxt.Value.Trim(), False)
                Exit Sub
            End If

            FnRetriveFromDs()

            HDNDynTlBrChange.Value = ToolTxt.Value & "#" & HDNDynTlBrChange.Value

            ViewState("ClrKeyFlds") = True
            ViewState("ClrNonKeyFlds") = True
            HdnErrMsgTxt.Value = "-1" 'To Show the Success Msg Which is Not Set in Class File
            FnShowMsgPage("AP", True)

        Catch
            Throw
        End Try
    End Sub


    'REJECT Related
    Private Sub ProcRejectAction()
        Dim strRetVal As Object
        Try

            strRetVal = FnSaveValues()
            If strRetVal <> "-1" Then
                FnShowMsgPage(ToolTxt.Value.Trim(), False)
                Exit Sub
            End If

            FnRetriveFromDs()

            HDNDynTlBrChange.Value = ToolTxt.Value & "#" & HDNDynTlBrChange.Value

            ViewState("ClrKeyFlds") = True
            ViewState("ClrNonKeyFlds") = True
            HdnErrMsgTxt.Value = "-1" 'To Show the Success Msg Which is Not Set in Class File
            FnShowMsgPage("R", True)

        Catch
            Throw
        End Try
    End Sub
    'CONFIRM Related
    Private Sub ProcConfirmAction()
        Dim strRetVal As Object
        Try

            strRetVal = FnSaveValues()
            If strRetVal <> "-1" Then
                FnShowMsgPage(ToolTxt.Value.Trim(), False)
                Exit Sub
            End If

            FnRetriveFromDs()

            HDNDynTlBrChange.Value = ToolTxt.Value & "#" & HDNDynTlBrChange.Value

            ViewState("ClrKeyFlds") = True
            ViewState("ClrNonKeyFlds") = True
            HdnErrMsgTxt.Value = "-1" 'To Show the Success Msg Which is Not Set in Class File
            FnShowMsgPage("CN", True)

        Catch
            Throw
        End Try
    End Sub

    'EXECUTE Related
    Private Sub ProcExecuteAction()
        Dim strRetVal As Object
        Try
            ' On success Execute neither reloads the form nor changes HDNDynTlBrChange or the Clr
            ' flags, so a later Clear behaves as it did before the execute.
            strRetVal = FnExecuteValues()

            If strRetVal <> "-1" Then
                FnShowMsgPage(ToolTxt.Value.Trim(), False)
                Exit Sub
            End If

            HdnErrMsgTxt.Value = "-1" 'To Show the Success Msg Which is Not Set in Class File
            FnShowMsgPage("E", True)    'WARNING : Since we are using the CONSTANTS defined in the CLASS file

        Catch
            Throw
        End Try
    End Sub
    Private Sub ProcPrintAction()
        Dim strRetVal As Object
        Dim dRow As DataRow
        Try

            ' Prints through FnPrintValues, then opens the report whose address sits in the URL
            ' column of dsFlds.
            strRetVal = FnPrintValues()

            If strRetVal <> "-1" Then
                FnShowMsgPage(ToolTxt.Value.Trim(), False)
                Exit Sub
            End If

            ' Rows(0) expects at least one row in TBLCONTROLDEF; on an empty table the indexer
            ' throws and the exception reaches the caller.
            dRow = dsFlds.Tables("TBLCONTROLDEF").Rows(0)
            ProcGenerateRpt(dRow("URL"))
            dRow = Nothing
            FnFocusToFirstCtl()

        Catch
            Throw
        End Try
    End Sub
    'DELETE Related
    Private Sub ProcDeleteAction()
        Dim strRetVal As Object
        Try

            ' Delete reloads the form and refreshes the toolbar value but leaves ClrKeyFlds and
            ' ClrNonKeyFlds as the previous action set them.
            strRetVal = FnDeleteValues()
            If strRetVal <> "-1" Then
                FnShowMsgPage(ToolTxt.Value.Trim(), False)
                Exit Sub
            End If
            FnRetriveFromDs()

            HDNDynTlBrChange.Value = ToolTxt.Value & "#" & HDNDynTlBrChange.Value
            HdnErrMsgTxt.Value = "-1" 'To Show the Success Msg Which is Not Set in Class File
            FnShowMsgPage("D", True)

        Catch
            Throw
        End Try
    End Sub
    'CANCEL Related
    Private Sub ProcCancelAction()
        Try
            ' Parent-frame controls are cleared only when this page is not a child page.
            If Not (IsChildPage) Then
                FnClearParentFrmCtls()
                FnClearParentFrmKeyCtls()
            End If

            'Additional Code For Clear StatusBar Values
            sbRecStatus.InnerText = ""
            ' Each status-bar text is blanked together with the matching ev* column value, so the
            ' bar and the stored values agree.
            sbRecModifiedStatus.InnerText = ""
            sbModifiedBy.InnerText = ""
            sbModifiedDate.InnerText = ""
            FnChangeColValues("evRecStatus", "", False)
            FnChangeColValues("evRecModifiedStatus", "", False)
            FnChangeColValues("evModifiedBy", "", False)
            FnChangeColValues("evModifiedDate", "", False)

            ' Hides the child menu that ProcChildMenu fills.
            Xml2.Visible = False

            ViewState("ClrKeyFlds") = True
            ViewState("ClrNonKeyFlds") = True
            ViewState("FocusToCtrl") = Nothing
            ' The session key is the screen id (position 2 of the hidden query value) followed by
            ' "PrntTlBarAXN", so screen id "S1" gives "S1PrntTlBarAXN".
            Session(FnRetPageHdnVal(HdnPageQryStrVal.Value, 2) & "PrntTlBarAXN") = Nothing
            ViewState("OMTaskGroup") = Nothing
            FnChangeColValues("evTaskName", "", False)
            ' Controls, dataset and key controls are cleared in this order before the non-key
            ' fields are shown again with (False, True).
            FnClearCtls()
            FnClearDataset()
            FnClearKeyCtls()

            FnShowNonKeyFlds(False, True)
        Catch
            Throw
        End Try
    End Sub

    'CLEAR Related
    Private Sub ProcClearAction()
        Try
            ' The action handlers set these flags. An entry that was never set is Nothing, which
            ' compares as False against True, so nothing is cleared for it.
            If ViewState("ClrKeyFlds") = True Then
                FnClearKeyCtls()
                If Not (IsChildPage) Then
                    FnClearParentFrmKeyCtls()
                End If
                ' SetFocus registers its script under the key "focus", and this check keeps any
                ' focus already requested in this request instead of moving it to the first key
                ' control.
                If Not IsStartupScriptRegistered("focus") Then
                    FnFocusToFirstKCtl()
                End If
            End If

            If ViewState("ClrNonKeyFlds") = True Then
                FnClearCtls()
                If Not (IsChildPage) Then
                    FnClearParentFrmCtls()
                End If
                ' When both flags are True this check runs after the key branch, so the non-key
                ' focus call happens only if no "focus" script exists by then.
                If Not IsStartupScriptRegistered("focus") Then
                    FnFocusToFirstCtl()
                End If
            End If
            ' The dataset is cleared on every Clear, whatever the flags say.
            FnClearDataset()

        Catch
            Throw
        End Try
    End Sub
    'EDIT Related
    Private Sub ProcEditAction()
        Dim strRetVal As Object
        Try

            ' Edit reads the record with FnRetValues, the same call used by Add and by the
            ' main-page open.
            strRetVal = FnRetValues()

            If strRetVal <> "-1" Then
                FnShowMsgPage(ToolTxt.Value.Trim(), False)
                Exit Sub
            End If

            FnRetriveFromDs()

            ' When the loaded record's evRecModifiedStatus is "Y", "D|Y:" is inserted after the
            ' separator: ToolTxt "E" with held value "X" gives "E#D|Y:X", and otherwise "E#X".
            If FnRtnColValue("evRecModifiedStatus") = "Y" Then
                HDNDynTlBrChange.Value = ToolTxt.Value & "#" & "D|Y:" & HDNDynTlBrChange.Value
            Else
                HDNDynTlBrChange.Value = ToolTxt.Value & "#" & HDNDynTlBrChange.Value
            End If

            ViewState("ClrKeyFlds") = False
            ViewState("ClrNonKeyFlds") = False

            FnShowNonKeyFlds(True, True)
            FnEnableBtnCtls(True)

            ' HDNDisableAll "Y" overrides the edit state: controls and sub-controls are disabled
            ' after being shown, while the buttons stay enabled.
            If HDNDisableAll.Value = "Y" Then
                FnEnableCtls(False)
                FnEnableSubCtls(False)
            End If
        Catch
            Throw
        End Try
    End Sub

    'ADD Related
    Private Sub ProcAddAction()
        Dim strRetVal As Object
        Try

            strRetVal = FnRetValues()
            If strRetVal <> "-1" Then
                FnShowMsgPage(ToolTxt.Value.Trim(), False)
                Exit Sub
            End If

            ' Add clears the parent-frame and local controls before FnRetriveFromDs runs, whereas
            ' Edit reloads without clearing.
            If Not (IsChildPage) Then
                FnClearParentFrmCtls()
            End If

            FnClearCtls()
            FnRetriveFromDs()

            HDNDynTlBrChange.Value = ToolTxt.Value & "#" & HDNDynTlBrChange.Value

            ' A later Clear keeps the key fields but wipes the non-key fields.
            ViewState("ClrKeyFlds") = False
            ViewState("ClrNonKeyFlds") = True

            FnShowNonKeyFlds(True, True)
            FnEnableBtnCtls(True)
        Catch
            Throw
        End Try
    End Sub


    'OPEN Related
    Private Sub ProcMainPgOpenAction()
        Dim MenuId As String
        Dim ScrId As String
        Dim MenuPath As String
        Dim retVal As Object
        Try
            ' The hidden query value is read by position: 1 menu id, 2 screen id, 3 menu path, 4
            ' access rights.
            MenuId = FnRetPageHdnVal(HdnPageQryStrVal.Value, 1)
            ScrId = FnRetPageHdnVal(HdnPageQryStrVal.Value, 2)
            MenuPath = FnRetPageHdnVal(HdnPageQryStrVal.Value, 3)
            Dim Acr As String = FnRetPageHdnVal(HdnPageQryStrVal.Value, 4)
            ' When FnRetValues fails, DoLdCMenu becomes "N". On success the entity columns and
            ' dsFlds are stored first, DoLdCMenu becomes "Y", and only then does
            ' ProcViewPgOpenAction call FnRetriveFromDs.
            retVal = FnRetValues()

            If retVal <> "-1" Then
                FnShowMsgPage(ToolTxt.Value.Trim(), False)
                ViewState("DoLdCMenu") = "N"
                Exit Sub
            End If
            AsgnEntColintoStorage()
            AsgnDsfldsintoSession()
            ViewState("DoLdCMenu") = "Y"
            ProcViewPgOpenAction()
        Catch
            Throw
        End Try
    End Sub

    'OPEN Related
    Private Sub ProcViewPgOpenAction()
        Try
            ' ToolTxt is forced to "V" first, so the toolbar script and the HDNDynTlBrChange
            ' prefix both use the view code, for example "V#X".
            ToolTxt.Value = "V"
            FnChangeToPreTBAction()
            FnRetriveFromDs()

            HDNDynTlBrChange.Value = ToolTxt.Value & "#" & HDNDynTlBrChange.Value

            ViewState("ClrKeyFlds") = False
            ViewState("ClrNonKeyFlds") = False

            ' View mode shows the non-key fields with (True, False) and then disables all controls
            ' and sub-controls, leaving only the buttons active.
            FnShowNonKeyFlds(True, False)
            FnEnableCtls(False)
            FnEnableSubCtls(False)
            FnEnableBtnCtls(True)

            SetFocus("txtGetIt")
        Catch
            Throw
        End Try

    End Sub

    'To Change the ToolBar ButtonsSession variable assigning done in Lowest TooBar Action function
    Private Sub FnChangeToPreTBAction()

        Try
            Dim strScript As String
            Dim ScrType As String
            Dim strArr() As String
            ' A ScrType kept in ViewState wins; otherwise it is "Y" when blnHasChildPage is set
            ' and "N" when not. VB compares Nothing as an empty string, so an empty ScrType also
            ' falls to the default.
            If (ViewState("ScrType") <> Nothing) Then
                ScrType = ViewState("ScrType")
            Else

                If (blnHasChildPage) Then
                    ScrType = "Y"

                Else
                    ScrType = "N"
                End If
            End If
            HdnScrType.Value = Trim(ScrType)
            ' The five pieces concatenate to objTB.Build('Y');objTB.fnChangeTBBtn('Y') inside a
            ' script tag, passing the same screen type to both calls.
            strArr = New String(4) {}
            strArr(0) = "<SCRIPT language='javascript'>objTB.Build('"
            strArr(1) = Trim(ScrType)
            strArr(2) = "');objTB.fnChangeTBBtn('"
            strArr(3) = Trim(ScrType)
            strArr(4) = "');</SCRIPT>"
            strScript = String.Concat(strArr)

            ' The script is registered under a fixed key, so only the first call in a request
            ' emits it.
            RegisterStartupScript("ChangeToPreTBAction", strScript)
        Catch
            Throw
        End Try
    End Sub

    'Register Startup Script for Setting Focus of the given control
    Private Sub SetFocus(ByVal ctrl As String)
        Dim strFocus As String
        Dim strFocusScript() As String
        ' The control id is inserted twice inside single quotes; the emitted script calls focus
        ' only when the element's disabled property is false.
        strFocusScript = New String(4) {}
        strFocusScript(0) = "<SCRIPT language='javascript'>if (document.getElementById('"
        strFocusScript(1) = ctrl
        strFocusScript(2) = "').disabled == false){document.getElementById('"
        strFocusScript(3) = ctrl
        strFocusScript(4) = "').focus()};</SCRIPT>"
        strFocus = String.Concat(strFocusScript)
        ' Because the key is "focus", the first SetFocus in a request wins, and ProcClearAction
        ' checks this key before applying its own focus.
        RegisterStartupScript("focus", strFocus)
    End Sub
    Private Sub ProcRegStartOMTask(ByVal strTaskGroup As String, Optional ByVal IsFromPB As Boolean = False)
        Dim ostr As String
        Try
            ' The task-group text is wrapped as it stands in script tags, so it must already be
            ' valid JavaScript.
            ostr = "<SCRIPT language='javascript'>" & strTaskGroup & "</SCRIPT>"
            ' Separate keys let a regular task script and a default one both be emitted in the
            ' same request; a second call with the same flag is ignored.
            If Not IsFromPB Then
                RegisterStartupScript("OMTask", ostr)
            Else
                RegisterStartupScript("DefaultOMTask", ostr)
            End If
        Catch
            Throw
        End Try
    End Sub
    Private Sub ProcClearOMTaskDS(ByRef dsFlds As DataSet)
        Dim intCnt As Integer
        Try
            ' Every TBLOMTASK row stays in place, but these seven columns become empty strings. A
            ' dataset without that table returns Nothing from the name lookup, and the loop then
            ' throws.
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
        Catch
            Throw
        End Try

    End Sub

    Private Sub ProcAsgnCaptn(ByRef xmlDoc As XmlDocument, ByVal DView As DataView)
        Try
            Dim objXmlList As XmlNodeList
            Dim objXmlNode As XmlNode
            Dim i As Integer
            Dim strPrefix As String
            Dim strTmp As String
            ' Captions are matched by removing the menu id and one following character from each
            ' row's Name: with menu id "P", Mid(Name, 1 + 2) turns "P_Qty" into "Qty", and the
            ' XPath looks for DETAIL/Table entries whose PageCtlName is "Qty".
            strPrefix = FnRetPageHdnVal(HdnPageQryStrVal.Value, 1)
            For i = 0 To DView.Count - 1
                strTmp = "DETAIL/Table[PageCtlName='" & Mid(DView.Item(i).Item("Name"), strPrefix.Length + 2) & "']/PageCtlName"
                objXmlNode = xmlDoc.SelectSingleNode(strTmp)
                ' Names without a matching PageCtlName are skipped; when one is found, only its
                ' first PageCtlCaption sibling takes the row's Value.
                If Not IsNothing(objXmlNode) Then
                    objXmlList = objXmlNode.ParentNode.SelectNodes("PageCtlCaption")
                    If objXmlList.Count > 0 Then
                        objXmlList.Item(0).InnerText = DView.Item(i).Item("Value")
                    End If
                End If
            Next

        Catch
            Throw
        End Try
    End Sub

    Private Sub ProcChildMenu(ByVal StrToolTxt As String)
        Dim strMenuId As String
        Dim dsMenuBars As New DataSet
        Dim TotTbl As Integer
        Dim loopcnt As Integer
        Dim strXMLS As String
        Dim objDataRelation As DataRelation
        Dim nextlevel As Integer
        Dim xmlD As New XmlDocument

        Try
            ' A MID value in the query string overrides the menu id taken from the hidden field.
            If Request.QueryString("MID") <> "" Then
                strMenuId = Request.QueryString("MID")
            Else
                strMenuId = FnRetPageHdnVal(HdnPageQryStrVal.Value, 1)
            End If
            ' The first argument joins the user id, the screen id (position 2) and a timestamp in
            ' Global_asax.DateFormat; the tool code, user, menu id and job role follow.
            dsMenuBars = ObjOmMgr.FnGetChildMnuDetl(Session("evUsrId") + FnRetPageHdnVal(HdnPageQryStrVal.Value, 2) + FnDateTimeStamp(Global_asax.DateFormat), StrToolTxt, Session("evUsrId"), strMenuId, Session("evJobRole"))

            dsMenuBars.DataSetName = "menubars"
            If dsMenuBars.Tables.Count > 0 Then
                dsMenuBars.Tables(0).TableName = "menus"
                ' When the first column is named "Exit", the menu control is hidden and nothing
                ' else runs.
                If dsMenuBars.Tables(0).Columns(0).ColumnName = "Exit" Then
                    Xml2.Visible = False
                    Exit Sub
                End If
            End If

            If dsMenuBars.Tables.Count > 1 Then
                ' A second table with no rows means there are no items, so the menu is hidden.
                ' Otherwise table 0 column 0 is linked to table 1 column 0, and the relation is
                ' nested so items are written inside their parent menu in the XML.
                If dsMenuBars.Tables(1).Rows.Count = 0 Then
                    Xml2.Visible = False
                    Exit Sub
                Else
                    dsMenuBars.Tables(1).TableName = "items"
                    objDataRelation = New DataRelation("items", dsMenuBars.Tables(0).Columns(0), dsMenuBars.Tables(1).Columns(0), True)
                    dsMenuBars.Relations.Add(objDataRelation)
                    objDataRelation.Nested = True
                End If


            End If

            'Code for Dynamic table generation Test  starts

            TotTbl = dsMenuBars.Tables.Count - 1
            ' Each item table is renamed items1, items2 and so on, and each is linked from its
            ' column 1 to column 0 of the next table. With three tables, items1 column 1 links to
            ' items2 column 0 through the relation "items1". With one table the loop does not run.
            For loopcnt = 1 To TotTbl
                ' The current relation's Nested flag is turned off while its child table is
                ' renamed and turned on again afterwards.
                objDataRelation.Nested = False
                dsMenuBars.Tables(loopcnt).TableName = "items" & loopcnt.ToString
                objDataRelation.Nested = True
                nextlevel = loopcnt + 1
                If nextlevel <= dsMenuBars.Tables.Count - 1 Then
                    objDataRelation = New DataRelation("items" & loopcnt, dsMenuBars.Tables(loopcnt).Columns(1), dsMenuBars.Tables(nextlevel).Columns(0), True)
                    dsMenuBars.Relations.Add(objDataRelation)
                    objDataRelation.Nested = True
                End If
            Next

            strXMLS = dsMenuBars.GetXml

            ' The numbered tags are folded back, so "<items2>" becomes "<items>" and every level
            ' of the menu XML uses the same element name.
            If dsMenuBars.Tables.Count > 1 Then
                TotTbl = dsMenuBars.Tables.Count - 1
                For loopcnt = 1 To TotTbl
                    strXMLS = Replace(strXMLS, "<items" & loopcnt & ">", "<items>")
                    strXMLS = Replace(strXMLS, "</items" & loopcnt & ">", "</items>")

                Next
            End If


            ' With no tables at all, TotTbl is -1, both loops are skipped, and this check leaves
            ' the menu as it was.
            If dsMenuBars.Tables.Count > 0 Then

                xmlD.LoadXml(strXMLS)
                Xml2.Document = xmlD
                Xml2.Visible = True
            End If

        Catch
            Throw
        End Try
    End Sub


    Private Sub ProcGenerateRpt(ByVal StrReportPath As String)
        Dim strSciptStartupScript As String
        Try
            ' Backslashes are doubled because the path sits inside a JavaScript string literal:
            ' "C:\rep" is emitted as "C:\\rep", which the browser reads back as "C:\rep" rather
            ' than a carriage return followed by "ep".
            StrReportPath = StrReportPath.Replace("\", "\\")
            ' Opens the report in a window named OpenReport, 450 by 400 pixels, with scrollbars
            ' and resizing; a second call in the same request is ignored because the key is fixed.
            strSciptStartupScript = "<script language='javascript'>window.open('" & StrReportPath & "','OpenReport','width=450,height=400,menubar=yes,resizable=yes,status=no,location=no,titlebar=no,scrollbars=yes,modal=yes')</script>"
            RegisterStartupScript("OpenReport", strSciptStartupScript)
        Catch
            Throw
        End Try
    End Sub

    'Assigning Captions
    Private Sub ProcAsgnValToCaptn(ByRef xmlDoc As XmlDocument)
        Try
            Dim strMenuId As String
            ' The menu id from position 1 prefixes every resource name, and strlang selects the
            ' language that FNReadResource reads from the "CAPTION" category.
            strMenuId = FnRetPageHdnVal(HdnPageQryStrVal.Value, 1)

            ' Each caption gets fallback text, the caption key, and the resource entry named menu
            ' id + "_" + key; for menu id "P" the Qty entry is "P_Qty".
            LTXTPGCaption.Text = FnAsgnCaptn(xmlDoc, "Acct Transfer", "PGCaption", objTdll.FNReadResource(strMenuId & "_PGCaption", strlang, "CAPTION"))
            LTXTClosureMode.Text = FnAsgnCaptn(xmlDoc, "Closure Mode", "ClosureMode", objTdll.FNReadResource(strMenuId & "_ClosureMode", strlang, "CAPTION"))
            LTXTProvForDepre.Text = FnAsgnCaptn(xmlDoc, "Provision For Depreciation", "ProvForDepre", objTdll.FNReadResource(strMenuId & "_ProvForDepre", strlang, "CAPTION"))
            LMULSplRmk1.Text = FnAsgnCaptn(xmlDoc, "Special Remarks", "SplRmk1", objTdll.FNReadResource(strMenuId & "_SplRmk1", strlang, "CAPTION"))
            LMULSplRmk2.Text = FnAsgnCaptn(xmlDoc, "Special Remarks2", "SplRmk2", objTdll.FNReadResource(strMenuId & "_SplRmk2", strlang, "CAPTION"))
            LTTDClosureDate_TEXT.Text = FnAsgnCaptn(xmlDoc, "Closure Date", "ClosureDate", objTdll.FNReadResource(strMenuId & "_ClosureDate", strlang, "CAPTION"))
            LTXTInvoiceNo.Text = FnAsgnCaptn(xmlDoc, "Invoice No/Transfer No", "InvoiceNo", objTdll.FNReadResource(strMenuId & "_InvoiceNo", strlang, "CAPTION"))
            LTXTPrdID.Text = FnAsgnCaptn(xmlDoc, "PrdID", "PrdID", objTdll.FNReadResource(strMenuId & "_PrdID", strlang, "CAPTION"))
            LTXTAssetDesc.Text = FnAsgnCaptn(xmlDoc, "AssetDesc", "AssetDesc", objTdll.FNReadResource(strMenuId & "_AssetDesc", strlang, "CAPTION"))
            LTXTServiceProvider.Text = FnAsgnCaptn(xmlDoc, "Service Provider", "ServiceProvider", objTdll.FNReadResource(strMenuId & "_ServiceProvider", strlang, "CAPTION"))
            LCBOAssetType.Text = FnAsgnCaptn(xmlDoc, "Asset Type", "AssetType", objTdll.FNReadResource(strMenuId & "_AssetType", strlang, "CAPTION"))
            LTTDDateOfPurchase_TEXT.Text = FnAsgnCaptn(xmlDoc, "Date Of Purchase", "DateOfPurchase", objTdll.FNReadResource(strMenuId & "_DateOfPurchase", strlang, "CAPTION"))
            LTXTTotalPrice.Text = FnAsgnCaptn(xmlDoc, "Total Price", "TotalPrice", objTdll.FNReadResource(strMenuId & "_TotalPrice", strlang, "CAPTION"))
            LTXTGuranteePeriod.Text = FnAsgnCaptn(xmlDoc, "Gurantee Period(Months)", "GuranteePeriod", objTdll.FNReadResource(strMenuId & "_GuranteePeriod", strlang, "CAPTION"))
            LTTDGuranteeExpDate_TEXT.Text = FnAsgnCaptn(xmlDoc, "Gurantee Expiry Date", "GuranteeExpDate", objTdll.FNReadResource(strMenuId & "_GuranteeExpDate", strlang, "CAPTION"))
            LTTDDateOfInstall_TEXT.Text = FnAsgnCaptn(xmlDoc, "Date Of Install", "DateOfInstall", objTdll.FNReadResource(strMenuId & "_DateOfInstall", strlang, "CAPTION"))
            LTXTQty.Text = FnAsgnCaptn(xmlDoc, "Qty", "Qty", objTdll.FNReadResource(strMenuId & "_Qty", strlang, "CAPTION"))
            LTXTPriceForQty.Text = FnAsgnCaptn(xmlDoc, "Price For 1 Qty", "PriceForQty", objTdll.FNReadResource(strMenuId & "_PriceForQty", strlang, "CAPTION"))
            LTXTBrID.Text = FnAsgnCaptn(xmlDoc, "Branch ID", "BrID", objTdll.FNReadResource(strMenuId & "_BrID", strlang, "CAPTION"))
            LTXTSellerCode.Text = FnAsgnCaptn(xmlDoc, "Seller Code", "SellerCode", objTdll.FNReadResource(strMenuId & "_SellerCode", strlang, "CAPTION"))
            LTXTAccountID.Text = FnAsgnCaptn(xmlDoc, "Account ID", "AccountID", objTdll.FNReadResource(strMenuId & "_AccountID", strlang, "CAPTION"))
            ' The last two labels use AssetDetails and GuranteeDetails as both their fallback text
            ' and their caption key.
            LTXTGN_AssetDetails.Text = FnAsgnCaptn(xmlDoc, "AssetDetails", "AssetDetails", objTdll.FNReadResource(strMenuId & "_AssetDetails", strlang, "CAPTION"))
            LTXTGN_GuranteeDetails.Text = FnAsgnCaptn(xmlDoc, "GuranteeDetails", "GuranteeDetails", objTdll.FNReadResource(strMenuId & "_GuranteeDetails", strlang, "CAPTION"))


        Catch
            Throw
        End Try
    End Sub

End Class
