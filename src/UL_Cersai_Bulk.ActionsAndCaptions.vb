Imports System.Data.SqlClient
Imports System.Xml
Imports System.Web.HttpContext
Imports System.Web
Imports WELNONOFRW.FRW.TTDeveloper
Imports WELNONO.OM_MainPage
Imports WELNONO.DAL_MainPage
Imports System.Data.DataRow
Imports System.ComponentModel
Imports System.Web.SessionState
Imports System.Web.UI
Imports System.Web.UI.WebControls
Imports System.Web.UI.HtmlControls

Partial Public Class UL_Cersai_Bulk
    Inherits System.Web.UI.Page

#Region "Private Routines & Functions"

    Private Sub ProcDraftAction()
        Dim objRetVal As Object
        Try
            objRetVal = FnSaveValues()
            If objRetVal <> "-1" Then
                FnShowMsgPage(ToolTxt.Value.Trim(), False)
                Exit Sub
            Else
                FnRetriveFromDs()
                HdnDynTlBrChange.Value = ToolTxt.Value & "#" & HdnDynTlBrChange.Value
                ViewState("ClrKeyFlds") = True
                ViewState("ClrNonKeyFlds") = True

                HdnErrMsgTxt.Value = "-1"
                FnShowMsgPage("F", True)
            End If
        Catch
            Throw
        End Try
    End Sub

    Private Sub ProcGetHistoryAction()
        Dim objRetVal As Object
        Try
            objRetVal = FnGetHistoryValues()
            If objRetVal <> "-1" Then
                FnShowMsgPage(ToolTxt.Value.Trim(), False)
                Exit Sub
            Else
                FnRetriveFromDs()
                HdnDynTlBrChange.Value = ToolTxt.Value & "#" & HdnDynTlBrChange.Value
                ViewState("ClrKeyFlds") = False
                ViewState("ClrNonKeyFlds") = False
                FnShowNonKeyFlds(False, True)
                FnEnableBtnCtls(True)
                SetFocus("txtGetIt")
            End If
        Catch
            Throw
        End Try
    End Sub

    Private Sub ProcGetDraftAction()
        Dim objRetVal As Object
        Try
            objRetVal = FnGetDraftValues()
            If objRetVal <> "-1" Then
                FnShowMsgPage(ToolTxt.Value.Trim(), False)
                Exit Sub
            Else
                FnRetriveFromDs()
                HdnDynTlBrChange.Value = ToolTxt.Value & "#" & HdnDynTlBrChange.Value
                ViewState("ClrKeyFlds") = False
                ViewState("ClrNonKeyFlds") = False
                FnShowNonKeyFlds(True, True)
                FnEnableBtnCtls(True)
            End If
        Catch
            Throw
        End Try
    End Sub

    Private Sub ProcGetUnauthorised()
        Dim objRetVal As Object
        Try
            objRetVal = FnGetUnauthorised()
            If objRetVal <> "-1" Then
                FnShowMsgPage(ToolTxt.Value.Trim(), False)
                Exit Sub
            Else
                FnRetriveFromDs()
                HdnDynTlBrChange.Value = ToolTxt.Value & "#" & HdnDynTlBrChange.Value
                ViewState("ClrKeyFlds") = False
                ViewState("ClrNonKeyFlds") = False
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

    Private Sub ProcApprovalAction()
        Dim objRetVal As Object
        Try
            objRetVal = FnSaveValues()
            If objRetVal <> "-1" Then
                FnShowMsgPage(ToolTxt.Value.Trim(), False)
                FnClearCtls()
                FnClearDataset()
                Exit Sub
            Else
                FnRetriveFromDs()
                HdnDynTlBrChange.Value = ToolTxt.Value & "#" & HdnDynTlBrChange.Value
                ViewState("ClrKeyFlds") = True
                ViewState("ClrNonKeyFlds") = True

                HdnErrMsgTxt.Value = "-1"
                FnShowMsgPage("AP", True)
            End If
        Catch
            Throw
        End Try
    End Sub

    Private Sub ProcRejectAction()
        Dim objRetVal As Object
        Try
            objRetVal = FnSaveValues()
            If objRetVal <> "-1" Then
                FnShowMsgPage(ToolTxt.Value.Trim(), False)
                Exit Sub
            Else
                FnRetriveFromDs()
                HdnDynTlBrChange.Value = ToolTxt.Value & "#" & HdnDynTlBrChange.Value
                ViewState("ClrKeyFlds") = True
                ViewState("ClrNonKeyFlds") = True

                HdnErrMsgTxt.Value = "-1"
                FnShowMsgPage("R", True)
            End If
        Catch
            Throw
        End Try
    End Sub

    Private Sub ProcConfirmAction()
        Dim objRetVal As Object
        Try
            objRetVal = FnSaveValues()
            If objRetVal <> "-1" Then
                FnShowMsgPage(ToolTxt.Value.Trim(), False)
                Exit Sub
            Else
                FnRetriveFromDs()
                HdnDynTlBrChange.Value = ToolTxt.Value & "#" & HdnDynTlBrChange.Value
                ViewState("ClrKeyFlds") = True
                ViewState("ClrNonKeyFlds") = True

                HdnErrMsgTxt.Value = "-1"
                FnShowMsgPage("CN", True)
            End If
        Catch
            Throw
        End Try
    End Sub


    Private Sub ProcExecuteAction()
        Dim objRetVal As Object
        Try
            objRetVal = FnExecuteValues()
            If objRetVal <> "-1" Then
                FnShowMsgPage(ToolTxt.Value.Trim(), False)
                Exit Sub
            Else
                HdnErrMsgTxt.Value = "-1"
                FnShowMsgPage("E", True)
            End If
        Catch
            Throw
        End Try
    End Sub

    Private Sub ProcPrintAction()
        Dim objRetVal As Object
        Try
            objRetVal = FnPrintValues()
            If objRetVal <> "-1" Then
                FnShowMsgPage(ToolTxt.Value.Trim(), False)
                Exit Sub
            Else
                'TO GENERATE REPORT 
                Dim tblRow As DataRow
                tblRow = dsFlds.Tables("TBLCONTROLDEF").Rows(0)
                ProcGenerateRpt(tblRow("URL"))
                tblRow = Nothing
                FnFocusToFirstCtl()
            End If
        Catch
            Throw
        End Try
    End Sub

    Private Sub ProcDeleteAction()
        Dim objRetVal As Object
        Try
            objRetVal = FnDeleteValues()
            If objRetVal <> "-1" Then
                FnShowMsgPage(ToolTxt.Value.Trim(), False)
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

    Private Sub ProcClearAction()
        Try
            If ViewState("ClrKeyFlds") = True Then
                FnClearKeyCtls()
                If IsChildPage = False Then
                    FnClearParentFrmKeyCtls()
                End If
                If Not (IsStartupScriptRegistered("focus")) Then
                    FnFocusToFirstKCtl()
                End If
            End If
            If ViewState("ClrNonKeyFlds") = True Then
                FnClearCtls()
                If IsChildPage = False Then
                    FnClearParentFrmCtls()
                End If
                If Not (IsStartupScriptRegistered("focus")) Then
                    FnFocusToFirstCtl()
                End If
            End If
            FnClearDataset()
        Catch
            Throw
        End Try
    End Sub

    Private Sub ProcEditAction()
        Dim objRetVal As Object
        Try
            objRetVal = FnRetValues()
            If objRetVal <> "-1" Then
                FnShowMsgPage(ToolTxt.Value.Trim(), False)
                Exit Sub
            Else
                FnRetriveFromDs()
                If FnRtnColValue("evRecModifiedStatus") = "Y" Then
                    HdnDynTlBrChange.Value = ToolTxt.Value & "#D|Y:" & HdnDynTlBrChange.Value
                Else
                    HdnDynTlBrChange.Value = ToolTxt.Value & "#" & HdnDynTlBrChange.Value
                End If
                ViewState("ClrKeyFlds") = False
                ViewState("ClrNonKeyFlds") = False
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

    Private Sub ProcAddAction()
        Dim objRetVal As Object
        Try
            objRetVal = FnRetValues()
            If objRetVal <> "-1" Then
                FnShowMsgPage(ToolTxt.Value.Trim(), False)
                Exit Sub
            Else
                If IsChildPage = False Then FnClearParentFrmCtls()
                FnClearCtls()
                FnRetriveFromDs()
                HdnDynTlBrChange.Value = ToolTxt.Value & "#" & HdnDynTlBrChange.Value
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
        Dim StrMenuId As String
        Dim strScrName As String
        Dim strMenuPath As String
        Dim strAccsRight As String
        Dim objRetVal As Object
        Try
            StrMenuId = FnRetPageHdnVal(HdnPageQryStrVal.Value, 1)
            strScrName = FnRetPageHdnVal(HdnPageQryStrVal.Value, 2)
            strMenuPath = FnRetPageHdnVal(HdnPageQryStrVal.Value, 3)
            strAccsRight = FnRetPageHdnVal(HdnPageQryStrVal.Value, 4)
            objRetVal = FnRetValues()
            If objRetVal <> "-1" Then
                FnShowMsgPage(ToolTxt.Value.Trim(), False)
                ViewState("DoLdCMenu") = "N"
                Exit Sub
            Else
                AsgnEntColintoStorage()
                AsgnDsfldsintoSession()
                ViewState("DoLdCMenu") = "Y"
                If (IsChildPage = True) Then
                    Response.Redirect(StrOpenPageName & "?ACR=" & strAccsRight & "&MID=" & StrMenuId & "&SCR=" & strScrName & "&MPT=" & strMenuPath & "&SCRTYP=" & StrScrType & "&CHILD=YES", False)
                Else
                    Response.Redirect(StrOpenPageName & "?ACR=" & strAccsRight & "&MID=" & StrMenuId & "&SCR=" & strScrName & "&MPT=" & strMenuPath & "&SCRTYP=" & StrScrType, False)
                End If
            End If

        Catch
            Throw
        End Try
    End Sub

    Private Sub ProcViewPgOpenAction()
        Dim strTmptxt As Object
        Try
            ToolTxt.Value = "V"
            FnChangeToPreTBAction()
            FnRetriveFromDs()
            HdnDynTlBrChange.Value = ToolTxt.Value & "#" & HdnDynTlBrChange.Value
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
        Dim strTBScript As String
        Dim strCurScrType As String
        Try
            If ViewState("ScrType") <> Nothing Then
                strCurScrType = ViewState("ScrType")
            Else
                If blnHasChildPage = True Then
                    strCurScrType = "Y"
                Else
                    strCurScrType = "N"
                End If
            End If
            HdnScrType.Value = Trim(strCurScrType)
            strTBScript = "<SCRIPT language='javascript'>objTB.Build('" & Trim(strCurScrType) & "');objTB.fnChangeTBBtn('" & Trim(strCurScrType) & "');</SCRIPT>"
            RegisterStartupScript("ChangeToPreTBAction", strTBScript)
        Catch
            Throw
        End Try
    End Sub

    Private Sub SetFocus(ByVal ctrl As String)
        Dim strFocusScipt As String
        Try
            strFocusScipt = "<SCRIPT language='javascript'>if (document.getElementById('" & ctrl & "').disabled == false){document.getElementById('" & ctrl & "').focus()};</SCRIPT>"
            RegisterStartupScript("focus", strFocusScipt)
        Catch
            Throw
        End Try
    End Sub

    Private Sub ProcRegStartOMTask(ByVal strTaskGroup As String, Optional ByVal IsFromPB As Boolean = False)
        Dim strTaskScript As String
        Try
            strTaskScript = "<SCRIPT language='javascript'>" & strTaskGroup & "</SCRIPT>"
            If (IsFromPB = False) Then
                RegisterStartupScript("OMTask", strTaskScript)
            Else
                RegisterStartupScript("DefaultOMTask", strTaskScript)
            End If
        Catch
            Throw
        End Try
    End Sub

    Private Sub ProcClearOMTaskDS(ByRef dsFlds As DataSet)
        Dim tblRow As DataRow
        Dim icnt As Integer
        Try
            For icnt = 0 To dsFlds.Tables("TBLOMTASK").Rows.Count - 1
                tblRow = dsFlds.Tables("TBLOMTASK").Rows(icnt)
                tblRow("CTLID") = ""
                tblRow("ENABLE") = ""
                tblRow("VISIBLE") = ""
                tblRow("READONLY") = ""
                tblRow("ROWHIDE") = ""
                tblRow("CLEARCTL") = ""
                tblRow("FOCUSTOCTRL") = ""
                tblRow = Nothing
            Next
        Catch
            Throw
        End Try
    End Sub

    Private Sub ProcAsgnCaptn(ByRef xmlDoc As XmlDocument, ByVal DView As DataView)
        Dim icnt As Integer
        Dim StrSrchStr As String
        Dim xmlNodeList As XmlNodeList
        Dim tmpXMLNode, Node As XmlNode
        Dim StrPrefix As String
        Try
            StrPrefix = FnRetPageHdnVal(HdnPageQryStrVal.Value, 1)
            For icnt = 0 To DView.Count - 1
                StrSrchStr = "DETAIL/Table[PageCtlName='" & (Mid(DView(icnt)("Name"), StrPrefix.Length + 2)) & "']/PageCtlName"
                tmpXMLNode = xmlDoc.SelectSingleNode(StrSrchStr)
                If Not IsNothing(tmpXMLNode) Then
                    xmlNodeList = tmpXMLNode.ParentNode.SelectNodes("PageCtlCaption")
                    If xmlNodeList.Count > 0 Then
                        xmlNodeList.Item(0).InnerText = DView(icnt)("Value")
                    End If
                End If
            Next
        Catch
            Throw
        End Try
    End Sub

    Private Sub ProcChildMenu(ByVal StrToolTxt As String)
        Dim icnt As Integer
        Dim strMenuID As String
        Dim strXml As String

        Dim xmldocMenu As XmlDocument
        Dim dsmenu As New DataSet
        Dim datarelation As DataRelation
        Try
            xmldocMenu = New XmlDocument

            If Request.QueryString("MID") <> "" Then
                strMenuID = Request.QueryString("MID")
            Else
                strMenuID = FnRetPageHdnVal(HdnPageQryStrVal.Value, 1)
            End If
            dsmenu = ObjOmMgr.FnGetChildMnuDetl(CType(Session("evUsrId") + FnRetPageHdnVal(HdnPageQryStrVal.Value, 2) + FnDateTimeStamp(Global_asax.DateFormat), String), StrToolTxt, CType(Session("evUsrId"), String), strMenuID, CType(Session("evJobRole"), String))
            dsmenu.DataSetName = "menubars"

            If dsmenu.Tables.Count > 0 Then
                dsmenu.Tables(0).TableName = "menus"

                If dsmenu.Tables(0).Columns(0).ColumnName = "Exit" Then Xml2.Visible = False : Exit Sub
            End If

            If dsmenu.Tables.Count > 1 Then
                If dsmenu.Tables(1).Rows.Count = 0 Then Xml2.Visible = False : Exit Sub
                dsmenu.Tables(1).TableName = "items"
                datarelation = New DataRelation("items", dsmenu.Tables(0).Columns(0), dsmenu.Tables(1).Columns(0), True)
                dsmenu.Relations.Add(datarelation)
                datarelation.Nested = True
            End If

            For icnt = 1 To dsmenu.Tables.Count - 1
                dsmenu.Tables(icnt).TableName = "items" & icnt
                If icnt + 1 <= dsmenu.Tables.Count - 1 Then
                    datarelation = New DataRelation("items" & icnt, dsmenu.Tables(icnt).Columns(1), dsmenu.Tables(icnt + 1).Columns(0), True)
                    dsmenu.Relations.Add(datarelation)
                    datarelation.Nested = True
                End If
            Next

            strXml = dsmenu.GetXml

            If dsmenu.Tables.Count > 1 Then
                For icnt = 1 To dsmenu.Tables.Count - 1
                    strXml = Replace(strXml, "<items" & icnt & ">", "<items>")
                    strXml = Replace(strXml, "</items" & icnt & ">", "</items>")
                Next
            End If

            If dsmenu.Tables.Count > 0 Then
                xmldocMenu.LoadXml(strXml)
                Xml2.Document = xmldocMenu
                Xml2.Visible = True
            End If

        Catch
            Throw
        End Try

    End Sub

    Private Sub ProcGenerateRpt(ByVal StrReportPath As String)
        Dim strOpenReportScript As String
        Try
            StrReportPath = StrReportPath.Replace("\", "\\")
            strOpenReportScript = "<script language='javascript'>window.open('" & StrReportPath & "','OpenReport','width=450,height=400,menubar=yes,resizable=yes,status=no,location=no,titlebar=no,scrollbars=yes,modal=yes')</script>"
            RegisterStartupScript("OpenReport", strOpenReportScript)
        Catch
            Throw
        End Try
    End Sub

    Private Sub ProcAsgnValToCaptn(ByRef xmlDoc As XmlDocument)
        Dim StrMenuId As String
        Try
            StrMenuId = FnRetPageHdnVal(HdnPageQryStrVal.Value, 1)
            LTXTPGCaption.Text = FnAsgnCaptn(xmlDoc, "Collection Report", "PGCaption", objTdll.FNReadResource(StrMenuId & "_PGCaption", strlang, "CAPTION"))
            LCBOPurpose.Text = FnAsgnCaptn(xmlDoc, "Purpose", "Purpose", objTdll.FNReadResource(StrMenuId & "_Purpose", strlang, "CAPTION"))
            LFILFilePath.Text = FnAsgnCaptn(xmlDoc, "FilePath", "FilePath", objTdll.FNReadResource(StrMenuId & "_FilePath", strlang, "CAPTION"))
        Catch
            Throw
        End Try
    End Sub

#End Region

End Class
