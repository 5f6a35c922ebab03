' Drives the page's toolbar actions (cancel, clear, edit, add, main open and view open) and its
' caption and menu setup. Most actions first call FnRetValues and stop with a message page unless
' it returns "-1". They then reload from the dataset, record the action letter at the front of
' HDNDynTlBrChange and set the ViewState flags ClrKeyFlds and ClrNonKeyFlds, which a later
' ProcClearAction reads to decide what to clear. Client behaviour comes from startup scripts
' registered under fixed keys ("focus", "ChangeToPreTBAction", "OMTask", "DefaultOMTask",
' "OpenReport"). Captions come from an XML document merged with resource text, and the child menu
' is an XML tree built from a nested DataSet.
#Region "Imports"
Imports System.Xml
Imports System.Web
Imports System.Web.UI
Imports System.Web.UI.WebControls
Imports System.Web.UI.HtmlControls
Imports System.Data
Imports System.Math

Imports System.Security.Cryptography
Imports System.IO

Imports Microsoft.VisualBasic

Imports TTUtils

Imports OM_CustInfo
#End Region

Partial Public Class UL_Purchase_Add_1
    Inherits System.Web.UI.Page


#Region "Declarations"

#End Region

#Region " Original Controls Of The Page"

#End Region

#Region "PageEvents"

    Private Sub ProcCancelAction()
        Try
            ' Parent-frame controls are cleared only when this page is not a child page.
            If IsChildPage = False Then
                fnClearParentFrmCtls()
                fnClearParentFrmKeyCtls()
            End If

            sbRecStatus.InnerText = ""
            sbRecModifiedStatus.InnerText = ""
            sbModifiedBy.InnerText = ""
            sbModifiedDate.InnerText = ""
            fnChangeColValues("evRecStatus", "", False)
            fnChangeColValues("evRecModifiedStatus", "", False)
            fnChangeColValues("evModifiedBy", "", False)
            fnChangeColValues("evModifiedDate", "", False)
            Xml2.Visible = False
            'Added on 12 sep 2007------------>

            ViewState("ClrKeyFlds") = True
            ViewState("ClrNonKeyFlds") = True
            ViewState("FocusToCtrl") = Nothing
            ' The session key is the hidden value at position 2 followed by "PrntTlBarAXN", so
            ' each key built from that value has its own stored toolbar action.
            Session(fnRetPageHdnVal(HdnPageQryStrVal.Value, 2) & "PrntTlBarAXN") = Nothing
            ViewState("OMTaskGroup") = Nothing

            fnChangeColValues("evTaskName", "", False)
            fnClearCtls()
            fnClearDataset()
            fnClearKeyCtls()
            fnShowNonKeyFlds(False, True)

            'Added on 12 sep 2007------------<

        Catch
            Throw
        End Try
    End Sub
    Private Sub ProcClearAction()
        Try
            ' The flags are Objects in ViewState, so the comparison is late-bound; when a flag was
            ' never set it reads as False and that group is left alone.
            If ViewState("ClrKeyFlds") = True Then
                fnClearKeyCtls()
                If IsChildPage = False Then fnClearParentFrmKeyCtls()
                ' A script already registered under "focus" (for example by SetFocus) takes
                ' priority, so first-control focus is only added when none exists.
                If Not (Me.IsStartupScriptRegistered("focus")) Then fnFocusToFirstKCtl()
            End If

            If ViewState("ClrNonKeyFlds") = True Then
                fnClearCtls()
                If IsChildPage = False Then fnClearParentFrmCtls()
                If Not (Me.IsStartupScriptRegistered("focus")) Then fnFocusToFirstCtl()
            End If
            ' The dataset is cleared on every call, even when both flags are False, as they are
            ' after an edit or a view open.
            fnClearDataset()
        Catch
            Throw
        End Try
    End Sub
    Private Sub ProcEditAction()

        Try
            Dim strValue As Object

            strValue = FnRetValues()

            ' Any result other than "-1" aborts the edit: a message page is shown for the current
            ' toolbar text and no field or flag changes.
            If strValue <> "-1" Then
                fnShowMsgPage(ToolTxt.Value.Trim, False)

                Exit Sub
            End If
            fnRetriveFromDs()
            ' A modified record puts a "D|Y:" marker after the separator; for example, ToolTxt "E"
            ' and a previous value "X" give "E#D|Y:X", otherwise "E#X".
            If fnRtnColValue("evRecModifiedStatus") = "Y" Then
                HDNDynTlBrChange.Value = ToolTxt.Value & "#D|Y:" & HDNDynTlBrChange.Value
            Else
                HDNDynTlBrChange.Value = ToolTxt.Value & "#" & HDNDynTlBrChange.Value
            End If

            ' After an edit, neither key nor non-key fields are cleared by ProcClearAction.
            ViewState("ClrKeyFlds") = False
            ViewState("ClrNonKeyFlds") = False
            fnShowNonKeyFlds(True, True)
            fnEnableBtnCtls(True)
            ' With HDNDisableAll set to "Y", editable and sub controls are disabled again after
            ' fnShowNonKeyFlds and fnEnableBtnCtls have run.
            If HDNDisableAll.Value = "Y" Then
                fnEnableCtls(False)
                fnEnableSubCtls(False)
            End If

        Catch
            Throw
        End Try
    End Sub
    Private Sub ProcAddAction()
        Try
            Dim strValue As Object

            strValue = FnRetValues()
            If strValue <> "-1" Then
                fnShowMsgPage(ToolTxt.Value.Trim, False)

                Exit Sub
            End If

            ' Existing control values are cleared before fnRetriveFromDs, which runs only once the
            ' "-1" check has passed.
            If IsChildPage = False Then fnClearParentFrmCtls()

            fnClearCtls()
            fnRetriveFromDs()
            HDNDynTlBrChange.Value = ToolTxt.Value & "#" & HDNDynTlBrChange.Value

            ' After an add, ProcClearAction clears only the non-key fields, leaving the entered
            ' key in place.
            ViewState("ClrKeyFlds") = False
            ViewState("ClrNonKeyFlds") = True
            fnShowNonKeyFlds(True, True)
            fnEnableBtnCtls(True)

        Catch
            Throw
        End Try
    End Sub
    Private Sub ProcMainPgOpenAction()
        Try

            Dim strFormID As String
            Dim strMod As String
            Dim strSubMod As String
            Dim strBrID As String
            Dim obj As Object

            strFormID = fnRetPageHdnVal(HdnPageQryStrVal.Value, 1)
            strSubMod = fnRetPageHdnVal(HdnPageQryStrVal.Value, 2)
            strMod = fnRetPageHdnVal(HdnPageQryStrVal.Value, 3)
            strBrID = fnRetPageHdnVal(HdnPageQryStrVal.Value, 4)

            obj = FnRetValues()
            ' On failure DoLdCMenu is set to "N" and nothing is stored or shown; on success it
            ' becomes "Y" only after the two storage calls have finished.
            If obj <> "-1" Then
                fnShowMsgPage(ToolTxt.Value.Trim, False)
                ViewState("DoLdCMenu") = "N"
                Exit Sub
            End If

            Call AsgnEntColintoStorage()

            Call AsgnDsfldsintoSession()

            ViewState("DoLdCMenu") = "Y"

            ' The main-page open ends by running the same view-mode setup as a direct view open.
            ProcViewPgOpenAction()
        Catch
            Throw
        End Try
    End Sub
    Private Sub ProcViewPgOpenAction()
        Try

            ' ToolTxt is forced to "V" before the toolbar script is registered and before
            ' HDNDynTlBrChange is built, so the prefix always becomes "V#".
            ToolTxt.Value = "V"
            fnChangeToPreTBAction()
            fnRetriveFromDs()
            HDNDynTlBrChange.Value = ToolTxt.Value & "#" & HDNDynTlBrChange.Value

            ViewState("ClrKeyFlds") = False
            ViewState("ClrNonKeyFlds") = False
            ' Controls are shown but then disabled, leaving only the button controls enabled;
            ' focus goes to txtGetIt when that element is not disabled.
            fnShowNonKeyFlds(True, False)
            fnEnableCtls(False)
            fnEnableSubCtls(False)
            fnEnableBtnCtls(True)
            SetFocus("txtGetIt")
        Catch
            Throw
        End Try
    End Sub
    Private Sub fnChangeToPreTBAction()
        Try
            Dim strScript As String
            Dim strScrType As String
            Dim strScriptParts() As String
            ' A ViewState value that is an empty string compares equal to Nothing in VB, so it
            ' also falls through to the default chosen from blnHasChildPage.
            If ViewState("ScrType") <> Nothing Then
                strScrType = ViewState("ScrType")
            Else
                If blnHasChildPage = True Then
                    strScrType = "Y"
                Else
                    strScrType = "N"
                End If
            End If
            ' The same trimmed value goes to the hidden field and into both script calls; for
            ' example, with no ViewState value on a page that has a child page, the script is
            ' objTB.Build('Y');objTB.fnChangeTBBtn('Y').
            HdnScrType.Value = Trim(strScrType)
            ReDim strScriptParts(4)
            strScriptParts(0) = "<SCRIPT language='javascript'>objTB.Build('"
            strScriptParts(1) = Trim(strScrType)
            strScriptParts(2) = "');objTB.fnChangeTBBtn('"
            strScriptParts(3) = Trim(strScrType)
            strScriptParts(4) = "');</SCRIPT>"
            strScript = String.Concat(strScriptParts)
            RegisterStartupScript("ChangeToPreTBAction", strScript)

        Catch
            Throw
        End Try
    End Sub
    ''' <summary>
    ''' Registers a script that focuses the element with id ctrl only if it is not disabled; the
    ''' control id is placed into the script without escaping.
    ''' </summary>
    Private Sub SetFocus(ByVal ctrl As String)
        Try
            Dim strFocus As String
            Dim strScriptParts() As String
            ReDim strScriptParts(4)
            strScriptParts(0) = "<SCRIPT language='javascript'>if (document.getElementById('"
            strScriptParts(1) = ctrl
            strScriptParts(2) = "').disabled == false){document.getElementById('"
            strScriptParts(3) = ctrl
            strScriptParts(4) = "').focus()};</SCRIPT>"
            strFocus = String.Concat(strScriptParts)
            ' RegisterStartupScript ignores a second script with the same key in one request, so
            ' the first focus request wins.
            RegisterStartupScript("focus", strFocus)

        Catch
            Throw
        End Try
    End Sub
    ''' <summary>
    ''' strTaskGroup is treated as raw JavaScript and wrapped in a script tag; IsFromPB picks the
    ''' registration key, so one normal and one default task script can both be emitted in the same
    ''' request.
    ''' </summary>
    Private Sub ProcRegStartOMTask(ByVal strTaskGroup As String, Optional ByVal IsFromPB As Boolean = False) 'Added Boolean on 9/11/2010
        Try
            Dim strOMTask As String

            strOMTask = "<SCRIPT language='javascript'>" & strTaskGroup & "</SCRIPT>"
            If IsFromPB = False Then
                RegisterStartupScript("OMTask", strOMTask)
            Else
                RegisterStartupScript("DefaultOMTask", strOMTask)
            End If
        Catch
            Throw
        End Try
    End Sub
    ''' <summary>
    ''' Every row in TBLOMTASK keeps its place, but its seven control-setting columns are reset to
    ''' empty strings.
    ''' </summary>
    Private Sub ProcClearOMTaskDS(ByRef dsFlds As DataSet)
        Try
            Dim intCnt As Integer
            Dim datarow As DataRow

            For intCnt = 0 To dsFlds.Tables("TBLOMTASK").Rows.Count - 1

                datarow = dsFlds.Tables("TBLOMTASK").Rows(intCnt)
                datarow.Item("CTLID") = ""
                datarow.Item("ENABLE") = ""
                datarow.Item("VISIBLE") = ""
                datarow.Item("READONLY") = ""
                datarow.Item("ROWHIDE") = ""
                datarow.Item("CLEARCTL") = ""
                datarow.Item("FOCUSTOCTRL") = ""
                datarow = Nothing
            Next
        Catch
            Throw
        End Try
    End Sub

    ''' <summary>
    ''' Each row's Name loses the prefix and one separator character; for example, prefix "UL12" and
    ''' Name "UL12_Qty" give Mid from position 6, which is "Qty".
    ''' </summary>
    Private Sub ProcAsgnCaptn(ByRef xmlDoc As XmlDocument, ByVal DView As DataView)
        Try
            Dim i As Integer
            Dim xpath As String
            Dim FullName As String
            Dim xDoc As XmlNode
            Dim xNodeList As XmlNodeList
            Dim strPrefix As String = FnRetPageHdnVal(HdnPageQryStrVal.Value, 1)

            For i = 0 To DView.Count - 1
                xpath = "DETAIL/Table[PageCtlName='" & Mid(DView(i).Item("Name"), strPrefix.Length + 2) & "']/PageCtlName"
                xDoc = xmlDoc.SelectSingleNode(xpath)
                ' Rows with no matching Table node are skipped, and only the first PageCtlCaption
                ' under the matching node receives the row's Value.
                If IsNothing(xDoc) = False Then
                    xNodeList = xDoc.ParentNode.SelectNodes("PageCtlCaption")
                    If xNodeList.Count > 0 Then
                        xNodeList.Item(0).InnerText = DView(i).Item("Value")
                    End If
                End If
            Next
        Catch
            Throw
        End Try
    End Sub
    Private Sub ProcChildMenu(ByVal StrToolTxt As String)
        Dim viewrel As DataRelation
        Try
            Dim dsMenu As New DataSet
            Dim i, intUbound As Integer
            Dim strQTree, strMID As String
            Dim ChildMenu As New XmlDocument

            ' The menu ID comes from the MID query string when present, and otherwise from the
            ' hidden value at position 1.
            If Not Request.QueryString("MID") = "" Then
                strMID = Request.QueryString("MID")
            Else
                strMID = fnRetPageHdnVal(HdnPageQryStrVal.Value, 1)
            End If

            dsMenu = ObjOmMgr.FnGetChildMnuDetl(CStr(Session("evUsrId") + fnRetPageHdnVal(HdnPageQryStrVal.Value, 2) + FnDateTimeStamp(Global_asax.DateFormat)), StrToolTxt, CStr(Session("evUsrId")), strMID, CStr(Session("evJobRole"))) 'Added Job Role

            dsMenu.DataSetName = "menubars"
            If dsMenu.Tables.Count > 0 Then
                dsMenu.Tables(0).TableName = "menus"
                ' A first column named "Exit" signals that there is no menu; the menu control is
                ' hidden and nothing else is built.
                If dsMenu.Tables(0).Columns(0).ColumnName = "Exit" Then
                    Xml2.Visible = False
                    Exit Sub
                End If

            End If

            If dsMenu.Tables.Count > 1 Then
                If dsMenu.Tables(1).Rows.Count = 0 Then
                    Xml2.Visible = False
                    Exit Sub
                Else

                    dsMenu.Tables(1).TableName = "items"
                    ' The first relation links column 0 of the "menus" table to column 0 of the
                    ' first item table and is nested, so item rows are written inside their parent
                    ' menu element in the XML.
                    viewrel = New DataRelation("items", dsMenu.Tables(0).Columns(0), dsMenu.Tables(1).Columns(0), True)
                    dsMenu.Relations.Add(viewrel)
                    viewrel.Nested = True

                End If
            End If

            ' With one table or none, this loop does not run. With three tables, they become
            ' menus, items1 and items2, where items1 column 1 is linked to items2 column 0 through
            ' a relation named "items1".
            intUbound = dsMenu.Tables.Count - 1
            For i = 1 To intUbound
                ' Nested is switched off while the table is renamed and switched back on
                ' afterwards; at that point viewrel is the relation created just before.
                viewrel.Nested = False
                dsMenu.Tables(i).TableName = "items" & i.ToString
                viewrel.Nested = True
                If (i + 1 <= dsMenu.Tables.Count - 1) Then
                    viewrel = New DataRelation("items" & i, dsMenu.Tables(i).Columns(1), dsMenu.Tables(i + 1).Columns(0), True)
                    dsMenu.Relations.Add(viewrel)
                    viewrel.Nested = True
                End If
            Next

            strQTree = dsMenu.GetXml

            ' The numbered tags items1, items2 and so on are all renamed to items, so every menu
            ' level uses the same element name.
            If dsMenu.Tables.Count > 1 Then

                intUbound = dsMenu.Tables.Count - 1
                For i = 1 To intUbound
                    strQTree = Replace(strQTree, "<items" & i & ">", "<items>")
                    strQTree = Replace(strQTree, "</items" & i & ">", "</items>")
                Next
            End If

            ' The Xml2 document is only replaced when the DataSet has at least one table;
            ' otherwise Xml2 keeps its previous content and visibility.
            If dsMenu.Tables.Count > 0 Then
                ChildMenu.LoadXml(strQTree)
                Xml2.Document = ChildMenu
                Xml2.Visible = True
            End If
        Catch
            Throw
        End Try
    End Sub
    Private Sub ProcGenerateRpt(ByVal StrReportPath As String)
        Try

            Dim StrOpenRep As String

            ' Backslashes are doubled so they survive the JavaScript string literal; for example,
            ' C:\r\a.pdf is written as C:\\r\\a.pdf and the browser receives the single-slash
            ' path.
            StrReportPath = StrReportPath.Replace("\", "\\") 'Msg 49 Issue Path Correction in UL Pages
            ' Because the window is named OpenReport, a later report loads into that same window
            ' when it is still open instead of opening a new one.
            StrOpenRep = "<script language='javascript'>window.open('" & StrReportPath & "','OpenReport','width=450,height=400,menubar=yes,resizable=yes,status=no,location=no,titlebar=no,scrollbars=yes,modal=yes')</script>"
            RegisterStartupScript("OpenReport", StrOpenRep)

        Catch
            Throw
        End Try
    End Sub
    Private Sub ProcAsgnValToCaptn(ByRef xmlDoc As XmlDocument)
        Try

            Dim strFormID As String

            ' Each resource key is the form ID from hidden position 1 plus "_" and the field key,
            ' read for language strlang.
            strFormID = fnRetPageHdnVal(HdnPageQryStrVal.Value, 1)
            ' Each label gets fnAsgnCaptn's result from the XML document, a fixed default caption,
            ' the field key and the resource text.
            LTXTPGCaption.Text = fnAsgnCaptn(xmlDoc, "Purchase", "PGCaption", objTdll.FNReadResource(strFormID & "_PGCaption", strlang, "CAPTION"))
            LTXTClosureMode.Text = fnAsgnCaptn(xmlDoc, "Closure Mode", "ClosureMode", objTdll.FNReadResource(strFormID & "_ClosureMode", strlang, "CAPTION"))
            LTXTProvForDepre.Text = fnAsgnCaptn(xmlDoc, "Provision For Depreciation", "ProvForDepre", objTdll.FNReadResource(strFormID & "_ProvForDepre", strlang, "CAPTION"))
            LMULSplRmk1.Text = fnAsgnCaptn(xmlDoc, "Special Remarks1", "SplRmk1", objTdll.FNReadResource(strFormID & "_SplRmk1", strlang, "CAPTION"))
            LMULSplRmk2.Text = fnAsgnCaptn(xmlDoc, "Special Remarks2", "SplRmk2", objTdll.FNReadResource(strFormID & "_SplRmk2", strlang, "CAPTION"))
            LTTDClosureDate_TEXT.Text = fnAsgnCaptn(xmlDoc, "Closure Date", "ClosureDate", objTdll.FNReadResource(strFormID & "_ClosureDate", strlang, "CAPTION"))
            LTXTInvoiceNo.Text = fnAsgnCaptn(xmlDoc, "Invoice No/Transfer No", "InvoiceNo", objTdll.FNReadResource(strFormID & "_InvoiceNo", strlang, "CAPTION"))
            LTXTPrdID.Text = fnAsgnCaptn(xmlDoc, "PrdID", "PrdID", objTdll.FNReadResource(strFormID & "_PrdID", strlang, "CAPTION"))
            LTXTAssetDesc.Text = fnAsgnCaptn(xmlDoc, "AssetDesc", "AssetDesc", objTdll.FNReadResource(strFormID & "_AssetDesc", strlang, "CAPTION"))
            LTXTServiceProvider.Text = fnAsgnCaptn(xmlDoc, "Service Provider", "ServiceProvider", objTdll.FNReadResource(strFormID & "_ServiceProvider", strlang, "CAPTION"))
            LCBOAssetType.Text = fnAsgnCaptn(xmlDoc, "Asset Type", "AssetType", objTdll.FNReadResource(strFormID & "_AssetType", strlang, "CAPTION"))
            LTTDDateOfPurchase_TEXT.Text = fnAsgnCaptn(xmlDoc, "Date Of Purchase/Transfer", "DateOfPurchase", objTdll.FNReadResource(strFormID & "_DateOfPurchase", strlang, "CAPTION"))
            LTXTTotalPrice.Text = fnAsgnCaptn(xmlDoc, "TotalPrice", "TotalPrice", objTdll.FNReadResource(strFormID & "_TotalPrice", strlang, "CAPTION"))
            LTXTGuranteePeriod.Text = fnAsgnCaptn(xmlDoc, "Gurantee Period(Months)", "GuranteePeriod", objTdll.FNReadResource(strFormID & "_GuranteePeriod", strlang, "CAPTION"))
            LTTDGuranteeExpDate_TEXT.Text = fnAsgnCaptn(xmlDoc, "Gurantee Expiry Date", "GuranteeExpDate", objTdll.FNReadResource(strFormID & "_GuranteeExpDate", strlang, "CAPTION"))
            LTTDDateOfInstall_TEXT.Text = fnAsgnCaptn(xmlDoc, "Date Of Install", "DateOfInstall", objTdll.FNReadResource(strFormID & "_DateOfInstall", strlang, "CAPTION"))
            LTXTQty.Text = fnAsgnCaptn(xmlDoc, "Qty", "Qty", objTdll.FNReadResource(strFormID & "_Qty", strlang, "CAPTION"))
            LTXTPriceForQty.Text = fnAsgnCaptn(xmlDoc, "PriceForQty", "PriceForQty", objTdll.FNReadResource(strFormID & "_PriceForQty", strlang, "CAPTION"))
            LTXTBrID.Text = fnAsgnCaptn(xmlDoc, "Branch ID", "BrID", objTdll.FNReadResource(strFormID & "_BrID", strlang, "CAPTION"))
            LTXTSellerCode.Text = fnAsgnCaptn(xmlDoc, "Seller Code", "SellerCode", objTdll.FNReadResource(strFormID & "_SellerCode", strlang, "CAPTION"))
            LTXTAccountID.Text = fnAsgnCaptn(xmlDoc, "Account ID", "AccountID", objTdll.FNReadResource(strFormID & "_AccountID", strlang, "CAPTION"))
            LTXTGN_AssetDetails.Text = fnAsgnCaptn(xmlDoc, "AssetDetails", "AssetDetails", objTdll.FNReadResource(strFormID & "_AssetDetails", strlang, "CAPTION"))
            LTXTAssetSubCategory.Text = fnAsgnCaptn(xmlDoc, "AssetSubCategory", "AssetSubCategory", objTdll.FNReadResource(strFormID & "_AssetSubCategory", strlang, "CAPTION"))
            LTXTGN_GuranteeDetails.Text = fnAsgnCaptn(xmlDoc, "GuranteeDetails", "GuranteeDetails", objTdll.FNReadResource(strFormID & "_GuranteeDetails", strlang, "CAPTION"))

        Catch
            Throw
        End Try
    End Sub
#End Region

End Class
