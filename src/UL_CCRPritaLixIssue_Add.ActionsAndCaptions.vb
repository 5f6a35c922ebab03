' Drives the page's toolbar actions (cancel, clear, edit, add), its main-page and view opening
' modes, and its caption and child-menu setup. Add, edit and cancel set the ViewState flags
' ClrKeyFlds and ClrNonKeyFlds, and a later ProcClearAction reads them to decide which fields to
' clear. Edit, add and view put the ToolTxt mode letter in front of HdnDynTlBrChange. Client-side
' behaviour is produced by startup scripts registered under fixed keys, so one key such as "focus"
' can be checked by other steps. Opening the main page first checks FnRetValues, then fills
' storage and session, then falls through to the view-mode setup.
Imports WELNONOFRW.FRW
Imports WELNONO.WELNONO
Imports System.Web.UI
Imports System.Web.UI.WebControls
Imports System.Web.UI.HtmlControls
Imports System.Xml
Imports System.Data
Imports System.Web.Services
Imports TTDateWeb.TTDateWeb
Imports System.Web.Script.Serialization
Imports OM_CustInfo.OM_CustMainPage.CT_CUST_DETL.OM_CustDetl
Imports OM_CustInfo.OM_CustMainPage.CT_CUST_DOC_COLLECT_DETL.OM_CustDocColDetl
Imports OM_CustInfo.OM_CustMainPage
Imports OM_CustInfo.OM_CustMainPage.CT_CUST_GRP_DETL.OM_CustGrpDetl
Imports OM_CustInfo.OM_CustMainPage.CT_CUST_DOC_DETL.OM_CustDocDetl
Imports OM_CustInfo.OM_CustMainPage.CT_CUST_GRANT_ACES_CNTL_LIST.OM_CustGrantAcesCntlList
Imports OM_CustInfo.OM_CustMainPage.CT_CUST_GRP_DETL

Partial Class UL_CCRPritaLixIssue_Add
    Inherits System.Web.UI.Page

#Region "Declaration"
#End Region

#Region "Button Processing"

#Region "Process Cancel Action"
    ''' <summary>
    ''' Resets the page to its empty state: parent-frame fields, status labels and their backing
    ''' column values, the task group, the screen's toolbar session entry, and all controls and the
    ''' dataset. It then sets both clear flags to True so a following ProcClearAction clears key and
    ''' non-key fields alike.
    ''' </summary>
    Private Sub ProcCancelAction()
        Try
            ' Parent-frame controls are touched only when this page is not hosted as a child page.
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
            ' The session key is the second item of HdnPageQryStrVal (the screen id) plus
            ' "PrntTlBarAXN", so only this screen's toolbar entry is dropped.
            Session(FnRetPageHdnVal(HdnPageQryStrVal.Value, 2) & "PrntTlBarAXN") = Nothing
            ViewState("OMTaskGroup") = Nothing
            FnChangeColValues("evTaskName", "", False)
            FnClearCtls()
            FnClearDataset()
            FnClearKeyCtls()
            FnShowNonKeyFlds(False, True)
        Catch ex As Exception
            ' The bare Throw rethrows the same exception with its stack trace intact; every other
            ' catch block here does the same.
            Throw
        End Try
    End Sub
#End Region

#Region "Process Clear Action"
    ''' <summary>
    ''' Clears key fields and non-key fields separately, as the flags left by the last action allow.
    ''' After add, only non-key fields are cleared; after edit or view, neither set is, and only the
    ''' dataset is cleared.
    ''' </summary>
    Private Sub ProcClearAction()
        Try
            If ViewState("ClrKeyFlds") = True Then
                FnClearKeyCtls()
                If Not IsChildPage = True Then
                    FnClearParentFrmKeyCtls()
                End If
                ' If another step has already registered a "focus" script (SetFocus uses that
                ' key), that earlier focus target is kept and no default focus is added.
                If Not IsStartupScriptRegistered("focus") Then
                    FnFocusToFirstKCtl()
                End If
            End If

            If ViewState("ClrNonKeyFlds") = True Then
                FnClearCtls()
                If Not IsChildPage = True Then
                    FnClearParentFrmCtls()
                End If
                If Not IsStartupScriptRegistered("focus") Then
                    FnFocusToFirstCtl()
                End If
            End If
            FnClearDataset()
        Catch ex As Exception
            Throw
        End Try
    End Sub
#End Region

#Region "Process Edit Action"
    ''' <summary>
    ''' Switches to edit mode once FnRetValues returns "-1"; any other value shows a message for the
    ''' current ToolTxt mode and changes nothing.
    ''' </summary>
    Private Sub ProcEditAction()
        Try
            Dim objValue As Object
            objValue = FnRetValues()
            If objValue <> "-1" Then
                FnShowMsgPage(ToolTxt.Value.Trim(), False)
            Else
                FnRetriveFromDs()

                ' A modified record adds a "D|Y:" marker to the toolbar string. For example,
                ' ToolTxt "E" and an existing value "abc" give "E#D|Y:abc"; an unmodified record
                ' gives "E#abc".
                If FnRtnColValue("evRecModifiedStatus") = "Y" Then
                    HdnDynTlBrChange.Value = ToolTxt.Value & "#D|Y:" & HdnDynTlBrChange.Value
                Else
                    HdnDynTlBrChange.Value = ToolTxt.Value & "#" & HdnDynTlBrChange.Value
                End If

                ' Both flags are set to False so a later clear leaves the loaded record on screen.
                ViewState("ClrKeyFlds") = False
                ViewState("ClrNonKeyFlds") = False

                FnShowNonKeyFlds(True, True)
                FnEnableBtnCtls(True)
                ' HDNDisableAll "Y" keeps every control and sub-control disabled, even though the
                ' record is open in edit mode.
                If HDNDisableAll.Value = "Y" Then
                    FnEnableCtls(False)
                    FnEnableSubCtls(False)
                End If
            End If
        Catch ex As Exception
            Throw
        End Try
    End Sub
#End Region

#Region "Process Add Action"
    ''' <summary>
    ''' Prepares add mode once FnRetValues returns "-1". Non-key fields are emptied before the
    ''' dataset values are shown, and ClrNonKeyFlds stays True, so a later clear empties only the
    ''' non-key fields.
    ''' </summary>
    Private Sub ProcAddAction()
        Try
            Dim objValue As Object
            objValue = FnRetValues()
            If objValue <> "-1" Then
                FnShowMsgPage(ToolTxt.Value.Trim(), False)
            Else
                If IsChildPage = False Then
                    FnClearParentFrmCtls()
                End If
                FnClearCtls()
                FnRetriveFromDs()
                HdnDynTlBrChange.Value = ToolTxt.Value & "#" & HdnDynTlBrChange.Value
                ViewState("ClrKeyFlds") = False
                ViewState("ClrNonKeyFlds") = True

                FnShowNonKeyFlds(True, True)
                FnEnableBtnCtls(True)
            End If
        Catch ex As Exception
            Throw
        End Try
    End Sub
#End Region

#End Region

#Region "Page Modes"
#Region "Process Mainpage Modes"

#Region "MainPage PageOpen Action"
    ''' <summary>
    ''' Opening from the main page stops early, with DoLdCMenu set to "N", when FnRetValues does not
    ''' return "-1". Otherwise it sets DoLdCMenu to "Y" and then runs storage setup, session setup
    ''' and the view-mode setup in that order.
    ''' </summary>
    Private Sub ProcMainPgOpenAction()
        Try
            Dim strUrlMenuId As String
            Dim strUrlScrId As String
            Dim strUrlAcr As String
            Dim strUrlMenuPath As String
            Dim objValue As Object

            '   Get the Menu id, Screen id, Menu path and Access rights from the Url Query String
            strUrlMenuId = FnRetPageHdnVal(HdnPageQryStrVal.Value, 1)
            strUrlScrId = FnRetPageHdnVal(HdnPageQryStrVal.Value, 2)
            strUrlMenuPath = FnRetPageHdnVal(HdnPageQryStrVal.Value, 3)
            strUrlAcr = FnRetPageHdnVal(HdnPageQryStrVal.Value, 4)


            '   Check whether the record is present in the Child Grid
            objValue = FnRetValues()

            If objValue <> "-1" Then
                FnShowMsgPage(ToolTxt.Value.Trim(), False)
                Me.ViewState("DoLdCMenu") = "N"
                Exit Sub
            End If

            '   Assign Entity cols into storage
            AsgnEntColintoStorage()
            '   Assign DS into session.
            AsgnDsfldsintoSession()

            Me.ViewState("DoLdCMenu") = "Y"

            '   Call view Page Openaction.
            ProcViewPgOpenAction()

        Catch ex As Exception
            Throw
        End Try
    End Sub
#End Region

#Region "Process ViewPage Action"
    ''' <summary>
    ''' Puts the page in read-only view mode. ToolTxt must be set to "V" first, because both the
    ''' toolbar string built here ("V#" plus the previous value) and the later mode checks depend on
    ''' it. All input and sub-controls are disabled, while the button controls stay enabled.
    ''' </summary>
    Private Sub ProcViewPgOpenAction()
        Try

            ToolTxt.Value = "V"

            ' Call Change To Pre Tb Action
            FnChangeToPreTBAction()

            '   Retrieve the values from the dataset on to the screen.
            FnRetriveFromDs()
            HdnDynTlBrChange.Value = ToolTxt.Value & "#" & HdnDynTlBrChange.Value
            ViewState("ClrKeyFlds") = False
            ViewState("ClrNonKeyFlds") = False
            FnShowNonKeyFlds(True, False)

            FnEnableCtls(False)
            FnEnableSubCtls(False)

            FnEnableBtnCtls(True)
            ' The focus script is registered under the "focus" key, so ProcClearAction will not
            ' override it during the same request.
            SetFocus("txtGetIt")
        Catch ex As Exception
            Throw
        End Try
    End Sub
#End Region

#Region "Process Change To Pre Td Action"
    ' Name        : FnChangeToPreTBAction
    ' Arguments   : Nothing
    ' Returns     : Nothing
    ' Job         : fn to change the toolbar buttons to pre.
    ' Change      : Put the scrtype in the hdn field to show only view in postback cases including edit.
    '               ScrType previously was being stored in ViewState.
    Private Sub FnChangeToPreTBAction()
        Try
            Dim strScript As String
            Dim ScrType As String
            ' A ScrType already saved in ViewState takes precedence. Otherwise blnHasChildPage
            ' decides between "Y" and "N".
            If Me.ViewState("ScrType") <> Nothing Then
                ScrType = CType(Me.ViewState("ScrType"), String)
            Else
                If blnHasChildPage Then
                    ScrType = "Y"
                Else
                    ScrType = "N"
                End If
            End If
            ' The value is also kept in HdnScrType so it is still available on later postbacks,
            ' including edit.
            HdnScrType.Value = Trim(ScrType)
            ' The client toolbar object is rebuilt and its buttons are changed for the chosen
            ' screen type when the page loads.
            strScript = "<SCRIPT language='javascript'>objTB.Build('" & Trim(ScrType) & "');objTB.fnChangeTBBtn('" & Trim(ScrType) & "');</SCRIPT>"
            RegisterStartupScript("ChangeToPreTBAction", strScript)
        Catch ex As Exception
            Throw
        End Try

    End Sub
#End Region

#End Region

#Region "Process Setfocus"
    Private Sub SetFocus(ByVal ctrl As String)
        Try
            Dim strScript As String
            ' The generated script moves focus to the element only when it is not disabled.
            strScript = "<SCRIPT language='javascript'>if (document.getElementById('" + ctrl + "').disabled == false){document.getElementById('" + ctrl + "').focus()};</SCRIPT>"
            RegisterStartupScript("focus", strScript)
        Catch ex As Exception
            Throw
        End Try
    End Sub
#End Region

#End Region

#Region "Process Register Startup ScriptonLoad"
    ''' <summary>
    ''' Wraps the given script text in a script block. Postback calls use the key "DefaultOMTask"
    ''' and other calls use "OMTask", so one of each can be registered in the same response; the
    ''' page ignores a second registration under a key it already holds.
    ''' </summary>
    Private Sub ProcRegStartOMTask(ByVal strTaskGroup As String, Optional ByVal IsFromPB As Boolean = False)
        Try
            Dim strScript As String
            strScript = "<SCRIPT language='javascript'>" + strTaskGroup + "</SCRIPT>"
            If IsFromPB = False Then
                RegisterStartupScript("OMTask", strScript)
            Else
                RegisterStartupScript("DefaultOMTask", strScript)
            End If
        Catch ex As Exception
            Throw
        End Try
    End Sub
#End Region

#Region "Process OM Dataset to Clear fields and focus controls"
    ''' <summary>
    ''' Blanks the seven control-state columns of every TBLOMTASK row in place. The rows themselves
    ''' are kept, so the row count is unchanged and the caller's dataset holds the blanked values.
    ''' </summary>
    Private Sub ProcClearOMTaskDS(ByRef dsFlds As DataSet)
        Try
            Dim intOMRowCount As Integer

            For intOMRowCount = 0 To dsFlds.Tables("TBLOMTASK").Rows.Count - 1
                Dim rowOMTASK As DataRow
                rowOMTASK = dsFlds.Tables("TBLOMTASK").Rows(intOMRowCount)

                rowOMTASK("CTLID") = ""
                rowOMTASK("ENABLE") = ""
                rowOMTASK("VISIBLE") = ""
                rowOMTASK("READONLY") = ""
                rowOMTASK("ROWHIDE") = ""
                rowOMTASK("CLEARCTL") = ""
                rowOMTASK("FOCUSTOCTRL") = ""
                rowOMTASK = Nothing
            Next
        Catch ex As Exception
            Throw
        End Try
    End Sub
#End Region

#Region "Process Assignment of Page Caption to controls"
    ''' <summary>
    ''' Copies caption values from the data view into the matching PageCtlCaption nodes of the XML
    ''' document.
    ''' </summary>
    Private Sub ProcAsgnCaptn(ByRef xmlDoc As XmlDocument, ByVal DView As DataView)
        Try
            Dim intViewCounter As Integer
            Dim xmlNdLstCaptn As XmlNodeList
            Dim xmlNdCaptn As XmlNode
            Dim strXmlCtlName As String
            Dim Prefix As String = FnRetPageHdnVal(HdnPageQryStrVal.Value, 1)
            For intViewCounter = 0 To DView.Count - 1
                ' Mid is 1-based, so it skips the menu-id prefix plus one separator character. For
                ' example, prefix "M01" (length 3) and Name "M01_BrID" give Mid(Name, 5) = "BrID".
                ' The XPath then finds the Table node whose PageCtlName is "BrID".
                strXmlCtlName = "DETAIL/Table[PageCtlName='" & Mid(DView.Item(intViewCounter)("Name"), Prefix.Length + 2) & "']/PageCtlName"
                xmlNdCaptn = xmlDoc.SelectSingleNode(strXmlCtlName)
                If Not IsNothing(xmlNdCaptn) Then
                    xmlNdLstCaptn = xmlNdCaptn.ParentNode.SelectNodes("PageCtlCaption")
                    ' Only the first PageCtlCaption under the matched node is updated, and names
                    ' with no matching node are skipped.
                    If xmlNdLstCaptn.Count > 0 Then
                        xmlNdLstCaptn.Item(0).InnerText = DView.Item(intViewCounter)("Value")
                    End If
                End If
            Next
        Catch ex As Exception
            Throw
        End Try
    End Sub

#End Region

#Region "Process Child Menu"
    ''' <summary>
    ''' Builds nested menu XML from the dataset returned by FnGetChildMnuDetl and binds it to Xml2.
    ''' The first call argument joins the user id, the screen id and a timestamp.
    ''' </summary>
    Private Sub ProcChildMenu(ByVal StrToolTxt As String)

        '    Function/Sub Name          : ProcChildMenu
        '    Input Parameters           : StrToolTxt
        '    Output Parameters          : 
        '    Description                : To obtain Tool Ids and Tool Titles
        Try
            Dim transmnudset As New DataSet
            Dim mnudatarelation As DataRelation
            Dim maxrow As Integer
            Dim count As Integer
            Dim StrMenuId As String
            Dim strMenuItemXml As String
            Dim xmldoc As New System.Xml.XmlDocument

            ' An MID query-string value takes precedence over the menu id stored in the hidden
            ' field.
            If Request.QueryString("MID") <> "" Then
                StrMenuId = Request.QueryString("MID")
            Else
                StrMenuId = FnRetPageHdnVal(HdnPageQryStrVal.Value, 1)
            End If

            transmnudset = ObjOmMgr.FnGetChildMnuDetl(Session("evUsrId") + FnRetPageHdnVal(HdnPageQryStrVal.Value, 2) + FnDateTimeStamp(Global_asax.DateFormat), StrToolTxt, Session("evUsrId"), StrMenuId, Session("evJobRole"))


            ' to generate relationship between menu and tools
            transmnudset.DataSetName = "menubars"

            If transmnudset.Tables.Count > 0 Then
                transmnudset.Tables(0).TableName = "menus"

                ' A first column named "Exit" in the first table, or a second table with no rows,
                ' hides the menu and ends processing.
                If transmnudset.Tables(0).Columns(0).ColumnName = "Exit" Then
                    Xml2.Visible = False
                    Exit Sub
                End If
            End If

            If transmnudset.Tables.Count > 1 Then

                If transmnudset.Tables(1).Rows.Count = 0 Then
                    Xml2.Visible = False
                    Exit Sub
                Else
                    transmnudset.Tables(1).TableName = "items"

                    ' Nests rows of the second table under their menu by matching the first
                    ' columns of the two tables.
                    mnudatarelation = New DataRelation("items", transmnudset.Tables(0).Columns(0), transmnudset.Tables(1).Columns(0), True)
                    transmnudset.Relations.Add(mnudatarelation)
                    mnudatarelation.Nested = True
                End If
            End If

            maxrow = transmnudset.Tables.Count - 1


            ' Each further table is renamed itemsN and nested under the previous one, joining that
            ' table's second column to the next table's first column. For example, with three
            ' tables you get menus, items1 and items2, with items2 nested inside items1.
            For count = 1 To maxrow
                transmnudset.Tables(count).TableName = "items" & count

                If count + 1 <= transmnudset.Tables.Count - 1 Then
                    mnudatarelation = New DataRelation("items" & count, transmnudset.Tables(count).Columns(1), transmnudset.Tables(count + 1).Columns(0), True)
                    transmnudset.Relations.Add(mnudatarelation)
                    mnudatarelation.Nested = True
                End If
            Next count

            strMenuItemXml = transmnudset.GetXml

            ' The numbered element names are turned back into a uniform <items> tag at every
            ' depth. Because each match includes ">", "<items1>" does not match "<items10>".
            If transmnudset.Tables.Count > 1 Then
                maxrow = transmnudset.Tables.Count - 1
                For count = 1 To maxrow
                    strMenuItemXml = Replace(strMenuItemXml, "<items" & count & ">", "<items>")
                    strMenuItemXml = Replace(strMenuItemXml, "</items" & count & ">", "</items>")
                Next
            End If

            ' With no tables, Xml2 is left exactly as it was.
            If transmnudset.Tables.Count > 0 Then
                xmldoc.LoadXml(strMenuItemXml)

                Xml2.Document = xmldoc
                Xml2.Visible = True
            End If
        Catch ex As Exception
            Throw
        End Try
    End Sub
#End Region

#Region "Process Generating a Report"
    Private Sub ProcGenerateRpt(ByVal StrReportPath As String)
        Try
            Dim strScript As String
            ' Backslashes are doubled because the path is placed inside a single-quoted JavaScript
            ' string. For example, C:\r\a.pdf is written as C:\\r\\a.pdf so the browser opens
            ' C:\r\a.pdf.
            StrReportPath = StrReportPath.Replace("\", "\\")
            strScript = "<script language='javascript'>window.open('" + StrReportPath + "','OpenReport','width=450,height=400,menubar=yes,resizable=yes,status=no,location=no,titlebar=no,scrollbars=yes,modal=yes')</script>"
            RegisterStartupScript("OpenReport", strScript)
        Catch ex As Exception
            Throw
        End Try
    End Sub
#End Region

#Region "Process Assignment of Page Values to page Caption"
    ''' <summary>
    ''' Sets each label's text through FnAsgnCaptn. Each call passes the XML document, an English
    ''' default caption, a short control key, and the resource entry whose name is the menu id, an
    ''' underscore and that key (for example "M01_BrID").
    ''' </summary>
    Private Sub ProcAsgnValToCaptn(ByRef xmlDoc As XmlDocument)
        Dim MenuId As String
        Try

            MenuId = FnRetPageHdnVal(HdnPageQryStrVal.Value, 1)
            LTXTPGCaption.Text = FnAsgnCaptn(xmlDoc, "Internal Account Transaction", "PGCaption", objTdll.FNReadResource(MenuId & "_PGCaption", strlang, "CAPTION"))
            LTXTBrID.Text = FnAsgnCaptn(xmlDoc, "Branch ID", "BrID", objTdll.FNReadResource(MenuId & "_BrID", strlang, "CAPTION"))
            LCBOCyID.Text = FnAsgnCaptn(xmlDoc, "Currency ID", "CyID", objTdll.FNReadResource(MenuId & "_CyID", strlang, "CAPTION"))
            LTTNInsGrpID.Text = FnAsgnCaptn(xmlDoc, "Transactions ID", "InsGrpID", objTdll.FNReadResource(MenuId & "_InsGrpID", strlang, "CAPTION"))
            LTXTAcctID.Text = FnAsgnCaptn(xmlDoc, "Account ID", "AcctID", objTdll.FNReadResource(MenuId & "_AcctID", strlang, "CAPTION"))
            LTXTOprID.Text = FnAsgnCaptn(xmlDoc, "Business Operation", "OprID", objTdll.FNReadResource(MenuId & "_OprID", strlang, "CAPTION"))
            LLBLBusnDt.Text = FnAsgnCaptn(xmlDoc, "Business Date", "BusnDt", objTdll.FNReadResource(MenuId & "_BusnDt", strlang, "CAPTION"))
            LCHKCHKForIDH.Text = FnAsgnCaptn(xmlDoc, "Fetch Transactions", "CHKForIDH", objTdll.FNReadResource(MenuId & "_CHKForIDH", strlang, "CAPTION"))

            LTXTDepreAmt.Text = FnAsgnCaptn(xmlDoc, "Commission Amount", "DepreAmt", objTdll.FNReadResource(MenuId & "_DepreAmt", strlang, "CAPTION"))
            LTXTBRSPrdId.Text = FnAsgnCaptn(xmlDoc, "Payable At", "BRSPrdId", objTdll.FNReadResource(MenuId & "_BRSPrdId", strlang, "CAPTION"))
            LTXTBRSAcctID.Text = FnAsgnCaptn(xmlDoc, "Instrument Amount", "BRSAcctID", objTdll.FNReadResource(MenuId & "_BRSAcctID", strlang, "CAPTION"))
            LTTDInstrDt_TEXT.Text = FnAsgnCaptn(xmlDoc, "Instrument Date", "InstrDt", objTdll.FNReadResource(MenuId & "_InstrDt", strlang, "CAPTION"))
            LTXTCheqNo.Text = FnAsgnCaptn(xmlDoc, "Instrument No", "CheqNo", objTdll.FNReadResource(MenuId & "_CheqNo", strlang, "CAPTION"))
            LTXTDistTo.Text = FnAsgnCaptn(xmlDoc, "Favouring", "DistTo", objTdll.FNReadResource(MenuId & "_DistTo", strlang, "CAPTION"))
            LblNoOfDD.Text = FnAsgnCaptn(xmlDoc, "No. Of DDs", "NoOfDD", objTdll.FNReadResource(MenuId & "_NoOfDD", strlang, "CAPTION"))
        Catch ex As Exception
            Throw
        End Try
    End Sub
#End Region

    '--------------------------------------Controls for OM UI Communication----------------------------------------'
#Region "Controls for OM UI Communication "

#Region " Web Form Designer Generated Code "

#End Region

#End Region

End Class
