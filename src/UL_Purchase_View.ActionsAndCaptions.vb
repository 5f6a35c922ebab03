' Runs the toolbar actions of the purchase view page, plus helpers that emit browser script, build
' the child menu XML and set caption labels. Each action calls a data method and treats the result
' "-1" as success. On any other result it shows a message for the current ToolTxt code and stops.
' On success it usually reloads controls with FnRetriveFromDs and prepends the action code to
' HDNDynTlBrChange. It also sets the ClrKeyFlds and ClrNonKeyFlds ViewState flags, which a later
' ProcClearAction reads to decide which fields to wipe. Focus, toolbar, report and task scripts
' all go through RegisterStartupScript under fixed keys.
Imports System
Imports System.Data
Imports System.Math
Imports System.Xml
Imports System.Web
Imports System.Web.UI
Imports System.Web.UI.WebControls
Imports TTDataAccess.DataAccess.TTDataMgr
Imports System.Web.UI.HtmlControls

Partial Public Class UL_Purchase_View
    Inherits System.Web.UI.Page

#Region "Tool Tip Action Procesing Functions..."

    ''' <summary>
    ''' Saves the record through FnSaveValues. On success it reloads the fields, marks both key and
    ''' non-key fields for clearing by the next ProcClearAction, and shows the "F" message with the
    ''' success flag.
    ''' </summary>
    Private Sub ProcDraftAction()
        Try
            Dim strPRes As Object = FnSaveValues()
            ' strPRes is declared Object, so this comparison with the string "-1" depends on
            ' runtime conversion of whatever FnSaveValues returned.
            If strPRes <> "-1" Then
                FnShowMsgPage(ToolTxt.Value.Trim, False)
            Else
                FnRetriveFromDs()
                ' The toolbar history is built as "code#previous". For example, ToolTxt "F" with
                ' an existing value "X" gives "F#X", so the newest action is always first.
                HDNDynTlBrChange.Value = ToolTxt.Value + "#" + HDNDynTlBrChange.Value

                ' These flags are only read by ProcClearAction. Setting both to True means the
                ' next clear wipes key and non-key fields alike.
                ViewState("ClrKeyFlds") = True
                ViewState("ClrNonKeyFlds") = True

                ' The error field is set to "-1" before the success message is shown.
                HdnErrMsgTxt.Value = "-1"
                FnShowMsgPage("F", True)
            End If
        Catch ex As Exception
            Throw ex
        End Try
    End Sub

    ''' <summary>
    ''' Loads a history record and keeps it on screen. Both clear flags are False, so a following
    ''' clear leaves the fields alone. The focus script is registered under the "focus" key.
    ''' </summary>
    Private Sub ProcGetHistoryAction()
        Try
            Dim strPRes As Object = FnGetHistoryValues()
            If strPRes <> "-1" Then
                FnShowMsgPage(ToolTxt.Value.Trim, False)
                Exit Sub
            End If

            FnRetriveFromDs()
            HDNDynTlBrChange.Value = ToolTxt.Value + "#" + HDNDynTlBrChange.Value

            ViewState("ClrKeyFlds") = False
            ViewState("ClrNonKeyFlds") = False

            ' Unlike ProcGetDraftAction, this passes False as the first argument, so the history
            ' record is shown with a different first setting than a draft.
            FnShowNonKeyFlds(False, True)
            FnEnableBtnCtls(True)
            SetFocus("txtGetIt")
        Catch ex As Exception
            Throw ex
        End Try
    End Sub

    ''' <summary>
    ''' Same sequence as ProcGetHistoryAction, but FnShowNonKeyFlds gets True, True and no focus
    ''' script is registered.
    ''' </summary>
    Private Sub ProcGetDraftAction()
        Try
            Dim strPRes As Object = FnGetDraftValues()
            If strPRes <> "-1" Then
                FnShowMsgPage(ToolTxt.Value.Trim, False)
                Exit Sub
            End If

            FnRetriveFromDs()
            HDNDynTlBrChange.Value = ToolTxt.Value + "#" + HDNDynTlBrChange.Value

            ViewState("ClrKeyFlds") = False
            ViewState("ClrNonKeyFlds") = False

            FnShowNonKeyFlds(True, True)
            FnEnableBtnCtls(True)
        Catch ex As Exception
            Throw ex
        End Try
    End Sub

    ''' <summary>
    ''' Loads an unauthorised record, then disables key and sub-key controls so the record's
    ''' identity cannot be edited. Only the buttons stay enabled.
    ''' </summary>
    Private Sub ProcGetUnauthorised()
        Try
            Dim strPRes As Object = FnGetUnauthorised()
            If strPRes <> "-1" Then
                FnShowMsgPage(ToolTxt.Value.Trim, False)
                Exit Sub
            End If

            FnRetriveFromDs()
            HDNDynTlBrChange.Value = ToolTxt.Value + "#" + HDNDynTlBrChange.Value

            ViewState("ClrKeyFlds") = False
            ViewState("ClrNonKeyFlds") = False

            FnShowNonKeyFlds(False, False)
            FnEnableKeyCtls(False)
            FnEnableSubKeyCtls(False)
            FnEnableBtnCtls(True)
            SetFocus("txtGetIt")
        Catch ex As Exception
            Throw ex
        End Try
    End Sub

    ''' <summary>
    ''' Same save-and-clear sequence as ProcDraftAction, ending with the "AP" message.
    ''' </summary>
    Private Sub ProcApprovalAction()
        Try
            Dim strPRes As Object = FnSaveValues()
            If strPRes <> "-1" Then
                FnShowMsgPage(ToolTxt.Value.Trim, False)
            Else
                FnRetriveFromDs()
                HDNDynTlBrChange.Value = ToolTxt.Value + "#" + HDNDynTlBrChange.Value

                ViewState("ClrKeyFlds") = True
                ViewState("ClrNonKeyFlds") = True

                HdnErrMsgTxt.Value = "-1"
                FnShowMsgPage("AP", True)
            End If
        Catch ex As Exception
            Throw ex
        End Try
    End Sub

    ''' <summary>
    ''' Same save-and-clear sequence as ProcDraftAction, ending with the "R" message.
    ''' </summary>
    Private Sub ProcRejectAction()
        Try

            Dim strPRes As Object = FnSaveValues()
            If strPRes <> "-1" Then
                FnShowMsgPage(ToolTxt.Value.Trim, False)
            Else
                FnRetriveFromDs()
                HDNDynTlBrChange.Value = ToolTxt.Value + "#" + HDNDynTlBrChange.Value


                ViewState("ClrKeyFlds") = True
                ViewState("ClrNonKeyFlds") = True


                HdnErrMsgTxt.Value = "-1"
                FnShowMsgPage("R", True)
            End If
        Catch ex As Exception
            Throw ex
        End Try
    End Sub

    ''' <summary>
    ''' Same save-and-clear sequence as ProcDraftAction, ending with the "CN" message.
    ''' </summary>
    Private Sub ProcConfirmAction()
        Try
            Dim strPRes As Object = FnSaveValues()
            If strPRes <> "-1" Then
                FnShowMsgPage(ToolTxt.Value.Trim, False)
            Else
                FnRetriveFromDs()
                HDNDynTlBrChange.Value = ToolTxt.Value + "#" + HDNDynTlBrChange.Value

                ViewState("ClrKeyFlds") = True
                ViewState("ClrNonKeyFlds") = True


                HdnErrMsgTxt.Value = "-1"
                FnShowMsgPage("CN", True)
            End If
        Catch ex As Exception
            Throw ex
        End Try
    End Sub

    ''' <summary>
    ''' Unlike the save actions, this neither reloads fields, nor updates HDNDynTlBrChange, nor
    ''' changes the clear flags. Those keep whatever the previous action left.
    ''' </summary>
    Private Sub ProcExecuteAction()
        Try
            Dim strPRes As Object = FnExecuteValues()
            If strPRes <> "-1" Then
                FnShowMsgPage(ToolTxt.Value.Trim, False)
            Else
                HdnErrMsgTxt.Value = "-1"
                FnShowMsgPage("E", True)
            End If
        Catch ex As Exception
            Throw ex
        End Try
    End Sub

    ''' <summary>
    ''' On success it opens the report whose address is in the URL column of the control definition,
    ''' then focuses the first control.
    ''' </summary>
    Private Sub ProcPrintAction()
        Try

            Dim strPRes As Object = FnPrintValues()
            If strPRes <> "-1" Then
                FnShowMsgPage(ToolTxt.Value.Trim, False)
                Exit Sub

            End If
            Dim drCtrlDef As DataRow
            ' Rows(0) assumes TBLCONTROLDEF has at least one row. An empty table raises an
            ' exception, which the Catch rethrows.
            drCtrlDef = dsFlds.Tables("TBLCONTROLDEF").Rows(0)

            ProcGenerateRpt(drCtrlDef.Item("URL"))
            FnFocusToFirstCtl()
        Catch ex As Exception
            Throw ex
        End Try
    End Sub

    ''' <summary>
    ''' On success it reloads and shows the "D" message, but leaves the clear flags as the previous
    ''' action set them.
    ''' </summary>
    Private Sub ProcDeleteAction()
        Try
            Dim strPRes As Object = FnDeleteValues()
            If strPRes <> "-1" Then
                FnShowMsgPage(ToolTxt.Value.Trim, False)
            Else
                FnRetriveFromDs()
                HDNDynTlBrChange.Value = ToolTxt.Value + "#" + HDNDynTlBrChange.Value

                HdnErrMsgTxt.Value = "-1"
                FnShowMsgPage("D", True)
            End If
        Catch ex As Exception
            Throw ex
        End Try
    End Sub


    ''' <summary>
    ''' Resets the page to an empty state. It blanks the four status-bar spans and their stored
    ''' column values, hides the child menu and sets both clear flags. It then clears controls,
    ''' dataset and key controls. Parent-form controls are cleared only when this is not a child
    ''' page.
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
            ' The session key is the second segment of HdnPageQryStrVal followed by
            ' "PrntTlBarAXN". For example, a segment "S1" gives "S1PrntTlBarAXN".
            ' ProcMainPgOpenAction passes this same segment as SCR.
            Session(FnRetPageHdnVal(HdnPageQryStrVal.Value, 2) & "PrntTlBarAXN") = Nothing
            ViewState("OMTaskGroup") = Nothing
            FnChangeColValues("evTaskName", "", False)


            FnClearCtls()
            FnClearDataset()
            FnClearKeyCtls()
            FnShowNonKeyFlds(False, True)


        Catch ex As Exception
            Throw ex
        End Try
    End Sub

    ''' <summary>
    ''' Wipes fields according to the flags the last action stored. Key fields are handled before
    ''' non-key fields, and the dataset is always cleared.
    ''' </summary>
    Private Sub ProcClearAction()
        Try


            If ViewState("ClrKeyFlds") = True Then
                FnClearKeyCtls()
                If IsChildPage = False Then
                    FnClearParentFrmKeyCtls()
                End If
                ' A focus helper runs only if no "focus" script is registered yet in this request,
                ' so a focus set earlier (for example by SetFocus) takes priority.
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

            FnClearDataset()
        Catch ex As Exception
            Throw ex
        End Try
    End Sub

    ''' <summary>
    ''' Loads the record for editing and enables the non-key fields and buttons. If HDNDisableAll is
    ''' "Y", it then disables all controls and sub-controls, which overrides the enabling.
    ''' </summary>
    Private Sub ProcEditAction()
        Try

            Dim strPRes As Object = FnRetValues()

            If strPRes <> "-1" Then
                FnShowMsgPage(ToolTxt.Value.Trim, False)
                Exit Sub
            End If

            FnRetriveFromDs()
            ' A modified record inserts "D|Y:" after the separator. For example, ToolTxt "E" with
            ' an existing "X" becomes "E#D|Y:X" instead of "E#X".
            If FnRtnColValue("evRecModifiedStatus") = "Y" Then
                HDNDynTlBrChange.Value = ToolTxt.Value + "#D|Y:" + HDNDynTlBrChange.Value
            Else
                HDNDynTlBrChange.Value = ToolTxt.Value + "#" + HDNDynTlBrChange.Value
            End If
            ViewState("ClrKeyFlds") = False
            ViewState("ClrNonKeyFlds") = False
            FnShowNonKeyFlds(True, True)
            FnEnableBtnCtls(True)
            If HDNDisableAll.Value = "Y" Then
                FnEnableCtls(False)
                FnEnableSubCtls(False)
            End If

        Catch ex As Exception
            Throw ex
        End Try
    End Sub

    ''' <summary>
    ''' Prepares a new entry. Controls are cleared before FnRetriveFromDs so that only the reloaded
    ''' values remain.
    ''' </summary>
    Private Sub ProcAddAction()
        Try
            Dim strPRes As Object = FnRetValues()
            If strPRes <> "-1" Then
                FnShowMsgPage(ToolTxt.Value.Trim, False)
                Exit Sub
            End If

            If IsChildPage = False Then
                FnClearParentFrmCtls()
            End If
            FnClearCtls()
            FnRetriveFromDs()
            HDNDynTlBrChange.Value = ToolTxt.Value + "#" + HDNDynTlBrChange.Value
            ' Key fields are kept and only non-key fields are marked for clearing, so a later
            ' clear keeps the entered key.
            ViewState("ClrKeyFlds") = False
            ViewState("ClrNonKeyFlds") = True
            FnShowNonKeyFlds(True, True)

            FnEnableBtnCtls(True)
        Catch ex As Exception
            Throw ex
        End Try
    End Sub

    ''' <summary>
    ''' Opens the main page. The first four segments of HdnPageQryStrVal are forwarded as MID, SCR,
    ''' MPT and ACR. On failure, DoLdCMenu is set to "N" and no redirect happens.
    ''' </summary>
    Private Sub ProcMainPgOpenAction()
        Try
            Dim qStr_ModID As String
            qStr_ModID = FnRetPageHdnVal(HdnPageQryStrVal.Value, 1)
            Dim qStr_ScrID, qStr_ModPath, qStr_ACR As String
            qStr_ScrID = FnRetPageHdnVal(HdnPageQryStrVal.Value, 2)
            qStr_ModPath = FnRetPageHdnVal(HdnPageQryStrVal.Value, 3)
            qStr_ACR = FnRetPageHdnVal(HdnPageQryStrVal.Value, 4)

            Dim strPRes As Object = FnRetValues()
            If strPRes <> "-1" Then
                FnShowMsgPage(ToolTxt.Value.Trim, False)
                ViewState("DoLdCMenu") = "N"
                Exit Sub
            End If

            ' Entity columns and dataset fields are stored before redirecting so the opened page
            ' can read them back. DoLdCMenu "Y" records that the menu should load.
            AsgnEntColintoStorage()
            AsgnDsfldsintoSession()
            ViewState("DoLdCMenu") = "Y"

            ' Child pages add CHILD=YES. Redirect with False does not end the response, so the
            ' rest of the current request still runs.
            If IsChildPage = True Then
                Response.Redirect(StrOpenPageName & "?ACR=" & qStr_ACR & "&MID=" & qStr_ModID & "&SCR=" & qStr_ScrID & "&MPT=" & qStr_ModPath & "&SCRTYP=" & StrScrType & "&CHILD=YES", False)
            Else
                Response.Redirect(StrOpenPageName & "?ACR=" & qStr_ACR & "&MID=" & qStr_ModID & "&SCR=" & qStr_ScrID & "&MPT=" & qStr_ModPath & "&SCRTYP=" & StrScrType, False)
            End If

        Catch ex As Exception
            Throw ex
        End Try
    End Sub

    ''' <summary>
    ''' ToolTxt is forced to "V" before rebuilding the toolbar, so HDNDynTlBrChange gets "V#..."
    ''' whatever action was pressed. All editing controls are then disabled and only the buttons
    ''' stay enabled.
    ''' </summary>
    Private Sub ProcViewPgOpenAction()
        Try
            ToolTxt.Value = "V"
            FnChangeToPreTBAction()
            FnRetriveFromDs()
            HDNDynTlBrChange.Value = ToolTxt.Value + "#" + HDNDynTlBrChange.Value

            ViewState("ClrKeyFlds") = False
            ViewState("ClrNonKeyFlds") = False

            FnShowNonKeyFlds(True, False)
            FnEnableCtls(False)
            FnEnableSubCtls(False)
            FnEnableBtnCtls(True)
            SetFocus("txtGetIt")
        Catch ex As Exception
            Throw ex
        End Try
    End Sub
#End Region

#Region "General Function..."

    ''' <summary>
    ''' Chooses the screen type: the value in ViewState("ScrType") if set, otherwise "Y" when the
    ''' page has a child page, otherwise "N". It stores the type in HdnScrType and emits script
    ''' calling objTB.Build and objTB.fnChangeTBBtn with it.
    ''' </summary>
    Private Sub FnChangeToPreTBAction()
        Try
            Dim strScript, strScrTyp As String
            If ViewState("ScrType") <> Nothing Then
                strScrTyp = ViewState("ScrType")
            ElseIf blnHasChildPage = True Then
                strScrTyp = "Y"
            Else
                strScrTyp = "N"
            End If
            HdnScrType.Value = (Trim(strScrTyp))

            strScript = "<SCRIPT language='javascript'>" & _
                    "objTB.Build('" & Trim(strScrTyp) & "');" & _
                    "objTB.fnChangeTBBtn('" & Trim(strScrTyp) & "');" & _
                "</SCRIPT>"
            RegisterStartupScript("ChangeToPreTBAction", strScript)
        Catch ex As Exception
            Throw ex
        End Try
    End Sub

    ''' <summary>
    ''' The emitted script focuses the element only when it is not disabled. RegisterStartupScript
    ''' keeps only the first script per key, so the first "focus" registered in a request wins.
    ''' </summary>
    Private Sub SetFocus(ByVal ctrl As String)
        Try
            Dim strScript As String
            strScript = "<SCRIPT language='javascript'>" & _
                    "if (document.getElementById('" & ctrl & "').disabled == false)" & _
                    "{document.getElementById('" & ctrl & "').focus()};</SCRIPT>"
            RegisterStartupScript("focus", strScript)
        Catch ex As Exception
            Throw ex
        End Try
    End Sub

    ''' <summary>
    ''' The caller's text is wrapped unchanged in a script tag. The separate keys "OMTask" and
    ''' "DefaultOMTask" let one of each be registered in the same request.
    ''' </summary>
    Private Sub ProcRegStartOMTask(ByVal strTaskGroup As String, Optional ByVal IsFromPB As Boolean = False)
        Try
            Dim strScript As String
            strScript = "<SCRIPT language='javascript'>" & _
                                strTaskGroup & _
                        "</SCRIPT>"
            If IsFromPB = False Then
                RegisterStartupScript("OMTask", strScript)

            Else
                RegisterStartupScript("DefaultOMTask", strScript)

            End If
        Catch ex As Exception
            Throw ex
        End Try
    End Sub

    ''' <summary>
    ''' Blanks seven task columns in every TBLOMTASK row while keeping the rows themselves. The
    ''' parameter has the same name as the page's dataset field, so inside this method dsFlds means
    ''' the argument.
    ''' </summary>
    Private Sub ProcClearOMTaskDS(ByRef dsFlds As DataSet)
        Try
            Dim i As Integer
            Dim row As DataRow

            For i = 0 To dsFlds.Tables("TBLOMTASK").Rows.Count - 1
                row = dsFlds.Tables("TBLOMTASK").Rows(i)
                row("CTLID") = ""
                row("ENABLE") = ""
                row("VISIBLE") = ""
                row("READONLY") = ""
                row("ROWHIDE") = ""
                row("CLEARCTL") = ""
                row("FOCUSTOCTRL") = ""
            Next
        Catch ex As Exception
            Throw ex
        End Try
    End Sub
    ''' <summary>
    ''' For each view row, it finds the matching control in the caption XML and overwrites that
    ''' control's first PageCtlCaption with the row's Value. Rows with no matching PageCtlName node
    ''' are skipped.
    ''' </summary>
    Private Sub ProcAsgnCaptn(ByRef xmlDoc As XmlDocument, ByVal DView As DataView)
        Dim Prefix As String = FnRetPageHdnVal(HdnPageQryStrVal.Value, 1)
        Try
            Dim j As Integer
            For j = 0 To DView.Count - 1
                ' Mid is 1-based, so starting at Prefix.Length + 2 drops the prefix and one
                ' following character. For example, prefix "UL" and Name "UL_Qty" give "Qty", and
                ' the query becomes DETAIL/Table[PageCtlName='Qty']/PageCtlName.
                Dim Pgctlname As String = "DETAIL/Table[PageCtlName='" & Mid(DView.Item(j)("Name"), Prefix.Length + 2) & "']/PageCtlName"
                Dim xnListCaption As XmlNodeList
                Dim xnode As XmlNode
                xnode = xmlDoc.SelectSingleNode(Pgctlname)
                If Not IsNothing(xnode) Then
                    xnListCaption = xnode.ParentNode.SelectNodes("PageCtlCaption")
                    If xnListCaption.Count > 0 Then
                        xnListCaption.Item(0).InnerText = DView.Item(j)("Value")
                    End If
                End If

            Next
        Catch ex As Exception
            Throw ex
        End Try
    End Sub

#End Region

#Region "Session Control Function..."

    ''' <summary>
    ''' Builds the child menu as nested XML from the dataset returned by FnGetChildMnuDetl and shows
    ''' it in Xml2. The module ID comes from the MID query value, or from the first hidden segment
    ''' when MID is empty.
    ''' </summary>
    Private Sub ProcChildMenu(ByVal StrToolTxt As String)
        Try
            Dim ds As New DataSet
            Dim i As Integer
            Dim drRel As DataRelation
            Dim strModId As String
            If Request.QueryString.Item("MID") <> "" Then
                strModId = Request.QueryString.Item("MID")
            Else
                strModId = FnRetPageHdnVal(HdnPageQryStrVal.Value, 1)
            End If

            ' The first argument joins the user ID, the screen segment and a timestamp formatted
            ' with Global_asax.DateFormat.
            ds = ObjOmMgr.FnGetChildMnuDetl((Session("evUsrId") + FnRetPageHdnVal(HdnPageQryStrVal.Value, 2) + FnDateTimeStamp(Global_asax.DateFormat)), StrToolTxt, Session("evUsrId"), strModId, Session("evJobRole"))
            ds.DataSetName = "menubars"

            If ds.Tables.Count > 0 Then
                ds.Tables(0).TableName = "menus"
                ' A first column named "Exit" hides the menu and stops processing.
                If ds.Tables(0).Columns(0).ColumnName = "Exit" Then
                    Xml2.Visible = False
                    Exit Sub
                End If
            End If

            ' With two or more tables, an empty second table hides the menu. Otherwise the second
            ' table is linked as a nested child of the first through their first columns.
            If ds.Tables.Count > 1 Then
                If ds.Tables(1).Rows.Count = 0 Then
                    Xml2.Visible = False
                    Exit Sub
                End If
                ds.Tables(1).TableName = "items"
                drRel = New DataRelation("items", ds.Tables(0).Columns(0), ds.Tables(1).Columns(0), True)
                ds.Relations.Add(drRel)
                drRel.Nested = True
            End If

            ' Each later table is renamed itemsN and chained to the next table, linking column 1
            ' of the parent to column 0 of the child. Nested is switched off around the rename and
            ' restored afterwards. For example, three tables become menus, items1 and items2.
            For i = 1 To ds.Tables.Count - 1
                drRel.Nested = False
                ds.Tables(i).TableName = "items" + i.ToString()
                drRel.Nested = True
                If i + 1 <= ds.Tables.Count - 1 Then
                    drRel = New DataRelation("items" & i, ds.Tables(i).Columns(1), ds.Tables(i + 1).Columns(0), True)
                    ds.Relations.Add(drRel)
                    drRel.Nested = True
                End If
            Next

            Dim strXML As String
            strXML = ds.GetXml
            ' The numbered tags are folded back to plain <items>. For example, three tables give
            ' menus/items/items nesting in the XML.
            If ds.Tables.Count > 1 Then

                For i = 1 To ds.Tables.Count - 1
                    strXML = Replace(strXML, "<items" & i & ">", "<items>")
                    strXML = Replace(strXML, "</items" & i & ">", "</items>")

                Next

            End If
            Dim xmlDoc As New XmlDocument
            ' If the dataset has no tables, Xml2 keeps its current document and visibility.
            If ds.Tables.Count > 0 Then
                xmlDoc.LoadXml(strXML)
                Xml2.Document = xmlDoc
                Xml2.Visible = True
            End If
        Catch ex As Exception
            Throw ex
        End Try
    End Sub

#End Region

#Region "Menu Command..."
    ''' <summary>
    ''' Backslashes are doubled so the path stays intact inside the single-quoted JavaScript string.
    ''' The report opens in a 450x400 window named OpenReport.
    ''' </summary>
    Private Sub ProcGenerateRpt(ByVal StrReportPath As String)
        Try
            StrReportPath = StrReportPath.Replace("\", "\\")
            Dim strFBName As String
            strFBName = "<script language='javascript'>window.open('" & StrReportPath & "','OpenReport','width=450," _
                & "height=400,menubar=yes,resizable=yes,status=no,location=no,titlebar=no,scrollbars=yes,modal=yes')</script>"
            RegisterStartupScript("OpenReport", strFBName)
        Catch ex As Exception
            Throw ex
        End Try
    End Sub
#End Region


#Region "Page Caption Mapping to PageControlsCaption.xml"

    ''' <summary>
    ''' Sets every caption label through FnAsgnCaptn, passing the XML document, two control names
    ''' and a default read from resources. The resource key is the module segment, an underscore and
    ''' the name; for example, module "UL" and "Qty" give "UL_Qty".
    ''' </summary>
    Private Sub ProcAsgnValToCaptn(ByRef xmlDoc As XmlDocument)
        Try

            Dim strModId As String
            strModId = FnRetPageHdnVal(HdnPageQryStrVal.Value, 1)

            ' This is the only label whose second argument, "Purchase", differs from the name used
            ' in its resource key.
            LTXTPGCaption.Text = FnAsgnCaptn(xmlDoc, "Purchase", "PGCaption", objTdll.FNReadResource(strModId & "_" & "PGCaption", strlang, "CAPTION"))


            LMULSplRmk1.Text = FnAsgnCaptn(xmlDoc, "SplRmk1", "SplRmk1", objTdll.FNReadResource(strModId & "_" & "SplRmk1", strlang, "CAPTION"))


            LMULSplRmk2.Text = FnAsgnCaptn(xmlDoc, "SplRmk2", "SplRmk2", objTdll.FNReadResource(strModId & "_" & "SplRmk2", strlang, "CAPTION"))


            LTXTProvForDepre.Text = FnAsgnCaptn(xmlDoc, "ProvForDepre", "ProvForDepre", objTdll.FNReadResource(strModId & "_" & "ProvForDepre", strlang, "CAPTION"))


            LTXTClosureMode.Text = FnAsgnCaptn(xmlDoc, "ClosureMode", "ClosureMode", objTdll.FNReadResource(strModId & "_" & "ClosureMode", strlang, "CAPTION"))


            LTXTClosureDate.Text = FnAsgnCaptn(xmlDoc, "ClosureDate", "ClosureDate", objTdll.FNReadResource(strModId & "_" & "ClosureDate", strlang, "CAPTION"))


            LTXTGuranteePeriod.Text = FnAsgnCaptn(xmlDoc, "GuranteePeriod", "GuranteePeriod", objTdll.FNReadResource(strModId & "_" & "GuranteePeriod", strlang, "CAPTION"))


            LTXTGuranteeExpDate.Text = FnAsgnCaptn(xmlDoc, "GuranteeExpDate", "GuranteeExpDate", objTdll.FNReadResource(strModId & "_" & "GuranteeExpDate", strlang, "CAPTION"))


            LTXTAssetDesc.Text = FnAsgnCaptn(xmlDoc, "AssetDesc", "AssetDesc", objTdll.FNReadResource(strModId & "_" & "AssetDesc", strlang, "CAPTION"))


            LTXTPriceForQty.Text = FnAsgnCaptn(xmlDoc, "PriceForQty", "PriceForQty", objTdll.FNReadResource(strModId & "_" & "PriceForQty", strlang, "CAPTION"))


            LTXTTotalPrice.Text = FnAsgnCaptn(xmlDoc, "TotalPrice", "TotalPrice", objTdll.FNReadResource(strModId & "_" & "TotalPrice", strlang, "CAPTION"))


            LTXTServiceProvider.Text = FnAsgnCaptn(xmlDoc, "ServiceProvider", "ServiceProvider", objTdll.FNReadResource(strModId & "_" & "ServiceProvider", strlang, "CAPTION"))


            LTXTDateOfPurchase.Text = FnAsgnCaptn(xmlDoc, "DateOfPurchase", "DateOfPurchase", objTdll.FNReadResource(strModId & "_" & "DateOfPurchase", strlang, "CAPTION"))


            LTXTDateOfInstall.Text = FnAsgnCaptn(xmlDoc, "DateOfInstall", "DateOfInstall", objTdll.FNReadResource(strModId & "_" & "DateOfInstall", strlang, "CAPTION"))


            LTXTQty.Text = FnAsgnCaptn(xmlDoc, "Qty", "Qty", objTdll.FNReadResource(strModId & "_" & "Qty", strlang, "CAPTION"))


            LTXTSellerCode.Text = FnAsgnCaptn(xmlDoc, "SellerCode", "SellerCode", objTdll.FNReadResource(strModId & "_" & "SellerCode", strlang, "CAPTION"))


            LCBOAssetType.Text = FnAsgnCaptn(xmlDoc, "AssetType", "AssetType", objTdll.FNReadResource(strModId & "_" & "AssetType", strlang, "CAPTION"))


            LTXTInvoiceNo.Text = FnAsgnCaptn(xmlDoc, "InvoiceNo", "InvoiceNo", objTdll.FNReadResource(strModId & "_" & "InvoiceNo", strlang, "CAPTION"))


            LTXTBrID.Text = FnAsgnCaptn(xmlDoc, "BrID", "BrID", objTdll.FNReadResource(strModId & "_" & "BrID", strlang, "CAPTION"))


            LTXTPrdID.Text = FnAsgnCaptn(xmlDoc, "PrdID", "PrdID", objTdll.FNReadResource(strModId & "_" & "PrdID", strlang, "CAPTION"))


            LTXTAccountID.Text = FnAsgnCaptn(xmlDoc, "AccountID", "AccountID", objTdll.FNReadResource(strModId & "_" & "AccountID", strlang, "CAPTION"))


            LTXTGN_AssetDetails.Text = FnAsgnCaptn(xmlDoc, "AssetDetails", "AssetDetails", objTdll.FNReadResource(strModId & "_" & "AssetDetails", strlang, "CAPTION"))


            LTXTGN_GuranteeDetails.Text = FnAsgnCaptn(xmlDoc, "GuranteeDetails", "GuranteeDetails", objTdll.FNReadResource(strModId & "_" & "GuranteeDetails", strlang, "CAPTION"))

        Catch ex As Exception
            Throw ex
        End Try
    End Sub

#End Region

End Class
