' Handles the toolbar actions (Cancel, Clear, Edit, Add), the initial open of the main and view
' pages, the child menu and the field captions for the investments view page. The ViewState flags
' ClrKeyFlds and ClrNonKeyFlds are set by Cancel, Edit, Add and the view-page open, and
' ProcClearAction reads them later to decide which fields to wipe. Edit, Add and the main-page
' open first call FnRetValues; any result other than "-1" shows a message keyed on ToolTxt and
' stops the action. Client-side behaviour is driven by startup scripts registered under fixed keys
' such as "focus", "OMTask" and "OpenReport". Captions come from an XML document, with a language
' resource as the fallback.
Imports System.Data
Imports System.Data.SqlClient
Imports System.Math
Imports Microsoft.VisualBasic
Imports System.Web
Imports System.Web.UI
Imports System.Web.UI.WebControls
Imports System.Web.UI.HtmlControls
Imports System.Web.Security
Imports System.Xml
Imports OM_CustInfo.OM
Imports DAL_CustInfo.DAL
Imports System.Security.Permissions
Imports System.IO

Partial Public Class UL_GOIInvestments_View
    Inherits System.Web.UI.Page


#Region "Toolbar Proc"
    ''' <summary>
    ''' Resets the page to an empty state: status-bar texts and their column values are blanked, the
    ''' child menu is hidden, and both clear flags are set True so that a later ProcClearAction
    ''' wipes key and non-key fields.
    ''' </summary>
    Private Sub ProcCancelAction()
        Try
            'In Cancel button there are two options:
            'Toobar Cancel(When in New or Edit) - Clear key and Restore old values
            'Toobar Cancel(When in View) - Welcome page is loaded 

            If Me.IsChildPage = False Then
                ' Parent-frame controls are touched only when this page is not hosted as a child
                ' page.
                FnClearParentFrmCtls()
                FnClearParentFrmKeyCtls()
            End If

            'Send to Process Value for Cancel to understand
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
            ' The session key is built from segment 2 of HdnPageQryStrVal; for a segment value
            ' "S1" it is "S1PrntTlBarAXN".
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
    ''' Acts on the flags left by the last action: after Cancel both are True, after Add only the
    ''' non-key flag is True, and after Edit or view-page open neither is, so only the dataset is
    ''' cleared.
    ''' </summary>
    Private Sub ProcClearAction()
        Try
            If ViewState("ClrKeyFlds") = True Then
                FnClearKeyCtls()
                If IsChildPage = False Then
                    FnClearParentFrmKeyCtls()
                End If
                ' A second registration under an existing startup-script key is ignored, so this
                ' check lets a focus request that is already registered take priority over the
                ' default first-control focus.
                If Not Me.IsStartupScriptRegistered("focus") Then
                    FnFocusToFirstKCtl()
                End If
            End If
            If ViewState("ClrNonKeyFlds") = True Then
                FnClearCtls()
                If IsChildPage = False Then
                    FnClearParentFrmCtls()
                End If
                If Not Me.IsStartupScriptRegistered("focus") Then
                    FnFocusToFirstCtl()
                End If
            End If
            ' The dataset is cleared whatever the flags are, even when no controls are.
            FnClearDataset()
        Catch

            Throw

        End Try

    End Sub

    ''' <summary>
    ''' Loads the stored record into the controls for editing; the key fields stay fixed because
    ''' both clear flags are set False.
    ''' </summary>
    Private Sub ProcEditAction()
        Try
            Dim rtnval As Object

            rtnval = FnRetValues()
            If rtnval <> "-1" Then
                FnShowMsgPage(ToolTxt.Value.Trim(), False)
                Exit Sub
            End If


            FnRetriveFromDs()
            ' A record marked modified gets a "D|Y:" marker; with ToolTxt "E" and a prior value
            ' "abc", the result is "E#D|Y:abc", otherwise "E#abc". Earlier content is kept after
            ' the new prefix.
            If (FnRtnColValue("evRecModifiedStatus") = "Y") Then
                HdnDynTlBrChange.Value = ToolTxt.Value + "#D|Y:" + HdnDynTlBrChange.Value
            Else
                HdnDynTlBrChange.Value = ToolTxt.Value + "#" + HdnDynTlBrChange.Value
            End If
            ViewState("ClrKeyFlds") = False
            ViewState("ClrNonKeyFlds") = False
            FnShowNonKeyFlds(True, True)
            FnEnableBtnCtls(True)
            ' The disable-all switch is applied after the buttons are enabled, so the buttons stay
            ' usable while every field is locked.
            If HDNDisableAll.Value = "Y" Then
                FnEnableCtls(False)
                FnEnableSubCtls(False)
            End If
        Catch

            Throw

        End Try
    End Sub

    ''' <summary>
    ''' Clears the non-key controls before reloading from the dataset, and leaves ClrNonKeyFlds True
    ''' so that Clear wipes them again while the key fields survive.
    ''' </summary>
    Private Sub ProcAddAction()
        Try
            Dim rtnval As Object

            rtnval = FnRetValues()
            If rtnval <> "-1" Then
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

#End Region

#Region "Initial Load"

    ''' <summary>
    ''' Rebuilds the target URL from segments 1 to 4 of HdnPageQryStrVal (menu id, screen id, menu
    ''' path, ACR). DoLdCMenu records whether the open succeeded, "Y", or failed, "N".
    ''' </summary>
    Private Sub ProcMainPgOpenAction()
        Try
            Dim StrMenuId As String
            Dim StrScreenId As String
            Dim StrMnuPath As String
            Dim StrAcr As String
            Dim rtnval As Object

            StrMenuId = FnRetPageHdnVal(HdnPageQryStrVal.Value, 1)
            StrScreenId = FnRetPageHdnVal(HdnPageQryStrVal.Value, 2)
            StrMnuPath = FnRetPageHdnVal(HdnPageQryStrVal.Value, 3)
            StrAcr = FnRetPageHdnVal(HdnPageQryStrVal.Value, 4)

            rtnval = FnRetValues()
            If rtnval <> "-1" Then
                FnShowMsgPage(ToolTxt.Value.Trim(), False)
                ViewState("DoLdCMenu") = "N"
                Exit Sub
            End If

            'Write the values from the control storage to the dataset
            AsgnEntColintoStorage()
            ' Values are copied into storage and session before the redirect, so the opened page
            ' can read them.
            AsgnDsfldsintoSession()
            ViewState("DoLdCMenu") = "Y"
            If IsChildPage = True Then

                ' Passing False to Redirect does not end the response at once. CHILD=YES is added
                ' only for child pages, which is the only difference between the two URLs.
                Response.Redirect(Me.StrOpenPageName & "?ACR=" & StrAcr & "&MID=" & StrMenuId & "&SCR=" & StrScreenId & "&MPT=" & StrMnuPath & "&SCRTYP=" & StrScrType & "&CHILD=YES", False) 'Added ScrType 
            Else
                Response.Redirect(Me.StrOpenPageName & "?ACR=" & StrAcr & "&MID=" & StrMenuId & "&SCR=" & StrScreenId & "&MPT=" & StrMnuPath & "&SCRTYP=" & StrScrType, False)
            End If

        Catch

            Throw

        End Try
    End Sub

    ''' <summary>
    ''' Forces the toolbar mode to "V", rebuilds the toolbar client-side, fills the controls from
    ''' the dataset, disables every field while keeping the buttons enabled, and asks for focus on
    ''' txtGetIt.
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
#End Region

#Region "Other Procs"

    ''' <summary>
    ''' Screen type comes from ViewState when present; otherwise it is "Y" if the page has a child
    ''' page and "N" if not. The same value is stored in HdnScrType and passed to objTB.Build and
    ''' fnChangeTBBtn.
    ''' </summary>
    Private Sub FnChangeToPreTBAction()
        Try
            Dim StrStartUpScript As String
            Dim ScrTyp As String


            If ViewState("ScrType") <> Nothing Then
                ScrTyp = CStr(ViewState("ScrType"))
            Else
                If blnHasChildPage = True Then
                    ScrTyp = "Y"
                Else
                    ScrTyp = "N"
                End If
            End If

            HdnScrType.Value = Trim(ScrTyp)

            StrStartUpScript = "<SCRIPT language='javascript'>objTB.Build('" & Trim(ScrTyp) & "');objTB.fnChangeTBBtn('" & Trim(ScrTyp) & "');</SCRIPT>"
            Me.RegisterStartupScript("ChangeToPreTBAction", StrStartUpScript)
        Catch

            Throw

        End Try
    End Sub


    ''' <summary>
    ''' Registered under the "focus" key that ProcClearAction checks. The script focuses the element
    ''' only when it is not disabled. ctrl is placed inside single-quoted JavaScript unescaped, so
    ''' it must be a client id without quotes.
    ''' </summary>
    Private Sub SetFocus(ByVal ctrl As String)
        Try
            Dim StrStartUpScript As String
            StrStartUpScript = "<SCRIPT language='javascript'>if (document.getElementById('" & ctrl & "').disabled == false){document.getElementById('" & ctrl & "').focus()};</SCRIPT>"
            Me.RegisterStartupScript("focus", StrStartUpScript)
        Catch

            Throw

        End Try
    End Sub

    ''' <summary>
    ''' strTaskGroup is inserted as raw script. The two keys let a default task (IsFromPB True) and
    ''' a normal task both be registered in the same response.
    ''' </summary>
    Private Sub ProcRegStartOMTask(ByVal strTaskGroup As String, Optional ByVal IsFromPB As Boolean = False)
        Try
            Dim StrStartUpScript As String

            StrStartUpScript = "<SCRIPT language='javascript'>" & strTaskGroup & "</SCRIPT>"

            If IsFromPB = False Then
                Me.RegisterStartupScript("OMTask", StrStartUpScript)
            Else
                Me.RegisterStartupScript("DefaultOMTask", StrStartUpScript)
            End If

        Catch

            Throw

        End Try
    End Sub

    ''' <summary>
    ''' Blanks the seven control-setting columns in every TBLOMTASK row but keeps the rows
    ''' themselves; the table must exist in dsFlds.
    ''' </summary>
    Private Sub ProcClearOMTaskDS(ByRef dsFlds As DataSet)
        Try

            Dim row As DataRow
            Dim iCnt As Integer
            For iCnt = 0 To dsFlds.Tables("TBLOMTASK").Rows.Count - 1
                row = dsFlds.Tables("TBLOMTASK").Rows(iCnt)
                row("CTLID") = ""
                row("ENABLE") = ""
                row("VISIBLE") = ""
                row("READONLY") = ""
                row("ROWHIDE") = ""
                row("CLEARCTL") = ""
                row("FOCUSTOCTRL") = ""
            Next

        Catch

            Throw

        End Try
    End Sub

    'To put the captions which are fetched from the XMl file
    Private Sub ProcAsgnCaptn(ByRef xmlDoc As XmlDocument, ByVal DView As DataView)
        ' Segment 1 of HdnPageQryStrVal is the prefix carried by the Name values in DView.
        Dim StrCtlPrefix As String = FnRetPageHdnVal(HdnPageQryStrVal.Value, 1)
        Try
            Dim xptr As Integer
            Dim xNodeLst As XmlNodeList
            Dim xNode As XmlNode
            Dim PgName As String
            For xptr = 0 To DView.Count - 1
                ' Mid skips the prefix and one separator character; with prefix "M01" and Name
                ' "M01_AcctID", Mid(…, 5) gives "AcctID", which the XPath then matches against
                ' PageCtlName. A name containing an apostrophe would break the XPath literal.
                PgName = "DETAIL/Table[PageCtlName='" & Mid(CType(DView.Item(xptr)("Name"), String), StrCtlPrefix.Length + 2) & "']/PageCtlName"
                xNode = xmlDoc.SelectSingleNode(PgName)
                If Not IsNothing(xNode) Then
                    xNodeLst = xNode.ParentNode.SelectNodes("PageCtlCaption")
                    If xNodeLst.Count > 0 Then
                        ' Only the first PageCtlCaption sibling is overwritten; rows with no
                        ' matching node are skipped.
                        xNodeLst.Item(0).InnerText = CType(DView.Item(xptr)("Value"), String)
                    End If
                End If
            Next
        Catch

            Throw

        End Try
    End Sub

    ''' <summary>
    ''' Fetches the child-menu tables for the current user, role and menu, links them into a nested
    ''' hierarchy and binds the resulting XML to Xml2. Xml2 is hidden when there is nothing to show.
    ''' </summary>
    Private Sub ProcChildMenu(ByVal StrToolTxt As String)
        Try
            Dim ds As New DataSet
            Dim data1 As DataRelation
            Dim strMenuId As String
            Dim iCnt As Integer
            Dim jCnt As Integer
            Dim xmlStr As String
            Dim xmlDoc As New XmlDocument

            ' The MID query-string value takes precedence; segment 1 of HdnPageQryStrVal is the
            ' fallback.
            If (Request.QueryString("MID") <> "") Then
                strMenuId = Request.QueryString("MID")
            Else
                strMenuId = FnRetPageHdnVal(HdnPageQryStrVal.Value, 1)
            End If

            ds = ObjOmMgr.FnGetChildMnuDetl(CType(Session("evUsrId") + FnRetPageHdnVal(HdnPageQryStrVal.Value, 2) + FnDateTimeStamp(Global_asax.DateFormat), String), StrToolTxt, CStr(Session("evUsrId")), strMenuId, CStr(Session("evJobRole")))
            ds.DataSetName = "menubars"

            If ds.Tables.Count > 0 Then
                ds.Tables(0).TableName = "menus"
                ' A first column named "Exit" is the signal that no menu applies.
                If (ds.Tables(0).Columns.Item(0).ColumnName = "Exit") Then
                    Xml2.Visible = False
                    Exit Sub
                End If
            End If

            If ds.Tables.Count > 1 Then
                If (ds.Tables(1).Rows.Count = 0) Then
                    Xml2.Visible = False
                    Exit Sub
                Else
                    ds.Tables(1).TableName = "items"
                    ' Table 0 is linked to table 1 through their first columns as a nested
                    ' relation, so item rows appear inside their menu row in the XML.
                    data1 = New DataRelation("items", ds.Tables(0).Columns(0), ds.Tables(1).Columns(0), True)
                    ds.Relations.Add(data1)
                    data1.Nested = True
                End If
            End If

            ' Table 1 is renamed again here, to "items1". Each table j is then linked from its
            ' second column to the first column of table j+1. With three tables the result is
            ' menus, items1 and items2, with relations "items" (menus to items1) and "items1"
            ' (items1 to items2).
            For jCnt = 1 To ds.Tables.Count - 1
                ds.Tables(jCnt).TableName = "items" & jCnt
                If jCnt + 1 <= ds.Tables.Count - 1 Then
                    data1 = New DataRelation("items" & jCnt, ds.Tables(jCnt).Columns(1), ds.Tables(jCnt + 1).Columns(0), True)
                    ds.Relations.Add(data1)
                    data1.Nested = True
                End If
            Next

            xmlStr = ds.GetXml

            If ds.Tables.Count > 1 Then
                For iCnt = 1 To ds.Tables.Count - 1
                    ' The numbered element names are collapsed back to <items>, so every nesting
                    ' level appears under the same tag in the XML given to Xml2.
                    xmlStr = Replace(xmlStr, "<items" & iCnt & ">", "<items>")
                    xmlStr = Replace(xmlStr, "</items" & iCnt & ">", "</items>")
                Next
            End If

            ' The document is loaded only when at least one table came back.
            If ds.Tables.Count > 0 Then
                xmlDoc.LoadXml(xmlStr)
                Xml2.Document = xmlDoc
                Xml2.Visible = True
            End If

        Catch
            Throw
        End Try
    End Sub

    Private Sub ProcGenerateRpt(ByVal StrReportPath As String)
        Try
            Dim StrStartUpScript As String

            ' Backslashes are doubled so the path survives inside the JavaScript string literal;
            ' "C:\R\a.pdf" becomes "C:\\R\\a.pdf".
            StrReportPath = StrReportPath.Replace("\", "\\")

            StrStartUpScript = "<script language='javascript'>window.open('" & StrReportPath & "','OpenReport','width=450,height=400,menubar=yes,resizable=yes,status=no,location=no,titlebar=no,scrollbars=yes,modal=yes')</script>"
            Me.RegisterStartupScript("OpenReport", StrStartUpScript)

        Catch

            Throw

        End Try
    End Sub

#End Region

#Region "Captions"
    ''' <summary>
    ''' Each label is filled by FnAsgnCaptn from xmlDoc, using a name, a key and a default read from
    ''' the language resource "&lt;menu id&gt;_&lt;key&gt;" in strlang.
    ''' </summary>
    Private Sub ProcAsgnValToCaptn(ByRef xmlDoc As XmlDocument)
        Try
            'To put the values into the caption
            'The last parameter is to set the default caption
            Dim PgName As String
            PgName = FnRetPageHdnVal(HdnPageQryStrVal.Value, 1)

            ' Only the page caption passes a display name that differs from its key; every field
            ' label passes its key twice.
            LTXTPGCaption.Text = FnAsgnCaptn(xmlDoc, "GOI Investments", "PGCaption", objTdll.FNReadResource(PgName & "_PGCaption", strlang, "CAPTION"))
            LTXTAcctID.Text = FnAsgnCaptn(xmlDoc, "AcctID", "AcctID", objTdll.FNReadResource(PgName & "_AcctID", strlang, "CAPTION"))
            LTXTNameSecurity.Text = FnAsgnCaptn(xmlDoc, "NameSecurity", "NameSecurity", objTdll.FNReadResource(PgName & "_NameSecurity", strlang, "CAPTION"))
            LTXTDateIssue.Text = FnAsgnCaptn(xmlDoc, "DateIssue", "DateIssue", objTdll.FNReadResource(PgName & "_DateIssue", strlang, "CAPTION"))
            LTXTDatePurchase.Text = FnAsgnCaptn(xmlDoc, "DatePurchase", "DatePurchase", objTdll.FNReadResource(PgName & "_DatePurchase", strlang, "CAPTION"))
            LTXTDateMaturity.Text = FnAsgnCaptn(xmlDoc, "DateMaturity", "DateMaturity", objTdll.FNReadResource(PgName & "_DateMaturity", strlang, "CAPTION"))
            LTXTNoUnits.Text = FnAsgnCaptn(xmlDoc, "NoUnits", "NoUnits", objTdll.FNReadResource(PgName & "_NoUnits", strlang, "CAPTION"))
            LTXTBookValue.Text = FnAsgnCaptn(xmlDoc, "BookValue", "BookValue", objTdll.FNReadResource(PgName & "_BookValue", strlang, "CAPTION"))
            LTXTAccruedINT.Text = FnAsgnCaptn(xmlDoc, "AccruedINT", "AccruedINT", objTdll.FNReadResource(PgName & "_AccruedINT", strlang, "CAPTION"))
            LTXTCredAMT.Text = FnAsgnCaptn(xmlDoc, "CredAMT", "CredAMT", objTdll.FNReadResource(PgName & "_CredAMT", strlang, "CAPTION"))
            LTXTAcctIntbal.Text = FnAsgnCaptn(xmlDoc, "AcctIntbal", "AcctIntbal", objTdll.FNReadResource(PgName & "_AcctIntbal", strlang, "CAPTION"))
            LTXTJournalvoc.Text = FnAsgnCaptn(xmlDoc, "Journalvoc", "Journalvoc", objTdll.FNReadResource(PgName & "_Journalvoc", strlang, "CAPTION"))
            LTXTInterestmod.Text = FnAsgnCaptn(xmlDoc, "Interestmod", "Interestmod", objTdll.FNReadResource(PgName & "_Interestmod", strlang, "CAPTION"))
            LTXTFaceValue.Text = FnAsgnCaptn(xmlDoc, "FaceValue", "FaceValue", objTdll.FNReadResource(PgName & "_FaceValue", strlang, "CAPTION"))
            LTXTCostPrice.Text = FnAsgnCaptn(xmlDoc, "CostPrice", "CostPrice", objTdll.FNReadResource(PgName & "_CostPrice", strlang, "CAPTION"))
            LTXTPurchasePrice.Text = FnAsgnCaptn(xmlDoc, "PurchasePrice", "PurchasePrice", objTdll.FNReadResource(PgName & "_PurchasePrice", strlang, "CAPTION"))
            LTXTAmountInvestment.Text = FnAsgnCaptn(xmlDoc, "AmountInvestment", "AmountInvestment", objTdll.FNReadResource(PgName & "_AmountInvestment", strlang, "CAPTION"))
            LTXTInvestcat.Text = FnAsgnCaptn(xmlDoc, "Investcat", "Investcat", objTdll.FNReadResource(PgName & "_Investcat", strlang, "CAPTION"))
            LTXTPremiumAMT.Text = FnAsgnCaptn(xmlDoc, "PremiumAMT", "PremiumAMT", objTdll.FNReadResource(PgName & "_PremiumAMT", strlang, "CAPTION"))
        Catch

            Throw

        End Try
    End Sub

#End Region

End Class
