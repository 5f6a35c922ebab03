' Drives the toolbar actions of a medical benefit entry page: cancel, clear, edit, add and the
' opening of the page in view mode. It also registers the client scripts for the toolbar, focus,
' tasks and reports, builds the child-menu XML shown in Xml2, and fills the field captions. The
' actions talk to each other through the ViewState flags ClrKeyFlds and ClrNonKeyFlds. Each action
' sets these flags, and ProcClearAction later reads them to decide which controls to wipe. Edit,
' add and main-page open continue only when FnRetValues returns "-1"; otherwise a message page is
' shown with the current toolbar code.
Imports System.Data.SqlClient
Imports System.Web.UI
Imports System.Web.UI.WebControls
Imports System.Web.UI.HtmlControls
Imports System.Xml
Imports System.Web
Imports WELNONOFRW.FRW.TTDeveloper
Imports System.Resources
Imports DAL_CustInfo

Partial Public Class UL_MedBenefit_Add
    Inherits System.Web.UI.Page

#Region " Page Events Block "

#Region " Page Buttons Block "

    ''' <summary>
    ''' Resets the page to its starting state. It blanks the audit labels and the matching dataset
    ''' column values, drops the saved task group and task name, and clears the controls and the
    ''' dataset.
    ''' </summary>
    Private Sub ProcCancelAction()
        Try
            'ParentFrame get cleared
            If IsChildPage = False Then
                FnClearParentFrmCtls()
                FnClearParentFrmKeyCtls()
            End If
            '----------------------------
            'Audit Trial Values clearing on cancel
            sbRecStatus.InnerText = ""
            sbRecModifiedStatus.InnerText = ""
            sbModifiedBy.InnerText = ""
            sbModifiedDate.InnerText = ""
            'DS ColValues for Audit Trial Values clearing on cancel
            FnChangeColValues("evRecStatus", "", False)
            FnChangeColValues("evRecModifiedStatus", "", False)
            FnChangeColValues("evModifiedBy", "", False)
            FnChangeColValues("evModifiedDate", "", False)

            Xml2.Visible = False
            ' Both flags are set to True, so a later ProcClearAction wipes the key fields and the
            ' non-key fields.
            ViewState("ClrKeyFlds") = True
            ViewState("ClrNonKeyFlds") = True
            ViewState("FocusToCtrl") = Nothing
            ' The session key is the screen name (segment 2 of HdnPageQryStrVal) followed by
            ' "PrntTlBarAXN". For example, screen "ABC" gives the key "ABCPrntTlBarAXN".
            Session(FnRetPageHdnVal(HdnPageQryStrVal.Value, 2) & "PrntTlBarAXN") = Nothing
            ViewState("OMTaskGroup") = Nothing 'After Cancel should not campare previous OmTaskGroup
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
    ''' Clears only what the previous action flagged. After cancel both flags are True; after add
    ''' only ClrNonKeyFlds is True; after edit or view both are False, so only the dataset is
    ''' cleared.
    ''' </summary>
    Private Sub ProcClearAction()
        Try
            If ViewState("ClrKeyFlds") = True Then
                FnClearKeyCtls()
                If IsChildPage = False Then
                    FnClearParentFrmKeyCtls()
                End If
                ' The first-control focus is used only when nothing has registered the "focus"
                ' script yet in this request, so an earlier SetFocus call takes precedence.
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
            ' The dataset is cleared whatever the two flags hold.
            FnClearDataset()

        Catch
            Throw
        End Try
    End Sub

    Private Sub ProcEditAction()
        Try
            ' Any value other than "-1" stops the edit before anything is loaded or flagged.
            If FnRetValues() <> "-1" Then '//// If Not Super Access
                FnShowMsgPage(ToolTxt.Value.Trim, False)
                Exit Sub
            End If
            FnRetriveFromDs()
            ' The toolbar code is put in front of the previous value. With ToolTxt "E" and a
            ' previous value "abc", a modified record gives "E#D|Y:abc" and any other record gives
            ' "E#abc".
            If FnRtnColValue("evRecModifiedStatus") = "Y" Then
                HdnDynTlBrChange.Value = ToolTxt.Value & "#D|Y:" & HdnDynTlBrChange.Value
            Else
                HdnDynTlBrChange.Value = ToolTxt.Value & "#" & HdnDynTlBrChange.Value
            End If
            ' Both flags are False, so a later clear keeps the fields the user is editing.
            ViewState("ClrKeyFlds") = False
            ViewState("ClrNonKeyFlds") = False
            FnShowNonKeyFlds(True, True)
            FnEnableBtnCtls(True)
            ' When HDNDisableAll is "Y", the data and sub controls are disabled after the fields
            ' are shown, while the button controls stay enabled.
            If HDNDisableAll.Value = "Y" Then
                FnEnableCtls(False)
                FnEnableSubCtls(False)
            End If
        Catch
            Throw
        End Try
    End Sub

    ''' <summary>
    ''' Starts a new entry. It uses the same access check as edit, then clears the non-key controls
    ''' before loading from the dataset.
    ''' </summary>
    Private Sub ProcAddAction()
        Try
            If FnRetValues() <> "-1" Then '//// If Not Super Access
                FnShowMsgPage(ToolTxt.Value.Trim, False)
                Exit Sub
            End If

            'ParentFrame get cleared

            If IsChildPage = False Then
                FnClearParentFrmCtls()
            End If
            '----------------------------

            FnClearCtls()
            FnRetriveFromDs()
            HdnDynTlBrChange.Value = ToolTxt.Value & "#" & HdnDynTlBrChange.Value
            ' The key fields are kept and the non-key fields are marked for clearing, so a clear
            ' during an add keeps the key the user entered.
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

            Dim StrMenuId As String = FnRetPageHdnVal(HdnPageQryStrVal.Value, 1) 'Retrives Menu Id
            Dim StrScreenName As String = FnRetPageHdnVal(HdnPageQryStrVal.Value, 2) 'Retrives Screen Name
            Dim StrMenuPath As String = FnRetPageHdnVal(HdnPageQryStrVal.Value, 3) 'Retrives Menu Path

            Dim StrAcr As String = FnRetPageHdnVal(HdnPageQryStrVal.Value, 4) 'Retrives Access Rights
            ' On refusal DoLdCMenu is recorded as "N"; on success it is set to "Y" before the view
            ' setup runs.
            If FnRetValues() <> "-1" Then '//// If Not Super Access
                FnShowMsgPage(ToolTxt.Value.Trim, False)
                ViewState("DoLdCMenu") = "N"
                Exit Sub
            End If

            ' Both storage steps run before ProcViewPgOpenAction, whose FnRetriveFromDs call then
            ' reads the dataset.
            AsgnEntColintoStorage()
            AsgnDsfldsintoSession() 'DS table is storing in the Session 
            ViewState("DoLdCMenu") = "Y"
            ProcViewPgOpenAction()
        Catch
            Throw
        End Try
    End Sub

    ''' <summary>
    ''' Puts the page in view mode. It sets the toolbar code to "V", registers the toolbar script,
    ''' loads from the dataset, and disables the data and sub controls while the buttons stay
    ''' usable.
    ''' </summary>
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
            ' This focus is registered under the key "focus", so the focus checks in
            ' ProcClearAction skip their own focus for the rest of the request.
            SetFocus("txtGetIt")
        Catch
            Throw
        End Try
    End Sub

#End Region 'Page Buttons Block

#Region " Toolbar Buttons Block "

    ''' <summary>
    ''' Chooses the screen type in this order: the ViewState value ScrType, then "Y" when the page
    ''' has a child page, otherwise "N". The choice goes into HdnScrType and into a startup script
    ''' that calls objTB.Build and objTB.fnChangeTBBtn with that type.
    ''' </summary>
    Private Sub FnChangeToPreTBAction()
        Try
            Dim lStr, StrScrType As String
            If ViewState("ScrType") <> Nothing Then
                StrScrType = ViewState("ScrType")
            ElseIf blnHasChildPage = True Then
                StrScrType = "Y"
            Else
                StrScrType = "N"
            End If

            'ScrType are N,S,Y
            HdnScrType.Value = Trim(StrScrType)
            lStr = "<SCRIPT language='javascript'>objTB.Build('" & Trim(StrScrType) & "');" & _
            "objTB.fnChangeTBBtn('" & Trim(StrScrType) & "');" & "</SCRIPT>"
            RegisterStartupScript("ChangeToPreTBAction", lStr)
        Catch
            Throw
        End Try
    End Sub

    ''' <summary>
    ''' Focuses the element only if it is not disabled in the browser. Because the script is
    ''' registered under "focus", only the first call per request takes effect.
    ''' </summary>
    Private Sub SetFocus(ByVal ctrl As String)
        Try
            Dim lStr As String
            lStr = "<SCRIPT language='javascript'>if (document.getElementById('" & ctrl & "').disabled == false){document.getElementById('" & _
            ctrl & "').focus()};</SCRIPT>"
            RegisterStartupScript("focus", lStr)
        Catch
            Throw
        End Try
    End Sub

    ''' <summary>
    ''' The given text is wrapped as a script. IsFromPB selects the key "DefaultOMTask" instead of
    ''' "OMTask", so one script of each kind can be emitted in the same response.
    ''' </summary>
    Private Sub ProcRegStartOMTask(ByVal strTaskGroup As String, Optional ByVal IsFromPB As Boolean = False)
        Try
            Dim lStr As String = "<SCRIPT language='javascript'>" & strTaskGroup & "</SCRIPT>"
            If IsFromPB = False Then
                RegisterStartupScript("OMTask", lStr)
            Else
                RegisterStartupScript("DefaultOMTask", lStr)
            End If
        Catch
            Throw
        End Try
    End Sub

    ''' <summary>
    ''' Blanks the control-setting columns of every row in TBLOMTASK but keeps the rows. The table
    ''' must exist; an empty table leaves nothing to do.
    ''' </summary>
    Private Sub ProcClearOMTaskDS(ByRef dsFlds As DataSet)
        Try
            For I As Integer = 0 To dsFlds.Tables("TBLOMTASK").Rows.Count - 1
                With dsFlds.Tables("TBLOMTASK").Rows(I)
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

#End Region 'Toolbar Buttons Block

#Region " Ouput Xml Generation Block "

    ''' <summary>
    ''' For each DataView row, finds the detail node whose PageCtlName matches the row's Name
    ''' without its prefix, and writes the row's Value into that node's first PageCtlCaption. Rows
    ''' with no matching node or no caption are skipped.
    ''' </summary>
    Private Sub ProcAsgnCaptn(ByRef xmlDoc As XmlDocument, ByVal DView As DataView)
        Dim StrPrefix As String = FnRetPageHdnVal(HdnPageQryStrVal.Value, 1)
        Try
            Dim xmlNodes As XmlNodeList
            Dim xmlNode As XmlNode
            Dim strXPath As String
            For I As Integer = 0 To DView.Count - 1
                ' Mid is 1-based, so starting at prefix length + 2 skips the prefix and one
                ' separator. For example, with prefix "M01", "M01_EmpNo" becomes "EmpNo".
                strXPath = "DETAIL/Table[PageCtlName='" & Mid(DView(I)("Name"), StrPrefix.Length + 2) & "']/PageCtlName"
                xmlNode = xmlDoc.SelectSingleNode(strXPath)
                If Not IsNothing(xmlNode) Then
                    xmlNodes = xmlNode.ParentNode.SelectNodes("PageCtlCaption")
                    If xmlNodes.Count > 0 Then
                        xmlNodes.Item(0).InnerText = DView(I)("Value")
                    End If
                End If
            Next
        Catch
            Throw
        End Try
    End Sub

    ''' <summary>
    ''' Fetches the child-menu tables for the given toolbar code and nests them into a
    ''' menubars/menus/items XML document for Xml2.
    ''' </summary>
    Private Sub ProcChildMenu(ByVal StrToolTxt As String)
        Try
            Dim dsOmTask As DataSet = New DataSet
            Dim dtRel As DataRelation
            Dim lXml As XmlDocument = New XmlDocument
            Dim strOMTaskGroup As String
            Dim strMenuId As String
            ' A non-empty MID query string value takes precedence over segment 1 of the hidden
            ' page value.
            If Not Request.QueryString("MID") = "" Then
                strMenuId = Request.QueryString("MID")
            Else
                strMenuId = FnRetPageHdnVal(HdnPageQryStrVal.Value, 1)
            End If

            ' The first argument joins the user id, the screen name and a timestamp in
            ' Global_asax.DateFormat into one string.
            dsOmTask = ObjOmMgr.FnGetChildMnuDetl(Session("evUsrId") + FnRetPageHdnVal(HdnPageQryStrVal.Value, 2) + _
            FnDateTimeStamp(Global_asax.DateFormat), StrToolTxt, Session("evUsrId"), strMenuId, Session("evJobRole"))

            dsOmTask.DataSetName = "menubars"
            If dsOmTask.Tables.Count > 0 Then
                dsOmTask.Tables(0).TableName = "menus"     'FnGetChildMnu
                ' A first table whose first column is named "Exit" means there is no menu, so Xml2
                ' is hidden and nothing more is built.
                If dsOmTask.Tables(0).Columns(0).ColumnName = "Exit" Then
                    Xml2.Visible = False
                    Exit Sub
                End If
            End If

            ' If there is a second table with no rows, the menu is also hidden.
            If dsOmTask.Tables.Count > 1 Then
                If dsOmTask.Tables(1).Rows.Count = 0 Then
                    Xml2.Visible = False
                    Exit Sub
                End If
                dsOmTask.Tables(1).TableName = "items"
                ' Relations created with constraints add a unique key on the parent column and a
                ' foreign key on the child column. Duplicate parent values, or child values
                ' missing from the parent, raise an exception that is rethrown.
                dtRel = New DataRelation("items", dsOmTask.Tables(0).Columns(0), dsOmTask.Tables(1).Columns(0), True)
                dsOmTask.Relations.Add(dtRel)
                dtRel.Nested = True
            End If

            ' Table 1 is renamed again here, from "items" to "items1". Each table's second column
            ' is then linked to the next table's first column. For example, with four tables:
            ' menus to items1 on column 0, items1 to items2 on column 1, items2 to items3 on
            ' column 1.
            For J As Integer = 1 To dsOmTask.Tables.Count - 1
                dsOmTask.Tables(J).TableName = "items" & J
                If J + 1 <= dsOmTask.Tables.Count - 1 Then
                    dtRel = New DataRelation("items" & J, dsOmTask.Tables(J).Columns(1), dsOmTask.Tables(J + 1).Columns(0), True)
                    dsOmTask.Relations.Add(dtRel)
                    dtRel.Nested = True
                End If
            Next

            ' Because the relations are nested, GetXml writes child rows inside their parent rows,
            ' using each table's name as its element tag.
            strOMTaskGroup = dsOmTask.GetXml 'ds.tables(n).tablename = <itemsn> Need to remove becuse Tables(0) Contains Parent
            If dsOmTask.Tables.Count > 1 Then
                For J As Integer = 1 To dsOmTask.Tables.Count - 1
                    ' For example, "<items2>" and "</items2>" both become plain items tags, so
                    ' every menu level uses the same element name.
                    strOMTaskGroup = Replace(strOMTaskGroup, "<items" & J & ">", "<items>")
                    strOMTaskGroup = Replace(strOMTaskGroup, "</items" & J & ">", "</items>")
                Next
            End If

            ' With no tables at all, no document is loaded and the visibility of Xml2 is left
            ' unchanged here.
            If dsOmTask.Tables.Count > 0 Then
                lXml.LoadXml(strOMTaskGroup)
                Xml2.Document = lXml
                Xml2.Visible = True
            End If

        Catch
            Throw
        End Try

    End Sub


#End Region 'Ouput Xml Generation Block

#End Region 'Page Events Block

#Region " General Procedures Block "

#Region " Report Procedures Block "

    ''' <summary>
    ''' Opens the report path in a new window through a startup script registered under
    ''' "OpenReport".
    ''' </summary>
    Private Sub ProcGenerateRpt(ByVal StrReportPath As String)  'Pass Rptname for Reports Windows script
        Try
            ' Backslashes are doubled so they survive inside the single-quoted JavaScript string.
            ' For example, "C:\r\a.rpt" becomes "C:\\r\\a.rpt".
            StrReportPath = StrReportPath.Replace("\", "\\")
            Dim useScript As String = "<script language='javascript'>" & _
               "window.open('" & StrReportPath & "','OpenReport','width=450,height=400,menubar=yes,resizable=yes,status=no,location=no,titlebar=no,scrollbars=yes,modal=yes')" & _
            "</script>"

            RegisterStartupScript("OpenReport", useScript)

        Catch
            Throw
        End Try
    End Sub

#End Region 'Report Procedures Block

#Region "Arabic Lang Caption Assigning"

    ''' <summary>
    ''' Sets each label from FnAsgnCaptn, passing the XML document, an English default, the control
    ''' key, and the resource text looked up for StrPrgCode + "_" + key in strlang.
    ''' </summary>
    Private Sub ProcAsgnValToCaptn(ByRef xmlDoc As XmlDocument)
        Try
            ' This reads segment 1 of HdnPageQryStrVal, the same segment that ProcMainPgOpenAction
            ' reads as the menu id.
            Dim StrPrgCode As String = FnRetPageHdnVal(HdnPageQryStrVal.Value, 1) 'Retrives Screen Name

            LTXTPGCaption.Text = FnAsgnCaptn(xmlDoc, "Medical Benefit", "PGCaption", objTdll.FNReadResource(StrPrgCode + "_PGCaption", strlang, "CAPTION"))
            LTXTBranchID.Text = FnAsgnCaptn(xmlDoc, "Branch ID", "BranchID", objTdll.FNReadResource(StrPrgCode + "_BranchID", strlang, "CAPTION"))
            LTXTEmpNo.Text = FnAsgnCaptn(xmlDoc, "Employee No", "EmpNo", objTdll.FNReadResource(StrPrgCode + "_EmpNo", strlang, "CAPTION"))
            LCBOEmpTyp.Text = FnAsgnCaptn(xmlDoc, "Employee Type", "EmpTyp", objTdll.FNReadResource(StrPrgCode + "_EmpTyp", strlang, "CAPTION"))
            LTTCBalAmt.Text = FnAsgnCaptn(xmlDoc, "Balance Amount", "BalAmt", objTdll.FNReadResource(StrPrgCode + "_BalAmt", strlang, "CAPTION"))
            LTTCSacFrYr.Text = FnAsgnCaptn(xmlDoc, "Sanctioned For The Year", "SacFrYr", objTdll.FNReadResource(StrPrgCode + "_SacFrYr", strlang, "CAPTION"))
            LTTCTotElg.Text = FnAsgnCaptn(xmlDoc, "Total Eligibility", "TotElg", objTdll.FNReadResource(StrPrgCode + "_TotElg", strlang, "CAPTION"))
            LTTCAmtDisb.Text = FnAsgnCaptn(xmlDoc, "Amount Disbursed", "AmtDisb", objTdll.FNReadResource(StrPrgCode + "_AmtDisb", strlang, "CAPTION"))
            LTTDDisbDt_TEXT.Text = FnAsgnCaptn(xmlDoc, "Date of Disbursement", "DisbDt", objTdll.FNReadResource(StrPrgCode + "_DisbDt", strlang, "CAPTION"))
            LCBOEmpRel.Text = FnAsgnCaptn(xmlDoc, "Relationship To Employee", "EmpRel", objTdll.FNReadResource(StrPrgCode + "_EmpRel", strlang, "CAPTION"))
            LTTDFrmDt_TEXT.Text = FnAsgnCaptn(xmlDoc, "Hospitalised From Date", "FrmDt", objTdll.FNReadResource(StrPrgCode + "_FrmDt", strlang, "CAPTION"))
            LTTDToDt_TEXT.Text = FnAsgnCaptn(xmlDoc, "Hospitalised To Date", "ToDt", objTdll.FNReadResource(StrPrgCode + "_ToDt", strlang, "CAPTION"))
            LTXTHosNme.Text = FnAsgnCaptn(xmlDoc, "Hospital Name", "HosNme", objTdll.FNReadResource(StrPrgCode + "_HosNme", strlang, "CAPTION"))
            LTXTHosAdd.Text = FnAsgnCaptn(xmlDoc, "Hospital Address", "HosAdd", objTdll.FNReadResource(StrPrgCode + "_HosAdd", strlang, "CAPTION"))
            LTTCAmtClm.Text = FnAsgnCaptn(xmlDoc, "Amount Claimed", "AmtClm", objTdll.FNReadResource(StrPrgCode + "_AmtClm", strlang, "CAPTION"))
            LTTCAmtSanc.Text = FnAsgnCaptn(xmlDoc, "Amount Sanctioned", "AmtSanc", objTdll.FNReadResource(StrPrgCode + "_AmtSanc", strlang, "CAPTION"))
            LTXTSancRefNo.Text = FnAsgnCaptn(xmlDoc, "Sanction Reference No", "SancRefNo", objTdll.FNReadResource(StrPrgCode + "_SancRefNo", strlang, "CAPTION"))
            LTTDSancDt_TEXT.Text = FnAsgnCaptn(xmlDoc, "Sanction Date", "SancDt", objTdll.FNReadResource(StrPrgCode + "_SancDt", strlang, "CAPTION"))
            LTTDMedSancDt_TEXT.Text = FnAsgnCaptn(xmlDoc, "Medical Aid Sanction Date", "MedSancDt", objTdll.FNReadResource(StrPrgCode + "_MedSancDt", strlang, "CAPTION"))
            LCBOPatType.Text = FnAsgnCaptn(xmlDoc, "Patient Type", "PatType", objTdll.FNReadResource(StrPrgCode + "_PatType", strlang, "CAPTION"))
            LTXTGN_MedicalAid.Text = FnAsgnCaptn(xmlDoc, "MedicalAid", "MedicalAid", objTdll.FNReadResource(StrPrgCode + "_MedicalAid", strlang, "CAPTION"))
            LTXTGN_Hospitalisation.Text = FnAsgnCaptn(xmlDoc, "Hospitalisation", "Hospitalisation", objTdll.FNReadResource(StrPrgCode + "_Hospitalisation", strlang, "CAPTION"))

        Catch
            Throw
        End Try
    End Sub


#End Region


#End Region 'General Procedures Block

End Class
