' Handles toolbar actions and page setup for an investment master-entry page, keeping state
' between postbacks in hidden fields, ViewState and Session. Each data action calls an Fn*Values
' routine and compares the result with "-1". Any other value sends the current toolbar code to
' FnShowMsgPage with False. The "-1" branch usually reloads controls from the dataset and records
' the action in HdnDynTlBrChange. It also sets the ClrKeyFlds/ClrNonKeyFlds ViewState flags, which
' ProcClearAction later reads to decide what to clear. Other routines build client-side scripts as
' startup scripts, build a nested child-menu XML, and load localized field captions.
Option Strict Off
Option Explicit On

Imports OMPageEvnts
Imports WELNONOFRW.FRW
Imports System.Data.SqlClient
Imports DAL_CustInfo
Imports OM_CustInfo
Imports System.Web
Imports WELNONO.ErrorMsgs
Imports Branelin.Zeus.Developer
Imports System.Xml


Partial Public Class UL_MasterEntryForInvestment_Add : Inherits System.Web.UI.Page

    '*****************************ADHOC ACTION FN AND SUB STARTS HERE*******************************************************        


    Private Sub ProcApprovalAction()
        ' Result of FnSaveValues, kept as Object; with Option Strict Off it is compared late-bound
        ' against the string "-1".
        Dim RetVal As Object
        Try
            RetVal = FnSaveValues()
            ' Any value other than "-1" shows the message page for the current toolbar code and
            ' leaves the form untouched.
            If RetVal <> "-1" Then
                FnShowMsgPage(ToolTxt.Value.Trim, False)
            Else
                FnRetriveFromDs()
                ' Puts the current toolbar code in front of the previous value with a '#'
                ' separator; for example ToolTxt "AP" and an earlier value "X" give "AP#X".
                HdnDynTlBrChange.Value = ToolTxt.Value + "#" + HdnDynTlBrChange.Value
                ' Setting both flags makes the next ProcClearAction clear key and non-key controls
                ' alike.
                ViewState("ClrKeyFlds") = True
                ViewState("ClrNonKeyFlds") = True
                HdnErrMsgTxt.Value = "-1"
                ' "AP" is the code sent to FnShowMsgPage for this action; the True flag marks the
                ' "-1" branch.
                FnShowMsgPage("AP", True)
            End If
        Catch
            Throw
        End Try
    End Sub
    ''' <summary>
    ''' Same save-and-report pattern as ProcApprovalAction, reporting with the code "R".
    ''' </summary>
    Private Sub ProcRejectAction()
        Dim RetVal As Object
        Try
            RetVal = FnSaveValues()
            If RetVal <> "-1" Then
                FnShowMsgPage(ToolTxt.Value.Trim, False)
            Else
                FnRetriveFromDs()
                HdnDynTlBrChange.Value = ToolTxt.Value + "#" + HdnDynTlBrChange.Value
                ViewState("ClrKeyFlds") = True
                ViewState("ClrNonKeyFlds") = True
                HdnErrMsgTxt.Value = "-1"
                ' Shows the message page with the code "R" after both clear flags are set.
                FnShowMsgPage("R", True)
            End If
        Catch
            Throw
        End Try
    End Sub
    ''' <summary>
    ''' Same save-and-report pattern as ProcApprovalAction, reporting with the code "CN".
    ''' </summary>
    Private Sub ProcConfirmAction()
        Dim RetVal As Object
        Try
            RetVal = FnSaveValues()
            If RetVal <> "-1" Then
                FnShowMsgPage(ToolTxt.Value.Trim, False)
            Else
                FnRetriveFromDs()
                HdnDynTlBrChange.Value = ToolTxt.Value + "#" + HdnDynTlBrChange.Value
                ViewState("ClrKeyFlds") = True
                ViewState("ClrNonKeyFlds") = True
                HdnErrMsgTxt.Value = "-1"
                FnShowMsgPage("CN", True)
            End If
        Catch
            Throw

        End Try
    End Sub
    ''' <summary>
    ''' Uses FnExecuteValues and, unlike the save-based actions, neither reloads from the dataset
    ''' nor touches HdnDynTlBrChange or the clear flags.
    ''' </summary>
    Private Sub ProcExecuteAction()
        Dim RetVal As Object
        Try
            RetVal = FnExecuteValues()
            If RetVal <> "-1" Then
                FnShowMsgPage(ToolTxt.Value.Trim, False)
            Else
                HdnErrMsgTxt.Value = "-1"
                FnShowMsgPage("E", True)
            End If
        Catch
            Throw
        End Try
    End Sub
    ''' <summary>
    ''' On "-1", opens a report whose address is taken from the control-definition table rather than
    ''' showing a message page.
    ''' </summary>
    Private Sub ProcPrintAction()
        Dim RetVal As Object
        Dim dr As DataRow
        Try

            RetVal = FnPrintValues()
            If RetVal <> "-1" Then
                FnShowMsgPage(ToolTxt.Value.Trim, False)
            Else
                ' Reads the URL column of row 0, so TBLCONTROLDEF must hold at least one row on
                ' this path or the indexer throws.
                dr = dsFlds.Tables("TBLCONTROLDEF").Rows(0)
                ProcGenerateRpt(dr("URL"))
                ' Only drops the local reference; the row stays in dsFlds.
                dr = Nothing
                FnFocusToFirstCtl()
            End If
        Catch
            Throw
        End Try
    End Sub
    '*****************************ADHOC ACTION FN AND SUB ENDS HERE*******************************************************

    Private Sub ProcDeleteAction()
        Dim RetVal As Object
        Try
            RetVal = FnDeleteValues()
            If RetVal <> "-1" Then
                FnShowMsgPage(ToolTxt.Value.Trim, False)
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
    ''' Cancel resets the whole form: it blanks the status-bar texts and their evaluated columns,
    ''' sets both clear flags and clears controls, dataset and key controls.
    ''' </summary>
    Private Sub ProcCancelAction()
        Try
            ' Parent-frame controls are only cleared when this page is not running as a child
            ' page.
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
            ' The Session key is the screen id (part 2 of HdnPageQryStrVal) followed by
            ' "PrntTlBarAXN", so each screen keeps its own stored parent-toolbar action.
            Session(FnRetPageHdnVal(HdnPageQryStrVal.Value, 2) & "PrntTlBarAXN") = Nothing
            ViewState("OMTaskGroup") = Nothing
            FnChangeColValues("evTaskName", "", False)
            FnClearCtls()
            FnClearDataset()
            FnClearKeyCtls()
            ' Hides the non-key fields once everything has been cleared.
            FnShowNonKeyFlds(False, True)

        Catch
            Throw
        End Try
    End Sub
    ''' <summary>
    ''' Clears only what the flags set by the preceding action ask for; FnClearDataset runs in every
    ''' case.
    ''' </summary>
    Private Sub ProcClearAction()
        Try
            If ViewState("ClrKeyFlds") = True Then
                FnClearKeyCtls()
                If IsChildPage = False Then
                    FnClearParentFrmKeyCtls()
                End If
                ' Skips first-control focus when a "focus" startup script (as SetFocus registers)
                ' already exists, so an earlier focus request is kept.
                If IsStartupScriptRegistered("focus") = False Then
                    FnFocusToFirstKCtl()
                End If
            End If
            If ViewState("ClrNonKeyFlds") = True Then
                FnClearCtls()
                If IsChildPage = False Then
                    FnClearParentFrmCtls()
                End If
                If IsStartupScriptRegistered("focus") = False Then
                    FnFocusToFirstCtl()
                End If
            End If
            ' The dataset is cleared even when both flags are False.
            FnClearDataset()
        Catch
            Throw
        End Try
    End Sub
    ''' <summary>
    ''' Edit loads the record and keeps both key and non-key values on screen by setting both clear
    ''' flags to False.
    ''' </summary>
    Private Sub ProcEditAction()
        Dim RetVal As Object
        Try
            RetVal = FnRetValues()

            If RetVal <> "-1" Then
                FnShowMsgPage(ToolTxt.Value.Trim, False)
                Exit Sub
            End If

            FnRetriveFromDs()
            ' A modified status of "Y" inserts "D|Y:" after the separator; with ToolTxt "X" and an
            ' earlier value "P" the result is "X#D|Y:P".
            If FnRtnColValue("evRecModifiedStatus") = "Y" Then
                HdnDynTlBrChange.Value = ToolTxt.Value + "#D|Y:" + HdnDynTlBrChange.Value
            Else
                HdnDynTlBrChange.Value = ToolTxt.Value + "#" + HdnDynTlBrChange.Value
            End If
            ViewState("ClrKeyFlds") = False
            ViewState("ClrNonKeyFlds") = False
            FnShowNonKeyFlds(True, True)
            FnEnableBtnCtls(True)
            ' When HDNDisableAll is "Y", data and sub-controls are disabled after the buttons have
            ' been enabled, leaving the record read-only.
            If HDNDisableAll.Value = "Y" Then
                FnEnableCtls(False)
                FnEnableSubCtls(False)
            End If

        Catch
            Throw
        End Try
    End Sub
    ''' <summary>
    ''' Add clears the non-key controls before reloading, so only the key values carry over into the
    ''' new entry.
    ''' </summary>
    Private Sub ProcAddAction()
        Dim RetVal As Object
        Try
            RetVal = FnRetValues()
            If RetVal <> "-1" Then
                FnShowMsgPage(ToolTxt.Value.Trim, False)
                Exit Sub
            Else
                If Not IsChildPage Then FnClearParentFrmCtls()
                FnClearCtls()
                FnRetriveFromDs()
                HdnDynTlBrChange.Value = ToolTxt.Value + "#" + HdnDynTlBrChange.Value
                ' Key fields stay filled while non-key fields will be cleared by the next
                ' ProcClearAction.
                ViewState("ClrKeyFlds") = False
                ViewState("ClrNonKeyFlds") = True
                FnShowNonKeyFlds(True, True)
                FnEnableBtnCtls(True)
            End If
        Catch

            Throw
        End Try
    End Sub

    ''' <summary>
    ''' Runs when a page opens from the main toolbar, then redirects to StrOpenPageName with the
    ''' same module, screen, mount point and ACR values.
    ''' </summary>
    Private Sub ProcMainPgOpenAction()
        'Purpose : Handling Tool bar Actions when page opens
        Dim ModId As String
        Dim ScrId As String
        Dim MntPt As String
        Dim ACRVal As String
        Dim RetVal As Object
        Try
            ' HdnPageQryStrVal holds positional parts: 1 is the module id, 2 the screen id, 3 the
            ' mount point and 4 the ACR value.
            ModId = FnRetPageHdnVal(HdnPageQryStrVal.Value, 1)
            ScrId = FnRetPageHdnVal(HdnPageQryStrVal.Value, 2)
            MntPt = FnRetPageHdnVal(HdnPageQryStrVal.Value, 3)
            ACRVal = FnRetPageHdnVal(HdnPageQryStrVal.Value, 4)

            RetVal = FnRetValues()
            If RetVal <> "-1" Then
                FnShowMsgPage(ToolTxt.Value.Trim, False)
                ' DoLdCMenu records whether the child context menu should be loaded: "N" on the
                ' message path and "Y" before redirecting.
                ViewState("DoLdCMenu") = "N"
                Exit Sub
            Else
                ' Entity columns and dsFlds are stored first so the redirected page can read them.
                AsgnEntColintoStorage()
                AsgnDsfldsintoSession()
                ViewState("DoLdCMenu") = "Y"
                ' Passing False to Response.Redirect does not end the response, so processing of
                ' the current request continues after the redirect is issued.
                If IsChildPage = True Then
                    Response.Redirect(StrOpenPageName & "?ACR=" & ACRVal & "&MID=" & ModId & "&SCR=" & ScrId & "&MPT=" & MntPt & "&SCRTYP=" & StrScrType & "&CHILD=YES", False)
                Else
                    Response.Redirect(StrOpenPageName & "?ACR=" & ACRVal & "&MID=" & ModId & "&SCR=" & ScrId & "&MPT=" & MntPt & "&SCRTYP=" & StrScrType, False)
                End If
            End If
        Catch
            Throw
        End Try
    End Sub
    ''' <summary>
    ''' View mode forces the toolbar code to "V", redraws the toolbar, shows the record with every
    ''' control disabled, and focuses txtGetIt.
    ''' </summary>
    Private Sub ProcViewPgOpenAction()
        Try
            ToolTxt.Value = "V"
            FnChangeToPreTBAction()
            FnRetriveFromDs()
            HdnDynTlBrChange.Value = ToolTxt.Value + "#" + HdnDynTlBrChange.Value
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
    ''' <summary>
    ''' The screen type comes from ViewState when set there, otherwise "Y" if the page has a child
    ''' page, else "N".
    ''' </summary>
    Private Sub FnChangeToPreTBAction()
        Try
            Dim script As String
            Dim ScrType As String
            If ViewState("ScrType") <> Nothing Then
                ScrType = ViewState("ScrType")
            ElseIf blnHasChildPage = True Then
                ScrType = "Y"
            Else
                ScrType = "N"
            End If
            HdnScrType.Value = Trim(ScrType)
            ' The client script rebuilds the toolbar object objTB and switches its buttons for
            ' that screen type.
            script = "<SCRIPT language='javascript'>objTB.Build('" & Trim(ScrType) & "');objTB.fnChangeTBBtn('" & Trim(ScrType) & "');</SCRIPT>"
            RegisterStartupScript("ChangeToPreTBAction", script)
        Catch
            Throw
        End Try
    End Sub
    ''' <summary>
    ''' Registers under the key "focus", which is the key ProcClearAction checks before setting its
    ''' own focus.
    ''' </summary>
    Private Sub SetFocus(ByVal ctrl As String)
        Try
            Dim strFocus As String
            ' The element is focused only if it is not disabled, which avoids a script error on
            ' disabled controls.
            strFocus = "<SCRIPT language='javascript'>" & _
                    "if (document.getElementById('" & ctrl & "').disabled == false){document.getElementById('" & ctrl & "').focus()};" & _
                    "</SCRIPT>"
            RegisterStartupScript("focus", strFocus)
        Catch
            Throw
        End Try
    End Sub

    ''' <summary>
    ''' The task-group text must already be valid script; it is only wrapped in SCRIPT tags.
    ''' </summary>
    Private Sub ProcRegStartOMTask(ByVal strTaskGroup As String, Optional ByVal IsFromPB As Boolean = False)
        Try
            Dim strOMTask As String
            strOMTask = "<SCRIPT language='javascript'>" & _
                        strTaskGroup & _
                        "</SCRIPT>"
            ' The separate keys OMTask and DefaultOMTask let a normal task script and one from the
            ' IsFromPB path both be registered in one request.
            If Not IsFromPB Then
                RegisterStartupScript("OMTask", strOMTask)
            Else
                RegisterStartupScript("DefaultOMTask", strOMTask)
            End If
        Catch
            Throw
        End Try
    End Sub

    'Purpose: Enables End User to clear OM task DS
    Private Sub ProcClearOMTaskDS(ByRef dsFlds As DataSet)
        ' Blanks every per-control setting in each TBLOMTASK row but keeps the rows themselves;
        ' the table must exist or the indexer throws.
        Try
            For i As Integer = 0 To dsFlds.Tables("TBLOMTASK").Rows.Count - 1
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
    ''' Overwrites captions in the XML document with values from the view, matching on control name.
    ''' </summary>
    Private Sub ProcAsgnCaptn(ByRef xmlDoc As System.Xml.XmlDocument, ByVal DView As DataView)
        Try
            Dim i As Integer
            Dim ctlPrefix As String = FnRetPageHdnVal(HdnPageQryStrVal.Value, 1)
            Dim xmlNode As XmlNode
            Dim SearchString As String
            Dim XmlList As XmlNodeList
            For i = 0 To DView.Count - 1
                ' Mid starts after the module-id prefix plus one separator character; with prefix
                ' "ABC" the name "ABC_Price" becomes "Price".
                SearchString = "DETAIL/Table[PageCtlName='" & Mid(DView.Item(i).Item("Name"), ctlPrefix.Length + 2) & "']/PageCtlName"
                xmlNode = xmlDoc.SelectSingleNode(SearchString)
                ' Names with no matching PageCtlName node are skipped, and only the first
                ' PageCtlCaption under the matched node is replaced.
                If Not IsNothing(xmlNode) Then
                    XmlList = xmlNode.ParentNode.SelectNodes("PageCtlCaption")
                    If XmlList.Count > 0 Then
                        XmlList.Item(0).InnerText = DView.Item(i).Item("Value")
                    End If
                End If
            Next

        Catch
            Throw
        End Try
    End Sub
    ''' <summary>
    ''' Builds a nested XML menu from the tables returned for the current user, screen and toolbar
    ''' action, and binds it to Xml2.
    ''' </summary>
    Private Sub ProcChildMenu(ByVal StrToolTxt As String)

        'Retriving Child Tree Menu Elements
        Dim objds As New DataSet
        Dim dtrel As DataRelation
        Dim cnt As Integer
        Dim i As Integer
        Dim strstr As String
        Dim objXmlDoc As New XmlDocument
        Dim ModId As String
        Try
            ' The module id comes from the MID query-string value when present, otherwise from
            ' part 1 of HdnPageQryStrVal.
            If Request.QueryString("MID") <> "" Then
                ModId = Request.QueryString("MID")
            Else
                ModId = FnRetPageHdnVal(HdnPageQryStrVal.Value, 1)
            End If

            ' The first argument joins user id, screen id and a timestamp in
            ' Global_asax.DateFormat.
            objds = ObjOmMgr.FnGetChildMnuDetl(Session("evUsrId") + FnRetPageHdnVal(HdnPageQryStrVal.Value, 2) + FnDateTimeStamp(Global_asax.DateFormat), StrToolTxt, Session("evUsrId"), ModId, Session("evJobRole"))

            objds.DataSetName = "menubars"
            If objds.Tables.Count > 0 Then
                objds.Tables(0).TableName = "menus"
                ' A first column named "Exit" means no menu, so Xml2 is hidden and nothing else is
                ' built.
                If objds.Tables(0).Columns(0).ColumnName = "Exit" Then
                    Xml2.Visible = False
                    Exit Sub
                End If
            End If

            If objds.Tables.Count > 1 Then

                ' If there are no item rows, the menu is hidden.
                If objds.Tables(1).Rows.Count = 0 Then
                    Xml2.Visible = False
                    Exit Sub
                End If

                objds.Tables(1).TableName = "items"

                ' Links table 0 column 0 to table 1 column 0 with constraints enabled, so parent
                ' key values must be unique or Relations.Add throws; Nested makes items appear
                ' inside their menu element.
                dtrel = New DataRelation("items", objds.Tables(0).Columns(0), objds.Tables(1).Columns(0), True)
                objds.Relations.Add(dtrel)
                dtrel.Nested = True
            End If

            cnt = objds.Tables.Count - 1

            ' Each table from 1 on is renamed items1, items2 and so on, and is linked to the next
            ' through its column 1 and the next table's column 0.
            For i = 1 To cnt
                objds.Tables(i).TableName = "items" & i
                If i + 1 <= objds.Tables.Count - 1 Then
                    dtrel = New DataRelation("items" & i, objds.Tables(i).Columns(1), objds.Tables(i + 1).Columns(0), True)
                    objds.Relations.Add(dtrel)
                    dtrel.Nested = True
                End If
            Next
            strstr = objds.GetXml()

            If objds.Tables.Count > 1 Then
                cnt = objds.Tables.Count - 1
                For i = 1 To cnt
                    ' Renames every itemsN tag back to a plain items tag so each nesting level
                    ' uses the same element name; the closing angle bracket keeps items1 from
                    ' matching items10.
                    strstr = Replace(strstr, "<items" & i & ">", "<" & "items" & ">")
                    strstr = Replace(strstr, "</items" & i & ">", "</" & "items" & ">")
                Next
            End If

            ' The menu is bound and shown only when the dataset returned at least one table.
            If objds.Tables.Count > 0 Then
                objXmlDoc.LoadXml(strstr)
                Xml2.Document = objXmlDoc
                Xml2.Visible = True
            End If

        Catch
            Throw
        End Try
    End Sub
    Private Sub ProcGenerateRpt(ByVal StrReportPath As String)
        Dim script As String
        Try
            ' Backslashes are doubled so the path survives inside a single-quoted JavaScript
            ' string; for example a\b becomes a\\b.
            StrReportPath = StrReportPath.Replace("\", "\\")
            script = "<script language='javascript'>" & _
                            "window.open('" & StrReportPath & "','OpenReport','width=450,height=400,menubar=yes,resizable=yes,status=no,location=no,titlebar=no,scrollbars=yes,modal=yes')" & _
                            "</script>"
            RegisterStartupScript("OpenReport", script)

        Catch
            Throw
        End Try
    End Sub


    ''' <summary>
    ''' Sets each field label from FnAsgnCaptn, passing the XML captions, a default English text,
    ''' the control key, and the resource entry named MenuId plus "_" plus that key in strlang.
    ''' </summary>
    Private Sub ProcAsgnValToCaptn(ByRef xmlDoc As System.Xml.XmlDocument)
        Try
            Dim MenuId As String
            ' The menu id is part 1 of HdnPageQryStrVal, the same value used as the resource-name
            ' prefix below.
            MenuId = FnRetPageHdnVal(HdnPageQryStrVal.Value, 1)
            '*********** Caption Assignment For Fields Block Starts Here *********
            LTXTPGCaption.Text = FnAsgnCaptn(xmlDoc, "Master Entry For Investment", "PGCaption", objTdll.FNReadResource(MenuId & "_PGCaption", strlang, "CAPTION"))
            LTXTPeriodInDays.Text = FnAsgnCaptn(xmlDoc, "Period In Days", "PeriodInDays", objTdll.FNReadResource(MenuId & "_PeriodInDays", strlang, "CAPTION"))
            LTXTPeriodInMonths.Text = FnAsgnCaptn(xmlDoc, "Period In Months", "PeriodInMonths", objTdll.FNReadResource(MenuId & "_PeriodInMonths", strlang, "CAPTION"))
            LTXTPeriodInYears.Text = FnAsgnCaptn(xmlDoc, "Period In Years", "PeriodInYears", objTdll.FNReadResource(MenuId & "_PeriodInYears", strlang, "CAPTION"))
            LTTNAmtOfInvestment.Text = FnAsgnCaptn(xmlDoc, "Amount Of Investment", "AmtOfInvestment", objTdll.FNReadResource(MenuId & "_AmtOfInvestment", strlang, "CAPTION"))
            LTXTNameOfSecurity.Text = FnAsgnCaptn(xmlDoc, "Name Of The Security", "NameOfSecurity", objTdll.FNReadResource(MenuId & "_NameOfSecurity", strlang, "CAPTION"))
            LTXTNameOftheInstitution.Text = FnAsgnCaptn(xmlDoc, "Name Of the Issuing Institution", "NameOftheInstitution", objTdll.FNReadResource(MenuId & "_NameOftheInstitution", strlang, "CAPTION"))
            LTTDDateOfIssue_TEXT.Text = FnAsgnCaptn(xmlDoc, "Date Of Issue", "DateOfIssue", objTdll.FNReadResource(MenuId & "_DateOfIssue", strlang, "CAPTION"))
            LTTDDateOfPurchase_TEXT.Text = FnAsgnCaptn(xmlDoc, "Date Of Purchase", "DateOfPurchase", objTdll.FNReadResource(MenuId & "_DateOfPurchase", strlang, "CAPTION"))
            LTTNNoOfUnits.Text = FnAsgnCaptn(xmlDoc, "No Of Units", "NoOfUnits", objTdll.FNReadResource(MenuId & "_NoOfUnits", strlang, "CAPTION"))
            LTTDTxnDate_TEXT.Text = FnAsgnCaptn(xmlDoc, "Transaction date", "TxnDate", objTdll.FNReadResource(MenuId & "_TxnDate", strlang, "CAPTION"))
            LTTDDateOfMaturity_TEXT.Text = FnAsgnCaptn(xmlDoc, "DateOfMaturity", "DateOfMaturity", objTdll.FNReadResource(MenuId & "_DateOfMaturity", strlang, "CAPTION"))
            LTTNROI.Text = FnAsgnCaptn(xmlDoc, "Rate Of Interest", "ROI", objTdll.FNReadResource(MenuId & "_ROI", strlang, "CAPTION"))
            LTTNFaceValue.Text = FnAsgnCaptn(xmlDoc, "Face Value", "FaceValue", objTdll.FNReadResource(MenuId & "_FaceValue", strlang, "CAPTION"))
            LTTNPrice.Text = FnAsgnCaptn(xmlDoc, "Price", "Price", objTdll.FNReadResource(MenuId & "_Price", strlang, "CAPTION"))
            LTXTAcctID.Text = FnAsgnCaptn(xmlDoc, "Account ID", "AcctID", objTdll.FNReadResource(MenuId & "_AcctID", strlang, "CAPTION"))
            LADDAddress.Text = FnAsgnCaptn(xmlDoc, "Address", "Address", objTdll.FNReadResource(MenuId & "_Address", strlang, "CAPTION"))
            LBTNInterestParameters.Text = FnAsgnCaptn(xmlDoc, "Interest Parameters", "InterestParameters", objTdll.FNReadResource(MenuId & "_InterestParameters", strlang, "CAPTION"))
            LTXTGN_SecurityDetails.Text = FnAsgnCaptn(xmlDoc, "SecurityDetails", "SecurityDetails", objTdll.FNReadResource(MenuId & "_SecurityDetails", strlang, "CAPTION"))
            LTXTGN_PurchaseDetails.Text = FnAsgnCaptn(xmlDoc, "PurchaseDetails", "PurchaseDetails", objTdll.FNReadResource(MenuId & "_PurchaseDetails", strlang, "CAPTION"))
            '*********** Caption Assignment For Fields Block Ends Here *********
            '*********** Caption Assignment For Table Block Starts Here *********
            '*********** Caption Assignment For Table Block Ends Here *********
            '*********** Caption Assignment For Message Block Starts Here *********
            '*********** Caption Assignment For Message Block Ends Here *********
        Catch
            Throw
        End Try
    End Sub
End Class
