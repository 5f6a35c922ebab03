' Handles the toolbar actions of a data-entry page: cancel, clear, add, edit, view and opening the
' main page, plus helpers that emit client startup scripts, build a child menu and fill captions.
' Add, Edit, Cancel and View set the ViewState flags ClrKeyFlds and ClrNonKeyFlds, and
' ProcClearAction reads them later to decide which fields to blank. Add, Edit and main-page open
' first call FnRetValues and go on only when it returns "-1"; otherwise they show a message page
' for the current ToolTxt value. Add, Edit and View put the current ToolTxt code at the front of
' HDNDynTlBrChange, so that field builds up a history of actions. Each Catch rethrows unchanged,
' so errors reach the caller.
Imports WELNONOFRW.FRW
Imports WELNONO.Global_asax
Imports OM_CustInfo
Imports DAL_CustInfo
Imports WELNONO.ParentMasterPage
Imports TTText.TextFunctions
Imports System.Xml

Partial Public Class UL_DSAgentCreation_Add
    Inherits System.Web.UI.Page

#Region " Web Form Designer Generated Code "

#End Region


#Region "Procedure Clear Action"
    ''' <summary>
    ''' Resets the page to its starting state: the status bar, the hidden row values, the child
    ''' menu, focus and task state, the controls and the dataset are all cleared, and the non-key
    ''' fields are hidden.
    ''' </summary>
    Private Sub ProcCancelAction()
        Try

            ' A child page has no parent frame controls, so the parent frame is cleared only on a
            ' top-level page.
            If (Not IsChildPage) Then
                FnClearParentFrmCtls()
                FnClearParentFrmKeyCtls()
            End If


            sbRecStatus.InnerText = ""
            sbRecModifiedStatus.InnerText = ""
            sbModifiedBy.InnerText = ""
            sbModifiedDate.InnerText = ""
            'Clear the Hdn table rowdata fields---------------------
            Call FnChangeColValues("evRecStatus", "", False)
            Call FnChangeColValues("evRecModifiedStatus", "", False)
            Call FnChangeColValues("evModifiedBy", "", False)
            Call FnChangeColValues("evModifiedDate", "", False)
            ' Hides the child menu that ProcChildMenu may have made visible.
            Xml2.Visible = False
            ' With both flags True, a later ProcClearAction blanks the key fields and the non-key
            ' fields.
            ViewState("ClrKeyFlds") = True
            ViewState("ClrNonKeyFlds") = True
            ViewState("FocusToCtrl") = Nothing
            ' The session key is screen ID (segment 2 of the hidden query value) followed by
            ' "PrntTlBarAXN", so each screen keeps its own toolbar action entry.
            Session(FnRetPageHdnVal(HdnPageQryStrVal.Value, 2) & "PrntTlBarAXN") = Nothing
            ViewState("OMTaskGroup") = Nothing
            Call FnChangeColValues("evTaskName", "", False)
            Call FnClearCtls()
            Call FnClearDataset()
            Call FnClearKeyCtls()
            ' Passes False as the first argument, where Edit, Add and View pass True.
            Call FnShowNonKeyFlds(False, True)
        Catch ex As Exception
            Throw
        End Try
    End Sub
    ''' <summary>
    ''' Clears only the field groups whose ViewState flags are True. After Add that means the
    ''' non-key fields only, after Cancel both groups, and after Edit or View neither, though the
    ''' dataset is still cleared.
    ''' </summary>
    Private Sub ProcClearAction()
        Try
            If (ViewState("ClrKeyFlds") = True) Then
                Call FnClearKeyCtls()
                If (Not IsChildPage) Then
                    Call FnClearParentFrmKeyCtls()
                End If


                ' ASP.NET keeps only the first startup script registered under a key, so focus
                ' moves to the first key control only if nothing has claimed the "focus" key yet.
                If Not IsStartupScriptRegistered("focus") Then
                    Call FnFocusToFirstKCtl()
                End If
            End If
            If (ViewState("ClrNonKeyFlds") = True) Then
                Call FnClearCtls()
                If (Not IsChildPage) Then
                    Call FnClearParentFrmCtls()
                End If
                If Not IsStartupScriptRegistered("focus") Then
                    Call FnFocusToFirstCtl()
                End If
            End If
            ' Runs whatever the flags are, so the cached dataset is always emptied.
            Call FnClearDataset()
        Catch ex As Exception
            Throw
        End Try
    End Sub

#End Region

#Region "Procedure Edit Action"
    ''' <summary>
    ''' Loads the record for editing once FnRetValues succeeds, records the edit in the toolbar
    ''' history and shows the non-key fields.
    ''' </summary>
    Private Sub ProcEditAction()
        Try
            Dim StrFlg As Object
            StrFlg = FnRetValues()
            ' "-1" is the success value. Any other value means the page shows a message and keeps
            ' its current state.
            If (StrFlg <> "-1") Then
                Call FnShowMsgPage(ToolTxt.Value.Trim, False)
                Exit Sub
            Else
                Call FnRetriveFromDs()

                'Add Hdntable
                If (FnRtnColValue("evRecModifiedStatus") = "Y") Then
                    ' When the record is marked modified, a "D|Y:" segment is added. For example,
                    ' ToolTxt "E" with history "A#" becomes "E#D|Y:A#". Without the mark it
                    ' becomes "E#A#".
                    HDNDynTlBrChange.Value = ToolTxt.Value & "#" & "D|" & "Y" & ":" & HDNDynTlBrChange.Value
                Else : HDNDynTlBrChange.Value = ToolTxt.Value & "#" & HDNDynTlBrChange.Value
                End If
                'End of Add Hdntable
                ViewState("ClrKeyFlds") = False
                ' Neither group is blanked on a later clear, so the edited values stay in place.
                ViewState("ClrNonKeyFlds") = False
                Call FnShowNonKeyFlds(True, True)
            End If
        Catch ex As Exception
            Throw
        End Try

    End Sub
#End Region

#Region " Procedure Add Action"

    ''' <summary>
    ''' Prepares the form for a new entry once FnRetValues succeeds: the non-key fields are emptied,
    ''' values are taken from the dataset, and the buttons are enabled.
    ''' </summary>
    Private Sub ProcAddAction()
        Try
            Dim StrFlg As Object
            StrFlg = FnRetValues()
            If (StrFlg <> "-1") Then
                Call FnShowMsgPage(ToolTxt.Value.Trim, False)
                Exit Sub
            End If

            If (Not IsChildPage) Then
                Call FnClearParentFrmCtls()
            End If

            ' The non-key controls are cleared before FnRetriveFromDs runs, so only values that it
            ' supplies stay in them.
            Call FnClearCtls()
            Call FnRetriveFromDs()

            'Add Hdntable
            HDNDynTlBrChange.Value = ToolTxt.Value & "#" & HDNDynTlBrChange.Value
            'End of Add Hdntable

            ViewState("ClrKeyFlds") = False
            ' A later clear keeps the key fields but blanks the non-key fields.
            ViewState("ClrNonKeyFlds") = True
            Call FnShowNonKeyFlds(True, True)
            Call FnEnableBtnCtls(True)
        Catch
            Throw
        End Try
    End Sub

#End Region

#Region "Procedure MainPage Open Action"
    ''' <summary>
    ''' Stores page data and then redirects to StrOpenPageName. The menu, screen, MPT and ACR values
    ''' are passed on from segments 1 to 4 of the hidden query value.
    ''' </summary>
    Private Sub ProcMainPgOpenAction()
        Try


            Dim StrMenuId As String
            StrMenuId = FnRetPageHdnVal(HdnPageQryStrVal.Value, 1)

            Dim StrScrId As String
            Dim StrMpt As String
            Dim StrAcr As String
            Dim ObjRetVal As Object
            StrScrId = FnRetPageHdnVal(HdnPageQryStrVal.Value, 2)
            StrMpt = FnRetPageHdnVal(HdnPageQryStrVal.Value, 3)
            StrAcr = FnRetPageHdnVal(HdnPageQryStrVal.Value, 4)
            ObjRetVal = FnRetValues()
            If (ObjRetVal <> "-1") Then
                Call FnShowMsgPage(ToolTxt.Value.Trim, False)
                ' DoLdCMenu records whether the child menu should load: "N" on failure, "Y" once
                ' the redirect is set up.
                ViewState("DoLdCMenu") = "N"
                Exit Sub
            End If

            ' The entity columns and dataset fields are stored first so the target page can read
            ' them after the redirect.
            AsgnEntColintoStorage()
            AsgnDsfldsintoSession()
            ViewState("DoLdCMenu") = "Y"
            If IsChildPage Then
                ' Passing False leaves the response open, so the rest of this request keeps
                ' running after the redirect is set. A child page also adds CHILD=YES.
                Response.Redirect(StrOpenPageName & "?ACR=" & StrAcr & "&MID=" & StrMenuId & "&SCR=" & StrScrId & "&MPT=" & StrMpt & "&SCRTYP=" & StrScrType & "&CHILD=YES", False)
            Else
                Response.Redirect(StrOpenPageName & "?ACR=" & StrAcr & "&MID=" & StrMenuId & "&SCR=" & StrScrId & "&MPT=" & StrMpt & "&SCRTYP=" & StrScrType, False)
            End If
        Catch ex As Exception
            Throw
        End Try
    End Sub
#End Region

#Region "Procedure ViewPgOpen Action"

    ''' <summary>
    ''' Opens the record read-only: the action code is forced to "V", the toolbar is rebuilt, the
    ''' controls and sub-controls are disabled while the buttons stay enabled, and focus goes to
    ''' txtGetIt.
    ''' </summary>
    Private Sub ProcViewPgOpenAction()
        Try

            ' Set before the history update below, so "V" is the code put at the front of
            ' HDNDynTlBrChange.
            ToolTxt.Value = "V"
            Call FnChangeToPreTBAction()
            Call FnRetriveFromDs()

            'Add Hdntable
            HDNDynTlBrChange.Value = ToolTxt.Value & "#" & HDNDynTlBrChange.Value
            'End of Add Hdntable

            ViewState("ClrKeyFlds") = False
            ViewState("ClrNonKeyFlds") = False
            ' The second argument is False here, where Add and Edit pass True.
            Call FnShowNonKeyFlds(True, False)
            Call FnEnableCtls(False)
            Call FnEnableSubCtls(False)
            Call FnEnableBtnCtls(True)
            SetFocus("txtGetIt")
        Catch ex As Exception
            Throw
        End Try
    End Sub

    ''' <summary>
    ''' Chooses the toolbar type and registers a script that rebuilds the client toolbar object with
    ''' it. HdnScrType keeps the same value for later postbacks.
    ''' </summary>
    Private Sub FnChangeToPreTBAction()
        Try
        Dim strScript As String
        Dim PreToolbar As String
        ' The late-bound comparison treats an empty string as equal to Nothing, so an empty
        ' ScrType also falls back to the child-page check: "Y" when blnHasChildPage is set, else
        ' "N".
        If (ViewState("ScrType") <> Nothing) Then
            PreToolbar = ViewState("ScrType")
        Else
            If blnHasChildPage = True Then
                PreToolbar = "Y"
            Else
                PreToolbar = "N"
            End If
        End If
        HdnScrType.Value = Trim(PreToolbar)
        strScript = "<SCRIPT language='javascript'>" & "objTB.Build('" & Trim(PreToolbar) & "');" & "objTB.fnChangeTBBtn('" & Trim(PreToolbar) & "');" & "</SCRIPT>"
        RegisterStartupScript("ChangeToPreTBAction", strScript)

        Catch ex As Exception

            Throw
        End Try
     End Sub

    Private Sub SetFocus(ByVal ctrl As String)
        Try
            Dim StrFocus As String
            ' The disabled check stops the browser from trying to focus a disabled control.
            StrFocus = "<SCRIPT language='javascript'>" & "if (document.getElementById('" & ctrl & "').disabled == false){" & "document.getElementById('" & ctrl & "').focus()};" & "</SCRIPT>"
            ' Registered under "focus", which ProcClearAction checks before setting focus itself.
            RegisterStartupScript("focus", StrFocus)
        Catch ex As Exception
            Throw
        End Try
    End Sub

    ''' <summary>
    ''' Wraps the given JavaScript text in script tags and registers it to run at page load.
    ''' </summary>
    Private Sub ProcRegStartOMTask(ByVal strTaskGroup As String, Optional ByVal IsFromPB As Boolean = False)
        Try

            Dim strjs As String = "<SCRIPT language='javascript'>" & strTaskGroup & "</SCRIPT>"


            ' The two keys differ, so a normal task script and a default one (IsFromPB) can both
            ' be registered in the same response.
            If Not IsFromPB Then
                RegisterStartupScript("OMTask", strjs)
            Else
                RegisterStartupScript("DefaultOMTask", strjs)

            End If


        Catch
            Throw
        End Try

    End Sub


    ''' <summary>
    ''' Blanks every control-setting column in each TBLOMTASK row. The rows stay in place and only
    ''' their values become empty. If the table is missing, the lookup returns Nothing and the loop
    ''' throws.
    ''' </summary>
    Private Sub ProcClearOMTaskDS(ByRef dsFlds As DataSet)
        Try
            Dim i As Integer
            Dim DrTmp As DataRow
            For i = 0 To dsFlds.Tables("TBLOMTASK").Rows.Count - 1

                DrTmp = dsFlds.Tables("TBLOMTASK").Rows(i)


                DrTmp("CTLID") = ""
                DrTmp("ENABLE") = ""
                DrTmp("VISIBLE") = ""
                DrTmp("READONLY") = ""
                DrTmp("ROWHIDE") = ""
                DrTmp("CLEARCTL") = ""
                DrTmp("FOCUSTOCTRL") = ""
                DrTmp = Nothing
            Next
        Catch

            Throw

        End Try
    End Sub


    ''' <summary>
    ''' Copies caption values from DView into the matching PageCtlCaption nodes of xmlDoc. Rows with
    ''' no matching control name are skipped.
    ''' </summary>
    Private Sub ProcAsgnCaptn(ByRef xmlDoc As XmlDocument, ByVal DView As DataView)
        Dim IDPrefix As String = FnRetPageHdnVal(HdnPageQryStrVal.Value, 1)
        Try
            Dim i As Integer
            Dim strFindString As String
            Dim NodeCaptn As XmlNodeList
            Dim itemNode As XmlNode
            For i = 0 To DView.Count - 1

                ' Mid is 1-based, so the menu ID prefix and one separator character are skipped.
                ' With prefix "M01" and Name "M01_AgentName", the start is 5 and the result is
                ' "AgentName".
                strFindString = "DETAIL/Table[PageCtlName='" & Mid(DView(i)("Name"), IDPrefix.Length + 2) & "']/PageCtlName"
                itemNode = xmlDoc.SelectSingleNode(strFindString)
                If Not IsNothing(itemNode) Then
                    NodeCaptn = itemNode.ParentNode.SelectNodes("PageCtlCaption")
                    ' Only the first PageCtlCaption under the matched Table node is overwritten.
                    If NodeCaptn.Count > 0 Then
                        NodeCaptn.Item(0).InnerText = DView(i)("Value")
                    End If
                End If
            Next

        Catch

            Throw

        End Try
    End Sub

#End Region

#Region " Class Specific Procedures "
    ''' <summary>
    ''' Builds nested menu XML from the datasets that FnGetChildMnuDetl returns and binds it to
    ''' Xml2. The menu is hidden when the data says "Exit" or has no items.
    ''' </summary>
    Private Sub ProcChildMenu(ByVal StrToolTxt As String)
        Try
            Dim objDs As New DataSet
            Dim objRel As DataRelation
            Dim NoOfTabls As Integer
            Dim j As Integer
            Dim StrMenuXml As String
            Dim MenuId As String
            Dim XmlMenuDoc As XmlDocument = New XmlDocument()
            ' A MID in the query string takes priority over segment 1 of the hidden value.
            If Request.QueryString("MID") <> "" Then
                MenuId = Request.QueryString("MID")
            Else : MenuId = FnRetPageHdnVal(HdnPageQryStrVal.Value, 1)
            End If
            ' The first argument is user ID, screen ID and a timestamp joined together.
            objDs = ObjOmMgr.FnGetChildMnuDetl(Session("evUsrId") + FnRetPageHdnVal(HdnPageQryStrVal.Value, 2) + FnDateTimeStamp(Global_asax.DateFormat), StrToolTxt, Session("evUsrId"), MenuId, Session("evJobRole"))

            objDs.DataSetName = "menubars"
            If (objDs.Tables.Count > 0) Then
                objDs.Tables(0).TableName = "menus"
                ' A first column named "Exit" means no menu is wanted, so the control is hidden
                ' and nothing is bound.
                If objDs.Tables(0).Columns(0).ColumnName = "Exit" Then
                    Xml2.Visible = False
                    Exit Sub
                End If
            End If
            If objDs.Tables.Count > 1 Then
                If objDs.Tables(1).Rows.Count = 0 Then
                    Xml2.Visible = False
                    Exit Sub
                End If
                objDs.Tables(1).TableName = "items"
                ' createConstraints is True, so duplicate parent keys or child rows with no parent
                ' make the relation throw. Nested makes GetXml write items inside their menu.
                objRel = New DataRelation("items", objDs.Tables(0).Columns(0), objDs.Tables(1).Columns(0), True)
                objDs.Relations.Add(objRel)
                objRel.Nested = True
            End If
            NoOfTabls = objDs.Tables.Count - 1
            For j = 1 To NoOfTabls
                ' Table 1 is renamed again here, from "items" to "items1", and the following
                ' tables become items2, items3 and so on.
                objDs.Tables(j).TableName = "items" & j
                If (j + 1) <= (objDs.Tables.Count - 1) Then
                    ' Each level links its second column to the first column of the next table,
                    ' giving one nested level per table.
                    objRel = New DataRelation("items" & j, objDs.Tables(j).Columns(1), objDs.Tables(j + 1).Columns(0), True)
                    objDs.Relations.Add(objRel)
                    objRel.Nested = True
                End If
            Next

            StrMenuXml = objDs.GetXml()
            If objDs.Tables.Count > 1 Then
                NoOfTabls = objDs.Tables.Count - 1
                For j = 1 To NoOfTabls
                    ' With three tables the XML nests menus, items1 and items2. The replacements
                    ' rename both item levels to "items", so every level uses the same element
                    ' name.
                    StrMenuXml = Replace(StrMenuXml, "<items" & j & ">", "<items>")
                    StrMenuXml = Replace(StrMenuXml, "</items" & j & ">", "</items>")
                Next
            End If

            ' With no tables, nothing is loaded and Xml2 keeps its current visibility.
            If objDs.Tables.Count > 0 Then
                XmlMenuDoc.LoadXml(StrMenuXml)
                Xml2.Document = XmlMenuDoc
                Xml2.Visible = True
            End If

        Catch
            Throw
        End Try
    End Sub
#End Region


#Region "Generate Report"

    ''' <summary>
    ''' Opens the report path in a popup window named OpenReport when the page loads.
    ''' </summary>
    Private Sub ProcGenerateRpt(ByVal StrReportPath As String)

        Try
            ' Backslashes are doubled so a Windows path survives inside the JavaScript string
            ' literal.
            StrReportPath = StrReportPath.Replace("\", "\\")
            Dim strjs As String = "<script language='javascript'>window.open('" & StrReportPath & "','OpenReport','width=450,height=400,menubar=yes,resizable=yes,status=no,location=no,titlebar=no,scrollbars=yes,modal=yes')</script>"
            RegisterStartupScript("OpenReport", strjs)
        Catch
            Throw
        End Try

    End Sub

#End Region


#Region "Assign values to Captions"
    ''' <summary>
    ''' Sets each label's text through FnAsgnCaptn. The arguments are a fixed default text, a
    ''' control key, and the resource entry named MenuId &amp; "_" &amp; that key in language
    ''' strlang.
    ''' </summary>
    Private Sub ProcAsgnValToCaptn(ByRef xmlDoc As XmlDocument)
        Try
            Dim MenuId As String = FnRetPageHdnVal(HdnPageQryStrVal.Value, 1)
            ' The control key and the resource suffix are the same for every label, so a new label
            ' needs both a key and a matching resource entry.
            LTXTPGCaption.Text = FnAsgnCaptn(xmlDoc, "Out Source Creation", "PGCaption", objTdll.FNReadResource(MenuId & "_PGCaption", strlang, "CAPTION"))
            LTXTAgentName.Text = FnAsgnCaptn(xmlDoc, "Name", "AgentName", objTdll.FNReadResource(MenuId & "_AgentName", strlang, "CAPTION"))
            LTXTBrID.Text = FnAsgnCaptn(xmlDoc, "Branch ID", "BrID", objTdll.FNReadResource(MenuId & "_BrID", strlang, "CAPTION"))
            LTXTTxnBrID.Text = FnAsgnCaptn(xmlDoc, "Txn Branch ID", "TxnBrID", objTdll.FNReadResource(MenuId & "_TxnBrID", strlang, "CAPTION"))
            LTXTTxnID.Text = FnAsgnCaptn(xmlDoc, "Txn ID", "TxnID", objTdll.FNReadResource(MenuId & "_TxnID", strlang, "CAPTION"))
            LTXTAgentID.Text = FnAsgnCaptn(xmlDoc, "ID", "AgentID", objTdll.FNReadResource(MenuId & "_AgentID", strlang, "CAPTION"))
            LTTDJoinDate_TEXT.Text = FnAsgnCaptn(xmlDoc, "Agreement Date", "JoinDate", objTdll.FNReadResource(MenuId & "_JoinDate", strlang, "CAPTION"))
            LTTDTxnDate_TEXT.Text = FnAsgnCaptn(xmlDoc, "Txn Date", "TxnDate", objTdll.FNReadResource(MenuId & "_TxnDate", strlang, "CAPTION"))
            LCBOAgentStatus.Text = FnAsgnCaptn(xmlDoc, "Status", "AgentStatus", objTdll.FNReadResource(MenuId & "_AgentStatus", strlang, "CAPTION"))
            LTXTTDSLimit.Text = FnAsgnCaptn(xmlDoc, "TDSLimit", "TDSLimit", objTdll.FNReadResource(MenuId & "_TDSLimit", strlang, "CAPTION"))
            LTXTTDSRate.Text = FnAsgnCaptn(xmlDoc, "TDSRate", "TDSRate", objTdll.FNReadResource(MenuId & "_TDSRate", strlang, "CAPTION"))
            LCHKPrimary.Text = FnAsgnCaptn(xmlDoc, "Is Primary Branch", "Primary", objTdll.FNReadResource(MenuId & "_Primary", strlang, "CAPTION"))
            TTDDOB.Text = FnAsgnCaptn(xmlDoc, "Date Of Birth/Date of InCorporation", "DOB", objTdll.FNReadResource(MenuId & "_DOB", strlang, "CAPTION"))
            LTXTPANNO.Text = FnAsgnCaptn(xmlDoc, "PAN Number", "PAN", objTdll.FNReadResource(MenuId & "_PAN", strlang, "CAPTION"))
            LTXTLimitBRID.Text = FnAsgnCaptn(xmlDoc, "Linked Branches", "LBRID", objTdll.FNReadResource(MenuId & "_LBRID", strlang, "CAPTION"))
            LTXTAddress1.Text = FnAsgnCaptn(xmlDoc, "Address 1", "Addr1", objTdll.FNReadResource(MenuId & "_Addr1", strlang, "CAPTION"))
            LTXTAddress2.Text = FnAsgnCaptn(xmlDoc, "Address 2", "Addr2", objTdll.FNReadResource(MenuId & "_Addr2", strlang, "CAPTION"))
            LTXTAddress3.Text = FnAsgnCaptn(xmlDoc, "Address 3", "Addr3", objTdll.FNReadResource(MenuId & "_Addr3", strlang, "CAPTION"))
            LTXTFY1.Text = FnAsgnCaptn(xmlDoc, "2012-2013", "FY1", objTdll.FNReadResource(MenuId & "_FY1", strlang, "CAPTION"))
            LTXTFY2.Text = FnAsgnCaptn(xmlDoc, "2011-2012", "FY2", objTdll.FNReadResource(MenuId & "_FY2", strlang, "CAPTION"))
            LTXTFY3.Text = FnAsgnCaptn(xmlDoc, "2010-2011", "FY3", objTdll.FNReadResource(MenuId & "_FY3", strlang, "CAPTION"))
            LTXTFatherName.Text = FnAsgnCaptn(xmlDoc, "Father Name/Husband Name", "LFName", objTdll.FNReadResource(MenuId & "_LFName", strlang, "CAPTION"))
            LTXTCity.Text = FnAsgnCaptn(xmlDoc, "City", "City", objTdll.FNReadResource(MenuId & "_City", strlang, "CAPTION"))
            LTXTState.Text = FnAsgnCaptn(xmlDoc, "State", "State", objTdll.FNReadResource(MenuId & "_State", strlang, "CAPTION"))
            LTXTPincode.Text = FnAsgnCaptn(xmlDoc, "Pincode", "Pincode", objTdll.FNReadResource(MenuId & "_Pincode", strlang, "CAPTION"))
            LTXTResidential.Text = FnAsgnCaptn(xmlDoc, "Office Proof", "Residential", objTdll.FNReadResource(MenuId & "_Residential", strlang, "CAPTION"))
            LTXTMobile.Text = FnAsgnCaptn(xmlDoc, "Mobile No", "Mobile", objTdll.FNReadResource(MenuId & "_Mobile", strlang, "CAPTION"))
            LTXTFax.Text = FnAsgnCaptn(xmlDoc, "Fax No", "Fax", objTdll.FNReadResource(MenuId & "_Fax", strlang, "CAPTION"))
            LTXTEmail.Text = FnAsgnCaptn(xmlDoc, "Email ID", "Email", objTdll.FNReadResource(MenuId & "_Email", strlang, "CAPTION"))
            LTXTBank.Text = FnAsgnCaptn(xmlDoc, "Bank", "Bank", objTdll.FNReadResource(MenuId & "_Bank", strlang, "CAPTION"))
            LTXTBranch.Text = FnAsgnCaptn(xmlDoc, "Branch", "Branch", objTdll.FNReadResource(MenuId & "_Branch", strlang, "CAPTION"))
            LTXTAcctno.Text = FnAsgnCaptn(xmlDoc, "Account Number", "Account", objTdll.FNReadResource(MenuId & "_Account", strlang, "CAPTION"))
            LTXTProof.Text = FnAsgnCaptn(xmlDoc, "Office Proof No", "ProofID", objTdll.FNReadResource(MenuId & "_ProofID", strlang, "CAPTION"))
        Catch
            Throw

        End Try
    End Sub
#End Region


End Class
