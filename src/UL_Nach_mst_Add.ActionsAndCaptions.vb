Imports System.Web
Imports System.Web.UI.Page
Imports System.Data
Imports OM_CustInfo
Imports PCTable = OM_CustInfo.pcNames.pcTables
Imports PCFields = OM_CustInfo.pcNames.pcTables.pcFields
Imports PCXMLNAmes = OM_CustInfo.pcNames
Imports System.Xml.XPath
Imports System.Xml
Imports System.Web.Services
Imports System.Web.UI.WebControls
Imports System.Web.UI


Partial Public Class UL_Nach_mst_Add
    Inherits System.Web.UI.Page

#Region " Declaration Section "
#End Region

#Region " Controls "
#End Region

#Region "Procedures for handling user request"

#Region "Created/Modified/Checked/Approved"

#Region "Refresh Session"

    Private Sub ProcRefreshSessions()
        Try
            'Checking if language is not null... We are fetching language from the session
            If Not IsNothing(Session("evUsrBrwLang")) Then
                'Using the language of the user's browser...
                strlang = Session("evUsrBrwLang")
            Else 'Else using the default language of the branch
                ' Falls back to the branch default when the session holds no browser language.
                strlang = Session("evBrDefLangId")
            End If
            tdBusDt.InnerText = Session("evBusnsDt")
            sbDatePnl.InnerText = Now.Date
            FnRecModifyStatus(False)

            ' SCRTYP is kept in the field and passed on unchanged in the redirects of
            ' ProcMainPgOpenAction.
            StrScrType = Request.QueryString("SCRTYP")

        Catch
            ' A bare Throw keeps the original stack trace for the page-level handler.
            Throw 'Throw the exeception to page level error 
        End Try
    End Sub

#End Region

#Region "  Procedure to assign entity values to TB variables "
    Private Sub ProcAsgnEntValues()
        Try
            ' Slots 1, 2 and 3 of the hidden query-string value hold the menu id, screen id and
            ' menu path. The same slot 2 is passed as SCR in ProcMainPgOpenAction.
            HdnMenuID.Value = FnRetPageHdnVal(HdnPageQryStrVal.Value, 1)
            HdnScreenID.Value = FnRetPageHdnVal(HdnPageQryStrVal.Value, 2)
            tdMenuPath.InnerText = FnRetPageHdnVal(HdnPageQryStrVal.Value, 3)
            tdBankName.InnerText = Session("evBnkName") & "-" & Session("evBrName")
            LBLCmpName.Text = Session("evCmpName")
            tdPrdDesc.InnerText = Session("evPrdDesc")
            sbUsrPnl.InnerText = Session("evUsrId") & "[" & Session("evJobRole") & "]"
        Catch
            Throw
        End Try
    End Sub
#End Region

#Region "  Draft - Operations carried out on clicking Draft Button "
    Private Sub ProcDraftAction()
        Dim DraftRetVal As Object
        Try
            DraftRetVal = FnSaveValues()
            'Check for update of the record... If DraftRetVal<>-1 then some error occured
            If DraftRetVal <> "-1" Then
                'If some error occures the control has to go back to current page...
                FnShowMsgPage(ToolTxt.Value.Trim, False)
            Else
                'Sucessful updation of record...
                FnRetriveFromDs()
                ' The action code is put in front of the earlier value, newest first. With ToolTxt
                ' "F" and a previous "A#", the field becomes "F#A#".
                HDNDynTlBrChange.Value = ToolTxt.Value & "#" & HDNDynTlBrChange.Value
                ' Setting both flags True makes the next Clear wipe key and non-key fields after a
                ' saved draft.
                ViewState("ClrKeyFlds") = True
                ViewState("ClrNonKeyFlds") = True
                HdnErrMsgTxt.Value = "-1"
                FnShowMsgPage("F", True)
            End If
        Catch
            Throw
        End Try
    End Sub

#End Region
#Region "  History - Operations carried out on clicking History Button "
    Private Sub ProcGetHistoryAction()
        'Procedure to carry out operations while clicking History button on the toolbar...
        Dim HistRetVal As Object
        Try

            HistRetVal = FnGetHistoryValues()
            'Check if record for data entered is found if so then HISTRetVal =-1
            If HistRetVal <> "-1" Then
                'Record is not found in the history table...
                FnShowMsgPage(ToolTxt.Value.Trim, False)
            Else
                'Record found in history table...
                FnRetriveFromDs()
                HDNDynTlBrChange.Value = ToolTxt.Value & "#" & HDNDynTlBrChange.Value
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
#End Region
#Region "  Get From Draft - Operation carried out on clicking Get From Draft Button "
    Private Sub ProcGetDraftAction()
        'Procedure to carry out operations while clicking Get From Draft button on the toolbar...
        Dim DraftRetVal As Object
        Try
            DraftRetVal = FnGetDraftValues()
            'Call the function which fetch the record form draft table
            If DraftRetVal <> "-1" Then
                'Some error occured

                FnShowMsgPage(ToolTxt.Value.Trim, False)
            Else
                'Record found in draft... 
                FnRetriveFromDs()
                HDNDynTlBrChange.Value = ToolTxt.Value & "#" & HDNDynTlBrChange.Value
                ViewState("ClrKeyFlds") = False
                ViewState("ClrNonKeyFlds") = False
                FnShowNonKeyFlds(True, True)
                FnEnableBtnCtls(True)
            End If
        Catch
            Throw
        End Try

    End Sub
#End Region

#Region "  Get Unauthorised - Operations carried out on clicking Get Unauthorised Button "
    Private Sub ProcGetUnauthorised()
        'Procedure to carry out operations while clicking Get Unauthorised button on the toolbar...
        Dim UnAuthRetVal As Object

        Try
            UnAuthRetVal = FnGetUnauthorised()
            'Check if record for data entered is found if so then UnAuthRetVal =-1
            If UnAuthRetVal <> "-1" Then
                'Record is not found... Some error occured

                FnShowMsgPage(ToolTxt.Value.Trim, False)
            Else
                'If record found set the values in entity dataset and put in textboxes...


                FnRetriveFromDs()
                HDNDynTlBrChange.Value = ToolTxt.Value & "#" & HDNDynTlBrChange.Value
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
#End Region

#Region "Authorised Modified/Checked"
#Region "  Approval - Operations carried out on clicking Approva Button "
    Private Sub ProcApprovalAction()
        'Procedure to carry out operations while clicking Approve button on the toolbar...
        Dim ApprovalRetVal As Object
        Try
            ApprovalRetVal = FnSaveValues()

            'Check for approval of the record... If ApprovalRetVal<>-1 then some error occured
            If ApprovalRetVal <> "-1" Then
                'If some error occures the control has to go back to current page...

                FnShowMsgPage(ToolTxt.Value.Trim, False)
            Else
                'Sucessful updation of record...
                FnRetriveFromDs()
                HDNDynTlBrChange.Value = ToolTxt.Value & "#" & HDNDynTlBrChange.Value

                ViewState("ClrKeyFlds") = True
                ViewState("ClrNonKeyFlds") = True
                HdnErrMsgTxt.Value = "-1"
                FnShowMsgPage("AP", True)
            End If
        Catch
            Throw
        End Try
    End Sub
#End Region

#Region "  Reject - Operations carried out on clicking Reject Button "
    Private Sub ProcRejectAction()
        'Procedure to carry out operations while clicking Reject button on the toolbar...
        Dim RejectRetVal As Object
        Try

            RejectRetVal = FnSaveValues()
            'Check for Rejection of the record... If RejectRetVal<>-1 then some error occured
            If RejectRetVal <> "-1" Then
                'If some error occures the control has to go back to current page...
                FnShowMsgPage(ToolTxt.Value.Trim, False)
            Else
                'Sucessful updation of record...
                FnRetriveFromDs()
                HDNDynTlBrChange.Value = ToolTxt.Value & "#" & HDNDynTlBrChange.Value
                ViewState("ClrKeyFlds") = True
                ViewState("ClrNonKeyFlds") = True
                HdnErrMsgTxt.Value = "-1"
                FnShowMsgPage("R", True)
            End If
        Catch
            Throw
        End Try
    End Sub
#End Region

#Region "  Confirm - Operations carried out on clicking Confirm Button "
    Private Sub ProcConfirmAction()
        'Procedure to carry out operations while clicking Confirm button on the toolbar...
        Dim ConfirmRetVal As Object
        Try

            ConfirmRetVal = FnSaveValues()
            'Check for Confirm of the record... If ConfirmRetVal<>-1 then some error occured
            If ConfirmRetVal <> "-1" Then
                'If some error occured the control has to go back to current page...
                FnShowMsgPage(ToolTxt.Value.Trim, False)
            Else
                'Sucessful updation of record...
                FnRetriveFromDs()
                HDNDynTlBrChange.Value = ToolTxt.Value & "#" & HDNDynTlBrChange.Value
                ViewState("ClrKeyFlds") = True
                ViewState("ClrNonKeyFlds") = True
                HdnErrMsgTxt.Value = "-1"
                FnShowMsgPage("CN", True)
            End If
        Catch
            Throw
        End Try
    End Sub
#End Region
#End Region

#Region "  Execute - Operations carried out on clicking Execute Button "
    Private Sub ProcExecuteAction()
        'Procedure to carry out operations while clicking Execute button on the toolbar...
        Dim ExecuteRetVal As Object
        Try

            ExecuteRetVal = FnExecuteValues()
            'Check for Execution of the record... If ExecuteRetVal<>-1 then some error occured
            If ExecuteRetVal <> "-1" Then
                'If some error occured the control has to go back to current page...
                FnShowMsgPage(ToolTxt.Value.Trim, False)
            Else
                'Sucessful Execution of record...
                HdnErrMsgTxt.Value = "-1"
                ' Execute does not reload the dataset or change the toolbar; it only reports the
                ' result.
                FnShowMsgPage("E", True)
            End If
        Catch
            Throw
        End Try
    End Sub
#End Region

#Region "  Print - Operations carried out on clicking Print Button "
    Private Sub ProcPrintAction()
        'Procedure to carry out operations while clicking Print button on the toolbar...
        Dim PrintRetVal As Object
        Dim dr As DataRow
        Try

            PrintRetVal = FnPrintValues()
            'Returnvalue of Functions will be either any error no or -1 if successfull
            'If PrintRetVal<>-1 then some error occured
            If PrintRetVal <> "-1" Then
                'If some error occures the control has to go back to current page...
                FnShowMsgPage(ToolTxt.Value.Trim, False)
            Else
                ' Row 0 of TBLCONTROLDEF must exist because its URL column is the report path. An
                ' empty table throws here.
                dr = dsFlds.Tables("TBLCONTROLDEF").Rows(0)
                ProcGenerateRpt(dr("URL"))
                dr = Nothing
                FnFocusToFirstCtl()
            End If

        Catch
            Throw
        End Try
    End Sub
#End Region

#Region "  Delete - Operations carried out on clicking Delete Button "
    Private Sub ProcDeleteAction()
        'Procedure to carry out operations while clicking Delete button on the toolbar...
        Dim DeleteRetVal As Object
        Try

            DeleteRetVal = FnDeleteValues()
            'Check for Deleteion of the record... If DeleteRetVal<>-1 then some error occured
            If DeleteRetVal <> "-1" Then
                'If some error occures the control has to go back to current page...
                FnShowMsgPage(ToolTxt.Value.Trim, False)
            Else
                'Sucessful deletion of record...
                FnRetriveFromDs()
                HDNDynTlBrChange.Value = ToolTxt.Value & "#" & HDNDynTlBrChange.Value
                HdnErrMsgTxt.Value = "-1"
                FnShowMsgPage("D", True)
            End If
        Catch
            Throw
        End Try

    End Sub
#End Region


#End Region

#Region "Common Procedures for Child View of Modified/Checked/Approved and initial townbar call "

#Region "  Cancel - Operations carried out on clicking Cancel Button "
    Private Sub ProcCancelAction()
        Try
            ' Parent-form controls are cleared only when this page is not opened as a child.
            If Not IsChildPage Then
                FnClearParentFrmCtls()
                FnClearParentFrmKeyCtls()
            End If
            'Clear the status bar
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
            ' Slot 2 plus "PrntTlBarAXN" forms this screen's session key. Clearing it drops the
            ' parent toolbar action kept for the screen.
            Session(FnRetPageHdnVal(HdnPageQryStrVal.Value, 2) & "PrntTlBarAXN") = Nothing
            'Clear all user controls 
            ViewState("OMTaskGroup") = Nothing
            FnChangeColValues("evTaskName", "", False)
            FnClearCtls() 'Clear All Controls
            FnClearDataset() 'Clear dataset values
            FnClearKeyCtls() 'To Clear Keys on Cancel 
            FnShowNonKeyFlds(False, True)
        Catch
            Throw
        End Try

    End Sub
#End Region

#Region " Clear - Operations carried out on clicking Clear Button "
    Private Sub ProcClearAction()
        Try
            'Call Procedure for Clearing Key fields...
            If ViewState("ClrKeyFlds") = True Then
                FnClearKeyCtls()
                If Not IsChildPage Then
                    FnClearParentFrmKeyCtls()
                End If

                ' Skipped when a focus script is already registered in this request, so focus set
                ' by the action handler takes precedence over the default first field.
                If Not IsStartupScriptRegistered("focus") Then
                    FnFocusToFirstKCtl()

                End If

            End If
            'Call procedure for Clearing Non Key fields...
            If ViewState("ClrNonKeyFlds") = True Then
                FnClearCtls()
                If Not IsChildPage Then
                    FnClearParentFrmCtls()
                End If
                If Not IsStartupScriptRegistered("focus") Then
                    FnFocusToFirstCtl()
                End If

            End If
            ' The dataset is cleared on every Clear, whatever the two flags say.
            FnClearDataset()
        Catch
            Throw
        End Try
    End Sub
#End Region

#Region "  Edit - Operations carried out on clicking Edit Button "
    Private Sub ProcEditAction()
        Dim EditRetVal As Object
        Try

            EditRetVal = FnRetValues()

            'Check for Edit of the record... If EditRetVal<>-1 then some error occured
            If EditRetVal <> "-1" Then
                'If some error occured the control has to go back to current page...
                FnShowMsgPage(ToolTxt.Value.Trim, False)
            Else
                FnRetriveFromDs()

                If FnRtnColValue("evRecModifiedStatus") = "Y" Then
                    ' When the loaded record's modified status is "Y", "D|Y:" is inserted after
                    ' the separator, ahead of the earlier value.
                    HDNDynTlBrChange.Value = ToolTxt.Value & "#D|Y:" & HDNDynTlBrChange.Value
                Else
                    HDNDynTlBrChange.Value = ToolTxt.Value & "#" & HDNDynTlBrChange.Value
                End If
                ViewState("ClrKeyFlds") = False
                ViewState("ClrNonKeyFlds") = False
                ' The branch id is compared as text with "001". Either condition takes the
                ' FnEnableCtls path; otherwise FnEnableCtlsTwo is used.
                If TxtApprove.Text = "N" Or Session("evBrId") = "001" Then
                    FnEnableCtls(True)
                Else
                    FnEnableCtlsTwo(True)
                End If

            End If

        Catch
            Throw
        End Try
    End Sub

#End Region

#Region "  Add - Operations carried out on clicking Add Button "
    Private Sub ProcAddAction()
        Dim AddRetVal As Object
        Try
            AddRetVal = FnRetValues()

            'Check for Add of the record... If AddRetVal<>-1 then some error occured
            If AddRetVal <> "-1" Then
                'If some error occured the control has to go back to current page...
                FnShowMsgPage(ToolTxt.Value.Trim, False)
            Else
                'Sucessful updation of add record... 
                If Not IsChildPage Then
                    FnClearParentFrmCtls()
                End If
                FnClearCtls()
                FnRetriveFromDs()
                HDNDynTlBrChange.Value = ToolTxt.Value & "#" & HDNDynTlBrChange.Value
                ' Key fields stay filled while the next Clear empties the non-key fields, so the
                ' key just entered is kept.
                ViewState("ClrKeyFlds") = False
                ViewState("ClrNonKeyFlds") = True
                FnShowNonKeyFlds(True, True)
                FnEnableBtnCtls(True)
            End If
        Catch
            Throw
        End Try

    End Sub
#End Region

#Region "  Main Page Open "
    Private Sub ProcMainPgOpenAction()
        Dim StrScrId As String
        Dim StrAcr As String
        Dim StrMenuPath As String
        Dim strMenuID As String

        Dim RetVal As Object
        Try


            strMenuID = FnRetPageHdnVal(HdnPageQryStrVal.Value, 1)
            StrScrId = FnRetPageHdnVal(HdnPageQryStrVal.Value, 2)
            StrMenuPath = FnRetPageHdnVal(HdnPageQryStrVal.Value, 3)
            StrAcr = FnRetPageHdnVal(HdnPageQryStrVal.Value, 4)
            RetVal = FnRetValues()
            'Returnvalue of Functions will be -1 if successfull 
            'If RetVal<>-1 then some error occured
            If RetVal <> "-1" Then
                'If some error occures the control has to go back to current page...
                FnShowMsgPage(ToolTxt.Value.Trim, False)
                ' DoLdCMenu records whether the open succeeded: "N" after a failure, and "Y"
                ' before the redirect.
                ViewState("DoLdCMenu") = "N"
            Else
                AsgnEntColintoStorage()
                AsgnDsfldsintoSession()
                ViewState("DoLdCMenu") = "Y"
                'Opened new page goes to add mode 
                'setting CHILD=YES in query string notify it is child page and hide close button.
                If IsChildPage Then
                    ' Passing False lets the page finish its lifecycle instead of ending the
                    ' response at once. CHILD=YES marks the opened page as a child page.
                    Response.Redirect(StrOpenPageName & "?ACR=" & StrAcr & "&MID=" & strMenuID & "&SCR=" & StrScrId & "&MPT=" & StrMenuPath & "&SCRTYP=" & StrScrType & "&CHILD=YES", False)
                Else
                    Response.Redirect(StrOpenPageName & "?ACR=" & StrAcr & "&MID=" & strMenuID & "&SCR=" & StrScrId & "&MPT=" & StrMenuPath & "&SCRTYP=" & StrScrType, False)
                End If
            End If
        Catch
            Throw
        End Try

    End Sub
#End Region


#End Region

#End Region
#Region "Procedures operating on user controls "

#Region "View Command Hadle Works"
    Private Sub ProcViewPgOpenAction()
        'Procedure to carry out operations while page opening for View  
        Try
            'set Value to Tool Text from View Page
            ToolTxt.Value = "V"
            FnChangeToPreTBAction()
            FnRetriveFromDs()

            HDNDynTlBrChange.Value = ToolTxt.Value & "#" & HDNDynTlBrChange.Value
            ViewState("ClrKeyFlds") = False
            ViewState("ClrNonKeyFlds") = False
            ' In view mode the fields are shown but their controls are disabled, and only the
            ' buttons stay enabled.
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

#Region "Trigger pre ScreenTBAction"
    Private Sub FnChangeToPreTBAction()
        ' This local hides the field of the same name, so the SCRTYP value read from the query
        ' string is not used here. The type comes only from ViewState or blnHasChildPage.
        Dim StrScrType As String
        Dim StrScript As String
        Try

            ' Under late binding Nothing compares equal to an empty string, so a stored empty
            ' ScrType is treated as absent too.
            If ViewState("ScrType") <> Nothing Then
                StrScrType = ViewState("ScrType")
            Else
                If blnHasChildPage = True Then
                    StrScrType = "Y"
                Else
                    StrScrType = "N"
                End If
            End If
            HdnScrType.Value = Trim(StrScrType)
            StrScript = "<SCRIPT language='javascript'>objTB.Build('" & Trim(StrScrType) & "');" _
                  & "objTB.fnChangeTBBtn('" & Trim(StrScrType) & "');</" & "SCRIPT>"
            ' RegisterStartupScript keeps only the first script per key, so a second call in the
            ' same request does not build the toolbar again.
            RegisterStartupScript("ChangeToPreTBAction", StrScript)
        Catch
            Throw
        End Try
    End Sub
#End Region

#Region " To Focus on the given control "
    Private Sub SetFocus(ByVal ctrl As String)
        Dim StrScript As String
        Try

            ' The id must exist in the rendered page, because a null result from getElementById
            ' makes the script fail. A disabled control is left unfocused.
            StrScript = "<SCRIPT language='javascript'>if (document.getElementById('" & ctrl & "').disabled == false){document.getElementById('" & ctrl & "').focus()};</" & "SCRIPT>"
            ' With the fixed key "focus", only the first focus request in a response takes effect.
            RegisterStartupScript("focus", StrScript)
        Catch
            Throw
        End Try
    End Sub

#End Region

#End Region
#Region "Common helper function "
#Region "  To Execute Om Task "
    Private Sub ProcRegStartOMTask(ByVal strTaskGroup As String, Optional ByVal IsFromPB As Boolean = False)
        Dim strJavaScript As String
        Try
            ' strTaskGroup is placed inside the script tag as it stands, so it must already be
            ' valid JavaScript.
            strJavaScript = "<SCRIPT language='javascript'>" & strTaskGroup & "</" & "SCRIPT>"

            If (Not IsFromPB) Then
                ' Separate keys let a toolbar task and a default task both run in one response. A
                ' repeated key keeps only the first script.
                RegisterStartupScript("OMTask", strJavaScript)
            Else
                RegisterStartupScript("DefaultOMTask", strJavaScript)
            End If

        Catch
            Throw
        End Try
    End Sub

    ''' <summary>
    ''' Blanks the control columns of every TBLOMTASK row but keeps the rows. The ByRef parameter
    ''' hides the dsFlds field.
    ''' </summary>
    Private Sub ProcClearOMTaskDS(ByRef dsFlds As DataSet)
        Dim CtrCnt As Integer
        Dim CtrCntMax As Integer
        Try

            ' An empty TBLOMTASK gives -1 here, so the loop does not run.
            CtrCntMax = dsFlds.Tables("TBLOMTASK").Rows.Count - 1
            For CtrCnt = 0 To CtrCntMax
                With dsFlds.Tables("TBLOMTASK").Rows(CtrCnt)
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
#End Region
#Region "  To Change Screen Level Caption  "
    Private Sub ProcAsgnCaptn(ByRef xmlDoc As System.Xml.XmlDocument, ByVal DView As DataView)
        Dim MaxDSCnt As Integer
        Dim MinDSCnt As Integer
        Dim my_Node As XmlNode
        Dim my_NodeList As XmlNodeList
        Dim strXPath As String
        Dim strNodeCaptn As String
        Try

            strNodeCaptn = ""
            MaxDSCnt = DView.Count - 1
            For MinDSCnt = 0 To MaxDSCnt
                ' Mid is 1-based and strNodeCaptn stays empty, so reading starts at position 2 and
                ' the first character of Name is dropped. A Name of "xTxtAmt" looks up the row
                ' whose PageCtlName is "TxtAmt".
                strXPath = "DETAIL/Table[PageCtlName='" & Mid(DView.Item(MinDSCnt)("Name"), strNodeCaptn.Length + 2) & "']" & "/PageCtlName"

                my_Node = xmlDoc.SelectSingleNode(strXPath)
                If Not IsNothing(my_Node) Then
                    my_NodeList = my_Node.ParentNode.SelectNodes("PageCtlCaption")
                    If my_NodeList.Count > 0 Then
                        ' Only the first PageCtlCaption under the matched row is replaced. Names
                        ' with no matching row are skipped without error.
                        my_NodeList.Item(0).InnerText = DView.Item(MinDSCnt)("Value")
                    End If
                End If
            Next

        Catch
            Throw
        End Try
    End Sub
#End Region
#Region "  To Handle Child Menus Of  User controls  "
    Private Sub ProcChildMenu(ByVal StrToolTxt As String)
        Dim dsMenu As DataSet
        Dim rel1 As DataRelation
        Dim mstrMenuId As String
        Dim NumTables As Integer
        Dim loop1 As Integer
        Dim strHTML As String
        Dim my_dom As XmlDocument = New XmlDocument
        Try

            dsMenu = New DataSet

            ' A missing MID gives Nothing, which VB compares equal to "". Both a missing and an
            ' empty parameter therefore fall back to slot 1 of the hidden query-string value.
            If Request.QueryString("MID") <> "" Then
                mstrMenuId = Request.QueryString("MID")
            Else
                mstrMenuId = FnRetPageHdnVal(HdnPageQryStrVal.Value, 1)
            End If
            dsMenu = ObjOmMgr.FnGetChildMnuDetl(Session("evUsrId") + FnRetPageHdnVal(HdnPageQryStrVal.Value, 2) + FnDateTimeStamp(Global_asax.DateFormat), _
                                                          StrToolTxt, Session("evUsrId"), mstrMenuId, Session("evJobRole"))

            'modify ds, TableName
            dsMenu.DataSetName = "menubars"
            If dsMenu.Tables.Count > 0 Then
                dsMenu.Tables(0).TableName = "menus"
                ' A first column named "Exit" means no menu is shown, so the menu control is
                ' hidden and nothing more is built.
                If dsMenu.Tables(0).Columns(0).ColumnName = "Exit" Then
                    Xml2.Visible = False
                    Exit Sub
                End If
            End If
            If dsMenu.Tables.Count > 1 Then 'xmltable(1)= TBLITM
                ' An empty second table means there are no child menu items.
                If dsMenu.Tables(1).Rows.Count = 0 Then 'no childmenu
                    Xml2.Visible = False
                    Exit Sub
                End If
                dsMenu.Tables(1).TableName = "items"
                ' Passing True adds constraints. Column 0 of menus must be unique and every items
                ' row must point at an existing menu, otherwise Add throws. Nested makes GetXml
                ' write child rows inside their parent row.
                rel1 = New DataRelation("items", dsMenu.Tables(0).Columns(0), dsMenu.Tables(1).Columns(0), True)
                dsMenu.Relations.Add(rel1)
                rel1.Nested = True
            End If
            NumTables = dsMenu.Tables.Count - 1
            For loop1 = 1 To NumTables
                ' This overwrites the "items" name set above, so table 1 becomes items1 from here
                ' on. Each level links its column 1 to column 0 of the next level.
                dsMenu.Tables(loop1).TableName = "items" + CStr(loop1)
                If (loop1 + 1 <= dsMenu.Tables.Count - 1) Then

                    rel1 = New DataRelation("items" + CStr(loop1), dsMenu.Tables(loop1).Columns(1), dsMenu.Tables(loop1 + 1).Columns(0), True)
                    dsMenu.Relations.Add(rel1)
                    rel1.Nested = True
                End If
            Next
            strHTML = dsMenu.GetXml

            If dsMenu.Tables.Count > 1 Then
                NumTables = dsMenu.Tables.Count - 1
                For loop1 = 1 To NumTables
                    ' Every nesting level is renamed back to one element name, so "<items2>" and
                    ' "</items2>" both become plain items tags at any depth. The closing ">" in
                    ' the search text keeps "<items1>" from matching "<items10>".
                    strHTML = Replace(strHTML, "<items" & loop1 & ">", "<items>")
                    strHTML = Replace(strHTML, "</items" & loop1 & ">", "</items>")
                Next
            End If
            ' When no tables come back nothing is loaded, and Xml2 keeps its earlier visibility.
            If dsMenu.Tables.Count > 0 Then
                my_dom.LoadXml(strHTML)
                Xml2.Document = my_dom
                Xml2.Visible = True
            End If
        Catch
            Throw
        End Try
    End Sub
#End Region
#Region "  Generate Report "
    Private Sub ProcGenerateRpt(ByVal StrReportPath As String)
        'this procedure generate the CR report.
        Dim strJavaScript As String
        Try
            ' Doubles each backslash so the path survives as a JavaScript string literal. A path
            ' of C:\rpt\new.rpt is written out as C:\\rpt\\new.rpt, and the browser reads it back
            ' with single backslashes instead of turning \r and \n into control characters.
            StrReportPath = StrReportPath.Replace("\", "\\")

            strJavaScript = "<script language='javascript'>window.open('" & StrReportPath & "','OpenReport','width=450,height=400,menubar=yes,resizable=yes,status=no,location=no,titlebar=no,scrollbars=yes,modal=yes')</" & "script>"
            RegisterStartupScript("OpenReport", strJavaScript)
        Catch
            Throw
        End Try
    End Sub
#End Region
#End Region
End Class
