' Handles the page's toolbar actions (cancel, clear, edit, add, open in view mode), registers the
' client scripts that drive the toolbar, focus, tasks and report windows, builds the child menu
' XML and fills the field captions. The actions share state through ViewState: Cancel, Add, Edit
' and View set the ClrKeyFlds and ClrNonKeyFlds flags, and ProcClearAction reads them later to
' decide what to wipe. Opening runs in a fixed order: ProcMainPgOpenAction checks FnRetValues,
' stores entity and dataset fields, then calls ProcViewPgOpenAction, which calls
' FnChangeToPreTBAction. Several values come from the segments of HdnPageQryStrVal: segment 1 is
' used as the menu or module id and segment 2 as the screen id.
Imports OM_CustInfo.UL_OM_Selling
Imports DAL_CustInfo.ClsUL_Selling
Imports System.Web
Imports System.Web.UI.WebControls
Imports System.Web.UI
Imports System.Xml
Imports TTDateWeb.TTDateWeb
Imports System.Data
Imports OM_CustInfo.TT_MainPage

Partial Public Class UL_Selling_Add
    Inherits System.Web.UI.Page


    ''' <summary>
    ''' Returns the page to a blank state by clearing the record status labels and their matching
    ''' column values and hiding the child menu. It then sets both clear flags True, so a later
    ''' ProcClearAction wipes both key and non-key fields, and hides the non-key fields.
    ''' </summary>
    Private Sub ProcCancelAction()
        Try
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

            ViewState("ClrKeyFlds") = True
            ViewState("ClrNonKeyFlds") = True
            ViewState("FocusToCtrl") = Nothing
            ' The session key is the screen id followed by "PrntTlBarAXN", so only this screen's
            ' stored parent toolbar action is dropped.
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
    ''' Clears only what the flags allow: after Cancel both groups are cleared, after Add only
    ''' non-key fields, and after Edit or View neither, while FnClearDataset runs in every case. Key
    ''' fields are handled first, so when both groups are cleared the key branch gets the first
    ''' chance to set focus.
    ''' </summary>
    Private Sub ProcClearAction()
        Try
            If ViewState("ClrKeyFlds") = True Then
                FnClearKeyCtls()
                If Not IsChildPage Then
                    FnClearParentFrmKeyCtls()
                End If

                ' The check keeps a focus script already registered in this request, such as the
                ' one from SetFocus, from being replaced.
                If Not IsStartupScriptRegistered("focus") Then
                    FnFocusToFirstKCtl()
                End If
            End If
            If ViewState("ClrNonKeyFlds") = True Then
                FnClearCtls()
                If Not IsChildPage Then
                    FnClearParentFrmCtls()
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

    ''' <summary>
    ''' FnRetValues reports success as "-1". Any other result shows the message page for the current
    ''' tool action. On success the record is loaded and the toolbar change string is prefixed with
    ''' the action. For example, ToolTxt "E" with HdnDynTlBrChange "X" gives "E#D|Y:X" when the
    ''' record's modified status is "Y", and "E#X" otherwise.
    ''' </summary>
    Private Sub ProcEditAction()
        Try

            Dim strResult As Object
            strResult = FnRetValues()
            If strResult <> "-1" Then
                FnShowMsgPage(ToolTxt.Value.Trim, False)
            Else
                FnRetriveFromDs()
                If FnRtnColValue("evRecModifiedStatus") = "Y" Then
                    HdnDynTlBrChange.Value = ToolTxt.Value + "#D|Y:" + HdnDynTlBrChange.Value
                Else
                    HdnDynTlBrChange.Value = ToolTxt.Value + "#" + HdnDynTlBrChange.Value
                End If
                ' Both flags stay False, so a Clear during editing keeps the loaded values.
                ViewState("ClrKeyFlds") = False
                ViewState("ClrNonKeyFlds") = False

                FnShowNonKeyFlds(True, True)
                FnEnableBtnCtls(True)

                ' When HDNDisableAll is "Y", the fields are shown first and then locked, so the
                ' record is visible but read-only while the buttons stay enabled.
                If HDNDisableAll.Value = "Y" Then
                    FnEnableCtls(False)
                    FnEnableSubCtls(False)
                End If
            End If
        Catch
            Throw
        End Try
    End Sub
    ''' <summary>
    ''' Works like Edit, but it empties the non-key controls (and the parent form's controls on a
    ''' top-level page) before loading. It also leaves ClrNonKeyFlds True, so a later Clear wipes
    ''' only the non-key fields and keeps the key.
    ''' </summary>
    Private Sub ProcAddAction()
        Try
            Dim strResult As Object
            strResult = FnRetValues()
            If strResult <> "-1" Then
                FnShowMsgPage(ToolTxt.Value.Trim, False)
            Else
                If Not IsChildPage Then
                    FnClearParentFrmCtls()
                End If
                FnClearCtls()
                FnRetriveFromDs()
                HdnDynTlBrChange.Value = ToolTxt.Value + "#" + HdnDynTlBrChange.Value
                ViewState("ClrKeyFlds") = False
                ViewState("ClrNonKeyFlds") = True

                FnShowNonKeyFlds(True, True)
                FnEnableBtnCtls(True)
            End If
        Catch
            Throw
        End Try
    End Sub
    Private Sub ProcMainPgOpenAction()
        Try
            Dim vStrScrID As String
            Dim vStrMenuPath As String
            Dim vStrACR As String
            Dim Objectvalue As Object

            Dim vStrMenuID As String

            vStrMenuID = FnRetPageHdnVal(HdnPageQryStrVal.Value, 1)
            vStrScrID = FnRetPageHdnVal(HdnPageQryStrVal.Value, 2)
            vStrMenuPath = FnRetPageHdnVal(HdnPageQryStrVal.Value, 3)
            vStrACR = FnRetPageHdnVal(HdnPageQryStrVal.Value, 4)
            Objectvalue = FnRetValues()

            ' On failure DoLdCMenu is set to "N" and the page is not switched to view mode.
            If Objectvalue <> "-1" Then
                FnShowMsgPage(ToolTxt.Value.Trim, False)
                ViewState("DoLdCMenu") = "N"
                Exit Sub
            End If

            AsgnEntColintoStorage()
            AsgnDsfldsintoSession()

            ViewState("DoLdCMenu") = "Y"
            ProcViewPgOpenAction()
        Catch
            Throw
        End Try

    End Sub
    ''' <summary>
    ''' Forces the tool action to "V", rebuilds the client toolbar, loads the record and shows the
    ''' non-key fields. Inputs and sub-controls are disabled, but the buttons stay enabled so the
    ''' user can move on to another action.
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
    Private Sub FnChangeToPreTBAction()
        Try

            Dim vStrScriptlet As String
            Dim strScrTyp As String

            ' The screen type comes from ViewState("ScrType") when present. Otherwise it is "Y" if
            ' the page has a child page and "N" if not, and the value is both saved in HdnScrType
            ' and passed to objTB.Build and objTB.fnChangeTBBtn on the client.
            If (ViewState("ScrType") <> Nothing) Then

                strScrTyp = ViewState("ScrType")
            Else
                If blnHasChildPage = True Then
                    strScrTyp = "Y"
                Else
                    strScrTyp = "N"
                End If
            End If

            HdnScrType.Value = Trim(strScrTyp)
            vStrScriptlet = "<SCRIPT language='javascript'>objTB.Build('" + Trim(strScrTyp) + "');objTB.fnChangeTBBtn('" + Trim(strScrTyp) + "');</SCRIPT>"
            RegisterStartupScript("ChangeToPreTBAction", vStrScriptlet)
        Catch
            Throw
        End Try

    End Sub

    ''' <summary>
    ''' Registers the script under the fixed key "focus", which ProcClearAction tests. The client
    ''' script focuses the element only when it is not disabled, because focusing a disabled control
    ''' would raise a browser error.
    ''' </summary>
    Private Sub SetFocus(ctrl As String)
        Try
            Dim strStartupScript As String
            strStartupScript = "<SCRIPT language='javascript'>if (document.getElementById('" + ctrl + "').disabled == false){document.getElementById('" + ctrl + "').focus()};</SCRIPT>"
            RegisterStartupScript("focus", strStartupScript)
        Catch
            Throw
        End Try
    End Sub

    ''' <summary>
    ''' Wraps the given JavaScript in a script block. Because IsFromPB chooses between the keys
    ''' "OMTask" and "DefaultOMTask", one script of each kind can be registered in the same
    ''' response.
    ''' </summary>
    Private Sub ProcRegStartOMTask(strTaskGroup As String, Optional IsFromPB As Boolean = False)
        Try
            Dim strTaskScript As String = "<SCRIPT language='javascript'>" + strTaskGroup + "</SCRIPT>"
            If Not IsFromPB Then
                RegisterStartupScript("OMTask", strTaskScript)
            Else
                RegisterStartupScript("DefaultOMTask", strTaskScript)
            End If

        Catch
            Throw
        End Try
    End Sub

    ''' <summary>
    ''' Blanks the seven control-action columns of each TBLOMTASK row in place but keeps the rows
    ''' themselves, so the table's shape is kept for later use.
    ''' </summary>
    Private Sub ProcClearOMTaskDS(ByRef dsFlds As DataSet)
        Try
            Dim intCnt As Integer
            For intCnt = 0 To dsFlds.Tables("TBLOMTASK").Rows.Count - 1
                With dsFlds.Tables("TBLOMTASK").Rows(intCnt)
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
    ''' Copies caption overrides from DView into the page XML. The menu id prefix plus one separator
    ''' character is removed from each row's Name: Mid is 1-based, so with Prefix "M01" and Name
    ''' "M01_BrID", Mid starts at 5 and gives "BrID". The Value is written into the first
    ''' PageCtlCaption of the matching DETAIL/Table node, and names with no match are skipped.
    ''' </summary>
    Private Sub ProcAsgnCaptn(ByRef xmlDoc As XmlDocument, DView As DataView)
        Dim Prefix As String = FnRetPageHdnVal(HdnPageQryStrVal.Value, 1)
        Try
            Dim CtlName As String
            Dim cnt, DviewCnt As Integer
            Dim CtlNameNode As XmlNode
            Dim CaptnNode As XmlNodeList
            Dim XPattern As String
            For DviewCnt = 0 To DView.Count - 1
                CtlName = Mid(DView(DviewCnt).Item("Name"), Prefix.Length + 2)
                XPattern = "DETAIL/Table[PageCtlName='" & CtlName & "']/PageCtlName"
                CtlNameNode = xmlDoc.SelectSingleNode(XPattern)
                If Not IsNothing(CtlNameNode) Then
                    CaptnNode = CtlNameNode.ParentNode.SelectNodes("PageCtlCaption")
                    If CaptnNode.Count > 0 Then
                        CaptnNode.Item(0).InnerText = DView(DviewCnt).Item("Value")
                    End If
                End If
            Next DviewCnt
        Catch
            Throw
        End Try
    End Sub
    ''' <summary>
    ''' Builds the child menu for the current tool action and binds it to Xml2. The module id comes
    ''' from the MID query string when given, otherwise from segment 1.
    ''' </summary>
    Private Sub ProcChildMenu(ByVal StrToolTxt As String)
        Try
            Dim strMODID As String

            Dim ds As New DataSet


            If Not (Request.QueryString("MID") = "") Then
                strMODID = Request.QueryString("MID")
            Else
                strMODID = FnRetPageHdnVal(HdnPageQryStrVal.Value, 1)

            End If

            ' The first argument joins the user id, the screen id and a timestamp.
            ds = ObjOmMgr.FnGetChildMnuDetl(Session("evUsrId") + FnRetPageHdnVal(HdnPageQryStrVal.Value, 2) + FnDateTimeStamp(Global_asax.DateFormat), StrToolTxt, Session("evUsrId"), strMODID, Session("evJobRole"))
            ds.DataSetName = "menubars"
            If ds.Tables.Count > 0 Then
                ds.Tables(0).TableName = "menus"
                ' A first column named "Exit", or an empty second table, means there is no child
                ' menu, so Xml2 is hidden.
                If ds.Tables(0).Columns(0).ColumnName = "Exit" Then
                    Xml2.Visible = False

                    Exit Sub
                End If
            End If
            If ds.Tables.Count > 1 Then
                If ds.Tables(1).Rows.Count = 0 Then
                    Xml2.Visible = False

                    Exit Sub
                Else
                    ds.Tables(1).TableName = "items"

                    Dim dr1 As DataRelation
                    ' Nested relations make GetXml write child rows inside their parent elements,
                    ' so the XML follows the menu hierarchy.
                    dr1 = New DataRelation("items", ds.Tables(0).Columns(0), ds.Tables(1).Columns(0), True)
                    ds.Relations.Add(dr1)

                    dr1.Nested = True

                End If
            End If

            Dim dsCount, tblCnt As Integer
            dsCount = ds.Tables.Count - 1
            ' Each level after the first links its column 1 to column 0 of the next table. For
            ' example, with three tables, table 1 becomes "items1" and table 2 becomes "items2",
            ' and the relations link 0 to 1 and 1 to 2.
            For tblCnt = 1 To dsCount

                ds.Tables(tblCnt).TableName = "items" & tblCnt
                If tblCnt + 1 <= ds.Tables.Count - 1 Then
                    Dim dr1 As DataRelation
                    dr1 = New DataRelation("items" & tblCnt, ds.Tables(tblCnt).Columns(1), ds.Tables(tblCnt + 1).Columns(0), True)
                    ds.Relations.Add(dr1)
                    dr1.Nested = True
                End If
            Next


            Dim strXml As String = ds.GetXml()

            If ds.Tables.Count > 1 Then
                For tblCnt = 1 To dsCount
                    ' The numbered element names exist only to keep the table names unique, and
                    ' the replacements turn every level back into a plain items element.
                    strXml = Replace(strXml, "<items" & tblCnt & ">", "<items>")
                    strXml = Replace(strXml, "</items" & tblCnt & ">", "</items>")
                Next
            End If

            If ds.Tables.Count > 0 Then

                Dim doc As New XmlDocument

                doc.LoadXml(strXml)
                Xml2.Document = doc

                Xml2.Visible = True
            End If
        Catch
            Throw
        End Try
    End Sub
    ''' <summary>
    ''' Backslashes are doubled so that the path survives inside the JavaScript string literal, and
    ''' the report opens in a popup window named OpenReport.
    ''' </summary>
    Private Sub ProcGenerateRpt(StrReportPath As String)
        Try
            StrReportPath = StrReportPath.Replace("\", "\\")
            Dim strStartupScript As String
            strStartupScript = "<script language='javascript'>window.open('" + StrReportPath + "','OpenReport','width=450,height=400,menubar=yes,resizable=yes,status=no,location=no,titlebar=no,scrollbars=yes,modal=yes')</script>"
            RegisterStartupScript("OpenReport", strStartupScript)
        Catch
            Throw
        End Try
    End Sub

    Private Sub ProcAsgnValToCaptn(ByRef xmlDoc As XmlDocument)
        Try

            ' Segment 1 is the same menu id that ProcAsgnCaptn removes from control names, so
            ' resource keys and XML captions use the same field keys.
            Dim MenuId As String = FnRetPageHdnVal(HdnPageQryStrVal.Value, 1)
            ' Each label gets its text from FnAsgnCaptn with an English default, the field key and
            ' a resource read under the key "<menu id>_<field key>".
            LTXTPGCaption.Text = FnAsgnCaptn(xmlDoc, "Internal Account Transaction", "PGCaption", objTdll.FNReadResource(MenuId + "_PGCaption", strlang, "CAPTION"))
            LTXTBrID.Text = FnAsgnCaptn(xmlDoc, "Branch ID", "BrID", objTdll.FNReadResource(MenuId + "_BrID", strlang, "CAPTION"))
            LCBOCyID.Text = FnAsgnCaptn(xmlDoc, "Currency ID", "CyID", objTdll.FNReadResource(MenuId + "_CyID", strlang, "CAPTION"))
            LTTNInsGrpID.Text = FnAsgnCaptn(xmlDoc, "Transactions ID", "InsGrpID", objTdll.FNReadResource(MenuId + "_InsGrpID", strlang, "CAPTION"))
            LTXTAcctID.Text = FnAsgnCaptn(xmlDoc, "Account ID", "AcctID", objTdll.FNReadResource(MenuId + "_AcctID", strlang, "CAPTION"))
            LTXTOprID.Text = FnAsgnCaptn(xmlDoc, "Business Operation", "OprID", objTdll.FNReadResource(MenuId + "_OprID", strlang, "CAPTION"))
            LLBLBusnDt.Text = FnAsgnCaptn(xmlDoc, "Business Date", "BusnDt", objTdll.FNReadResource(MenuId + "_BusnDt", strlang, "CAPTION"))
            LCHKCHKForIDH.Text = FnAsgnCaptn(xmlDoc, "Fetch Transactions", "CHKForIDH", objTdll.FNReadResource(MenuId + "_CHKForIDH", strlang, "CAPTION"))
        Catch
            Throw
        End Try
    End Sub

End Class
