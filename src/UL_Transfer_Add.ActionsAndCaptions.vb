' Toolbar action handlers and caption and menu builders for the transfer page. Cancel, edit, add
' and open actions load or reset controls. They set the ViewState flags ClrKeyFlds and
' ClrNonKeyFlds, which ProcClearAction reads later to decide what to wipe. Most actions also
' prefix HDNDynTlBrChange with the current tool text. Client behaviour is sent as startup scripts
' registered under fixed keys, and ASP.NET keeps only the first script for each key in a request.
' Captions come from an XML document plus resource lookups, and the child menu is a dataset turned
' into nested XML.
Imports System.Data
Imports System.Xml
Imports OM_CustInfo
Imports DAL_CustInfo
Imports WELNONOFRW

Partial Public Class UL_Transfer_Add
    Inherits System.Web.UI.Page

    ''' <summary>
    ''' Resets the page to its empty state: blanks the status labels and their column values, hides
    ''' the child menu, drops the focus target, the task group and this page's session toolbar
    ''' action, then clears controls and dataset and hides non-key fields. Parent form controls are
    ''' touched only when this is not a child page.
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

            ' With both flags True, a later ProcClearAction wipes both key and non-key fields.
            ViewState("ClrKeyFlds") = True
            ViewState("ClrNonKeyFlds") = True
            ViewState("FocusToCtrl") = Nothing
            ' The session key is the page id (segment 2 of HdnPageQryStrVal) plus "PrntTlBarAXN",
            ' so each page has its own entry.
            Session(FnRetPageHdnVal(HdnPageQryStrVal.Value, 2) + "PrntTlBarAXN") = Nothing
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
    ''' Clears according to the flags left by the last action; after ProcAddAction (key False,
    ''' non-key True) only non-key controls are cleared and focus goes to the first non-key control.
    ''' The dataset is cleared in every case.
    ''' </summary>
    Private Sub ProcClearAction()
        Try
            If ViewState("ClrKeyFlds") = True Then
                FnClearKeyCtls()
                If IsChildPage = False Then
                    FnClearParentFrmKeyCtls()
                End If
                ' Focus is requested only if no "focus" script is registered yet, so an earlier
                ' SetFocus in the same request is kept.
                If Not IsStartupScriptRegistered("focus") Then
                    FnFocusToFirstKCtl()
                End If
            End If
            If ViewState("ClrNonKeyFlds") = True Then
                FnClearCtls()
                If IsChildPage = False Then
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
    ''' FnRetValues returns "-1" on success; any other value shows the message page for the current
    ''' tool text and stops the edit.
    ''' </summary>
    Private Sub ProcEditAction()
        Try
            Dim RtnValue
            RtnValue = FnRetValues()
            If Not RtnValue = "-1" Then FnShowMsgPage(ToolTxt.Value.Trim(), False) : Exit Sub
            FnRetriveFromDs()
            ' With ToolTxt "E" and an existing value "abc", a modified record gives "E#D|Y:abc"
            ' and an unmodified one gives "E#abc".
            If FnRtnColValue("evRecModifiedStatus") = "Y" Then
                HDNDynTlBrChange.Value = ToolTxt.Value + "#D|Y:" + HDNDynTlBrChange.Value
            Else
                HDNDynTlBrChange.Value = ToolTxt.Value + "#" + HDNDynTlBrChange.Value
            End If
            ' Both flags False, so a later clear keeps what the user is editing.
            ViewState("ClrKeyFlds") = False
            ViewState("ClrNonKeyFlds") = False
            FnShowNonKeyFlds(True, True)
            FnEnableBtnCtls(True)
            ' Buttons were enabled just above, so "Y" leaves the form read-only while the toolbar
            ' buttons stay usable.
            If HDNDisableAll.Value = "Y" Then
                FnEnableCtls(False)
                FnEnableSubCtls(False)
            End If
        Catch
            Throw
        End Try
    End Sub
    ''' <summary>
    ''' Same success check as edit, but controls are emptied before loading, and ClrNonKeyFlds stays
    ''' True so a later clear wipes entered values while keeping the key.
    ''' </summary>
    Private Sub ProcAddAction()
        Try
            Dim strRtnValue
            strRtnValue = FnRetValues()
            If Not strRtnValue = "-1" Then FnShowMsgPage(ToolTxt.Value.Trim(), False) : Exit Sub
            If Not IsChildPage = True Then FnClearParentFrmCtls()
            FnClearCtls()
            FnRetriveFromDs()
            HDNDynTlBrChange.Value = ToolTxt.Value + "#" + HDNDynTlBrChange.Value
            ViewState("ClrKeyFlds") = False
            ViewState("ClrNonKeyFlds") = True
            FnShowNonKeyFlds(True, True)
            FnEnableBtnCtls(True)
        Catch
            Throw
        End Try
    End Sub
    Private Sub ProcMainPgOpenAction()
        Try
            Dim StrModId As String = FnRetPageHdnVal(HdnPageQryStrVal.Value, 1)
            Dim StrPageId As String = FnRetPageHdnVal(HdnPageQryStrVal.Value, 2)
            Dim StrMenuPath As String = FnRetPageHdnVal(HdnPageQryStrVal.Value, 3)
            Dim StrAcr As String = FnRetPageHdnVal(HdnPageQryStrVal.Value, 4)
            Dim rtnVal
            rtnVal = FnRetValues()
            ' On failure DoLdCMenu becomes "N" before leaving; otherwise the data is stored,
            ' DoLdCMenu becomes "Y", and the page opens in view mode.
            If Not rtnVal = "-1" Then FnShowMsgPage(ToolTxt.Value.Trim(), False) : ViewState("DoLdCMenu") = "N" : Exit Sub

            AsgnEntColintoStorage()
            AsgnDsfldsintoSession()
            ViewState("DoLdCMenu") = "Y"
            ProcViewPgOpenAction()
        Catch
            Throw
        End Try
    End Sub
    ''' <summary>
    ''' Forces ToolTxt to "V" before the toolbar script and the prefix, so HDNDynTlBrChange becomes
    ''' "V#" plus its old value; fields are shown but every input is disabled.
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
        Catch
            Throw
        End Try
    End Sub
    ''' <summary>
    ''' The script type comes from ViewState "ScrType" when set, otherwise "Y" or "N" from
    ''' blnHasChildPage; the same value goes to HdnScrType and to the client objTB.Build and
    ''' fnChangeTBBtn calls.
    ''' </summary>
    Private Sub FnChangeToPreTBAction()
        Try
            Dim StrScript As String
            Dim StrScrType As String
            If Not ViewState("ScrType") = Nothing Then
                StrScrType = CType(ViewState("ScrType"), String)
            Else
                If blnHasChildPage = True Then
                    StrScrType = "Y"
                Else
                    StrScrType = "N"
                End If
            End If
            'Set hidden input value for the current ScrType
            HdnScrType.Value = Trim(StrScrType)
            StrScript = "<SCRIPT language='javascript'>objTB.Build('" & Trim(StrScrType) & "');objTB.fnChangeTBBtn('" & Trim(StrScrType) & "');</SCRIPT>"
            RegisterStartupScript("ChangeToPreTBAction", (StrScript))
        Catch
            Throw
        End Try
    End Sub
    ''' <summary>
    ''' The client script focuses the element only when it is not disabled; the "focus" key is the
    ''' one ProcClearAction checks before setting focus itself.
    ''' </summary>
    Private Sub SetFocus(ByVal ctrl As String)
        Try
            Dim StrScript As String
            StrScript = "<SCRIPT language='javascript'>if (document.getElementById('" & ctrl & "').disabled == false){document.getElementById('" & ctrl & "').focus()};</SCRIPT>"
            RegisterStartupScript("focus", (StrScript))
        Catch
            Throw
        End Try
    End Sub
    ''' <summary>
    ''' Wraps the given script text in a script tag; the two keys let a task group and a default
    ''' task group both be registered in one request.
    ''' </summary>
    Private Sub ProcRegStartOMTask(ByVal strTaskGroup As String, Optional ByVal IsFromPB As Boolean = False)
        Try
            Dim StrScript As String
            StrScript = "<SCRIPT language='javascript'>" + strTaskGroup + "</SCRIPT>"
            If IsFromPB = False Then
                RegisterStartupScript("OMTask", (StrScript))
            Else
                RegisterStartupScript("DefaultOMTask", (StrScript))
            End If
        Catch
            Throw
        End Try
    End Sub
    ''' <summary>
    ''' Blanks the seven control-behaviour columns in every row of TBLOMTASK but keeps the rows; on
    ''' an empty table the bound is -1 and the loop does nothing.
    ''' </summary>
    Private Sub ProcClearOMTaskDS(ByRef dsFlds As DataSet)
        Try
            Dim intRowsCount As Integer = CType((CType((dsFlds.Tables("TBLOMTASK").Rows.Count), Integer) - 1), Integer)
            Dim i As Integer
            For i = 0 To intRowsCount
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
    ''' <summary>
    ''' For each view row, finds the DETAIL/Table node whose PageCtlName matches the row's Name and
    ''' sets that node's first PageCtlCaption to the row's Value; rows with no matching node are
    ''' skipped.
    ''' </summary>
    Private Sub ProcAsgnCaptn(ByRef xmlDoc As XmlDocument, ByVal DView As DataView)
        Dim StrModuleId As String = FnRetPageHdnVal(HdnPageQryStrVal.Value, 1)
        Try
            Dim StrNodeName As String
            Dim intRowsCount As Integer = CType((CType((DView.Count), Integer) - 1), Integer)
            Dim i As Integer
            Dim XmlNL As XmlNodeList
            Dim XmlN As XmlNode
            For i = 0 To intRowsCount
                ' Mid from Len + 2 drops the module id and one separator; module id "AB" with Name
                ' "AB_BrID" starts at position 4 and gives "BrID".
                StrNodeName = "DETAIL/Table[PageCtlName='" + Mid(DView(i).Item("Name"), Len(StrModuleId) + 2) + "']/PageCtlName"

                XmlN = xmlDoc.SelectSingleNode(StrNodeName)

                If Not IsNothing(XmlN) Then
                    XmlNL = XmlN.ParentNode.SelectNodes("PageCtlCaption")
                    If XmlNL.Count > 0 Then
                        XmlNL.Item(0).InnerText = DView(i).Item("Value")
                    End If
                End If
            Next
        Catch
            Throw
        End Try
    End Sub
    ''' <summary>
    ''' Builds the child menu XML for the Xml2 control; the module id comes from the MID query
    ''' string, or from segment 1 of HdnPageQryStrVal when MID is empty.
    ''' </summary>
    Private Sub ProcChildMenu(ByVal StrToolTxt As String)
        Dim dr As DataRelation
        Try
            Dim dsMenu As New DataSet
            Dim i As Integer
            Dim intColCount As Integer
            Dim xmlstr As String
            Dim xdoc As New XmlDocument
            Dim strModId As String
            If Not Request.QueryString("MID") = "" Then
                strModId = Request.QueryString("MID")
            Else
                strModId = FnRetPageHdnVal(HdnPageQryStrVal.Value, 1)
            End If
            dsMenu = ObjOmMgr.FnGetChildMnuDetl((Session("evUsrId") + FnRetPageHdnVal(HdnPageQryStrVal.Value, 2) + FnDateTimeStamp(Global_asax.DateFormat)), StrToolTxt, Session("evUsrId"), strModId, Session("evJobRole"))
            dsMenu.DataSetName = "menubars"
            If dsMenu.Tables.Count > 0 Then
                dsMenu.Tables(0).TableName = "menus"
                ' A first column named "Exit", or a second table with no rows, hides the menu and
                ' stops.
                If dsMenu.Tables(0).Columns(0).ColumnName = "Exit" Then
                    Xml2.Visible = False
                    Exit Sub
                End If
            End If
            If dsMenu.Tables.Count > 1 Then
                If dsMenu.Tables(1).Rows.Count = 0 Then
                    Xml2.Visible = False
                    Exit Sub
                End If
                dsMenu.Tables(1).TableName = "items"
                ' Nests table 1 under table 0 by matching their first columns, so items appear
                ' inside their menu in the XML.
                dr = New DataRelation("items", dsMenu.Tables(0).Columns(0), dsMenu.Tables(1).Columns(0), True)
                dsMenu.Relations.Add(dr)
                dr.Nested = True
            End If
            intColCount = CType((dsMenu.Tables.Count - 1), Integer)
            ' Renames each table after the first to "items" plus its index and chains table i
            ' (column 1) to table i+1 (column 0). With three tables this gives menus, items1 and
            ' items2 joined by relations "items" and "items1". With one table or none the loop
            ' does not run.
            For i = 1 To intColCount
                dr.Nested = False
                dsMenu.Tables(i).TableName = "items" & (i).ToString
                dr.Nested = True
                If i + 1 <= dsMenu.Tables.Count - 1 Then
                    dr = New DataRelation("items" & i, dsMenu.Tables(i).Columns(1), dsMenu.Tables(i + 1).Columns(0), True)
                    dsMenu.Relations.Add(dr)
                    dr.Nested = True
                End If
            Next
            ' GetXml writes numbered element names, so each <itemsN> and </itemsN> is rewritten to
            ' <items> to give every menu level the same tag.
            xmlstr = dsMenu.GetXml()
            If dsMenu.Tables.Count > 1 Then
                intColCount = CType((dsMenu.Tables.Count - 1), Integer)
                For i = 1 To intColCount
                    xmlstr = Replace(xmlstr, "<items" & CType(i, String) & ">", "<items>")
                    xmlstr = Replace(xmlstr, "</items" & CType(i, String) & ">", "</items>")
                Next
            End If
            ' With no tables, nothing is loaded and Xml2 keeps its current document and
            ' visibility.
            If dsMenu.Tables.Count > 0 Then
                xdoc.LoadXml(xmlstr)
                Xml2.Document = xdoc
                Xml2.Visible = True
            End If
        Catch
            Throw
        End Try
    End Sub
    Private Sub ProcGenerateRpt(ByVal StrReportPath As String)
        Try
            ' Backslashes are doubled so the path stays intact inside the JavaScript string
            ' literal.
            StrReportPath = StrReportPath.Replace("\", "\\")
            Dim StrScript As String
            StrScript = "<script language='javascript'>window.open('" & StrReportPath & "','OpenReport','width=450,height=400,menubar=yes,resizable=yes,status=no,location=no,titlebar=no,scrollbars=yes,modal=yes')</script>"
            RegisterStartupScript("OpenReport", StrScript)
        Catch
            Throw
        End Try
    End Sub
    ''' <summary>
    ''' Sets each label from FnAsgnCaptn, passing the English default, the control key and a
    ''' resource looked up in strlang under the module id plus "_" and that key; module "M1" gives
    ''' "M1_BrID" for the branch label.
    ''' </summary>
    Private Sub ProcAsgnValToCaptn(ByRef xmlDoc As XmlDocument)
        Try
            Dim StrRsrcMgrKey As String
            StrRsrcMgrKey = FnRetPageHdnVal(HdnPageQryStrVal.Value, 1)

            LTXTPGCaption.Text = FnAsgnCaptn(xmlDoc, "Internal Account Transaction", "PGCaption", objTdll.FNReadResource(StrRsrcMgrKey + "" + "_PGCaption", strlang, "CAPTION"))
            LTXTBrID.Text = FnAsgnCaptn(xmlDoc, "Branch ID", "BrID", objTdll.FNReadResource(StrRsrcMgrKey + "" + "_BrID", strlang, "CAPTION"))
            LCBOCyID.Text = FnAsgnCaptn(xmlDoc, "Currency ID", "CyID", objTdll.FNReadResource(StrRsrcMgrKey + "" + "_CyID", strlang, "CAPTION"))
            LTTNInsGrpID.Text = FnAsgnCaptn(xmlDoc, "Transactions ID", "InsGrpID", objTdll.FNReadResource(StrRsrcMgrKey + "" + "_InsGrpID", strlang, "CAPTION"))
            LTXTAcctID.Text = FnAsgnCaptn(xmlDoc, "Account ID", "AcctID", objTdll.FNReadResource(StrRsrcMgrKey + "" + "_AcctID", strlang, "CAPTION"))
            LTXTOprID.Text = FnAsgnCaptn(xmlDoc, "Business Operation", "OprID", objTdll.FNReadResource(StrRsrcMgrKey + "" + "_OprID", strlang, "CAPTION"))
            LLBLBusnDt.Text = FnAsgnCaptn(xmlDoc, "Business Date", "BusnDt", objTdll.FNReadResource(StrRsrcMgrKey + "" + "_BusnDt", strlang, "CAPTION"))
            LCHKCHKForIDH.Text = FnAsgnCaptn(xmlDoc, "Fetch Transactions", "CHKForIDH", objTdll.FNReadResource(StrRsrcMgrKey + "" + "_CHKForIDH", strlang, "CAPTION"))
        Catch
            Throw
        End Try
    End Sub


End Class
