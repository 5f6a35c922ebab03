Imports System.Xml

Partial Public Class UL_Nach_umnrno
    Inherits System.Web.UI.Page

    Dim strlang As String, dsFlds As DataSet
    Dim StrScrType As String
    Dim IsChildPage As Boolean '--- indicates is the child page, enables the validation of parentkeyfld value

    Protected WithEvents Xml2 As Global.System.Web.UI.WebControls.Xml
    Protected WithEvents HdnPageQryStrVal As Global.System.Web.UI.HtmlControls.HtmlInputHidden
    Protected WithEvents HdnScrType As Global.System.Web.UI.HtmlControls.HtmlInputHidden
    Protected WithEvents txtGetIt As Global.System.Web.UI.HtmlControls.HtmlInputText
    Protected WithEvents ToolTxt As Global.System.Web.UI.HtmlControls.HtmlInputHidden
    Protected WithEvents HdnErrMsgTxt As Global.System.Web.UI.HtmlControls.HtmlInputHidden
    Protected WithEvents sbModifiedBy As Global.System.Web.UI.HtmlControls.HtmlTableCell
    Protected WithEvents sbModifiedDate As Global.System.Web.UI.HtmlControls.HtmlTableCell
    Protected WithEvents sbRecStatus As Global.System.Web.UI.HtmlControls.HtmlTableCell
    Protected WithEvents sbRecModifiedStatus As Global.System.Web.UI.HtmlControls.HtmlTableCell
    Protected WithEvents HdnDynTlBrChange As Global.System.Web.UI.HtmlControls.HtmlInputHidden
    Protected WithEvents HDNDisableAll As Global.System.Web.UI.HtmlControls.HtmlInputHidden
    Protected WithEvents LCBOPurpose As Global.System.Web.UI.WebControls.Label
    Protected WithEvents LFILFilePath As Global.System.Web.UI.WebControls.Label
    Protected WithEvents LTXTPGCaption As Global.System.Web.UI.WebControls.Label

#Region "Page level subroutines for User actions"

    '--- Actions to be performed for DraftAction
    '--- Saves the record and shows a message in the message page
    Private Sub ProcDraftAction()
        Try
            If FnSaveValues() <> "-1" Then
                FnShowMsgPage(ToolTxt.Value.Trim, False)
                Exit Sub
            Else
                '--- Fn to show non -key fields
                FnRetriveFromDs()
                HdnDynTlBrChange.Value = ToolTxt.Value & "#" & HdnDynTlBrChange.Value
                Me.ViewState("ClrKeyFlds") = True
                Me.ViewState("ClrNonKeyFlds") = True
                HdnErrMsgTxt.Value = "-1"
                FnShowMsgPage("F", True)
            End If
        Catch
            Throw
        End Try
    End Sub

    '--- Actions to be performed for GetHistoryAction
    '--- Displays the history of values for corresponding record
    Private Sub ProcGetHistoryAction()
        Try
            If FnGetHistoryValues() <> "-1" Then
                FnShowMsgPage(ToolTxt.Value.Trim, False)
                Exit Sub
            Else
                FnRetriveFromDs()
                HdnDynTlBrChange.Value = ToolTxt.Value & "#" & HdnDynTlBrChange.Value
                Me.ViewState("ClrKeyFlds") = False
                Me.ViewState("ClrNonKeyFlds") = False
                FnShowNonKeyFlds(False, True)
                FnEnableBtnCtls(True)
                SetFocus("txtGetIt")

            End If
        Catch
            Throw
        End Try
    End Sub

    '--- Actions to be performed for GetDraftAction
    Private Sub ProcGetDraftAction()
        Try
            If FnGetDraftValues() <> "-1" Then
                FnShowMsgPage(ToolTxt.Value.Trim, False)
                Exit Sub
            Else
                FnRetriveFromDs()
                HdnDynTlBrChange.Value = ToolTxt.Value & "#" & HdnDynTlBrChange.Value
                Me.ViewState("ClrKeyFlds") = False
                Me.ViewState("ClrNonKeyFlds") = False
                FnShowNonKeyFlds(True, True)
                FnEnableBtnCtls(True)
            End If
        Catch
            Throw
        End Try
    End Sub

    '--- Actions to be performed for GetUnauthorisedAction
    '--- Gets the record which is marked as ModifiedStatus
    '--- Then enables the Authorise and Reject buttons and disables other buttons
    Private Sub ProcGetUnauthorised()
        Try
            If FnGetUnauthorised() <> "-1" Then
                FnShowMsgPage(ToolTxt.Value.Trim, False)
                Exit Sub
            Else
                FnRetriveFromDs()
                HdnDynTlBrChange.Value = ToolTxt.Value & "#" & HdnDynTlBrChange.Value
                Me.ViewState("ClrKeyFlds") = False
                Me.ViewState("ClrNonKeyFlds") = False
                FnShowNonKeyFlds(False, False)
                FnEnableKeyCtls(False)
                FnEnableSubKeyCtls(False)
                FnEnableBtnCtls(True)
                SetFocus("txtGetIt")
            End If
        Catch
            Throw
        End Try
    End Sub

    '--- Actions to be performed for Approve Draft
    Private Sub ProcApprovalAction()
        Try
            If FnSaveValues() <> "-1" Then
                FnShowMsgPage(ToolTxt.Value.Trim, False)
                FnClearCtls()
                FnClearDataset()
                Exit Sub
            Else
                FnRetriveFromDs()
                HdnDynTlBrChange.Value = ToolTxt.Value & "#" & HdnDynTlBrChange.Value
                Me.ViewState("ClrKeyFlds") = True
                Me.ViewState("ClrNonKeyFlds") = True
                HdnErrMsgTxt.Value = "-1"
                FnShowMsgPage("AP", True)
            End If
        Catch
            Throw
        End Try
    End Sub

    '--- Actions to be performed for Reject Draft
    Private Sub ProcRejectAction()
        Try
            If FnSaveValues() <> "-1" Then
                FnShowMsgPage(ToolTxt.Value.Trim, False)
                Exit Sub
            Else
                FnRetriveFromDs()
                HdnDynTlBrChange.Value = ToolTxt.Value & "#" & HdnDynTlBrChange.Value
                Me.ViewState("ClrKeyFlds") = True
                Me.ViewState("ClrNonKeyFlds") = True
                HdnErrMsgTxt.Value = "-1"
                FnShowMsgPage("R", True)
            End If
        Catch
            Throw
        End Try
    End Sub

    '--- Actions to be performed for Confirm
    Private Sub ProcConfirmAction()
        Try
            If FnSaveValues() <> "-1" Then
                FnShowMsgPage(ToolTxt.Value.Trim, False)
                Exit Sub
            Else
                FnRetriveFromDs()
                HdnDynTlBrChange.Value = ToolTxt.Value & "#" & HdnDynTlBrChange.Value
                Me.ViewState("ClrKeyFlds") = True
                Me.ViewState("ClrNonKeyFlds") = True
                HdnErrMsgTxt.Value = "-1"
                FnShowMsgPage("CN", True)
            End If
        Catch
            Throw
        End Try
    End Sub

    '--- Actions to be performed for Execute
    Private Sub ProcExecuteAction()
        Try
            If FnExecuteValues() <> "-1" Then
                FnShowMsgPage(ToolTxt.Value.Trim, False)
                Exit Sub
            Else
                HdnErrMsgTxt.Value = "-1"
                FnShowMsgPage("E", True)
            End If
        Catch
            Throw
        End Try
    End Sub

    '--- Actions to be performed for Print
    Private Sub ProcPrintAction()
        Try
            If FnPrintValues() <> "-1" Then
                FnShowMsgPage(ToolTxt.Value.Trim, False)
                Exit Sub
            Else
                With dsFlds.Tables("TBLCONTROLDEF").Rows(0)
                    ProcGenerateRpt(.Item("URL"))
                End With
                FnFocusToFirstCtl()
            End If
        Catch
            Throw
        End Try
    End Sub

    '--- Actions to be performed for Delete
    '--- Once Delete is record set modifiedstatus = 'Y' which indicates the deleted record
    Private Sub ProcDeleteAction()
        Try
            If FnDeleteValues() <> "-1" Then
                FnShowMsgPage(ToolTxt.Value.Trim, False)
                Exit Sub
            Else
                FnRetriveFromDs()
                HdnDynTlBrChange.Value = ToolTxt.Value & "#" & HdnDynTlBrChange.Value
                HdnErrMsgTxt.Value = "-1"
                FnShowMsgPage("D", True)
            End If
        Catch
            Throw
        End Try
    End Sub

    '--- Actions to be performed for Cancel Edit
    Private Sub ProcCancelAction()
        Try
            If (IsChildPage = False) Then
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
            Me.ViewState("ClrKeyFlds") = True
            Me.ViewState("ClrNonKeyFlds") = True
            Me.ViewState("FocusToCtrl") = Nothing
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

    '--- Actions to be performed for Clear
    '--- Clears the key and non-key controls as marked by the previous action
    Private Sub ProcClearAction()
        Try
            If Me.ViewState("ClrKeyFlds") = True Then
                FnClearKeyCtls()
                If Not IsChildPage Then FnClearParentFrmKeyCtls()
                If Not IsStartupScriptRegistered("focus") Then FnFocusToFirstKCtl()
            End If
            If Me.ViewState("ClrNonKeyFlds") = True Then
                FnClearCtls()
                If Not IsChildPage Then FnClearParentFrmCtls()
                If Not IsStartupScriptRegistered("focus") Then FnFocusToFirstCtl()
            End If
            FnClearDataset()
        Catch
            Throw
        End Try
    End Sub

    '--- Actions to be performed for Edit Action
    '--- Shows the non-key fields for edit
    Private Sub ProcEditAction()
        Try
            If FnRetValues() <> "-1" Then
                FnShowMsgPage(ToolTxt.Value.Trim, False)
                Exit Sub
            Else
                FnRetriveFromDs()
                '--- if the record is marked as deleted, then user should not be allowed to modify any field
                If FnRtnColValue("evRecModifiedStatus") = "Y" Then
                    HdnDynTlBrChange.Value = ToolTxt.Value & "#D|Y:" & HdnDynTlBrChange.Value
                Else
                    HdnDynTlBrChange.Value = ToolTxt.Value & "#" & HdnDynTlBrChange.Value
                End If
                Me.ViewState("ClrKeyFlds") = False
                Me.ViewState("ClrNonKeyFlds") = False
                FnShowNonKeyFlds(True, True)
                FnEnableBtnCtls(True)
                If HDNDisableAll.Value = "Y" Then
                    FnEnableCtls(False)
                    FnEnableSubCtls(False)
                End If

            End If
        Catch
            Throw
        End Try
    End Sub

    '--- Actions to be performed for Add Action
    '--- Clears all non-key controls and show them for new entry
    Private Sub ProcAddAction()
        Try
            If FnRetValues() <> "-1" Then
                FnShowMsgPage(ToolTxt.Value.Trim, False)
                Exit Sub
            Else
                If Not IsChildPage Then FnClearParentFrmCtls()
                FnClearCtls()
                FnRetriveFromDs()
                HdnDynTlBrChange.Value = ToolTxt.Value & "#" & HdnDynTlBrChange.Value
                Me.ViewState("ClrKeyFlds") = False
                Me.ViewState("ClrNonKeyFlds") = True
                FnShowNonKeyFlds(True, True)
                FnEnableBtnCtls(True)
            End If
        Catch
            Throw
        End Try
    End Sub

    '--- Actions to be performed for Main Page Open Action
    '--- Saves the record and shows a message in the message page and opens main page
    Private Sub ProcMainPgOpenAction()
        Try
            Dim StrMenuId As String = FnRetPageHdnVal(HdnPageQryStrVal.Value, 1)
            Dim StrScrId As String = FnRetPageHdnVal(HdnPageQryStrVal.Value, 2)
            Dim StrMPT As String = FnRetPageHdnVal(HdnPageQryStrVal.Value, 3)
            Dim StrAcr As String = FnRetPageHdnVal(HdnPageQryStrVal.Value, 4)
            Dim ObjResult As Object = FnRetValues()

            If ObjResult <> "-1" Then
                FnShowMsgPage(ToolTxt.Value.Trim, False)
                Me.ViewState("DoLdCMenu") = "N"
                Exit Sub
            Else
                AsgnEntColintoStorage()
                AsgnDsfldsintoSession()
                Me.ViewState("DoLdCMenu") = "Y"
                If IsChildPage Then
                    Response.Redirect(StrOpenPageName & "?ACR=" & StrAcr & "&MID=" & StrMenuId & "&SCR=" & StrScrId & "&MPT=" & StrMPT & "&SCRTYP=" & StrScrType & "&CHILD=YES", False)
                Else

                    Response.Redirect(StrOpenPageName & "?ACR=" & StrAcr & "&MID=" & StrMenuId & "&SCR=" & StrScrId & "&MPT=" & StrMPT & "&SCRTYP=" & StrScrType, False)
                End If

            End If
        Catch
            Throw
        End Try
    End Sub

    '--- Function to be used for preview action
    Private Sub ProcViewPgOpenAction()
        Try
            ToolTxt.Value = "V"
            FnChangeToPreTBAction()
            FnRetriveFromDs()
            HdnDynTlBrChange.Value = ToolTxt.Value & "#" & HdnDynTlBrChange.Value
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

#End Region

#Region "Page level Manipulation Functions"

    '--- function to change toolbar from upper to lower
    Private Sub FnChangeToPreTBAction()
        Try
            Dim ShowPreToolBar As String
            Dim StrScrType As String

            If Me.ViewState("ScrType") <> Nothing Then
                StrScrType = CStr(Me.ViewState("ScrType"))
            Else
                If blnHasChildPage Then
                    StrScrType = "Y"
                Else
                    StrScrType = "N"
                End If

            End If
            HdnScrType.Value = Trim(StrScrType)

            ShowPreToolBar = "<SCRIPT language='javascript'>objTB.Build('" & Trim(StrScrType) & "');objTB.fnChangeTBBtn('" & Trim(StrScrType) & "');</SCRIPT>"
            RegisterStartupScript("ChangeToPreTBAction", ShowPreToolBar)
        Catch
            Throw
        End Try
    End Sub

    '--- Set Focus to passed Control
    Private Sub SetFocus(ByVal ctrl As String)
        Try
            Dim StrFocusScript As String

            StrFocusScript = "<SCRIPT language='javascript'>if (document.getElementById('" & ctrl & "').disabled == false){document.getElementById('" & ctrl & "').focus()};</SCRIPT>"
            RegisterStartupScript("focus", StrFocusScript)
        Catch
            Throw
        End Try
    End Sub

    '--- Loads objects of Other Menus or Other Transaction.
    Private Sub ProcRegStartOMTask(ByVal strTaskGroup As String, Optional ByVal IsFromPB As Boolean = False)
        Try
            Dim strScriptOMTask As String
            strScriptOMTask = "<SCRIPT language='javascript'>" & strTaskGroup & "</SCRIPT>"

            If IsFromPB = False Then
                RegisterStartupScript("OMTask", strScriptOMTask)
            Else
                RegisterStartupScript("DefaultOMTask", strScriptOMTask)
            End If
        Catch
            Throw
        End Try
    End Sub

    '--- Function to clear OMTask from Tbl List.
    Private Sub ProcClearOMTaskDS(ByRef dsFlds As DataSet)
        Try
            Dim Tlmaxrow As Integer = dsFlds.Tables("TBLOMTASK").Rows.Count - 1
            Dim i As Integer
            For i = 0 To Tlmaxrow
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

    '--- Substitutes the CaptionID values in the page schema with Caption strings
    '--- Input Param 1:        xmlDoc - XmlDocument object (By Ref) containing the Schema of Page
    '--- Input Param 2:        DView - DataView holding the control names and their Captions
    '--- Output:               Returns Nothing
    Private Sub ProcAsgnCaptn(ByRef xmlDoc As XmlDocument, ByVal DView As DataView)
        Dim ctlIdPfx As String = FnRetPageHdnVal(HdnPageQryStrVal.Value, 1)
        Try
            Dim intRowCtr As Integer
            Dim PgXmlList As XmlNodeList
            Dim FldNode As XmlNode
            Dim StrXpath As String
            For intRowCtr = 0 To DView.Count - 1
                '--- Use the Caption ID to search the XML
                StrXpath = "DETAIL/Table[PageCtlName='" & Mid(DView(intRowCtr)("Name"), ctlIdPfx.Length + 2) & "']/PageCtlName"
                FldNode = xmlDoc.SelectSingleNode(StrXpath)
                If Not IsNothing(FldNode) Then
                    '--- Within the Table node  of the Caption ID, we are going to change the PageCtlCaption node value to actual Caption from database
                    PgXmlList = FldNode.ParentNode.SelectNodes("PageCtlCaption")
                    If PgXmlList.Count > 0 Then
                        PgXmlList.Item(0).InnerText = CStr(DView(intRowCtr)("Value"))
                    End If
                End If
            Next

        Catch
            Throw
        End Try
    End Sub

    '--- Function to show child menu
    Private Sub ProcChildMenu(ByVal StrToolTxt As String)
        Try
            Dim ChildMnuds As New DataSet        'Dataset to get the menu from the database
            Dim drRltn As DataRelation
            Dim i As Integer
            Dim StrChildMnuXml As String
            Dim strMenuId As String
            Dim xmlDoc As New XmlDocument
            If Request.QueryString("MID") <> "" Then
                strMenuId = Request.QueryString("MID")
            Else
                strMenuId = FnRetPageHdnVal(HdnPageQryStrVal.Value, 1)
            End If
            ChildMnuds = ObjOmMgr.FnGetChildMnuDetl(Session("evUsrId") + FnRetPageHdnVal(HdnPageQryStrVal.Value, 2) + FnDateTimeStamp(Global_asax.DateFormat), StrToolTxt, Session("evUsrId"), strMenuId, Session("evJobRole"))
            ChildMnuds.DataSetName = "menubars"
            If ChildMnuds.Tables.Count > 0 Then
                ChildMnuds.Tables(0).TableName = "menus"
                If ChildMnuds.Tables(0).Columns(0).ColumnName = "Exit" Then
                    Xml2.Visible = False
                    Exit Sub
                End If
            End If
            If ChildMnuds.Tables.Count > 1 Then
                If ChildMnuds.Tables(1).Rows.Count = 0 Then
                    Xml2.Visible = False
                    Exit Sub
                Else
                    ChildMnuds.Tables(1).TableName = "items"
                    drRltn = New DataRelation("items", ChildMnuds.Tables(0).Columns(0), ChildMnuds.Tables(1).Columns(0), True)
                    ChildMnuds.Relations.Add(drRltn)
                    drRltn.Nested = True
                End If
            End If
            For i = 1 To ChildMnuds.Tables.Count - 1
                ChildMnuds.Tables(i).TableName = "items" & i
                '--- Establish the relationship between the tables using DataRelation Object
                If i + 1 <= ChildMnuds.Tables.Count - 1 Then
                    drRltn = New DataRelation("items" & i, ChildMnuds.Tables(i).Columns(1), ChildMnuds.Tables(i + 1).Columns(0), True)
                    ChildMnuds.Relations.Add(drRltn)
                    drRltn.Nested = True
                End If
            Next i
            StrChildMnuXml = ChildMnuds.GetXml()
            If ChildMnuds.Tables.Count > 1 Then
                For i = 1 To ChildMnuds.Tables.Count - 1
                    StrChildMnuXml = Replace(StrChildMnuXml, "<items" & i & ">", "<items>", , , CompareMethod.Binary)
                    StrChildMnuXml = Replace(StrChildMnuXml, "</items" & i & ">", "</items>", , , CompareMethod.Binary)
                Next i
            End If
            '--- Load this XML into the XMLControl to display
            If ChildMnuds.Tables.Count > 0 Then
                xmlDoc.LoadXml(StrChildMnuXml)
                Xml2.Document = xmlDoc
                Xml2.Visible = True
            End If
        Catch
            Throw
        End Try
    End Sub

    '--- Function to start the report
    Private Sub ProcGenerateRpt(ByVal StrReportPath As String)
        Try
            StrReportPath = StrReportPath.Replace("\", "\\")
            '--- below javascript is used to open a new browser window 
            Dim StrScript As String
            StrScript = "<script language='javascript'>window.open('" & StrReportPath & "','OpenReport','width=450,height=400,menubar=yes,resizable=yes,status=no,location=no,titlebar=no,scrollbars=yes,modal=yes')</script>"
            RegisterStartupScript("OpenReport", StrScript)
        Catch
            Throw
        End Try
    End Sub

    '--- Assigning the Captions to Caption ID
    Private Sub ProcAsgnValToCaptn(ByRef xmlDoc As XmlDocument)
        Try
            Dim StrMenuId As String

            StrMenuId = FnRetPageHdnVal(HdnPageQryStrVal.Value, 1)
            LTXTPGCaption.Text = FnAsgnCaptn(xmlDoc, "UMNRNO Difference", "PGCaption", objTdll.FNReadResource(StrMenuId & "_PGCaption", strlang, "CAPTION"))

            LCBOPurpose.Text = FnAsgnCaptn(xmlDoc, "Purpose", "Purpose", objTdll.FNReadResource(StrMenuId & "_Purpose", strlang, "CAPTION"))
            LFILFilePath.Text = FnAsgnCaptn(xmlDoc, "FilePath", "FilePath", objTdll.FNReadResource(StrMenuId & "_FilePath", strlang, "CAPTION"))
        Catch
            Throw
        End Try
    End Sub

#End Region

End Class
