''' <summary>
''' The toolbar steps, captions, task groups and page/field event round trips of the form 15G/H
''' screen, which shares the NACH mandate screen's data set.
''' </summary>
Partial Public Class UL_15GH_mst_Add
    Inherits System.Web.UI.Page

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
                FnEnableCtls(True)

            End If

        Catch
            Throw
        End Try
    End Sub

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

    Private Sub FnChangeToPreTBAction()
        ' This local hides the field of the same name, so the SCRTYP value read from the query
        ' string is not used here. The type comes only from ViewState or blnHasChildPage.
        Dim StrScrType As String
        Dim Str As String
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
            Str = "<SCRIPT language='javascript'>objTB.Build('" & Trim(StrScrType) & "');" _
                  & "objTB.fnChangeTBBtn('" & Trim(StrScrType) & "');</" & "SCRIPT>"
            ' RegisterStartupScript keeps only the first script per key, so a second call in the
            ' same request does not build the toolbar again.
            RegisterStartupScript("ChangeToPreTBAction", Str)
        Catch
            Throw
        End Try
    End Sub

    Private Sub SetFocus(ByVal ctrl As String)
        Dim Str As String
        Try

            ' The id must exist in the rendered page, because a null result from getElementById
            ' makes the script fail. A disabled control is left unfocused.
            Str = "<SCRIPT language='javascript'>if (document.getElementById('" & ctrl & "').disabled == false){document.getElementById('" & ctrl & "').focus()};</" & "SCRIPT>"
            ' With the fixed key "focus", only the first focus request in a response takes effect.
            RegisterStartupScript("focus", Str)
        Catch
            Throw
        End Try
    End Sub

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

    ''' <summary>
    ''' Assign Captions
    ''' </summary>
    Private Sub ProcAsgnValToCaptn(ByRef xmlDoc As Xml.XmlDocument)
        Try
            ' MenuId prefixes every resource key. For example, a menu id "X" gives keys such
            ' as "X_BrID" and "X_AcctID".
            Dim MenuId As String = FnRetPageHdnVal(HdnPageQryStrVal.Value, 1)
            ' In each call the second argument and the resource key suffix are the same token, so
            ' keep them matched when adding or renaming a caption. The resource is read before
            ' FnAsgnCaptn is called, on every call, whatever xmlDoc holds.
            LTXTPGCaption.Text = FnAsgnCaptn(xmlDoc, "FORM 15G/H", "PGCaption", objTdll.FNReadResource(MenuId & "_PGCaption", strlang, "CAPTION"))
            LTXTBrID.Text = FnAsgnCaptn(xmlDoc, "Branch ID", "BrID", objTdll.FNReadResource(MenuId & "_BrID", strlang, "CAPTION"))
            LTXTAcct.Text = FnAsgnCaptn(xmlDoc, "Account ID", "AcctID", objTdll.FNReadResource(MenuId & "_AcctID", strlang, "CAPTION"))
            ' LTXTAgentName carries the customer name caption, so go by the token, not the label
            ' name.
            LTXTAgentName.Text = FnAsgnCaptn(xmlDoc, "Name of the Customer", "CusName", objTdll.FNReadResource(MenuId & "_CusName", strlang, "CAPTION"))
            LTXTMandate.Text = FnAsgnCaptn(xmlDoc, "Mandate Date", "Mandatedate", objTdll.FNReadResource(MenuId & "_Mandatedate", strlang, "CAPTION"))
            ' LTXTAddress1 to LTXTAddress3 carry the sponsor bank code, utility code and utility
            ' name captions, not address lines.
            LTXTAddress1.Text = FnAsgnCaptn(xmlDoc, "Sponser Bank Code", "Sponcode", objTdll.FNReadResource(MenuId & "_Sponcode", strlang, "CAPTION"))
            LTXTAddress2.Text = FnAsgnCaptn(xmlDoc, "Utility Code", "Utilicode", objTdll.FNReadResource(MenuId & "_Utilicode", strlang, "CAPTION"))
            LTXTAddress3.Text = FnAsgnCaptn(xmlDoc, "Name of Utility/Biller/Bank/Company", "Nameofutility", objTdll.FNReadResource(MenuId & "_Nameofutility", strlang, "CAPTION"))
            LTXTAction.Text = FnAsgnCaptn(xmlDoc, "Action", "Action", objTdll.FNReadResource(MenuId & "_Action", strlang, "CAPTION"))
            LTXTActype.Text = FnAsgnCaptn(xmlDoc, "Ac Type", "Actype", objTdll.FNReadResource(MenuId & "_Actype", strlang, "CAPTION"))
            LTXTdebitamt.Text = FnAsgnCaptn(xmlDoc, "Minimum Debit Amt", "Debitamt", objTdll.FNReadResource(MenuId & "_Debitamt", strlang, "CAPTION"))
            LTXTMaxamt.Text = FnAsgnCaptn(xmlDoc, "Maximum amt", "Maxamt", objTdll.FNReadResource(MenuId & "_Maxamt", strlang, "CAPTION"))
            LTXTLegaacct.Text = FnAsgnCaptn(xmlDoc, "Legal Account Number", "Legalacct", objTdll.FNReadResource(MenuId & "_Legalacct", strlang, "CAPTION"))
            ' The single token "Micr" serves the combined IFSC/MICR caption.
            LTXTIfsc.Text = FnAsgnCaptn(xmlDoc, "IFSC Code/Micr Code", "Micr", objTdll.FNReadResource(MenuId & "_Micr", strlang, "CAPTION"))
            LTXTBname.Text = FnAsgnCaptn(xmlDoc, "Name of the destination bank with branch", "Nbank", objTdll.FNReadResource(MenuId & "_Nbank", strlang, "CAPTION"))
            ' The key suffix comes from the token "Frequency", not from the English text beside
            ' it.
            LTXTFre.Text = FnAsgnCaptn(xmlDoc, "Frequencey", "Frequency", objTdll.FNReadResource(MenuId & "_Frequency", strlang, "CAPTION"))
            LTXTStday.Text = FnAsgnCaptn(xmlDoc, "Start Date", "Stday", objTdll.FNReadResource(MenuId & "_Stday", strlang, "CAPTION"))
            LTXTEday.Text = FnAsgnCaptn(xmlDoc, "End Date", "Endday", objTdll.FNReadResource(MenuId & "_Endday", strlang, "CAPTION"))
            LTXTCustadd.Text = FnAsgnCaptn(xmlDoc, "Customer Additional Information", "Cusinfo", objTdll.FNReadResource(MenuId & "_Cusinfo", strlang, "CAPTION"))
            LTXTelephone.Text = FnAsgnCaptn(xmlDoc, "Telephone No", "Telephone", objTdll.FNReadResource(MenuId & "_Telephone", strlang, "CAPTION"))
            LTXTMobileno.Text = FnAsgnCaptn(xmlDoc, "Mobile Number", "Mobileno", objTdll.FNReadResource(MenuId & "_Mobileno", strlang, "CAPTION"))
            LTXTEmail.Text = FnAsgnCaptn(xmlDoc, "Email ID", "Emailid", objTdll.FNReadResource(MenuId & "_Emailid", strlang, "CAPTION"))
            LTXTImage.Text = FnAsgnCaptn(xmlDoc, "Image Name", "Imagename", objTdll.FNReadResource(MenuId & "_Imagename", strlang, "CAPTION"))

        Catch
            ' Rethrows the same exception with its stack trace intact, so a failed resource read
            ' or caption lookup reaches the caller unchanged.
            Throw
        End Try
    End Sub

    Function FnClearDataset() As Object
        'Place Code to Initialise Dataset to appropriate values 
        Try
            'Clear the dataset and if not table available in the dataset then add the table
            Dim dr0 As DataRow
            ' The With block below indexes Rows(0), so a row is added only when the table is
            ' empty. An existing row 0 is reused and overwritten, and any later rows are left
            ' untouched.
            If dsFlds.Tables("Lon_tNachmandate").Rows.Count <= 0 Then
                dr0 = dsFlds.Tables("Lon_tNachmandate").NewRow()
                dsFlds.Tables("Lon_tNachmandate").Rows.Add(dr0)
            End If
             
            With dsFlds.Tables("Lon_tNachmandate").Rows(0)
                .Item("BrID") = ""
                .Item("AcctID") = ""

                .Item("CusName") = ""
                .Item("Mandatedate") = ""
                .Item("Sponcode") = ""
                .Item("Utilicode") = ""
                .Item("Nameofutility") = ""
                .Item("Action") = ""
                .Item("Actype") = ""
                .Item("Debitamt") = ""
                .Item("Maxamt") = ""
                .Item("Legalacct") = ""
                .Item("Micr") = ""
                .Item("Frequency") = ""
                .Item("Startdate") = ""

                .Item("Strday") = ""
                .Item("Strmonth") = ""
                .Item("Stryear") = ""
                .Item("Endday") = ""
                .Item("Endmonth") = ""
                .Item("Endyear") = ""


                .Item("Cycle") = ""
                .Item("endate") = ""
                .Item("Cusinfo") = ""
                .Item("Telephone") = ""
                .Item("Mobileno") = ""

                .Item("Emailid") = ""
                .Item("Imagename") = ""
                .Item("Status") = ""
                .Item("Action") = ""
            End With

            ' TBLCONTROLDEF needs the same single row before Rows(0) is reset.
            If dsFlds.Tables("TBLCONTROLDEF").Rows.Count <= 0 Then
            dr0 = dsFlds.Tables("TBLCONTROLDEF").NewRow()
            dsFlds.Tables("TBLCONTROLDEF").Rows.Add(dr0)
        End If
        With dsFlds.Tables("TBLCONTROLDEF").Rows(0)
            .Item("HDU_PK_ID") = ""
            .Item("URL") = ""
            .Item("DynTlBrChange") = ""
            .Item("DisableAll") = ""
        End With

            ' The TBLOMTASK row is only ensured here, and ProcClearOMTaskDS does the clearing.
            If dsFlds.Tables("TBLOMTASK").Rows.Count <= 0 Then
                dr0 = dsFlds.Tables("TBLOMTASK").NewRow()
            dsFlds.Tables("TBLOMTASK").Rows.Add(dr0)
            End If
        ProcClearOMTaskDS(dsFlds)
        Catch
            Throw
        End Try
    End Function

    Public Function FnShowNonKeyFlds(ByVal ShwNonKeyflds As Boolean, Optional ByVal IsSetFocus As Boolean = True)
        'Do not change this code
        Try
            ' A child page always locks every parent form control. Otherwise parent key controls
            ' take the opposite state of the non-key ones, so key and non-key fields are never
            ' editable together.
            If IsChildPage = True Then
                FnEnableParentFrmCtls(False)
                FnEnableParentFrmSubCtls(False)
                FnEnableParentFrmKeyCtls(False)
                FnEnableParentFrmSubKeyCtls(False)
            Else
                FnEnableParentFrmCtls(ShwNonKeyflds)
                FnEnableParentFrmSubCtls(ShwNonKeyflds)
                FnEnableParentFrmKeyCtls(Not (ShwNonKeyflds))
                FnEnableParentFrmSubKeyCtls(Not (ShwNonKeyflds))
            End If
            FnEnableCtls(ShwNonKeyflds)
            FnEnableSubCtls(ShwNonKeyflds)
            FnEnableKeyCtls(Not (ShwNonKeyflds))
            FnEnableSubKeyCtls(Not (ShwNonKeyflds))
            ' Focus follows whichever group was just enabled.
            If IsSetFocus Then
                If ShwNonKeyflds = True Then
                    FnFocusToFirstCtl()
                Else
                    FnFocusToFirstKCtl()
                End If
            End If
        Catch
            Throw
        End Try
    End Function

    Public Function FnFocusToFirstKCtl()
        'Sets focus to the first enabled key control on the page   
        'Do not change this code
        Try
            If IsChildPage = True Then
                If TXTBrID.Enabled Then SetFocus("TXTBrID")
            Else
                If TXTBrID.Enabled Then SetFocus("TXTBrID")
            End If
            If IsChildPage = True Then
                If TXTAcct.Enabled Then SetFocus("TXTAcct")
            Else
                If TXTAcct.Enabled Then SetFocus("TXTAcct")
            End If
        Catch
            Throw
        End Try
    End Function

    Function FnExecuteValues()
        Try
            FnAssignToDataset()
            ' The stamp is the date in Global_asax.DateFormat, two spaces, then the time of day,
            ' e.g. "<date>  14:05:09.1234567".
            FnChangeColValues("evDateTime", FnDateTimeStamp(Global_asax.DateFormat), False)
            Dim SaveXml() As String
            ' FnAssignToDataset must run first so the serialised XML holds the current control
            ' values. SaveXml(0) is the value returned to the caller and SaveXml(1) is the dataset
            ' XML.
            SaveXml = objOMan.FnSetToDB(objXmlMsg.FuncSetXMLString(ColnEntVar, dsFlds, StrErrMsg), blnAllowOverride)
            ' The returned XML is loaded back into dsFlds before FnExecuteTask runs. That order
            ' matters because FnExecuteTask reads evTaskName from the dataset, so reversing it
            ' would run the previous request's tasks.
            objXmlMsg.FuncGetXMLString(SaveXml(1), ColnEntVar, dsFlds, StrRtnErrMsg, StrDetXmlSchema)
            FnExecuteValues = SaveXml(0)
            'Execute the Task Available in the TaskGroup
            FnExecuteTask()
        Catch
            Throw
        End Try
    End Function

    Function FnPrintValues()
        Try
            FnAssignToDataset()
            FnChangeColValues("evDateTime", FnDateTimeStamp(Global_asax.DateFormat), False)
            Dim SaveXml() As String
            ' This is the same round trip as FnExecuteValues, so printing also sends the entries
            ' through FnSetToDB.
            SaveXml = objOMan.FnSetToDB(objXmlMsg.FuncSetXMLString(ColnEntVar, dsFlds, StrErrMsg), blnAllowOverride)
            objXmlMsg.FuncGetXMLString(SaveXml(1), ColnEntVar, dsFlds, StrRtnErrMsg, StrDetXmlSchema)
            FnPrintValues = SaveXml(0)
            'Execute the Task Available in the TaskGroup
            FnExecuteTask()
        Catch
            Throw
        End Try
    End Function

    Public Function FnUIEventRtnFuncs(ByVal CtlName As String, ByVal EventName As String) As String
        Dim SaveXml() As String
        Try
            FnAssignToDataset()
            FnChangeColValues("evDateTime", FnDateTimeStamp(Global_asax.DateFormat), False)
            ' CtlName and EventName go to the business layer with the data so it can apply the
            ' change handling for that field.
            SaveXml = objOMan.FnCallFrmUIEvent(objXmlMsg.FuncSetXMLString(ColnEntVar, dsFlds, StrErrMsg), CtlName, EventName, blnAllowOverride)
            objXmlMsg.FuncGetXMLString(SaveXml(1), ColnEntVar, dsFlds, StrRtnErrMsg, StrDetXmlSchema)
            FnUIEventRtnFuncs = SaveXml(0)
            'Execute the Task Available in the TaskGroup
            FnExecuteTask()
        Catch
            Throw
        End Try
    End Function

    Public Function FnPageInitFuncs() As String
        Dim SaveXml() As String
        Try
            ' Page initialisation builds the dataset with FnInitDataset rather than
            ' FnAssignToDataset, so no control values are read.
            FnInitDataset()
            FnChangeColValues("evDateTime", FnDateTimeStamp(Global_asax.DateFormat), False)

            SaveXml = objOMan.FnInitPage(objXmlMsg.FuncSetXMLString(ColnEntVar, dsFlds, StrErrMsg), blnAllowOverride)
            objXmlMsg.FuncGetXMLString(SaveXml(1), ColnEntVar, dsFlds, StrRtnErrMsg, StrDetXmlSchema)
            FnPageInitFuncs = SaveXml(0)
            'Execute the Task Available in the TaskGroup
            FnExecuteTask()
        Catch
            Throw
        End Try
    End Function

    Private Function FnSplitTaskGrp(ByVal Value As String, ByVal FnName As String) As String
        'This Function Splits the Task Group String and Fills Them in a Dataset
        Dim i As Integer
        Dim IntTskCount As Integer
        Dim TmpArr() As String
        Try
            ' Each "|"-separated name becomes one task. For example, "Close|Reload" with FnName
            ' "FnExecuteTasks" gives "FnExecuteTasks('Close');FnExecuteTasks('Reload');". A
            ' trailing "|" adds a call with an empty name.
            TmpArr = Split(Value, "|")
            'Cycle into the Split String and Populate the Dataset
            IntTskCount = (TmpArr.Length - 1)
            For i = 0 To IntTskCount
                If FnName <> "" Then
                    ' The function result starts as Nothing, which VB concatenation treats as an
                    ' empty string.
                    FnSplitTaskGrp = FnSplitTaskGrp + FnName + "('" + TmpArr(i) + "');"
                Else
                    'Execute the Client Side Tasks that are available as tasks 
                    'CLose,ReLoad are examples
                    Call FnExeCuteServerTasks(TmpArr(i))
                End If
            Next
        Catch
            Throw
        End Try
    End Function

    Public Function FnExecuteTask(Optional ByVal IsFromPB As Boolean = False) As String
        Dim StrTaskBlock As String
        Try
            'Get The Task name Available 
            ViewState("ScrTaskName") = FnRtnColValue("evTaskName")
            'This function will execute the Client Side tasks  that are available in the DS evTaskName determined after Execution of 
            'Each function above 
            If ViewState("ScrTaskName") <> "" Then
                'Change the Below Function to FnExeCuteClientTasks if Client Side Tasks is to be Executed
                StrTaskBlock = "<SCRIPT language='javascript'>" & FnSplitTaskGrp(ViewState("ScrTaskName"), "FnExecuteTasks") & "</SCRIPT>"
                ' Both keys exist because ASP.NET ignores a second startup script registered with
                ' the same key. A block from a postback goes under "DefaultExecuteTask" so it is
                ' not dropped when "ExecuteTask" was already registered in the same request.
                If IsFromPB = False Then
                    'When executing task from the page onload or click event of unmapped button ,the code will be registered with key as ExecuteTask.Registration of script block with ExecuteTask as key from Page Onload with Redispatch 
                    'also will not cause an issue because script registered with same key will be ignored by ASP.NET framework
                    RegisterStartupScript("ExecuteTask", StrTaskBlock)
                Else
                    RegisterStartupScript("DefaultExecuteTask", StrTaskBlock)
                End If
                'Execute the tasks that are available for Server Side Execution
                Call FnSplitTaskGrp(ViewState("ScrTaskName"), "")
                'Assign the Entity Collection Vatiables to the HDntxt Controls on the Page 
                AsgnEntColintoStorage()
            End If
        Catch
            Throw
        End Try
    End Function

    Public Function FnXMLforCaption() As String
        'This Function Provides a means to determine the committed field values on the page 
        'Also used in hyper-linked pages when the hid form is to be populated based on the source page
        Try
            Dim StrXml As String
            ' Each field appears with a caption equal to its control name, in the order listed.
            StrXml = "<DETAIL>   <Table>   <PageCtlName>BrID</PageCtlName>    <PageCtlCaption>BrID</PageCtlCaption>  </Table>  <Table>    <PageCtlName>AcctID</PageCtlName>    <PageCtlCaption>AcctID</PageCtlCaption>  </Table>  <Table>    <PageCtlName>CusName</PageCtlName>    <PageCtlCaption>CusName</PageCtlCaption>  </Table>  <Table>    <PageCtlName>Mandatedate</PageCtlName>    <PageCtlCaption>Mandatedate</PageCtlCaption>  </Table>  <Table>    <PageCtlName>Sponcode</PageCtlName>    <PageCtlCaption>Sponcode</PageCtlCaption>  </Table> <Table>    <PageCtlName>Utilicode</PageCtlName>    <PageCtlCaption>Utilicode</PageCtlCaption>  </Table>  <Table>    <PageCtlName>Nameofutility</PageCtlName>    <PageCtlCaption>Nameofutility</PageCtlCaption>  </Table>  <Table>    <PageCtlName>Action</PageCtlName>    <PageCtlCaption>Action</PageCtlCaption>  </Table>  <Table>    <PageCtlName>Actype</PageCtlName>    <PageCtlCaption>Actype</PageCtlCaption>  </Table><Table>    <PageCtlName>Debitamt</PageCtlName>    <PageCtlCaption>Debitamt</PageCtlCaption>  </Table><Table>    <PageCtlName>Maxamt</PageCtlName>    <PageCtlCaption>Maxamt</PageCtlCaption>  </Table><Table>    <PageCtlName>Legalacct</PageCtlName>    <PageCtlCaption>Legalacct</PageCtlCaption>  </Table><Table>    <PageCtlName>Micr</PageCtlName>    <PageCtlCaption>Micr</PageCtlCaption>  </Table> <Table>    <PageCtlName>Nbank</PageCtlName>    <PageCtlCaption>Nbank</PageCtlCaption>  </Table>  <Table>    <PageCtlName>Frequency</PageCtlName>    <PageCtlCaption>Frequency</PageCtlCaption>  </Table> <Table>    <PageCtlName>Startdate</PageCtlName>    <PageCtlCaption>Startdate</PageCtlCaption>  </Table><Table>    <PageCtlName>endate</PageCtlName>    <PageCtlCaption>endate</PageCtlCaption>  </Table><Table>    <PageCtlName>Cusinfo</PageCtlName>    <PageCtlCaption>Cusinfo</PageCtlCaption>  </Table><Table>    <PageCtlName>Telephone</PageCtlName>    <PageCtlCaption>Telephone</PageCtlCaption>  </Table> <Table>    <PageCtlName>Mobileno</PageCtlName>    <PageCtlCaption>Mobileno</PageCtlCaption>  </Table> <Table>    <PageCtlName>Emailid</PageCtlName>    <PageCtlCaption>Emailid</PageCtlCaption>  </Table> <Table>    <PageCtlName>Imagename</PageCtlName>    <PageCtlCaption>Imagename</PageCtlCaption>  </Table><Table>    <PageCtlName>Strday</PageCtlName>    <PageCtlCaption>Strday</PageCtlCaption>  </Table><Table>    <PageCtlName>Strmonth</PageCtlName>    <PageCtlCaption>Strmonth</PageCtlCaption>  </Table><Table>    <PageCtlName>Stryear</PageCtlName>    <PageCtlCaption>Stryear</PageCtlCaption>  </Table><Table>    <PageCtlName>Endday</PageCtlName>    <PageCtlCaption>Endday</PageCtlCaption>  </Table><Table>    <PageCtlName>Endmonth</PageCtlName>    <PageCtlCaption>Endmonth</PageCtlCaption>  </Table><Table>    <PageCtlName>Endyear</PageCtlName>    <PageCtlCaption>Endyear</PageCtlCaption>  </Table><Table>    <PageCtlName>Cycle</PageCtlName>    <PageCtlCaption>Cycle</PageCtlCaption>  </Table></DETAIL>"
            Return StrXml
        Catch
            Throw
        End Try
    End Function

    Private Function FnExeCuteServerTasks(ByVal TaskName As String)
        'This Function should be used to Execute Tasks at the Server Side .There will not be any 
        'Redirects to Client side dueing execution of tasks 
    End Function

    Protected Sub TXTUtility_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles TXTUtility.TextChanged

    End Sub

End Class
