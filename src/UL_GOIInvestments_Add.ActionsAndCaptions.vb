Imports System.Xml
Imports System.Web.UI
Imports System.Web.UI.WebControls
Imports System.Web.UI.HtmlControls
Imports System.Web.HttpContext
Imports System.IO
Imports System.Web.HttpServerUtility
Imports System.Web
Imports System.Web.Script.Serialization

Partial Public Class UL_GOIInvestments_Add
    Inherits System.Web.UI.Page

#Region "Variables"

#End Region

#Region "Action Procedures"

    'Procedure to process cancel button click
    Private Sub ProcCancelAction()
        Try
            If IsChildPage = False Then
                FnClearParentFrmCtls()  'Function to clear the parent form  controls
                FnClearParentFrmKeyCtls() 'Function to clear the parent form key controls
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
            FnChangeColValues("evTaskName", "", False)     'Function call to Change the values in dataset fields related to evTaskname
            FnClearCtls() 'Function to clear all the controls
            FnClearDataset() 'Function to clear the dataset
            FnClearKeyCtls()    'Finally clear the screen key fields
            FnShowNonKeyFlds(False, True)
        Catch ex As Exception
            Throw
        End Try
    End Sub

    'Procedure to process Clear button click
    Private Sub ProcClearAction()
        Try
            If ViewState("ClrKeyFlds") = True Then
                FnClearKeyCtls() 'Function to clear keycontrols'
                If IsChildPage = False Then
                    FnClearParentFrmKeyCtls()   ' ALL KEY CONTROLLER CLEAR 
                End If
                If IsStartupScriptRegistered("focus") = False Then
                    FnFocusToFirstKCtl() 'Function to focus on first Key Field
                End If
            End If
            If ViewState("ClrNonKeyFlds") = True Then
                FnClearCtls()
                If IsChildPage = False Then
                    FnClearParentFrmCtls()  ' ALL NON KEY CONTROLLER CLEAR 
                End If
                If IsStartupScriptRegistered("focus") = False Then
                    FnFocusToFirstCtl() 'Function to focus on first NonKey Field
                End If
            End If
            FnClearDataset() 'Function to clear dataset
        Catch ex As Exception
            Throw
        End Try
    End Sub

    'Procedure called on Click of Edit Toolbar
    Private Sub ProcEditAction()
        Try
            Dim strGetTbarXML As Object
            strGetTbarXML = FnRetValues()
            If strGetTbarXML <> "-1" Then
                FnShowMsgPage(ToolTxt.Value.Trim, False)
                Exit Sub
            End If

            FnRetriveFromDs()

            If FnRtnColValue("evRecModifiedStatus") = "Y" Then
                HdnDynTlBrChange.Value = ToolTxt.Value & "#" & "D|Y:" & HdnDynTlBrChange.Value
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
        Catch ex As Exception
            Throw
        End Try
    End Sub

    'Procedure called on click of Add toolbar
    Private Sub ProcAddAction()
        Try
            Dim strGetTbarXML As Object
            strGetTbarXML = FnRetValues()
            If strGetTbarXML <> "-1" Then
                FnShowMsgPage(ToolTxt.Value.Trim, False)
                Exit Sub
            End If
            If Not IsChildPage Then
                FnClearParentFrmCtls()  ' ALL NON KEY CONTROLLER CLEAR 
            End If
            FnClearCtls()
            FnRetriveFromDs()
            HdnDynTlBrChange.Value = ToolTxt.Value & "#" & HdnDynTlBrChange.Value
            ViewState("ClrKeyFlds") = False
            ViewState("ClrNonKeyFlds") = True
            FnShowNonKeyFlds(True, True)
            FnEnableBtnCtls(True)
        Catch ex As Exception
            Throw
        End Try
    End Sub

    'Procedure called on Click of MainPage Open TB
    Private Sub ProcMainPgOpenAction()
        Try
            Dim StrMenuId As String
            Dim StrPageId As String
            Dim StrMenuPath As String
            Dim StrAccessRight As String
            Dim StrGetTbarXML As Object
            StrMenuId = FnRetPageHdnVal(HdnPageQryStrVal.Value, 1)
            StrPageId = FnRetPageHdnVal(HdnPageQryStrVal.Value, 2)
            StrMenuPath = FnRetPageHdnVal(HdnPageQryStrVal.Value, 3)
            StrAccessRight = FnRetPageHdnVal(HdnPageQryStrVal.Value, 4)
            StrGetTbarXML = FnRetValues()
            If StrGetTbarXML <> "-1" Then
                FnShowMsgPage(ToolTxt.Value.Trim, False)
                ViewState("DoLdCMenu") = "N"
                Exit Sub
            End If
            AsgnEntColintoStorage()
            AsgnDsfldsintoSession()
            ViewState("DoLdCMenu") = "Y"
            If IsChildPage Then
                Response.Redirect(StrOpenPageName & "?ACR=" & StrAccessRight & "&MID=" & StrMenuId & "&SCR=" _
                                  & StrPageId & "&MPT=" & StrMenuPath & "&SCRTYP=" & StrScrType & "&CHILD=" & "YES", False)
            Else
                Response.Redirect(StrOpenPageName & "?ACR=" & StrAccessRight & "&MID=" & StrMenuId & "&SCR=" & StrPageId _
                                  & "&MPT=" & StrMenuPath & "&SCRTYP=" & StrScrType, False)
            End If
        Catch ex As Exception
            Throw
        End Try
    End Sub

    'Procedure called on Click of Main page Open TB 
    Private Sub ProcViewPgOpenAction()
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
        Catch ex As Exception
            Throw
        End Try
    End Sub
#End Region

#Region "Other Procedures"

    'Change to Pre Toolbar after Open TB action
    Private Sub FnChangeToPreTBAction()
        Try
            Const CHANGETB As String = "<SCRIPT language='javascript'>objTB.Build('%1');objTB.fnChangeTBBtn('%1');</SCRIPT>"
            Dim strScript As String
            Dim strCurScrType As String
            If ViewState("ScrType") <> Nothing Then
                strCurScrType = ViewState("ScrType")
            ElseIf blnHasChildPage Then
                strCurScrType = "Y"
            Else
                strCurScrType = "N"
            End If

            'Creating hidden variable for dynamically changing toolbar which calls function every time in Page_Load
            HdnScrType.Value = Trim(strCurScrType)

            strScript = CHANGETB.Replace("%1", Trim(strCurScrType))
            RegisterStartupScript("ChangeToPreTBAction", strScript)
        Catch ex As Exception
            Throw
        End Try
    End Sub

    Private Sub SetFocus(ByVal ctrl As String)
        Try
            Dim strFocusScript As String
            strFocusScript = "<SCRIPT language='javascript'>if (document.getElementById('" & _
                                ctrl & "').disabled == false){document.getElementById('" & _
                                ctrl & "').focus()};</SCRIPT>"
            RegisterStartupScript("focus", strFocusScript)
        Catch ex As Exception
            Throw
        End Try
    End Sub

    'This is common procesure to all pages where OM task will be called if flag set at Session level
    Private Sub ProcRegStartOMTask(ByVal strTaskGroup As String, Optional ByVal IsFromPB As Boolean = False)
        Try
            Const OMTASK As String = "<SCRIPT language='javascript'>%1</SCRIPT>"
            Dim strOMTask As String
            strOMTask = OMTASK.Replace("%1", strTaskGroup)
            If IsFromPB = False Then
                RegisterStartupScript("OMTask", strOMTask)
            Else
                RegisterStartupScript("DefaultOMTask", strOMTask)
            End If

        Catch ex As Exception
            Throw
        End Try
    End Sub

    'To clear Work flow required fields from DS
    Private Sub ProcClearOMTaskDS(ByRef dsFlds As DataSet)
        Try
            Dim intCount As Integer
            For intCount = 0 To dsFlds.Tables("TBLOMTASK").Rows.Count - 1
                With dsFlds.Tables("TBLOMTASK").Rows(intCount)
                    .Item("CTLID") = ""
                    .Item("ENABLE") = ""
                    .Item("VISIBLE") = ""
                    .Item("READONLY") = ""
                    .Item("ROWHIDE") = ""
                    .Item("CLEARCTL") = ""
                    .Item("FOCUSTOCTRL") = ""
                End With
            Next
        Catch ex As Exception
            Throw
        End Try
    End Sub


    'Common Procedure for all pages . To assign the caption to page controls
    Private Sub ProcAsgnCaptn(ByRef xmlDoc As System.Xml.XmlDocument, ByVal DView As DataView)   ' This function will be call at page load
        Try
            Dim StrXmlSrchLbl As String
            Dim intIndex As Integer
            Dim ReqCol As System.Xml.XmlNodeList
            Dim ReqNode As System.Xml.XmlNode
            For intIndex = 0 To DView.Count - 1
                StrXmlSrchLbl = "DETAIL/Table[PageCtlName='" & Mid(DView(intIndex)("Name"), Len(strlang) + 2) & "']/PageCtlName"
                ReqNode = xmlDoc.SelectSingleNode(StrXmlSrchLbl)
                If Not IsNothing(ReqNode) Then
                    'To replace the existing caption of the control with the corresponding value in the File'
                    ReqCol = ReqNode.ParentNode.SelectNodes("PageCtlCaption")
                    If ReqCol.Count > 0 Then
                        ReqCol.Item(0).InnerText = DView(intIndex).Item("Value")
                    End If
                End If
            Next
        Catch ex As Exception
            Throw
        End Try
    End Sub


    'This procedure Create the XML for Toolbar
    Private Sub ProcChildMenu(ByVal StrToolTxt As String)
        Try

            Dim dsMenu As New DataSet
            Dim i, intTbCount As Integer
            Dim StrMenuId As String
            Dim StrData As String
            Dim xmlDoc As New XmlDocument
            Dim objRel As DataRelation
            If Request.QueryString("MID") <> "" Then
                StrMenuId = Request.QueryString("MID")
            Else
                StrMenuId = FnRetPageHdnVal(HdnPageQryStrVal.Value, 1)
            End If
            dsMenu = ObjOmMgr.FnGetChildMnuDetl(Session("evUsrId") + FnRetPageHdnVal(HdnPageQryStrVal.Value, 2) + FnDateTimeStamp(Global_asax.DateFormat), _
                                                StrToolTxt, Session("evUsrId"), StrMenuId, Session("evJobRole"))
            dsMenu.DataSetName = "menubars"
            If dsMenu.Tables.Count > 0 Then
                dsMenu.Tables(0).TableName = "menus"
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
                objRel = New DataRelation("items", dsMenu.Tables(0).Columns(0), dsMenu.Tables(1).Columns(0), True)
                dsMenu.Relations.Add(objRel)
                objRel.Nested = True
            End If
            intTbCount = dsMenu.Tables.Count - 1
            For i = 1 To intTbCount
                dsMenu.Tables(i).TableName = "items" & i
                If i + 1 <= dsMenu.Tables.Count - 1 Then
                    objRel = New DataRelation("items" & i, dsMenu.Tables(i).Columns(1), dsMenu.Tables(i + 1).Columns(0), True)
                    dsMenu.Relations.Add(objRel)
                    objRel.Nested = True
                End If
            Next
            StrData = dsMenu.GetXml
            If dsMenu.Tables.Count > 1 Then
                intTbCount = dsMenu.Tables.Count - 1
                For i = 1 To intTbCount
                    StrData = Replace(StrData, "<items" & i & ">", "<items>")
                    StrData = Replace(StrData, "</items" & i & ">", "</items>")
                Next
            End If
            If dsMenu.Tables.Count > 0 Then
                xmlDoc.LoadXml(StrData)
                Xml2.Document = xmlDoc
                Xml2.Visible = True
            End If
        Catch ex As Exception
            Throw
        End Try
    End Sub

    'Open Report Window
    Private Sub ProcGenerateRpt(ByVal StrReportPath As String)
        Try

            StrReportPath = StrReportPath.Replace("\", "\\")
            Dim strScript As String = "<script language='javascript'>window.open(" _
                & "'" & StrReportPath & "'" _
                & ",'OpenReport'," _
                & "'width=450,height=400,menubar=yes,resizable=yes,status=no,location=no,titlebar=no,scrollbars=yes,modal=yes')</script>"

            RegisterStartupScript("OpenReport", strScript)

        Catch
            Throw
        End Try
    End Sub

    'Function to assign caption from xml to UI
    Private Sub ProcAsgnValToCaptn(ByRef xmlDoc As System.Xml.XmlDocument)
        Try
            Dim strScrId As String = FnRetPageHdnVal(HdnPageQryStrVal.Value, 1)
            LTXTPGCaption.Text = FnAsgnCaptn(xmlDoc, "GOI Investments", "PGCaption", objTdll.FNReadResource(strScrId & "_PGCaption", strlang, "CAPTION"))
            LTXTNameSecurity.Text = FnAsgnCaptn(xmlDoc, "Name of the Security", "NameSecurity", objTdll.FNReadResource(strScrId & "_NameSecurity", strlang, "CAPTION"))
            LTTDDateIssue_TEXT.Text = FnAsgnCaptn(xmlDoc, "Date of Issue", "DateIssue", objTdll.FNReadResource(strScrId & "_DateIssue", strlang, "CAPTION"))
            LTTDDatePurchase_TEXT.Text = FnAsgnCaptn(xmlDoc, "Date of Purchase", "DatePurchase", objTdll.FNReadResource(strScrId & "_DatePurchase", strlang, "CAPTION"))
            LTTDDateMaturity_TEXT.Text = FnAsgnCaptn(xmlDoc, "Date of Maturity", "DateMaturity", objTdll.FNReadResource(strScrId & "_DateMaturity", strlang, "CAPTION"))
            LTXTNoUnits.Text = FnAsgnCaptn(xmlDoc, "No of Units", "NoUnits", objTdll.FNReadResource(strScrId & "_NoUnits", strlang, "CAPTION"))
            LTXTFaceValue.Text = FnAsgnCaptn(xmlDoc, "Face Value", "FaceValue", objTdll.FNReadResource(strScrId & "_FaceValue", strlang, "CAPTION"))
            LTXTAccruedINT.Text = FnAsgnCaptn(xmlDoc, "Accrued Interest", "AccruedINT", objTdll.FNReadResource(strScrId & "_AccruedINT", strlang, "CAPTION"))
            LTXTCredAMT.Text = FnAsgnCaptn(xmlDoc, "Interest Credit Amount", "CredAMT", objTdll.FNReadResource(strScrId & "_CredAMT", strlang, "CAPTION"))
            LTXTAcctIntbal.Text = FnAsgnCaptn(xmlDoc, "Accrued Interest Balance", "AcctIntbal", objTdll.FNReadResource(strScrId & "_AcctIntbal", strlang, "CAPTION"))
            LTXTJournalvoc.Text = FnAsgnCaptn(xmlDoc, "Journal Voucher no.", "Journalvoc", objTdll.FNReadResource(strScrId & "_Journalvoc", strlang, "CAPTION"))
            LTXTInterestmod.Text = FnAsgnCaptn(xmlDoc, "Interest mode", "Interestmod", objTdll.FNReadResource(strScrId & "_Interestmod", strlang, "CAPTION"))
            LTXTCostPrice.Text = FnAsgnCaptn(xmlDoc, "Cost Price", "CostPrice", objTdll.FNReadResource(strScrId & "_CostPrice", strlang, "CAPTION"))
            LTXTAmountInvestment.Text = FnAsgnCaptn(xmlDoc, "Amount of Investment", "AmountInvestment", objTdll.FNReadResource(strScrId & "_AmountInvestment", strlang, "CAPTION"))
            LTXTPremiumAMT.Text = FnAsgnCaptn(xmlDoc, "Premium amount", "PremiumAMT", objTdll.FNReadResource(strScrId & "_PremiumAMT", strlang, "CAPTION"))
            LTXTBookValue.Text = FnAsgnCaptn(xmlDoc, "BookValue", "BookValue", objTdll.FNReadResource(strScrId & "_BookValue", strlang, "CAPTION"))
            LTXTAcctID.Text = FnAsgnCaptn(xmlDoc, "AcctID", "AcctID", objTdll.FNReadResource(strScrId & "_AcctID", strlang, "CAPTION"))
        Catch ex As Exception
            Throw
        End Try
    End Sub


#End Region

End Class
