Imports System.Data
Imports System.Data.SqlClient
Imports System.Xml
Imports System.Configuration.ConfigurationManager
Imports System.Web.UI
Imports System.Web.UI.WebControls
Imports System.Web.UI.HtmlControls
Imports WELNONOFRW.FRW
Imports System.Web
Imports System.Web.HttpRequest
Imports System.Web.HttpServerUtility
Imports DAL_CustInfo
Imports System.Web.Services
Imports System
Imports WELNONOFRW
Imports Microsoft.VisualBasic

Public Partial Class UL_DirectorDetail_Add
    Inherits System.Web.UI.Page

#Region "Button Click Action Processing"

    Private Sub ProcGetDraftAction()
        Try
            'Call the Action in DAL
            Dim Action As Object
            Action = FnGetDraftValues()
            'If there is an ERROR
            If Action <> "-1" Then
                FnShowMsgPage(ToolTxt.Value.Trim, False)
                Exit Sub
            End If

            'Retrieve the DataSet required for the Screen Contents. 
            'The Column Values are fetched from the Dictionary (ColumnValues)
            FnRetriveFromDs()

            'Clear the Developer Controls
            ViewState("ClrKeyFlds") = False
            ViewState("ClrNonKeyFlds") = False

            'Show the Non KeyFIelds Row
            FnShowNonKeyFlds(True, True)

            'Enable the Normal Action Button Functions
            FnEnableBtnCtls(True)

        Catch
            ' A bare Throw rethrows the same exception with its original stack trace, so this
            ' Catch adds nothing to the error.
            Throw
        End Try
    End Sub
    ''' <summary>
    ''' Differs from ProcGetDraftAction in that key and sub-key controls are also disabled after
    ''' loading unauthorised records.
    ''' </summary>
    Private Sub ProcGetUnauthorised()
        Try
            'Call the Action in DAL
            Dim Action As Object
            Action = FnGetUnauthorised()
            'If there is an ERROR
            If Action <> "-1" Then
                FnShowMsgPage(ToolTxt.Value.Trim, False)
                Exit Sub
            End If

            'Retrieve the DataSet required for the Screen Contents. 
            'The Column Values are fetched from the Dictionary (ColumnValues)
            FnRetriveFromDs()

            'Clear the Developer Controls
            ViewState("ClrKeyFlds") = False
            ViewState("ClrNonKeyFlds") = False

            'Show the Non KeyFIelds Row
            FnShowNonKeyFlds(False, False)
            FnEnableKeyCtls(False)
            FnEnableSubKeyCtls(False)
            FnEnableBtnCtls(True)
        Catch
            Throw
        End Try
    End Sub

    ''' <summary>
    ''' Approve, reject and confirm all save through FnSaveValues, then set both clear flags so the
    ''' next Clear empties key and non-key fields.
    ''' </summary>
    Private Sub ProcApprovalAction()
        Try
            'Call the Action in DAL
            Dim Action As Object = FnSaveValues()
            'If there is an ERROR
            If Action <> "-1" Then
                FnShowMsgPage(ToolTxt.Value.Trim, False)
                Exit Sub
            End If

            'Retrieve the DataSet required for the Screen Contents. 
            'The Column Values are fetched from the Dictionary (ColumnValues)
            FnRetriveFromDs()

            'Clear the Developer Controls
            ViewState("ClrKeyFlds") = True
            ViewState("ClrNonKeyFlds") = True
            ' "-1" here marks the action as successful for the message page.
            HdnErrMsgTxt.Value = "-1"
            FnShowMsgPage("N", True)

        Catch
            Throw
        End Try
    End Sub

    Private Sub ProcRejectAction()
        Try
            'Call the Action in DAL
            Dim Action As Object = FnSaveValues()
            'If there is an ERROR
            If Action <> "-1" Then
                FnShowMsgPage(ToolTxt.Value.Trim, False)
                Exit Sub
            End If

            'Retrieve the DataSet required for the Screen Contents. 
            'The Column Values are fetched from the Dictionary (ColumnValues)
            FnRetriveFromDs()

            'Clear the Developer Controls
            ViewState("ClrKeyFlds") = True
            ViewState("ClrNonKeyFlds") = True
            HdnErrMsgTxt.Value = "-1"
            FnShowMsgPage("N", True)

        Catch
            Throw
        End Try
    End Sub

    Private Sub ProcConfirmAction()
        Try
            'Call the Action in DAL
            Dim Action As Object = FnSaveValues()
            'If there is an ERROR
            If Action <> "-1" Then
                FnShowMsgPage(ToolTxt.Value.Trim, False)
                Exit Sub
            End If

            'Retrieve the DataSet required for the Screen Contents. 
            'The Column Values are fetched from the Dictionary (ColumnValues)
            FnRetriveFromDs()

            'Clear the Developer Controls
            ViewState("ClrKeyFlds") = True
            ViewState("ClrNonKeyFlds") = True
            HdnErrMsgTxt.Value = "-1"
            FnShowMsgPage("N", True)

        Catch
            Throw
        End Try
    End Sub

    Private Sub ProcExecuteAction()
        Try
            'Call the Action in DAL
            Dim Action As Object = FnExecuteValues()
            'If there is an ERROR
            If Action <> "-1" Then
                FnShowMsgPage(ToolTxt.Value.Trim, False)
                Exit Sub
            End If

            ' Unlike approve or delete, execute neither reloads the dataset nor changes the clear
            ' flags, and it reports with message type "E".
            HdnErrMsgTxt.Value = "-1"
            FnShowMsgPage("E", True)

        Catch
            Throw
        End Try
    End Sub

    Private Sub ProcDeleteAction()
        Try
            'Call the Action in DAL
            Dim Action As Object = FnDeleteValues()
            'If there is an ERROR
            If Action <> "-1" Then
                FnShowMsgPage(ToolTxt.Value.Trim, False)
                Exit Sub
            End If

            'Retrieve the DataSet required for the Screen Contents. 
            'The Column Values are fetched from the Dictionary (ColumnValues)
            FnRetriveFromDs()

            ' Delete leaves ClrKeyFlds and ClrNonKeyFlds as they were before the delete.
            HdnErrMsgTxt.Value = "-1"
            FnShowMsgPage("N", True)

        Catch
            Throw
        End Try
    End Sub

    Private Sub ProcCancelAction()
        Try
            'Clear the Form Controls
            If IsChildPage = False Then
                FnClearParentFrmCtls()
                FnClearParentFrmKeyCtls()
            End If

            'Initialise the Screen Contents
            sbRecStatus.InnerText = ""
            sbRecModifiedStatus.InnerText = ""
            sbModifiedBy.InnerText = ""
            sbModifiedDate.InnerText = ""

            'Add Elements to the Node of the Screen Contents
            FnChangeColValues("evRecStatus", "", False)
            FnChangeColValues("evRecModifiedStatus", "", False)
            FnChangeColValues("evModifiedBy", "", False)
            FnChangeColValues("evModifiedDate", "", False)

            Xml2.Visible = False 'Hide Hidden Fields XML

            'Clear the Developer Controls
            ViewState("ClrKeyFlds") = True
            ViewState("ClrNonKeyFlds") = True

            'Clear the Focus Control Name stored during ROWLOOP
            ViewState("FocusToCtrl") = Nothing

            'Clear the Session Action Value,Child Page Toolbar Action
            Session(FnRetPageHdnVal(HdnPageQryStrVal.Value, 2) & "PrntTlBarAXN") = Nothing

            ViewState("OMTaskGroup") = ViewState("DefaultOMTask")
            ' Under late binding an empty string compares equal to Nothing, so an empty default
            ' task registers no script. IsFromPB = True registers it under "DefaultOMTask", apart
            ' from the "OMTask" key.
            If ViewState("OMTaskGroup") <> Nothing Then ProcRegStartOMTask(ViewState("OMTaskGroup"), True) 'Run the Start OM Task
            FnChangeColValues("evTaskName", "", False) 'Clear the Task Name Value stored

            'Reset the Screen Contents
            FnClearCtls()
            FnClearDataset()

            'Reset Key Controls
            FnClearKeyCtls()

            'Reset NonKey Controls 
            FnShowNonKeyFlds(False, True)

        Catch
            Throw
        End Try
    End Sub

    Private Sub ProcClearAction()
        Try
            'Check the Structure and then Clear the Values
            If ViewState("ClrKeyFlds") = True Then
                FnClearKeyCtls()
                If IsChildPage = False Then FnClearParentFrmKeyCtls()
                'set focus to first control
                If IsStartupScriptRegistered("focus") = False Then ' 06-03-2008
                    FnFocusToFirstKCtl()
                End If
            End If
            'Check the Values and then Clear the Values

            If ViewState("ClrNonKeyFlds") = True Then
                FnClearCtls()
                If IsChildPage = False Then FnClearParentFrmCtls()
                'set focus to first non key control
                If IsStartupScriptRegistered("focus") = False Then ' 06-03-2008
                    FnFocusToFirstCtl()
                End If
            End If

            'Clear the DataSet
            FnClearDataset()


        Catch
            Throw
        End Try
    End Sub

    Private Sub ProcEditAction()
        Try
            'Call the Action in DAL
            Dim Action As Object = FnRetValues()
            'If there is an ERROR
            If Action <> "-1" Then
                FnShowMsgPage(ToolTxt.Value.Trim, False)
                Exit Sub
            End If

            'If RecModifiedStatus is "Y" then 
            'set HdnDynTlBrChange to D , Y indicating delete toolbar need to be changed 
            If FnRtnColValue("evRecModifiedStatus") = "Y" Then
                ' For example, a ToolTxt of "E" gives "E#D|Y".
                HdnDynTlBrChange.Value = ToolTxt.Value & "#D|Y"
            End If

            'Retrieve the DataSet required for the Screen Contents. 
            'The Column Values are fetched from the Dictionary (ColumnValues)
            FnRetriveFromDs()

            'Clear the Developer Controls
            ViewState("ClrKeyFlds") = False
            ViewState("ClrNonKeyFlds") = False

            'Show the Non KeyFIelds Row
            FnShowNonKeyFlds(True, True)

            'Enable the Normal Action Button Functions
            FnEnableBtnCtls(True)

        Catch
            Throw
        End Try
    End Sub

    Private Sub ProcAddAction()
        Try
            'Call the Action in DAL
            Dim Action As Object = FnRetValues()
            'If there is an ERROR
            If Action <> "-1" Then
                FnShowMsgPage(ToolTxt.Value.Trim, False)
                Exit Sub
            End If
            ' Controls are cleared before FnRetriveFromDs so the add starts from empty fields.
            If IsChildPage = False Then FnClearParentFrmCtls()
            FnClearCtls()

            'Retrieve the DataSet required for the Screen Contents. 
            'The Column Values are fetched from the Dictionary (ColumnValues)
            FnRetriveFromDs()

            'Clear the Developer Controls
            ViewState("ClrKeyFlds") = False
            ViewState("ClrNonKeyFlds") = True

            'Show the Non KeyFIelds Row
            FnShowNonKeyFlds(True, True)

            'Enable the Normal Action Button Functions
            FnEnableBtnCtls(True)

        Catch
            Throw
        End Try
    End Sub

    Private Sub ProcMainPgOpenAction()
        Try
            'Processing Enter Execute Query from Main Page

            Dim StrMenuId As String = FnRetPageHdnVal(HdnPageQryStrVal.Value, 1)
            Dim StrScreenId As String = FnRetPageHdnVal(HdnPageQryStrVal.Value, 2)
            Dim StrMPT As String = FnRetPageHdnVal(HdnPageQryStrVal.Value, 3)
            Dim StrAcr As String = FnRetPageHdnVal(HdnPageQryStrVal.Value, 4)

            ' ****** Call ENTER Function Starts Here ***********************
            Dim Action As Object
            Action = FnRetValues()
            If Action <> "-1" Then
                FnShowMsgPage(ToolTxt.Value.Trim, False)
                ' DoLdCMenu is "N" when the lookup fails and "Y" only after a successful one.
                ViewState("DoLdCMenu") = "N"
                Exit Sub
            End If

            ' Column values and screen fields are stored before the redirect so the opened page
            ' can read them.
            AsgnEntColintoStorage()
            AsgnDsfldsintoSession()

            ' ****** Call ENTER Function Ends Here *************************

            ViewState("DoLdCMenu") = "Y"

            ' CHILD=YES is only added for child pages, so the opened page keeps the same child
            ' mode.
            If IsChildPage = True Then
                ' Passing False does not end the response, so no ThreadAbortException is raised
                ' and the code after this line still runs.
                Response.Redirect(StrOpenPageName & _
                                  "?ACR=" & StrAcr & "&MID=" & StrMenuId & "&SCR=" & StrScreenId & _
                                  "&MPT=" & StrMPT & "&CHILD=" & "YES", _
                                  False)
            Else
                Response.Redirect(StrOpenPageName & _
                                  "?ACR=" & StrAcr & "&MID=" & StrMenuId & "&SCR=" & StrScreenId & _
                                  "&MPT=" & StrMPT, _
                                  False)
            End If

        Catch
            Throw
        End Try
    End Sub

    Private Sub ProcViewPgOpenAction()
        Try
            ' ToolTxt is set to "V" first so the calls below see view mode.
            ToolTxt.Value = "V"

            'Changes the Control Toolbar according to Parent Page Toolbar behaviour
            FnChangeToPreTBAction()

            'Retrieve the DataSet required for the Screen Contents. 
            'The Column Values are fetched from the Dictionary (ColumnValues)
            FnRetriveFromDs()

            'Clear the Developer Controls
            ViewState("ClrKeyFlds") = False
            ViewState("ClrNonKeyFlds") = False

            'Show the Non KeyFIelds Row
            FnShowNonKeyFlds(True, False)

            'Disable the NonKey Controls
            FnEnableCtls(False)
            FnEnableSubCtls(False)

            'Enable the Normal Action Button Functions
            FnEnableBtnCtls(True)

        Catch
            Throw
        End Try
    End Sub

#End Region

#Region "Private Function"

    Private Sub FnChangeToPreTBAction()
        Try
            'Changes the Toolbar Appropriately for Child Page
            Dim strToolBarAction As String
            Dim strJScript As String
            ' ScrType in ViewState takes precedence; an empty value counts as Nothing and falls
            ' through to the child-page check, which gives "Y", otherwise "N".
            If ViewState("ScrType") <> Nothing Then
                strToolBarAction = ViewState("ScrType")
            ElseIf blnHasChildPage = True Then
                strToolBarAction = "Y"
            Else
                strToolBarAction = "N"
            End If
            ' The trimmed value goes both into HdnScrType and into the script, so both carry the
            ' same toolbar type.
            HdnScrType.Value = Trim(strToolBarAction)

            ' The script calls objTB, so that object must already exist on the client page when
            ' startup scripts run.
            strJScript = "<SCRIPT language='javascript'>" & _
                          "objTB.Build('" & Trim(strToolBarAction) & "');" & _
                          "objTB.fnChangeTBBtn('" & Trim(strToolBarAction) & "');" & _
                        "</SCRIPT>"

            ' Add the Javascript to the Calling Page
            RegisterStartupScript("ChangeToPreTBAction", strJScript)
        Catch
            Throw
        End Try
    End Sub

    ''' <summary>
    ''' ctrl must be the client ID of a rendered element; the script skips it if the element is
    ''' disabled.
    ''' </summary>
    Private Sub SetFocus(ByVal ctrl As String)
        Dim StrFocusScript As String
        Try
            'Does a runtime focus to the control passed to it
            StrFocusScript = "<SCRIPT language='javascript'>" & _
                             "if (document.getElementById('" & ctrl & "').disabled == false){document.getElementById('" & ctrl & "').focus()};" & _
                             "</SCRIPT>"
            RegisterStartupScript("focus", StrFocusScript)
        Catch
            Throw
        End Try
    End Sub

    ''' <summary>
    ''' strTaskGroup is raw JavaScript and is wrapped in script tags as it stands.
    ''' </summary>
    Private Sub ProcRegStartOMTask(ByVal strTaskGroup As String, Optional ByVal IsFromPB As Boolean = False)
        Try
            'Creates and Registers Custom Javascript
            Dim StrScript As String = "<SCRIPT language='javascript'>" & strTaskGroup & "</SCRIPT>"
            ' The two keys let a task script and the default task script both be registered in one
            ' request.
            If Not IsFromPB Then
                'Add the Javascript to the Calling Page
                RegisterStartupScript("OMTask", StrScript)
            Else
                RegisterStartupScript("DefaultOMTask", StrScript)
            End If


        Catch
            Throw
        End Try
    End Sub

    ''' <summary>
    ''' Rows are kept and only their settings are blanked. The TBLOMTASK table must exist; with zero
    ''' rows nothing changes.
    ''' </summary>
    Private Sub ProcClearOMTaskDS(ByRef dsFlds As DataSet)
        Try
            'Clears the DataSet
            Dim iRow As Integer
            For iRow = 0 To dsFlds.Tables("TBLOMTASK").Rows.Count - 1
                With dsFlds.Tables("TBLOMTASK").Rows(iRow)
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

    Private Sub ProcAsgnCaptn(ByRef xmlDoc As XmlDocument, ByVal DView As System.Data.DataView)
        Try
            Dim iRow As Integer
            Dim ctlNode As XmlNodeList
            Dim RefNode As XmlNode
            Dim XPath As String
            Dim Prefix As String = FnRetPageHdnVal(HdnPageQryStrVal.Value, 1)

            For iRow = 0 To DView.Count - 1
                'Retrieve the Control ID
                'Make the XPath Query
                XPath = "DETAIL/Table[PageCtlName='" & Mid(DView(iRow)("Name"), Prefix.Length() + 2) & "']/PageCtlName"
                RefNode = xmlDoc.SelectSingleNode(XPath)
                If IsNothing(RefNode) = False Then
                    ctlNode = RefNode.ParentNode.SelectNodes("PageCtlCaption")
                    ' Only the first PageCtlCaption under the matched node is replaced; nodes
                    ' without one are left unchanged.
                    If ctlNode.Count > 0 Then
                        ctlNode.Item(0).InnerText = DView(iRow)("Value")
                    End If
                End If
            Next
        Catch
            Throw
        End Try
    End Sub

    Private Sub ProcAsgnValToCaptn(ByRef xmlDoc As XmlDocument)
        Try


            'Procedure is used to Assign Values to Caption
            Dim StrScreenId As String = FnRetPageHdnVal(HdnPageQryStrVal.Value, 1)
            LTXTPGCaption.Text = FnAsgnCaptn(xmlDoc, "Director Detail", "PGCaption", objTdll.FNReadResource(StrScreenId & "_PGCaption", strlang, "CAPTION"))
            LTXTBrID.Text = FnAsgnCaptn(xmlDoc, "Branch ID", "BrID", objTdll.FNReadResource(StrScreenId & "_BrID", strlang, "CAPTION"))
            LTXTDirReln.Text = FnAsgnCaptn(xmlDoc, "Director Relation", "DirReln", objTdll.FNReadResource(StrScreenId & "_DirReln", strlang, "CAPTION"))
            LCHKExist.Text = FnAsgnCaptn(xmlDoc, "DirectorID Exist", "Exist", objTdll.FNReadResource(StrScreenId & "_Exist", strlang, "CAPTION"))
            LTXTDirectorID.Text = FnAsgnCaptn(xmlDoc, "Director ID", "DirectorID", objTdll.FNReadResource(StrScreenId & "_DirectorID", strlang, "CAPTION"))
            LTXTDirLName.Text = FnAsgnCaptn(xmlDoc, "Director Name", "DirLName", objTdll.FNReadResource(StrScreenId & "_DirLName", strlang, "CAPTION"))
            ' DirCustID and CusID share the default caption "Customer/Folio NO" but read separate
            ' resource keys.
            LTXTDirCustID.Text = FnAsgnCaptn(xmlDoc, "Customer/Folio NO", "DirCustID", objTdll.FNReadResource(StrScreenId & "_DirCustID", strlang, "CAPTION"))
            LADDADDRESS.Text = FnAsgnCaptn(xmlDoc, "Address", "ADDRESS", objTdll.FNReadResource(StrScreenId & "_ADDRESS", strlang, "CAPTION"))
            LTTNCurrentWorth.Text = FnAsgnCaptn(xmlDoc, "Current Worth", "CurrentWorth", objTdll.FNReadResource(StrScreenId & "_CurrentWorth", strlang, "CAPTION"))
            LTTDDateofvalue_TEXT.Text = FnAsgnCaptn(xmlDoc, "Date of value", "Dateofvalue", objTdll.FNReadResource(StrScreenId & "_Dateofvalue", strlang, "CAPTION"))
            LTXTCusID.Text = FnAsgnCaptn(xmlDoc, "Customer/Folio NO", "CusID", objTdll.FNReadResource(StrScreenId & "_CusID", strlang, "CAPTION"))

        Catch
            Throw
        End Try
        
    End Sub

#End Region

#Region "Shared Functions"
    ''' <summary>
    ''' Handles only the G (drafts), H (history) and U (unauthorised) actions; any other ToolTxt
    ''' value does nothing.
    ''' </summary>
    Private Function FnGHUToolBarAction(ByVal Action As String, Optional ByVal blnFrmShowMsg As Boolean = False)
        Try
            Dim StrMenuId As String = FnRetPageHdnVal(HdnPageQryStrVal.Value, 1)
            Dim StrScreenId As String = FnRetPageHdnVal(HdnPageQryStrVal.Value, 2)
            Dim StrMPT As String = FnRetPageHdnVal(HdnPageQryStrVal.Value, 3)
            Dim StrAcr As String = FnRetPageHdnVal(HdnPageQryStrVal.Value, 4)

            '***** For G H U Toolbar action Starts here **************
            If ToolTxt.Value.Trim = "G" Then
                ' The audit entry is written only when not called from the message page, with
                ' field 1 of HdnPageQryStrVal and today's date in Global_asax.DateFormat.
                If Not blnFrmShowMsg Then
                    objAudTrl.FnCallFrmUIInsertAudit(Session("UNQID"), "Screen", Session("evUsrId"), FnRetPageHdnVal(HdnPageQryStrVal.Value, 1), Format(Now.Date, Global_asax.DateFormat), "GetDraft")
                End If
                ' From the view page ("V") the action is marked in session and the add page is
                ' opened; elsewhere the action runs in place on this page.
                If FnRtnColValue("evOprtnTag") = "V" Then
                    ' Session.Add replaces any earlier value under this key.
                    Session.Add(StrScreenId + "CALLED", "G")
                    FnChangeColValues("evOprtnTag", "G", False)


                    ' State is stored before the redirect so the add page can restore it.
                    AsgnEntColintoStorage()
                    AsgnDsfldsintoSession()

                    If IsChildPage = True Then
                        Response.Redirect(StrAddPageName & _
                                       "?ACR=" & StrAcr & "&MID=" & StrMenuId & "&SCR=" & StrScreenId & _
                                       "&MPT=" & StrMPT & "&CHILD=" & "YES", _
                                       False)
                    Else
                        Response.Redirect(StrAddPageName & _
                                       "?ACR=" & StrAcr & "&MID=" & StrMenuId & "&SCR=" & StrScreenId & _
                                       "&MPT=" & StrMPT, _
                                        False)
                    End If

                Else
                    FnChangeColValues("evOprtnTag", "G", False)
                    ' The action runs first and its results are then saved to storage and session.
                    ProcGetDraftAction()
                    AsgnEntColintoStorage()
                    AsgnDsfldsintoSession()
                End If

                '***** For G H U Toolbar action Ends here ****************

                '***** For H H U Toolbar action Starts here **************
            ElseIf ToolTxt.Value.Trim = "H" Then
                ' Same rules as the G branch, with the "History" audit entry and
                ' ProcGetHistoryAction.
                If Not blnFrmShowMsg Then
                    objAudTrl.FnCallFrmUIInsertAudit(Session("UNQID"), "Screen", Session("evUsrId"), FnRetPageHdnVal(HdnPageQryStrVal.Value, 1), Format(Now.Date, Global_asax.DateFormat), "History")
                End If
                If FnRtnColValue("evOprtnTag") = "V" Then
                    Session.Add(StrScreenId + "CALLED", "H")
                    FnChangeColValues("evOprtnTag", "H", False)

                    AsgnEntColintoStorage()
                    AsgnDsfldsintoSession()

                    If IsChildPage = True Then
                        Response.Redirect(StrAddPageName & _
                                       "?ACR=" & StrAcr & "&MID=" & StrMenuId & "&SCR=" & StrScreenId & _
                                       "&MPT=" & StrMPT & "&CHILD=" & "YES", _
                                       False)
                    Else
                        Response.Redirect(StrAddPageName & _
                                       "?ACR=" & StrAcr & "&MID=" & StrMenuId & "&SCR=" & StrScreenId & _
                                       "&MPT=" & StrMPT, _
                                       False)
                    End If
                Else
                    FnChangeColValues("evOprtnTag", "H", False)
                    ProcGetHistoryAction()
                    AsgnEntColintoStorage()
                    AsgnDsfldsintoSession()
                End If

                '***** For HH U  Toolbar action Ends here ****************

                '***** For U H U Toolbar action Starts here **************
            ElseIf ToolTxt.Value.Trim = "U" Then
                ' Same rules as the G branch, with the "GetUnauthorised" audit entry and
                ' ProcGetUnauthorised.
                If Not blnFrmShowMsg Then
                    objAudTrl.FnCallFrmUIInsertAudit(Session("UNQID"), "Screen", Session("evUsrId"), FnRetPageHdnVal(HdnPageQryStrVal.Value, 1), Format(Now.Date, Global_asax.DateFormat), "GetUnauthorised")
                End If
                If FnRtnColValue("evOprtnTag") = "V" Then
                    Session.Add(StrScreenId + "CALLED", "U")
                    FnChangeColValues("evOprtnTag", "U", False)
                    AsgnEntColintoStorage()
                    AsgnDsfldsintoSession()

                    If IsChildPage = True Then
                        Response.Redirect(StrAddPageName & _
                                       "?ACR=" & StrAcr & "&MID=" & StrMenuId & "&SCR=" & StrScreenId & _
                                       "&MPT=" & StrMPT & "&CHILD=" & "YES", _
                                       False)
                    Else
                        Response.Redirect(StrAddPageName & _
                                       "?ACR=" & StrAcr & "&MID=" & StrMenuId & "&SCR=" & StrScreenId & _
                                       "&MPT=" & StrMPT, _
                                       False)
                    End If
                Else

                    FnChangeColValues("evOprtnTag", "U", False)
                    ProcGetUnauthorised()
                    AsgnEntColintoStorage()
                    AsgnDsfldsintoSession()
                End If

                '***** For UH U Toolbar action Ends here ****************
            End If
        Catch
            Throw
        End Try
    End Function

#End Region

End Class
