' Handles the toolbar actions and caption setup for this code-behind page, driving its behaviour
' from a few shared pieces of state. Add, Edit and main-page open each check FnRetValues and stop
' on a message page unless it returns "-1". On success they reload controls through
' FnRetriveFromDs and prefix HdnDynTlBrChange with the current ToolTxt action code and "#". They
' also set the ClrKeyFlds and ClrNonKeyFlds view-state flags, which ProcClearAction later reads to
' decide what a Clear empties. Client behaviour is delivered as keyed startup scripts ("focus",
' "OMTask", "OpenReport" and others). ProcAsgnCaptn and ProcAsgnValToCaptn move captions between a
' dataview, an XmlDocument and the page's labels.
Imports System
Imports System.Data
Imports System.Math
Imports System.Data.OleDb
Imports System.Data.SqlClient
Imports System.Xml
Imports System.Configuration
Imports System.Web
Imports System.Web.Mail
Imports System.Web.UI
Imports System.Web.UI.Page
Imports System.Web.UI.WebControls
Imports System.Web.UI.HtmlControls
Imports System.Text.RegularExpressions
Imports Microsoft.VisualBasic

Partial Public Class UL_BillUpdate_Add
    Inherits System.Web.UI.Page

    'ProcClearAction function for handling Clear Tool bar Action
    Private Sub ProcClearAction()
        ' The flags read here were set by the last Add, Edit or view action, so a Clear only
        ' empties the field groups that action marked as clearable.
        Try
            If ViewState("ClrKeyFlds") = True Then
                FnClearKeyCtls()
                If IsChildPage = False Then
                    FnClearParentFrmKeyCtls()
                End If
                ' Focusing is skipped when a "focus" script is already registered in this request,
                ' such as one from SetFocus, because a second registration under the same key
                ' would be ignored anyway.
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
            ' The dataset is cleared whatever the two flags hold.
            FnClearDataset()
        Catch Exp As Exception
            Throw
        End Try
    End Sub
    'ProcEditAction function for handling Edit Tool bar Action
    Private Sub ProcEditAction()
        Try
            Dim fnretvalue As Object
            fnretvalue = FnRetValues()
            ' The Object result is compared late-bound with the string "-1"; any other value shows
            ' the message page for the current action code and leaves before any fields are
            ' loaded.
            If fnretvalue <> "-1" Then
                FnShowMsgPage(ToolTxt.Value.Trim, False)
                Exit Sub
            End If
            FnRetriveFromDs()
            ' A record flagged as modified gets "D|Y:" inserted after the action code, e.g. action
            ' "E" with an existing value "abc" gives "E#D|Y:abc"; otherwise it gives "E#abc".
            If FnRtnColValue("evRecModifiedStatus") = "Y" Then
                HdnDynTlBrChange.Value = ToolTxt.Value + "#D|Y:" + HdnDynTlBrChange.Value
            Else
                HdnDynTlBrChange.Value = ToolTxt.Value + "#" + HdnDynTlBrChange.Value
            End If
            ' With both flags false, a following Clear leaves the loaded record's key and non-key
            ' fields untouched.
            ViewState("ClrKeyFlds") = False
            ViewState("ClrNonKeyFlds") = False
            FnShowNonKeyFlds(True, True)
            FnEnableBtnCtls(True)
            'if all controls are disabled, then no other actions of the page need be handled.
            If HDNDisableAll.Value = "Y" Then
                FnEnableCtls(False)
                FnEnableSubCtls(False)
                Exit Sub
            End If
        Catch Exp As Exception
            Throw
        End Try
    End Sub
    'ProcAddAction function for handling Add Tool bar Action
    Private Sub ProcAddAction()
        Try
            Dim fnretvalue As Object
            fnretvalue = FnRetValues()
            If fnretvalue <> "-1" Then
                FnShowMsgPage(ToolTxt.Value.Trim, False)
                Exit Sub
            End If
            'if the page is not child then clear non-key controls in parent form if any.
            If IsChildPage = False Then
                FnClearParentFrmCtls()
            End If
            ' Clearing runs before FnRetriveFromDs, so whatever that call loads is not wiped
            ' afterwards.
            FnClearCtls()
            FnRetriveFromDs()
            HdnDynTlBrChange.Value = ToolTxt.Value + "#" + HdnDynTlBrChange.Value
            ViewState("ClrKeyFlds") = False
            ' Only non-key fields are marked clearable, so a Clear during Add empties the new
            ' record's details but keeps its key values.
            ViewState("ClrNonKeyFlds") = True
            FnShowNonKeyFlds(True, True)
            FnEnableBtnCtls(True)
        Catch Exp As Exception
            Throw
        End Try
    End Sub
    'ProcMainPgOpenAction function for handling MainPage Open.
    Private Sub ProcMainPgOpenAction()
        Try
            Dim objTDebug As WELNONOFRW.FRW.TTDeveloper.DgUsr
            Dim fnretvalue As Object
            Dim strMenuId As String
            Dim strScrId As String
            Dim strMenuPath As String
            Dim strAcr As String
            ' Positions 1 to 4 of the packed hidden query-string value are read into separate
            ' strings.
            strMenuId = FnRetPageHdnVal(HdnPageQryStrVal.Value(), 1)
            strScrId = FnRetPageHdnVal(HdnPageQryStrVal.Value(), 2)
            strMenuPath = FnRetPageHdnVal(HdnPageQryStrVal.Value(), 3)
            strAcr = FnRetPageHdnVal(HdnPageQryStrVal.Value(), 4)
            fnretvalue = FnRetValues()
            ' On failure the view-state flag DoLdCMenu is set to "N"; it becomes "Y" only after
            ' the storage steps below succeed.
            If fnretvalue <> "-1" Then
                FnShowMsgPage(ToolTxt.Value.Trim, False)
                ViewState("DoLdCMenu") = "N"
                Exit Sub
            End If

            ' The storage steps run before ProcViewPgOpenAction, so its FnRetriveFromDs call
            ' follows them.
            AsgnEntColintoStorage()
            AsgnDsfldsintoSession()

            ViewState("DoLdCMenu") = "Y"
            ProcViewPgOpenAction()
        Catch Exp As Exception
            Throw
        End Try
    End Sub
    'ProcViewPgOpenAction function for handling View in MainPage Open.
    Private Sub ProcViewPgOpenAction()
        Try
            ' The action is forced to "V", so HdnDynTlBrChange gets a "V#" prefix regardless of
            ' what the toolbar posted.
            ToolTxt.Value = "V"

            FnChangeToPreTBAction()
            FnRetriveFromDs()
            HdnDynTlBrChange.Value = ToolTxt.Value + "#" + HdnDynTlBrChange.Value

            ViewState("ClrKeyFlds") = False
            ViewState("ClrNonKeyFlds") = False
            FnShowNonKeyFlds(True, False)
            ' Input controls are disabled for the read-only view while the button controls stay
            ' enabled.
            FnEnableCtls(False)
            FnEnableSubCtls(False)
            FnEnableBtnCtls(True)
            ' Because this registers the "focus" script, a later ProcClearAction in the same
            ' request skips its own focus calls.
            SetFocus("txtGetIt")
        Catch Exp As Exception
            Throw
        End Try
    End Sub
    'FnChangeToPreTBAction function for handling Changing to View Mode In MainPage Open.
    Private Sub FnChangeToPreTBAction()
        Try
            Dim strScript As String
            Dim strScrType As String
            ' Screen type comes from view state when it is set. Otherwise it is "Y" when the page
            ' has a child page and "N" when it has none. The same value is stored in HdnScrType
            ' and passed to both client toolbar calls.
            If ViewState("ScrType") <> Nothing Then
                strScrType = ViewState("ScrType")
            ElseIf blnHasChildPage = True Then
                strScrType = "Y"
            Else
                strScrType = "N"
            End If
            HdnScrType.Value = Trim(strScrType)
            strScript = "<SCRIPT language='javascript'>" + "objTB.Build('" + Trim(strScrType) + "');objTB.fnChangeTBBtn('" + Trim(strScrType) + "');" + "</SCRIPT>"
            ' Registration under a fixed key means that only the first toolbar script in a request
            ' is emitted.
            RegisterStartupScript("ChangeToPreTBAction", strScript)
        Catch Exp As Exception
            Throw
        End Try
    End Sub
    'SetFocus Function for Setting Focus on a standard field of page.
    Private Sub SetFocus(ByVal ctrl As String)
        Try
            Dim StrScript As String
            ' The client script checks the control's disabled state before calling focus, so a
            ' disabled control is never focused; the control id is inserted into the script
            ' unchanged.
            StrScript = "<SCRIPT language='javascript'>if (document.getElementById('" + ctrl + "').disabled == false){document.getElementById('" + ctrl + "').focus()};</SCRIPT>"
            ' Under the shared "focus" key, the first focus request of a request wins and later
            ' ones are ignored.
            RegisterStartupScript("focus", StrScript)
        Catch Exp As Exception
            Throw
        End Try
    End Sub
    'ProcRegStartOMTask function for registering javascript code written to be executed at initial stages from OM in placeholder OMTask.
    Private Sub ProcRegStartOMTask(ByVal strTaskGroup As String, Optional ByVal IsFromPB As Boolean = False)
        Try
            Dim StrScript As String
            ' The task text is wrapped in script tags as given, so the caller must pass complete,
            ' valid JavaScript.
            StrScript = "<SCRIPT language='javascript'>" + strTaskGroup + "</SCRIPT>"
            ' Two separate keys let both a regular task script and a PB task script be emitted in
            ' the same request.
            If IsFromPB = False Then
                RegisterStartupScript("OMTask", StrScript)
            Else
                RegisterStartupScript("DefaultOMTask", StrScript)
            End If
        Catch Exp As Exception
            Throw
        End Try
    End Sub
    'ProcClearOMTaskDS Function for clearing table TBLOMTASK in the dataset which was returned from OM_Mainpage.
    Private Sub ProcClearOMTaskDS(ByRef dsFlds As DataSet)
        Try
            Dim i As Integer
            Dim drFlds As DataRow
            ' Rows are kept and only their seven control-instruction columns are blanked; an empty
            ' table leaves the loop unrun, and a missing TBLOMTASK table raises an exception that
            ' is rethrown.
            For i = 0 To dsFlds.Tables("TBLOMTASK").Rows.Count - 1
                drFlds = dsFlds.Tables("TBLOMTASK").Rows(i)
                drFlds("CTLID") = ""
                drFlds("ENABLE") = ""
                drFlds("VISIBLE") = ""
                drFlds("READONLY") = ""
                drFlds("ROWHIDE") = ""
                drFlds("CLEARCTL") = ""
                drFlds("FOCUSTOCTRL") = ""
            Next
        Catch Exp As Exception
            Throw
        End Try
    End Sub

    'ProcAsgnCaptn function assigns caption from xml to fields looping through dataview dview.. 
    'It uses value in name colum of dview row assigns to field. Field name is value stored in PageCtlName of PageCtlCaption in xmldoc.
    'it takes the value from Value column of dview and assigns caption to field PageCtlCaption.
    Private Sub ProcAsgnCaptn(ByRef xmlDoc As XmlDocument, ByVal DView As DataView)
        'Declaring local variables.
        Dim i, j As Integer
        Dim xmlTabNode As XmlNode
        Dim xmlTabNodes2 As XmlNodeList
        Dim XPAth As String
        Dim Prefix As String
        Try
            ' The prefix is position 1 of the packed hidden value, the same prefix
            ' ProcAsgnValToCaptn joins to each field with "_".
            Prefix = FnRetPageHdnVal(HdnPageQryStrVal.Value(), 1)
            'Select the node from xml with fname values of each row of Dview.
            'if one node is available then asigning values from dataview..
            For i = 0 To DView.Count - 1
                ' Mid from Prefix.Length + 2 drops the prefix and one separator character, e.g.
                ' prefix "ABC" and name "ABC_Basic" give Mid(name, 5) = "Basic".
                XPAth = "DETAIL/Table[PageCtlName='" & Mid(DView(i)("Name"), Prefix.Length + 2) & "']/PageCtlName"
                xmlTabNode = xmlDoc.SelectSingleNode(XPAth)
                If IsNothing(xmlTabNode) = False Then
                    ' Only the first PageCtlCaption under the matching Table node is overwritten;
                    ' names with no matching node are skipped.
                    xmlTabNodes2 = xmlTabNode.ParentNode.SelectNodes("PageCtlCaption")
                    If xmlTabNodes2.Count > 0 Then
                        xmlTabNodes2.Item(0).InnerText = DView(i)("Value")
                    End If
                End If
            Next
        Catch Exp As Exception
            Throw
        End Try
    End Sub

    'ProcChildMenu function
    Private Sub ProcChildMenu(ByVal StrToolTxt As String)
        Try
            Dim ds As New DataSet
            Dim strMenuId As String
            Dim relItems As DataRelation
            Dim ChildNodesCnt As Integer
            Dim i As Integer
            Dim StrXml As String
            Dim XmlDoc As New XmlDocument
            ' A non-empty MID query-string value takes precedence over position 1 of the hidden
            ' value.
            If Request.QueryString("MID") <> "" Then
                strMenuId = Request.QueryString("MID")
            Else
                strMenuId = FnRetPageHdnVal(HdnPageQryStrVal.Value(), 1)
            End If
            ' The first argument concatenates the user id, position 2 of the hidden value and a
            ' timestamp in the global date format.
            ds = ObjOmMgr.FnGetChildMnuDetl(Session("evUsrId") + FnRetPageHdnVal(HdnPageQryStrVal.Value(), 2) + FnDateTimeStamp(Global_asax.DateFormat), StrToolTxt, Session("evUsrId"), strMenuId, Session("evJobRole"))
            ds.DataSetName = "menubars"
            If ds.Tables.Count > 0 Then
                ds.Tables(0).TableName = "menus"
                ' A first table whose first column is named "Exit" hides the menu and stops
                ' processing.
                If ds.Tables(0).Columns(0).ColumnName = "Exit" Then
                    Xml2.Visible = False
                    Exit Sub
                End If
            End If
            ' A second table with no rows also hides the menu. The relation ties column 0 of the
            ' menus table to column 0 of the first items table. Because it is nested, GetXml
            ' writes item rows inside their menu elements. Creating constraints makes adding the
            ' relation throw on duplicate parent keys or orphan child rows.
            If ds.Tables.Count > 1 Then
                If ds.Tables(1).Rows.Count = 0 Then
                    Xml2.Visible = False
                    Exit Sub
                End If
                ds.Tables(1).TableName = "items"
                relItems = New DataRelation("items", ds.Tables(0).Columns(0), ds.Tables(1).Columns(0), True)
                ds.Relations.Add(relItems)
                relItems.Nested = True
            End If
            ChildNodesCnt = ds.Tables.Count - 1
            ' Each items table is renamed "items" plus its index and linked from its column 1 to
            ' column 0 of the next table, building one nested level per table. With a single table
            ' the loop does not run.
            For i = 1 To ChildNodesCnt
                ds.Tables(i).TableName = "items" + CType(i, String)
                If i + 1 <= ds.Tables.Count - 1 Then
                    relItems = New DataRelation("items" + CType(i, String), ds.Tables(i).Columns(1), ds.Tables(i + 1).Columns(0), True)
                    ds.Relations.Add(relItems)
                    relItems.Nested = True
                End If
            Next
            StrXml = ds.GetXml()
            If ds.Tables.Count > 1 Then
                ChildNodesCnt = ds.Tables.Count - 1
                For i = 1 To ChildNodesCnt
                    ' Numbered element names are folded back to a single "items" name on every
                    ' level. Including the ">" keeps "<items1>" from matching "<items10>".
                    StrXml = Replace(StrXml, "<items" + CType(i, String) + ">", "<items>")
                    StrXml = Replace(StrXml, "</items" + CType(i, String) + ">", "</items>")
                Next
            End If
            ' The XML control is loaded and shown only when at least one table came back;
            ' otherwise its visibility is left as it was.
            If ds.Tables.Count > 0 Then
                XmlDoc.LoadXml(StrXml)
                Xml2.Document = XmlDoc
                Xml2.Visible = True
            End If
        Catch Exp As Exception
            Throw
        End Try
    End Sub

    'ProcGenerateRpt function
    Private Sub ProcGenerateRpt(ByVal StrReportPath As String)
        Try
            ' Backslashes are doubled so the path survives inside a single-quoted JavaScript
            ' string, e.g. "C:\r\a.pdf" becomes "C:\\r\\a.pdf".
            StrReportPath = StrReportPath.Replace("\", "\\")
            Dim Rptscrpt As String
            ' The fixed window name "OpenReport" makes repeated reports reuse the same browser
            ' window.
            Rptscrpt = "<script language='javascript'>" + "window.open('" + StrReportPath + "','OpenReport','width=450,height=400,menubar=yes,resizable=yes,status=no,location=no,titlebar=no,scrollbars=yes,modal=yes')" + "</script>"
            RegisterStartupScript("OpenReport", Rptscrpt)
        Catch Exp As Exception
            Throw
        End Try
    End Sub

    'ProcAsgnValToCaptn
    Private Sub ProcAsgnValToCaptn(ByRef xmlDoc As XmlDocument)
        Try

            Dim Prefix As String
            Prefix = FnRetPageHdnVal(HdnPageQryStrVal.Value(), 1)
            ' Each label gets its text from FnAsgnCaptn. The call receives the caption XML, a
            ' default English text, the field suffix and a resource caption looked up in strlang
            ' under the prefix, "_" and the suffix, e.g. prefix "X" gives key "X_TotEar".
            LTTCTotEar.Text = FnAsgnCaptn(xmlDoc, "Total Earnings", "TotEar", objTdll.FNReadResource(Prefix + "_" + "TotEar", strlang, "CAPTION"))
            LTTCBasic.Text = FnAsgnCaptn(xmlDoc, "Basic", "Basic", objTdll.FNReadResource(Prefix + "_" + "Basic", strlang, "CAPTION"))
            LTTCSpPay.Text = FnAsgnCaptn(xmlDoc, "Special pay", "SpPay", objTdll.FNReadResource(Prefix + "_" + "SpPay", strlang, "CAPTION"))
            LTTCHRA.Text = FnAsgnCaptn(xmlDoc, "HRA", "HRA", objTdll.FNReadResource(Prefix + "_" + "HRA", strlang, "CAPTION"))
            LTTCDA.Text = FnAsgnCaptn(xmlDoc, "DA", "DA", objTdll.FNReadResource(Prefix + "_" + "DA", strlang, "CAPTION"))
            LTTCSplAllow.Text = FnAsgnCaptn(xmlDoc, "Special Allowance", "SplAllow", objTdll.FNReadResource(Prefix + "_" + "SplAllow", strlang, "CAPTION"))
            LTTCOtherRec.Text = FnAsgnCaptn(xmlDoc, "Other Recovery", "OtherRec", objTdll.FNReadResource(Prefix + "_" + "OtherRec", strlang, "CAPTION"))
            LTTCHillAllow.Text = FnAsgnCaptn(xmlDoc, "Hill Allowance", "HillAllow", objTdll.FNReadResource(Prefix + "_" + "HillAllow", strlang, "CAPTION"))
            LTTCCompLoan.Text = FnAsgnCaptn(xmlDoc, "Computer Loan", "CompLoan", objTdll.FNReadResource(Prefix + "_" + "CompLoan", strlang, "CAPTION"))
            LTTCSSLInt2.Text = FnAsgnCaptn(xmlDoc, "SSL Interest-II", "SSLInt2", objTdll.FNReadResource(Prefix + "_" + "SSLInt2", strlang, "CAPTION"))
            LTTCSSLPrin2.Text = FnAsgnCaptn(xmlDoc, "SSL Principal-II", "SSLPrin2", objTdll.FNReadResource(Prefix + "_" + "SSLPrin2", strlang, "CAPTION"))
            LTTCHBA4.Text = FnAsgnCaptn(xmlDoc, "HBA4", "HBA4", objTdll.FNReadResource(Prefix + "_" + "HBA4", strlang, "CAPTION"))
            LTTCHBAInt.Text = FnAsgnCaptn(xmlDoc, "HBA Interest", "HBAInt", objTdll.FNReadResource(Prefix + "_" + "HBAInt", strlang, "CAPTION"))
            LTTCVechAdv.Text = FnAsgnCaptn(xmlDoc, "Conveyance Loan", "VechAdv", objTdll.FNReadResource(Prefix + "_" + "VechAdv", strlang, "CAPTION"))
            LTTCScrInt.Text = FnAsgnCaptn(xmlDoc, "Conveyance Interest", "ScrInt", objTdll.FNReadResource(Prefix + "_" + "ScrInt", strlang, "CAPTION"))
            LTTCQuarters.Text = FnAsgnCaptn(xmlDoc, "Quarters", "Quarters", objTdll.FNReadResource(Prefix + "_" + "Quarters", strlang, "CAPTION"))
            LTTCIncTax.Text = FnAsgnCaptn(xmlDoc, "Income Tax", "IncTax", objTdll.FNReadResource(Prefix + "_" + "IncTax", strlang, "CAPTION"))
            LTTCVolPF.Text = FnAsgnCaptn(xmlDoc, "Vol.Provident Fund", "VolPF", objTdll.FNReadResource(Prefix + "_" + "VolPF", strlang, "CAPTION"))
            LTTCSSLPrin.Text = FnAsgnCaptn(xmlDoc, "SSL.Principal", "SSLPrin", objTdll.FNReadResource(Prefix + "_" + "SSLPrin", strlang, "CAPTION"))
            LTTCSSLInt.Text = FnAsgnCaptn(xmlDoc, "SSL.Interest", "SSLInt", objTdll.FNReadResource(Prefix + "_" + "SSLInt", strlang, "CAPTION"))
            LTTCHBA1.Text = FnAsgnCaptn(xmlDoc, "HBA1", "HBA1", objTdll.FNReadResource(Prefix + "_" + "HBA1", strlang, "CAPTION"))
            LTTCHBA2.Text = FnAsgnCaptn(xmlDoc, "HBA2", "HBA2", objTdll.FNReadResource(Prefix + "_" + "HBA2", strlang, "CAPTION"))
            LTTCHBA3.Text = FnAsgnCaptn(xmlDoc, "HBA3", "HBA3", objTdll.FNReadResource(Prefix + "_" + "HBA3", strlang, "CAPTION"))
            LTTCNetPay.Text = FnAsgnCaptn(xmlDoc, "Net Pay", "NetPay", objTdll.FNReadResource(Prefix + "_" + "NetPay", strlang, "CAPTION"))
            LTTCFestAdv.Text = FnAsgnCaptn(xmlDoc, "Festival Advance", "FestAdv", objTdll.FNReadResource(Prefix + "_" + "FestAdv", strlang, "CAPTION"))
            LTTCLIC.Text = FnAsgnCaptn(xmlDoc, "L I C", "LIC", objTdll.FNReadResource(Prefix + "_" + "LIC", strlang, "CAPTION"))
            LTTCGrpIns.Text = FnAsgnCaptn(xmlDoc, "Group  Insurance", "GrpIns", objTdll.FNReadResource(Prefix + "_" + "GrpIns", strlang, "CAPTION"))
            LTTCRecDep.Text = FnAsgnCaptn(xmlDoc, "Recurring Deposit", "RecDep", objTdll.FNReadResource(Prefix + "_" + "RecDep", strlang, "CAPTION"))
            LTTCPf.Text = FnAsgnCaptn(xmlDoc, "Provident Fund", "Pf", objTdll.FNReadResource(Prefix + "_" + "Pf", strlang, "CAPTION"))
            LTTCCCA.Text = FnAsgnCaptn(xmlDoc, "CCA", "CCA", objTdll.FNReadResource(Prefix + "_" + "CCA", strlang, "CAPTION"))
            LTTCConveyAllow.Text = FnAsgnCaptn(xmlDoc, "Conveyance Allowance", "ConveyAllow", objTdll.FNReadResource(Prefix + "_" + "ConveyAllow", strlang, "CAPTION"))
            LTTCCashAllow.Text = FnAsgnCaptn(xmlDoc, "Cashier Allowance", "CashAllow", objTdll.FNReadResource(Prefix + "_" + "CashAllow", strlang, "CAPTION"))
            LTTCWashAllow.Text = FnAsgnCaptn(xmlDoc, "Washing Allowance", "WashAllow", objTdll.FNReadResource(Prefix + "_" + "WashAllow", strlang, "CAPTION"))
            LTTCDeputAllow.Text = FnAsgnCaptn(xmlDoc, "DeputationAllownace", "DeputAllow", objTdll.FNReadResource(Prefix + "_" + "DeputAllow", strlang, "CAPTION"))
            LTTCTotDedu.Text = FnAsgnCaptn(xmlDoc, "Total Deductions", "TotDedu", objTdll.FNReadResource(Prefix + "_" + "TotDedu", strlang, "CAPTION"))
            ' Labels for the key fields and section headings follow the same pattern as the
            ' earnings and deduction labels above.
            LTXTBranchID.Text = FnAsgnCaptn(xmlDoc, "Branch ID", "BranchID", objTdll.FNReadResource(Prefix + "_" + "BranchID", strlang, "CAPTION"))
            LTXTEmpNo.Text = FnAsgnCaptn(xmlDoc, "Employee No", "EmpNo", objTdll.FNReadResource(Prefix + "_" + "EmpNo", strlang, "CAPTION"))
            LTXTYear.Text = FnAsgnCaptn(xmlDoc, "Year", "Year", objTdll.FNReadResource(Prefix + "_" + "Year", strlang, "CAPTION"))
            LCBOMonth.Text = FnAsgnCaptn(xmlDoc, "Month", "Month", objTdll.FNReadResource(Prefix + "_" + "Month", strlang, "CAPTION"))
            LTXTDesig.Text = FnAsgnCaptn(xmlDoc, "Designation", "Desig", objTdll.FNReadResource(Prefix + "_" + "Desig", strlang, "CAPTION"))
            LTXTGN_Earnings.Text = FnAsgnCaptn(xmlDoc, "Earnings", "Earnings", objTdll.FNReadResource(Prefix + "_" + "Earnings", strlang, "CAPTION"))
            LTXTGN_Deductions.Text = FnAsgnCaptn(xmlDoc, "Deductions", "Deductions", objTdll.FNReadResource(Prefix + "_" + "Deductions", strlang, "CAPTION"))
        Catch exp As Exception
            Throw
        End Try
    End Sub
End Class
