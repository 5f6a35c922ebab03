' Toolbar actions and caption handling for the Buying Entry page. Cancel, Clear, Edit, Add, View
' and main-page-open reset or load the form, and they talk to each other through the ViewState
' flags ClrKeyFlds and ClrNonKeyFlds, which Cancel, Edit, Add and View set and ProcClearAction
' reads. Edit, Add and main-page-open first require FnRetValues to return "-1"; any other result
' shows the message page and stops. The remaining helpers emit client startup scripts for the
' toolbar, focus, task groups and report popups, build the nested child-menu XML shown in Xml2,
' and fill label captions from resources and an XML caption document.
Imports System.Xml
Imports System.Data.SqlClient
Imports System.Web.UI
Imports System.Web.UI.WebControls
Imports System.Web
Imports OM_CustInfo

Partial Public Class UL_BuyingEntry_Add
    Inherits System.Web.UI.Page

#Region "Function/Procedures to be used in this Page"

    ''' <summary>
    ''' Clears the record-status spans and their stored column values, and sets both clear flags to
    ''' True so the next ProcClearAction clears key and non-key fields. It also drops this screen's
    ''' parent-toolbar session entry and the task group, then clears controls and dataset and hides
    ''' the non-key fields.
    ''' </summary>
    Private Sub ProcCancelAction()
        Try
            If (Me.IsChildPage = False) Then
                FnClearParentFrmCtls()
                FnClearParentFrmKeyCtls()
            End If

            Me.sbRecStatus.InnerText = ""
            Me.sbRecModifiedStatus.InnerText = ""
            Me.sbModifiedBy.InnerText = ""
            Me.sbModifiedDate.InnerText = ""
            FnChangeColValues("evRecStatus", "", False)
            FnChangeColValues("evRecModifiedStatus", "", False)
            FnChangeColValues("evModifiedBy", "", False)
            FnChangeColValues("evModifiedDate", "", False)
            Xml2.Visible = False

            Me.ViewState("ClrKeyFlds") = True
            Me.ViewState("ClrNonKeyFlds") = True
            Me.ViewState("FocusToCtrl") = Nothing
            ' The session key is the screen ID, the second segment of HdnPageQryStrVal, plus
            ' "PrntTlBarAXN", so each screen keeps its own entry.
            Session(FnRetPageHdnVal(HdnPageQryStrVal.Value, 2) & "PrntTlBarAXN") = Nothing
            Me.ViewState("OMTaskGroup") = Nothing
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
    ''' Which fields get cleared depends on the last action's flags. After Edit or View neither is
    ''' cleared, after Add only non-key fields are, and after Cancel both are. The dataset is
    ''' cleared in every case.
    ''' </summary>
    Private Sub ProcClearAction()
        Try
            If Me.ViewState("ClrKeyFlds") = True Then
                FnClearKeyCtls()
                If (Me.IsChildPage = False) Then
                    FnClearParentFrmKeyCtls()
                End If
                '19/03/2008
                If Not (IsStartupScriptRegistered("focus")) Then
                    FnFocusToFirstKCtl()
                End If
            End If

            If Me.ViewState("ClrNonKeyFlds") = True Then
                FnClearCtls()
                If (Me.IsChildPage = False) Then
                    FnClearParentFrmCtls()
                End If

                '19/03/2008
                If Not (IsStartupScriptRegistered("focus")) Then
                    FnFocusToFirstCtl()
                End If
            End If

            FnClearDataset()
        Catch
            Throw
        End Try
    End Sub

    ''' <summary>
    ''' Loads the current record for editing. Edit clears neither key nor non-key fields, so a
    ''' following ProcClearAction leaves the loaded values in place.
    ''' </summary>
    Private Sub ProcEditAction()
        Try
            Dim RtnVal As Object = FnRetValues()
            If RtnVal <> "-1" Then
                FnShowMsgPage((Me.ToolTxt.Value.Trim), False)
                Exit Sub
            End If

            FnRetriveFromDs()
            ' The toolbar text is prefixed to the hidden value. With toolbar text T and prior
            ' value P, a modified record gives "T#D|Y:P" and any other status gives "T#P".
            If FnRtnColValue("evRecModifiedStatus") = "Y" Then
                HdnDynTlBrChange.Value = ToolTxt.Value + "#D|Y:" + HdnDynTlBrChange.Value
            Else
                HdnDynTlBrChange.Value = ToolTxt.Value + "#" + HdnDynTlBrChange.Value
            End If

            Me.ViewState("ClrKeyFlds") = False
            Me.ViewState("ClrNonKeyFlds") = False

            FnShowNonKeyFlds(True, True)

            FnEnableBtnCtls(True)

            ' Runs after FnEnableBtnCtls(True), so when HDNDisableAll is "Y" the input and sub
            ' controls end up disabled while the buttons stay enabled.
            If HDNDisableAll.Value = "Y" Then
                FnEnableCtls(False)
                FnEnableSubCtls(False)
            End If
        Catch
            Throw
        End Try
    End Sub

    ''' <summary>
    ''' Add keeps the key fields and marks non-key fields for clearing on the next ProcClearAction.
    ''' </summary>
    Private Sub ProcAddAction()
        Try
            Dim RtnVal As Object = FnRetValues()
            If RtnVal <> "-1" Then
                FnShowMsgPage((Me.ToolTxt.Value.Trim), False)
                Exit Sub
            End If

            ' Controls are emptied before the dataset is read back into them, and parent-frame
            ' controls only when this page is not a child page.
            If (Me.IsChildPage = False) Then
                FnClearParentFrmCtls()
            End If
            FnClearCtls()

            FnRetriveFromDs()
            HdnDynTlBrChange.Value = ToolTxt.Value + "#" + HdnDynTlBrChange.Value

            Me.ViewState("ClrKeyFlds") = False
            Me.ViewState("ClrNonKeyFlds") = True

            FnShowNonKeyFlds(True, True)

            FnEnableBtnCtls(True)

        Catch
            Throw
        End Try
    End Sub

    ''' <summary>
    ''' Reads module ID, screen ID, MPT and ACR from segments 1 to 4 of HdnPageQryStrVal and passes
    ''' them on in the redirect query string.
    ''' </summary>
    Private Sub ProcMainPgOpenAction()
        Try
            Dim RtnVal As Object
            Dim strModuleID As String = FnRetPageHdnVal(HdnPageQryStrVal.Value, 1)
            Dim strScrID As String = FnRetPageHdnVal(HdnPageQryStrVal.Value, 2)
            Dim strMPT As String = FnRetPageHdnVal(HdnPageQryStrVal.Value, 3)
            Dim strACR As String = FnRetPageHdnVal(HdnPageQryStrVal.Value, 4)

            RtnVal = FnRetValues()

            If RtnVal <> "-1" Then
                FnShowMsgPage((Me.ToolTxt.Value.Trim), False)
                Me.ViewState("DoLdCMenu") = "N"
                Exit Sub
            End If

            ' Entry values and dataset fields are stored before redirecting. Redirect is called
            ' with False, which does not end the response, so no thread abort reaches the Catch
            ' below.
            AsgnEntColintoStorage()
            AsgnDsfldsintoSession()
            Me.ViewState("DoLdCMenu") = "Y"
            ' The only difference for a child page is the extra CHILD=YES parameter.
            If (Me.IsChildPage = True) Then
                Response.Redirect(StrOpenPageName + "?ACR=" + strACR + "&MID=" + strModuleID + "&SCR=" + strScrID + "&MPT=" + strMPT + "&SCRTYP=" + Me.StrScrType + "&CHILD=YES", False)
            Else
                Response.Redirect(StrOpenPageName + "?ACR=" + strACR + "&MID=" + strModuleID + "&SCR=" + strScrID + "&MPT=" + strMPT + "&SCRTYP=" + Me.StrScrType, False)
            End If
        Catch
            Throw
        End Try
    End Sub
    ''' <summary>
    ''' Opens the record read-only. ToolTxt is forced to "V", the toolbar is rebuilt, and the data
    ''' is loaded. Input and sub controls are then disabled while the buttons stay enabled, and
    ''' focus goes to txtGetIt through the "focus" startup script.
    ''' </summary>
    Private Sub ProcViewPgOpenAction()
        Try
            ToolTxt.Value = "V"
            FnChangeToPreTBAction()
            FnRetriveFromDs()
            HdnDynTlBrChange.Value = ToolTxt.Value + "#" + HdnDynTlBrChange.Value

            Me.ViewState("ClrKeyFlds") = False
            Me.ViewState("ClrNonKeyFlds") = False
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
    ''' Works out the screen type and passes it to the client-side objTB.Build and
    ''' objTB.fnChangeTBBtn calls, also storing it in HdnScrType.
    ''' </summary>
    Private Sub FnChangeToPreTBAction()
        Try
            Dim strScreenType As String
            Dim Script As String
            ' A value kept in ViewState("ScrType") wins. Because VB's = treats an empty string as
            ' equal to Nothing, an empty stored value also falls back to "Y" (page has a child
            ' page) or "N".
            If Not (Me.ViewState("ScrType") = Nothing) Then
                strScreenType = Me.ViewState("ScrType")
            Else
                If blnHasChildPage = True Then
                    strScreenType = "Y" '"Parent"
                Else
                    strScreenType = "N" '""
                End If
            End If
            '20080715
            'changed the second call to fnChangeTBBtn instead of EnableToolBtn
            'to highlight the EDIT button.
            HdnScrType.Value = Trim(strScreenType)
            Script = "<SCRIPT language='javascript'>objTB.Build('" & Trim(strScreenType) & "');objTB.fnChangeTBBtn('" & Trim(strScreenType) & "');</SCRIPT>"
            RegisterStartupScript("ChangeToPreTBAction", Script)
        Catch
            Throw
        End Try
    End Sub

    ''' <summary>
    ''' The script focuses the control only when it is not disabled. It is registered under the key
    ''' "focus"; a second registration with that key in the same request is ignored, and
    ''' ProcClearAction checks this key before moving focus.
    ''' </summary>
    Private Sub SetFocus(ByVal ctrl As String)
        Try
            Dim Script As String
            Script = "<SCRIPT language='javascript'>if (document.getElementById('" & ctrl & "').disabled == false){document.getElementById('" & ctrl & "').focus()};</SCRIPT>"
            RegisterStartupScript("focus", Script)
        Catch
            Throw
        End Try
    End Sub

    ''' <summary>
    ''' The task script is wrapped as given. The two keys let an "OMTask" script and a
    ''' "DefaultOMTask" script both be registered in one response.
    ''' </summary>
    Private Sub ProcRegStartOMTask(ByVal strTaskGroup As String, Optional ByVal IsFromPB As Boolean = False)
        Try
            Dim Script As String = "<SCRIPT language='javascript'>" & strTaskGroup & "</SCRIPT>"
            If Not IsFromPB Then
                RegisterStartupScript("OMTask", Script)
            Else
                RegisterStartupScript("DefaultOMTask", Script)
            End If
        Catch
            Throw
        End Try
    End Sub

    ''' <summary>
    ''' Blanks the per-control task settings in every TBLOMTASK row but keeps the rows themselves.
    ''' An empty table leaves nothing to do, and a dataset without that table makes the loop throw.
    ''' </summary>
    Private Sub ProcClearOMTaskDS(ByRef dsFlds As DataSet)
        Try
            Dim intRow As Integer
            For intRow = 0 To dsFlds.Tables("TBLOMTASK").Rows.Count - 1
                With dsFlds.Tables("TBLOMTASK").Rows(intRow)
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
    ''' Overrides captions in the XML caption document with values from the view. Each Name loses
    ''' the module prefix plus one separator character: with prefix "AB", Mid starts at position 4,
    ''' so "AB_Quantity" becomes "Quantity". Names with no matching PageCtlName are skipped, and
    ''' only the first PageCtlCaption of a match is overwritten.
    ''' </summary>
    Private Sub ProcAsgnCaptn(ByRef xmlDoc As XmlDocument, ByVal DView As DataView)
        Dim strPrefix As String = FnRetPageHdnVal(HdnPageQryStrVal.Value, 1)
        Try
            Dim intRow As Integer
            Dim xmlNodes As XmlNodeList
            Dim xmlNode As XmlNode
            Dim strXPath As String
            For intRow = 0 To DView.Count - 1
                strXPath = "DETAIL/Table[PageCtlName='" & Mid(CStr(DView(intRow)("Name")), strPrefix.Length + 2) & "']/PageCtlName"
                xmlNode = xmlDoc.SelectSingleNode(strXPath)
                If Not IsNothing(xmlNode) Then
                    xmlNodes = xmlNode.ParentNode.SelectNodes("PageCtlCaption")
                    If xmlNodes.Count > 0 Then
                        xmlNodes.Item(0).InnerText = CStr(DView(intRow)("Value"))
                    End If
                End If
            Next
        Catch
            Throw
        End Try
    End Sub

    ''' <summary>
    ''' Builds the child menu for a toolbar action as nested XML and shows it in Xml2, or hides Xml2
    ''' when there is no menu.
    ''' </summary>
    Private Sub ProcChildMenu(ByVal StrToolTxt As String)
        Try
            Dim relMenu As DataRelation
            Dim dsMenu As New DataSet
            Dim intCount, intTbl As Integer
            Dim strMID, strXml As String
            Dim xmlDoc As New XmlDocument

            ' The module ID comes from the MID query parameter when present, otherwise from the
            ' first hidden-value segment.
            If Not (Request.QueryString("MID") = "") Then
                strMID = Request.QueryString("MID")
            Else
                strMID = FnRetPageHdnVal(HdnPageQryStrVal.Value, 1)
            End If

            ' The first argument joins the user ID, the screen ID and a date-time stamp.
            dsMenu = ObjOmMgr.FnGetChildMnuDetl(Session("evUsrId") + FnRetPageHdnVal(HdnPageQryStrVal.Value, 2) + FnDateTimeStamp(Global_asax.DateFormat), StrToolTxt, Session("evUsrId"), strMID, Session("evJobRole"))
            dsMenu.DataSetName = "menubars"

            If dsMenu.Tables.Count > 0 Then
                dsMenu.Tables(0).TableName = "menus"
                ' A first column named "Exit" means no menu for this action.
                If dsMenu.Tables(0).Columns(0).ColumnName = "Exit" Then
                    Xml2.Visible = False
                    Exit Sub
                End If
            End If

            ' When the second table has no rows, the menu is hidden. Otherwise its rows are nested
            ' under "menus" by matching first columns.
            If dsMenu.Tables.Count > 1 Then
                If dsMenu.Tables(1).Rows.Count = 0 Then
                    Xml2.Visible = False
                    Exit Sub
                End If
                dsMenu.Tables(1).TableName = "items"
                relMenu = New DataRelation("items", dsMenu.Tables(0).Columns(0), dsMenu.Tables(1).Columns(0), True)
                dsMenu.Relations.Add(relMenu)
                relMenu.Nested = True
            End If

            intCount = dsMenu.Tables.Count - 1
            ' Tables 1 to N are renamed "items1" to "itemsN", replacing the "items" name just set.
            ' Each table then links its second column to the next table's first column, and the
            ' last table gets no child relation.
            For intTbl = 1 To intCount
                dsMenu.Tables(intTbl).TableName = "items" & CStr(intTbl)
                If intTbl + 1 <= dsMenu.Tables.Count - 1 Then
                    relMenu = New DataRelation("items" & CStr(intTbl), dsMenu.Tables(intTbl).Columns(1), dsMenu.Tables(intTbl + 1).Columns(0), True)
                    dsMenu.Relations.Add(relMenu)
                    relMenu.Nested = True
                End If
            Next

            strXml = dsMenu.GetXml()
            ' Since each level needs a distinct table name, the numbered tags are folded back
            ' after serialization. With tables menus, items1 and items2, both <items1> and
            ' <items2> become <items>, so every level uses the same element name.
            If dsMenu.Tables.Count > 1 Then
                intCount = dsMenu.Tables.Count - 1
                For intTbl = 1 To intCount
                    strXml = Replace(strXml, "<items" & CStr(intTbl) & ">", "<items>")
                    strXml = Replace(strXml, "</items" & CStr(intTbl) & ">", "</items>")
                Next
            End If

            ' With no tables at all, nothing is loaded and Xml2 keeps its current visibility.
            If dsMenu.Tables.Count > 0 Then
                xmlDoc.LoadXml(strXml)
                Xml2.Document = xmlDoc
                Xml2.Visible = True
            End If
        Catch
            Throw
        End Try
    End Sub

    ''' <summary>
    ''' Backslashes are doubled so a Windows path survives inside the single-quoted JavaScript
    ''' string. The report then opens in a popup window named OpenReport.
    ''' </summary>
    Private Sub ProcGenerateRpt(ByVal StrReportPath As String)
        Try
            StrReportPath = StrReportPath.Replace("\", "\\")
            Dim Script As String = "<script language='javascript'>window.open('" & StrReportPath & "','OpenReport','width=450,height=400,menubar=yes,resizable=yes,status=no,location=no,titlebar=no,scrollbars=yes,modal=yes')</script>"
            RegisterStartupScript("OpenReport", Script)
        Catch
            Throw
        End Try
    End Sub

    ''' <summary>
    ''' Each label gets its caption from FnAsgnCaptn, which receives the caption XML, an English
    ''' default, a control key, and the resource text looked up by module ID plus "_" plus that key
    ''' in the current language.
    ''' </summary>
    Private Sub ProcAsgnValToCaptn(ByRef xmlDoc As XmlDocument)
        Try
            Dim strModuleID As String = FnRetPageHdnVal(HdnPageQryStrVal.Value, 1)
            LTXTPGCaption.Text = FnAsgnCaptn(xmlDoc, "Buying Entry", "PGCaption", objTdll.FNReadResource(strModuleID & "_PGCaption", strlang, "CAPTION"))
            LCBOFundType.Text = FnAsgnCaptn(xmlDoc, "Fund Type", "FundType", objTdll.FNReadResource(strModuleID & "_FundType", strlang, "CAPTION"))
            LCBOLockInType.Text = FnAsgnCaptn(xmlDoc, "Lock In Type", "LockInType", objTdll.FNReadResource(strModuleID & "_LockInType", strlang, "CAPTION"))
            LCBOInvestmentType.Text = FnAsgnCaptn(xmlDoc, "Investment Type", "InvestmentType", objTdll.FNReadResource(strModuleID & "_InvestmentType", strlang, "CAPTION"))
            LTXTQuantity.Text = FnAsgnCaptn(xmlDoc, "Quantity", "Quantity", objTdll.FNReadResource(strModuleID & "_Quantity", strlang, "CAPTION"))
            LTTDBuyDate_TEXT.Text = FnAsgnCaptn(xmlDoc, "Buy Date", "BuyDate", objTdll.FNReadResource(strModuleID & "_BuyDate", strlang, "CAPTION"))
            LTTNNAVPrice.Text = FnAsgnCaptn(xmlDoc, "NAV or NFO Price", "NAVPrice", objTdll.FNReadResource(strModuleID & "_NAVPrice", strlang, "CAPTION"))
            LTXTChequeNo.Text = FnAsgnCaptn(xmlDoc, "Cheque No", "ChequeNo", objTdll.FNReadResource(strModuleID & "_ChequeNo", strlang, "CAPTION"))
            LTXTBankAccount.Text = FnAsgnCaptn(xmlDoc, "Bank Account", "BankAccount", objTdll.FNReadResource(strModuleID & "_BankAccount", strlang, "CAPTION"))
            LTXTBroker.Text = FnAsgnCaptn(xmlDoc, "Broker", "Broker", objTdll.FNReadResource(strModuleID & "_Broker", strlang, "CAPTION"))
            LTXTFundCode.Text = FnAsgnCaptn(xmlDoc, "FundCode", "FundCode", objTdll.FNReadResource(strModuleID & "_FundCode", strlang, "CAPTION"))
            LTXTFundName.Text = FnAsgnCaptn(xmlDoc, "FundName", "FundName", objTdll.FNReadResource(strModuleID & "_FundName", strlang, "CAPTION"))
            LTXTAcctID.Text = FnAsgnCaptn(xmlDoc, "AcctID", "AcctID", objTdll.FNReadResource(strModuleID & "_AcctID", strlang, "CAPTION"))
            LTTNBrokerageamt.Text = FnAsgnCaptn(xmlDoc, "Brokerage Amount", "Brokerageamt", objTdll.FNReadResource(strModuleID & "_Brokerageamt", strlang, "CAPTION"))
            LTTNNetRate.Text = FnAsgnCaptn(xmlDoc, "Net Rate", "NetRate", objTdll.FNReadResource(strModuleID & "_NetRate", strlang, "CAPTION"))
            LTXTStt.Text = FnAsgnCaptn(xmlDoc, "STT", "Stt", objTdll.FNReadResource(strModuleID & "_Stt", strlang, "CAPTION"))
            LTXTTotalValue.Text = FnAsgnCaptn(xmlDoc, "Total Value", "TotalValue", objTdll.FNReadResource(strModuleID & "_TotalValue", strlang, "CAPTION"))
            LTTDVoucherDate_TEXT.Text = FnAsgnCaptn(xmlDoc, "Voucher Date", "VoucherDate", objTdll.FNReadResource(strModuleID & "_VoucherDate", strlang, "CAPTION"))
            LTXTVoucherNo.Text = FnAsgnCaptn(xmlDoc, "Voucher No", "VoucherNo", objTdll.FNReadResource(strModuleID & "_VoucherNo", strlang, "CAPTION"))
            LTXTGN_FundDetails.Text = FnAsgnCaptn(xmlDoc, "FundDetails", "FundDetails", objTdll.FNReadResource(strModuleID & "_FundDetails", strlang, "CAPTION"))
            LTXTGN_VoucherDetails.Text = FnAsgnCaptn(xmlDoc, "VoucherDetails", "VoucherDetails", objTdll.FNReadResource(strModuleID & "_VoucherDetails", strlang, "CAPTION"))
        Catch
            Throw
        End Try
    End Sub

#End Region

#Region " Record Status Web Control Declarations Begin "
#End Region
End Class
