' Runs the toolbar actions of a refinance master entry page (cancel, clear, edit, add, opening the
' main or view page) and builds its captions and client-side scripts. Edit, add and main-page open
' first call FnRetValues and stop with a message page unless it returns "-1". The actions set the
' ViewState flags ClrKeyFlds and ClrNonKeyFlds, and ProcClearAction later reads them, so the last
' action run decides what the next clear wipes. Scripts go through RegisterStartupScript under
' fixed keys, and ASP.NET ignores a second registration under a key already used in the same
' request.
#Region "Imports"

Imports System.Data
Imports System.Data.SqlClient
Imports OM_CustInfo
Imports TTDateWeb.DateWeb
Imports System.Web
Imports WELNONOFRW
Imports DAL_CustInfo


#End Region

Partial Public Class UL_RefinanceMstCrtn
    Inherits System.Web.UI.Page

#Region "Page Variable Declaration"

#End Region

#Region "Page Controls"
#End Region

#Region "Cancel Action Process"
    ''' <summary>
    ''' Resets the page to its starting state. It clears form and status fields, hides Xml2 and sets
    ''' both clear flags True so a later clear wipes key and non-key fields. Parent-frame controls
    ''' are touched only when this is not a child page.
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
            ViewState("ClrKeyFlds") = True
            ViewState("ClrNonKeyFlds") = True
            ViewState("FocusToCtrl") = Nothing
            ' The session key is built from the second hidden query value (the screen id in
            ' ProcMainPgOpenAction), so only this screen's stored parent toolbar action is
            ' dropped.
            Session(FnRetPageHdnVal(HdnPageQryStrVal.Value, 2) & "PrntTlBarAXN") = Nothing
            ' Restores the default task group and, when one is set, registers it under the
            ' "DefaultOMTask" script key rather than "OMTask".
            ViewState("OMTaskGroup") = ViewState("DefaultOMTask")
            If ViewState("OMTaskGroup") <> Nothing Then
                ProcRegStartOMTask(ViewState("OMTaskGroup"), True)
            End If
            FnChangeColValues("evTaskName", "", False)

            FnClearCtls()
            FnClearDataset()
            FnClearKeyCtls()
            FnShowNonKeyFlds(False, True)

        Catch ex As Exception
            Throw
        End Try

    End Sub
#End Region

#Region "Clear Action Process"
    ''' <summary>
    ''' Clears field groups according to the flags left by the last action. The dataset is cleared
    ''' in every case.
    ''' </summary>
    Private Sub ProcClearAction()
        Try
            ' Edit and view set both flags False, so only the dataset is cleared. Add keeps key
            ' fields (False) but clears non-key fields (True). Cancel sets both True.
            If ViewState("ClrKeyFlds") = True Then
                FnClearKeyCtls()
                If IsChildPage = False Then
                    FnClearParentFrmKeyCtls()
                End If

                ' Focus moves to the first key control only if no "focus" script (see SetFocus)
                ' was registered earlier in this request. Without this check the earlier focus
                ' would be silently kept by ASP.NET anyway, but the first-control call is skipped
                ' deliberately.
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

            FnClearDataset()

        Catch ex As Exception
            Throw
        End Try

    End Sub
#End Region

#Region "Edit Action Process"
    ''' <summary>
    ''' Edit loads the selected record from the dataset and enables fields for change. It keeps all
    ''' existing field values by clearing both flags.
    ''' </summary>
    Private Sub ProcEditAction()
        Try
            Dim strRetValues As Object
            strRetValues = FnRetValues()
            ' Any result other than "-1" shows a message page for the current toolbar action and
            ' leaves the page unchanged.
            If strRetValues <> "-1" Then
                FnShowMsgPage(ToolTxt.Value.Trim, False)
                Exit Sub
            End If

            FnRetriveFromDs()
            ' Prefixes the dynamic toolbar value. With toolbar action T and existing value S, the
            ' result is "T#D|Y:S" when the record's modified status is "Y", otherwise "T#S".
            If FnRtnColValue("evRecModifiedStatus") = "Y" Then
                HdnDynTlBrChange.Value = ToolTxt.Value & "#" & "D" & "|" & "Y" & ":" + HdnDynTlBrChange.Value   ' This logic supports dynamic Toolbar
            Else
                HdnDynTlBrChange.Value = ToolTxt.Value & "#" + HdnDynTlBrChange.Value   ' This logic supports dynamic Toolbar
            End If
            ViewState("ClrKeyFlds") = False

            ViewState("ClrNonKeyFlds") = False
            FnShowNonKeyFlds(True, True)
            FnEnableBtnCtls(True)

        Catch ex As Exception
            Throw
        End Try

    End Sub
#End Region

#Region "Add Action Process"
    ''' <summary>
    ''' Add clears the non-key controls (and the parent frame's, if not a child page) before loading
    ''' from the dataset, so only key values carry over into the new record.
    ''' </summary>
    Private Sub ProcAddAction()

        Try
            Dim strRetValues As Object

            strRetValues = FnRetValues()
            If strRetValues <> "-1" Then
                FnShowMsgPage(ToolTxt.Value.Trim, False)
                Exit Sub
            End If

            If IsChildPage = False Then
                FnClearParentFrmCtls()
            End If
            FnClearCtls()

            FnRetriveFromDs()
            HdnDynTlBrChange.Value = ToolTxt.Value & "#" + HdnDynTlBrChange.Value  ' This logic supports dynamic Toolbar
            ViewState("ClrKeyFlds") = False

            ViewState("ClrNonKeyFlds") = True
            FnShowNonKeyFlds(True, True)
            FnEnableBtnCtls(True)

        Catch ex As Exception
            Throw
        End Try

    End Sub
#End Region

#Region "Main Page Open Action Process"
    ''' <summary>
    ''' Opens the main page by redirecting to StrOpenPageName. It passes the first four hidden query
    ''' values as MID, SCR, MPT and ACR, plus CHILD=YES for child pages.
    ''' </summary>
    Private Sub ProcMainPgOpenAction()

        Try

            Dim strMpt As String
            Dim strMenuId As String
            Dim strScrId As String
            Dim strAcr As String
            Dim strRetValues As Object
            strMenuId = FnRetPageHdnVal(HdnPageQryStrVal.Value, 1)
            strScrId = FnRetPageHdnVal(HdnPageQryStrVal.Value, 2)
            strMpt = FnRetPageHdnVal(HdnPageQryStrVal.Value, 3)
            strAcr = FnRetPageHdnVal(HdnPageQryStrVal.Value, 4)
            strRetValues = FnRetValues()
            ' On failure, DoLdCMenu is set to "N" so the context menu is not loaded, and no
            ' redirect happens.
            If strRetValues <> "-1" Then
                FnShowMsgPage(ToolTxt.Value.Trim, False)
                ViewState("DoLdCMenu") = "N"
                Exit Sub
            End If
            ' Entity columns and dataset fields are stored before redirecting so the opened page
            ' can read them.
            AsgnEntColintoStorage()
            AsgnDsfldsintoSession()

            ViewState("DoLdCMenu") = "Y"
            If IsChildPage Then

                ' Passing False keeps the current response from being ended, so the rest of this
                ' request still runs after the redirect is set.
                Response.Redirect(StrOpenPageName & "?ACR=" & strAcr & "&MID=" & strMenuId & "&SCR=" & strScrId & "&MPT=" & strMpt & "&CHILD=YES", False)
            Else
                Response.Redirect(StrOpenPageName & "?ACR=" & strAcr & "&MID=" & strMenuId & "&SCR=" & strScrId & "&MPT=" & strMpt, False)
            End If

        Catch ex As Exception
            Throw
        End Try

    End Sub
#End Region

#Region "View Page Open Action Process"
    ''' <summary>
    ''' Forces the toolbar action to "V" (view), rebuilds the toolbar and loads the record. It
    ''' disables data and sub controls but leaves buttons enabled, then focuses txtGetIt.
    ''' </summary>
    Private Sub ProcViewPgOpenAction()

        Try
            ToolTxt.Value = "V"
            FnChangeToPreTBAction()

            FnRetriveFromDs()
            HdnDynTlBrChange.Value = ToolTxt.Value & "#" + HdnDynTlBrChange.Value  ' This logic supports dynamic Toolbar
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

#Region "Change To Previous Toolbar Process"
    ''' <summary>
    ''' Chooses the screen type from ViewState, or "Y"/"N" depending on whether the page has a child
    ''' page. It stores the type in HdnScrType and emits a script that rebuilds the client toolbar
    ''' object objTB with it.
    ''' </summary>
    Private Sub FnChangeToPreTBAction()

        Try
            Dim strScript As String
            Dim strScrType As String
            If ViewState("ScrType") <> Nothing Then
                strScrType = ViewState("ScrType")
            Else
                If blnHasChildPage Then
                    strScrType = "Y"
                Else
                    strScrType = "N"
                End If
            End If
            HdnScrType.Value = Trim(strScrType)
            strScript = "<SCRIPT language='javascript'>" _
                               & "objTB.Build('" & Trim(strScrType) & "');" _
                               & "objTB.fnChangeTBBtn('" & Trim(strScrType) & "');" _
                               & "</SCRIPT>"
            RegisterStartupScript("ChangeToPreTBAction", strScript)

        Catch ex As Exception
            Throw
        End Try

    End Sub
#End Region

#Region "Set Focus To Control"
    ''' <summary>
    ''' The script focuses the element only when it is not disabled. It uses the "focus" key that
    ''' ProcClearAction checks.
    ''' </summary>
    Private Sub SetFocus(ByVal ctrl As String)
        Try
            Dim strScript As String
            strScript = "<SCRIPT language='javascript'>" _
                             & "if (document.getElementById('" _
                             & ctrl & "').disabled == false){" _
                             & "document.getElementById('" & ctrl & "').focus()};" _
                             & "</SCRIPT>"

            RegisterStartupScript("focus", strScript)
        Catch ex As Exception
            Throw
        End Try
    End Sub
#End Region

#Region "Register OM tasks Action Process"
    ''' <summary>
    ''' strTaskGroup is placed unescaped as the script body. Separate keys let a default task script
    ''' and a regular task script both be registered in one request.
    ''' </summary>
    Private Sub ProcRegStartOMTask(ByVal strTaskGroup As String, Optional ByVal IsFromPB As Boolean = False)
        Try
            Dim strScript As String
            strScript = "<SCRIPT language='javascript'>" & strTaskGroup & "</SCRIPT>"
            If Not IsFromPB Then
                RegisterStartupScript("OMTask", strScript)
            Else
                RegisterStartupScript("DefaultOMTask", strScript)
            End If

        Catch ex As Exception
            Throw
        End Try

    End Sub
#End Region

#Region "Clear Om Task Dataset Information"
    ''' <summary>
    ''' Blanks the seven control-setting columns of every TBLOMTASK row but keeps the rows. The
    ''' table must exist in dsFlds, and rows are changed in place.
    ''' </summary>
    Private Sub ProcClearOMTaskDS(ByRef dsFlds As DataSet)
        Try

            For i As Integer = 0 To dsFlds.Tables("TBLOMTASK").Rows.Count - 1
                Dim dr As DataRow
                dr = dsFlds.Tables("TBLOMTASK").Rows(i)
                dr("CTLID") = ""
                dr("ENABLE") = ""
                dr("VISIBLE") = ""
                dr("READONLY") = ""
                dr("ROWHIDE") = ""
                dr("CLEARCTL") = ""
                dr("FOCUSTOCTRL") = ""
                dr = Nothing
            Next

        Catch ex As Exception
            Throw
        End Try

    End Sub
#End Region

#Region " Assign Caption "

    ''' <summary>
    ''' For each view row, strips the page prefix and one separator character from Name. With prefix
    ''' "M1" and Name "M1_RefiID", Mid starts at 4 and yields "RefiID". It then sets the first
    ''' PageCtlCaption beside the matching PageCtlName under DETAIL/Table to the row's Value. Names
    ''' with no matching node are skipped.
    ''' </summary>
    Private Sub ProcAsgnCaptn(ByRef xmlDoc As System.Xml.XmlDocument, ByVal DView As DataView)
        Try
            Dim strXpath As String
            Dim xmlNode As System.Xml.XmlNode
            Dim xmlNodeLst As System.Xml.XmlNodeList
            Dim iCtr As Integer
            Dim strPrefix As String = FnRetPageHdnVal(HdnPageQryStrVal.Value, 1)

            For iCtr = 0 To DView.Count - 1
                strXpath = "DETAIL/Table[PageCtlName='" + Mid(DView(iCtr)("Name"), strPrefix.Length + 2) + "']/PageCtlName"
                xmlNode = xmlDoc.SelectSingleNode(strXpath)
                If Not IsNothing(xmlNode) Then
                    xmlNodeLst = xmlNode.ParentNode.SelectNodes("PageCtlCaption")
                    If xmlNodeLst.Count > 0 Then
                        xmlNodeLst.Item(0).InnerText = DView(iCtr)("Value")
                    End If
                End If
            Next

        Catch ex As System.Exception
            Throw
        End Try
    End Sub
#End Region

#Region "Generate Report"
    Private Sub ProcGenerateRpt(ByVal StrReportPath As String)
        Try
            ' Backslashes are doubled so the path survives as a JavaScript string literal, for
            ' example "a\b" becomes "a\\b".
            StrReportPath = StrReportPath.Replace("\", "\\")

            ' Opens the report in a popup window named OpenReport. Reusing that name makes the
            ' browser load later reports into the same window.
            Dim StrScript As String = "<script language='javascript'>window.open('" & StrReportPath & "','OpenReport','width=450,height=400,menubar=yes,resizable=yes,status=no,location=no,titlebar=no,scrollbars=yes,modal=yes')</script>"
            RegisterStartupScript("OpenReport", StrScript)

        Catch ex As Exception
            Throw
        End Try
    End Sub
#End Region

#Region " Assign Values to Captions as Hints "
    ''' <summary>
    ''' Each label gets its caption from FnAsgnCaptn. The call takes an English default text, the
    ''' control key and the localized resource read by the key prefix + "_" + control name for the
    ''' current language.
    ''' </summary>
    Private Sub ProcAsgnValToCaptn(ByRef xmlDoc As System.Xml.XmlDocument)
        Try
            Dim strPrefix As String = FnRetPageHdnVal(HdnPageQryStrVal.Value, 1)

            LTXTPGCaption.Text = FnAsgnCaptn(xmlDoc, "Refinancement Master Screen", "PGCaption", objTdll.FNReadResource(strPrefix & "_PGCaption", strlang, "CAPTION"))
            LTXTRefiID.Text = FnAsgnCaptn(xmlDoc, "Refinance ID", "RefiID", objTdll.FNReadResource(strPrefix & "_RefiID", strlang, "CAPTION"))
            LTXTRefiInsti.Text = FnAsgnCaptn(xmlDoc, "Refinance Institution", "RefiInsti", objTdll.FNReadResource(strPrefix & "_RefiInsti", strlang, "CAPTION"))
            LTXTAddr1.Text = FnAsgnCaptn(xmlDoc, "Address 1", "Addr1", objTdll.FNReadResource(strPrefix & "_Addr1", strlang, "CAPTION"))
            LTXTAddr2.Text = FnAsgnCaptn(xmlDoc, "Address 2", "Addr2", objTdll.FNReadResource(strPrefix & "_Addr2", strlang, "CAPTION"))
            LTXTAddr3.Text = FnAsgnCaptn(xmlDoc, "Address 3", "Addr3", objTdll.FNReadResource(strPrefix & "_Addr3", strlang, "CAPTION"))
            LTXTContPersn.Text = FnAsgnCaptn(xmlDoc, "Contact Person", "ContPersn", objTdll.FNReadResource(strPrefix & "_ContPersn", strlang, "CAPTION"))
            LTXTEmail.Text = FnAsgnCaptn(xmlDoc, "Email ID", "Email ", objTdll.FNReadResource(strPrefix & "_Email", strlang, "CAPTION"))
            LTXTMbl.Text = FnAsgnCaptn(xmlDoc, "Telephone", "Mbl", objTdll.FNReadResource(strPrefix & "_Mbl", strlang, "CAPTION"))
            LTXTTotDisb.Text = FnAsgnCaptn(xmlDoc, "Total Amount Disbursed", "TotDisb", objTdll.FNReadResource(strPrefix & "_TotDisb", strlang, "CAPTION"))
            LTXTTotOutstng.Text = FnAsgnCaptn(xmlDoc, "Total Outstanding", "TotOutstng", objTdll.FNReadResource(strPrefix & "_TotOutstng", strlang, "CAPTION"))

        Catch ex As System.Exception
            Throw
        End Try
    End Sub
#End Region

End Class
