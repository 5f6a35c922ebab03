' Code-behind for a share purchase page that carries out its toolbar actions, builds its child
' menu and fills in its control captions. Each action handler calls a data routine and treats a
' return of "-1" as success; any other value shows the message page for the current toolbar action
' and stops. On success the handler reloads the controls from the page dataset and prepends the
' action to HdnDynTlBrChange. It also sets the ViewState flags ClrKeyFlds and ClrNonKeyFlds, which
' ProcClearAction later reads to decide which fields to wipe. Client-side work (toolbar rebuild,
' focus, report window, task scripts) is done through keyed startup scripts, so each key runs at
' most once per response.
Imports System.Web
Imports System.Web.Security
Imports System.Web.UI
Imports System.Web.UI.WebControls
Imports System.Web.UI.WebControls.WebControl
Imports System.Web.UI.HtmlControls
Imports System.Xml
Imports System.Data
Imports System.Drawing.Color
Imports System.Convert
Imports System.Math

Imports System.Web.HttpServerUtility
Imports TTDateWeb.KeyMask
Imports TTtext.KeyMask
Imports OM_CustInfo.KeyMask
Imports System.Web.Services
Imports System.Web.Script.Services
Imports System.Web.Script.Serialization
Imports System.Xml.Serialization
Imports System.Security.Cryptography


Partial Public Class UL_SharePurchase_Add : Inherits System.Web.UI.Page

#Region " Global variables "

#End Region

#Region " Page controls "

#End Region

#Region " Sub-Rotine to do a action on the Approve Button "

    ''' <summary>
    ''' Saves through FnSaveValues and, on success, reloads the controls and shows the "AP" message.
    ''' Both clear flags are set, so the next Clear wipes key and non-key fields alike.
    ''' </summary>
    Private Sub ProcApprovalAction()
        Try

            '**********************************************************************************
            '   Function Name   -   ProcApprovalAction
            '   Input Param.    -   None
            '   Output Param.   -   None
            '   Purpose         -   Will handel the actions of Approve Button
            '**********************************************************************************

            Dim strRetVal As Object

            strRetVal = FnSaveValues()
            ' "-1" is the only value taken as success. Any other return, including an error text,
            ' shows the message page for ToolTxt with the failure flag and skips the reload.
            If Not strRetVal = "-1" Then
                FnShowMsgPage(ToolTxt.Value.Trim, False)
                Exit Sub
            Else


                Call FnRetriveFromDs()
                ' Prepends the current action and a "#" to the hidden toolbar history. For
                ' example, ToolTxt "E" and an existing value "V#" give "E#V#".
                HdnDynTlBrChange.Value = ToolTxt.Value & "#" & HdnDynTlBrChange.Value

                Me.ViewState("ClrKeyFlds") = True
                Me.ViewState("ClrNonKeyFlds") = True
                HdnErrMsgTxt.Value = "-1"

                FnShowMsgPage("AP", True)
            End If

        Catch
            ' Rethrows unchanged, so the caller sees the original exception and stack.
            Throw
        End Try
    End Sub

#End Region

#Region " Sub-Rotine to do a action on the Reject Button "

    ''' <summary>
    ''' Follows the same save-then-reload path as ProcApprovalAction, but reports success under the
    ''' "R" code.
    ''' </summary>
    Private Sub ProcRejectAction()
        Try

            '**********************************************************************************
            '   Function Name   -   ProcRejectAction
            '   Input Param.    -   None
            '   Output Param.   -   None
            '   Purpose         -   Will handel the actions of Reject Button
            '**********************************************************************************

            Dim strRetVal As Object

            strRetVal = FnSaveValues()
            If Not strRetVal = "-1" Then
                FnShowMsgPage(ToolTxt.Value.Trim, False)
                Exit Sub
            Else

                Call FnRetriveFromDs()
                HdnDynTlBrChange.Value = ToolTxt.Value & "#" & HdnDynTlBrChange.Value

                Me.ViewState("ClrKeyFlds") = True
                Me.ViewState("ClrNonKeyFlds") = True
                HdnErrMsgTxt.Value = "-1"

                FnShowMsgPage("R", True)
            End If

        Catch
            Throw
        End Try
    End Sub

#End Region

#Region " Sub-Rotine to do a action on the Confirm Button "

    ''' <summary>
    ''' Follows the same save-then-reload path as ProcApprovalAction, but reports success under the
    ''' "CN" code.
    ''' </summary>
    Private Sub ProcConfirmAction()

        Try

            '**********************************************************************************
            '   Function Name   -   ProcConfirmAction
            '   Input Param.    -   None
            '   Output Param.   -   None
            '   Purpose         -   Will handel the actions of Confirm Button
            '**********************************************************************************

            Dim strRetVal As Object

            strRetVal = FnSaveValues()
            If Not strRetVal = "-1" Then
                FnShowMsgPage(ToolTxt.Value.Trim, False)
                Exit Sub
            Else
                Call FnRetriveFromDs()
                HdnDynTlBrChange.Value = ToolTxt.Value & "#" & HdnDynTlBrChange.Value

                Me.ViewState("ClrKeyFlds") = True
                Me.ViewState("ClrNonKeyFlds") = True
                HdnErrMsgTxt.Value = "-1"

                FnShowMsgPage("CN", True)
            End If

        Catch
            Throw
        End Try
    End Sub

#End Region

#Region " Sub-Rotine to do a action on the EXECUTE Button "

    ''' <summary>
    ''' Runs FnExecuteValues and reports "E" on success. Unlike the save handlers, it neither
    ''' reloads from the dataset nor touches the clear flags or the toolbar history, so the form
    ''' keeps its current contents.
    ''' </summary>
    Private Sub ProcExecuteAction()
        Try

            '**********************************************************************************
            '   Function Name   -   ProcExecuteAction
            '   Input Param.    -   None
            '   Output Param.   -   None
            '   Purpose         -   Will handel the actions of EXECUTE Button
            '**********************************************************************************

            Dim strRetVal As Object

            strRetVal = FnExecuteValues()

            If Not strRetVal = "-1" Then
                FnShowMsgPage(ToolTxt.Value.Trim, False)
                Exit Sub
            End If

            HdnErrMsgTxt.Value = "-1"
            FnShowMsgPage("E", True)

        Catch
            Throw
        End Try
    End Sub

#End Region

#Region " Sub-Rotine to do a action on the PRINT Button "

    ''' <summary>
    ''' Validates through FnPrintValues and, on success, opens the report whose address is stored in
    ''' the URL column of the first TBLCONTROLDEF row. That table must have at least one row, or
    ''' Rows(0) throws.
    ''' </summary>
    Private Sub ProcPrintAction()

        Try

            '**********************************************************************************
            '   Function Name   -   ProcPrintAction
            '   Input Param.    -   None
            '   Output Param.   -   None
            '   Purpose         -   Will handel the actions of PRINT Button
            '**********************************************************************************

            Dim strRetVal As Object

            strRetVal = FnPrintValues()
            If Not strRetVal = "-1" Then
                FnShowMsgPage(ToolTxt.Value.Trim, False)
            Else
                Dim dRow As DataRow
                dRow = dsFlds.Tables("TBLCONTROLDEF").Rows(0)
                Call ProcGenerateRpt(dRow.Item("URL"))
                dRow = Nothing

                ' Focus goes back to the first editable control, so the user can keep working
                ' after the report window opens.
                Call FnFocusToFirstCtl() ' Will set Focus to the First Editable Control
            End If

        Catch
            Throw
        End Try
    End Sub

#End Region

#Region " Sub-Rotine to do a action on the DELETE Button "

    ''' <summary>
    ''' Deletes through FnDeleteValues and reports "D". It reloads and records the action like the
    ''' save handlers, but leaves the clear flags as they were set by the previous action.
    ''' </summary>
    Private Sub ProcDeleteAction()
        '**********************************************************************************
        '   Function Name   -   ProcDeleteAction
        '   Input Param.    -   None
        '   Output Param.   -   None
        '   Purpose         -   Will handel the actions of DELETE Button
        '**********************************************************************************

        Try

            Dim strRetVal As Object

            strRetVal = FnDeleteValues()

            If Not strRetVal = "-1" Then
                FnShowMsgPage(ToolTxt.Value.Trim, False)
                Exit Sub
            End If

            Call FnRetriveFromDs()
            HdnDynTlBrChange.Value = ToolTxt.Value & "#" & HdnDynTlBrChange.Value
            HdnErrMsgTxt.Value = "-1"
            FnShowMsgPage("D", True)

        Catch
            Throw
        End Try
    End Sub

#End Region

#Region " Sub-Rotine to do a action on the CANCEL Button "

    ''' <summary>
    ''' Resets the whole page to its empty state: parent-frame fields (only when this is not a child
    ''' page), status bar texts and their stored column values, focus target, task group, controls,
    ''' dataset and key fields. It then hides the non-key fields.
    ''' </summary>
    Private Sub ProcCancelAction()

        Try

            '**********************************************************************************
            '   Function Name   -   ProcCancelAction
            '   Input Param.    -   None
            '   Output Param.   -   None
            '   Purpose         -   Will handel the actions of Clear Button
            '**********************************************************************************

            If Not IsChildPage Then 'Clear Parent's Ctrls For Parent Page(not child page)
                FnClearParentFrmCtls()
                FnClearParentFrmKeyCtls()
            End If

            sbRecStatus.InnerText = ""
            sbRecModifiedStatus.InnerText = ""
            sbModifiedBy.InnerText = ""
            sbModifiedDate.InnerText = ""
            Call FnChangeColValues("evRecStatus", "", False)
            Call FnChangeColValues("evRecModifiedStatus", "", False)
            Call FnChangeColValues("evModifiedBy", "", False)
            Call FnChangeColValues("evModifiedDate", "", False)
            Xml2.Visible = False

            Me.ViewState("ClrKeyFlds") = True
            Me.ViewState("ClrNonKeyFlds") = True
            Me.ViewState("FocusToCtrl") = Nothing
            ' The session key is the screen id (hidden value position 2) followed by
            ' "PrntTlBarAXN". Clearing it drops the toolbar action stored for this screen.
            Session(FnRetPageHdnVal(HdnPageQryStrVal.Value, 2) & "PrntTlBarAXN") = Nothing

            ' Forgets the task group and its task name, so no earlier task state carries into the
            ' next record.
            Me.ViewState("OMTaskGroup") = Nothing
            FnChangeColValues("evTaskName", "", False)

            Call FnClearCtls()
            Call FnClearDataset()
            Call FnClearKeyCtls()
            Call FnShowNonKeyFlds(False, True)

        Catch
            Throw
        End Try
    End Sub

#End Region

#Region " Sub-Rotine to do a action on the CLEAR Button "

    ''' <summary>
    ''' Clears only what the previous action marked through the ViewState flags: key fields when
    ''' ClrKeyFlds is True and non-key fields when ClrNonKeyFlds is True. The dataset is cleared in
    ''' every case.
    ''' </summary>
    Private Sub ProcClearAction()
        Try
            '**********************************************************************************
            '   Function Name   -   ProcClearAction
            '   Input Param.    -   None
            '   Output Param.   -   None
            '   Purpose         -   Will handel the actions of CLEAR Button
            '**********************************************************************************

            If Me.ViewState("ClrKeyFlds") = True Then
                Call FnClearKeyCtls()
                If Not IsChildPage Then FnClearParentFrmKeyCtls()
                ' SetFocus registers its script under the key "focus". Checking that key first
                ' keeps a focus target that was already chosen during this request instead of
                ' overriding it.
                If Not IsStartupScriptRegistered("focus") Then
                    Call FnFocusToFirstKCtl()       'Set focus to First Key Control
                End If
            End If

            If Me.ViewState("ClrNonKeyFlds") = True Then
                Call FnClearCtls()
                If Not IsChildPage Then FnClearParentFrmCtls()
                If Not IsStartupScriptRegistered("focus") Then
                    Call FnFocusToFirstCtl()        'Set focus to First Editable Control
                End If
            End If

            Call FnClearDataset()
        Catch
            Throw
        End Try
    End Sub

#End Region

#Region " Sub-Rotine to do a action on the EDIT Button "

    ''' <summary>
    ''' Loads the record through FnRetValues and opens it for editing. Both clear flags become
    ''' False, so a following Clear leaves the loaded values in place.
    ''' </summary>
    Private Sub ProcEditAction()
        Try
            '**********************************************************************************
            '   Function Name   -   ProcEditAction
            '   Input Param.    -   None
            '   Output Param.   -   None
            '   Purpose         -   Will handel the actions of Edit Button
            '**********************************************************************************

            Dim strRetVal As Object
            strRetVal = FnRetValues()

            If Not strRetVal = "-1" Then
                FnShowMsgPage(ToolTxt.Value.Trim, False)
                Exit Sub
            End If

            FnRetriveFromDs()
            ' A record flagged as modified gets "D|Y:" inserted after the "#" in the toolbar
            ' history, which distinguishes it from an unmodified record in that hidden value.
            If FnRtnColValue("evRecModifiedStatus") = "Y" Then
                HdnDynTlBrChange.Value = ToolTxt.Value & "#D|Y:" & HdnDynTlBrChange.Value
            Else

                HdnDynTlBrChange.Value = ToolTxt.Value & "#" & HdnDynTlBrChange.Value
            End If

            Me.ViewState("ClrKeyFlds") = False
            Me.ViewState("ClrNonKeyFlds") = False
            FnShowNonKeyFlds(True, True)
            FnEnableBtnCtls(True)

            ' Even in edit mode, HDNDisableAll "Y" disables every control and sub-control after
            ' the buttons are enabled, leaving the record view-only.
            If HDNDisableAll.Value = "Y" Then '''Checks for HDNDisableAll value for disabling all controls after opening of Edit Page
                FnEnableCtls(False)
                FnEnableSubCtls(False)
            End If

        Catch
            Throw
        End Try
    End Sub

#End Region

#Region " Sub-Rotine to do a action on the ADD Button "

    ''' <summary>
    ''' Prepares the form for a new entry after FnRetValues succeeds. Controls are cleared before
    ''' FnRetriveFromDs, so only what the dataset supplies is filled in. ClrKeyFlds False and
    ''' ClrNonKeyFlds True make a later Clear keep the key fields but empty the rest.
    ''' </summary>
    Private Sub ProcAddAction()
        Try
            '**********************************************************************************
            '   Function Name   -   ProcAddAction
            '   Input Param.    -   None
            '   Output Param.   -   None
            '   Purpose         -   Will handel the actions of Add Button
            '**********************************************************************************

            Dim strRetVal As Object

            strRetVal = FnRetValues()
            If Not strRetVal = "-1" Then
                FnShowMsgPage(ToolTxt.Value.Trim, False)
                Exit Sub
            End If

            If Not IsChildPage Then
                Call FnClearParentFrmCtls()
            End If

            FnClearCtls()
            FnRetriveFromDs()
            HdnDynTlBrChange.Value = ToolTxt.Value & "#" & HdnDynTlBrChange.Value
            Me.ViewState("ClrKeyFlds") = False
            Me.ViewState("ClrNonKeyFlds") = True

            FnShowNonKeyFlds(True, True)
            FnEnableBtnCtls(True)

        Catch
            Throw
        End Try
    End Sub

#End Region

#Region " Sub-Rotine On MainPage Open Action"

    ''' <summary>
    ''' Entry point when the main page opens. It loads values, stores entity columns and field
    ''' definitions for later requests, and then switches to view mode.
    ''' </summary>
    Private Sub ProcMainPgOpenAction()
        Try
            '**********************************************************************************
            '   Function Name   -   ProcMainPgOpenAction
            '   Input Param.    -   None
            '   Output Param.   -   None
            '   Purpose         -   Will handel the actions of MAIN Page Open
            '**********************************************************************************
            Dim StrAcr As String
            Dim strRetVal As Object

            ' HdnPageQryStrVal holds, by position, the menu id, the screen id, the menu
            ' path and the access rights.
            Dim MainMnuID As String = FnRetPageHdnVal(HdnPageQryStrVal.Value, 1)
            Dim StrScrId As String = FnRetPageHdnVal(HdnPageQryStrVal.Value, 2)
            Dim StrMenuPath As String = FnRetPageHdnVal(HdnPageQryStrVal.Value, 3)
            StrAcr = FnRetPageHdnVal(HdnPageQryStrVal.Value, 4)

            ' On failure DoLdCMenu is set to "N" before leaving, which records that the child menu
            ' should not be loaded for this page.
            strRetVal = FnRetValues()
            If Not strRetVal = "-1" Then
                FnShowMsgPage(ToolTxt.Value.Trim, False)
                Me.ViewState("DoLdCMenu") = "N"
                Exit Sub
            End If

            ' Storage and session must be filled before ProcViewPgOpenAction, which reloads the
            ' controls from the stored dataset.
            Call AsgnEntColintoStorage()
            Call AsgnDsfldsintoSession()
            Me.ViewState("DoLdCMenu") = "Y"
            ProcViewPgOpenAction()

        Catch
            Throw
        End Try
    End Sub

#End Region

#Region " Procedure On MainPage Open In VIEW Mode On"

    ''' <summary>
    ''' Puts the page into view mode: ToolTxt becomes "V", the toolbar is rebuilt, values are
    ''' reloaded, and all fields are shown but disabled, with only the buttons enabled. Focus is
    ''' requested on txtGetIt.
    ''' </summary>
    Private Sub ProcViewPgOpenAction()
        Try

            '**********************************************************************************
            '   Function Name   -   ProcViewPgOpenAction
            '   Input Param.    -   None
            '   Output Param.   -   None
            '   Purpose         -   Will handel the actions of MAIN Page Open
            '**********************************************************************************

            ToolTxt.Value = "V"
            Call FnChangeToPreTBAction()
            Call FnRetriveFromDs()
            HdnDynTlBrChange.Value = ToolTxt.Value & "#" & HdnDynTlBrChange.Value
            Me.ViewState("ClrKeyFlds") = False
            Me.ViewState("ClrNonKeyFlds") = False
            Call FnShowNonKeyFlds(True, False)
            FnEnableCtls(False)
            FnEnableSubCtls(False)
            FnEnableBtnCtls(True)
            SetFocus("txtGetIt")
        Catch
            Throw
        End Try
    End Sub

#End Region

#Region " Sub-Rotine to change the Toolbar Action to the Page's Enquire Mode "

    ''' <summary>
    ''' Chooses the screen type passed to the client toolbar. A value already in ViewState wins;
    ''' otherwise it is "Y" when the page has a child page and "N" when it does not. The value is
    ''' kept in HdnScrType and passed to objTB.Build and objTB.fnChangeTBBtn.
    ''' </summary>
    Private Sub FnChangeToPreTBAction()

        Try

            '********************************************************************
            '   Sub Name        - FnChangeToPreTBAction()
            '   Input Param.    - 
            '   Output Param.   - 
            '   Purpose         - This rutine changes the visibility/enable property of Toolbar
            '********************************************************************
            Dim strStartupscript As String
            Dim strScrType As String

            If Not Me.ViewState("ScrType") = Nothing Then
                strScrType = Me.ViewState("ScrType")
            ElseIf blnHasChildPage = True Then
                strScrType = "Y"
            Else
                strScrType = "N"
            End If

            HdnScrType.Value = Trim(strScrType)

            strStartupscript = "<SCRIPT language='javascript'>objTB.Build('" & Trim(strScrType) & "');objTB.fnChangeTBBtn('" & Trim(strScrType) & "');</SCRIPT>"
            RegisterStartupScript("ChangeToPreTBAction", strStartupscript)

        Catch
            Throw
        End Try
    End Sub

#End Region

#Region " Sub-Rotine to set Focus on a User Specified control "

    ''' <summary>
    ''' Emits a script that focuses the named element only when it is not disabled. This avoids a
    ''' browser error on focusing a disabled field. The key "focus" is the one ProcClearAction
    ''' checks before choosing its own focus target.
    ''' </summary>
    Private Sub SetFocus(ByVal ctrl As String)
        Try
            '********************************************************************************
            '   Procedure Name  -   SetFocus
            '   Input Param     -   Control Name
            '   Output Param    -   
            '   Purpose         -   To Set Focus on a User Specified control
            '********************************************************************************
            Dim strStartupscript As String

            strStartupscript = "<SCRIPT language='javascript'>if (document.getElementById('" & ctrl & "').disabled == false){document.getElementById('" & ctrl & "').focus()};</SCRIPT>"
            RegisterStartupScript("focus", strStartupscript)

        Catch
            Throw
        End Try
    End Sub

#End Region

#Region " Procedure That will Start The OM Task "

    ''' <summary>
    ''' Runs strTaskGroup as raw script text. Calls from PB use the key "DefaultOMTask" and other
    ''' calls use "OMTask", so one of each can be emitted in the same response, while a second call
    ''' with the same key is ignored.
    ''' </summary>
    Private Sub ProcRegStartOMTask(ByVal strTaskGroup As String, Optional ByVal IsFromPB As Boolean = False)

        Try
            '********************************************************************
            '   Procedure Name  -   ProcRegStartOMTask()
            '   Input Param.    -   strTaskGroup.
            '   Output Param.   -   
            '   Purpose         -   This Proc Call the StartUp Script For Calling the OM Task 
            '********************************************************************
            Dim strStartupScript As String
            strStartupScript = "<SCRIPT language='javascript'>" & strTaskGroup & "</SCRIPT>"
            If IsFromPB = False Then
                RegisterStartupScript("OMTask", strStartupScript)
            Else
                RegisterStartupScript("DefaultOMTask", strStartupScript)
            End If

        Catch
            Throw
        End Try

    End Sub
#End Region

#Region " Procedure to Clear OMTask DataSet"

    ''' <summary>
    ''' Blanks the seven control-state columns in every TBLOMTASK row but keeps the rows themselves.
    ''' An empty table leaves nothing to do. The parameter shadows any page-level field of the same
    ''' name.
    ''' </summary>
    Private Sub ProcClearOMTaskDS(ByRef dsFlds As DataSet)
        '*******************************************************************************
        '   Procedure Name      -   ProcClearOMTaskDS
        '   Input Param.        -   DS
        '   Output Param.       -   
        '   Purpose             -   for Clearing OMTask DS
        '*******************************************************************************
        Dim i As Integer
        Dim drMain As DataRow
        Try

            For i = 0 To dsFlds.Tables("TBLOMTASK").Rows.Count - 1

                drMain = dsFlds.Tables("TBLOMTASK").Rows.Item(i)
                drMain.Item("CTLID") = ""
                drMain.Item("ENABLE") = ""
                drMain.Item("VISIBLE") = ""
                drMain.Item("READONLY") = ""
                drMain.Item("ROWHIDE") = ""
                drMain.Item("CLEARCTL") = ""
                drMain.Item("FOCUSTOCTRL") = ""

                drMain = Nothing
            Next

        Catch
            Throw
        End Try
    End Sub

#End Region

#Region "Procedure to Assign Captions"

    ''' <summary>
    ''' Copies caption values from DView into the caption XML. Each row's Name selects a
    ''' DETAIL/Table node by PageCtlName, and its Value becomes that node's first PageCtlCaption.
    ''' Rows with no matching node, or nodes without a caption element, are skipped.
    ''' </summary>
    Private Sub ProcAsgnCaptn(ByRef xmlDoc As XmlDocument, ByVal DView As DataView)
        '*********************************************************************************
        '   Procedure Name  -   ProcAsgnCaptn
        '   Input Param.    -   xmlDoc, DataView
        '   Output Param.   - 
        '   Purpose         - To Assign the Captions of the Controls after execution of OMTask
        '*********************************************************************************
        Dim i As Integer
        Dim nodeList As XmlNodeList
        Dim node As XmlNode
        Dim strPath As String
        Dim strPrefix As String = FnRetPageHdnVal(HdnPageQryStrVal.Value, 1)
        Try
            For i = 0 To (DView.Count - 1)
                ' Mid starts after the menu id plus one separator character. For example, with
                ' menu id "M01" a Name of "M01_OprID" starts at position 5 and yields "OprID".
                strPath = "DETAIL/Table[PageCtlName='" & Mid(DView.Item(i)("Name"), strPrefix.Length + 2) & "']/PageCtlName"
                node = xmlDoc.SelectSingleNode(strPath)

                If Not IsNothing(node) Then
                    nodeList = node.ParentNode.SelectNodes("PageCtlCaption")

                    If nodeList.Count > 0 Then
                        nodeList.Item(0).InnerText = DView.Item(i)("Value")
                    End If
                End If
            Next

        Catch
            Throw
        End Try
    End Sub

#End Region

#Region " Sub-Rotine for building of the Menu Items  "

    ''' <summary>
    ''' Builds the child menu XML for the toolbar action and binds it to Xml2. The menu is hidden
    ''' when the service marks the result with an "Exit" column or returns an empty first item
    ''' level.
    ''' </summary>
    Private Sub ProcChildMenu(ByVal StrToolTxt As String)

        '**********************************************************************************
        '   Function Name   -   ProcChildMenu
        '   Input Param.    -   StrToolTxt          -   Captures the Toolbar Actions
        '   Output Param.   -   None
        '   Purpose         -   Will handel the actions related to Menu creation
        '**********************************************************************************
        Try

            Dim dsMenu As New DataSet
            Dim dr As DataRelation
            Dim nodeCount, j As Integer
            Dim strMenuItems As String
            Dim StrMID As String

            Dim xmlDoc As New XmlDocument

            ' A non-empty MID in the query string takes precedence over the menu id kept in the
            ' hidden page value.
            If Not (Request.QueryString("MID") = "") Then
                StrMID = Request.QueryString("MID")
            Else
                StrMID = FnRetPageHdnVal(HdnPageQryStrVal.Value, 1)
            End If

            'Calling the function to fetch the Menu Items and Stores it in the dataset "dsMenu"

            dsMenu = ObjOmMgr.FnGetChildMnuDetl(Session("evUsrId") + FnRetPageHdnVal(HdnPageQryStrVal.Value, 2) + FnDateTimeStamp(Global_asax.DateFormat), StrToolTxt, Session("evUsrId"), StrMID, Session("evJobRole"))

            dsMenu.DataSetName = "menubars"

            If dsMenu.Tables.Count > 0 Then

                dsMenu.Tables(0).TableName = "menus"

                If dsMenu.Tables(0).Columns(0).ColumnName = "Exit" Then
                    Xml2.Visible = False
                    Exit Sub
                End If

            End If

            If dsMenu.Tables.Count > 1 Then

                If dsMenu.Tables(1).Rows.Count = 0 Then
                    Xml2.Visible = False
                    Exit Sub
                End If

                dsMenu.Tables(1).TableName = "items"
                ' Links each menu to its items by the first column of both tables. A nested
                ' relation makes GetXml write each item inside its parent menu element.
                dr = New DataRelation("items", dsMenu.Tables(0).Columns(0), dsMenu.Tables(1).Columns(0), True)
                dsMenu.Relations.Add(dr)
                dr.Nested = True

            End If

            nodeCount = dsMenu.Tables.Count - 1

            ' Each further table j is renamed "items" plus j (table 1 becomes "items1") and nested
            ' under the table before it, joined on that table's second column and the next table's
            ' first column. For example, four tables give menus > items1 > items2 > items3.
            For j = 1 To nodeCount
                dsMenu.Tables(j).TableName = "items" & j
                If j + 1 <= dsMenu.Tables.Count - 1 Then
                    dr = New DataRelation("items" & j, dsMenu.Tables(j).Columns(1), dsMenu.Tables(j + 1).Columns(0), True)
                    dsMenu.Relations.Add(dr)
                    dr.Nested = True
                End If
            Next

            strMenuItems = dsMenu.GetXml

            If dsMenu.Tables.Count > 1 Then
                nodeCount = dsMenu.Tables.Count - 1
                For j = 1 To nodeCount
                    ' Renames every numbered level back to "items" so all levels share one element
                    ' name. The closing ">" in the pattern keeps "<items1>" from matching
                    ' "<items10>".
                    strMenuItems = Replace(strMenuItems, "<" & "items" & j & ">", "<items>")
                    strMenuItems = Replace(strMenuItems, "</" & "items" & j & ">", "</" & "items>")
                Next
            End If

            ' With no tables at all, Xml2 keeps its earlier document and visibility.
            If dsMenu.Tables.Count > 0 Then
                xmlDoc.LoadXml(strMenuItems)
                Xml2.Document = xmlDoc
                Xml2.Visible = True
            End If

        Catch
            Throw
        End Try

    End Sub

#End Region

#Region " Sub-Rotine for Generating Report "

    ''' <summary>
    ''' Opens the report address in a browser window named "OpenReport". Backslashes are doubled so
    ''' a file path survives inside the single-quoted JavaScript string. Because the window has a
    ''' fixed name, repeated prints reuse the same window.
    ''' </summary>
    Private Sub ProcGenerateRpt(ByVal StrReportPath As String)
        '**********************************************************************************
        '   Function Name   -   ProcGenerateRpt
        '   Input Param.    -   StrReportPath          -   
        '   Output Param.   -   None
        '   Purpose         -   Will handel the actions related to Printing of Report
        '**********************************************************************************
        Try

            Dim strStartupscript As String
            StrReportPath = StrReportPath.Replace("\", "\\")
            strStartupscript = "<script language='javascript'>window.open('" & StrReportPath & "','OpenReport','width=450,height=400,menubar=yes,resizable=yes,status=no,location=no,titlebar=no,scrollbars=yes,modal=yes')</script>"

            RegisterStartupScript("OpenReport", strStartupscript)

        Catch
            Throw
        End Try
    End Sub

#End Region

#Region "Procedure to Assign values to the Captions by digging in to Database"

    ''' <summary>
    ''' Sets each field label through FnAsgnCaptn, passing the caption XML, an English default, the
    ''' control key, and the resource text found under menu id + "_" + control key for the current
    ''' language.
    ''' </summary>
    Private Sub ProcAsgnValToCaptn(ByRef xmlDoc As XmlDocument)
        '********************************************************************************
        '   Function Name   -   ProcAsgnValToCaptn
        '   Input Param.    -   xmlDoc in which the values of the caption has to come
        '   Output Param.   -   
        '   Purpose         -   
        '********************************************************************************
        Try

            Dim strMenuId As String = Nothing
            strMenuId = FnRetPageHdnVal(HdnPageQryStrVal.Value, 1)
            LTXTPGCaption.Text = FnAsgnCaptn(xmlDoc, "Share Purchase", "PGCaption", objTdll.FNReadResource(strMenuId & "_PGCaption", strlang, "CAPTION"))
            LCHKCHKForIDH.Text = FnAsgnCaptn(xmlDoc, "Fetch Transactions", "CHKForIDH", objTdll.FNReadResource(strMenuId & "_CHKForIDH", strlang, "CAPTION"))
            LIMGImage.Text = FnAsgnCaptn(xmlDoc, "Image", "Image", objTdll.FNReadResource(strMenuId & "_Image", strlang, "CAPTION"))
            LTXTOprID.Text = FnAsgnCaptn(xmlDoc, "Busns. Operation", "OprID", objTdll.FNReadResource(strMenuId & "_OprID", strlang, "CAPTION"))
            LLBLBusnDt.Text = FnAsgnCaptn(xmlDoc, "Busns. Date", "BusnDt", objTdll.FNReadResource(strMenuId & "_BusnDt", strlang, "CAPTION"))
            LLBLShareAmount.Text = FnAsgnCaptn(xmlDoc, "ShareAmount", "ShareAmount", objTdll.FNReadResource(strMenuId & "_ShareAmount", strlang, "CAPTION"))
            LTXTCertNo.Text = FnAsgnCaptn(xmlDoc, "Certificate No.", "CertNo", objTdll.FNReadResource(strMenuId & "_CertNo", strlang, "CAPTION"))
            LTXTDistFrom.Text = FnAsgnCaptn(xmlDoc, "Distinct From", "DistFrom", objTdll.FNReadResource(strMenuId & "_DistFrom", strlang, "CAPTION"))
            LTXTDistTo.Text = FnAsgnCaptn(xmlDoc, "Distinct To", "DistTo", objTdll.FNReadResource(strMenuId & "_DistTo", strlang, "CAPTION"))
            LTXTAcctID.Text = FnAsgnCaptn(xmlDoc, "Account ID", "AcctID", objTdll.FNReadResource(strMenuId & "_AcctID", strlang, "CAPTION"))
            LTTNNoOfShr.Text = FnAsgnCaptn(xmlDoc, "No. Of Shares", "NoOfShr", objTdll.FNReadResource(strMenuId & "_NoOfShr", strlang, "CAPTION"))
            LLBLShrAmt.Text = FnAsgnCaptn(xmlDoc, "Per Share Amount", "ShrAmt", objTdll.FNReadResource(strMenuId & "_ShrAmt", strlang, "CAPTION"))
            LTXTBrID.Text = FnAsgnCaptn(xmlDoc, "Branch ID", "BrID", objTdll.FNReadResource(strMenuId & "_BrID", strlang, "CAPTION"))
            LCBOCyID.Text = FnAsgnCaptn(xmlDoc, "Currency ID", "CyID", objTdll.FNReadResource(strMenuId & "_CyID", strlang, "CAPTION"))
            LTTNInsGrpID.Text = FnAsgnCaptn(xmlDoc, "Transaction ID", "InsGrpID", objTdll.FNReadResource(strMenuId & "_InsGrpID", strlang, "CAPTION"))

        Catch
            Throw
        End Try
    End Sub

#End Region

End Class
