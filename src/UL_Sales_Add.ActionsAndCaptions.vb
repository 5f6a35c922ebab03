' Runs the page's toolbar actions (cancel, clear, edit, add, open and view), builds client scripts
' for the toolbar, focus, tasks and reports, and fills captions and the child menu. Edit, add and
' main-page open go ahead only when FnRetValues returns "-1"; otherwise they show a message page
' built from ToolTxt. Actions record their clearing scope in ViewState("ClrKeyFlds") and
' ViewState("ClrNonKeyFlds"), and a later ProcClearAction reads those flags. Scripts are queued
' with RegisterStartupScript under fixed keys such as "focus". Every method rethrows any exception
' unchanged.
Imports System.Data
Imports System.Web
Imports System.Web.Services
Imports WELNONOFRW.FRW.TTDeveloper
Partial Public Class UL_Sales_Add
    Inherits System.Web.UI.Page

    ''' <summary>
    ''' Returns the page to an empty state. It blanks the record status labels and their matching
    ''' ev* column values, hides the menu, and sets both clear flags so the next clear wipes key and
    ''' non-key fields alike.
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
            ' The session key is the screen id (segment 2 of the hidden query value) plus
            ' "PrntTlBarAXN". Setting it to Nothing drops the parent toolbar action stored for
            ' this screen.
            Session(FnRetPageHdnVal(HdnPageQryStrVal.Value, 2) & "PrntTlBarAXN") = Nothing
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
    ''' Clears only what the last action allowed through the two ViewState flags. Edit and view set
    ''' both flags to False, so a clear after them leaves the fields alone. Add sets only the
    ''' non-key flag, so key fields survive.
    ''' </summary>
    Private Sub ProcClearAction()
        Try
            If ViewState("ClrKeyFlds") = True Then
                FnClearKeyCtls()
                If IsChildPage = False Then
                    FnClearParentFrmKeyCtls()
                End If
                ' A focus script that is already registered, such as one from SetFocus, is left in
                ' place instead of moving focus to the first key control.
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
            ' The dataset is cleared whatever the flags say.
            FnClearDataset()
        Catch
            Throw
        End Try
    End Sub
    ''' <summary>
    ''' Loads the current record into the controls for editing and marks the toolbar state by
    ''' prepending the action letter to HDNDynTlBrChange.
    ''' </summary>
    Private Sub ProcEditAction()
        Try
            Dim ReadTrnvalue As Object
            ReadTrnvalue = FnRetValues()
            If ReadTrnvalue <> "-1" Then
                FnShowMsgPage(ToolTxt.Value.Trim, False)
                Exit Sub
            End If
            FnRetriveFromDs()
            ' A modified record adds the "D|Y:" marker. With ToolTxt "E" and an old value "abc",
            ' the result is "E#D|Y:abc"; otherwise it is "E#abc".
            If FnRtnColValue("evRecModifiedStatus") = "Y" Then
                HDNDynTlBrChange.Value = ToolTxt.Value & "#D|Y:" & HDNDynTlBrChange.Value
            Else
                HDNDynTlBrChange.Value = ToolTxt.Value & "#" & HDNDynTlBrChange.Value
            End If
            ViewState("ClrKeyFlds") = False
            ViewState("ClrNonKeyFlds") = False
            FnShowNonKeyFlds(True, True)
            FnEnableBtnCtls(True)
            ' HDNDisableAll "Y" disables input and sub controls after the buttons have been
            ' enabled, so the record can be seen but not changed.
            If HDNDisableAll.Value = "Y" Then
                FnEnableCtls(False)
                FnEnableSubCtls(False)
            End If
        Catch
            Throw
        End Try
    End Sub
    ''' <summary>
    ''' Controls are cleared before FnRetriveFromDs, so only the values the dataset supplies end up
    ''' on screen.
    ''' </summary>
    Private Sub ProcAddAction()
        Try
            Dim ReadTrnvalue As Object
            ReadTrnvalue = FnRetValues()
            If ReadTrnvalue <> "-1" Then
                FnShowMsgPage(ToolTxt.Value.Trim, False)
                Exit Sub
            End If
            If Not IsChildPage Then
                FnClearParentFrmCtls()
            End If
            FnClearCtls()
            FnRetriveFromDs()
            HDNDynTlBrChange.Value = ToolTxt.Value & "#" & HDNDynTlBrChange.Value
            ' Key fields are kept and non-key fields are cleared by a later ProcClearAction.
            ViewState("ClrKeyFlds") = False
            ViewState("ClrNonKeyFlds") = True
            FnShowNonKeyFlds(True, True)
            FnEnableBtnCtls(True)
        Catch
            Throw
        End Try
    End Sub
    ''' <summary>
    ''' On success, copies entity columns and dataset fields into storage, sets DoLdCMenu to "Y" and
    ''' goes on into view mode. On failure, DoLdCMenu becomes "N".
    ''' </summary>
    Private Sub ProcMainPgOpenAction()
        Try
            Dim StrMenuId, StrScrId, StrMenuPath, StrAcr As String
            Dim ReadTrnvalue As Object
            StrMenuId = FnRetPageHdnVal(HdnPageQryStrVal.Value, 1)
            StrScrId = FnRetPageHdnVal(HdnPageQryStrVal.Value, 2)
            StrMenuPath = FnRetPageHdnVal(HdnPageQryStrVal.Value, 3)
            StrAcr = FnRetPageHdnVal(HdnPageQryStrVal.Value, 4)
            ReadTrnvalue = FnRetValues()
            If ReadTrnvalue <> "-1" Then
                FnShowMsgPage(ToolTxt.Value.Trim, False)
                ViewState("DoLdCMenu") = "N"
                Exit Sub
            Else
                AsgnEntColintoStorage()
                AsgnDsfldsintoSession()
                ViewState("DoLdCMenu") = "Y"
                Call ProcViewPgOpenAction()
            End If
        Catch
            Throw
        End Try
    End Sub
    ''' <summary>
    ''' Forces ToolTxt to "V" before the toolbar script and the HDNDynTlBrChange prefix are built,
    ''' so the prefix becomes "V#". Fields are shown but disabled, and the buttons stay enabled.
    ''' </summary>
    Private Sub ProcViewPgOpenAction()
        Try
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
            ' Focus goes to txtGetIt through the "focus" key, which stops ProcClearAction from
            ' registering its own focus script on the same request.
            SetFocus("txtGetIt")
        Catch
            Throw
        End Try
    End Sub
    ''' <summary>
    ''' Picks the screen type, stores it in HdnScrType and passes it to the client objTB.Build and
    ''' objTB.fnChangeTBBtn calls.
    ''' </summary>
    Private Sub FnChangeToPreTBAction()
        Try
            Dim StrRegPreTB, strScrType As String
            If ViewState("ScrType") <> Nothing Then
                strScrType = ViewState("ScrType")
            Else
                ' When no type is stored in ViewState, a page with a child page gets "Y" and any
                ' other page gets "N".
                If blnHasChildPage Then
                    strScrType = "Y"
                Else
                    strScrType = "N"
                End If
            End If
            HdnScrType.Value = Trim(strScrType)
            StrRegPreTB = "<SCRIPT language='javascript'>objTB.Build('" & Trim(strScrType) & "');" & _
                          "objTB.fnChangeTBBtn('" & Trim(strScrType) & "');" & _
                          "</SCRIPT>"
            RegisterStartupScript("ChangeToPreTBAction", StrRegPreTB)
        Catch
            Throw
        End Try
    End Sub
    ''' <summary>
    ''' The client script focuses the element only when it is not disabled. The ctrl id is inserted
    ''' into both getElementById calls.
    ''' </summary>
    Private Sub SetFocus(ByVal ctrl As String)
        Try
            Dim StrshowFocus As String
            StrshowFocus = "<SCRIPT language='javascript'>" & _
                            "if (document.getElementById('" & ctrl & "').disabled == false)" & _
                            "{document.getElementById('" & ctrl & "').focus()};</SCRIPT>"
            RegisterStartupScript("focus", StrshowFocus)
        Catch
            Throw
        End Try
    End Sub
    ''' <summary>
    ''' Wraps the caller's script text in a script tag. IsFromPB picks the key, "DefaultOMTask" or
    ''' "OMTask", so one render can hold one script of each kind.
    ''' </summary>
    Private Sub ProcRegStartOMTask(ByVal strTaskGroup As String, Optional ByVal IsFromPB As Boolean = False)
        Try
            Dim StrshowScript As String
            StrshowScript = "<SCRIPT language='javascript'>" & strTaskGroup & "</SCRIPT>"
            If IsFromPB = False Then
                RegisterStartupScript("OMTask", StrshowScript)
            Else
                RegisterStartupScript("DefaultOMTask", StrshowScript)
            End If
        Catch
            Throw
        End Try
    End Sub
    ''' <summary>
    ''' Blanks the seven control-setting columns of every row in TBLOMTASK but keeps the rows
    ''' themselves. An empty table gives a count of -1, so the loop is skipped.
    ''' </summary>
    Private Sub ProcClearOMTaskDS(ByRef dsFlds As DataSet)
        Try
            Dim i, count As Integer
            Dim dr As DataRow
            count = dsFlds.Tables("TBLOMTASK").Rows.Count - 1
            For i = 0 To count
                dr = dsFlds.Tables("TBLOMTASK").Rows(i)
                dr("CTLID") = ""
                dr("ENABLE") = ""
                dr("VISIBLE") = ""
                dr("READONLY") = ""
                dr("ROWHIDE") = ""
                dr("CLEARCTL") = ""
                dr("FOCUSTOCTRL") = ""
                dr = Nothing
            Next i
        Catch
            Throw
        End Try
    End Sub
    ''' <summary>
    ''' For each DataView row, finds the DETAIL/Table entry whose PageCtlName matches the row's Name
    ''' without its prefix, then writes the row's Value into that entry's first PageCtlCaption. Rows
    ''' with no matching entry or no caption node are skipped.
    ''' </summary>
    Private Sub ProcAsgnCaptn(ByRef xmlDoc As System.Xml.XmlDocument, ByVal DView As System.Data.DataView)
        Dim StrPrefix As String = FnRetPageHdnVal(HdnPageQryStrVal.Value, 1)
        Try
            Dim i As Integer
            Dim key As String
            Dim ctlcaption As System.Xml.XmlNodeList
            Dim ctlval As System.Xml.XmlNode
            For i = 0 To DView.Count - 1
                ' Mid starts at StrPrefix.Length + 2, dropping that prefix plus one separator;
                ' with a 3-character prefix, "ABC_BrID" gives "BrID".
                key = "DETAIL/Table[PageCtlName='" & Mid(DView(i)("Name"), StrPrefix.Length + 2) & "']/PageCtlName"
                ctlval = xmlDoc.SelectSingleNode(key)
                If Not IsNothing(ctlval) Then
                    ctlcaption = ctlval.ParentNode.SelectNodes("PageCtlCaption")
                    If ctlcaption.Count > 0 Then ctlcaption.Item(0).InnerText = DView(i)("Value")
                End If
            Next
        Catch
            Throw
        End Try
    End Sub
    Private Sub ProcChildMenu(ByVal StrToolTxt As String)
        Dim DtRel As System.Data.DataRelation
        Try
            Dim dsMenu As System.Data.DataSet = New DataSet
            Dim tblCount As Integer
            Dim i As Integer
            Dim strMenuId, strReadMsg As String
            Dim xmlDoc As System.Xml.XmlDocument = New System.Xml.XmlDocument()

            ' The MID query string takes priority over segment 1 of the hidden query value.
            If Request.QueryString("MID") <> "" Then
                strMenuId = Request.QueryString("MID")
            Else
                strMenuId = FnRetPageHdnVal(HdnPageQryStrVal.Value, 1)
            End If
            ' The first argument joins the user id, the screen id and a timestamp in
            ' Global_asax.DateFormat.
            dsMenu = ObjOmMgr.FnGetChildMnuDetl(Session("evUsrId") + FnRetPageHdnVal(HdnPageQryStrVal.Value, 2) + FnDateTimeStamp(Global_asax.DateFormat), StrToolTxt, Session("evUsrId"), strMenuId, Session("evJobRole"))
            dsMenu.DataSetName = "menubars"
            If dsMenu.Tables.Count > 0 Then
                dsMenu.Tables(0).TableName = "menus"
                ' A first table whose first column is named "Exit", or a second table with no
                ' rows, hides the menu and stops.
                If dsMenu.Tables(0).Columns(0).ColumnName = "Exit" Then
                    Xml2.Visible = False
                    Return
                End If
            End If
            If dsMenu.Tables.Count > 1 Then
                If dsMenu.Tables(1).Rows.Count = 0 Then
                    Xml2.Visible = False
                    Return
                End If
                dsMenu.Tables(1).TableName = "items"
                ' The first level links column 0 of "menus" to column 0 of the second table.
                ' Deeper levels link column 1 of table i to column 0 of table i+1.
                DtRel = New DataRelation("items", dsMenu.Tables(0).Columns(0), dsMenu.Tables(1).Columns(0), True)
                dsMenu.Relations.Add(DtRel)
                DtRel.Nested = True
            End If
            tblCount = dsMenu.Tables.Count - 1
            ' The loop renames tables 1 and up to items1, items2 and so on, and creates "items1",
            ' "items2" and so on for each further level. It runs only with two or more tables, and
            ' in that case DtRel was set above.
            For i = 1 To tblCount
                DtRel.Nested = False
                dsMenu.Tables(i).TableName = "items" & i.ToString
                DtRel.Nested = True
                If i + 1 <= dsMenu.Tables.Count - 1 Then
                    DtRel = New DataRelation("items" & i, dsMenu.Tables(i).Columns(1), dsMenu.Tables(i + 1).Columns(0), True)
                    dsMenu.Relations.Add(DtRel)
                    DtRel.Nested = True
                End If
            Next
            ' GetXml nests each child table inside its parent because the relations are nested.
            ' The replacements then rename every itemsN tag to "items", so menus, items1 and
            ' items2 all come out as <menus>…<items>…<items>.
            strReadMsg = dsMenu.GetXml
            If dsMenu.Tables.Count > 1 Then
                tblCount = dsMenu.Tables.Count - 1
                For i = 1 To tblCount
                    strReadMsg = Replace(strReadMsg, "<items" & i & ">", "<items>")

                    strReadMsg = Replace(strReadMsg, "</items" & i & ">", "</items>")
                Next
            End If
            ' With no tables, the Xml2 control keeps its earlier document and visibility.
            If dsMenu.Tables.Count > 0 Then
                xmlDoc.LoadXml(strReadMsg)
                Xml2.Document = xmlDoc
                Xml2.Visible = True
            End If
        Catch
            Throw
        End Try
    End Sub
    Private Sub ProcGenerateRpt(ByVal StrReportPath As String)
        Try
            ' Backslashes are doubled so the path stays intact inside the single-quoted JavaScript
            ' literal. For example, "C:\r\a.pdf" becomes "C:\\r\\a.pdf".
            StrReportPath = StrReportPath.Replace("\", "\\")
            ' The fixed window name "OpenReport" lets later reports load into the same browser
            ' window.
            Dim strOpenWindowScript As String = "<script language='javascript'>" & _
                                                "window.open('" & StrReportPath & "','OpenReport','width=450,height=400,menubar=yes,resizable=yes,status=no,location=no,titlebar=no,scrollbars=yes,modal=yes')" & _
                                                "</script>"
            RegisterStartupScript("OpenReport", strOpenWindowScript)
        Catch
            Throw
        End Try
    End Sub
    ''' <summary>
    ''' Sets each label's text through FnAsgnCaptn, passing the caption document, an English
    ''' fallback, the control key and a resource lookup.
    ''' </summary>
    Private Sub ProcAsgnValToCaptn(ByRef xmlDoc As System.Xml.XmlDocument)
        Try
            Dim strMenuId As String
            strMenuId = FnRetPageHdnVal(HdnPageQryStrVal.Value, 1)
            ' Each label passes an English default, its control key and the resource named menu
            ' id, "_" and that key in language strlang.
            LTXTPGCaption.Text = FnAsgnCaptn(xmlDoc, "Internal Account Transaction", "PGCaption", objTdll.FNReadResource(strMenuId & "_PGCaption", strlang, "CAPTION"))
            LTXTBrID.Text = FnAsgnCaptn(xmlDoc, "Branch ID", "BrID", objTdll.FNReadResource(strMenuId & "_BrID", strlang, "CAPTION"))
            LCBOCyID.Text = FnAsgnCaptn(xmlDoc, "Currency ID", "CyID", objTdll.FNReadResource(strMenuId & "_CyID", strlang, "CAPTION"))
            LTTNInsGrpID.Text = FnAsgnCaptn(xmlDoc, "Transactions ID", "InsGrpID", objTdll.FNReadResource(strMenuId & "_InsGrpID", strlang, "CAPTION"))
            LTXTAcctID.Text = FnAsgnCaptn(xmlDoc, "Account ID", "AcctID", objTdll.FNReadResource(strMenuId & "_AcctID", strlang, "CAPTION"))
            LTXTOprID.Text = FnAsgnCaptn(xmlDoc, "Business Operation", "OprID", objTdll.FNReadResource(strMenuId & "_OprID", strlang, "CAPTION"))
            LLBLBusnDt.Text = FnAsgnCaptn(xmlDoc, "Business Date", "BusnDt", objTdll.FNReadResource(strMenuId & "_BusnDt", strlang, "CAPTION"))
            LCHKCHKForIDH.Text = FnAsgnCaptn(xmlDoc, "Fetch Transactions", "CHKForIDH", objTdll.FNReadResource(strMenuId & "_CHKForIDH", strlang, "CAPTION"))

        Catch
            Throw
        End Try
    End Sub
End Class
