Imports System.Xml
Imports System.Data.SqlClient
Imports System.Resources

Imports TTAction.CmnFxn
Imports OM_CustInfo.Obj
Imports DALCmnFXN.CmnFXN
Imports DAL_CustInfo.Dal
Imports OM_CustInfo.Fn
Imports System.Web.UI
Imports WELNONO.DALCmnFXN
Imports System.Web.UI.WebControls

Partial Public Class UL_Servtax_mst_Add
    Inherits System.Web.UI.Page

    ''' <summary>
    ''' Resets the page after a cancel: it empties the status bar and its column values, hides the
    ''' context menu, and flags both field groups for clearing.
    ''' </summary>
    Private Sub ProcCancelAction()
        Try

            'Clear parent form fields if opening page is parent page 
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

            ' Both flags are True, so the next clear action empties key and non-key fields alike.
            ViewState("ClrKeyFlds") = True
            ViewState("ClrNonKeyFlds") = True
            ViewState("FocusToCtrl") = Nothing
            ' The session key is the screen value plus "PrntTlBarAXN", so only this screen's
            ' parent toolbar action is dropped.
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
    ''' Clears key and/or non-key controls according to the flags set by the last action, then
    ''' refocuses if no focus script is registered yet.
    ''' </summary>
    Private Sub ProcClearAction()
        Try
            ' ViewState holds an Object, so an unset flag compares as False and nothing is cleared
            ' here.
            If ViewState("ClrKeyFlds") = True Then

                FnClearKeyCtls()

                'Clear parent form fields if opening page is parent page 
                If Not IsChildPage Then FnClearParentFrmKeyCtls()

                ' The "focus" key is shared with SetFocus. A second registration under the same
                ' key is ignored, so an earlier focus request wins.
                If Not IsStartupScriptRegistered("focus") Then FnFocusToFirstKCtl()
            End If

            If ViewState("ClrNonKeyFlds") = True Then

                FnClearCtls()

                'Clear parent form fields if opening page is parent page 
                If Not IsChildPage Then FnClearParentFrmCtls()
                'If clear cotrols is called when cancel action, Rebind focus again so that the page gets focus
                If Not IsStartupScriptRegistered("focus") Then FnFocusToFirstCtl()
            End If

            ' The dataset is cleared whatever the two flags say.
            FnClearDataset()
        Catch
            Throw
        End Try
    End Sub

    ''' <summary>
    ''' Loads the record for editing and builds the toolbar status. Key and non-key values stay on
    ''' screen for the child page.
    ''' </summary>
    Private Sub ProcEditAction()
        Dim StrRetValue As Object

        Try
            'Returns the no of keycolfld values returned from webservice 
            StrRetValue = FnRetValues()

            'If no rows found show the message page.
            If StrRetValue <> "-1" Then
                FnShowMsgPage(ToolTxt.Value.Trim, False)
                Return
            End If

            FnRetriveFromDs()


            If FnRtnColValue("evRecModifiedStatus") = "Y" Then
                'If record is unathorised then append "Deauth" to tool bar status based on rec modified status
                HDNDynTlBrChange.Value = ToolTxt.Value & "#D|Y:" & HDNDynTlBrChange.Value
            Else
                'The toolbar status value should be set here. Dont change the tool bar value after this function
                'Toolbar status has to updated on Hidden value in page and at the end of page load. Then only toolbar change will work after every postback

                HDNDynTlBrChange.Value = ToolTxt.Value & "#" & HDNDynTlBrChange.Value

            End If

            'Dont clear key fields when returning from EDIT, ADD, DELETE, UAUTH. 
            'If you clear key fields the child page will not be able to determine the confirm alias.
            ViewState("ClrKeyFlds") = False
            ' Edit keeps both key and non-key values through the next clear action.
            ViewState("ClrNonKeyFlds") = False
            'In Edit action you need to retrieve values from DSFLDS to screen controls. 

            FnShowNonKeyFlds(True, True)

        Catch
            Throw
        End Try
    End Sub

    ''' <summary>
    ''' Prepares a new record: it clears entry controls, fills them from the dataset, and enables
    ''' the select-key buttons.
    ''' </summary>
    Private Sub ProcAddAction()
        Dim StrRetValue As Object

        Try

            'Returns the no of keycolfld values returned from webservice 
            StrRetValue = FnRetValues()

            'If no rows found show the message page.
            If StrRetValue <> "-1" Then
                FnShowMsgPage(ToolTxt.Value.Trim, False)
                Return
            End If

            'Clear parent form fields if opening page is parent page 
            If Not IsChildPage Then FnClearParentFrmCtls()
            FnClearCtls()

            FnRetriveFromDs()

            'The toolbar status value should be set here. Dont change the tool bar value after this function
            'Toolbar status has to updated on Hidden value in page and at the end of page load. Then only toolbar change will work after every postback
            HDNDynTlBrChange.Value = ToolTxt.Value & "#" & HDNDynTlBrChange.Value

            'Dont clear key fields when returning from EDIT, ADD, DELETE, UAUTH. 
            'If you clear key fields the child page will not be able to determine the confirm alias.
            ViewState("ClrKeyFlds") = False
            ' Unlike Edit, non-key fields are cleared by the next clear action, while key fields
            ' are kept.
            ViewState("ClrNonKeyFlds") = True
            FnShowNonKeyFlds(True, True)
            'In Add action you need to retrieve values from seed database DSFlds to screen controls if values are there. 

            'Disbles and enable select keys.
            FnEnableBtnCtls(True)

        Catch
            Throw
        End Try
    End Sub

    ''' <summary>
    ''' Stores the current values and redirects to the opening page, passing the same menu, screen
    ''' and action values on the query string.
    ''' </summary>
    Private Sub ProcMainPgOpenAction()
        Dim StrMenuId As String
        Dim StrScr As String
        Dim StrMPT As String
        Dim StrAcr As String
        Dim StrRetValue As Object

        Try
            StrMenuId = FnRetPageHdnVal(HdnPageQryStrVal.Value, 1)
            StrScr = FnRetPageHdnVal(HdnPageQryStrVal.Value, 2)
            StrMPT = FnRetPageHdnVal(HdnPageQryStrVal.Value, 3)
            StrAcr = FnRetPageHdnVal(HdnPageQryStrVal.Value, 4)

            StrRetValue = FnRetValues()

            'If no rows found show the message page.
            If StrRetValue <> "-1" Then
                FnShowMsgPage(ToolTxt.Value.Trim, False)
                ' "N" stops the context menu from loading when the record lookup fails. "Y" is set
                ' only after storage is filled.
                ViewState("DoLdCMenu") = "N"
                Return
            End If

            ' Storage and session are filled before the redirect so the opened page can read them.
            AsgnEntColintoStorage()
            AsgnDsfldsintoSession()
            ViewState("DoLdCMenu") = "Y"

            If IsChildPage = True Then
                ' Passing False does not end the response, so the rest of the page lifecycle still
                ' runs after this call.
                Response.Redirect(StrOpenPageName & "?ACR=" & StrAcr & "&MID=" & StrMenuId _
                                  & "&SCR=" & StrScr & "&MPT=" & StrMPT & "&SCRTYP=" & StrScrType & "&CHILD=YES", False)
            Else
                Response.Redirect(StrOpenPageName & "?ACR=" & StrAcr & "&MID=" & StrMenuId _
                                  & "&SCR=" & StrScr & "&MPT=" & StrMPT & "&SCRTYP=" & StrScrType, False)
            End If

        Catch
            Throw
        End Try
    End Sub

    ''' <summary>
    ''' Shows the record read-only and restores the toolbar to its state before the clear action.
    ''' </summary>
    Private Sub ProcViewPgOpenAction()
        Try
            ' "V" must be set before the toolbar status is composed below, so the status starts
            ' with the view action.
            ToolTxt.Value = "V"
            'Change the tool bar buttons to previus state.
            FnChangeToPreTBAction()

            FnRetriveFromDs()

            'The toolbar status value should be set here. Dont change the tool bar value after this function
            'Toolbar status has to updated on Hidden value in page and at the end of page load. Then only toolbar change will work after every postback
            HDNDynTlBrChange.Value = ToolTxt.Value & "#" & HDNDynTlBrChange.Value

            'Dont clear key fields when returning from VIEW. 
            'If you clear key fields the child page will not be able to determine the confirm alias.
            ViewState("ClrKeyFlds") = False

            ViewState("ClrNonKeyFlds") = False
            'Enables or disables DISPLAY or NORMAL FIELD TYPE controls.
            FnShowNonKeyFlds(True, False)

            'To disable all info entery fields set this function true. 
            FnEnableCtls(False)

            'To disable sub control if any in info entry fields set this function True 
            FnEnableSubCtls(False)

            FnEnableBtnCtls(True)
            ' The info fields are disabled above, so focus goes to txtGetIt. The script only
            ' focuses it if it is not disabled.
            SetFocus("txtGetIt")

        Catch
            Throw
        End Try
    End Sub

    ''' <summary>
    ''' With no saved screen type, the toolbar falls back to "Y" when the page has a child page and
    ''' to "N" otherwise.
    ''' </summary>
    Private Sub FnChangeToPreTBAction()
        Dim StrJscript As String
        Dim StrST As String
        Try
            'sets the value of button state before clear action.
            If ViewState("ScrType") <> Nothing Then
                StrST = ViewState("ScrType")
            Else
                If blnHasChildPage Then
                    StrST = "Y"
                Else
                    StrST = "N"
                End If
            End If
            HdnScrType.Value = Trim(StrST)
            ' StrST is placed inside JavaScript string literals, so it must contain no quote
            ' characters.
            StrJscript = "<SCRIPT language='javascript'>objTB.Build('" & Trim(StrST) & "');objTB.fnChangeTBBtn('" & Trim(StrST) & "');" _
                          & "</SCRIPT>"
            RegisterStartupScript("ChangeToPreTBAction", StrJscript)
        Catch
            Throw
        End Try
    End Sub

    Private Sub SetFocus(ByVal ctrl As String)
        Dim strSetFocus As String
        Try
            'Here you can set focus based on some conditions

            strSetFocus = "<SCRIPT language='javascript'>" & "if (document.getElementById('" & ctrl & "').disabled == false)" & "{document.getElementById('" & ctrl & "').focus()}" & ";</SCRIPT>"
            RegisterStartupScript("focus", strSetFocus)
        Catch
            Throw
        End Try
    End Sub

    'This function inserts client side JS function to start OM from pageload
    Private Sub ProcRegStartOMTask(ByVal strTaskGroup As String, Optional ByVal IsFromPB As Boolean = False)

        Try
            Dim strOMTask As String
            ' strTaskGroup is written verbatim as script, so it must already be valid JavaScript.
            strOMTask = "<SCRIPT language='javascript'>" & strTaskGroup & "</SCRIPT>"


            ' Separate keys let a postback task and a page-load task both be registered on the
            ' same response.
            If IsFromPB = False Then
                RegisterStartupScript("OMTask", strOMTask)
            Else
                RegisterStartupScript("DefaultOMTask", strOMTask)
            End If

        Catch
            Throw
        End Try

    End Sub

    Private Sub ProcClearOMTaskDS(ByRef dsFlds As DataSet)
        Dim iRow As Integer

        Try
            ' Every task column is blanked but the rows are kept, so the row count stays the same.
            For iRow = 0 To dsFlds.Tables("TBLOMTASK").Rows.Count - 1
                Dim DtRw As DataRow = dsFlds.Tables("TBLOMTASK").Rows(iRow)
                DtRw("CTLID") = ""
                DtRw("ENABLE") = ""
                DtRw("VISIBLE") = ""
                DtRw("READONLY") = ""
                DtRw("ROWHIDE") = ""
                DtRw("CLEARCTL") = ""
                DtRw("FOCUSTOCTRL") = ""
                DtRw = Nothing
            Next
        Catch
            Throw
        End Try
    End Sub

    'This procedure loops for each control and assigns caption to the web control
    Private Sub ProcAsgnCaptn(ByRef xmlDoc As XmlDocument, ByVal DView As DataView)
        Dim iCnt As Integer
        Dim NodeList As XmlNodeList
        Dim TNode As XmlNode
        Dim strVal As String
        Dim strPref As String

        Try
            strPref = FnRetPageHdnVal(HdnPageQryStrVal.Value, 1)

            'Loop for each control in Form and Assign TEXT=Caption to each control 
            For iCnt = 0 To DView.Count - 1

                ' Mid is 1-based and skips the prefix plus one separator character. With prefix
                ' "M12" and name "M12_AgentID", it starts at position 5 and yields "AgentID".
                strVal = "DETAIL/Table[PageCtlName='" & _
                Mid(DView(iCnt)("Name"), strPref.Length + 2) & "']/PageCtlName"
                TNode = xmlDoc.SelectSingleNode(strVal)

                'If TNode Not nothing then get the PageCtlCaption node of the same control
                If Not IsNothing(TNode) Then
                    NodeList = TNode.ParentNode.SelectNodes("PageCtlCaption")
                    ' Only the first PageCtlCaption under the matched control is replaced.
                    ' Controls with no match in the XML are skipped.
                    If NodeList.Count > 0 Then
                        NodeList.Item(0).InnerText = DView(iCnt)("Value")
                    End If
                End If
            Next
        Catch
            Throw
        End Try
    End Sub

    ''' <summary>
    ''' Builds the nested context-menu XML from the returned tables and hides the menu when it would
    ''' be empty.
    ''' </summary>
    Private Sub ProcChildMenu(ByVal StrToolTxt As String)
        Dim dsMenu As DataSet = New DataSet
        Dim iCnt As Integer
        Dim StrMenuId As String
        Dim StrXMLMenu As String
        Dim xmlDoc As New XmlDocument
        Dim ds_rel1 As DataRelation

        Try

            ' A menu id in the query string takes priority over the one in the hidden field.
            If Request.QueryString("MID") <> "" Then
                StrMenuId = Request.QueryString("MID")
            Else
                StrMenuId = FnRetPageHdnVal(HdnPageQryStrVal.Value, 1)
            End If

            ' The first argument joins the user id, the screen value, today's date and the time of
            ' day, separated by two spaces.
            dsMenu = ObjOmMgr.FnGetChildMnuDetl(Session("evUsrId") + FnRetPageHdnVal(HdnPageQryStrVal.Value, 2) + FnDateTimeStamp(Global_asax.DateFormat), StrToolTxt, Session("evUsrId"), StrMenuId, Session("evJobRole"))

            ' The dataset name becomes the root element of the menu XML.
            dsMenu.DataSetName = "menubars"

            'If menu contains only exit option then do not display context menu
            If dsMenu.Tables.Count > 0 Then
                dsMenu.Tables(0).TableName = "menus"
                ' A first column named "Exit" means the menu holds only the exit option, so no
                ' context menu is shown.
                If dsMenu.Tables(0).Columns(0).ColumnName = "Exit" Then
                    Xml2.Visible = False
                    Exit Sub
                End If
            End If

            'If sub menu is not there then do not display context menu
            If dsMenu.Tables.Count > 1 Then
                ' Only an empty second table hides the menu. Empty deeper tables do not.
                If dsMenu.Tables(1).Rows.Count = 0 Then
                    Xml2.Visible = False
                    Exit Sub
                End If
                dsMenu.Tables(1).TableName = "items"

                'make relation between two tables
                'Scenario 1 table with atleast 1 row
                'relation will be between 2 tables 

                ds_rel1 = New DataRelation("items", dsMenu.Tables(0).Columns(0), dsMenu.Tables(1).Columns(0), True)
                dsMenu.Relations.Add(ds_rel1)
                ds_rel1.Nested = True
            End If


            ' This loop renames table 1 from "items" to "items1". Each table's column 1 is linked
            ' as parent to column 0 of the next table, building one nesting level per table.
            For iCnt = 1 To dsMenu.Tables.Count - 1
                dsMenu.Tables(iCnt).TableName = "items" & iCnt
                If iCnt + 1 <= dsMenu.Tables.Count - 1 Then
                    ds_rel1 = New DataRelation("items" & iCnt, dsMenu.Tables(iCnt).Columns(1), dsMenu.Tables(iCnt + 1).Columns(0), True)
                    dsMenu.Relations.Add(ds_rel1)
                    ds_rel1.Nested = True
                End If
            Next

            StrXMLMenu = dsMenu.GetXml()

            'multilevel menu
            If dsMenu.Tables.Count > 1 Then

                'REPLACE EACH TABLENAME WITH TABLENAME WITHOUT ITEMS
                For iCnt = 1 To dsMenu.Tables.Count - 1
                    ' GetXml names each element after its table, so the numbered names are turned
                    ' back into a single "items" element at every menu level.
                    StrXMLMenu = Replace(StrXMLMenu, "<items" & iCnt & ">", "<items>")
                    StrXMLMenu = Replace(StrXMLMenu, "</items" & iCnt & ">", "</items>")
                Next
            End If

            ' With no tables returned, Xml2 keeps whatever visibility it already had.
            If dsMenu.Tables.Count > 0 Then

                xmlDoc.LoadXml(StrXMLMenu)
                Xml2.Document = xmlDoc
                Xml2.Visible = True
            End If
        Catch
            Throw
        End Try
    End Sub

    ''' <summary>
    ''' Opens the report in a new browser window through a startup script.
    ''' </summary>
    Private Sub ProcGenerateRpt(ByVal StrReportPath As String)
        Dim StrOpenHelp As String
        Try
            ' The path goes inside a single-quoted JavaScript string, where a backslash escapes.
            ' For example, rpt\a.pdf becomes rpt\\a.pdf.
            StrReportPath = StrReportPath.Replace("\", "\\")
            StrOpenHelp = "<script language='javascript'>window.open('" & StrReportPath & "','OpenReport','width=450,height=400,menubar=yes,resizable=yes,status=no,location=no,titlebar=no,scrollbars=yes,modal=yes')</script>"
            RegisterStartupScript("OpenReport", StrOpenHelp)
        Catch
            Throw
        End Try
    End Sub

    ''' <summary>
    ''' Sets every label caption from the page XML, a default text and the resource entry for the
    ''' current language.
    ''' </summary>
    Private Sub ProcAsgnValToCaptn(ByRef xmlDoc As XmlDocument)
        Dim strPref As String
        Try
            strPref = FnRetPageHdnVal(HdnPageQryStrVal.Value, 1)
            ' For each label, the second argument and the resource key suffix after the prefix
            ' must stay identical so both sources resolve the same control.
            LTXTPGCaption.Text = FnAsgnCaptn(xmlDoc, "GST Master Creation", "PGCaption", objTdll.FNReadResource(strPref & "_PGCaption", strlang, "CAPTION"))
            LTXTAgentName.Text = FnAsgnCaptn(xmlDoc, "Name", "AgentName", objTdll.FNReadResource(strPref & "_AgentName", strlang, "CAPTION"))
            LTXTBrID.Text = FnAsgnCaptn(xmlDoc, "Branch ID", "BrID", objTdll.FNReadResource(strPref & "_BrID", strlang, "CAPTION"))
            LTXTAgentID.Text = FnAsgnCaptn(xmlDoc, "Acct ID", "AgentID", objTdll.FNReadResource(strPref & "_AgentID", strlang, "CAPTION"))
            LTXTTDSRate.Text = FnAsgnCaptn(xmlDoc, "TDSRate", "TDSRate", objTdll.FNReadResource(strPref & "_TDSRate", strlang, "CAPTION"))
            TTDDOB.Text = FnAsgnCaptn(xmlDoc, "Date Of Birth/Date of InCorporation", "DOB", objTdll.FNReadResource(strPref & "_DOB", strlang, "CAPTION"))
            LTXTPANNO.Text = FnAsgnCaptn(xmlDoc, "PAN Number", "PAN", objTdll.FNReadResource(strPref & "_PAN", strlang, "CAPTION"))
            LTXTGSTNO.Text = FnAsgnCaptn(xmlDoc, "GSTNO", "GSTNO", objTdll.FNReadResource(strPref & "_GSTNO", strlang, "CAPTION"))
            LTXTCGSTNO.Text = FnAsgnCaptn(xmlDoc, "CGST %", "CGSTNO", objTdll.FNReadResource(strPref & "_CGSTNO", strlang, "CAPTION"))
            LTXTSGSTNO.Text = FnAsgnCaptn(xmlDoc, "SGST %", "SGSTNO", objTdll.FNReadResource(strPref & "_SGSTNO", strlang, "CAPTION"))
            LTXTUTGSTNO.Text = FnAsgnCaptn(xmlDoc, "UTGST %", "UTGSTNO", objTdll.FNReadResource(strPref & "_UTGSTNO", strlang, "CAPTION"))
            LTXTIGSTNO.Text = FnAsgnCaptn(xmlDoc, "IGST %", "IGSTNO", objTdll.FNReadResource(strPref & "_IGSTNO", strlang, "CAPTION"))
            LBLTXTsac.Text = FnAsgnCaptn(xmlDoc, "SAC CODE", "Saccode", objTdll.FNReadResource(strPref & "_Saccode", strlang, "CAPTION"))
            LTXTtdssec.Text = FnAsgnCaptn(xmlDoc, "TDS Section", "TDSSEC", objTdll.FNReadResource(strPref & "_TDSSEC", strlang, "CAPTION"))
            LTXTSTPERCEN.Text = FnAsgnCaptn(xmlDoc, "GST Percentage", "STPER", objTdll.FNReadResource(strPref & "_STPER", strlang, "CAPTION"))
            LTXTRegno.Text = FnAsgnCaptn(xmlDoc, "GST Reg No", "STREG", objTdll.FNReadResource(strPref & "_STREG", strlang, "CAPTION"))
            LTXTSTEPER.Text = FnAsgnCaptn(xmlDoc, "GST Eligible Percentage", "STEPER", objTdll.FNReadResource(strPref & "_STEPER", strlang, "CAPTION"))
            LTXTSTELPERGOV.Text = FnAsgnCaptn(xmlDoc, "GST EligiblePercentageToGov", "STEPERGOV", objTdll.FNReadResource(strPref & "_STEPERGOV", strlang, "CAPTION"))
            LTXTTLimit.Text = FnAsgnCaptn(xmlDoc, "Threshold Limit", "TLMIT", objTdll.FNReadResource(strPref & "_TLMIT", strlang, "CAPTION"))
            LTXTAddress1.Text = FnAsgnCaptn(xmlDoc, "Address 1", "Addr1", objTdll.FNReadResource(strPref & "_Addr1", strlang, "CAPTION"))
            LTXTAddress2.Text = FnAsgnCaptn(xmlDoc, "Address 2", "Addr2", objTdll.FNReadResource(strPref & "_Addr2", strlang, "CAPTION"))
            LTXTAddress3.Text = FnAsgnCaptn(xmlDoc, "Address 3", "Addr3", objTdll.FNReadResource(strPref & "_Addr3", strlang, "CAPTION"))
            LTXTCity.Text = FnAsgnCaptn(xmlDoc, "City", "City", objTdll.FNReadResource(strPref & "_City", strlang, "CAPTION"))
            LTXTState.Text = FnAsgnCaptn(xmlDoc, "State", "State", objTdll.FNReadResource(strPref & "_State", strlang, "CAPTION"))
            LTXTPincode.Text = FnAsgnCaptn(xmlDoc, "Pincode", "Pincode", objTdll.FNReadResource(strPref & "_Pincode", strlang, "CAPTION"))
            LTXTMobile.Text = FnAsgnCaptn(xmlDoc, "Mobile No", "Mobile", objTdll.FNReadResource(strPref & "_Mobile", strlang, "CAPTION"))
            LTXTFax.Text = FnAsgnCaptn(xmlDoc, "Fax No", "Fax", objTdll.FNReadResource(strPref & "_Fax", strlang, "CAPTION"))
            LTXTEmail.Text = FnAsgnCaptn(xmlDoc, "Email ID", "Email", objTdll.FNReadResource(strPref & "_Email", strlang, "CAPTION"))
        Catch
            Throw
        End Try
    End Sub

End Class
