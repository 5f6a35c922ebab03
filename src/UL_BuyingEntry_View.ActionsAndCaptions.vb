' Runs the standard toolbar actions of a buying-entry page and the helpers they share. Cancel,
' clear, edit, add and the page-open actions work on the same page controls. They pass state to
' one another through the ViewState flags ClrKeyFlds and ClrNonKeyFlds, which Cancel, Edit, Add
' and View set and ProcClearAction reads. Edit, Add and main-page open first call FnRetValues and
' go on only when it returns "-1"; any other result shows a message page instead. The other
' helpers register client startup scripts (toolbar rebuild, focus, task groups, report window),
' build the right-click menu XML from a nested DataSet, and write label captions into the page and
' an XML caption document.
#Region "Imports Directives"
Imports System.Xml
Imports System.Web.HttpServerUtility
Imports System.Web.HttpApplication
Imports System.Web
Imports System.Web.UI.Page
Imports System.DateTime
Imports System.Resources
Imports WELNONOFRW.FRW.TTDeveloper
Imports Microsoft.VisualBasic
Imports System.Data.SqlClient
#End Region

Partial Public Class UL_BuyingEntry_View
    Inherits System.Web.UI.Page

#Region "Variable Declaration"
#End Region

#Region "Controls"
#End Region

#Region "Procedures/Method for Standard Tool Bar Action"

    ''' <summary>
    ''' Puts the page back to a fresh record: parent-frame controls are cleared only when this is
    ''' not a child page, and the status labels and their ev-prefixed column values are blanked.
    ''' Both clear flags are set to True, so a later ProcClearAction empties key and non-key
    ''' controls. Controls, dataset and keys are then cleared, and non-key fields are hidden.
    ''' </summary>
    Private Sub ProcCancelAction()
        Try
            'Turn OFF the Lables(Requierd/Modified)
            '*********************************************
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
            '*********************************************
            '''''''''''''''''''''''
            '''Hide Next Value XML
            '''''''''''''''''''''''
            Xml2.Visible = False

            'Set View state to clear Key Controls
            ViewState("ClrKeyFlds") = True
            'Set View state to clear Non Key Controls
            ViewState("ClrNonKeyFlds") = True

            'Code Added for Focussing To A Control Explicitly
            ViewState("FocusToCtrl") = Nothing
            ' The session key is the second field of HdnPageQryStrVal, the same field
            ' ProcMainPgOpenAction reads as the screen id, followed by "PrntTlBarAXN".
            Session(FnRetPageHdnVal(HdnPageQryStrVal.Value, 2) + "PrntTlBarAXN") = Nothing
            'Code Added for Focussing To A Control Explicitly

            ViewState("OMTaskGroup") = Nothing

            'Code Added for Clearing the Task which is in Progress
            FnChangeColValues("evTaskName", "", False)
            '*********************************************

            'Clearing all Controls
            '''''''''''''''''''''''''''''
            FnClearCtls()
            '''''''''''''''''''''''''''''''''''''
            'Clearing DataSet 
            '''''''''''''''''''''
            FnClearDataset()
            '''''''''''''''''''''''''''''''''''''''
            'Clearing Key Fields
            '''''''''''''''''''''''''''''''''''''''
            FnClearKeyCtls()
            ''''''''''''''''''''''''''''''''''''''''''
            'Hide Non Key Fields for Fresh Record
            ''''''''''''''''''''''''''''''''''''''
            FnShowNonKeyFlds(False, True)
        Catch
            Throw
        End Try
    End Sub

    ''' <summary>
    ''' Each block runs only when its ViewState flag holds True, so a flag that was never set skips
    ''' its block. The dataset is cleared whatever the flags are.
    ''' </summary>
    Private Sub ProcClearAction()
        Try
            If ViewState("ClrKeyFlds") = True Then
                FnClearKeyCtls()
                If Not IsChildPage Then
                    FnClearParentFrmKeyCtls()
                End If
                ' Focus is moved only while no startup script named "focus" is registered yet
                ' (SetFocus uses that name), so an earlier focus request in the same request is
                ' not displaced.
                If Not IsStartupScriptRegistered("focus") Then FnFocusToFirstKCtl()
            End If
            If ViewState("ClrNonKeyFlds") = True Then
                FnClearCtls()
                If Not IsChildPage Then
                    FnClearParentFrmCtls()
                End If
                If Not IsStartupScriptRegistered("focus") Then FnFocusToFirstCtl()
            End If
            FnClearDataset()
        Catch
            Throw
        End Try
    End Sub

    ''' <summary>
    ''' On "-1" the record is reloaded from the dataset and ToolTxt plus "#" is prefixed to
    ''' HdnDynTlBrChange. For example, ToolTxt "E" and an old value "abc" give "E#D|Y:abc" when
    ''' evRecModifiedStatus is "Y", and "E#abc" otherwise. Both flags become False, so a later clear
    ''' leaves the fields untouched. Inputs are disabled again when HDNDisableAll is "Y".
    ''' </summary>
    Private Sub ProcEditAction()
        Try
            Dim objRetVal As Object = FnRetValues()
            If objRetVal <> "-1" Then
                FnShowMsgPage(ToolTxt.Value.Trim, False)
            Else
                FnRetriveFromDs()
                'False given for EDIT tool bar action. Because ModifiedStatus' need not be displayed in EDIT mode.
                If FnRtnColValue("evRecModifiedStatus") = "Y" Then
                    Me.HdnDynTlBrChange.Value = ToolTxt.Value & "#" & "D|Y:" & Me.HdnDynTlBrChange.Value
                Else
                    Me.HdnDynTlBrChange.Value = ToolTxt.Value & "#" & Me.HdnDynTlBrChange.Value
                End If
                ViewState("ClrKeyFlds") = False
                ViewState("ClrNonKeyFlds") = False
                FnShowNonKeyFlds(True, True)
                FnEnableBtnCtls(True)
                If Me.HDNDisableAll.Value = "Y" Then
                    FnEnableCtls(False)
                    FnEnableSubCtls(False)
                End If
            End If
        Catch
            Throw
        End Try
    End Sub

    ''' <summary>
    ''' Uses the same "-1" gate as edit, but non-key controls are emptied before the dataset reload.
    ''' Only ClrNonKeyFlds stays True, so a later clear empties the non-key controls and keeps the
    ''' keys.
    ''' </summary>
    Private Sub ProcAddAction()
        Try
            Dim objRetVal As Object = FnRetValues()
            If objRetVal <> "-1" Then
                FnShowMsgPage(ToolTxt.Value.Trim, False)
            Else
                If Not IsChildPage Then
                    FnClearParentFrmCtls()
                End If
                FnClearCtls()
                FnRetriveFromDs()
                Me.HdnDynTlBrChange.Value = ToolTxt.Value & "#" & Me.HdnDynTlBrChange.Value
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
    ''' Fields 1 to 4 of HdnPageQryStrVal supply the menu id, screen id, MPT and ACR values for the
    ''' redirect URL. On a failed FnRetValues, DoLdCMenu becomes "N" and the method returns before
    ''' anything is stored.
    ''' </summary>
    Private Sub ProcMainPgOpenAction()
        Try
            Dim strMenuid As String = FnRetPageHdnVal(HdnPageQryStrVal.Value, 1)
            Dim strScrID As String = FnRetPageHdnVal(HdnPageQryStrVal.Value, 2)
            Dim strMPT As String = FnRetPageHdnVal(HdnPageQryStrVal.Value, 3)
            Dim strAcr As String = FnRetPageHdnVal(HdnPageQryStrVal.Value, 4)
            '*****************************************'
            Dim objRetVal As Object = FnRetValues()
            If objRetVal <> "-1" Then
                FnShowMsgPage(ToolTxt.Value.Trim, False)
                ViewState("DoLdCMenu") = "N"
                Exit Sub
            End If

            AsgnEntColintoStorage()

            AsgnDsfldsintoSession()


            ViewState("DoLdCMenu") = "Y"
            If IsChildPage Then
                ' Passing False to Response.Redirect does not end the current response, so the
                ' rest of the request still runs. Child pages add CHILD=YES to the query string.
                Response.Redirect(StrOpenPageName & "?ACR=" & strAcr & "&MID=" & (strMenuid) & "&SCR=" & (strScrID) & "&MPT=" & strMPT & "&SCRTYP=" & StrScrType & "&CHILD=YES", False)
            Else
                Response.Redirect(StrOpenPageName & "?ACR=" & strAcr & "&MID=" & (strMenuid) & "&SCR=" & (strScrID) & "&MPT=" & strMPT & "&SCRTYP=" & StrScrType, False)
            End If

            '*****************************************'
        Catch
            Throw
        End Try
    End Sub

    ''' <summary>
    ''' Opens the record read-only. ToolTxt is forced to "V" before FnChangeToPreTBAction, and that
    ''' value is also prefixed to HdnDynTlBrChange. Input controls are disabled while buttons stay
    ''' enabled, and focus goes to txtGetIt.
    ''' </summary>
    Private Sub ProcViewPgOpenAction()
        Try
            ToolTxt.Value = "V"     'Setting Value to Hidden Variable ToolTxt
            FnChangeToPreTBAction()
            FnRetriveFromDs()

            Me.HdnDynTlBrChange.Value = ToolTxt.Value & "#" & Me.HdnDynTlBrChange.Value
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
    ''' The screen type comes from ViewState("ScrType") when set, otherwise "Y" or "N" from
    ''' blnHasChildPage. The same trimmed value is stored in HdnScrType and passed to both
    ''' objTB.Build and objTB.fnChangeTBBtn in the client script.
    ''' </summary>
    Private Sub FnChangeToPreTBAction()
        Try
            Dim strStartup As String
            Dim Temp_ScrType As String
            If ViewState("ScrType") <> Nothing Then
                Temp_ScrType = CType(ViewState("ScrType"), String)
            Else
                If blnHasChildPage Then
                    Temp_ScrType = "Y"
                Else
                    Temp_ScrType = "N"
                End If
            End If
            HdnScrType.Value = Trim(Temp_ScrType)
            strStartup = "<SCRIPT language='javascript'>objTB.Build('" & Trim(Temp_ScrType) & "');objTB.fnChangeTBBtn('" & Trim(Temp_ScrType) & "');</SCRIPT>"
            RegisterStartupScript("ChangeToPreTBAction", strStartup)
        Catch
            Throw
        End Try
    End Sub

    Private Sub SetFocus(ByVal ctrl As String)
        Try
            Dim strStartup As String
            ' The element is focused only if it is not disabled in the browser. The script is
            ' registered under the key "focus", which ProcClearAction checks before setting its
            ' own focus.
            strStartup = "<SCRIPT language='javascript'>if (document.getElementById('" & ctrl & "').disabled == false){document.getElementById('" & ctrl & "').focus()};</SCRIPT>"
            RegisterStartupScript("focus", strStartup)
        Catch
            Throw
        End Try
    End Sub

    'Code for Invoking ControlMethods using Task Mgr
    Private Sub ProcRegStartOMTask(ByVal strTaskGroup As String, Optional ByVal IsFromPB As Boolean = False)
        ' strTaskGroup is inserted as the script body unchanged. Separate keys ("OMTask" and
        ' "DefaultOMTask") let a regular task and a default task both render in one request, since
        ' a second registration under the same key is ignored.
        Try
            Dim strStartup As String
            strStartup = "<SCRIPT language='javascript'>" & strTaskGroup & "</SCRIPT>"
            If IsFromPB = False Then
                RegisterStartupScript("OMTask", strStartup)
            Else
                RegisterStartupScript("DefaultOMTask", strStartup)
            End If
        Catch
            Throw
        End Try
    End Sub
    ''' <summary>
    ''' Blanks seven control columns in every row of TBLOMTASK without removing any rows. An empty
    ''' table gives a bound of -1, so the loop does not run. The table must exist, or reading its
    ''' Rows fails.
    ''' </summary>
    Private Sub ProcClearOMTaskDS(ByRef dsFlds As DataSet)
        Try
            Dim intRowCount, i As Integer
            Dim dr As DataRow
            intRowCount = dsFlds.Tables("TBLOMTASK").Rows.Count - 1


            For i = 0 To intRowCount
                dr = dsFlds.Tables("TBLOMTASK").Rows(i)
                dr("CTLID") = ""
                dr("ENABLE") = ""
                dr("VISIBLE") = ""
                dr("READONLY") = ""
                dr("ROWHIDE") = ""
                dr("CLEARCTL") = ""
                dr("FOCUSTOCTRL") = ""
                dr = Nothing

            Next

        Catch
            Throw
        End Try
    End Sub
    '****************************************
    'Assign Controls Captions to XML Page
    '**************************************
    Private Sub ProcAsgnCaptn(ByRef xmlDoc As System.Xml.XmlDocument, ByVal DView As DataView)
        ' For each DataView row, the menu-id prefix is removed from Name and the DETAIL/Table node
        ' with that PageCtlName is found. Its first PageCtlCaption then gets the row's Value. Rows
        ' with no matching node or no caption child are skipped.
        Dim StrPrefix As String = FnRetPageHdnVal(HdnPageQryStrVal.Value, 1)
        Try
            Dim intCnt As Integer
            Dim ChlNds As System.Xml.XmlNode

            Dim ChlNdLst As System.Xml.XmlNodeList
            Dim StrSrchString As String

            For intCnt = 0 To DView.Count - 1
                ' Mid drops the menu id and the "_" after it from Name. For example,
                ' "<menu id>_Quantity" looks up PageCtlName 'Quantity'.
                StrSrchString = "DETAIL/Table[PageCtlName='" & Mid(CType(DView(intCnt)("Name"), String), Len(StrPrefix) + 2) & "']" & "/PageCtlName"
                ' With a prefix of length 2, such as "M1", Mid starts at position 4, so
                ' "M1_Quantity" becomes "Quantity".
                ChlNds = xmlDoc.SelectSingleNode(StrSrchString)  '/PageCtlName
                If Not IsNothing(ChlNds) Then
                    ChlNdLst = ChlNds.ParentNode.SelectNodes("PageCtlCaption")
                    If ChlNdLst.Count > 0 Then
                        ChlNdLst.Item(0).InnerText = CType(DView(intCnt)("Value"), String)
                    End If
                End If
            Next
        Catch
            Throw
        End Try
    End Sub

    '****************************************************************
    'Dynamic Build Right Click Menu based on Tool Bar Action selected
    '****************************************************************
    Private Sub ProcChildMenu(ByVal StrToolTxt As String)
        ' Builds the right-click menu XML. The menu id comes from the MID query string, or from
        ' hidden field 1 when MID is empty. The fetch key joins the user id, screen id and a
        ' timestamp.
        Try
            Dim RelTo As DataRelation
            Dim objDS As New DataSet
            Dim count As Integer
            Dim j As Integer
            Dim StrMenuid, strXML As String
            Dim xmldoc As New System.Xml.XmlDocument()
            Dim StrTime As DateTime
            Dim StrTimeOnly As System.TimeSpan
            Dim strTmTk As DateTime
            Dim i, Cnt As Integer
            If Request.QueryString("MID") <> "" Then
                StrMenuid = Request.QueryString("MID")
            Else
                StrMenuid = FnRetPageHdnVal(HdnPageQryStrVal.Value, 1)
            End If
            objDS = ObjOmMgr.FnGetChildMnuDetl(Session("evUsrId") + FnRetPageHdnVal(HdnPageQryStrVal.Value, 2) + FnDateTimeStamp(Global_asax.DateFormat), StrToolTxt, Session("evUsrId"), StrMenuid, Session("evJobRole"))
            objDS.DataSetName = "menubars"
            If objDS.Tables.Count > 0 Then
                objDS.Tables(0).TableName = "menus"
                ' When the first column is named "Exit", or the second table has no rows, the menu
                ' is hidden and no XML is built.
                If objDS.Tables(0).Columns(0).ColumnName = "Exit" Then
                    Xml2.Visible = False
                    Exit Sub
                End If
            End If

            If objDS.Tables.Count > 1 Then
                If objDS.Tables(1).Rows.Count = 0 Then
                    Xml2.Visible = False
                    Exit Sub
                End If
                objDS.Tables(1).TableName = "items"
                ' With createConstraints True, the parent column gets a unique constraint and the
                ' child gets a foreign key. Duplicate parent values or orphan child values make
                ' Relations.Add throw. Nested relations make GetXml put child rows inside their
                ' parent rows.
                RelTo = New DataRelation("items", objDS.Tables(0).Columns(0), objDS.Tables(1).Columns(0), True)
                objDS.Relations.Add(RelTo)
                RelTo.Nested = True
            End If

            Cnt = objDS.Tables.Count - 1
            ' Tables 1 onward are renamed items1, items2 and so on. Column 1 of each is chained to
            ' column 0 of the next. With three tables, menus.col0 links to items1.col0 and
            ' items1.col1 links to items2.col0.
            For i = 1 To Cnt
                objDS.Tables(i).TableName = "items" & i
                'Relating table2 to table3
                If i + 1 <= objDS.Tables.Count - 1 Then
                    RelTo = New DataRelation("items" & i, objDS.Tables(i).Columns(1), objDS.Tables(i + 1).Columns(0), True)
                    objDS.Relations.Add(RelTo)
                    RelTo.Nested = True
                End If
            Next

            strXML = objDS.GetXml()
            If objDS.Tables.Count > 1 Then
                Cnt = objDS.Tables.Count - 1
                ' The numbered element names are folded back to a single "items" tag, so each
                ' nesting level uses the same element name.
                For j = 1 To Cnt
                    strXML = Replace(strXML, "<items" & j & ">", "<items>")
                    strXML = Replace(strXML, "</items" & j & ">", "</items>")
                Next
            End If

            If objDS.Tables.Count > 0 Then
                xmldoc.LoadXml(strXML)
                Xml2.Document = xmldoc
                Xml2.Visible = True
            End If
        Catch
            Throw
        End Try
    End Sub
    '''''''''''''''''''''''''''''''''''''''''''''''''''''''''''
    'generate report
    '''''''''''''''''''''''''''''''''''''''''''
    Private Sub ProcGenerateRpt(ByVal StrReportPath As String)
        Try
            ' Backslashes are doubled so the path stays intact inside the single-quoted JavaScript
            ' string. Reusing the window name OpenReport sends repeat reports to the same browser
            ' window.
            StrReportPath = StrReportPath.Replace("\", "\\")
            Dim strStartup As String
            strStartup = "<script language='javascript'>window.open('" & StrReportPath & "','OpenReport','width=450,height=400,menubar=yes,resizable=yes,status=no,location=no,titlebar=no,scrollbars=yes,modal=yes')</script>"
            RegisterStartupScript("OpenReport", strStartup)
        Catch
            Throw
        End Try
    End Sub

    Private Sub ProcAsgnValToCaptn(ByRef xmlDoc As System.Xml.XmlDocument)
        Try
            Dim StrMenuId As String = FnRetPageHdnVal(HdnPageQryStrVal.Value, 1)
            ' Each label's text comes from FnAsgnCaptn, using the XML document, a default text, a
            ' control key and a resource looked up as "<menu id>_<key>" in strlang under
            ' "CAPTION". A new field needs its own line with the key used in both places.
            LTXTPGCaption.Text = FnAsgnCaptn(xmlDoc, "Buying Entry", "PGCaption", objTdll.FNReadResource(StrMenuId & "_PGCaption", strlang, "CAPTION"))
            LTXTFundType.Text = FnAsgnCaptn(xmlDoc, "FundType", "FundType", objTdll.FNReadResource(StrMenuId & "_FundType", strlang, "CAPTION"))
            LTXTLockInType.Text = FnAsgnCaptn(xmlDoc, "LockInType", "LockInType", objTdll.FNReadResource(StrMenuId & "_LockInType", strlang, "CAPTION"))
            LTXTInvestmentType.Text = FnAsgnCaptn(xmlDoc, "InvestmentType", "InvestmentType", objTdll.FNReadResource(StrMenuId & "_InvestmentType", strlang, "CAPTION"))
            LTXTQuantity.Text = FnAsgnCaptn(xmlDoc, "Quantity", "Quantity", objTdll.FNReadResource(StrMenuId & "_Quantity", strlang, "CAPTION"))
            LTTDBuyDate_TEXT.Text = FnAsgnCaptn(xmlDoc, "BuyDate", "BuyDate", objTdll.FNReadResource(StrMenuId & "_BuyDate", strlang, "CAPTION"))
            LTXTNAVPrice.Text = FnAsgnCaptn(xmlDoc, "NAVPrice", "NAVPrice", objTdll.FNReadResource(StrMenuId & "_NAVPrice", strlang, "CAPTION"))
            LTXTChequeNo.Text = FnAsgnCaptn(xmlDoc, "ChequeNo", "ChequeNo", objTdll.FNReadResource(StrMenuId & "_ChequeNo", strlang, "CAPTION"))
            LTXTBankAccount.Text = FnAsgnCaptn(xmlDoc, "BankAccount", "BankAccount", objTdll.FNReadResource(StrMenuId & "_BankAccount", strlang, "CAPTION"))
            LTXTBroker.Text = FnAsgnCaptn(xmlDoc, "Broker", "Broker", objTdll.FNReadResource(StrMenuId & "_Broker", strlang, "CAPTION"))
            LTXTBrokerageamt.Text = FnAsgnCaptn(xmlDoc, "Brokerageamt", "Brokerageamt", objTdll.FNReadResource(StrMenuId & "_Brokerageamt", strlang, "CAPTION"))
            LTXTNetrate.Text = FnAsgnCaptn(xmlDoc, "Netrate", "Netrate", objTdll.FNReadResource(StrMenuId & "_Netrate", strlang, "CAPTION"))
            LTXTSTT.Text = FnAsgnCaptn(xmlDoc, "STT", "STT", objTdll.FNReadResource(StrMenuId & "_STT", strlang, "CAPTION"))
            LTXTTotalValue.Text = FnAsgnCaptn(xmlDoc, "TotalValue", "TotalValue", objTdll.FNReadResource(StrMenuId & "_TotalValue", strlang, "CAPTION"))
            LTXTVoucherDate.Text = FnAsgnCaptn(xmlDoc, "VoucherDate", "VoucherDate", objTdll.FNReadResource(StrMenuId & "_VoucherDate", strlang, "CAPTION"))
            LTXTVoucherNo.Text = FnAsgnCaptn(xmlDoc, "VoucherNo", "VoucherNo", objTdll.FNReadResource(StrMenuId & "_VoucherNo", strlang, "CAPTION"))
            LTXTAcctID.Text = FnAsgnCaptn(xmlDoc, "Account ID", "AcctID", objTdll.FNReadResource(StrMenuId & "_AcctID", strlang, "CAPTION"))
        Catch
            Throw
        End Try
    End Sub

#End Region


End Class
