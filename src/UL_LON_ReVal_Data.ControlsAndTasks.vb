' Moves data between the page's form controls and the shared dataset dsFlds, and runs round trips
' that send dsFlds as XML to objOMan and read the reply back. Before a save, print or UI-event
' round trip, FnAssignToDataset copies the controls into row 0 of each table. After any round
' trip, FuncGetXMLString rewrites dsFlds, and FnExecuteTask turns the returned task names into
' startup script. FnRetriveFromDs copies dataset values back into the controls. FnShowNonKeyFlds
' switches the form between key entry and detail entry by calling the enable functions with
' opposite flags.
Imports Microsoft.VisualBasic
Imports System.Web.UI
Imports System.Web.UI.WebControls
Imports System
Imports System.Web
Imports WELNONOFRW.FRW.TTXMLMessage.clsXMLMessage
Imports WELNONO.OM_CustInfo.OM_LON_ReVal
Imports WELNONOFRW

Partial Public Class UL_LON_ReVal_Data : Inherits System.Web.UI.Page

#Region " Methods implemented for XML<->Dataset,Ctrl<->Dataset,Ctrl<->CtrlProperties "
    ''' <summary>
    ''' Copies control values into row 0 of SAM_tERT, TBLCONTROL and TBLCONTROLDEF, and makes sure
    ''' TBLOMTASK has a row. FnExecuteValues, FnPrintValues and FnUIEventRtnFuncs call it first, so
    ''' the XML they send reflects what is on screen.
    ''' </summary>
    Public Function FnAssignToDataset() '' Public variables are assigned to the Dataset objects
        Dim row As DataRow
        Dim row2 As DataRow
        Dim row3 As DataRow
        Dim row4 As DataRow
        Dim row5 As DataRow
        Dim row6 As DataRow
        Dim row7 As DataRow

        Try
            ' Every table here holds a single working record at index 0. When the table is empty,
            ' a blank row is added first so that Rows(0) below cannot throw.
            If dsFlds.Tables("SAM_tERT").Rows.Count <= 0 Then
                row = dsFlds.Tables("SAM_tERT").NewRow
                dsFlds.Tables("SAM_tERT").Rows.Add(row)
            End If
            ' Values are stored as the controls' text, so an empty box becomes an empty string,
            ' not DBNull.
            With dsFlds.Tables("SAM_tERT").Rows(0)
                .Item("DBrID") = DTXTBrID.Text.ToString()
                .Item("BrID") = TXTBrID.Text.ToString()
                .Item("DAcctID") = DTXTAcctID.Text.ToString()
                .Item("AcctID") = TXTAcctID.Text.ToString()

                ' The attachment column takes the label's text, so whatever file name the label
                ' currently shows is what gets sent.
                .Item("Attachnew") = lblfilenamenew.Text.ToString()
                .Item("TXTSanctDt") = TXTSanctDt.Text.ToString()
                .Item("TXTSancAmt") = TXTSancAmt.Text.ToString()
                .Item("TXTROI") = TXTROI.Text.ToString()
                .Item("TXTRemarks") = TXTRemarks.Text.ToString()


            End With
            ' TBLCONTROL carries only the operating branch, taken from a hidden field that is not
            ' a visible input.
            If dsFlds.Tables("TBLCONTROL").Rows.Count <= 0 Then
                row3 = dsFlds.Tables("TBLCONTROL").NewRow
                dsFlds.Tables("TBLCONTROL").Rows.Add(row3)
            End If
            With dsFlds.Tables("TBLCONTROL").Rows(0)
                .Item("OprBrID") = HDNOprBrID.Value.ToString()
            End With
            ' TBLCONTROLDEF collects three hidden-field values. FnClearCtls and FnClearDataset
            ' blank the same three, so a column added here must be handled in both of those places
            ' as well.
            If dsFlds.Tables("TBLCONTROLDEF").Rows.Count <= 0 Then
                row4 = dsFlds.Tables("TBLCONTROLDEF").NewRow
                dsFlds.Tables("TBLCONTROLDEF").Rows.Add(row4)
            End If
            With dsFlds.Tables("TBLCONTROLDEF").Rows(0)
                .Item("HDU_PK_ID") = HDN_HDU_PK_ID.Value.ToString()
                .Item("URL") = HDN_URL.Value.ToString()
                .Item("DynTlBrChange") = HdnDynTlBrChange.Value.ToString()
            End With

            ' ProcClearOMTaskDS runs only after this guard, so it always finds at least one
            ' TBLOMTASK row.
            If dsFlds.Tables("TBLOMTASK").Rows.Count <= 0 Then
                row5 = dsFlds.Tables("TBLOMTASK").NewRow
                dsFlds.Tables("TBLOMTASK").Rows.Add(row5)
            End If

            ProcClearOMTaskDS(dsFlds) 'Overloaded in page


        Catch
            Throw
        End Try
    End Function

    ''' <summary>
    ''' This is the reverse of FnAssignToDataset. It fills the controls from row 0 of the same
    ''' tables and columns, usually after a reply has been loaded into dsFlds. Both methods map
    ''' columns to controls in the same way, so a column added to one must be added to the other.
    ''' </summary>
    Public Function FnRetriveFromDs() 'Dataset object values are assigned to the public variables
        Try

            ' The status spans are filled before the row guards run. They read evRec* values
            ' through FnRtnColValue, not from the tables below.
            sbRecStatus.InnerText = FnRtnColValue("evRecStatus")
            sbRecModifiedStatus.InnerText = FnRtnColValue("evRecModifiedStatus")
            sbModifiedBy.InnerText = FnRtnColValue("evModifiedBy")
            sbModifiedDate.InnerText = FnRtnColValue("evModifiedDate")

            Dim row As DataRow
            Dim row2 As DataRow
            Dim row3 As DataRow
            Dim row4 As DataRow
            Dim row5 As DataRow
            Dim row6 As DataRow
            Dim row7 As DataRow


            ' The empty-table guard applies here too. On an empty table, the controls are filled
            ' from a newly added blank row.
            If dsFlds.Tables("SAM_tERT").Rows.Count <= 0 Then
                row = dsFlds.Tables("SAM_tERT").NewRow
                dsFlds.Tables("SAM_tERT").Rows.Add(row)
            End If

            ' Each column passes through FnChkDBNull with the "String" type before it is assigned
            ' to a control's Text or Value.
            With dsFlds.Tables("SAM_tERT").Rows(0)
                DTXTBrID.Text = FnChkDBNull(.Item("DBrID"), "String")
                TXTBrID.Text = FnChkDBNull(.Item("BrID"), "String")
                DTXTAcctID.Text = FnChkDBNull(.Item("DAcctID"), "String")
                TXTAcctID.Text = FnChkDBNull(.Item("AcctID"), "String")
                lblfilenamenew.Text = FnChkDBNull(.Item("Attachnew"), "String")
                TXTSanctDt.Text = FnChkDBNull(.Item("TXTSanctDt"), "String")
                TXTSancAmt.Text = FnChkDBNull(.Item("TXTSancAmt"), "String")
                TXTROI.Text = FnChkDBNull(.Item("TXTROI"), "String")
                TXTRemarks.Text = FnChkDBNull(.Item("TXTRemarks"), "String")

            End With
            If dsFlds.Tables("TBLCONTROL").Rows.Count <= 0 Then
                row3 = dsFlds.Tables("TBLCONTROL").NewRow
                dsFlds.Tables("TBLCONTROL").Rows.Add(row3)
            End If
            With dsFlds.Tables("TBLCONTROL").Rows(0)
                HDNOprBrID.Value = FnChkDBNull(.Item("OprBrID"), "String")
            End With
            If dsFlds.Tables("TBLCONTROLDEF").Rows.Count <= 0 Then
                row4 = dsFlds.Tables("TBLCONTROLDEF").NewRow
                dsFlds.Tables("TBLCONTROLDEF").Rows.Add(row4)
            End If
            With dsFlds.Tables("TBLCONTROLDEF").Rows(0)
                HDN_HDU_PK_ID.Value = FnChkDBNull(.Item("HDU_PK_ID"), "String")
                HDN_URL.Value = FnChkDBNull(.Item("URL"), "String")
                HdnDynTlBrChange.Value = FnChkDBNull(.Item("DynTlBrChange"), "String")
            End With

            If dsFlds.Tables("TBLOMTASK").Rows.Count <= 0 Then
                row5 = dsFlds.Tables("TBLOMTASK").NewRow
                dsFlds.Tables("TBLOMTASK").Rows.Add(row5)
            End If

            ' FnGetOMTaskGroup receives the dataset only after TBLOMTASK is sure to have a row.
            FnGetOMTaskGroup(dsFlds)

        Catch
            Throw
        End Try
    End Function

    Public Function FnClearParentFrmCtls() 'Controls on this page other than those on the reusable main page are cleared
        Try
        Catch
            Throw
        End Try
    End Function


    ''' <summary>
    ''' Ctrl is late-bound, so any object with a settable Checked property works. Only the exact
    ''' string "Y" sets it to True. Any other value, including an empty string or "N", sets it to
    ''' False.
    ''' </summary>
    Private Function FnSetBlnValue(ByRef Ctrl As Object, ByVal CtrlValue As String)
        Try
            If CtrlValue = "Y" Then
                Ctrl.Checked = True
            Else
                Ctrl.Checked = False
            End If
        Catch
            Throw
        End Try
    End Function

    ''' <summary>
    ''' Clears only the three hidden fields that feed TBLCONTROLDEF. The visible text boxes are
    ''' cleared by FnClearKeyCtls.
    ''' </summary>
    Public Function FnClearCtls() 'All page controls are cleared
        Try
            HDN_HDU_PK_ID.Value = ""
            HDN_URL.Value = ""
            HdnDynTlBrChange.Value = ""
        Catch
            Throw
        End Try
    End Function

    Public Function FnClearParentFrmKeyCtls() 'Key page controls present on reusable main page are cleared
        Try
        Catch
            Throw
        End Try
    End Function

    ''' <summary>
    ''' Clears the account ID boxes and the detail fields. Both branch ID boxes are left unchanged,
    ''' so a user can move to another account in the same branch without re-entering it.
    ''' </summary>
    Public Function FnClearKeyCtls() 'Controls that are set as keys are cleared here
        Try
            DTXTAcctID.Text = ""
            TXTAcctID.Text = ""
            lblfilenamenew.Text = ""
            TXTSanctDt.Text = ""
            TXTSancAmt.Text = ""
            TXTROI.Text = ""
            TXTRemarks.Text = ""

        Catch
            Throw
        End Try
    End Function

    Public Function FnFocusToFirstCtl() 'Default focus is set for the control
        Try


            If IsChildPage Then

            End If

        Catch
            Throw
        End Try
    End Function
    ''--- Enable/'Disable Functions

    Public Function FnEnableParentFrmCtls(ByVal Enabled As Boolean) 'Controls on reusable main page are enabled/disabled
        Try
        Catch
            Throw
        End Try
    End Function

    ''' <summary>
    ''' TXTRemarks is the only control switched here. The sanction date, amount and ROI boxes keep
    ''' their current Enabled state.
    ''' </summary>
    Public Function FnEnableCtls(ByVal Enabled As Boolean) 'Page controls are enabled/disabled
        Try
            TXTRemarks.Enabled = Enabled
        Catch
            Throw
        End Try
    End Function

    Public Function FnEnableParentFrmBtnCtls(ByVal Enabled As Boolean) 'Sets the Parent form's button controls
        Try
        Catch
            Throw
        End Try
    End Function

    Public Function FnEnableBtnCtls(ByVal Enabled As Boolean) 'Sets the Child form's button controls
        Try

        Catch
            Throw
        End Try
    End Function

    Public Function FnEnableParentFrmKeyCtls(ByVal Enabled As Boolean) 'Key page controls present on reusable main page are enabled/disabled
        Try
        Catch
            Throw
        End Try
    End Function

    ''' <summary>
    ''' FnShowNonKeyFlds calls this with the opposite of its flag, so the branch and account IDs can
    ''' be edited only while the detail fields are locked, and the reverse.
    ''' </summary>
    Public Function FnEnableKeyCtls(ByVal Enabled As Boolean) 'Controls that are set as keys are enabled/disabled here
        Try
            TXTBrID.Enabled = Enabled
            TXTAcctID.Enabled = Enabled
        Catch
            Throw
        End Try
    End Function

    Public Function FnEnableParentFrmSubKeyCtls(ByVal Enabled As Boolean) 'Sets the Enable/Disable property of the find buttons on the Parent page
        Try
        Catch
            Throw
        End Try
    End Function

    ''' <summary>
    ''' Controls the find buttons next to the branch and account ID boxes, following the same flag
    ''' as FnEnableKeyCtls.
    ''' </summary>
    Public Function FnEnableSubKeyCtls(ByVal Enabled As Boolean) 'Sets the Enable/Disable property of the find buttons on the Child page
        Try

            ' HTML controls use Disabled rather than Enabled, so the flag is inverted.
            TTFTXTBrID.Disabled = Not Enabled
            TTFTXTAcctID.Disabled = Not Enabled

            ' The class attribute is removed and then added again, so each button ends up with
            ' exactly one class: "find" when usable, "finddisabled" when locked.
            TTFTXTBrID.Attributes.Remove("Class")
            TTFTXTAcctID.Attributes.Remove("Class")

            If Enabled Then
                TTFTXTBrID.Attributes.Add("Class", "find")
                TTFTXTAcctID.Attributes.Add("Class", "find")

            Else
                TTFTXTBrID.Attributes.Add("Class", "finddisabled")
                TTFTXTAcctID.Attributes.Add("Class", "finddisabled")

            End If

        Catch
            Throw
        End Try
    End Function

    Public Function FnEnableParentFrmSubCtls(ByVal Enabled As Boolean) 'Sets the other controls on the Parent page
        Try
        Catch
            Throw
        End Try
    End Function

    Public Function FnEnableSubCtls(ByVal Enabled As Boolean) 'Sets other controls on the Child page
        Try
        Catch
            Throw
        End Try
    End Function

    'XML Retrieval for Detail Table
    Public Function FnGetOrSetAddDet(ByVal CtlName As String, ByVal TableName As String, ByVal SetXml As Boolean)
        ' Copies one column from row 0 of the named table into the hidden field Hdnxml, so the
        ' client can read it. The table must already hold a row. When SetXml is False, nothing
        ' happens.
        Try
            If SetXml = True Then
                Hdnxml.Value = dsFlds.Tables(TableName).Rows(0)(CtlName)
            End If
        Catch
            Throw
        End Try
    End Function

    'Dataset Reset...If there are no rows, a new row is added...Required for XML Message Schema Validation
    Public Function FnClearDataset()
        ' Unlike FnAssignToDataset, this does not read the controls. The row guards ensure each
        ' table has a row 0, and fixed columns are set to empty strings.
        Try
            Dim row As DataRow
            Dim row2 As DataRow
            Dim row3 As DataRow
            Dim row4 As DataRow
            Dim row5 As DataRow
            Dim row6 As DataRow
            Dim row7 As DataRow

            If dsFlds.Tables("SAM_tERT").Rows.Count <= 0 Then
                row = dsFlds.Tables("SAM_tERT").NewRow
                dsFlds.Tables("SAM_tERT").Rows.Add(row)
            End If
            ' The SAM_tERT row is created if missing, but none of its columns are reset. Any
            ' values already in it stay.
            With dsFlds.Tables("SAM_tERT").Rows(0)

            End With
            ' Only OprBrID in TBLCONTROL and the three TBLCONTROLDEF columns are blanked. This
            ' matches the hidden fields cleared by FnClearCtls.
            If dsFlds.Tables("TBLCONTROL").Rows.Count <= 0 Then
                row3 = dsFlds.Tables("TBLCONTROL").NewRow
                dsFlds.Tables("TBLCONTROL").Rows.Add(row3)
            End If
            With dsFlds.Tables("TBLCONTROL").Rows(0)
                .Item("OprBrID") = ""
            End With
            If dsFlds.Tables("TBLCONTROLDEF").Rows.Count <= 0 Then
                row4 = dsFlds.Tables("TBLCONTROLDEF").NewRow
                dsFlds.Tables("TBLCONTROLDEF").Rows.Add(row4)
            End If
            With dsFlds.Tables("TBLCONTROLDEF").Rows(0)
                .Item("HDU_PK_ID") = ""
                .Item("URL") = ""
                .Item("DynTlBrChange") = ""
            End With

            If dsFlds.Tables("TBLOMTASK").Rows.Count <= 0 Then
                row5 = dsFlds.Tables("TBLOMTASK").NewRow
                dsFlds.Tables("TBLOMTASK").Rows.Add(row5)
            End If

            ' As in FnAssignToDataset, the task dataset is cleared last, after its row is
            ' guaranteed to exist.
            ProcClearOMTaskDS(dsFlds) 'Overloaded in page

        Catch
            Throw
        End Try
    End Function

    ''' <summary>
    ''' Switches the form between two modes. When ShwNonKeyflds is True, the detail fields are
    ''' editable and the key fields and find buttons are locked. When it is False, the reverse
    ''' holds. For example, passing True on a non-child page enables TXTRemarks, disables TXTBrID
    ''' and TXTAcctID, and gives both find buttons the "finddisabled" class.
    ''' </summary>
    Public Function FnShowNonKeyFlds(ByVal ShwNonKeyflds As Boolean, Optional ByVal IsSetFocus As Boolean = True)

        Try
            ' On a child page, every control group on the parent form is locked, whatever the
            ' flag. Only the controls on this page follow ShwNonKeyflds.
            If IsChildPage = True Then
                FnEnableParentFrmCtls(False)
                FnEnableParentFrmSubCtls(False)
                FnEnableParentFrmKeyCtls(False)
                FnEnableParentFrmSubKeyCtls(False)
            Else
                ' The parent form follows the same rule as this page: non-key groups get the flag
                ' and key groups get its opposite.
                FnEnableParentFrmCtls(ShwNonKeyflds)
                FnEnableParentFrmSubCtls(ShwNonKeyflds)
                FnEnableParentFrmKeyCtls(Not ShwNonKeyflds)
                FnEnableParentFrmSubKeyCtls(Not ShwNonKeyflds)
            End If

            ' This page's groups are always set, whether or not it is a child page.
            FnEnableCtls(ShwNonKeyflds)
            FnEnableSubCtls(ShwNonKeyflds)
            FnEnableKeyCtls(Not ShwNonKeyflds)
            FnEnableSubKeyCtls(Not ShwNonKeyflds)

            ' Focus goes to the group that was just enabled. Pass IsSetFocus as False when
            ' toggling should not move the cursor.
            If IsSetFocus = True Then
                If ShwNonKeyflds Then
                    FnFocusToFirstCtl()
                Else
                    FnFocusToFirstKCtl()
                End If
            End If

        Catch
            Throw
        End Try
    End Function

    Public Function FnFocusToFirstKCtl() 'Default focus is set for the control
        Try

        Catch
            Throw
        End Try
    End Function

    ''' <summary>
    ''' Runs a save round trip, and returns the first element of the reply array as the result
    ''' message.
    ''' </summary>
    Public Function FnExecuteValues()
        Try

            Dim strMsg() As String
            ' Control values must be in the dataset before FuncSetXMLString serializes it.
            ' Otherwise the old dataset contents would be sent.
            FnAssignToDataset()
            ' The request timestamp is written into the evDateTime column just before
            ' serialization, formatted with the application's DateFormat.
            FnChangeColValues("evDateTime", FnDateTimeStamp(Global_asax.DateFormat), False)
            ' The dataset becomes an XML string, FnSetToDB processes it, and the result comes back
            ' as a string array. Element 0 is the message and element 1 is the reply XML.
            strMsg = objOMan.FnSetToDB(objXmlMsg.FuncSetXMLString(ColnEntVar, dsFlds, StrErrMsg), blnAllowOverride)
            ' The reply XML is loaded back into dsFlds, replacing its contents. This must happen
            ' before FnExecuteTask, which reads evTaskName from the refreshed data.
            objXmlMsg.FuncGetXMLString(strMsg(1), ColnEntVar, dsFlds, StrRtnErrMsg, StrDetXmlSchema)
            ' The function returns the message element. The reply XML in element 1 has already
            ' been applied to dsFlds.
            FnExecuteValues = strMsg(0)
            ' Task names returned in the reply are registered as script only after the dataset has
            ' been refreshed.
            FnExecuteTask()
        Catch
            Throw
        End Try
    End Function

    ''' <summary>
    ''' Follows exactly the same steps as FnExecuteValues, including the FnSetToDB call. Only the
    ''' name of the return variable differs.
    ''' </summary>
    Public Function FnPrintValues()
        Try

            Dim strMsg() As String
            FnAssignToDataset()
            FnChangeColValues("evDateTime", FnDateTimeStamp(Global_asax.DateFormat), False)
            strMsg = objOMan.FnSetToDB(objXmlMsg.FuncSetXMLString(ColnEntVar, dsFlds, StrErrMsg), blnAllowOverride)
            objXmlMsg.FuncGetXMLString(strMsg(1), ColnEntVar, dsFlds, StrRtnErrMsg, StrDetXmlSchema)
            FnPrintValues = strMsg(0)
            FnExecuteTask()
        Catch
            Throw
        End Try
    End Function

    ''' <summary>
    ''' Same round trip as FnExecuteValues, but it calls FnCallFrmUIEvent and passes the control
    ''' name and event name, so the server can respond to a single UI event rather than a save.
    ''' </summary>
    Public Function FnUIEventRtnFuncs(ByVal CtlName As String, ByVal EventName As String) As String
        Try
            Dim strMsg() As String
            FnAssignToDataset()
            FnChangeColValues("evDateTime", FnDateTimeStamp(Global_asax.DateFormat), False)
            ' blnAllowOverride is passed through unchanged, just as in the save and init round
            ' trips.
            strMsg = objOMan.FnCallFrmUIEvent(objXmlMsg.FuncSetXMLString(ColnEntVar, dsFlds, StrErrMsg), CtlName, EventName, blnAllowOverride)
            objXmlMsg.FuncGetXMLString(strMsg(1), ColnEntVar, dsFlds, StrRtnErrMsg, StrDetXmlSchema)
            FnUIEventRtnFuncs = strMsg(0)
            FnExecuteTask()
        Catch
            Throw
        End Try
    End Function

    ''' <summary>
    ''' No FnAssignToDataset call is made here. The dataset is sent exactly as it was loaded,
    ''' because the controls have not been filled yet at this point.
    ''' </summary>
    Public Function FnPageInitFuncs() As String 'This method is called once the response XML has been generated and dataset populated (ReadXML Method)

        Try
            Dim strMsg() As String
            ' Only the timestamp is refreshed before the dataset is serialized for FnInitPage.
            FnChangeColValues("evDateTime", FnDateTimeStamp(Global_asax.DateFormat), False)
            strMsg = objOMan.FnInitPage(objXmlMsg.FuncSetXMLString(ColnEntVar, dsFlds, StrErrMsg), blnAllowOverride)
            objXmlMsg.FuncGetXMLString(strMsg(1), ColnEntVar, dsFlds, StrRtnErrMsg, StrDetXmlSchema)
            FnPageInitFuncs = strMsg(0)
            FnExecuteTask()
        Catch
            Throw
        End Try
    End Function

    ''' <summary>
    ''' Splits a "|"-separated list of task names. With a function name, it builds one JavaScript
    ''' call per task, for example "A|B" with FnExecuteTasks gives
    ''' "FnExecuteTasks('A');FnExecuteTasks('B');". With an empty function name, it passes each task
    ''' to FnExeCuteServerTasks and returns no script.
    ''' </summary>
    Private Function FnSplitTaskGrp(ByVal Value As String, ByVal FnName As String) As String 'This function will split the escape separated tasks from the value passed and will generate javascript function call script
        Dim jsString As String
        Try
            Dim strAry() As String
            Dim strAryLen As Integer
            Dim i As Integer
            ' Split always returns at least one element, so a value with no "|" yields a single
            ' task.
            strAry = Split(Value, "|")
            strAryLen = strAry.Length - 1
            For i = 0 To strAryLen
                ' The function name is checked inside the loop, but it is the same for every task,
                ' so one call either builds script for all tasks or runs all of them on the
                ' server.
                If FnName <> "" Then
                    jsString = jsString & FnName & "('" & strAry(i) & "');"
                Else
                    ' jsString is never appended in this branch, so the function returns Nothing
                    ' for a server-side pass.
                    FnExeCuteServerTasks(strAry(i))
                End If
            Next

            ' Concatenation with & treats the initial Nothing as an empty string, so the first
            ' call has no leading text.
            Return jsString
        Catch
            Throw
        End Try
    End Function

    ''' <summary>
    ''' Reads the task list returned by the last round trip and runs it twice: once as client
    ''' startup script and once through the server-side pass. IsFromPB only changes the key under
    ''' which the script is registered.
    ''' </summary>
    Public Function FnExecuteTask(Optional ByVal IsFromPB As Boolean = False) As String
        Try
            'Execution of JAVA SCRIPT Task
            ViewState("ScrTaskName") = FnRtnColValue("evTaskName")
            Dim strScr As String
            ' When no tasks are returned, no script is registered and AsgnEntColintoStorage is not
            ' called.
            If ViewState("ScrTaskName") <> "" Then
                ' The generated calls are wrapped in a script element so that a startup block
                ' registered on the page can run them.
                strScr = "<SCRIPT language='javascript'>" & FnSplitTaskGrp(ViewState("ScrTaskName"), "FnExecuteTasks") & "</SCRIPT>"

                ' The two key names let both scripts be registered in one request. A second
                ' registration under the same key would be ignored by RegisterStartupScript.
                If Not IsFromPB Then
                    RegisterStartupScript("ExecuteTask", strScr)
                Else
                    RegisterStartupScript("DefaultExecuteTask", strScr)
                End If

                ' The same list is split again, this time with no function name, so that each task
                ' goes through FnExeCuteServerTasks. The return value is discarded.
                FnSplitTaskGrp(ViewState("ScrTaskName"), "")
                ' The entity columns are stored only after both task passes have run.
                AsgnEntColintoStorage()

            End If
        Catch
            Throw
        End Try
    End Function

    ''' <summary>
    ''' Returns fixed XML that maps page control names to display captions. Each pair sits in its
    ''' own Table element under a single DETAIL root.
    ''' </summary>
    Public Function FnXMLforCaption() As String
        Try
            ' The string is built by concatenation, so a missing tag or a misplaced quote in any
            ' piece makes the whole document malformed. Spaces between elements do not change the
            ' pairs.
            Return "<DETAIL>" & _
            "  <Table>" & _
            "    <PageCtlName>AcctID</PageCtlName>" & _
            "    <PageCtlCaption>Account ID</PageCtlCaption>" & _
            "  </Table>" & _
             "  <Table>" & _
             "    <PageCtlName>BrID</PageCtlName>" & _
             "    <PageCtlCaption>Branch ID</PageCtlCaption>" & _
             "  </Table>" & _
             "  <Table>" & _
            "    <PageCtlName>Purpose</PageCtlName>" & _
            "    <PageCtlCaption>Purpose</PageCtlCaption>" & _
            "  </Table>" & _
            "  <Table>" & _
             "    <PageCtlName>OprBrID</PageCtlName>" & _
             "    <PageCtlCaption>OprBrID</PageCtlCaption>" & _
             "  </Table>" & _
             "  <Table>" & _
              "    <PageCtlName>PGCaption</PageCtlName>" & _
              "    <PageCtlCaption>Post Dated Cheque Details</PageCtlCaption>" & _
              "  </Table>" & _
              "  <Table>" & _
               "    <PageCtlName>PrdID</PageCtlName>" & _
               "    <PageCtlCaption>Product ID</PageCtlCaption>" & _
               "  </Table>" & _
             " <Table>" & _
              "    <PageCtlName>Fileno</PageCtlName>" & _
              "    <PageCtlCaption>File Number</PageCtlCaption>" & _
              "  </Table>" & _
             "<Table>" & _
             "    <PageCtlName>SancAmt</PageCtlName>" & _
             "    <PageCtlCaption>Sanction Amount</PageCtlCaption>" & _
             "  </Table>" & _
             "<Table>" & _
             "    <PageCtlName>DisbAmt</PageCtlName>" & _
             "    <PageCtlCaption>Disbursement Amount</PageCtlCaption>" & _
             "  </Table>" & _
             "<Table>" & _
             "    <PageCtlName>FDisb</PageCtlName>" & _
             "    <PageCtlCaption>First Disbursement</PageCtlCaption>" & _
             "  </Table>" & _
                 "<Table>" & _
             "    <PageCtlName>Lasdisb</PageCtlName>" & _
             "    <PageCtlCaption>Last Disbursement</PageCtlCaption>" & _
             "  </Table>" & _
             "<Table>" & _
             "    <PageCtlName>Acctstat</PageCtlName>" & _
             "    <PageCtlCaption>Account Status</PageCtlCaption>" & _
             "  </Table>" & _
             "<Table>" & _
             "    <PageCtlName>Accstatnpa</PageCtlName>" & _
             "    <PageCtlCaption>Account Status-NPA</PageCtlCaption>" & _
             "  </Table>" & _
      "<Table>" & _
       "    <PageCtlName>SecID</PageCtlName>" & _
       "    <PageCtlCaption>Sanction Amount</PageCtlCaption>" & _
       "  </Table>" & _
        "<Table>" & _
       "    <PageCtlName>PropID</PageCtlName>" & _
       "    <PageCtlCaption>Loan Amount</PageCtlCaption>" & _
       "  </Table>" & _
              "<Table>" & _
       "    <PageCtlName>RevPropID</PageCtlName>" & _
       "    <PageCtlCaption>Revised Loan Amount</PageCtlCaption>" & _
       "  </Table>" & _
         "<Table>" & _
       "    <PageCtlName>RevEMI</PageCtlName>" & _
       "    <PageCtlCaption>Revised EMI</PageCtlCaption>" & _
       "  </Table>" & _
         "<Table>" & _
       "    <PageCtlName>RevTenr</PageCtlName>" & _
       "    <PageCtlCaption>Revised Tenure</PageCtlCaption>" & _
       "  </Table>" & _
     " <Table>" & _
        "    <PageCtlName>RevROI</PageCtlName>" & _
        "    <PageCtlCaption>Revised ROI</PageCtlCaption>" & _
        "  </Table>" & _
     " <Table>" & _
        "    <PageCtlName>ExROI</PageCtlName>" & _
        "    <PageCtlCaption>Existing ROI</PageCtlCaption>" & _
        "  </Table>" & _
     " <Table>" & _
        "    <PageCtlName>ExTenr</PageCtlName>" & _
        "    <PageCtlCaption>Existing Tenure</PageCtlCaption>" & _
        "  </Table>" & _
         "<Table>" & _
       "    <PageCtlName>RezVal</PageCtlName>" & _
       "    <PageCtlCaption>Existing EMI</PageCtlCaption>" & _
       "  </Table>" & _
           "<Table>" & _
       "    <PageCtlName>Linkaccts</PageCtlName>" & _
       "    <PageCtlCaption>Linked Accounts</PageCtlCaption>" & _
       "  </Table>" & _
               "<Table>" & _
       "    <PageCtlName>Marketval</PageCtlName>" & _
       "    <PageCtlCaption>Market Value</PageCtlCaption>" & _
       "  </Table>" & _
     " <Table>" & _
        "    <PageCtlName>Asondate</PageCtlName>" & _
        "    <PageCtlCaption>Asondate</PageCtlCaption>" & _
        "  </Table>" & _
       "<Table>" & _
       "    <PageCtlName>MarBui</PageCtlName>" & _
       "    <PageCtlCaption>Market value Building</PageCtlCaption>" & _
       "  </Table>" & _
           "<Table>" & _
       "    <PageCtlName>Totasec</PageCtlName>" & _
       "    <PageCtlCaption>Total Securtiy</PageCtlCaption>" & _
       "  </Table>" & _
       "<Table>" & _
       "    <PageCtlName>Propstat</PageCtlName>" & _
       "    <PageCtlCaption>Property Status</PageCtlCaption>" & _
       "  </Table>" & _
       "<Table>" & _
       "    <PageCtlName>Updateby</PageCtlName>" & _
       "    <PageCtlCaption>Update By</PageCtlCaption>" & _
       "  </Table>" & _
        "<Table>" & _
        "    <PageCtlName>Updateon</PageCtlName>" & _
        "    <PageCtlCaption>Updated On</PageCtlCaption>" & _
        "  </Table>" & _
        "<Table>" & _
        "    <PageCtlName>Lastupdate</PageCtlName>" & _
        "    <PageCtlCaption>Last Updated On</PageCtlCaption>" & _
        "  </Table>" & _
        "<Table>" & _
        "    <PageCtlName>LastApproval</PageCtlName>" & _
        "    <PageCtlCaption>Last Approval</PageCtlCaption>" & _
        "  </Table>" & _
        "<Table>" & _
        "    <PageCtlName>Attach</PageCtlName>" & _
        "    <PageCtlCaption>Attach</PageCtlCaption>" & _
        "  </Table>" & _
            "</DETAIL>"

        Catch
            Throw
        End Try
    End Function


    ''' <summary>
    ''' FnSplitTaskGrp calls this once for each task name when it runs without a script function
    ''' name.
    ''' </summary>
    Private Function FnExeCuteServerTasks(ByVal TaskName As String)

    End Function


#End Region

End Class
