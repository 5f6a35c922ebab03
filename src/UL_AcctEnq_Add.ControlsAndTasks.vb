' Keeps the page's purpose, branch, product and account controls in step with a four-table DETAIL
' dataset, dsFlds, and sends that dataset to objOMan as XML. FnInitDataset builds the tables with
' one row each. FnAssignToDataset copies control values in, and FnRetriveFromDs copies them back
' out. The delete, execute, print and UI-event methods share one sequence: fill the dataset, stamp
' evDateTime, send the XML from objXmlMsg.FuncSetXMLString, load the reply back into dsFlds,
' return the first reply element, then run any task groups named in evTaskName. The enable, clear
' and focus methods switch the page between key entry on CBOPurpose and the remaining fields.
#Region "System NameSpaces"

Imports System
Imports System.Web.UI
Imports System.ComponentModel
Imports System.Data
Imports System.Drawing
Imports System.Web
Imports System.Web.UI.WebControls
Imports System.Web.UI.HtmlControls
Imports System.Web.Configuration

#End Region
Partial Public Class UL_AcctEnq_Add
    Inherits System.Web.UI.Page

    ''' <summary>
    ''' Controls are copied into dsFlds first so the request reflects what is on screen. The reply
    ''' XML then overwrites dsFlds, so a later FnRetriveFromDs shows what the back end returned
    ''' rather than what was typed.
    ''' </summary>
    Public Function FnDeleteValues() As String
        Try
            FnAssignToDataset()
            ' Stamped before FuncSetXMLString runs, so the timestamp is part of the request that
            ' is sent.
            FnChangeColValues("evDateTime", FnDateTimeStamp(Global_asax.DateFormat), False)

            Dim arrRtnMsg() As String
            ' arrRtnMsg(0) is returned to the caller and arrRtnMsg(1) carries the reply XML, so the back
            ' end must return at least two elements.
            arrRtnMsg = objOMan.FnDeleteFrmDB(objXmlMsg.FuncSetXMLString(ColnEntVar, dsFlds, StrErrMsg), blnAllowOverride)
            objXmlMsg.FuncGetXMLString(arrRtnMsg(1), ColnEntVar, dsFlds, StrRtnErrMsg, StrDetXmlSchema)
            FnDeleteValues = arrRtnMsg(0)
            ' Called last, so the evTaskName lookup inside FnExecuteTask sees whatever
            ' FuncGetXMLString loaded from the reply.
            FnExecuteTask()

        Catch
            Throw
        End Try
    End Function
    ''' <summary>
    ''' Builds the DETAIL dataset that every other method here indexes by table name. Each table
    ''' gets exactly one row, and all later code works on Rows(0). Rows are added before their
    ''' columns, which DataTable allows: the existing row takes DBNull for each column added
    ''' afterwards, which is why readers pass values through FnChkDBNull. The function returns
    ''' Nothing.
    ''' </summary>
    Public Function FnInitDataset()
        Try
            dsFlds = New DataSet
            dsFlds.DataSetName = "DETAIL"
            ' SAM_tECSAdv holds pairs of columns: a D-prefixed column for the text shown or typed
            ' and a plain column for the underlying value, for example DPurpose and Purpose.
            dsFlds.Tables.Add("SAM_tECSAdv")
            Dim objRow As DataRow
            Dim objCol As DataColumnCollection
            objRow = dsFlds.Tables("SAM_tECSAdv").NewRow
            dsFlds.Tables("SAM_tECSAdv").Rows.Add(objRow)
            objCol = dsFlds.Tables("SAM_tECSAdv").Columns
            With objCol
                .Add("DPurpose", System.Type.GetType("System.String"))
                .Add("Purpose", System.Type.GetType("System.String"))
                .Add("DBranchId", System.Type.GetType("System.String"))
                .Add("BranchId", System.Type.GetType("System.String"))
                .Add("DProductId", System.Type.GetType("System.String"))
                .Add("ProductId", System.Type.GetType("System.String"))
                .Add("DAccountId", System.Type.GetType("System.String"))
                .Add("AccountId", System.Type.GetType("System.String"))
            End With
            ' TBLCONTROL carries whole-control payloads; Grid_ECS receives the grid dataset
            ' serialised as one XML string.
            dsFlds.Tables.Add("TBLCONTROL")
            objRow = dsFlds.Tables("TBLCONTROL").NewRow
            dsFlds.Tables("TBLCONTROL").Rows.Add(objRow)
            objCol = dsFlds.Tables("TBLCONTROL").Columns
            With objCol
                .Add("BtnUpload", System.Type.GetType("System.String"))
                .Add("Grid_ECS", System.Type.GetType("System.String"))
            End With
            ' TBLCONTROLDEF mirrors the page's four hidden fields so their values travel with the
            ' dataset.
            dsFlds.Tables.Add("TBLCONTROLDEF")
            objRow = dsFlds.Tables("TBLCONTROLDEF").NewRow
            dsFlds.Tables("TBLCONTROLDEF").Rows.Add(objRow)
            objCol = dsFlds.Tables("TBLCONTROLDEF").Columns
            With objCol
                .Add("HDU_PK_ID", System.Type.GetType("System.String"))
                .Add("URL", System.Type.GetType("System.String"))
                .Add("DynTlBrChange", System.Type.GetType("System.String"))
                .Add("DisableAll", System.Type.GetType("System.String"))
            End With
            ' TBLOMTASK's single row is not read or written by name here; it is handed on through
            ' ProcClearOMTaskDS and FnGetOMTaskGroup.
            dsFlds.Tables.Add("TBLOMTASK")
            objRow = dsFlds.Tables("TBLOMTASK").NewRow
            dsFlds.Tables("TBLOMTASK").Rows.Add(objRow)
            objCol = dsFlds.Tables("TBLOMTASK").Columns
            With objCol
                .Add("CTLID", System.Type.GetType("System.String"))
                .Add("ENABLE", System.Type.GetType("System.String"))
                .Add("VISIBLE", System.Type.GetType("System.String"))
                .Add("READONLY", System.Type.GetType("System.String"))
                .Add("ROWHIDE", System.Type.GetType("System.String"))
                .Add("CLEARCTL", System.Type.GetType("System.String"))
                .Add("FOCUSTOCTRL", System.Type.GetType("System.String"))
            End With
        Catch
            Throw
        End Try
        Return Nothing
    End Function
    ''' <summary>
    ''' Copies the current control values into Rows(0) of each table. A missing row is recreated
    ''' first so that Rows(0) cannot throw on an empty table. BtnUpload is not written here; only
    ''' FnClearDataset sets it.
    ''' </summary>
    Public Function FnAssignToDataset()
        Try
            Dim objRow, objFRow As DataRow
            If dsFlds.Tables("SAM_tECSAdv").Rows.Count <= 0 Then
                objRow = dsFlds.Tables("SAM_tECSAdv").NewRow
                dsFlds.Tables("SAM_tECSAdv").Rows.Add(objRow)
            End If
            objFRow = dsFlds.Tables("SAM_tECSAdv").Rows(0)
            With objFRow
                '## This is a Dummy field and will map user typed value here.
                .Item("DPurpose") = DCBOPurpose.Text.ToString
                .Item("Purpose") = CBOPurpose.SelectedItem.Value.ToString
                .Item("DBranchId") = DTXTBranchId.Text.ToString
                ' The CType casts treat TXTBranchId and its siblings as TextBox, so a control of
                ' another type makes the cast throw and the Catch rethrows it.
                .Item("BranchId") = CType(TXTBranchId, TextBox).Text.ToString
                .Item("DProductId") = DTXTProductId.Text.ToString
                .Item("ProductId") = CType(TXTProductId, TextBox).Text.ToString
                .Item("DAccountId") = DTXTAccountId.Text.ToString
                .Item("AccountId") = CType(TXTAccountId, TextBox).Text.ToString
            End With
            If dsFlds.Tables("TBLCONTROL").Rows.Count <= 0 Then
                objRow = dsFlds.Tables("TBLCONTROL").NewRow
                dsFlds.Tables("TBLCONTROL").Rows.Add(objRow)
            End If
            objFRow = dsFlds.Tables("TBLCONTROL").Rows(0)
            With objFRow
                ' The whole grid dataset ds is stored as a single XML string; FnRetriveFromDs
                ' later puts it back into btnHidden.
                .Item("Grid_ECS") = ds.GetXml
            End With
            If dsFlds.Tables("TBLCONTROLDEF").Rows.Count <= 0 Then
                objRow = dsFlds.Tables("TBLCONTROLDEF").NewRow
                dsFlds.Tables("TBLCONTROLDEF").Rows.Add(objRow)
            End If
            objFRow = dsFlds.Tables("TBLCONTROLDEF").Rows(0)
            With objFRow
                .Item("HDU_PK_ID") = HDN_HDU_PK_ID.Value.ToString
                .Item("URL") = HDN_URL.Value.ToString
                .Item("DynTlBrChange") = HdnDynTlBrChange.Value.ToString
                .Item("DisableAll") = HDNDisableAll.Value.ToString
            End With
            If dsFlds.Tables("TBLOMTASK").Rows.Count <= 0 Then
                objRow = dsFlds.Tables("TBLOMTASK").NewRow
                dsFlds.Tables("TBLOMTASK").Rows.Add(objRow)
            End If
            ' ProcClearOMTaskDS receives the whole dataset only after the TBLOMTASK row is
            ' guaranteed to exist.
            ProcClearOMTaskDS(dsFlds)
        Catch
            Throw
        End Try
    End Function
    ''' <summary>
    ''' Reverse of FnAssignToDataset: pushes Rows(0) of each table back into the controls.
    ''' FnChkDBNull turns DBNull into text, so columns never set since FnInitDataset do not fail.
    ''' The status labels come first and are read through FnRtnColValue, not from dsFlds.
    ''' </summary>
    Public Function FnRetriveFromDs()
        Try
            sbRecStatus.InnerText = FnRtnColValue("evRecStatus")
            sbRecModifiedStatus.InnerText = FnRtnColValue("evRecModifiedStatus")
            sbModifiedBy.InnerText = FnRtnColValue("evModifiedBy")
            sbModifiedDate.InnerText = FnRtnColValue("evModifiedDate")
            Dim objRow, objFRow, objCRow, objGRow, objMRow As DataRow
            If dsFlds.Tables("SAM_tECSAdv").Rows.Count <= 0 Then
                objRow = dsFlds.Tables("SAM_tECSAdv").NewRow
                dsFlds.Tables("SAM_tECSAdv").Rows.Add(objRow)
            End If
            objFRow = dsFlds.Tables("SAM_tECSAdv").Rows(0)
            With objFRow
                ' The selection is cleared first so that only the matched item ends up selected.
                ' The stored Purpose must equal one of the list's item values; otherwise
                ' FindByValue returns Nothing, setting Selected on it throws, and the Catch
                ' rethrows.
                CBOPurpose.ClearSelection()
                CBOPurpose.Items.FindByValue(FnChkDBNull(.Item("Purpose"), "String")).Selected = True
                DTXTBranchId.Text = FnChkDBNull(.Item("DBranchId"), "String")
                CType(TXTBranchId, TextBox).Text = FnChkDBNull(.Item("BranchId"), "String")
                DTXTProductId.Text = FnChkDBNull(.Item("DProductId"), "String")
                CType(TXTProductId, TextBox).Text = FnChkDBNull(.Item("ProductId"), "String")
                DTXTAccountId.Text = FnChkDBNull(.Item("DAccountId"), "String")
                CType(TXTAccountId, TextBox).Text = FnChkDBNull(.Item("AccountId"), "String")
                ' When ViewState FLAG was never set, VB compares Nothing as an empty string, so it
                ' differs from "1" and DPurpose is restored. Only FLAG = "1" keeps the text
                ' already in DCBOPurpose.
                If Me.ViewState("FLAG") <> "1" Then
                    DCBOPurpose.Text = FnChkDBNull(.Item("DPurpose"), "String")
                End If
            End With
            If dsFlds.Tables("TBLCONTROL").Rows.Count <= 0 Then
                objRow = dsFlds.Tables("TBLCONTROL").NewRow
                dsFlds.Tables("TBLCONTROL").Rows.Add(objRow)
            End If
            objCRow = dsFlds.Tables("TBLCONTROL").Rows(0)
            If ToolTxt.Value = "" Then
            End If
            ' The grid XML is copied only when it is non-empty, so an empty Grid_ECS leaves
            ' btnHidden's previous value in place.
            If FnChkDBNull(objCRow.Item("Grid_ECS"), "String") <> "" Then
                btnHidden.Value = FnChkDBNull(objCRow.Item("Grid_ECS"), "String")
                If Me.ViewState("FLAG") <> "1" Then
                    ' Removes the exact text T00:00:00+05:30 wherever it occurs, so a date-time
                    ' ending in that suffix shrinks to its date part; any other time or offset
                    ' stays as it is. This happens only when FLAG is not "1".
                    btnHidden.Value = Replace(btnHidden.Value, "T00:00:00+05:30", "")
                    Dim ds7 As DataSet
                    ds7 = objTdll.FnXMLToDS(btnHidden.Value, "")
                    If ToolTxt.Value <> "A" And ToolTxt.Value <> "R" Then
                    End If
                End If
            End If

            If dsFlds.Tables("TBLCONTROLDEF").Rows.Count <= 0 Then
                objRow = dsFlds.Tables("TBLCONTROLDEF").NewRow
                dsFlds.Tables("TBLCONTROLDEF").Rows.Add(objRow)
            End If
            ' The hidden fields are restored from TBLCONTROLDEF, the counterpart of the copy made
            ' in FnAssignToDataset.
            objGRow = dsFlds.Tables("TBLCONTROLDEF").Rows(0)
            With objGRow
                HDN_HDU_PK_ID.Value = FnChkDBNull(.Item("HDU_PK_ID"), "String")
                HDN_URL.Value = FnChkDBNull(.Item("URL"), "String")
                HdnDynTlBrChange.Value = FnChkDBNull(.Item("DynTlBrChange"), "String")
                HDNDisableAll.Value = FnChkDBNull(.Item("DisableAll"), "String")
            End With
            If dsFlds.Tables("TBLOMTASK").Rows.Count <= 0 Then
                objMRow = dsFlds.Tables("TBLOMTASK").NewRow
                dsFlds.Tables("TBLOMTASK").Rows.Add(objMRow)
            End If
            ' FnGetOMTaskGroup is given the dataset only after TBLOMTASK is guaranteed a row.
            FnGetOMTaskGroup(dsFlds)
        Catch
            Throw
        End Try
    End Function
    Public Function FnClearParentFrmCtls()
        Try
        Catch
            Throw
        End Try
    End Function
    ''' <summary>
    ''' Blanks the hidden fields and the product and account inputs. Both branch id controls and the
    ''' CBOPurpose selection keep their values; clearing the key is left to FnClearKeyCtls.
    ''' </summary>
    Public Function FnClearCtls()
        Try
            '## Code to Clear NonKey ctls.
            HDN_HDU_PK_ID.Value = ""
            HDN_URL.Value = ""
            HdnDynTlBrChange.Value = ""
            HDNDisableAll.Value = ""
            DCBOPurpose.Text = ""
            DTXTProductId.Text = ""
            CType(TXTProductId, TextBox).Text = ""
            DTXTAccountId.Text = ""
            CType(TXTAccountId, TextBox).Text = ""
        Catch
            Throw
        End Try
    End Function
    Public Function FnClearParentFrmKeyCtls()
        Try
        Catch
            Throw
        End Try
    End Function
    ''' <summary>
    ''' Clears the key completely: both the typed purpose text and the list selection.
    ''' </summary>
    Public Function FnClearKeyCtls()
        Try
            DCBOPurpose.Text = ""
            CBOPurpose.ClearSelection()
        Catch
            Throw
        End Try
    End Function
    Public Function FnFocusToFirstCtl()
        Try
            If IsChildPage Then
            Else
            End If
        Catch
            Throw
        End Try
    End Function
    Public Function FnEnableParentFrmCtls(ByVal Enabled As Boolean)
        Try
        Catch
            Throw
        End Try
    End Function

    Public Function FnEnableCtls(ByVal Enabled As Boolean)
        Try
        Catch
            Throw
        End Try
    End Function
    Public Function FnEnableParentFrmBtnCtls(ByVal Enabled As Boolean)
        Try
        Catch
            Throw
        End Try
    End Function

    Public Function FnEnableBtnCtls(ByVal Enabled As Boolean)
        Try
            BTNBtnGen.Disabled = True
            BTNBtnSubmit.Disabled = True
        Catch
            Throw
        End Try
    End Function

    Public Function FnEnableParentFrmKeyCtls(ByVal Enabled As Boolean)
        Try
        Catch
            Throw
        End Try
    End Function

    ''' <summary>
    ''' CBOPurpose is the only control this switches. FnShowNonKeyFlds passes it the inverse of its
    ''' own flag.
    ''' </summary>
    Public Function FnEnableKeyCtls(ByVal Enabled As Boolean)
        Try
            CBOPurpose.Enabled = Enabled
        Catch
            Throw
        End Try
    End Function
    Public Function FnEnableParentFrmSubKeyCtls(ByVal Enabled As Boolean)
        Try
        Catch
            Throw
        End Try
    End Function

    Public Function FnEnableSubKeyCtls(ByVal Enabled As Boolean)
        Try
        Catch
            Throw
        End Try
    End Function
    Public Function FnEnableParentFrmSubCtls(ByVal Enabled As Boolean)
        Try
        Catch
            Throw
        End Try
    End Function

    Public Function FnEnableSubCtls(ByVal Enabled As Boolean)
        Try
        Catch
            Throw
        End Try
    End Function
    ''' <summary>
    ''' When SetXml is True, copies one cell from Rows(0) of the named table into Hdnxml; for
    ''' example ("Grid_ECS", "TBLCONTROL", True) puts the grid XML there. With False nothing
    ''' happens. The cell is not passed through FnChkDBNull, so a DBNull value cannot convert to the
    ''' String Value and throws.
    ''' </summary>
    Public Function FnGetOrSetAddDet(ByVal CtlName As String, ByVal TableName As String, ByVal SetXml As Boolean)
        Try
            If SetXml Then
                ':Set XML to hdn ctl
                Hdnxml.Value = dsFlds.Tables(TableName).Rows(0).Item(CtlName)
            End If
        Catch
            Throw
        End Try
    End Function
    ''' <summary>
    ''' Blanks only some cells: both purpose columns, BtnUpload and the four TBLCONTROLDEF columns.
    ''' Branch, product, account and Grid_ECS keep their values. As in FnAssignToDataset, missing
    ''' rows are created first, and TBLOMTASK is passed to ProcClearOMTaskDS.
    ''' </summary>
    Public Function FnClearDataset()
        Try
            Dim objRow, objFRow, objCRow, objGRow, objMRow As DataRow
            If dsFlds.Tables("SAM_tECSAdv").Rows.Count <= 0 Then
                objRow = dsFlds.Tables("SAM_tECSAdv").NewRow
                dsFlds.Tables("SAM_tECSAdv").Rows.Add(objRow)
            End If
            objFRow = dsFlds.Tables("SAM_tECSAdv").Rows(0)
            With objFRow

                .Item("DPurpose") = ""
                .Item("Purpose") = ""

            End With
            If dsFlds.Tables("TBLCONTROL").Rows.Count <= 0 Then
                objRow = dsFlds.Tables("TBLCONTROL").NewRow
                dsFlds.Tables("TBLCONTROL").Rows.Add(objRow)
            End If
            objCRow = dsFlds.Tables("TBLCONTROL").Rows(0)
            With objCRow
                .Item("BtnUpload") = ""
            End With

            If dsFlds.Tables("TBLCONTROLDEF").Rows.Count <= 0 Then
                objRow = dsFlds.Tables("TBLCONTROLDEF").NewRow
                dsFlds.Tables("TBLCONTROLDEF").Rows.Add(objRow)
            End If
            objGRow = dsFlds.Tables("TBLCONTROLDEF").Rows(0)
            With objGRow
                .Item("HDU_PK_ID") = ""
                .Item("URL") = ""
                .Item("DynTlBrChange") = ""
                .Item("DisableAll") = ""
            End With
            If dsFlds.Tables("TBLOMTASK").Rows.Count <= 0 Then
                objMRow = dsFlds.Tables("TBLOMTASK").NewRow
                dsFlds.Tables("TBLOMTASK").Rows.Add(objMRow)
            End If
            ProcClearOMTaskDS(dsFlds)
        Catch
            Throw
        End Try
    End Function
    ''' <summary>
    ''' Switches the page between key entry and detail entry. Non-key and sub controls follow
    ''' ShwNonKeyflds, while key and sub-key controls get its inverse. On a child page every
    ''' parent-form group is disabled whatever the flag. For example, ShwNonKeyflds = True on a
    ''' top-level page calls FnEnableKeyCtls(False), which disables CBOPurpose, and, with IsSetFocus
    ''' left at True, then calls FnFocusToFirstCtl.
    ''' </summary>
    Public Function FnShowNonKeyFlds(ByVal ShwNonKeyflds As Boolean, Optional ByVal IsSetFocus As Boolean = True)
        Try
            If IsChildPage Then
                FnEnableParentFrmCtls(False)
                FnEnableParentFrmSubCtls(False)
                FnEnableParentFrmKeyCtls(False)
                FnEnableParentFrmSubKeyCtls(False)
            Else
                FnEnableParentFrmCtls(ShwNonKeyflds)
                FnEnableParentFrmSubCtls(ShwNonKeyflds)
                FnEnableParentFrmKeyCtls(Not ShwNonKeyflds)
                FnEnableParentFrmSubKeyCtls(Not ShwNonKeyflds)
            End If
            FnEnableCtls(ShwNonKeyflds)
            FnEnableSubCtls(ShwNonKeyflds)
            FnEnableKeyCtls(Not ShwNonKeyflds)
            FnEnableSubKeyCtls(Not ShwNonKeyflds)
            If IsSetFocus Then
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
    ''' <summary>
    ''' Focuses CBOPurpose only while it is enabled, so once FnShowNonKeyFlds(True) has disabled it
    ''' no focus is set. Both branches behave the same.
    ''' </summary>
    Public Function FnFocusToFirstKCtl()
        Try
            '## Set Focus to GENDET key based on the button clicked
            If IsChildPage Then
                If CBOPurpose.Enabled Then
                    SetFocus("CBOPurpose")
                End If
            Else
                If CBOPurpose.Enabled Then
                    SetFocus("CBOPurpose")
                End If
            End If
        Catch
            Throw
        End Try
    End Function
    ''' <summary>
    ''' Same sequence as FnDeleteValues, but the request goes through FnSetToDB. FnPrintValues below
    ''' repeats these exact steps and the same back-end call.
    ''' </summary>
    Public Function FnExecuteValues()
        Try
            FnAssignToDataset()
            FnChangeColValues("evDateTime", FnDateTimeStamp(Global_asax.DateFormat), False)

            Dim arrRtnMsg() As String
            arrRtnMsg = objOMan.FnSetToDB(objXmlMsg.FuncSetXMLString(ColnEntVar, dsFlds, StrErrMsg), blnAllowOverride)
            objXmlMsg.FuncGetXMLString(arrRtnMsg(1), ColnEntVar, dsFlds, StrRtnErrMsg, StrDetXmlSchema)
            FnExecuteValues = arrRtnMsg(0)
            FnExecuteTask()

        Catch
            Throw
        End Try
    End Function
    ''' <summary>
    ''' Sends through FnSetToDB exactly like FnExecuteValues; nothing in this method marks the
    ''' request as a print.
    ''' </summary>
    Public Function FnPrintValues()
        Try
            FnAssignToDataset()
            FnChangeColValues("evDateTime", FnDateTimeStamp(Global_asax.DateFormat), False)

            Dim arrRtnMsg() As String
            arrRtnMsg = objOMan.FnSetToDB(objXmlMsg.FuncSetXMLString(ColnEntVar, dsFlds, StrErrMsg), blnAllowOverride)
            objXmlMsg.FuncGetXMLString(arrRtnMsg(1), ColnEntVar, dsFlds, StrRtnErrMsg, StrDetXmlSchema)
            FnPrintValues = arrRtnMsg(0)
            FnExecuteTask()

        Catch
            Throw
        End Try
    End Function
    ''' <summary>
    ''' Also passes the control and event names to the back end. blnAllowOverride is sent as text
    ''' through CStr, giving "True" or "False".
    ''' </summary>
    Public Function FnUIEventRtnFuncs(ByVal CtlName As String, ByVal EventName As String) As String
        Try
            FnAssignToDataset()
            FnChangeColValues("evDateTime", FnDateTimeStamp(Global_asax.DateFormat), False)

            Dim arrRtnMsg() As String
            arrRtnMsg = objOMan.FnCallFrmUIEvent(objXmlMsg.FuncSetXMLString(ColnEntVar, dsFlds, StrErrMsg), CtlName, EventName, CStr(blnAllowOverride), False)
            objXmlMsg.FuncGetXMLString(arrRtnMsg(1), ColnEntVar, dsFlds, StrRtnErrMsg, StrDetXmlSchema)
            FnUIEventRtnFuncs = arrRtnMsg(0)
            FnExecuteTask()

        Catch
            Throw
        End Try
    End Function
    ''' <summary>
    ''' Unlike the other request methods, this one does not call FnAssignToDataset, so it sends
    ''' dsFlds exactly as it already stands. FnInitDataset or an earlier load must have built dsFlds
    ''' first.
    ''' </summary>
    Public Function FnPageInitFuncs() As String
        Try
            FnChangeColValues("evDateTime", FnDateTimeStamp(Global_asax.DateFormat), False)

            Dim arrRtnMsg() As String
            arrRtnMsg = objOMan.FnInitPage(objXmlMsg.FuncSetXMLString(ColnEntVar, dsFlds, StrErrMsg), blnAllowOverride)
            objXmlMsg.FuncGetXMLString(arrRtnMsg(1), ColnEntVar, dsFlds, StrRtnErrMsg, StrDetXmlSchema)
            FnPageInitFuncs = arrRtnMsg(0)
            FnExecuteTask()

        Catch
            Throw
        End Try
    End Function
    ''' <summary>
    ''' Splits a |-separated task list. With FnName set, it builds one JavaScript call per group:
    ''' "A|B" with FnName "FnExecuteTasks" yields "FnExecuteTasks('A');FnExecuteTasks('B');". With
    ''' FnName empty, it calls FnExeCuteServerTasks for each group instead and returns Nothing.
    ''' Empty groups are kept, so "A||B" produces three calls, the middle one with ''.
    ''' </summary>
    Private Function FnSplitTaskGrp(ByVal Value As String, ByVal FnName As String) As String
        Try
            Dim strNoofGrp() As String
            Dim intNoOfGrps, i As Integer
            strNoofGrp = Split(Value, "|")
            ' The upper bound is the last index, so the loop visits every group, including the
            ' single group of a text without any |.
            intNoOfGrps = strNoofGrp.Length - 1
            For i = 0 To intNoOfGrps
                If FnName <> "" Then
                    ' In VB, += on the return value while it is still Nothing starts from an empty
                    ' string, so the first group needs no special case.
                    FnSplitTaskGrp += FnName & "('" & strNoofGrp(i) & "');"
                Else
                    FnExeCuteServerTasks(strNoofGrp(i))
                End If
            Next
        Catch
            Throw
        End Try
    End Function
    ''' <summary>
    ''' Runs the task groups named in evTaskName on both sides. A startup script calls
    ''' FnExecuteTasks for each group in the browser, and FnExeCuteServerTasks is called for each
    ''' group on the server, followed by AsgnEntColintoStorage. The name is kept in ViewState
    ''' ScrTaskName; when it is empty or unset, nothing else happens.
    ''' </summary>
    Public Function FnExecuteTask(Optional ByVal IsFromPB As Boolean = False) As String
        Try
            ViewState("ScrTaskName") = FnRtnColValue("evTaskName")
            If ViewState("ScrTaskName") <> "" Then
                Dim Execute1 As String
                Execute1 = "<SCRIPT language='javascript'>" & FnSplitTaskGrp(CType(ViewState("ScrTaskName"), String), "FnExecuteTasks") & "</SCRIPT>"

                ' The two script keys let a post-back call and a regular call each register a
                ' script in the same request. The page ignores a second registration under a key
                ' already used, so a repeated call with the same IsFromPB keeps only the first
                ' script.
                If Not IsFromPB Then 'PB - Post Back 
                    RegisterStartupScript("ExecuteTask", Execute1)
                Else
                    RegisterStartupScript("DefaultExecuteTask", Execute1)
                End If
                FnSplitTaskGrp(CType(ViewState("ScrTaskName"), String), "")
                AsgnEntColintoStorage()
            End If
        Catch
            Throw
        End Try
    End Function
    ''' <summary>
    ''' Returns fixed caption XML in which each Table element pairs a control name with its display
    ''' caption. For example, Purpose is captioned Cycle ID and PGCaption is ECS Upload. Read into a
    ''' DataSet, each Table element becomes one row of a table named Table.
    ''' </summary>
    Public Function FnXMLforCaption() As String
        Try
            Return ("<DETAIL>" + _
                    "   <Table>" + _
                    "    <PageCtlName>BtnUpload</PageCtlName>" + _
                    "    <PageCtlCaption>Upload</PageCtlCaption>" + _
                    "  </Table>" + _
                    "  <Table>" + _
                    "    <PageCtlName>PGCaption</PageCtlName>" + _
                    "    <PageCtlCaption>ECS Upload</PageCtlCaption>" + _
                    "  </Table>" + _
                    "  <Table>" + _
                    "    <PageCtlName>Purpose</PageCtlName>" + _
                    "    <PageCtlCaption>Cycle ID</PageCtlCaption>" + _
                    "  </Table>" + _
                    "   <Table>" + _
                    "    <PageCtlName>AccountId</PageCtlName>" + _
                    "    <PageCtlCaption>AccountId</PageCtlCaption>" + _
                    "  </Table>" + _
                    "    <Table>" + _
                    "    <PageCtlName>BranchId</PageCtlName>" + _
                    "    <PageCtlCaption>BranchId</PageCtlCaption>" + _
                    "  </Table>" + _
                    "     <Table>" + _
                    "    <PageCtlName>ProductId</PageCtlName>" + _
                    "    <PageCtlCaption>ProductId</PageCtlCaption>" + _
                    "  </Table>" + _
                    "  </DETAIL>")

        Catch
            Throw
        End Try
    End Function
    Private Function FnExeCuteServerTasks(ByVal TaskName As String)
        Try
        Catch
            Throw
        End Try
    End Function

End Class
