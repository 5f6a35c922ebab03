' Runs the page's toolbar actions (cancel, clear, edit, add, open a detail page, view) and fills
' field captions, the child menu and report popups. The actions share state through ViewState:
' cancel, edit and add set the "ClrKeyFlds" and "ClrNonKeyFlds" flags, and ProcClearAction later
' reads them to decide which fields to wipe. Edit, add and open first call FnRetValues and stop
' with a message unless it returns "-1". Client-side effects are sent as startup scripts under
' fixed keys, so the first script registered under a key in a request is the one that runs.
Imports System.Web.UI
Imports System.Web.UI.WebControls
Imports System.Web.UI.HtmlControls
Imports System.Web
Imports System
Imports System.Data
Imports System.Xml
Imports WELNONOFRW.FRW
Imports OM_CustInfo
Partial Public Class UL_MasterEntryForInvestment_View
    Inherits System.Web.UI.Page

    '''******************************************************************
    '''' Procedure : ProcCancelAction()
    '''' Purpose   : Handles the cancel Process
    ''''''******************************************************************
    Private Sub ProcCancelAction()
        ' Puts the page back in its initial state: it blanks the record status labels and their
        ' matching "ev" column values, hides the child menu and drops the stored task group and
        ' focus request.
        Try
            ' The parent form's controls are cleared only when this page is not running as a child
            ' page.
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
            Xml2.Visible = False
            ' Setting both flags to True means a following ProcClearAction clears both key and
            ' non-key fields.
            ViewState("ClrKeyFlds") = True
            ViewState("ClrNonKeyFlds") = True
            ViewState("FocusToCtrl") = Nothing
            ' The session key is the screen id (position 2 of HdnPageQryStrVal) followed by
            ' "PrntTlBarAXN", so screen id "S1" clears "S1PrntTlBarAXN".
            Session(FnRetPageHdnVal(HdnPageQryStrVal.Value, 2) & "PrntTlBarAXN") = Nothing
            ViewState("OMTaskGroup") = Nothing
            FnChangeColValues("evTaskName", "", False)
            FnClearCtls()      'clear controls
            FnClearDataset()  'clear dataset
            FnClearKeyCtls()
            FnShowNonKeyFlds(False, True)
        Catch
            ' Rethrows the exception unchanged so the caller sees the original error; every
            ' procedure here uses this pattern.
            Throw
        End Try
    End Sub

    '''******************************************************************
    ''''  Procedure : ProcClearAction()
    ''''  Purpose   : Handles the clear process
    ''''''******************************************************************
    Private Sub ProcClearAction()
        ' Decides what to clear from the flags left by the last cancel, edit or add; the dataset
        ' is always cleared at the end.
        Try
            If ViewState("ClrKeyFlds") = True Then
                FnClearKeyCtls()
                If Not IsChildPage Then
                    FnClearParentFrmKeyCtls()
                End If
                ' SetFocus registers under the key "focus", so an earlier focus request in this
                ' request wins and no first-field focus is added.
                If Not IsStartupScriptRegistered("focus") Then
                    FnFocusToFirstKCtl()
                End If
            End If

            If ViewState("ClrNonKeyFlds") = True Then
                FnClearCtls()
                If Not IsChildPage Then
                    ' Runs only when the non-key flag is set, which cancel and add set and edit
                    ' leaves False.
                    FnClearParentFrmCtls()   'clear tb even in add after deleting a rec with subtb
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
    '''******************************************************************
    ''''  Procedure : ProcEditAction()
    ''''  Purpose   : Handles the Edit Process
    ''''''******************************************************************
    Private Sub ProcEditAction()
        Try
            ' FnRetValues reports success as "-1"; any other value shows the message for the
            ' current toolbar text and leaves the form untouched.
            Dim strStatus As Object
            strStatus = FnRetValues()
            If strStatus <> "-1" Then
                FnShowMsgPage(ToolTxt.Value.Trim, False)
                Exit Sub
            End If
            FnRetriveFromDs()
            ' The toolbar change string gets ToolTxt plus "#D|Y:" when the record's modified
            ' status is "Y", else ToolTxt plus "#", put in front of the old value; with ToolTxt
            ' "E" and old value "X" that gives "E#D|Y:X" or "E#X".
            If FnRtnColValue("evRecModifiedStatus") = "Y" Then
                HdnDynTlBrChange.Value = ToolTxt.Value & "#D|Y:" & HdnDynTlBrChange.Value
            Else
                HdnDynTlBrChange.Value = ToolTxt.Value & "#" & HdnDynTlBrChange.Value
            End If
            ' Both flags are False so a later clear keeps the record being edited.
            ViewState("ClrKeyFlds") = False
            ViewState("ClrNonKeyFlds") = False
            FnShowNonKeyFlds(True, True)

            FnEnableBtnCtls(True)
            ' HDNDisableAll "Y" turns the form read-only after the buttons were enabled, so
            ' buttons stay usable while fields and sub-controls are disabled.
            If HDNDisableAll.Value = "Y" Then
                FnEnableCtls(False)
                FnEnableSubCtls(False)
            End If
        Catch
            Throw
        End Try
    End Sub
    '''******************************************************************
    ''''  Procedure : ProcAddAction()
    ''''  Purpose   : Handles the Add Process
    ''''''******************************************************************
    Private Sub ProcAddAction()
        Try
            Dim strStatus As Object

            ' Same status check as in edit: anything other than "-1" aborts with a message.
            strStatus = FnRetValues()
            If strStatus <> "-1" Then
                FnShowMsgPage(ToolTxt.Value.Trim, False)
                Exit Sub
            End If
            If Not IsChildPage Then
                FnClearParentFrmCtls()    'clear the parent form
            End If
            ' Controls are cleared before FnRetriveFromDs so the clearing does not wipe the values
            ' it loads.
            FnClearCtls()
            FnRetriveFromDs()
            HdnDynTlBrChange.Value = ToolTxt.Value & "#" & HdnDynTlBrChange.Value

            ' Key fields survive a later clear while non-key fields are wiped, so the next entry
            ' keeps its key values.
            ViewState("ClrKeyFlds") = False
            ViewState("ClrNonKeyFlds") = True
            FnShowNonKeyFlds(True, True)

            FnEnableBtnCtls(True)
        Catch
            Throw
        End Try
    End Sub
    '''******************************************************************
    ''''  Procedure     : ProcMainPgOpenAction()
    ''''  Purpose       : for the main pages, to open the popup when toolbar
    ''''                  add button is clicked
    ''''''******************************************************************
    Private Sub ProcMainPgOpenAction()
        Try
            Dim strMenuId As String
            Dim strStatus As Object
            Dim strACR As String
            Dim strMPT As String
            Dim strScrid As String
            ' HdnPageQryStrVal packs positional values: 1 is the menu id, 2 the screen id, 3 and 4
            ' are passed on as MPT and ACR.
            strMenuId = FnRetPageHdnVal(HdnPageQryStrVal.Value, 1)  '1 refers to the menu id 
            strScrid = FnRetPageHdnVal(HdnPageQryStrVal.Value, 2)  '2 refers to the screen id 
            strMPT = FnRetPageHdnVal(HdnPageQryStrVal.Value, 3)
            strACR = FnRetPageHdnVal(HdnPageQryStrVal.Value, 4)
            strStatus = FnRetValues()  'this function retrieves the parentform values and assigns to the storage values there by, the key values passed to the child page will be retrieved form the stored values (coz. the form will get cleared by then)
            If strStatus <> "-1" Then
                FnShowMsgPage(ToolTxt.Value.Trim, False)
                ' "DoLdCMenu" records whether the open went ahead: "N" on a failed value check,
                ' "Y" once values are stored.
                ViewState("DoLdCMenu") = "N"
                Exit Sub
            End If

            ' Entry columns go into storage and dataset fields into the session before
            ' redirecting, because the redirect leaves this page.
            AsgnEntColintoStorage()
            AsgnDsfldsintoSession()
            ViewState("DoLdCMenu") = "Y"

            ' Both URLs carry the same parameters; a child page also adds CHILD=YES.
            If IsChildPage Then
                ' Passing False to Redirect does not end the response, so no ThreadAbortException
                ' reaches the Catch block.
                Response.Redirect(StrOpenPageName & "?ACR=" & strACR & "&MID=" & strMenuId & "&SCR=" & strScrid & "&MPT=" & strMPT & "&SCRTYP=" & StrScrType & "&CHILD=YES", False)
            Else
                Response.Redirect(StrOpenPageName & "?ACR=" & strACR & "&MID=" & strMenuId & "&SCR=" & strScrid & "&MPT=" & strMPT & "&SCRTYP=" & StrScrType, False)
            End If
        Catch
            Throw
        End Try
    End Sub
    '''******************************************************************
    ''''  Procedure : ProcViewPgOpenAction()
    ''''  Purpose   :for the View Page  
    ''''''******************************************************************
    Private Sub ProcViewPgOpenAction()
        Try
            ' ToolTxt is forced to "V" so the toolbar change string below starts with "V#".
            ToolTxt.Value = "V"
            FnChangeToPreTBAction()
            FnRetriveFromDs()
            HdnDynTlBrChange.Value = ToolTxt.Value & "#" & HdnDynTlBrChange.Value
            ViewState("ClrKeyFlds") = False
            ViewState("ClrNonKeyFlds") = False
            ' Non-key fields are shown and then all fields and sub-controls are disabled, giving a
            ' read-only view with working buttons.
            FnShowNonKeyFlds(True, False)
            FnEnableCtls(False)
            FnEnableSubCtls(False)
            FnEnableBtnCtls(True)
            ' Registers focus under "focus", so a later clear in the same request does not move
            ' focus elsewhere.
            SetFocus("txtGetIt")
        Catch
            Throw
        End Try
    End Sub

    '''******************************************************************
    ''''  Procedure     : FnChangeToPreTBAction()
    ''''  Purpose       : changes the existing to the previous status
    ''''''******************************************************************
    Private Sub FnChangeToPreTBAction()
        Try
            Dim StrTBScript, strtoolbar As String
            ' Toolbar mode comes from ViewState "ScrType" when present, else "Y" if the page has a
            ' child page, else "N"; an empty ScrType compares equal to Nothing and falls through.
            If ViewState("ScrType") <> Nothing Then
                strtoolbar = ViewState("ScrType")
            ElseIf blnHasChildPage = True Then
                strtoolbar = "Y"
            Else
                strtoolbar = "N"
            End If
            HdnScrType.Value = Trim(strtoolbar)
            ' Both client calls get the same trimmed mode, which is also kept in HdnScrType for
            ' the next postback.
            StrTBScript = "<SCRIPT language='javascript'>objTB.Build('" & Trim(strtoolbar) & "');objTB.fnChangeTBBtn('" & Trim(strtoolbar) & "');</SCRIPT>"
            RegisterStartupScript("ChangeToPreTBAction", StrTBScript)
        Catch
            Throw
        End Try
    End Sub

    '''******************************************************************
    ''''  Procedure     : SetFocus
    ''''  Purpose       : This function is used to set the focus to the control 
    ''''                 passed. The control is specified in the ctrl variable
    ''''''******************************************************************
    Private Sub SetFocus(ByVal ctrl As String)
        Try
            Dim strFocus As String
            ' The client script focuses the control only when it is not disabled, so read-only
            ' views do not take focus into a disabled field.
            strFocus = "<SCRIPT language='javascript'>" & _
                    "if (document.getElementById('" & ctrl & "').disabled == false)" & _
                    "{document.getElementById('" & ctrl & "').focus()};" & _
                    "</SCRIPT>"
            ' A second registration under "focus" in the same request is ignored, so only the
            ' first focus request takes effect.
            RegisterStartupScript("focus", strFocus)
        Catch
            Throw
        End Try
    End Sub

    Private Sub ProcRegStartOMTask(ByVal strTaskGroup As String, Optional ByVal IsFromPB As Boolean = False)
        Try
            ' The task group text is inserted as raw script, so it must already be valid
            ' JavaScript.
            Dim strStartScript As String = "<SCRIPT language='javascript'>" & strTaskGroup & _
            "</SCRIPT>"
            ' Separate keys let a toolbar task script and a default task script both be registered
            ' in one request.
            If Not IsFromPB Then
                RegisterStartupScript("OMTask", strStartScript)
            Else
                RegisterStartupScript("DefaultOMTask", strStartScript)
            End If
        Catch
            Throw
        End Try
    End Sub

    Private Sub ProcClearOMTaskDS(ByRef dsFlds As DataSet)
        Try
            Dim iRowCnt As Integer
            Dim drOrd As DataRow
            ' Blanks seven control-setting columns in every row of TBLOMTASK; rows are kept and
            ' other columns are untouched.
            For iRowCnt = 0 To dsFlds.Tables("TBLOMTASK").Rows.Count - 1
                drOrd = dsFlds.Tables("TBLOMTASK").Rows(iRowCnt)
                drOrd("CTLID") = ""
                drOrd("ENABLE") = ""
                drOrd("VISIBLE") = ""
                drOrd("READONLY") = ""
                drOrd("ROWHIDE") = ""
                drOrd("CLEARCTL") = ""
                drOrd("FOCUSTOCTRL") = ""
            Next
        Catch
            Throw
        End Try
    End Sub

    '''******************************************************************
    ''''  Procedure     : ProcAsgnCaptn(ByVal xmlDoc As XmlDocument, _
    ''''                                ByVal DView As DataView)
    ''''  Purpose       : Assigns the captions to XML from the dataview
    ''''''******************************************************************
    Private Sub ProcAsgnCaptn(ByRef xmlDoc As XmlDocument, ByVal DView As DataView)
        Try
            Dim iRowCnt As Integer
            Dim xmlNode As System.Xml.XmlNode
            Dim strXpath As String
            Dim xmlNdList As System.Xml.XmlNodeList
            ' Position 1 of HdnPageQryStrVal is used as the prefix that starts each caption name
            ' in the view.
            Dim strPgPrefix As String = FnRetPageHdnVal(HdnPageQryStrVal.Value, 1)

            For iRowCnt = 0 To DView.Count - 1
                ' Mid starts after the prefix and one separator character: with prefix "M01" and
                ' name "M01_AcctID" it starts at position 5 and gives "AcctID".
                strXpath = "DETAIL/Table[PageCtlName='" & Mid(DView(iRowCnt)("Name"), strPgPrefix.Length + 2) & "']/" & "PageCtlName"
                xmlNode = xmlDoc.SelectSingleNode(strXpath)
                ' Names with no matching PageCtlName node, or nodes whose parent has no
                ' PageCtlCaption, are skipped silently.
                If Not IsNothing(xmlNode) Then
                    xmlNdList = xmlNode.ParentNode.SelectNodes("PageCtlCaption")
                    If xmlNdList.Count > 0 Then
                        xmlNdList.Item(0).InnerText = DView(iRowCnt)("Value")
                    End If
                End If
            Next
        Catch
            Throw
        End Try
    End Sub

    '''******************************************************************
    ''''  Procedure     : ProcChildMenu
    ''''  Purpose       : This function is used for generating the child
    ''''                  menus for the Main Pages.And accepts the Toolbar text
    ''''                  as the Argument
    '''*******************************************************************
    Private Sub ProcChildMenu(ByVal StrToolTxt As String)
        Try
            Dim dsmenu As New DataSet
            Dim iCounter, i As Integer
            Dim StrXml As String
            Dim strMenuID As String
            Dim RelmenuItem As DataRelation
            Dim XmlDoc As New XmlDocument
            Dim dtTime As System.DateTime
            Dim vTime As System.TimeSpan
            Dim dtDate As System.DateTime

            ' The menu id comes from the MID query string when present, else from position 1 of
            ' HdnPageQryStrVal.
            If Not Request.QueryString("MID") = "" Then
                strMenuID = Request.QueryString("MID")
            Else
                strMenuID = FnRetPageHdnVal(HdnPageQryStrVal.Value, 1)
            End If

            ' The first argument joins the user id, screen id and a time stamp in the global date
            ' format.
            dsmenu = ObjOmMgr.FnGetChildMnuDetl((Session("evUsrId") + FnRetPageHdnVal(HdnPageQryStrVal.Value, 2) + FnDateTimeStamp(Global_asax.DateFormat)), StrToolTxt, Session("evUsrId"), strMenuID, Session("evJobRole"))
            dsmenu.DataSetName = "menubars"

            If dsmenu.Tables.Count > 0 Then
                dsmenu.Tables(0).TableName = "menus"
                ' A first table whose first column is named "Exit" means there is no child menu,
                ' so it is hidden.
                If (dsmenu.Tables(0).Columns(0).ColumnName = "Exit") Then
                    Xml2.Visible = False
                    Exit Sub
                End If
            End If

            If dsmenu.Tables.Count > 1 Then
                ' A second table with no rows also means no menu.
                If dsmenu.Tables(1).Rows.Count = 0 Then
                    Xml2.Visible = False
                    Exit Sub
                End If
                dsmenu.Tables(1).TableName = "items"
                ' A nested relation makes GetXml write each item inside its parent menu element.
                RelmenuItem = New DataRelation("items", dsmenu.Tables(0).Columns(0), dsmenu.Tables(1).Columns(0), True)
                dsmenu.Relations.Add(RelmenuItem)
                RelmenuItem.Nested = True
            End If

            ' Each level after the first is renamed "items1", "items2" and so on, and column 1 of
            ' one level is nested to column 0 of the next; with three tables, items2 rows nest
            ' under items1 rows.
            For iCounter = 1 To dsmenu.Tables.Count - 1
                dsmenu.Tables(iCounter).TableName = "items" & iCounter
                If iCounter + 1 <= dsmenu.Tables.Count - 1 Then
                    RelmenuItem = New DataRelation("items" & iCounter, dsmenu.Tables(iCounter).Columns(1), dsmenu.Tables(iCounter + 1).Columns(0), True)
                    dsmenu.Relations.Add(RelmenuItem)
                    RelmenuItem.Nested = True
                End If
            Next

            StrXml = dsmenu.GetXml()
            If dsmenu.Tables.Count > 1 Then
                ' The numbered tags are turned back into plain "items", so every level uses one
                ' element name; the closing ">" keeps "<items1>" from matching "<items10>".
                For iCounter = 1 To dsmenu.Tables.Count - 1
                    StrXml = Replace(StrXml, "<items" & iCounter & ">", "<items>")
                    StrXml = Replace(StrXml, "</items" & iCounter & ">", "</items>")
                Next
            End If

            ' The menu is loaded and shown only when the call returned at least one table.
            If dsmenu.Tables.Count > 0 Then
                XmlDoc.LoadXml(StrXml)
                Xml2.Document = XmlDoc
                Xml2.Visible = True
            End If

        Catch
            Throw
        End Try
    End Sub

    Private Sub ProcGenerateRpt(ByVal StrReportPath As String)
        Try
            Dim strScript As String
            ' Backslashes are doubled so a Windows path stays intact inside the JavaScript string;
            ' "C:\R\a.pdf" becomes "C:\\R\\a.pdf".
            StrReportPath = StrReportPath.Replace("\", "\\")
            ' The report opens in a popup named OpenReport, so a second report reuses that window.
            strScript = "<script language='javascript'>window.open('" & StrReportPath & "','OpenReport','width=450,height=400,menubar=yes,resizable=yes,status=no,location=no,titlebar=no,scrollbars=yes,modal=yes')</script>"
            RegisterStartupScript("OpenReport", strScript)
        Catch
            Throw
        End Try
    End Sub

    '------------------------------------------------------------------------------------------------------------------------------------
    Private Sub ProcAsgnValToCaptn(ByRef xmlDoc As XmlDocument)
        Try
            Dim strMenuId As String    'this procedure applies for both controls as well as subtables
            strMenuId = FnRetPageHdnVal(HdnPageQryStrVal.Value, 1)

            ' Each label's resource key is the menu id, "_" and the field name, read as a caption
            ' in strlang; menu id "M01" gives "M01_AcctID". The page caption passes
            ' "MasterEntryForInvestment" as its name, unlike the fields, which repeat their own
            ' name.
            LTXTPGCaption.Text = FnAsgnCaptn(xmlDoc, "MasterEntryForInvestment", "PGCaption", objTdll.FNReadResource(strMenuId & "_" & "PGCaption", strlang, "CAPTION"))

            LTXTAcctID.Text = FnAsgnCaptn(xmlDoc, "AcctID", "AcctID", objTdll.FNReadResource(strMenuId & "_" & "AcctID", strlang, "CAPTION"))
            LTXTNameOfSecurity.Text = FnAsgnCaptn(xmlDoc, "NameOfSecurity", "NameOfSecurity", objTdll.FNReadResource(strMenuId & "_" & "NameOfSecurity", strlang, "CAPTION"))
            LTXTDateOfIssue.Text = FnAsgnCaptn(xmlDoc, "DateOfIssue", "DateOfIssue", objTdll.FNReadResource(strMenuId & "_" & "DateOfIssue", strlang, "CAPTION"))
            LTXTDateOfPurchase.Text = FnAsgnCaptn(xmlDoc, "DateOfPurchase", "DateOfPurchase", objTdll.FNReadResource(strMenuId & "_" & "DateOfPurchase", strlang, "CAPTION"))
            LTXTPeriodInDays.Text = FnAsgnCaptn(xmlDoc, "PeriodInDays", "PeriodInDays", objTdll.FNReadResource(strMenuId & "_" & "PeriodInDays", strlang, "CAPTION"))
            LTXTPeriodInMonths.Text = FnAsgnCaptn(xmlDoc, "PeriodInMonths", "PeriodInMonths", objTdll.FNReadResource(strMenuId & "_" & "PeriodInMonths", strlang, "CAPTION"))
            LTXTROI.Text = FnAsgnCaptn(xmlDoc, "ROI", "ROI", objTdll.FNReadResource(strMenuId & "_" & "ROI", strlang, "CAPTION"))
            LTXTDateOfMaturity.Text = FnAsgnCaptn(xmlDoc, "DateOfMaturity", "DateOfMaturity", objTdll.FNReadResource(strMenuId & "_" & "DateOfMaturity", strlang, "CAPTION"))
            LTXTNameOftheInstitution.Text = FnAsgnCaptn(xmlDoc, "NameOftheInstitution", "NameOftheInstitution", objTdll.FNReadResource(strMenuId & "_" & "NameOftheInstitution", strlang, "CAPTION"))
            LADDAddress.Text = FnAsgnCaptn(xmlDoc, "Address", "Address", objTdll.FNReadResource(strMenuId & "_" & "Address", strlang, "CAPTION"))
            LBTNInterestParametes.Text = FnAsgnCaptn(xmlDoc, "InterestParametes", "InterestParametes", objTdll.FNReadResource(strMenuId & "_" & "InterestParametes", strlang, "CAPTION"))
            LTXTPeriodInYears.Text = FnAsgnCaptn(xmlDoc, "PeriodInYears", "PeriodInYears", objTdll.FNReadResource(strMenuId & "_" & "PeriodInYears", strlang, "CAPTION"))
            LTXTNoOfUnits.Text = FnAsgnCaptn(xmlDoc, "NoOfUnits", "NoOfUnits", objTdll.FNReadResource(strMenuId & "_" & "NoOfUnits", strlang, "CAPTION"))
            LTXTFaceValue.Text = FnAsgnCaptn(xmlDoc, "FaceValue", "FaceValue", objTdll.FNReadResource(strMenuId & "_" & "FaceValue", strlang, "CAPTION"))
            LTXTPrice.Text = FnAsgnCaptn(xmlDoc, "Price", "Price", objTdll.FNReadResource(strMenuId & "_" & "Price", strlang, "CAPTION"))
            LTXTAmtOfInvestment.Text = FnAsgnCaptn(xmlDoc, "AmtOfInvestment", "AmtOfInvestment", objTdll.FNReadResource(strMenuId & "_" & "AmtOfInvestment", strlang, "CAPTION"))
            LTXTTxnDate.Text = FnAsgnCaptn(xmlDoc, "TxnDate", "TxnDate", objTdll.FNReadResource(strMenuId & "_" & "TxnDate", strlang, "CAPTION"))
        Catch
            Throw
        End Try
    End Sub
End Class
