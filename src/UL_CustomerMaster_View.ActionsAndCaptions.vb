' Toolbar actions (execute, print, delete, cancel, clear, edit, add, open and view) for a page of
' customer details, plus the code that sets its captions and child menu. Each data action calls a
' routine whose result is compared with "-1". On "-1" the action goes on with its own steps; any
' other result sends the trimmed toolbar code to FnShowMsgPage with False. The actions share state
' through the ViewState keys ClrKeyFlds, ClrNonKeyFlds and DoLdCMenu and through the hidden fields
' HdnDynTlBrChange and HdnErrMsgTxt, so Cancel and Edit decide what a later Clear will empty.
' Browser-side work is done by registering startup scripts under fixed keys, and a key that is
' already registered is not registered a second time.
Imports System.Web.UI
Imports System.Web.UI.WebControls
Imports System.IO
Imports System.Web
Imports System.Data
Imports System.Xml
Imports System.Xml.Xsl
Imports System.Security.Cryptography
Imports System.Web.Security
Imports TTDBCom.DBXML
Imports CustInfo
Imports System.Net.Mail

Partial Public Class UL_CustomerMaster_View
    Inherits System.Web.UI.Page

    'Dont change this function name, this function is used in Tool Bar Buttons Stream 
    Private Sub ProcExecuteAction()
        ' ErrMsg is an Object, so the comparison with "-1" below is resolved at run time and does
        ' not use a typed check.
        Dim ErrMsg As Object
        Try
            ErrMsg = FnExecuteValues()
            ' On "-1" the page shows the message page with the literal code "E" and True, and
            ' HdnErrMsgTxt is set to "-1" first.
            If ErrMsg <> "-1" Then
                Call FnShowMsgPage(ToolTxt.Value.Trim, False)
            Else
                HdnErrMsgTxt.Value = "-1"
                Call FnShowMsgPage("E", True)
            End If

        Catch ex As Exception
            ' The bare Throw passes the exception on unchanged, with its original stack trace.
            Throw
        End Try
    End Sub

    'Dont change this function name, this function is used in Tool Bar Buttons Stream 
    Private Sub ProcPrintAction()
        Dim ErrMsg As Object
        Try
            ErrMsg = FnPrintValues()
            If ErrMsg <> "-1" Then
                Call FnShowMsgPage(ToolTxt.Value.Trim, False)
            Else
                ' The report URL is read from the first row of TBLCONTROLDEF. That table must hold
                ' at least one row, or Rows(0) throws.
                With dsFlds.Tables("TBLCONTROLDEF").Rows(0)
                    Dim strReportPath As String = .Item("URL")
                    ' ProcGenerateRpt does not run the report here; it registers a script that
                    ' opens the URL in a browser popup.
                    Call ProcGenerateRpt(strReportPath)
                End With
                FnFocusToFirstCtl()
            End If
        Catch ex As Exception
            Throw
        End Try
    End Sub

    'Dont change this function name, this function is used in Tool Bar Buttons Stream 
    Private Sub ProcDeleteAction()
        Dim ErrMsg As Object
        Try
            ErrMsg = FnDeleteValues()
            If ErrMsg <> "-1" Then
                Call FnShowMsgPage(ToolTxt.Value.Trim, False)
            Else
                ' record deleted sucessfully. and the fields must be cleared
                'This function retrives value from the dataset to the controls and enables them
                FnRetriveFromDs()
                ' Prepends the toolbar code and "#" to the hidden value. For example, ToolTxt "D"
                ' and an existing value "X" give "D#X".
                HdnDynTlBrChange.Value = ToolTxt.Value & "#" & HdnDynTlBrChange.Value
                HdnErrMsgTxt.Value = "-1"
                ' This mirrors the execute path, but uses the code "D" instead of "E".
                Call FnShowMsgPage("D", True)
            End If

        Catch ex As Exception
            Throw
        End Try
    End Sub

    'Dont change this function name, this function is used in Tool Bar Buttons Stream 
    Private Sub ProcCancelAction()
        Try
            ' Parent-frame controls are cleared only when the page is not running as a child page.
            If IsChildPage = False Then
                Call FnClearParentFrmCtls()
                Call FnClearParentFrmKeyCtls()
            End If
            ' DoLdCMenu goes back to "N" here, while add, edit and a successful main open set it
            ' to "Y".
            ViewState("DoLdCMenu") = "N"
            sbRecStatus.InnerText = ""
            sbRecModifiedStatus.InnerText = ""
            sbModifiedBy.InnerText = ""
            sbModifiedDate.InnerText = ""
            ' Blanks the stored column values along with the status-bar texts above, so the two
            ' stay in agreement.
            FnChangeColValues("evRecStatus", "", False)
            FnChangeColValues("evRecModifiedStatus", "", False)
            FnChangeColValues("evModifiedBy", "", False)
            FnChangeColValues("evModifiedDate", "", False)
            Xml2.Visible = False
            ' Both flags set to True make a later ProcClearAction clear key and non-key fields
            ' alike.
            ViewState("ClrKeyFlds") = True
            ViewState("ClrNonKeyFlds") = True
            ViewState("FocusToCtrl") = Nothing

            ' The session key is the screen ID (position 2 of the hidden query-string value)
            ' followed by "PrntTlBarAXN", so only this screen's entry is removed.
            Session.Item(FnRetPageHdnVal(HdnPageQryStrVal.Value, 2) & "PrntTlBarAXN") = Nothing
            ViewState("OMTaskGroup") = Nothing
            FnChangeColValues("evTaskName", "", False)
            ' Controls are cleared first, then the dataset, then the key controls, and the non-key
            ' fields are hidden last.
            Call FnClearCtls()
            Call FnClearDataset()
            Call FnClearKeyCtls()
            Call FnShowNonKeyFlds(False, True)
        Catch ex As Exception
            Throw
        End Try
    End Sub

    'Dont change this function name, this function is used in Tool Bar Buttons Stream 
    Private Sub ProcClearAction()
        Try
            ' An unset flag compares as False, so with no ViewState entry nothing is cleared in
            ' this branch.
            If ViewState("ClrKeyFlds") = True Then
                Call FnClearKeyCtls()
                If IsChildPage = False Then Call FnClearParentFrmKeyCtls()
                ' SetFocus registers its script under the key "focus", and a second registration
                ' under that key is ignored. This check leaves any earlier focus request in place,
                ' so the key-field focus set here wins over the non-key focus below.
                If Not Me.IsStartupScriptRegistered("focus") Then Call FnFocusToFirstKCtl()
            End If
            If ViewState("ClrNonKeyFlds") = True Then
                Call FnClearCtls()
                If IsChildPage = False Then Call FnClearParentFrmCtls()
                If Not Me.IsStartupScriptRegistered("focus") Then Call FnFocusToFirstCtl()
            End If
            ' The dataset is cleared whatever the two flags hold.
            Call FnClearDataset()
        Catch ex As Exception
            Throw
        End Try
    End Sub

    'Dont change this function name, this function is used in Tool Bar Buttons Stream 
    Private Sub ProcEditAction()
        Dim ErrMsg As Object
        Dim strRecModifiedSts As String
        Try
            ErrMsg = FnRetValues()
            If ErrMsg <> "-1" Then
                Call FnShowMsgPage(ToolTxt.Value.Trim, False)
                Exit Try
            End If
            'This function retrives value from the dataset to the controls and enables them
            FnRetriveFromDs()
            ' When the record's modified status is "Y", the marker "D|Y:" is inserted after the
            ' "#". For example, ToolTxt "M" and an existing value "X" give "M#D|Y:X" rather than
            ' "M#X".
            strRecModifiedSts = FnRtnColValue("evRecModifiedStatus")
            If strRecModifiedSts = "Y" Then
                HdnDynTlBrChange.Value = ToolTxt.Value & "#D|Y:" & HdnDynTlBrChange.Value
            Else
                HdnDynTlBrChange.Value = ToolTxt.Value & "#" & HdnDynTlBrChange.Value
            End If
            ' Both flags are False, so a Clear pressed while editing keeps the loaded record's key
            ' and non-key values.
            ViewState("ClrKeyFlds") = False
            ViewState("ClrNonKeyFlds") = False
            Call FnShowNonKeyFlds(True, True)
            FnEnableBtnCtls(True)
            ' When HDNDisableAll is "Y", the main and sub controls are disabled after the buttons
            ' are enabled. The record is then read-only while the buttons still work.
            If HDNDisableAll.Value = "Y" Then
                FnEnableCtls(False)
                FnEnableSubCtls(False)
            End If
            ViewState("DoLdCMenu") = "Y"
            ' The child menu is rebuilt for the current toolbar code; see ProcChildMenu.
            Call ProcChildMenu(ToolTxt.Value.Trim)
        Catch ex As Exception
            Throw
        End Try
    End Sub

    'Dont change this function name, this function is used in Tool Bar Buttons Stream 
    Private Sub ProcAddAction()
        Dim ErrMsg As Object
        Try
            ErrMsg = FnRetValues()
            If ErrMsg <> "-1" Then
                Call FnShowMsgPage(ToolTxt.Value.Trim, False)
                Exit Try
            End If
            ' Existing values are cleared before FnRetriveFromDs runs, so the add starts from what
            ' the dataset supplies rather than from the previous record.
            If Not IsChildPage Then Call FnClearParentFrmCtls()
            Call FnClearCtls()
            FnRetriveFromDs()
            HdnDynTlBrChange.Value = ToolTxt.Value & "#" & HdnDynTlBrChange.Value
            ViewState("ClrKeyFlds") = False
            ' Unlike edit, ClrNonKeyFlds is True, so a later Clear empties the entered non-key
            ' fields but keeps the key fields.
            ViewState("ClrNonKeyFlds") = True
            Call FnShowNonKeyFlds(True, True)
            FnEnableBtnCtls(True)
            ViewState("DoLdCMenu") = "Y"
            Call ProcChildMenu(ToolTxt.Value.Trim)
        Catch ex As Exception
            Throw
        End Try
    End Sub

    'This function is used for only open page event
    Private Sub ProcMainPgOpenAction()
        Dim ErrMsg As Object
        Dim strModuleID, strScreenID, strMPT, strACR As String

        Try
            'get From  hidden control
            strModuleID = FnRetPageHdnVal(HdnPageQryStrVal.Value, 1)
            strScreenID = FnRetPageHdnVal(HdnPageQryStrVal.Value, 2)
            strMPT = FnRetPageHdnVal(HdnPageQryStrVal.Value, 3)
            strACR = FnRetPageHdnVal(HdnPageQryStrVal.Value, 4)
            ErrMsg = FnRetValues()
            If ErrMsg <> "-1" Then
                Call FnShowMsgPage(ToolTxt.Value.Trim, False)
                ViewState("DoLdCMenu") = "N"
            Else
                ' Both storing calls run before the redirect, so they finish in this request.
                AsgnEntColintoStorage()
                AsgnDsfldsintoSession()
                ViewState("DoLdCMenu") = "Y"
                If IsChildPage Then
                    ' Passing False to Redirect does not end the response, so the current request
                    ' runs to completion. Child pages add "&CHILD=YES" to the same query string,
                    ' for example "?ACR=..&MID=..&SCR=..&MPT=..&SCRTYP=..&CHILD=YES".
                    Response.Redirect(StrOpenPageName & "?ACR=" & strACR & "&MID=" & strModuleID & "&SCR=" & strScreenID & "&MPT=" & strMPT & "&SCRTYP=" & StrScrType & "&CHILD=YES", False)
                Else
                    Response.Redirect(StrOpenPageName & "?ACR=" & strACR & "&MID=" & strModuleID & "&SCR=" & strScreenID & "&MPT=" & strMPT & "&SCRTYP=" & StrScrType, False)
                End If
            End If
        Catch ex As Exception
            Throw
        End Try
    End Sub

    ''' <summary>
    ''' Opens the record in view mode. ToolTxt becomes "V", the toolbar is rebuilt in the browser,
    ''' data is loaded, and every editing control is disabled while the buttons stay enabled.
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
            ' This registers the "focus" script, so later IsStartupScriptRegistered("focus")
            ' checks in the same request skip their own focus calls.
            Me.SetFocus("txtGetIt")
        Catch ex As Exception
            Throw
        End Try
    End Sub
    ''' <summary>
    ''' Chooses the toolbar screen type and registers a script that rebuilds the client toolbar
    ''' object objTB with it. A stored ViewState("ScrType") is used as it stands; otherwise "Y" or
    ''' "N" follows blnHasChildPage.
    ''' </summary>
    Private Sub FnChangeToPreTBAction()
        Dim StrDynButtonScr As String
        Dim strTBScrType As String
        Try
            ' Comparing with Nothing also treats an empty string as unset, so an empty ScrType
            ' falls through to the blnHasChildPage choice.
            If ViewState("ScrType") <> Nothing Then
                strTBScrType = ViewState("ScrType")
            Else
                If blnHasChildPage Then
                    strTBScrType = "Y"
                Else
                    strTBScrType = "N"
                End If
            End If
            HdnScrType.Value = Trim(strTBScrType)
            ' The same trimmed letter is passed to both objTB.Build and objTB.fnChangeTBBtn, and
            ' to HdnScrType above.
            StrDynButtonScr = "<SCRIPT language='javascript'>objTB.Build('" & Trim(strTBScrType) & "');objTB.fnChangeTBBtn('" & Trim(strTBScrType) & "');</SCRIPT>"
            RegisterStartupScript("ChangeToPreTBAction", StrDynButtonScr)
        Catch ex As Exception
            Throw
        End Try
    End Sub
    ''' <summary>
    ''' The script focuses the element only when it is not disabled, which leaves focus alone in
    ''' view mode.
    ''' </summary>
    Private Sub SetFocus(ByVal ctrl As String)
        Dim sScript As String
        Try
            sScript = "<SCRIPT language='javascript'>if (document.getElementById('" + ctrl + "').disabled == false){document.getElementById('" + ctrl + "').focus()};</SCRIPT>"
            RegisterStartupScript("focus", sScript)
        Catch ex As Exception
            Throw
        End Try
    End Sub
    ''' <summary>
    ''' Wraps caller-supplied script text in a script tag. IsFromPB chooses the key "DefaultOMTask"
    ''' instead of "OMTask", so one script of each kind can be registered in the same request.
    ''' </summary>
    Private Sub ProcRegStartOMTask(ByVal strTaskGroup As String, Optional ByVal IsFromPB As Boolean = False)
        Dim StrOMTaskScr As String
        Try
            StrOMTaskScr = "<SCRIPT language='javascript'>" & strTaskGroup & "</SCRIPT>"
            If Not IsFromPB Then
                RegisterStartupScript("OMTask", StrOMTaskScr)
            Else
                RegisterStartupScript("DefaultOMTask", StrOMTaskScr)
            End If
        Catch ex As Exception
            Throw
        End Try
    End Sub
    ''' <summary>
    ''' Blanks the seven per-control columns in every TBLOMTASK row but keeps the rows themselves.
    ''' With zero rows the loop does not run.
    ''' </summary>
    Private Sub ProcClearOMTaskDS(ByRef dsFlds As DataSet)
        Dim I As Int32
        Try
            With dsFlds.Tables("TBLOMTASK")
                For I = 0 To .Rows.Count - 1
                    With .Rows(I)
                        .Item("CTLID") = ""
                        .Item("ENABLE") = ""
                        .Item("VISIBLE") = ""
                        .Item("READONLY") = ""
                        .Item("ROWHIDE") = ""
                        .Item("CLEARCTL") = ""
                        .Item("FOCUSTOCTRL") = ""
                    End With
                Next
            End With
        Catch ex As Exception
            Throw
        End Try
    End Sub

    ''' <summary>
    ''' Overwrites captions in the page's XML from name/value rows. Each name loses the module ID
    ''' plus one separator character. For example, prefix "CUS" and name "CUS_BrId" give Mid(name,
    ''' 5) = "BrId", which is then matched against PageCtlName.
    ''' </summary>
    Private Sub ProcAsgnCaptn(ByRef xmlDoc As XmlDocument, ByVal DView As DataView)
        Dim I As Integer
        Dim strXPath, strPrefix As String
        Dim oNode As XmlNode
        Dim oNodeList As XmlNodeList
        Try
            strPrefix = FnRetPageHdnVal(HdnPageQryStrVal.Value, 1)
            For I = 0 To DView.Count - 1
                strXPath = "DETAIL/Table[PageCtlName='" & Mid(DView.Item(I).Item("Name"), strPrefix.Length + 2) & "']/PageCtlName"
                oNode = xmlDoc.SelectSingleNode(strXPath)
                ' Rows with no matching PageCtlName are skipped; when several captions match, only
                ' the first PageCtlCaption beside the match is changed.
                If Not IsNothing(oNode) Then
                    oNodeList = oNode.ParentNode.SelectNodes("PageCtlCaption")
                    If oNodeList.Count > 0 Then
                        oNodeList.Item(0).InnerText = DView.Item(I).Item("Value")
                    End If
                End If
            Next
        Catch ex As Exception
            Throw
        End Try
    End Sub
    ''' <summary>
    ''' Fetches the child menu as a set of tables and nests them into XML for the Xml2 control.
    ''' Table 0 becomes "menus" under the root "menubars", and each later table hangs from the one
    ''' before it.
    ''' </summary>
    Private Sub ProcChildMenu(ByVal StrToolTxt As String)
        Dim n As Int32
        Dim strRootEle, strMenuId As String
        Dim dsmenu As New DataSet
        Dim rel As DataRelation
        Dim xmldoc1 As New XmlDocument
        Try
            ' The MID query-string value takes priority; the module ID from the hidden value is
            ' used only when MID is empty.
            If Request.QueryString("MID") <> "" Then
                strMenuId = Request.QueryString("MID")
            Else
                strMenuId = FnRetPageHdnVal(HdnPageQryStrVal.Value, 1)
            End If
            ' The first argument is built from the user ID, the screen ID and a timestamp
            ' formatted with Global_asax.DateFormat.
            dsmenu = ObjOmMgr.FnGetChildMnuDetl(Session("evUsrId") + FnRetPageHdnVal(HdnPageQryStrVal.Value, 2) + FnDateTimeStamp(Global_asax.DateFormat), StrToolTxt, Session("evUsrId"), strMenuId, Session("evJobRole"))
            dsmenu.DataSetName = "menubars"
            If dsmenu.Tables.Count > 0 Then
                dsmenu.Tables(0).TableName = "menus"
                ' A first column named "Exit" in the menu table hides the menu and stops here.
                If dsmenu.Tables(0).Columns(0).ColumnName = "Exit" Then
                    Xml2.Visible = False
                    Exit Try
                End If

            End If
            If dsmenu.Tables.Count > 1 Then
                If dsmenu.Tables(1).Rows.Count = 0 Then
                    Xml2.Visible = False
                    Exit Try
                End If
                dsmenu.Tables(1).TableName = "items"
                ' Table 0 column 0 is linked to table 1 column 0. Because createConstraints is
                ' True, duplicate values in the parent column throw when the relation is added.
                rel = New DataRelation("items", dsmenu.Tables(0).Columns(0), dsmenu.Tables(1).Columns(0), True)

                dsmenu.Relations.Add(rel)
                rel.Nested = True
            End If
            ' Table n is renamed "items" & n, and its column 1 is linked to column 0 of table n+1.
            ' This renames table 1 from "items" to "items1" while keeping the first relation.
            For n = 1 To dsmenu.Tables.Count - 1
                dsmenu.Tables(n).TableName = "items" & n

                If (n + 1) <= (dsmenu.Tables.Count - 1) Then
                    rel = New DataRelation("items" & n, dsmenu.Tables(n).Columns(1), dsmenu.Tables(n + 1).Columns(0), True)
                    dsmenu.Relations.Add(rel)
                    rel.Nested = True
                End If
            Next
            ' Nested relations make GetXml write child rows inside their parents. For three
            ' tables, the output has <menus> containing <items1> containing <items2>.
            strRootEle = dsmenu.GetXml
            If dsmenu.Tables.Count > 1 Then
                For n = 1 To dsmenu.Tables.Count - 1
                    ' Each numbered tag is rewritten to plain <items>, so every menu level uses
                    ' the same element name. For example, <items2> becomes <items>.
                    strRootEle = Replace(strRootEle, "<items" & n & ">", "<items>")
                    strRootEle = Replace(strRootEle, "</items" & n & ">", "</items>")
                Next
            End If
            ' With zero tables, Xml2 keeps whatever visibility it already had.
            If dsmenu.Tables.Count > 0 Then
                xmldoc1.LoadXml(strRootEle)
                Xml2.Document = xmldoc1
                Xml2.Visible = True
            End If
        Catch ex As Exception
            Throw
        End Try

    End Sub
    Private Sub ProcGenerateRpt(ByVal StrReportPath As String)
        Dim sReportPath As String
        Dim sScript As String
        Try
            ' Backslashes are doubled so the path survives inside the JavaScript string. For
            ' example, a\b is written as a\\b, and the browser reads it back as a\b.
            StrReportPath = StrReportPath.Replace("\", "\\")
            sReportPath = StrReportPath
            ' The popup is named "OpenReport", so a second report opened from the same window
            ' reuses that popup.
            sScript = "<script language='javascript'>window.open('" + sReportPath + "','OpenReport','width=450,height=400,menubar=yes,resizable=yes,status=no,location=no,titlebar=no,scrollbars=yes,modal=yes')</script>"
            RegisterStartupScript("OpenReport", sScript)
        Catch ex As Exception
            Throw
        End Try
    End Sub
    ''' <summary>
    ''' Sets each label from FnAsgnCaptn, passing the page XML, an English default, the control key
    ''' and the resource text. The resource text is read under module ID, "_", key in the language
    ''' strlang.
    ''' </summary>
    Private Sub ProcAsgnValToCaptn(ByRef xmlDoc As XmlDocument)
        'Dont delete  this.Dirct asignning captn is not recommended
        Dim strModuleID As String
        Try
            strModuleID = FnRetPageHdnVal(HdnPageQryStrVal.Value, 1)
            ' For example, a module ID "CUS" reads the page caption from the resource key
            ' "CUS_PGCaption".
            LTXTPGCaption.Text = FnAsgnCaptn(xmlDoc, "Customer Entity Details", "PGCaption", objTdll.FNReadResource(strModuleID & "_PGCaption", strlang, "CAPTION"))
            LTXTBrId.Text = FnAsgnCaptn(xmlDoc, "Branch ID", "BrId", objTdll.FNReadResource(strModuleID & "_BrId", strlang, "CAPTION"))
            LTXTCusID.Text = FnAsgnCaptn(xmlDoc, "Customer/Folio NO", "CusID", objTdll.FNReadResource(strModuleID & "_CusID", strlang, "CAPTION"))
            LVLBTitleShrtDescr.Text = FnAsgnCaptn(xmlDoc, "Title", "TitleShrtDescr", objTdll.FNReadResource(strModuleID & "_TitleShrtDescr", strlang, "CAPTION"))
            LVLBMemLName.Text = FnAsgnCaptn(xmlDoc, "Customer Name", "MemLName", objTdll.FNReadResource(strModuleID & "_MemLName", strlang, "CAPTION"))
            LVLBConstCode.Text = FnAsgnCaptn(xmlDoc, "Constitution", "ConstCode", objTdll.FNReadResource(strModuleID & "_ConstCode", strlang, "CAPTION"))
            LVLBDOB.Text = FnAsgnCaptn(xmlDoc, "Date Of Birth / Date of Incorporation", "DOB", objTdll.FNReadResource(strModuleID & "_DOB", strlang, "CAPTION"))
            LVLBGender.Text = FnAsgnCaptn(xmlDoc, "Gender", "Gender", objTdll.FNReadResource(strModuleID & "_Gender", strlang, "CAPTION"))
            LVLBMaritalStatus.Text = FnAsgnCaptn(xmlDoc, "Marital Status", "MaritalStatus", objTdll.FNReadResource(strModuleID & "_MaritalStatus", strlang, "CAPTION"))
            LVLBMemFatHusLName.Text = FnAsgnCaptn(xmlDoc, "Father/ Spouse", "MemFatHusLName", objTdll.FNReadResource(strModuleID & "_MemFatHusLName", strlang, "CAPTION"))
            LVLBDepndLName.Text = FnAsgnCaptn(xmlDoc, "Dependent Name", "DepndLName", objTdll.FNReadResource(strModuleID & "_DepndLName", strlang, "CAPTION"))
            LVLBDepndReln.Text = FnAsgnCaptn(xmlDoc, "Relation", "DepndReln", objTdll.FNReadResource(strModuleID & "_DepndReln", strlang, "CAPTION"))
            LVLBDepndDOB.Text = FnAsgnCaptn(xmlDoc, "Date of Birth", "DepndDOB", objTdll.FNReadResource(strModuleID & "_DepndDOB", strlang, "CAPTION"))
            LVLBOccupation.Text = FnAsgnCaptn(xmlDoc, "Occupation", "Occupation", objTdll.FNReadResource(strModuleID & "_Occupation", strlang, "CAPTION"))
            LVLBProffession.Text = FnAsgnCaptn(xmlDoc, "Profession", "Proffession", objTdll.FNReadResource(strModuleID & "_Proffession", strlang, "CAPTION"))
            LVLBEmployedIn.Text = FnAsgnCaptn(xmlDoc, "EmployedIn", "EmployedIn", objTdll.FNReadResource(strModuleID & "_EmployedIn", strlang, "CAPTION"))
            LVLBGrade.Text = FnAsgnCaptn(xmlDoc, "Grade", "Grade", objTdll.FNReadResource(strModuleID & "_Grade", strlang, "CAPTION"))
            LVLBYrsinService.Text = FnAsgnCaptn(xmlDoc, "Years In Service", "YrsinService", objTdll.FNReadResource(strModuleID & "_YrsinService", strlang, "CAPTION"))
            LVLBEmployersName.Text = FnAsgnCaptn(xmlDoc, "Employer's Name", "EmployersName", objTdll.FNReadResource(strModuleID & "_EmployersName", strlang, "CAPTION"))
            LVLBAnnualIncome.Text = FnAsgnCaptn(xmlDoc, "Annual Income", "AnnualIncome", objTdll.FNReadResource(strModuleID & "_AnnualIncome", strlang, "CAPTION"))
            LVLBHeadofthefamily.Text = FnAsgnCaptn(xmlDoc, "Head of the family", "Headofthefamily", objTdll.FNReadResource(strModuleID & "_Headofthefamily", strlang, "CAPTION"))
            LVLBWhetherStaff.Text = FnAsgnCaptn(xmlDoc, "Customer Category", "WhetherStaff", objTdll.FNReadResource(strModuleID & "_WhetherStaff", strlang, "CAPTION"))
            LVLBEmpId.Text = FnAsgnCaptn(xmlDoc, "Employee ID", "EmpId", objTdll.FNReadResource(strModuleID & "_EmpId", strlang, "CAPTION"))
            LVLBEducation.Text = FnAsgnCaptn(xmlDoc, "Education", "Education", objTdll.FNReadResource(strModuleID & "_Education", strlang, "CAPTION"))
            LVLBIntroducerID.Text = FnAsgnCaptn(xmlDoc, "Introducer ID", "IntroducerID", objTdll.FNReadResource(strModuleID & "_IntroducerID", strlang, "CAPTION"))
            LVLBIdShrtDescr.Text = FnAsgnCaptn(xmlDoc, "Id Proof", "IdShrtDescr", objTdll.FNReadResource(strModuleID & "_IdShrtDescr", strlang, "CAPTION"))
            LVLBIdNo.Text = FnAsgnCaptn(xmlDoc, "Id Number", "IdNo", objTdll.FNReadResource(strModuleID & "_IdNo", strlang, "CAPTION"))
            LIMGImage.Text = FnAsgnCaptn(xmlDoc, "Image", "Image", objTdll.FNReadResource(strModuleID & "_Image", strlang, "CAPTION"))
            LVLBInitial.Text = FnAsgnCaptn(xmlDoc, "Initial", "Initial", objTdll.FNReadResource(strModuleID & "_Initial", strlang, "CAPTION"))
            LVLBPanNo.Text = FnAsgnCaptn(xmlDoc, "PAN", "PanNo", objTdll.FNReadResource(strModuleID & "_PanNo", strlang, "CAPTION"))
            ' This label shares the default text "Title" with LVLBTitleShrtDescr above, but its
            ' own key lets the two captions differ.
            LVLBTitle.Text = FnAsgnCaptn(xmlDoc, "Title", "Title", objTdll.FNReadResource(strModuleID & "_Title", strlang, "CAPTION"))
            ' This label shares the default "Initial" with LVLBInitial, but uses the separate key
            ' Initial_CUS_tDependentDetl.
            LVLBInitial_CUS_tDependentDetl.Text = FnAsgnCaptn(xmlDoc, "Initial", "Initial_CUS_tDependentDetl", objTdll.FNReadResource(strModuleID & "_Initial_CUS_tDependentDetl", strlang, "CAPTION"))
            LVLBIncTaxReq.Text = FnAsgnCaptn(xmlDoc, "IncTaxReq", "IncTaxReq", objTdll.FNReadResource(strModuleID & "_IncTaxReq", strlang, "CAPTION"))
            ' The default text "Father/ Spouse" is shared with LVLBMemFatHusLName; the key SurType
            ' keeps the captions separate.
            LVLBSurType.Text = FnAsgnCaptn(xmlDoc, "Father/ Spouse", "SurType", objTdll.FNReadResource(strModuleID & "_SurType", strlang, "CAPTION"))
            LMULRemarks.Text = FnAsgnCaptn(xmlDoc, "Remarks", "Remarks", objTdll.FNReadResource(strModuleID & "_Remarks", strlang, "CAPTION"))
            LADDAddress.Text = FnAsgnCaptn(xmlDoc, "Address", "Address", objTdll.FNReadResource(strModuleID & "_Address", strlang, "CAPTION"))
            LVLBGradeLevel.Text = FnAsgnCaptn(xmlDoc, "GradeLevel", "GradeLevel", objTdll.FNReadResource(strModuleID & "_GradeLevel", strlang, "CAPTION"))
            LVLBPrdID.Text = FnAsgnCaptn(xmlDoc, "Member Type", "PrdID", objTdll.FNReadResource(strModuleID & "_PrdID", strlang, "CAPTION"))
            LVLBWhetherRepatriate.Text = FnAsgnCaptn(xmlDoc, "Whether Repatriate", "WhetherRepatriate", objTdll.FNReadResource(strModuleID & "_WhetherRepatriate", strlang, "CAPTION"))
            LVLBRepatriateCountry.Text = FnAsgnCaptn(xmlDoc, "Repatriate Country", "RepatriateCountry", objTdll.FNReadResource(strModuleID & "_RepatriateCountry", strlang, "CAPTION"))
            LVLBDtOfLeaving.Text = FnAsgnCaptn(xmlDoc, "Date Of Leaving", "DtOfLeaving", objTdll.FNReadResource(strModuleID & "_DtOfLeaving", strlang, "CAPTION"))
            LVLBDtOfLandingIndia.Text = FnAsgnCaptn(xmlDoc, "Date Of Landing", "DtOfLandingIndia", objTdll.FNReadResource(strModuleID & "_DtOfLandingIndia", strlang, "CAPTION"))
            LVLBPlaceOfLanding.Text = FnAsgnCaptn(xmlDoc, "Place Of Landing", "PlaceOfLanding", objTdll.FNReadResource(strModuleID & "_PlaceOfLanding", strlang, "CAPTION"))
            LVLBAcctCyID.Text = FnAsgnCaptn(xmlDoc, "Currency Id", "AcctCyID", objTdll.FNReadResource(strModuleID & "_AcctCyID", strlang, "CAPTION"))
            LVLBConstituent.Text = FnAsgnCaptn(xmlDoc, "Constituent", "Constituent", objTdll.FNReadResource(strModuleID & "_Constituent", strlang, "CAPTION"))
            LVLBAltID.Text = FnAsgnCaptn(xmlDoc, "Alternative ID", "AltID", objTdll.FNReadResource(strModuleID & "_AltID", strlang, "CAPTION"))
            LCKLChargeId.Text = FnAsgnCaptn(xmlDoc, "ChargeId", "ChargeId", objTdll.FNReadResource(strModuleID & "_ChargeId", strlang, "CAPTION"))
            LVLBAcctID.Text = FnAsgnCaptn(xmlDoc, "Member ID", "AcctID", objTdll.FNReadResource(strModuleID & "_AcctID", strlang, "CAPTION"))
            LVLBCustomerType.Text = FnAsgnCaptn(xmlDoc, "CustomerType", "CustomerType", objTdll.FNReadResource(strModuleID & "_CustomerType", strlang, "CAPTION"))
            LVLBIntroBrID.Text = FnAsgnCaptn(xmlDoc, "IntroBrID", "IntroBrID", objTdll.FNReadResource(strModuleID & "_IntroBrID", strlang, "CAPTION"))
            ' Group-heading labels carry the LTXTGN_ prefix, but their resource and XML keys leave
            ' out the "GN_" part, for example "MemberDetails".
            LTXTGN_MemberDetails.Text = FnAsgnCaptn(xmlDoc, "MemberDetails", "MemberDetails", objTdll.FNReadResource(strModuleID & "_MemberDetails", strlang, "CAPTION"))
            LTXTGN_PersonalDetails.Text = FnAsgnCaptn(xmlDoc, "PersonalDetails", "PersonalDetails", objTdll.FNReadResource(strModuleID & "_PersonalDetails", strlang, "CAPTION"))
            LTXTGN_IntroducerDetails.Text = FnAsgnCaptn(xmlDoc, "IntroducerDetails", "IntroducerDetails", objTdll.FNReadResource(strModuleID & "_IntroducerDetails", strlang, "CAPTION"))
            LTXTGN_ProofOfIdentity.Text = FnAsgnCaptn(xmlDoc, "ProofOfIdentity", "ProofOfIdentity", objTdll.FNReadResource(strModuleID & "_ProofOfIdentity", strlang, "CAPTION"))
            LTXTGN_ITParticulars.Text = FnAsgnCaptn(xmlDoc, "ITParticulars", "ITParticulars", objTdll.FNReadResource(strModuleID & "_ITParticulars", strlang, "CAPTION"))
            LTXTGN_EmploymentDetails.Text = FnAsgnCaptn(xmlDoc, "EmploymentDetails", "EmploymentDetails", objTdll.FNReadResource(strModuleID & "_EmploymentDetails", strlang, "CAPTION"))
            LTXTGN_SpecialInformation.Text = FnAsgnCaptn(xmlDoc, "SpecialInformation", "SpecialInformation", objTdll.FNReadResource(strModuleID & "_SpecialInformation", strlang, "CAPTION"))
            LTXTGN_DependentDetails.Text = FnAsgnCaptn(xmlDoc, "DependentDetails", "DependentDetails", objTdll.FNReadResource(strModuleID & "_DependentDetails", strlang, "CAPTION"))
            LTXTGN_Images.Text = FnAsgnCaptn(xmlDoc, "Images", "Images", objTdll.FNReadResource(strModuleID & "_Images", strlang, "CAPTION"))

        Catch ex As Exception
            Throw
        End Try
    End Sub
End Class
