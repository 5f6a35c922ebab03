' Runs the toolbar actions of a data-entry page (cancel, clear, edit, add, and opening from the
' main page or in view mode), and sets captions, the child menu and client scripts. Edit, Add and
' main-page open each call FnRetValues first and go on only when it returns "-1"; otherwise they
' show ToolTxt as a message and stop. Cancel, Edit, Add and View set the ViewState flags
' ClrKeyFlds and ClrNonKeyFlds, and ProcClearAction reads them later to decide what to wipe.
' Browser-side effects are queued with RegisterStartupScript under fixed keys, and ASP.NET emits
' only the first script registered under a given key in a request.
Imports System.Xml
Imports System.Data
Imports OM_CustInfo.OM_MainPage
Imports WELNONOFRW.FRW.TTDeveloper
Imports System.Web
Imports System.Web.Services
Imports System.Web.UI

Partial Public Class UL_DividendEntry_Add
    Inherits System.Web.UI.Page

    ''' <summary>
    ''' Returns the page to its starting state. It blanks the status texts and their stored column
    ''' values, hides the child menu, clears the task group and the session toolbar action, and
    ''' clears controls and the dataset. Both clear flags are set to True, so a later
    ''' ProcClearAction wipes key and non-key fields. Parent-form controls are cleared only when
    ''' this is not a child page.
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
            Me.Xml2.Visible = False
            ViewState("ClrKeyFlds") = True
            ViewState("ClrNonKeyFlds") = True
            ViewState("FocusToCtrl") = Nothing
            ' The session key is the second segment of HdnPageQryStrVal followed by
            ' "PrntTlBarAXN", so each screen has its own entry.
            Session(FnRetPageHdnVal(Me.HdnPageQryStrVal.Value, 2) + "PrntTlBarAXN") = Nothing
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
    ''' Clears only the groups whose flags an earlier action left True, so after Edit or View (both
    ''' flags False) only the dataset is cleared.
    ''' </summary>
    Private Sub ProcClearAction()
        Try
            If ViewState("ClrKeyFlds") = True Then
                FnClearKeyCtls()
                If IsChildPage = False Then
                    FnClearParentFrmKeyCtls()
                End If
                ' Skipped when a "focus" script is already queued, so an earlier SetFocus in this
                ' request keeps priority.
                If Not Page.IsStartupScriptRegistered("focus") Then
                    FnFocusToFirstKCtl()
                End If
            End If
            If ViewState("ClrNonKeyFlds") = True Then
                FnClearCtls()
                If IsChildPage = False Then
                    FnClearParentFrmCtls()
                End If
                If Not Page.IsStartupScriptRegistered("focus") Then
                    FnFocusToFirstCtl()
                End If
            End If
            ' The dataset is cleared whatever the flags are.
            FnClearDataset()
        Catch
            Throw
        End Try
    End Sub
    ''' <summary>
    ''' Loads the record for editing once FnRetValues returns "-1", and enables the buttons.
    ''' </summary>
    Private Sub ProcEditAction()
        Try
            Dim objRtnVal As Object
            objRtnVal = FnRetValues()
            If objRtnVal <> "-1" Then
                FnShowMsgPage(ToolTxt.Value.Trim(), False)
                Exit Sub
            End If
            FnRetriveFromDs()
            ' The prefix is ToolTxt plus "#", with "D|Y:" added when the record is marked
            ' modified. For example, ToolTxt "E" and an existing value "X" give "E#D|Y:X".
            If FnRtnColValue("evRecModifiedStatus") = "Y" Then
                HdnDynTlBrChange.Value = ToolTxt.Value + "#D|Y:" + HdnDynTlBrChange.Value
            Else
                HdnDynTlBrChange.Value = ToolTxt.Value + "#" + HdnDynTlBrChange.Value
            End If
            ' Both flags are False, so a later clear keeps the loaded values.
            ViewState("ClrKeyFlds") = False
            ViewState("ClrNonKeyFlds") = False
            FnShowNonKeyFlds(True, True)
            FnEnableBtnCtls(True)
            ' When HDNDisableAll is "Y", fields and sub-controls are disabled after being shown,
            ' and the buttons stay enabled.
            If Me.HDNDisableAll.Value = "Y" Then
                FnEnableCtls(False)
                FnEnableSubCtls(False)
            End If
        Catch
            Throw
        End Try
    End Sub
    ''' <summary>
    ''' Prepares a new entry. Non-key controls are cleared before FnRetriveFromDs runs. ClrKeyFlds
    ''' is False and ClrNonKeyFlds is True, so a later clear keeps the key fields and wipes the
    ''' rest.
    ''' </summary>
    Private Sub ProcAddAction()
        Try
            Dim objRtnVal As Object
            objRtnVal = FnRetValues()
            If objRtnVal <> "-1" Then
                FnShowMsgPage(ToolTxt.Value.Trim(), False)
                Exit Sub
            End If
            If IsChildPage = False Then
                FnClearParentFrmCtls()
            End If
            FnClearCtls()
            FnRetriveFromDs()
            HdnDynTlBrChange.Value = ToolTxt.Value + "#" + HdnDynTlBrChange.Value
            ViewState("ClrKeyFlds") = False
            ViewState("ClrNonKeyFlds") = True
            FnShowNonKeyFlds(True, True)
            FnEnableBtnCtls(True)
        Catch
            Throw
        End Try
    End Sub
    ''' <summary>
    ''' On a failed FnRetValues this sets DoLdCMenu to "N" and stops. Otherwise it stores entity
    ''' columns and dataset fields, sets DoLdCMenu to "Y", and hands over to view mode.
    ''' </summary>
    Private Sub ProcMainPgOpenAction()
        Try
            Dim MenuId, ScreenId, strMenuPath, strAcr As String
            MenuId = FnRetPageHdnVal(Me.HdnPageQryStrVal.Value, 1)
            ScreenId = FnRetPageHdnVal(Me.HdnPageQryStrVal.Value, 2)
            strMenuPath = FnRetPageHdnVal(Me.HdnPageQryStrVal.Value, 3)
            strAcr = FnRetPageHdnVal(Me.HdnPageQryStrVal.Value, 4)
            Dim objRtnVal As Object
            objRtnVal = FnRetValues()
            If objRtnVal <> "-1" Then
                FnShowMsgPage(ToolTxt.Value.Trim(), False)
                ViewState("DoLdCMenu") = "N"
                Exit Sub
            End If
            AsgnEntColintoStorage()
            AsgnDsfldsintoSession()
            ViewState("DoLdCMenu") = "Y"
            '/* Build new Toolba according to the screen control values 25730 */
            ProcViewPgOpenAction()
        Catch
            Throw
        End Try
    End Sub

    ''' <summary>
    ''' Forces ToolTxt to "V" before the toolbar rebuild and the prefixing, so HdnDynTlBrChange
    ''' starts with "V#". It then disables fields and sub-controls, keeps buttons enabled, and puts
    ''' focus on txtGetIt.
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
    ''' Takes the screen type from ViewState("ScrType") when it is set. Otherwise it uses "Y" when
    ''' the page has a child page and "N" when it does not. The type is written to HdnScrType and
    ''' passed to objTB.Build and objTB.fnChangeTBBtn in a startup script.
    ''' </summary>
    Private Sub FnChangeToPreTBAction()
        Dim strScrTBJS As String
        Dim strTyp As String
        Try
            If ViewState("ScrType") <> Nothing Then
                strTyp = ViewState("ScrType")
            Else
                If blnHasChildPage = True Then
                    strTyp = "Y"
                Else
                    strTyp = "N"
                End If
            End If
            HdnScrType.Value = Trim(strTyp)
            '/* Rebuilld the scr toolbar according to the screen type 25730 */
            strScrTBJS = "<SCRIPT language='javascript'>objTB.Build('" & Trim(strTyp) & "');" & "objTB.fnChangeTBBtn('" & Trim(strTyp) & "');" & "</SCRIPT>"
            RegisterStartupScript("ChangeToPreTBAction", strScrTBJS)
        Catch
            Throw
        End Try
    End Sub

    ''' <summary>
    ''' The client script focuses the element only when it is not disabled. It is registered under
    ''' "focus", the key ProcClearAction checks before setting its own focus.
    ''' </summary>
    Private Sub SetFocus(ByVal ctrl As String)
        '/* Check for disabled of the control added */
        Try
            Dim strFocusClientScript As String
            strFocusClientScript = "<SCRIPT language='javascript'>if (document.getElementById('" & ctrl & "').disabled == false){document.getElementById('" & ctrl & "').focus()};" & "</SCRIPT>"
            RegisterStartupScript("focus", strFocusClientScript)
        Catch
            Throw
        End Try
    End Sub

    ''' <summary>
    ''' Wraps strTaskGroup as script text as-is. The two keys let a task registered with IsFromPB
    ''' and one registered without it both run in the same request.
    ''' </summary>
    Private Sub ProcRegStartOMTask(ByVal strTaskGroup As String, Optional ByVal IsFromPB As Boolean = False)
        Try
            Dim strOMTaskClientScript As String
            strOMTaskClientScript = "<SCRIPT language='javascript'>" & strTaskGroup & "</SCRIPT>"
            If IsFromPB = False Then
                RegisterStartupScript("OMTask", strOMTaskClientScript)
            Else
                RegisterStartupScript("DefaultOMTask", strOMTaskClientScript)
            End If
        Catch
            Throw
        End Try
    End Sub

    ''' <summary>
    ''' Blanks the control-related columns of every TBLOMTASK row and keeps the rows themselves; an
    ''' empty table leaves nothing to change.
    ''' </summary>
    Private Sub ProcClearOMTaskDS(ByRef dsFlds As DataSet)
        Try
            Dim I As Integer
            Dim DRow As DataRow
            For I = 0 To dsFlds.Tables("TBLOMTASK").Rows.Count - 1
                DRow = dsFlds.Tables("TBLOMTASK").Rows(I)
                DRow("CTLID") = ""
                DRow("ENABLE") = ""
                DRow("VISIBLE") = ""
                DRow("READONLY") = ""
                DRow("ROWHIDE") = ""
                DRow("CLEARCTL") = ""
                DRow("FOCUSTOCTRL") = ""
            Next I
        Catch
            Throw
        End Try
    End Sub

    ''' <summary>
    ''' For each view row, Mid skips the page prefix and one more character of Name. With prefix
    ''' "P01" and Name "P01_BrID", Mid starts at position 5 and gives "BrID". The first
    ''' PageCtlCaption next to the matching DETAIL/Table PageCtlName then gets the row's Value. Rows
    ''' with no matching node are skipped.
    ''' </summary>
    Private Sub ProcAsgnCaptn(ByRef xmlDoc As XmlDocument, ByVal DView As DataView)
        Dim strPrefix As String = FnRetPageHdnVal(HdnPageQryStrVal.Value, 1)
        Try
            Dim IntCtr As Integer
            Dim xNdLst As XmlNodeList
            Dim xNdeI As XmlNode
            Dim strPath As String
            For IntCtr = 0 To DView.Count - 1
                strPath = "DETAIL/Table[PageCtlName='" & Mid(CType(DView.Item(IntCtr).Item("Name"), String), strPrefix.Length + 2) & "']/PageCtlName"
                xNdeI = xmlDoc.SelectSingleNode(strPath)
                If Not IsNothing(xNdeI) Then
                    xNdLst = xNdeI.ParentNode.SelectNodes("PageCtlCaption")
                    If xNdLst.Count > 0 Then
                        xNdLst.Item(0).InnerText = CType(DView.Item(IntCtr).Item("Value"), String)
                    End If
                End If
            Next
        Catch
            Throw
        End Try
    End Sub

    ''' <summary>
    ''' Builds the nested XML menu shown in Xml2. The menu ID comes from the MID query string, or
    ''' else from the first segment of HdnPageQryStrVal.
    ''' </summary>
    Private Sub ProcChildMenu(ByVal StrToolTxt As String)
        Try
            Dim dsMnu As New DataSet
            Dim Rel As DataRelation
            Dim TotNoOfTbls, ctr As Integer
            Dim strMnuId, StrMnuTrv As String
            Dim xmlDoc As New XmlDocument
            If Request.QueryString("MID") <> "" Then
                strMnuId = Request.QueryString("MID")
            Else
                strMnuId = FnRetPageHdnVal(Me.HdnPageQryStrVal.Value, 1)
            End If
            dsMnu = ObjOmMgr.FnGetChildMnuDetl(Session("evUsrId") + FnRetPageHdnVal(Me.HdnPageQryStrVal.Value, 2) + FnDateTimeStamp(Global_asax.DateFormat), StrToolTxt, Session("evUsrId"), strMnuId, Session("evJobRole"))
            dsMnu.DataSetName = "menubars"
            If dsMnu.Tables.Count > 0 Then
                dsMnu.Tables(0).TableName = "menus"
                ' A first column named "Exit", or an empty second table, hides the menu and leaves
                ' before any XML is built.
                If dsMnu.Tables(0).Columns(0).ColumnName = "Exit" Then
                    Me.Xml2.Visible = False
                    Exit Sub
                End If
            End If
            If dsMnu.Tables.Count > 1 Then
                If dsMnu.Tables(1).Rows.Count = 0 Then
                    Me.Xml2.Visible = False
                    Exit Sub
                End If
                dsMnu.Tables(1).TableName = "items"
                ' The top level links column 0 of the menus table to column 0 of the first item
                ' table. Because constraints are created, each child key value must exist in the
                ' parent column or adding the relation throws.
                Rel = New DataRelation("items", dsMnu.Tables(0).Columns(0), dsMnu.Tables(1).Columns(0), True)
                dsMnu.Relations.Add(Rel)
                Rel.Nested = True
            End If
            TotNoOfTbls = dsMnu.Tables.Count - 1
            ' Renames each item table to "itemsN" and chains levels by linking column 1 of table N
            ' to column 0 of table N+1. With three tables this gives menus, then items1, then
            ' items2, each nested under the one before.
            For ctr = 1 To TotNoOfTbls
                dsMnu.Tables(ctr).TableName = "items" & ctr
                If ctr + 1 <= dsMnu.Tables.Count - 1 Then
                    Rel = New DataRelation("items" & ctr, dsMnu.Tables(ctr).Columns(1), dsMnu.Tables(ctr + 1).Columns(0), True)
                    dsMnu.Relations.Add(Rel)
                    Rel.Nested = True
                End If
            Next
            StrMnuTrv = dsMnu.GetXml()
            If dsMnu.Tables.Count > 1 Then
                TotNoOfTbls = dsMnu.Tables.Count - 1
                For ctr = 1 To TotNoOfTbls
                    ' Renames every itemsN tag to "items", so each level of the menu XML uses the
                    ' same element name.
                    StrMnuTrv = Replace(StrMnuTrv, "<items" & ctr & ">", "<items>")
                    StrMnuTrv = Replace(StrMnuTrv, "</items" & ctr & ">", "</items>")
                Next
            End If
            ' The document is loaded and shown only when the dataset returned at least one table.
            If dsMnu.Tables.Count > 0 Then
                xmlDoc.LoadXml(StrMnuTrv)
                Me.Xml2.Document = xmlDoc
                Me.Xml2.Visible = True
            End If
        Catch
            Throw
        End Try
    End Sub

    ''' <summary>
    ''' Backslashes are doubled so the path survives inside the JavaScript string literal. The
    ''' report opens in a window named "OpenReport".
    ''' </summary>
    Private Sub ProcGenerateRpt(ByVal StrReportPath As String)
        Try
            Dim strScript As String
            StrReportPath = StrReportPath.Replace("\", "\\")
            strScript = "<script language='javascript'>window.open(" & "'" & StrReportPath & "'" & ",'OpenReport','width=450,height=400,menubar=yes,resizable=yes,status=no,location=no,titlebar=no,scrollbars=yes,modal=yes')</script>"
            RegisterStartupScript("OpenReport", strScript)
        Catch
            Throw
        End Try
    End Sub

    ''' <summary>
    ''' Sets the page title and each field label through FnAsgnCaptn. Each call gets the caption
    ''' XML, an English default text, the control key, and the resource text read under the first
    ''' segment of HdnPageQryStrVal, "_" and that key in strlang.
    ''' </summary>
    Private Sub ProcAsgnValToCaptn(ByRef xmlDoc As XmlDocument)
        Try
            Dim strPgId, MesgTitle As String
            strPgId = FnRetPageHdnVal(Me.HdnPageQryStrVal.Value, 1)
            MesgTitle = "Internal Account Transaction"
            LTXTPGCaption.Text = FnAsgnCaptn(xmlDoc, MesgTitle, "PGCaption", objTdll.FNReadResource(strPgId + "_PGCaption", strlang, "CAPTION"))
            LTXTBrID.Text() = FnAsgnCaptn(xmlDoc, "Branch ID", "BrID", objTdll.FNReadResource(strPgId + "_BrID", strlang, "CAPTION"))
            LCBOCyID.Text() = FnAsgnCaptn(xmlDoc, "Currency ID", "CyID", objTdll.FNReadResource(strPgId + "_CyID", strlang, "CAPTION"))
            LTTNInsGrpID.Text() = FnAsgnCaptn(xmlDoc, "Transactions ID", "InsGrpID", objTdll.FNReadResource(strPgId + "_InsGrpID", strlang, "CAPTION"))
            LTXTAcctID.Text() = FnAsgnCaptn(xmlDoc, "Account ID", "AcctID", objTdll.FNReadResource(strPgId + "_AcctID", strlang, "CAPTION"))
            LTXTOprID.Text() = FnAsgnCaptn(xmlDoc, "Business Operation", "OprID", objTdll.FNReadResource(strPgId + "_OprID", strlang, "CAPTION"))
            LLBLBusnDt.Text() = FnAsgnCaptn(xmlDoc, "Business Date", "BusnDt", objTdll.FNReadResource(strPgId + "_BusnDt", strlang, "CAPTION"))
            LCHKCHKForIDH.Text() = FnAsgnCaptn(xmlDoc, "Fetch Transactions", "CHKForIDH", objTdll.FNReadResource(strPgId + "_CHKForIDH", strlang, "CAPTION"))
        Catch
            Throw
        End Try
    End Sub

End Class
