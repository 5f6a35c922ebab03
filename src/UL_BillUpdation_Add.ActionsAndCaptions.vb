Imports System.Data
Imports System.Xml
Imports System.Web
Imports OM_CustInfo
Imports TTDateWeb.Components
Imports TTtext.Verify
Imports TTDataAccess.SqlOperations
Imports System.Data.OleDb
Imports DAL_CustInfo.method
Imports System.Web.UI.Page
Partial Public Class UL_BillUpdation_Add
    Inherits System.Web.UI.Page


#Region "Process Action Methods"

    Private Sub ProcDraftAction()
        '*** Called from Draft Case
        Try
            ' FnSaveValues returns "-1" on success. Any other value is a failure, and the toolbar
            ' text is reused as the message key. Every Fn* call tested against "-1" below follows
            ' this rule.
            If (FnSaveValues() <> "-1") Then
                '*** Data Validation Failed
                FnShowMsgPage(ToolTxt.Value.Trim, False)
            Else
                FnRetriveFromDs()
                ' The current toolbar action is prepended with a "#" separator, so the history
                ' grows each postback. For example, "F" with an existing "V#" gives "F#V#".
                HdnDynTlBrChange.Value = ToolTxt.Value & "#" & HdnDynTlBrChange.Value
                ' Both flags true makes ProcClearAction wipe key and non-key controls after a
                ' successful save.
                ViewState("ClrKeyFlds") = True
                ViewState("ClrNonKeyFlds") = True
                ' "-1" in HdnErrMsgTxt marks the outcome as success before the message page is
                ' shown.
                HdnErrMsgTxt.Value = "-1"
                FnShowMsgPage("F", True)
            End If
        Catch
            Throw
        End Try
    End Sub

    Private Sub ProcGetHistoryAction()
        '*** Called from Get History Case
        Try
            If (FnGetHistoryValues() <> "-1") Then
                '*** Fields Validation Failed
                FnShowMsgPage(ToolTxt.Value.Trim, False)
            Else
                '*** Retive the Values from Dataset if validation success
                FnRetriveFromDs()
                '*** DynTlBrChange is used to retain the value of current toolbar item
                HdnDynTlBrChange.Value = ToolTxt.Value & "#" & HdnDynTlBrChange.Value
                '*** Clear the existing control values except Key fields
                ViewState("ClrKeyFlds") = False
                ' Both flags false makes ProcClearAction keep the shown history values and keys.
                ViewState("ClrNonKeyFlds") = False
                '*** Show the History values into respective controls
                FnShowNonKeyFlds(False, True)
                FnEnableBtnCtls(True)
                '*** Finally, Focus the first field of the page
                SetFocus("txtGetIt")
            End If
        Catch
            Throw
        End Try
    End Sub

    Private Sub ProcGetDraftAction()
        '*** Called from Get Draft Case
        Try
            If (FnGetDraftValues() <> "-1") Then
                '*** Fields Validation Failed
                FnShowMsgPage(ToolTxt.Value.Trim, False)
            Else
                '*** Retive the Values from Dataset if validation success
                FnRetriveFromDs()
                '*** DynTlBrChange is used to retain the value of current toolbar item
                HdnDynTlBrChange.Value = ToolTxt.Value & "#" & HdnDynTlBrChange.Value
                '*** Clear the existing control values except Key fields
                ViewState("ClrKeyFlds") = False
                ViewState("ClrNonKeyFlds") = False
                '*** Show the DRAFT values into respective controls
                FnShowNonKeyFlds(True, True)
                '*** Enable the control based on the value defined at Page Control Level
                FnEnableBtnCtls(True)
            End If
        Catch
            Throw
        End Try
    End Sub

    Private Sub ProcGetUnauthorised()
        '*** Called from Get Unauthorised Case
        Try
            If (FnGetUnauthorised() <> "-1") Then
                '*** Fields Validation Failed
                FnShowMsgPage(ToolTxt.Value.Trim, False)
            Else

                '*** Retive the Values from Dataset if validation success
                FnRetriveFromDs()
                '*** DynTlBrChange is used to retain the value of current toolbar item
                HdnDynTlBrChange.Value = ToolTxt.Value & "#" & HdnDynTlBrChange.Value
                '*** Clear the existing control values except Key fields
                ViewState("ClrKeyFlds") = False
                ViewState("ClrNonKeyFlds") = False
                '*** Show the Unauthorised values into respective controls
                FnShowNonKeyFlds(False, False)
                ' Unauthorised records are shown with key and sub-key controls disabled, so the
                ' keys cannot be changed while viewing them.
                FnEnableKeyCtls(False)
                FnEnableSubKeyCtls(False)
                FnEnableBtnCtls(True)
                '*** Finally, Focus the first field of the page
                SetFocus("txtGetIt")

            End If
        Catch
            Throw
        End Try
    End Sub

    Private Sub ProcApprovalAction()
        '**** Called from Approval Case
        Try
            If (FnSaveValues() <> "-1") Then
                '*** Data Validation Failed
                FnShowMsgPage(ToolTxt.Value.Trim, False)
            Else
                FnRetriveFromDs()
                HdnDynTlBrChange.Value = ToolTxt.Value & "#" & HdnDynTlBrChange.Value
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
        '*** Called from Reject Case
        Try
            If (FnSaveValues() <> "-1") Then
                '*** Data Validation Failed
                FnShowMsgPage(ToolTxt.Value.Trim, False)
            Else
                FnRetriveFromDs()
                HdnDynTlBrChange.Value = ToolTxt.Value & "#" & HdnDynTlBrChange.Value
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
        '*** Called from Confirm Case
        Try
            If (FnSaveValues() <> "-1") Then
                '*** Data Validation Failed
                FnShowMsgPage(ToolTxt.Value.Trim, False)
            Else
                FnRetriveFromDs()
                HdnDynTlBrChange.Value = ToolTxt.Value & "#" & HdnDynTlBrChange.Value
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
        '*** Called from Exrcute Case
        Try
            ' Execute neither reloads the dataset nor records the toolbar step. Only the outcome
            ' code is set.
            If (FnExecuteValues() <> "-1") Then
                '*** Fields Validation Failed
                FnShowMsgPage(ToolTxt.Value.Trim, False)
            Else
                HdnErrMsgTxt.Value = "-1"
                FnShowMsgPage("E", True)
            End If

        Catch
            Throw
        End Try
    End Sub

    Private Sub ProcPrintAction()
        Try
            If FnPrintValues() <> "-1" Then
                '*** Validation Failed
                FnShowMsgPage(ToolTxt.Value.Trim, False)
            Else
                ' This needs TBLCONTROLDEF to hold at least one row. Only the first row's URL is
                ' used.
                With dsFlds.Tables("TBLCONTROLDEF").Rows(0)
                    ProcGenerateRpt(CStr(.Item("URL")))
                End With
                '*** Focusing Starting control of the page
                FnFocusToFirstCtl()
            End If
        Catch
            Throw
        End Try
    End Sub

    Private Sub ProcDeleteAction()
        Try
            If (FnDeleteValues() <> "-1") Then
                '*** Data Validation Failed
                FnShowMsgPage(ToolTxt.Value.Trim, False)
            Else
                ' Delete leaves ClrKeyFlds and ClrNonKeyFlds untouched, so the next clear follows
                ' whatever the previous action set.
                FnRetriveFromDs()
                HdnDynTlBrChange.Value = ToolTxt.Value & "#" & HdnDynTlBrChange.Value
                HdnErrMsgTxt.Value = "-1"
                FnShowMsgPage("D", True)
            End If
        Catch Ex As Exception
            Throw
        End Try
    End Sub

    Private Sub ProcCancelAction()
        '*** Called from Cancel Case
        Try
            ' Parent-frame controls belong to the parent page, so a child page never clears them.
            If Not IsChildPage Then
                '*** Clear the Parent Controls first
                FnClearParentFrmCtls()
                FnClearParentFrmKeyCtls()
            End If

            ' The status bar cells and their column values are emptied together, so the two do not
            ' disagree after cancel.
            sbRecStatus.InnerText = ""
            sbRecModifiedStatus.InnerText = ""
            sbModifiedBy.InnerText = ""
            sbModifiedDate.InnerText = ""
            FnChangeColValues("evRecStatus", "", False)
            FnChangeColValues("evRecModifiedStatus", "", False)
            FnChangeColValues("evModifiedBy", "", False)
            FnChangeColValues("evModifiedDate", "", False)
            Xml2.Visible = False

            '*** Cancel all existing modifications
            ViewState("ClrKeyFlds") = True
            ViewState("ClrNonKeyFlds") = True
            '*** Variables for OM Usage
            ViewState("FocusToCtrl") = Nothing
            '*** Remove the ParentToolBarAXN after if it is executed
            Session(FnRetPageHdnVal(HdnPageQryStrVal.Value, 2) & "PrntTlBarAXN") = Nothing

            ViewState("OMTaskGroup") = Nothing
            FnChangeColValues("evTaskName", "", False)

            ' Order: non-key controls and the dataset are cleared first, then the keys, and only
            ' then are empty non-key fields shown.
            FnClearCtls()
            FnClearDataset()
            '*** While cancle, key values should also be cleared
            FnClearKeyCtls()

            FnShowNonKeyFlds(False, True)
        Catch
            Throw
        End Try
    End Sub

    Private Sub ProcClearAction()
        '*** Called from Clear Action
        Try
            ' These flags are set by the preceding action. Nothing is cleared unless a flag is
            ' explicitly True.
            If ViewState("ClrKeyFlds") = True Then
                FnClearKeyCtls()
                If Not IsChildPage Then
                    FnClearParentFrmKeyCtls()
                End If
                ' A second "focus" startup script in the same response would be ignored. The first
                ' focus request wins, so key focus takes precedence over non-key focus.
                If Not IsStartupScriptRegistered("focus") Then
                    FnFocusToFirstKCtl()
                End If
            End If

            If ViewState("ClrNonKeyFlds") = True Then
                FnClearCtls()
                If Not IsChildPage Then
                    FnClearParentFrmCtls()
                End If
                If Not IsStartupScriptRegistered("focus") Then
                    FnFocusToFirstCtl()
                End If
            End If
            ' The dataset is cleared on every clear, whatever the flags say.
            FnClearDataset()
        Catch
            Throw
        End Try
    End Sub

    Private Sub ProcEditAction()
        '*** Called from Edit Case
        Try
            If (FnRetValues() <> "-1") Then
                '*** Key values does not exist in database
                FnShowMsgPage(ToolTxt.Value.Trim, False)
            Else
                '*** Retive the Values from Dataset if Key values exist in the database
                FnRetriveFromDs()

                ' A modified record adds the "D|Y:" marker to the toolbar history, for example
                ' "E#D|Y:V#".
                If FnRtnColValue("evRecModifiedStatus") = "Y" Then
                    '*** DynTlBrChange is used to retain the value of current toolbar item
                    HdnDynTlBrChange.Value = ToolTxt.Value & "#D|Y:" & HdnDynTlBrChange.Value
                Else
                    '*** DynTlBrChange is used to retain the value of current toolbar item
                    HdnDynTlBrChange.Value = ToolTxt.Value & "#" & HdnDynTlBrChange.Value
                End If

                '*** Set the Clear flags for Keys and Non-Key fields
                ViewState("ClrKeyFlds") = False
                ViewState("ClrNonKeyFlds") = False
                '*** Show the nonkey values, if key fields exist
                FnShowNonKeyFlds(True, True)
                FnEnableBtnCtls(True)
                ' Disabling runs after buttons are enabled, so "Y" leaves buttons usable while
                ' fields stay locked.
                If HDNDisableAll.Value = "Y" Then
                    FnEnableCtls(False)
                    FnEnableSubCtls(False)
                End If
            End If

        Catch
            Throw
        End Try
    End Sub

    Private Sub ProcAddAction()
        '*** Called from Add Case
        Try
            '*** Check whether the same key value exists already
            '*** Check the Validity of the Date if the parameter is Date type
            If (FnRetValues() <> "-1") Then
                FnShowMsgPage(ToolTxt.Value.Trim, False)
            Else
                ' Controls are emptied before dataset values are applied. Old non-key values do
                ' not carry into the new record.
                If Not IsChildPage Then
                    FnClearParentFrmCtls()
                End If
                FnClearCtls()
                FnRetriveFromDs()
                '*** DynTlBrChange is used to retain the value of current toolbar item
                HdnDynTlBrChange.Value = ToolTxt.Value & "#" & HdnDynTlBrChange.Value
                '*** Set the Clear flags for Keys and Non-Key fields
                ViewState("ClrKeyFlds") = False
                ' Keys typed for the add survive the next clear, while non-key fields are wiped.
                ViewState("ClrNonKeyFlds") = True
                FnShowNonKeyFlds(True, True)
                '*** Enable the control based on the value defined at Page Control Leve
                FnEnableBtnCtls(True)
            End If

        Catch
            Throw
        End Try
    End Sub

    Private Sub ProcMainPgOpenAction()
        ''---When Main Page Opened
        Try
            Dim MenuID As String
            Dim ScrID As String
            Dim MenuPath As String
            Dim ACR As String
            Dim RetValue As Object
            Dim strAccess As String
            Dim DsOMTask As DataSet
            Dim xmldoc As XmlDocument

            MenuID = FnRetPageHdnVal(HdnPageQryStrVal.Value, 1)
            ScrID = FnRetPageHdnVal(HdnPageQryStrVal.Value, 2)
            MenuPath = FnRetPageHdnVal(HdnPageQryStrVal.Value, 3)
            ACR = FnRetPageHdnVal(HdnPageQryStrVal.Value, 4)

            '*** Check the Initials
            RetValue = FnRetValues()
            ' On failure the context menu is flagged not to load, and the page stops before
            ' anything is stored.
            If RetValue <> "-1" Then
                FnShowMsgPage(ToolTxt.Value.Trim, False)
                viewstate("DoLdCMenu") = "N"
                Exit Sub
            End If

            '-- Assign the Used Entity Fields to an Object from the xml
            AsgnEntColintoStorage()

            '-- If succeess, Store the Dataset into Storage
            AsgnDsfldsintoSession()
            ' "Y" is set only after the entity columns and dataset are stored.
            viewstate("DoLdCMenu") = "Y"

            '-- After Successfull Opening of MainPage, view page should be opened
            ProcViewPgOpenAction()
        Catch
            Throw
        End Try

    End Sub

    Private Sub ProcViewPgOpenAction()
        '*** Called to View the Page Defaults
        Try
            '*** Necessary to get the current toolbar action, this is used in Child Menu
            ToolTxt.Value = "V"

            '*** Change ToolBar to its Default pre Toolbar status
            FnChangeToPreTBAction()

            '*** Finally, Retriving the values from DS and assigning the values to the Controls
            FnRetriveFromDs()

            '*** DynTlBrChange is used to retain the value of current toolbar item
            HdnDynTlBrChange.Value = ToolTxt.Value & "#" & HdnDynTlBrChange.Value
            '*** Set the Clear flags for Keys and Non-Key fields
            ViewState("ClrKeyFlds") = False
            ViewState("ClrNonKeyFlds") = False
            FnShowNonKeyFlds(True, False)
            FnEnableCtls(False)
            FnEnableSubCtls(False)
            FnEnableBtnCtls(True)
            '*** Finally, Focus the first field of the page
            SetFocus("txtGetIt")
        Catch
            Throw
        End Try
    End Sub

    Private Sub FnChangeToPreTBAction()
        '*** Called from Cancel action, if parent page is opened in Read only mode
        Try
            Dim strTemp As String
            Dim strScrType As String
            ' A screen type saved in ViewState overrides the default. Otherwise "Y" when the page
            ' has a child page, else "N".
            If ViewState("ScrType") <> Nothing Then
                strScrType = ViewState("ScrType")
            Else
                If blnHasChildPage Then
                    strScrType = "Y"
                Else
                    strScrType = "N"
                End If
            End If
            HdnScrType.Value = Trim(strscrType)
            ' The same screen type is passed to both client calls, so the toolbar is built and
            ' switched consistently.
            strTemp = "<SCRIPT language='javascript'>objTB.Build('" & Trim(strScrType) & "');objTB.fnChangeTBBtn('" & Trim(strScrType) & "');</SCRIPT>"
            RegisterStartupScript("ChangeToPreTBAction", strTemp)
        Catch
            Throw
        End Try
    End Sub

    ''' <summary>
    ''' ctrl must be a client element id. Focus is skipped on the client when that element is
    ''' disabled. Under the "focus" key only the first registration per response takes effect.
    ''' </summary>
    Private Sub SetFocus(ByVal ctrl As String)
        Try
            Dim strTemp As String
            strTemp = "<SCRIPT language='javascript'>if (document.getElementById('" + ctrl + "').disabled == false){document.getElementById('" + ctrl + "').focus()};</SCRIPT>"
            RegisterStartupScript("focus", strTemp)
        Catch
            Throw
        End Try
    End Sub

    Private Sub ProcRegStartOMTask(ByVal strTaskGroup As String, Optional ByVal IsFromPB As Boolean = False)
        Try
            Dim strScript As String
            strScript = "<SCRIPT language='javascript'>" & strTaskGroup & "</SCRIPT>"
            ' Separate keys let a default task script and a normal task script both run in one
            ' response. Each key still registers only once.
            If IsFromPB = False Then
                RegisterStartupScript("OMTask", strScript)
            Else
                RegisterStartupScript("DefaultOMTask", strScript)
            End If
        Catch
            Throw
        End Try
    End Sub

    ''' <summary>
    ''' The parameter shadows the page field. Rows are kept but their control settings are blanked.
    ''' An empty table runs zero iterations, since the count minus one is -1.
    ''' </summary>
    Private Sub ProcClearOMTaskDS(ByRef dsFlds As DataSet)
        Try
            Dim intCount, intCntr As Integer
            Dim dvTemp As DataView
            intCount = dsFlds.Tables("TBLOMTASK").Rows.Count - 1
            For intCntr = 0 To intCount
                With dsFlds.Tables("TBLOMTASK").Rows(intCntr)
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

    Private Sub ProcAsgnCaptn(ByRef xmlDoc As XmlDocument, ByVal DView As DataView)
        '*** Assigning the caption's
        Dim strFxCtrl As String = FnRetPageHdnVal(HdnPageQryStrVal.Value, 1)
        Try
            Dim intCntr As Integer
            Dim strXPath As String
            Dim intElmntCtr As Integer
            Dim xmlNodeList As XmlNodeList
            Dim xmlElement As XmlNode
            For intCntr = 0 To DView.Count - 1
                ' Mid skips the menu id and the "_" after it, so "<menu id>_Amount" matches
                ' PageCtlName "Amount".
                strXPath = "DETAIL/Table[PageCtlName='" & Mid(DView(intCntr)("Name"), Len(strFxCtrl) + 2) & "']/PageCtlName"
                xmlElement = xmlDoc.SelectSingleNode(strXPath)
                If Not IsNothing(xmlElement) Then
                    xmlNodeList = xmlElement.ParentNode.SelectNodes("PageCtlCaption")
                    If xmlNodeList.Count > 0 Then
                        ' Only the first PageCtlCaption under the matched node is overwritten.
                        xmlNodeList.Item(0).InnerText = DView(intCntr)("Value")

                    End If
                End If

            Next
        Catch
            Throw
        End Try
    End Sub

    Private Sub ProcChildMenu(ByVal StrToolTxt As String)
        Try
            Dim dsChildMnu As New DataSet
            Dim dsRel As DataRelation
            Dim Rcount, intcntr, Strtstop As Integer
            Dim StrMnID, StrXmlStr As String
            Dim xmldoc As New XmlDocument

            ' A MID query-string value takes priority over the menu id held in the hidden field.
            If Request.QueryString("MID") <> "" Then
                StrMnID = Request.QueryString("MID")
            Else
                StrMnID = FnRetPageHdnVal(HdnPageQryStrVal.Value, 1)
            End If

            ' The first argument is built from user id, module id, current date, two spaces and
            ' time of day.
            dsChildMnu = ObjOmMgr.FnGetChildMnuDetl(Session("evUsrId") + FnRetPageHdnVal(HdnPageQryStrVal.Value, 2) + FnDateTimeStamp(Global_asax.DateFormat), StrToolTxt, Session("evUsrId"), StrMnID, Session("evJobRole"))
            dsChildMnu.DataSetName = "menubars"

            If dsChildMnu.Tables.Count > 0 Then
                '*** Change the Child Menu details tablename to menus so that child details can be assigned to it  
                dsChildMnu.Tables(0).TableName = "menus"
                ' A first column named "Exit" means no child menu. The XML control is hidden and
                ' nothing is bound.
                If dsChildMnu.Tables(0).Columns(0).ColumnName = "Exit" Then
                    Xml2.Visible = False
                    Exit Sub
                End If
            End If

            If dsChildMnu.Tables.Count > 1 Then
                ' With no detail rows there is nothing to show, so the menu is hidden instead of
                ' rendering an empty tree.
                If dsChildMnu.Tables(1).Rows.Count = 0 Then
                    Xml2.Visible = False
                    Exit Sub
                End If
                '*** Change the Child Menu details tablename to items so that child details can be assigned to it  
                dsChildMnu.Tables(1).TableName = "items"
                ' With createConstraints True, the parent column must be unique and each child
                ' value must exist in it, or adding the relation throws. Nested makes GetXml write
                ' child rows inside their parent element.
                dsRel = New DataRelation("items", dsChildMnu.Tables(0).Columns(0), dsChildMnu.Tables(1).Columns(0), True)
                dsChildMnu.Relations.Add(dsRel)
                dsRel.Nested = True
            End If

            Rcount = dsChildMnu.Tables.Count - 1
            For intcntr = 1 To Rcount
                '*** Change the Child Menu details tablename to items+'intcntr-1' so that child details can be assigned to it 
                dsChildMnu.Tables(intcntr).TableName = "items" & intcntr.ToString
                If intcntr + 1 <= dsChildMnu.Tables.Count - 1 Then
                    '*** Building Relations between all tables
                    dsRel = New DataRelation("items" & intcntr.ToString, dsChildMnu.Tables(intcntr).Columns(1), dsChildMnu.Tables(intcntr + 1).Columns(0), True)
                    dsChildMnu.Relations.Add(dsRel)
                    dsRel.Nested = True
                End If
            Next
            '*** Get Xml from dataset 
            StrXmlStr = dsChildMnu.GetXml
            '*** Replacing all child details with 'items'. So all child table names should be 'items' only
            If dsChildMnu.Tables.Count > 1 Then
                Rcount = dsChildMnu.Tables.Count - 1
                For intcntr = 1 To Rcount
                    ' Tags include ">", so "<items1>" never touches "<items10>". After this every
                    ' nesting level is written as <items>, as the menu XML expects.
                    StrXmlStr = Replace(StrXmlStr, "<items" + intcntr.ToString + ">", "<items>")
                    StrXmlStr = Replace(StrXmlStr, "</items" + intcntr.ToString + ">", "</items>")
                Next
            End If
            '*** Checking whether the Dataset is obtained from the stored procedure, if obtained it has to be Tables.Count>0
            If dsChildMnu.Tables.Count > 0 Then
                '*** Loading Xml string
                xmldoc.LoadXml(StrXmlStr)
                Xml2.Document = xmldoc
                Xml2.Visible = True
            End If

        Catch
            Throw
        End Try
    End Sub

    Private Sub ProcGenerateRpt(ByVal StrReportPath As String)
        '*** Function Added to Generate the Report for the selected record
        Try
            Dim strTempScript As String
            ' The path is placed in a single-quoted JavaScript literal, so backslashes are
            ' doubled. For example, "a\b" becomes "a\\b", which the browser reads back as "a\b".
            StrReportPath = StrReportPath.Replace("\", "\\")
            strTempScript = "<script language='javascript'>window.open('" & StrReportPath & "','OpenReport','width=450,height=400,menubar=yes,resizable=yes,status=no,location=no,titlebar=no,scrollbars=yes,modal=yes')</script>"
            RegisterStartupScript("OpenReport", strTempScript)
        Catch
            Throw
        End Try
    End Sub

#End Region


End Class
